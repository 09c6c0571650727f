Partial Class FormBuilder
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormBuilder))
        Me.pnlU = New System.Windows.Forms.Panel()
        Me.SplitContainerSlot6 = New System.Windows.Forms.SplitContainer()
        Me.gvExcel = New System.Windows.Forms.DataGridView()
        Me.gvSelNameCol = New System.Windows.Forms.DataGridView()
        Me.gvSelCols = New System.Windows.Forms.DataGridView()
        Me.PanelSlot7 = New System.Windows.Forms.Panel()
        Me.PanelSlot8 = New System.Windows.Forms.Panel()
        Me.lbVars = New System.Windows.Forms.ListBox()
        Me.LabelSlot9 = New System.Windows.Forms.Label()
        Me.pnlMode = New System.Windows.Forms.Panel()
        Me.lbModes = New System.Windows.Forms.ListBox()
        Me.LabelSlot11 = New System.Windows.Forms.Label()
        Me.PanelSlot12 = New System.Windows.Forms.Panel()
        Me.LabelSlot13 = New System.Windows.Forms.Label()
        Me.ButtonSlot14 = New System.Windows.Forms.Button()
        Me.TextBoxSlot15 = New System.Windows.Forms.TextBox()
        Me.PanelSlot16 = New System.Windows.Forms.Panel()
        Me.LabelSlot17 = New System.Windows.Forms.Label()
        Me.ButtonSlot18 = New System.Windows.Forms.Button()
        Me.TextBoxSlot19 = New System.Windows.Forms.TextBox()
        Me.PanelSlot20 = New System.Windows.Forms.Panel()
        Me.ButtonSlot21 = New System.Windows.Forms.Button()
        Me.LabelSlot22 = New System.Windows.Forms.Label()
        Me.PanelContent = New System.Windows.Forms.Panel()
        Me.txtOutput = New System.Windows.Forms.RichTextBox()
        Me.SplitterSlot23 = New System.Windows.Forms.Splitter()
        Me.PanelSlot24 = New System.Windows.Forms.Panel()
        Me.BtnThird = New System.Windows.Forms.Button()
        Me.BtnFourth = New System.Windows.Forms.Button()
        Me.ButtonSlot25 = New System.Windows.Forms.Button()
        Me.ButtonSlot26 = New System.Windows.Forms.Button()
        Me.ButtonSlot27 = New System.Windows.Forms.Button()
        Me.txtCorpusDetail = New System.Windows.Forms.TextBox()
        Me.ButtonSlot28 = New System.Windows.Forms.Button()
        Me.LabelSlot29 = New System.Windows.Forms.Label()
        Me.pbOutput = New System.Windows.Forms.ProgressBar()
        Me.PanelSlot30 = New System.Windows.Forms.Panel()
        Me.PanelRight = New System.Windows.Forms.Panel()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.LabelFileName = New System.Windows.Forms.Label()
        Me.ButtonSlot40 = New System.Windows.Forms.Button()
        Me.ButtonSlot39 = New System.Windows.Forms.Button()
        Me.CheckBoxSlot36 = New System.Windows.Forms.CheckBox()
        Me.LabelSlot37 = New System.Windows.Forms.Label()
        Me.LabelSlot38 = New System.Windows.Forms.Label()
        Me.ComboBoxSlot42 = New System.Windows.Forms.ComboBox()
        Me.LabelSlot41 = New System.Windows.Forms.Label()
        Me.PanelLeft = New System.Windows.Forms.Panel()
        Me.PanelBottom = New System.Windows.Forms.Panel()
        Me.LabelStatus = New System.Windows.Forms.Label()
        Me.BtnSecondary = New System.Windows.Forms.Button()
        Me.ButtonSlot34 = New System.Windows.Forms.Button()
        Me.LabelSlot33 = New System.Windows.Forms.Label()
        Me.CheckBoxSlot35 = New System.Windows.Forms.CheckBox()
        Me.lblFileNameField = New System.Windows.Forms.Label()
        Me.PanelFooter = New System.Windows.Forms.Panel()
        Me.PanelHeader = New System.Windows.Forms.Panel()
        Me.BtnEleventh = New System.Windows.Forms.Button()
        Me.BtnTenth = New System.Windows.Forms.Button()
        Me.TastoCorpusDis = New System.Windows.Forms.Button()
        Me.BtnNinth = New System.Windows.Forms.Button()
        Me.ImageListIcons = New System.Windows.Forms.ImageList(Me._components)
        Me.btnScreening = New System.Windows.Forms.Button()
        Me.btnExportExcel = New System.Windows.Forms.Button()
        Me.BtnSixth = New System.Windows.Forms.Button()
        Me.BtnSeventh = New System.Windows.Forms.Button()
        Me.BtnEighth = New System.Windows.Forms.Button()
        Me.ButtonSlot31 = New System.Windows.Forms.Button()
        Me.BtnPrimary = New System.Windows.Forms.Button()
        Me.ButtonSlot32 = New System.Windows.Forms.Button()
        Me.PanelMiddle = New System.Windows.Forms.Panel()
        Me.OpenDialogImport = New System.Windows.Forms.OpenFileDialog()
        Me.SaveDialogExport = New System.Windows.Forms.SaveFileDialog()
        Me.SaveFD = New System.Windows.Forms.OpenFileDialog()
        Me.OpenDialogTemplate = New System.Windows.Forms.OpenFileDialog()
        Me.PanelSlot3 = New System.Windows.Forms.Panel()
        Me.pbTopLeft = New System.Windows.Forms.PictureBox()
        Me.BtnTwelfth = New System.Windows.Forms.Button()
        Me.PictureBoxLogo = New System.Windows.Forms.PictureBox()
        Me.BtnFifth = New System.Windows.Forms.Button()
        Me.LabelSlot4 = New System.Windows.Forms.Label()
        Me.pbLeftUp = New System.Windows.Forms.PictureBox()
        Me.PictureBoxSlot1 = New System.Windows.Forms.PictureBox()
        Me.ToolTipHelp = New System.Windows.Forms.ToolTip(Me._components)
        Me.btnScriptMatrix = New System.Windows.Forms.Button()
        Me.btnOpenExcel = New System.Windows.Forms.Button()
        Me.btnCategories = New System.Windows.Forms.Button()
        Me.btnVarManager = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.btnInfoHELP = New System.Windows.Forms.Button()
        Me.btnRareFilter = New System.Windows.Forms.Button()
        Me.lblVer = New System.Windows.Forms.Label()
        Me.lblCorpusOptionMenu = New System.Windows.Forms.Label()
        Me.lblOpenCreateOptionsMenu = New System.Windows.Forms.Label()
        Me.lblLanguage = New System.Windows.Forms.Label()
        Me.lblFile = New System.Windows.Forms.Label()
        Me.lblRemovRare = New System.Windows.Forms.Label()
        Me.lblMinContextLen = New System.Windows.Forms.Label()
        Me.lblDocsInGrid = New System.Windows.Forms.Label()
        Me.lblCWFt = New System.Windows.Forms.Label()
        Me.lblTypeFinePatr = New System.Windows.Forms.Label()
        Me.lblExtraOption = New System.Windows.Forms.Label()
        Me.gbCUTS = New System.Windows.Forms.GroupBox()
        Me.gbSCRIPTS = New System.Windows.Forms.GroupBox()
        Me.gbFILTERSCRIPTS = New System.Windows.Forms.GroupBox()
        Me.chkVarCases = New System.Windows.Forms.CheckBox()
        Me.chkFeatSeg = New System.Windows.Forms.CheckBox()
        Me.pnlMinHeight = New System.Windows.Forms.Panel()
        Me.pnlMaxHeight = New System.Windows.Forms.Panel()
        ' Controls the code names under another name: the corpus button, the NLP button with the
        ' per-language images, the tooltip and the banner centre picture.
        Me.btnSaveText = Me.TastoCorpusDis
        Me.btnHelp = Me.BtnNinth
        Me.toolTipMain = Me.ToolTipHelp
        Me.topCenter = Me.pbLeftUp
        Me.pnlU.SuspendLayout()
        CType(Me.SplitContainerSlot6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerSlot6.Panel1.SuspendLayout()
        Me.SplitContainerSlot6.Panel2.SuspendLayout()
        Me.SplitContainerSlot6.SuspendLayout()
        CType(Me.gvExcel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvSelNameCol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvSelCols, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSlot7.SuspendLayout()
        Me.PanelSlot8.SuspendLayout()
        Me.pnlMode.SuspendLayout()
        Me.PanelSlot12.SuspendLayout()
        Me.PanelSlot16.SuspendLayout()
        Me.PanelSlot20.SuspendLayout()
        Me.PanelContent.SuspendLayout()
        Me.PanelSlot24.SuspendLayout()
        Me.PanelSlot30.SuspendLayout()
        Me.PanelRight.SuspendLayout()
        Me.PanelLeft.SuspendLayout()
        Me.PanelFooter.SuspendLayout()
        Me.PanelHeader.SuspendLayout()
        Me.PanelSlot3.SuspendLayout()
        CType(Me.pbTopLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbLeftUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxSlot1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlU
        '
        Me.pnlU.Controls.Add(Me.SplitContainerSlot6)
        Me.pnlU.Controls.Add(Me.pbOutput)
        Me.pnlU.Controls.Add(Me.PanelSlot30)
        Me.pnlU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlU.Location = New System.Drawing.Point(0, 86)
        Me.pnlU.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlU.Name = "pnlU"
        Me.pnlU.Size = New System.Drawing.Size(1625, 640)
        Me.pnlU.TabIndex = 5
        '
        'SplitContainerSlot6
        '
        Me.SplitContainerSlot6.BackColor = System.Drawing.Color.NavajoWhite
        Me.SplitContainerSlot6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainerSlot6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerSlot6.Location = New System.Drawing.Point(0, 247)
        Me.SplitContainerSlot6.Margin = New System.Windows.Forms.Padding(4)
        Me.SplitContainerSlot6.Name = "SplitContainer3"
        Me.SplitContainerSlot6.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerSlot6.Panel1
        '
        Me.SplitContainerSlot6.Panel1.Controls.Add(Me.gvExcel)
        Me.SplitContainerSlot6.Panel1.Controls.Add(Me.gvSelNameCol)
        Me.SplitContainerSlot6.Panel1.Controls.Add(Me.gvSelCols)
        Me.SplitContainerSlot6.Panel1.Controls.Add(Me.PanelSlot7)
        '
        'SplitContainerSlot6.Panel2
        '
        Me.SplitContainerSlot6.Panel2.Controls.Add(Me.PanelContent)
        Me.SplitContainerSlot6.Panel2.Controls.Add(Me.SplitterSlot23)
        Me.SplitContainerSlot6.Panel2.Controls.Add(Me.PanelSlot24)
        Me.SplitContainerSlot6.Size = New System.Drawing.Size(1625, 393)
        Me.SplitContainerSlot6.SplitterDistance = 261
        Me.SplitContainerSlot6.SplitterWidth = 5
        Me.SplitContainerSlot6.TabIndex = 10
        '
        'gvExcel
        '
        Me.gvExcel.AllowUserToAddRows = False
        Me.gvExcel.AllowUserToDeleteRows = False
        Me.gvExcel.AllowUserToResizeRows = False
        Me.gvExcel.BackgroundColor = System.Drawing.Color.White
        Me.gvExcel.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gvExcel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gvExcel.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.gvExcel.Location = New System.Drawing.Point(0, 62)
        Me.gvExcel.Margin = New System.Windows.Forms.Padding(4)
        Me.gvExcel.Name = "gvExcel"
        Me.gvExcel.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gvExcel.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.gvExcel.Size = New System.Drawing.Size(1268, 197)
        Me.gvExcel.TabIndex = 2
        '
        'gvSelNameCol
        '
        Me.gvSelNameCol.AllowUserToAddRows = False
        Me.gvSelNameCol.AllowUserToDeleteRows = False
        Me.gvSelNameCol.AllowUserToResizeRows = False
        Me.gvSelNameCol.BackgroundColor = System.Drawing.Color.White
        Me.gvSelNameCol.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gvSelNameCol.ColumnHeadersVisible = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gvSelNameCol.DefaultCellStyle = DataGridViewCellStyle1
        Me.gvSelNameCol.Dock = System.Windows.Forms.DockStyle.Top
        Me.gvSelNameCol.Location = New System.Drawing.Point(0, 31)
        Me.gvSelNameCol.Margin = New System.Windows.Forms.Padding(4)
        Me.gvSelNameCol.MultiSelect = False
        Me.gvSelNameCol.Name = "gvSelNameCol"
        Me.gvSelNameCol.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gvSelNameCol.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.gvSelNameCol.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.gvSelNameCol.Size = New System.Drawing.Size(1268, 31)
        Me.gvSelNameCol.TabIndex = 5
        Me.gvSelNameCol.Visible = False
        '
        'gvSelCols
        '
        Me.gvSelCols.AllowUserToAddRows = False
        Me.gvSelCols.AllowUserToDeleteRows = False
        Me.gvSelCols.AllowUserToResizeRows = False
        Me.gvSelCols.BackgroundColor = System.Drawing.Color.White
        Me.gvSelCols.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gvSelCols.ColumnHeadersVisible = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gvSelCols.DefaultCellStyle = DataGridViewCellStyle2
        Me.gvSelCols.Dock = System.Windows.Forms.DockStyle.Top
        Me.gvSelCols.Location = New System.Drawing.Point(0, 0)
        Me.gvSelCols.Margin = New System.Windows.Forms.Padding(4)
        Me.gvSelCols.MultiSelect = False
        Me.gvSelCols.Name = "gvSelCols"
        Me.gvSelCols.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gvSelCols.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.gvSelCols.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.ColumnHeaderSelect
        Me.gvSelCols.Size = New System.Drawing.Size(1268, 31)
        Me.gvSelCols.TabIndex = 4
        '
        'PanelSlot7
        '
        Me.PanelSlot7.BackColor = System.Drawing.SystemColors.Window
        Me.PanelSlot7.Controls.Add(Me.PanelSlot8)
        Me.PanelSlot7.Controls.Add(Me.pnlMode)
        Me.PanelSlot7.Controls.Add(Me.PanelSlot12)
        Me.PanelSlot7.Controls.Add(Me.PanelSlot20)
        Me.PanelSlot7.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelSlot7.Location = New System.Drawing.Point(1268, 0)
        Me.PanelSlot7.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelSlot7.Name = "pnlLabels"
        Me.PanelSlot7.Size = New System.Drawing.Size(355, 259)
        Me.PanelSlot7.TabIndex = 3
        '
        'PanelSlot8
        '
        Me.PanelSlot8.Controls.Add(Me.lbVars)
        Me.PanelSlot8.Controls.Add(Me.LabelSlot9)
        Me.PanelSlot8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelSlot8.Location = New System.Drawing.Point(0, 38)
        Me.PanelSlot8.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelSlot8.Name = "pnlCat"
        Me.PanelSlot8.Size = New System.Drawing.Size(179, 162)
        Me.PanelSlot8.TabIndex = 4
        '
        'lbVars
        '
        Me.lbVars.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbVars.FormattingEnabled = True
        Me.lbVars.ItemHeight = 16
        Me.lbVars.Location = New System.Drawing.Point(0, 19)
        Me.lbVars.Margin = New System.Windows.Forms.Padding(4)
        Me.lbVars.Name = "lbVars"
        Me.lbVars.Size = New System.Drawing.Size(179, 143)
        Me.lbVars.TabIndex = 1
        '
        'LabelSlot9
        '
        Me.LabelSlot9.BackColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabelSlot9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSlot9.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelSlot9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSlot9.ForeColor = System.Drawing.Color.Moccasin
        Me.LabelSlot9.Location = New System.Drawing.Point(0, 0)
        Me.LabelSlot9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelSlot9.Name = "lblVars"
        Me.LabelSlot9.Size = New System.Drawing.Size(179, 19)
        Me.LabelSlot9.TabIndex = 4
        Me.LabelSlot9.Text = "Variables"
        Me.LabelSlot9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlMode
        '
        Me.pnlMode.Controls.Add(Me.lbModes)
        Me.pnlMode.Controls.Add(Me.LabelSlot11)
        Me.pnlMode.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlMode.Location = New System.Drawing.Point(179, 38)
        Me.pnlMode.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlMode.Name = "pnlMode"
        Me.pnlMode.Size = New System.Drawing.Size(176, 162)
        Me.pnlMode.TabIndex = 5
        '
        'lbModes
        '
        Me.lbModes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbModes.FormattingEnabled = True
        Me.lbModes.ItemHeight = 16
        Me.lbModes.Location = New System.Drawing.Point(0, 19)
        Me.lbModes.Margin = New System.Windows.Forms.Padding(4)
        Me.lbModes.Name = "lbModes"
        Me.lbModes.Size = New System.Drawing.Size(176, 143)
        Me.lbModes.TabIndex = 2
        '
        'LabelSlot11
        '
        Me.LabelSlot11.BackColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabelSlot11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSlot11.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelSlot11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSlot11.ForeColor = System.Drawing.Color.Moccasin
        Me.LabelSlot11.Location = New System.Drawing.Point(0, 0)
        Me.LabelSlot11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelSlot11.Name = "lblModes"
        Me.LabelSlot11.Size = New System.Drawing.Size(176, 19)
        Me.LabelSlot11.TabIndex = 5
        Me.LabelSlot11.Text = "Modes"
        Me.LabelSlot11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PanelSlot12
        '
        Me.PanelSlot12.BackColor = System.Drawing.Color.Moccasin
        Me.PanelSlot12.Controls.Add(Me.LabelSlot13)
        Me.PanelSlot12.Controls.Add(Me.ButtonSlot14)
        Me.PanelSlot12.Controls.Add(Me.TextBoxSlot15)
        Me.PanelSlot12.Controls.Add(Me.PanelSlot16)
        Me.PanelSlot12.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelSlot12.Location = New System.Drawing.Point(0, 200)
        Me.PanelSlot12.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelSlot12.Name = "pnlVarNameShow"
        Me.PanelSlot12.Size = New System.Drawing.Size(355, 59)
        Me.PanelSlot12.TabIndex = 3
        Me.PanelSlot12.Visible = False
        '
        'LabelSlot13
        '
        Me.LabelSlot13.AutoSize = True
        Me.LabelSlot13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSlot13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabelSlot13.Location = New System.Drawing.Point(8, 4)
        Me.LabelSlot13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelSlot13.Name = "Label55"
        Me.LabelSlot13.Size = New System.Drawing.Size(99, 18)
        Me.LabelSlot13.TabIndex = 3
        Me.LabelSlot13.Text = "Var. Name:"
        '
        'ButtonSlot14
        '
        Me.ButtonSlot14.Image = CType(resources.GetObject("btnPageDown.Image"), System.Drawing.Image)
        Me.ButtonSlot14.Location = New System.Drawing.Point(140, 20)
        Me.ButtonSlot14.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonSlot14.Name = "btnPageDown"
        Me.ButtonSlot14.Size = New System.Drawing.Size(35, 32)
        Me.ButtonSlot14.TabIndex = 2
        Me.ButtonSlot14.UseVisualStyleBackColor = True
        '
        'TextBoxSlot15
        '
        Me.TextBoxSlot15.Location = New System.Drawing.Point(4, 23)
        Me.TextBoxSlot15.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxSlot15.MaxLength = 15
        Me.TextBoxSlot15.Name = "txtVarNumField"
        Me.TextBoxSlot15.Size = New System.Drawing.Size(136, 22)
        Me.TextBoxSlot15.TabIndex = 1
        '
        'PanelSlot16
        '
        Me.PanelSlot16.Controls.Add(Me.LabelSlot17)
        Me.PanelSlot16.Controls.Add(Me.ButtonSlot18)
        Me.PanelSlot16.Controls.Add(Me.TextBoxSlot19)
        Me.PanelSlot16.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelSlot16.Location = New System.Drawing.Point(179, 0)
        Me.PanelSlot16.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelSlot16.Name = "pnlCBTextVar"
        Me.PanelSlot16.Size = New System.Drawing.Size(176, 59)
        Me.PanelSlot16.TabIndex = 0
        Me.PanelSlot16.Visible = False
        '
        'LabelSlot17
        '
        Me.LabelSlot17.AutoSize = True
        Me.LabelSlot17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSlot17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabelSlot17.Location = New System.Drawing.Point(4, 4)
        Me.LabelSlot17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelSlot17.Name = "Label1"
        Me.LabelSlot17.Size = New System.Drawing.Size(81, 18)
        Me.LabelSlot17.TabIndex = 5
        Me.LabelSlot17.Text = "Var. Name:"
        '
        'ButtonSlot18
        '
        Me.ButtonSlot18.Image = CType(resources.GetObject("btnTextPageUp.Image"), System.Drawing.Image)
        Me.ButtonSlot18.Location = New System.Drawing.Point(140, 20)
        Me.ButtonSlot18.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonSlot18.Name = "btnTextPageUp"
        Me.ButtonSlot18.Size = New System.Drawing.Size(35, 32)
        Me.ButtonSlot18.TabIndex = 4
        Me.ButtonSlot18.UseVisualStyleBackColor = True
        '
        'TextBoxSlot19
        '
        Me.TextBoxSlot19.Location = New System.Drawing.Point(4, 23)
        Me.TextBoxSlot19.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxSlot19.Name = "txtVarTextField"
        Me.TextBoxSlot19.Size = New System.Drawing.Size(136, 22)
        Me.TextBoxSlot19.TabIndex = 3
        '
        'PanelSlot20
        '
        Me.PanelSlot20.Controls.Add(Me.ButtonSlot21)
        Me.PanelSlot20.Controls.Add(Me.LabelSlot22)
        Me.PanelSlot20.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelSlot20.Location = New System.Drawing.Point(0, 0)
        Me.PanelSlot20.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelSlot20.Name = "pnlTextSelCols"
        Me.PanelSlot20.Size = New System.Drawing.Size(355, 38)
        Me.PanelSlot20.TabIndex = 0
        Me.PanelSlot20.Visible = False
        '
        'ButtonSlot21
        '
        Me.ButtonSlot21.Image = CType(resources.GetObject("btnBackupTables.Image"), System.Drawing.Image)
        Me.ButtonSlot21.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonSlot21.Location = New System.Drawing.Point(224, 2)
        Me.ButtonSlot21.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonSlot21.Name = "btnBackupTables"
        Me.ButtonSlot21.Size = New System.Drawing.Size(125, 33)
        Me.ButtonSlot21.TabIndex = 0
        Me.ButtonSlot21.Text = "Restore"
        Me.ButtonSlot21.UseVisualStyleBackColor = True
        '
        'LabelSlot22
        '
        Me.LabelSlot22.BackColor = System.Drawing.Color.Moccasin
        Me.LabelSlot22.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelSlot22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSlot22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabelSlot22.Location = New System.Drawing.Point(0, 0)
        Me.LabelSlot22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelSlot22.Name = "lblTextVarNumField"
        Me.LabelSlot22.Size = New System.Drawing.Size(355, 38)
        Me.LabelSlot22.TabIndex = 1
        Me.LabelSlot22.Text = "Modes"
        Me.LabelSlot22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelContent
        '
        Me.PanelContent.Controls.Add(Me.txtOutput)
        Me.PanelContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelContent.Location = New System.Drawing.Point(0, 0)
        Me.PanelContent.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelContent.MinimumSize = New System.Drawing.Size(267, 0)
        Me.PanelContent.Name = StringLookup.awk(858270631)
        Me.PanelContent.Size = New System.Drawing.Size(1119, 125)
        Me.PanelContent.TabIndex = 9
        '
        'txtOutput
        '
        Me.txtOutput.BackColor = System.Drawing.Color.White
        Me.txtOutput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtOutput.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOutput.Location = New System.Drawing.Point(0, 0)
        Me.txtOutput.Margin = New System.Windows.Forms.Padding(4)
        Me.txtOutput.MinimumSize = New System.Drawing.Size(265, 4)
        Me.txtOutput.Name = "txtOutput"
        Me.txtOutput.ReadOnly = True
        Me.txtOutput.Size = New System.Drawing.Size(1119, 125)
        Me.txtOutput.TabIndex = 10
        Me.txtOutput.Text = String.Empty
        '
        'SplitterSlot23
        '
        Me.SplitterSlot23.BackColor = System.Drawing.Color.NavajoWhite
        Me.SplitterSlot23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitterSlot23.Dock = System.Windows.Forms.DockStyle.Right
        Me.SplitterSlot23.Location = New System.Drawing.Point(1119, 0)
        Me.SplitterSlot23.Margin = New System.Windows.Forms.Padding(4)
        Me.SplitterSlot23.Name = "Splitter1"
        Me.SplitterSlot23.Size = New System.Drawing.Size(9, 125)
        Me.SplitterSlot23.TabIndex = 7
        Me.SplitterSlot23.TabStop = False
        '
        'PanelSlot24
        '
        Me.PanelSlot24.Controls.Add(Me.BtnThird)
        Me.PanelSlot24.Controls.Add(Me.BtnFourth)
        Me.PanelSlot24.Controls.Add(Me.ButtonSlot25)
        Me.PanelSlot24.Controls.Add(Me.ButtonSlot26)
        Me.PanelSlot24.Controls.Add(Me.ButtonSlot27)
        Me.PanelSlot24.Controls.Add(Me.txtCorpusDetail)
        Me.PanelSlot24.Controls.Add(Me.ButtonSlot28)
        Me.PanelSlot24.Controls.Add(Me.LabelSlot29)
        Me.PanelSlot24.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelSlot24.Location = New System.Drawing.Point(1128, 0)
        Me.PanelSlot24.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelSlot24.MinimumSize = New System.Drawing.Size(493, 0)
        Me.PanelSlot24.Name = "pnlFoot"
        Me.PanelSlot24.Size = New System.Drawing.Size(495, 125)
        Me.PanelSlot24.TabIndex = 8
        '
        'BtnThird
        '
        Me.BtnThird.Location = New System.Drawing.Point(293, 18)
        Me.BtnThird.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnThird.Name = "btnRestoreTables"
        Me.BtnThird.Size = New System.Drawing.Size(43, 17)
        Me.BtnThird.TabIndex = 13
        Me.BtnThird.UseVisualStyleBackColor = True
        Me.BtnThird.Visible = False
        '
        'BtnFourth
        '
        Me.BtnFourth.Location = New System.Drawing.Point(293, 1)
        Me.BtnFourth.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnFourth.Name = "btnDFM"
        Me.BtnFourth.Size = New System.Drawing.Size(43, 17)
        Me.BtnFourth.TabIndex = 12
        Me.BtnFourth.UseVisualStyleBackColor = True
        Me.BtnFourth.Visible = False
        '
        'ButtonSlot25
        '
        Me.ButtonSlot25.Image = CType(resources.GetObject("btnScreena.Image"), System.Drawing.Image)
        Me.ButtonSlot25.Location = New System.Drawing.Point(243, 1)
        Me.ButtonSlot25.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonSlot25.Name = "btnScreena"
        Me.ButtonSlot25.Size = New System.Drawing.Size(43, 34)
        Me.ButtonSlot25.TabIndex = 11
        Me.ButtonSlot25.UseVisualStyleBackColor = True
        '
        'ButtonSlot26
        '
        Me.ButtonSlot26.Image = CType(resources.GetObject("btnCluster.Image"), System.Drawing.Image)
        Me.ButtonSlot26.Location = New System.Drawing.Point(141, 1)
        Me.ButtonSlot26.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonSlot26.Name = "btnCluster"
        Me.ButtonSlot26.Size = New System.Drawing.Size(43, 34)
        Me.ButtonSlot26.TabIndex = 10
        Me.ButtonSlot26.UseVisualStyleBackColor = True
        '
        'ButtonSlot27
        '
        Me.ButtonSlot27.Image = CType(resources.GetObject("btnTokenCoocc.Image"), System.Drawing.Image)
        Me.ButtonSlot27.Location = New System.Drawing.Point(192, 1)
        Me.ButtonSlot27.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonSlot27.Name = "btnTokenCoocc"
        Me.ButtonSlot27.Size = New System.Drawing.Size(43, 34)
        Me.ButtonSlot27.TabIndex = 9
        Me.ButtonSlot27.UseVisualStyleBackColor = True
        '
        'txtCorpusDetail
        '
        Me.txtCorpusDetail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCorpusDetail.Location = New System.Drawing.Point(0, 38)
        Me.txtCorpusDetail.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCorpusDetail.Multiline = True
        Me.txtCorpusDetail.Name = "txtCorpusDetail"
        Me.txtCorpusDetail.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtCorpusDetail.Size = New System.Drawing.Size(495, 87)
        Me.txtCorpusDetail.TabIndex = 6
        '
        'ButtonSlot28
        '
        Me.ButtonSlot28.Image = CType(resources.GetObject("btnInput.Image"), System.Drawing.Image)
        Me.ButtonSlot28.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonSlot28.Location = New System.Drawing.Point(364, 2)
        Me.ButtonSlot28.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonSlot28.Name = "btnInput"
        Me.ButtonSlot28.Size = New System.Drawing.Size(125, 33)
        Me.ButtonSlot28.TabIndex = 7
        Me.ButtonSlot28.Text = "Restore"
        Me.ButtonSlot28.UseVisualStyleBackColor = True
        Me.ButtonSlot28.Visible = False
        '
        'LabelSlot29
        '
        Me.LabelSlot29.BackColor = System.Drawing.Color.Moccasin
        Me.LabelSlot29.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelSlot29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSlot29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabelSlot29.Location = New System.Drawing.Point(0, 0)
        Me.LabelSlot29.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelSlot29.Name = "lblCorpusDetail"
        Me.LabelSlot29.Size = New System.Drawing.Size(495, 38)
        Me.LabelSlot29.TabIndex = 8
        Me.LabelSlot29.Text = "Select the columns to be processed"
        Me.LabelSlot29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pbOutput
        '
        Me.pbOutput.Dock = System.Windows.Forms.DockStyle.Top
        Me.pbOutput.Location = New System.Drawing.Point(0, 226)
        Me.pbOutput.Margin = New System.Windows.Forms.Padding(4)
        Me.pbOutput.Name = "pbOutput"
        Me.pbOutput.Size = New System.Drawing.Size(1625, 21)
        Me.pbOutput.TabIndex = 9
        Me.pbOutput.Visible = False
        '
        'PanelSlot30
        '
        Me.PanelSlot30.BackColor = System.Drawing.SystemColors.Control
        Me.PanelSlot30.Controls.Add(Me.PanelRight)
        Me.PanelSlot30.Controls.Add(Me.PanelLeft)
        Me.PanelSlot30.Controls.Add(Me.PanelFooter)
        Me.PanelSlot30.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelSlot30.Location = New System.Drawing.Point(0, 0)
        Me.PanelSlot30.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelSlot30.Name = "pnlMenu"
        Me.PanelSlot30.Padding = New System.Windows.Forms.Padding(0, 0, 0, 6)
        Me.PanelSlot30.Size = New System.Drawing.Size(1625, 226)
        Me.PanelSlot30.TabIndex = 8
        '
        'PanelRight
        '
        Me.PanelRight.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelRight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelRight.Controls.Add(Me.PanelTop)
        Me.PanelRight.Controls.Add(Me.LabelFileName)
        Me.PanelRight.Controls.Add(Me.ButtonSlot40)
        Me.PanelRight.Controls.Add(Me.ButtonSlot39)
        Me.PanelRight.Controls.Add(Me.CheckBoxSlot36)
        Me.PanelRight.Controls.Add(Me.LabelSlot37)
        Me.PanelRight.Controls.Add(Me.LabelSlot38)
        Me.PanelRight.Controls.Add(Me.ComboBoxSlot42)
        Me.PanelRight.Controls.Add(Me.LabelSlot41)
        Me.PanelRight.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelRight.Location = New System.Drawing.Point(0, 142)
        Me.PanelRight.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelRight.Name = "pnlVarSelCols"
        Me.PanelRight.Size = New System.Drawing.Size(1625, 71)
        Me.PanelRight.TabIndex = 20
        '
        'PanelTop
        '
        Me.PanelTop.Location = New System.Drawing.Point(0, 5)
        Me.PanelTop.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelTop.Name = "btySpec"
        Me.PanelTop.Size = New System.Drawing.Size(7, 71)
        Me.PanelTop.TabIndex = 8
        Me.PanelTop.Visible = False
        '
        'LabelFileName
        '
        Me.LabelFileName.AutoSize = True
        Me.LabelFileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFileName.Location = New System.Drawing.Point(4, 5)
        Me.LabelFileName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelFileName.Name = "rbCoo"
        Me.LabelFileName.Size = New System.Drawing.Size(196, 17)
        Me.LabelFileName.TabIndex = 16
        Me.LabelFileName.Text = "Con quali variabili vuoi lavorare?"
        '
        'ButtonSlot40
        '
        Me.ButtonSlot40.Enabled = False
        Me.ButtonSlot40.Image = CType(resources.GetObject("btnClearSelText.Image"), System.Drawing.Image)
        Me.ButtonSlot40.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonSlot40.Location = New System.Drawing.Point(1033, 21)
        Me.ButtonSlot40.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonSlot40.Name = "btnClearSelText"
        Me.ButtonSlot40.Size = New System.Drawing.Size(93, 36)
        Me.ButtonSlot40.TabIndex = 4
        Me.ButtonSlot40.Text = "Clear"
        Me.ButtonSlot40.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonSlot40.UseVisualStyleBackColor = True
        '
        'ButtonSlot39
        '
        Me.ButtonSlot39.Image = CType(resources.GetObject("btnBackup.Image"), System.Drawing.Image)
        Me.ButtonSlot39.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonSlot39.Location = New System.Drawing.Point(1152, 21)
        Me.ButtonSlot39.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonSlot39.Name = "btnBackup"
        Me.ButtonSlot39.Size = New System.Drawing.Size(93, 36)
        Me.ButtonSlot39.TabIndex = 5
        Me.ButtonSlot39.Text = "Backup"
        Me.ButtonSlot39.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonSlot39.UseVisualStyleBackColor = True
        '
        'CheckBoxSlot36
        '
        Me.CheckBoxSlot36.Checked = True
        Me.CheckBoxSlot36.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxSlot36.Image = CType(resources.GetObject("CheckBox1.Image"), System.Drawing.Image)
        Me.CheckBoxSlot36.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CheckBoxSlot36.Location = New System.Drawing.Point(795, 22)
        Me.CheckBoxSlot36.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBoxSlot36.Name = "CheckBox1"
        Me.CheckBoxSlot36.Padding = New System.Windows.Forms.Padding(13, 0, 0, 0)
        Me.CheckBoxSlot36.Size = New System.Drawing.Size(220, 43)
        Me.CheckBoxSlot36.TabIndex = 8
        Me.CheckBoxSlot36.Text = "Exclude selected text"
        Me.CheckBoxSlot36.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBoxSlot36.UseVisualStyleBackColor = True
        '
        'LabelSlot37
        '
        Me.LabelSlot37.BackColor = System.Drawing.Color.Ivory
        Me.LabelSlot37.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSlot37.Location = New System.Drawing.Point(99, 31)
        Me.LabelSlot37.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelSlot37.Name = "Label13"
        Me.LabelSlot37.Size = New System.Drawing.Size(278, 25)
        Me.LabelSlot37.TabIndex = 7
        '
        'LabelSlot38
        '
        Me.LabelSlot38.AutoSize = True
        Me.LabelSlot38.Location = New System.Drawing.Point(15, 32)
        Me.LabelSlot38.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelSlot38.Name = "pnlText"
        Me.LabelSlot38.Size = New System.Drawing.Size(79, 17)
        Me.LabelSlot38.TabIndex = 6
        Me.LabelSlot38.Text = "Selected text:"
        '
        'ComboBoxSlot42
        '
        Me.ComboBoxSlot42.BackColor = System.Drawing.Color.Khaki
        Me.ComboBoxSlot42.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBoxSlot42.FormattingEnabled = True
        Me.ComboBoxSlot42.Items.AddRange(New Object() {"NONE", "Rimuovi elementi che contengono lettera singola (a, b, c, …)", "Scomponi il testo in sotto unita': frasi", "Aggrega le modalità delle variabili selezionate", "? Analizza coppie di parole (di successione o co-occorrenza)", StringLookup.awk(858392686)})
        Me.ComboBoxSlot42.Location = New System.Drawing.Point(552, 22)
        Me.ComboBoxSlot42.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBoxSlot42.Name = "ComboTexts"
        Me.ComboBoxSlot42.Size = New System.Drawing.Size(220, 33)
        Me.ComboBoxSlot42.TabIndex = 2
        '
        'LabelSlot41
        '
        Me.LabelSlot41.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSlot41.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabelSlot41.Location = New System.Drawing.Point(385, 30)
        Me.LabelSlot41.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelSlot41.Name = "Label11"
        Me.LabelSlot41.Size = New System.Drawing.Size(159, 18)
        Me.LabelSlot41.TabIndex = 3
        Me.LabelSlot41.Text = "Select a text operation:"
        Me.LabelSlot41.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PanelLeft
        '
        Me.PanelLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.PanelLeft.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelLeft.Controls.Add(Me.PanelBottom)
        Me.PanelLeft.Controls.Add(Me.LabelStatus)
        Me.PanelLeft.Controls.Add(Me.BtnSecondary)
        Me.PanelLeft.Controls.Add(Me.ButtonSlot34)
        Me.PanelLeft.Controls.Add(Me.LabelSlot33)
        Me.PanelLeft.Controls.Add(Me.CheckBoxSlot35)
        Me.PanelLeft.Controls.Add(Me.lblFileNameField)
        Me.PanelLeft.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelLeft.Location = New System.Drawing.Point(0, 71)
        Me.PanelLeft.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelLeft.Name = "pnlCMarkFields"
        Me.PanelLeft.Size = New System.Drawing.Size(1625, 71)
        Me.PanelLeft.TabIndex = 19
        Me.PanelLeft.Visible = False
        '
        'PanelBottom
        '
        Me.PanelBottom.Location = New System.Drawing.Point(19, 6)
        Me.PanelBottom.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelBottom.Name = "lblCMarkCorp"
        Me.PanelBottom.Size = New System.Drawing.Size(7, 143)
        Me.PanelBottom.TabIndex = 9
        Me.PanelBottom.Visible = False
        '
        'LabelStatus
        '
        Me.LabelStatus.AutoSize = True
        Me.LabelStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelStatus.Location = New System.Drawing.Point(4, 2)
        Me.LabelStatus.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelStatus.Name = "btnSpacificTab"
        Me.LabelStatus.Size = New System.Drawing.Size(151, 17)
        Me.LabelStatus.TabIndex = 15
        Me.LabelStatus.Text = "Seleziona la variabile:"
        '
        'BtnSecondary
        '
        Me.BtnSecondary.Image = CType(resources.GetObject("btnClearVarSelTab.Image"), System.Drawing.Image)
        Me.BtnSecondary.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSecondary.Location = New System.Drawing.Point(901, 6)
        Me.BtnSecondary.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnSecondary.Name = "btnClearVarSelTab"
        Me.BtnSecondary.Size = New System.Drawing.Size(73, 46)
        Me.BtnSecondary.TabIndex = 7
        Me.BtnSecondary.Text = "Clear"
        Me.BtnSecondary.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSecondary.UseVisualStyleBackColor = True
        Me.BtnSecondary.Visible = False
        '
        'ButtonSlot34
        '
        Me.ButtonSlot34.Image = CType(resources.GetObject("editWeightsEx.Image"), System.Drawing.Image)
        Me.ButtonSlot34.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonSlot34.Location = New System.Drawing.Point(4, 23)
        Me.ButtonSlot34.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonSlot34.Name = "editWeightsEx"
        Me.ButtonSlot34.Size = New System.Drawing.Size(220, 36)
        Me.ButtonSlot34.TabIndex = 9
        Me.ButtonSlot34.Text = "Edit TAB"
        Me.ButtonSlot34.UseVisualStyleBackColor = True
        '
        'LabelSlot33
        '
        Me.LabelSlot33.BackColor = System.Drawing.Color.Ivory
        Me.LabelSlot33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSlot33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSlot33.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabelSlot33.Location = New System.Drawing.Point(429, 32)
        Me.LabelSlot33.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelSlot33.Name = "btnPagesTop"
        Me.LabelSlot33.Size = New System.Drawing.Size(441, 25)
        Me.LabelSlot33.TabIndex = 11
        Me.LabelSlot33.Visible = False
        '
        'CheckBoxSlot35
        '
        Me.CheckBoxSlot35.Checked = True
        Me.CheckBoxSlot35.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxSlot35.Image = CType(resources.GetObject("btnBottUp.Image"), System.Drawing.Image)
        Me.CheckBoxSlot35.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CheckBoxSlot35.Location = New System.Drawing.Point(232, 20)
        Me.CheckBoxSlot35.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBoxSlot35.Name = "btnBottUp"
        Me.CheckBoxSlot35.Padding = New System.Windows.Forms.Padding(13, 0, 0, 0)
        Me.CheckBoxSlot35.Size = New System.Drawing.Size(179, 44)
        Me.CheckBoxSlot35.TabIndex = 3
        Me.CheckBoxSlot35.Text = "show variable label"
        Me.CheckBoxSlot35.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBoxSlot35.UseVisualStyleBackColor = True
        '
        'lblFileNameField
        '
        Me.lblFileNameField.AutoSize = True
        Me.lblFileNameField.Location = New System.Drawing.Point(425, 14)
        Me.lblFileNameField.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFileNameField.Name = "lblFileNameField"
        Me.lblFileNameField.Size = New System.Drawing.Size(79, 17)
        Me.lblFileNameField.TabIndex = 10
        Me.lblFileNameField.Text = "Selected text:"
        Me.lblFileNameField.Visible = False
        '
        'PanelFooter
        '
        Me.PanelFooter.BackColor = System.Drawing.SystemColors.Control
        Me.PanelFooter.Controls.Add(Me.PanelHeader)
        Me.PanelFooter.Controls.Add(Me.PanelMiddle)
        Me.PanelFooter.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelFooter.Location = New System.Drawing.Point(0, 0)
        Me.PanelFooter.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelFooter.Name = "pnlPages"
        Me.PanelFooter.Size = New System.Drawing.Size(1625, 71)
        Me.PanelFooter.TabIndex = 18
        '
        'PanelHeader
        '
        Me.PanelHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelHeader.Controls.Add(Me.BtnEleventh)
        Me.PanelHeader.Controls.Add(Me.BtnTenth)
        Me.PanelHeader.Controls.Add(Me.TastoCorpusDis)
        Me.PanelHeader.Controls.Add(Me.BtnNinth)
        Me.PanelHeader.Controls.Add(Me.btnScreening)
        Me.PanelHeader.Controls.Add(Me.btnExportExcel)
        Me.PanelHeader.Controls.Add(Me.BtnSixth)
        Me.PanelHeader.Controls.Add(Me.BtnSeventh)
        Me.PanelHeader.Controls.Add(Me.BtnEighth)
        Me.PanelHeader.Controls.Add(Me.ButtonSlot31)
        Me.PanelHeader.Controls.Add(Me.BtnPrimary)
        Me.PanelHeader.Controls.Add(Me.ButtonSlot32)
        Me.PanelHeader.Controls.Add(Me.btnVarManager)
        Me.btnVarManager.Enabled = False
        Me.btnVarManager.Location = New System.Drawing.Point(1540, 10)
        Me.btnVarManager.Size = New System.Drawing.Size(80, 49)
        Me.PanelHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelHeader.Location = New System.Drawing.Point(0, 0)
        Me.PanelHeader.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelHeader.Name = "pnlPagesDesign"
        Me.PanelHeader.Size = New System.Drawing.Size(1625, 71)
        Me.PanelHeader.TabIndex = 15
        '
        'BtnEleventh
        '
        Me.BtnEleventh.Enabled = False
        Me.BtnEleventh.Image = CType(resources.GetObject(StringLookup.awk(858271274)), System.Drawing.Image)
        Me.BtnEleventh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnEleventh.Location = New System.Drawing.Point(1147, 10)
        Me.BtnEleventh.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnEleventh.Name = StringLookup.awk(858271292)
        Me.BtnEleventh.Size = New System.Drawing.Size(116, 49)
        Me.BtnEleventh.TabIndex = 126
        Me.BtnEleventh.Text = "Clear TAB"
        Me.BtnEleventh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnEleventh.UseVisualStyleBackColor = True
        '
        'BtnTenth
        '
        Me.BtnTenth.Enabled = False
        Me.BtnTenth.Image = CType(resources.GetObject(StringLookup.awk(858271261)), System.Drawing.Image)
        Me.BtnTenth.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnTenth.Location = New System.Drawing.Point(1263, 10)
        Me.BtnTenth.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnTenth.Name = StringLookup.awk(858271477)
        Me.BtnTenth.Size = New System.Drawing.Size(109, 49)
        Me.BtnTenth.TabIndex = 125
        Me.BtnTenth.Text = StringLookup.awk(858271435)
        Me.BtnTenth.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnTenth.UseVisualStyleBackColor = True
        '
        'TastoCorpusDis
        '
        Me.TastoCorpusDis.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TastoCorpusDis.Cursor = System.Windows.Forms.Cursors.Default
        Me.TastoCorpusDis.Font = New System.Drawing.Font(StringLookup.awk(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TastoCorpusDis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TastoCorpusDis.Image = CType(resources.GetObject(StringLookup.awk(858271450)), System.Drawing.Image)
        Me.TastoCorpusDis.Location = New System.Drawing.Point(1485, 10)
        Me.TastoCorpusDis.Margin = New System.Windows.Forms.Padding(4)
        Me.TastoCorpusDis.Name = "TastoCorpusDis"
        Me.TastoCorpusDis.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TastoCorpusDis.Size = New System.Drawing.Size(53, 49)
        Me.TastoCorpusDis.TabIndex = 124
        Me.TastoCorpusDis.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TastoCorpusDis.UseVisualStyleBackColor = False
        '
        'BtnNinth
        '
        Me.BtnNinth.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnNinth.ImageIndex = 0
        Me.BtnNinth.ImageList = Me.ImageListIcons
        Me.BtnNinth.Location = New System.Drawing.Point(1373, 10)
        Me.BtnNinth.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnNinth.Name = StringLookup.awk(858271370)
        Me.BtnNinth.Size = New System.Drawing.Size(109, 49)
        Me.BtnNinth.TabIndex = 122
        Me.BtnNinth.Text = StringLookup.awk(858271380)
        Me.BtnNinth.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnNinth.UseVisualStyleBackColor = True
        '
        'ImageListIcons
        '
        Me.ImageListIcons.ImageStream = CType(resources.GetObject(StringLookup.awk(858268000)), System.Windows.Forms.ImageListStreamer)
        Me.ImageListIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListIcons.Images.SetKeyName(0, StringLookup.awk(858267968))
        Me.ImageListIcons.Images.SetKeyName(1, StringLookup.awk(858267992))
        Me.ImageListIcons.Images.SetKeyName(2, StringLookup.awk(858267950))
        Me.ImageListIcons.Images.SetKeyName(3, StringLookup.awk(858267964))
        '
        'btnScreening
        '
        Me.btnScreening.Enabled = False
        Me.btnScreening.Image = CType(resources.GetObject(StringLookup.awk(858267923)), System.Drawing.Image)
        Me.btnScreening.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnScreening.Location = New System.Drawing.Point(677, 10)
        Me.btnScreening.Margin = New System.Windows.Forms.Padding(4)
        Me.btnScreening.Name = "btnScreening"
        Me.btnScreening.Size = New System.Drawing.Size(163, 49)
        Me.btnScreening.TabIndex = 17
        Me.btnScreening.Text = StringLookup.awk(858268159)
        Me.btnScreening.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnScreening.UseVisualStyleBackColor = True
        '
        'btnExportExcel
        '
        Me.btnExportExcel.Enabled = False
        Me.btnExportExcel.Image = CType(resources.GetObject(StringLookup.awk(858268113)), System.Drawing.Image)
        Me.btnExportExcel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportExcel.Location = New System.Drawing.Point(957, 10)
        Me.btnExportExcel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnExportExcel.Name = "btnExportExcel"
        Me.btnExportExcel.Size = New System.Drawing.Size(188, 49)
        Me.btnExportExcel.TabIndex = 2
        Me.btnExportExcel.Text = StringLookup.awk(858268033)
        Me.btnExportExcel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnExportExcel.UseVisualStyleBackColor = True
        '
        'BtnSixth
        '
        Me.BtnSixth.Enabled = False
        Me.BtnSixth.Image = CType(resources.GetObject(StringLookup.awk(858268062)), System.Drawing.Image)
        Me.BtnSixth.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSixth.Location = New System.Drawing.Point(841, 10)
        Me.BtnSixth.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnSixth.Name = StringLookup.awk(858267763)
        Me.BtnSixth.Size = New System.Drawing.Size(115, 49)
        Me.BtnSixth.TabIndex = 11
        Me.BtnSixth.Text = StringLookup.awk(858267714)
        Me.BtnSixth.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSixth.UseVisualStyleBackColor = True
        '
        'BtnSeventh
        '
        Me.BtnSeventh.Image = CType(resources.GetObject(StringLookup.awk(858267731)), System.Drawing.Image)
        Me.BtnSeventh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSeventh.Location = New System.Drawing.Point(501, 10)
        Me.BtnSeventh.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnSeventh.Name = StringLookup.awk(858267689)
        Me.BtnSeventh.Size = New System.Drawing.Size(175, 49)
        Me.BtnSeventh.TabIndex = 14
        Me.BtnSeventh.Text = StringLookup.awk(858267709)
        Me.BtnSeventh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSeventh.UseVisualStyleBackColor = True
        '
        'BtnEighth
        '
        Me.BtnEighth.Image = CType(resources.GetObject(StringLookup.awk(858267669)), System.Drawing.Image)
        Me.BtnEighth.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnEighth.Location = New System.Drawing.Point(1415, 10)
        Me.BtnEighth.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnEighth.Name = StringLookup.awk(858267880)
        Me.BtnEighth.Size = New System.Drawing.Size(128, 49)
        Me.BtnEighth.TabIndex = 12
        Me.BtnEighth.Text = StringLookup.awk(858267893)
        Me.BtnEighth.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnEighth.UseVisualStyleBackColor = True
        Me.BtnEighth.Visible = False
        '
        'ButtonSlot31
        '
        Me.ButtonSlot31.Image = CType(resources.GetObject(StringLookup.awk(858267850)), System.Drawing.Image)
        Me.ButtonSlot31.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonSlot31.Location = New System.Drawing.Point(341, 10)
        Me.ButtonSlot31.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonSlot31.Name = StringLookup.awk(858267808)
        Me.ButtonSlot31.Size = New System.Drawing.Size(160, 49)
        Me.ButtonSlot31.TabIndex = 13
        Me.ButtonSlot31.Text = StringLookup.awk(858267828)
        Me.ButtonSlot31.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonSlot31.UseVisualStyleBackColor = True
        '
        'BtnPrimary
        '
        Me.BtnPrimary.Image = CType(resources.GetObject(StringLookup.awk(858267790)), System.Drawing.Image)
        Me.BtnPrimary.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrimary.Location = New System.Drawing.Point(4, 10)
        Me.BtnPrimary.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnPrimary.Name = StringLookup.awk(858268519)
        Me.BtnPrimary.Size = New System.Drawing.Size(156, 49)
        Me.BtnPrimary.TabIndex = 1
        Me.BtnPrimary.Text = StringLookup.awk(858268538)
        Me.BtnPrimary.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnPrimary.UseVisualStyleBackColor = True
        '
        'ButtonSlot32
        '
        Me.ButtonSlot32.Image = CType(resources.GetObject(StringLookup.awk(858268495)), System.Drawing.Image)
        Me.ButtonSlot32.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonSlot32.Location = New System.Drawing.Point(161, 10)
        Me.ButtonSlot32.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonSlot32.Name = StringLookup.awk(858268452)
        Me.ButtonSlot32.Size = New System.Drawing.Size(179, 49)
        Me.ButtonSlot32.TabIndex = 12
        Me.ButtonSlot32.Text = StringLookup.awk(858268475)
        Me.ButtonSlot32.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonSlot32.UseVisualStyleBackColor = True
        '
        'PanelMiddle
        '
        Me.PanelMiddle.BackColor = System.Drawing.Color.LemonChiffon
        Me.PanelMiddle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelMiddle.Location = New System.Drawing.Point(503, 0)
        Me.PanelMiddle.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelMiddle.Name = "btnSuggWeigths"
        Me.PanelMiddle.Size = New System.Drawing.Size(439, 71)
        Me.PanelMiddle.TabIndex = 16
        '
        'OpenDialogImport
        '
        Me.OpenDialogImport.AddExtension = False
        Me.OpenDialogImport.FileName = "OpenFileDialog1"
        Me.OpenDialogImport.Filter = "Text Files | *.TXT;*.CSV;*.TXT;*.SAV | Text files converted from diffrent softwar" &
    "e|*.xls;*.txt;*.xlsx;*.csv;|dataBase.sav |*.sav|Word docs. (*.doc/*.docx) |*.do" &
    "c;*.docx|Pdf (*.pdf) |*.pdf"
        Me.OpenDialogImport.Multiselect = True
        '
        'SaveDialogExport
        '
        Me.SaveDialogExport.AddExtension = False
        Me.SaveDialogExport.DefaultExt = "sav"
        Me.SaveDialogExport.FileName = "data0"
        Me.SaveDialogExport.Filter = """SAV files (*.sav)|*.sav|CVS files(*.csv)|*.csv |XLS files (*.xls; *.xlsx)|*.xls*; *" &
    ".xlsx|SAV_M files (*.SAV)|*.SAV | All files |*.*"""
        '
        'SaveFD
        '
        Me.SaveFD.DefaultExt = "sav"
        '
        'OpenDialogTemplate
        '
        Me.OpenDialogTemplate.FileName = "OFD1"
        '
        'PanelSlot3
        '
        Me.PanelSlot3.BackgroundImage = CType(resources.GetObject(StringLookup.awk(858268557)), System.Drawing.Image)
        Me.PanelSlot3.Controls.Add(Me.pbTopLeft)
        Me.PanelSlot3.Controls.Add(Me.BtnTwelfth)
        Me.PanelSlot3.Controls.Add(Me.PictureBoxLogo)
        Me.PanelSlot3.Controls.Add(Me.BtnFifth)
        Me.PanelSlot3.Controls.Add(Me.LabelSlot4)
        Me.PanelSlot3.Controls.Add(Me.pbLeftUp)
        Me.PanelSlot3.Controls.Add(Me.PictureBoxSlot1)
        Me.PanelSlot3.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelSlot3.Location = New System.Drawing.Point(0, 0)
        Me.PanelSlot3.Margin = New System.Windows.Forms.Padding(4)
        Me.PanelSlot3.Name = "pnlLeft"
        Me.PanelSlot3.Size = New System.Drawing.Size(1625, 86)
        Me.PanelSlot3.TabIndex = 4
        '
        'pbTopLeft
        '
        Me.pbTopLeft.BackColor = System.Drawing.Color.Transparent
        Me.pbTopLeft.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbTopLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbTopLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pbTopLeft.Image = CType(resources.GetObject("pbTopLeft.Image"), System.Drawing.Image)
        Me.pbTopLeft.Location = New System.Drawing.Point(0, 0)
        Me.pbTopLeft.Margin = New System.Windows.Forms.Padding(4)
        Me.pbTopLeft.Name = "pbTopLeft"
        Me.pbTopLeft.Size = New System.Drawing.Size(211, 86)
        Me.pbTopLeft.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbTopLeft.TabIndex = 129
        Me.pbTopLeft.TabStop = False
        '
        'BtnTwelfth
        '
        Me.BtnTwelfth.Enabled = False
        Me.BtnTwelfth.Image = CType(resources.GetObject("Button8.Image"), System.Drawing.Image)
        Me.BtnTwelfth.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnTwelfth.Location = New System.Drawing.Point(225, 20)
        Me.BtnTwelfth.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnTwelfth.Name = "Button8"
        Me.BtnTwelfth.Size = New System.Drawing.Size(116, 49)
        Me.BtnTwelfth.TabIndex = 126
        Me.BtnTwelfth.Text = "Clear TAB"
        Me.BtnTwelfth.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnTwelfth.UseVisualStyleBackColor = True
        Me.BtnTwelfth.Visible = False
        '
        'PictureBoxLogo
        '
        Me.PictureBoxLogo.BackColor = System.Drawing.Color.Transparent
        Me.PictureBoxLogo.Dock = System.Windows.Forms.DockStyle.Right
        Me.PictureBoxLogo.Image = CType(resources.GetObject("btnProcFile.Image"), System.Drawing.Image)
        Me.PictureBoxLogo.Location = New System.Drawing.Point(1328, 0)
        Me.PictureBoxLogo.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBoxLogo.Name = "btnProcFile"
        Me.PictureBoxLogo.Size = New System.Drawing.Size(100, 86)
        Me.PictureBoxLogo.TabIndex = 6
        Me.PictureBoxLogo.TabStop = False
        Me.PictureBoxLogo.Visible = False
        '
        'BtnFifth
        '
        Me.BtnFifth.Location = New System.Drawing.Point(279, 33)
        Me.BtnFifth.Margin = New System.Windows.Forms.Padding(4)
        Me.BtnFifth.Name = "PageDown"
        Me.BtnFifth.Size = New System.Drawing.Size(100, 28)
        Me.BtnFifth.TabIndex = 5
        Me.BtnFifth.Text = "PageDown"
        Me.BtnFifth.UseVisualStyleBackColor = True
        Me.BtnFifth.Visible = False
        '
        'LabelSlot4
        '
        Me.LabelSlot4.AutoSize = True
        Me.LabelSlot4.BackColor = System.Drawing.Color.Transparent
        Me.LabelSlot4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelSlot4.Location = New System.Drawing.Point(0, 0)
        Me.LabelSlot4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelSlot4.Name = "lblLeft"
        Me.LabelSlot4.Size = New System.Drawing.Size(43, 17)
        Me.LabelSlot4.TabIndex = 4
        Me.LabelSlot4.Text = "Label9"
        Me.LabelSlot4.Visible = False
        '
        'pbLeftUp
        '
        Me.pbLeftUp.BackColor = System.Drawing.Color.Transparent
        Me.pbLeftUp.BackgroundImage = CType(resources.GetObject("pbLeftUp.BackgroundImage"), System.Drawing.Image)
        Me.pbLeftUp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pbLeftUp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbLeftUp.Location = New System.Drawing.Point(0, 0)
        Me.pbLeftUp.Margin = New System.Windows.Forms.Padding(4)
        Me.pbLeftUp.Name = "pbLeftUp"
        Me.pbLeftUp.Size = New System.Drawing.Size(1428, 86)
        Me.pbLeftUp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbLeftUp.TabIndex = 2
        Me.pbLeftUp.TabStop = False
        '
        'PictureBoxSlot1
        '
        Me.PictureBoxSlot1.BackgroundImage = CType(resources.GetObject("pbLeft.BackgroundImage"), System.Drawing.Image)
        Me.PictureBoxSlot1.Dock = System.Windows.Forms.DockStyle.Right
        Me.PictureBoxSlot1.Location = New System.Drawing.Point(1428, 0)
        Me.PictureBoxSlot1.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBoxSlot1.Name = "pbLeft"
        Me.PictureBoxSlot1.Size = New System.Drawing.Size(197, 86)
        Me.PictureBoxSlot1.TabIndex = 3
        Me.PictureBoxSlot1.TabStop = False
        '
        'FormBuilder
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1625, 726)
        Me.Controls.Add(Me.pnlU)
        Me.Controls.Add(Me.PanelSlot3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimumSize = New System.Drawing.Size(1245, 479)
        Me.Name = "FormBuilder"
        Me.Text = "Corpus Builder"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlU.ResumeLayout(False)
        Me.SplitContainerSlot6.Panel1.ResumeLayout(False)
        Me.SplitContainerSlot6.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerSlot6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerSlot6.ResumeLayout(False)
        CType(Me.gvExcel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvSelNameCol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvSelCols, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSlot7.ResumeLayout(False)
        Me.PanelSlot8.ResumeLayout(False)
        Me.pnlMode.ResumeLayout(False)
        Me.PanelSlot12.ResumeLayout(False)
        Me.PanelSlot12.PerformLayout()
        Me.PanelSlot16.ResumeLayout(False)
        Me.PanelSlot16.PerformLayout()
        Me.PanelSlot20.ResumeLayout(False)
        Me.PanelContent.ResumeLayout(False)
        Me.PanelSlot24.ResumeLayout(False)
        Me.PanelSlot24.PerformLayout()
        Me.PanelSlot30.ResumeLayout(False)
        Me.PanelRight.ResumeLayout(False)
        Me.PanelRight.PerformLayout()
        Me.PanelLeft.ResumeLayout(False)
        Me.PanelLeft.PerformLayout()
        Me.PanelFooter.ResumeLayout(False)
        Me.PanelHeader.ResumeLayout(False)
        Me.PanelSlot3.ResumeLayout(False)
        Me.PanelSlot3.PerformLayout()
        CType(Me.pbTopLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbLeftUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxSlot1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlU As System.Windows.Forms.Panel
    Friend WithEvents SplitContainerSlot6 As System.Windows.Forms.SplitContainer
    Friend WithEvents PanelSlot7 As System.Windows.Forms.Panel
    Friend WithEvents PanelSlot8 As System.Windows.Forms.Panel
    Friend WithEvents LabelSlot9 As System.Windows.Forms.Label
    Friend WithEvents pnlMode As System.Windows.Forms.Panel
    Friend WithEvents LabelSlot11 As System.Windows.Forms.Label
    Friend WithEvents PanelSlot12 As System.Windows.Forms.Panel
    Friend WithEvents LabelSlot13 As System.Windows.Forms.Label
    Friend WithEvents ButtonSlot14 As System.Windows.Forms.Button
    Friend WithEvents TextBoxSlot15 As System.Windows.Forms.TextBox
    Friend WithEvents PanelSlot16 As System.Windows.Forms.Panel
    Friend WithEvents LabelSlot17 As System.Windows.Forms.Label
    Friend WithEvents ButtonSlot18 As System.Windows.Forms.Button
    Friend WithEvents TextBoxSlot19 As System.Windows.Forms.TextBox
    Friend WithEvents PanelSlot20 As System.Windows.Forms.Panel
    Friend WithEvents ButtonSlot21 As System.Windows.Forms.Button
    Friend WithEvents LabelSlot22 As System.Windows.Forms.Label
    Friend WithEvents PanelContent As System.Windows.Forms.Panel
    Friend WithEvents SplitterSlot23 As System.Windows.Forms.Splitter
    Friend WithEvents PanelSlot24 As System.Windows.Forms.Panel
    Friend WithEvents BtnThird As System.Windows.Forms.Button
    Friend WithEvents BtnFourth As System.Windows.Forms.Button
    Friend WithEvents ButtonSlot25 As System.Windows.Forms.Button
    Friend WithEvents ButtonSlot26 As System.Windows.Forms.Button
    Friend WithEvents ButtonSlot27 As System.Windows.Forms.Button
    Friend WithEvents ButtonSlot28 As System.Windows.Forms.Button
    Friend WithEvents LabelSlot29 As System.Windows.Forms.Label
    Friend WithEvents PanelSlot30 As System.Windows.Forms.Panel
    Friend WithEvents PanelRight As System.Windows.Forms.Panel
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents LabelFileName As System.Windows.Forms.Label
    Friend WithEvents ButtonSlot40 As System.Windows.Forms.Button
    Friend WithEvents ButtonSlot39 As System.Windows.Forms.Button
    Friend WithEvents CheckBoxSlot36 As System.Windows.Forms.CheckBox
    Friend WithEvents LabelSlot37 As System.Windows.Forms.Label
    Friend WithEvents LabelSlot38 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxSlot42 As System.Windows.Forms.ComboBox
    Friend WithEvents LabelSlot41 As System.Windows.Forms.Label
    Friend WithEvents PanelLeft As System.Windows.Forms.Panel
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents LabelStatus As System.Windows.Forms.Label
    Friend WithEvents BtnSecondary As System.Windows.Forms.Button
    Friend WithEvents ButtonSlot34 As System.Windows.Forms.Button
    Friend WithEvents LabelSlot33 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxSlot35 As System.Windows.Forms.CheckBox
    Friend WithEvents PanelFooter As System.Windows.Forms.Panel
    Friend WithEvents PanelHeader As System.Windows.Forms.Panel
    Friend WithEvents BtnEleventh As System.Windows.Forms.Button
    Friend WithEvents BtnTenth As System.Windows.Forms.Button
    Friend WithEvents BtnNinth As System.Windows.Forms.Button
    Friend WithEvents ImageListIcons As System.Windows.Forms.ImageList
    Friend WithEvents BtnSixth As System.Windows.Forms.Button
    Friend WithEvents BtnSeventh As System.Windows.Forms.Button
    Friend WithEvents BtnEighth As System.Windows.Forms.Button
    Friend WithEvents ButtonSlot31 As System.Windows.Forms.Button
    Friend WithEvents BtnPrimary As System.Windows.Forms.Button
    Friend WithEvents ButtonSlot32 As System.Windows.Forms.Button
    Friend WithEvents PanelMiddle As System.Windows.Forms.Panel
    Friend WithEvents OpenDialogImport As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveDialogExport As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SaveFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents OpenDialogTemplate As System.Windows.Forms.OpenFileDialog
    Friend WithEvents PanelSlot3 As System.Windows.Forms.Panel
    Friend WithEvents BtnTwelfth As System.Windows.Forms.Button
    Friend WithEvents BtnFifth As System.Windows.Forms.Button
    Friend WithEvents LabelSlot4 As System.Windows.Forms.Label
    Friend WithEvents pbLeftUp As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxSlot1 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTipHelp As System.Windows.Forms.ToolTip

End Class
