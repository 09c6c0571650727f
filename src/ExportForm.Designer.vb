Partial Class ExportForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents toolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents primaryButton, secondaryButton, tertiaryButton, actionButton, thirdButton, fourthButton, fifthButton, sixthButton As System.Windows.Forms.Button
    Friend WithEvents itemListBox As System.Windows.Forms.ListBox
    Friend WithEvents itemListView As System.Windows.Forms.ListView
    Friend WithEvents saveFileDialog2 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents fontDialog2 As System.Windows.Forms.FontDialog
    Friend WithEvents colorDialog2 As System.Windows.Forms.ColorDialog
    Friend WithEvents openFileDialog2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents printDialog2 As System.Windows.Forms.PrintDialog
    Friend WithEvents firstLabel, secondLabel, thirdLabel, fourthLabel, fifthLabel, sixthLabel, seventhLabel, eighthLabel, ninthLabel, tenthLabel, eleventhLabel, twelfthLabel, thirteenthLabel, fourteenthLabel, fifteenthLabel As System.Windows.Forms.Label
    Friend WithEvents firstRadioButton, secondRadioButton, thirdRadioButton, fourthRadioButton, fifthRadioButton, sixthRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents primaryGroupBox, secondGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents volumeTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents firstPictureBox2, secondPictureBox2, thirdPictureBox2, fourthPictureBox2, fifthPictureBox2, sixthPictureBox, seventhPictureBox, eighthPictureBox, ninthPictureBox As System.Windows.Forms.PictureBox

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExportForm))
        Me.toolTip2 = New System.Windows.Forms.ToolTip(Me._components)
        Me.primaryButton = New System.Windows.Forms.Button()
        Me.secondaryButton = New System.Windows.Forms.Button()
        Me.tertiaryButton = New System.Windows.Forms.Button()
        Me.itemListBox = New System.Windows.Forms.ListBox()
        Me.actionButton = New System.Windows.Forms.Button()
        Me.saveFileDialog2 = New System.Windows.Forms.SaveFileDialog()
        Me.fontDialog2 = New System.Windows.Forms.FontDialog()
        Me.colorDialog2 = New System.Windows.Forms.ColorDialog()
        Me.openFileDialog2 = New System.Windows.Forms.OpenFileDialog()
        Me.printDialog2 = New System.Windows.Forms.PrintDialog()
        Me.itemListView = New System.Windows.Forms.ListView()
        Me.firstLabel = New System.Windows.Forms.Label()
        Me.secondLabel = New System.Windows.Forms.Label()
        Me.thirdLabel = New System.Windows.Forms.Label()
        Me.fourthLabel = New System.Windows.Forms.Label()
        Me.fifthLabel = New System.Windows.Forms.Label()
        Me.sixthLabel = New System.Windows.Forms.Label()
        Me.firstRadioButton = New System.Windows.Forms.RadioButton()
        Me.secondRadioButton = New System.Windows.Forms.RadioButton()
        Me.thirdButton = New System.Windows.Forms.Button()
        Me.fourthButton = New System.Windows.Forms.Button()
        Me.fifthButton = New System.Windows.Forms.Button()
        Me.thirdRadioButton = New System.Windows.Forms.RadioButton()
        Me.primaryGroupBox = New System.Windows.Forms.GroupBox()
        Me.fifteenthLabel = New System.Windows.Forms.Label()
        Me.sixthRadioButton = New System.Windows.Forms.RadioButton()
        Me.thirteenthLabel = New System.Windows.Forms.Label()
        Me.fourteenthLabel = New System.Windows.Forms.Label()
        Me.volumeTrackBar = New System.Windows.Forms.TrackBar()
        Me.sixthButton = New System.Windows.Forms.Button()
        Me.fourthRadioButton = New System.Windows.Forms.RadioButton()
        Me.fifthRadioButton = New System.Windows.Forms.RadioButton()
        Me.seventhLabel = New System.Windows.Forms.Label()
        Me.eighthLabel = New System.Windows.Forms.Label()
        Me.ninthLabel = New System.Windows.Forms.Label()
        Me.tenthLabel = New System.Windows.Forms.Label()
        Me.eleventhLabel = New System.Windows.Forms.Label()
        Me.firstPictureBox2 = New System.Windows.Forms.PictureBox()
        Me.secondPictureBox2 = New System.Windows.Forms.PictureBox()
        Me.thirdPictureBox2 = New System.Windows.Forms.PictureBox()
        Me.fourthPictureBox2 = New System.Windows.Forms.PictureBox()
        Me.fifthPictureBox2 = New System.Windows.Forms.PictureBox()
        Me.sixthPictureBox = New System.Windows.Forms.PictureBox()
        Me.secondGroupBox = New System.Windows.Forms.GroupBox()
        Me.seventhPictureBox = New System.Windows.Forms.PictureBox()
        Me.eighthPictureBox = New System.Windows.Forms.PictureBox()
        Me.ninthPictureBox = New System.Windows.Forms.PictureBox()
        Me.twelfthLabel = New System.Windows.Forms.Label()
        Me.primaryGroupBox.SuspendLayout()
        CType(Me.volumeTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.firstPictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.secondPictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.thirdPictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fourthPictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fifthPictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sixthPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.secondGroupBox.SuspendLayout()
        CType(Me.seventhPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.eighthPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ninthPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'primaryButton
        Me.primaryButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.primaryButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.primaryButton.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.primaryButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.primaryButton.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.primaryButton.Location = New System.Drawing.Point(317, 520)
        Me.primaryButton.Name = "cmdPrint"
        Me.primaryButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.primaryButton.Size = New System.Drawing.Size(37, 37)
        Me.primaryButton.TabIndex = 54
        Me.primaryButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.toolTip2.SetToolTip(Me.primaryButton, "print")
        Me.primaryButton.UseVisualStyleBackColor = False
        'secondaryButton
        Me.secondaryButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.secondaryButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.secondaryButton.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.secondaryButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.secondaryButton.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.secondaryButton.Location = New System.Drawing.Point(369, 520)
        Me.secondaryButton.Name = "cmdSave"
        Me.secondaryButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.secondaryButton.Size = New System.Drawing.Size(37, 37)
        Me.secondaryButton.TabIndex = 52
        Me.secondaryButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.toolTip2.SetToolTip(Me.secondaryButton, "save as")
        Me.secondaryButton.UseVisualStyleBackColor = False
        'tertiaryButton
        Me.tertiaryButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.tertiaryButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.tertiaryButton.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tertiaryButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tertiaryButton.Image = CType(resources.GetObject("cmdPreview.Image"), System.Drawing.Image)
        Me.tertiaryButton.Location = New System.Drawing.Point(472, 520)
        Me.tertiaryButton.Name = "cmdPreview"
        Me.tertiaryButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tertiaryButton.Size = New System.Drawing.Size(37, 37)
        Me.tertiaryButton.TabIndex = 46
        Me.tertiaryButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.toolTip2.SetToolTip(Me.tertiaryButton, "preview font and style")
        Me.tertiaryButton.UseVisualStyleBackColor = False
        'itemListBox
        Me.itemListBox.BackColor = System.Drawing.Color.White
        Me.itemListBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.itemListBox.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.itemListBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.itemListBox.ItemHeight = 16
        Me.itemListBox.Location = New System.Drawing.Point(319, 42)
        Me.itemListBox.Name = "lstAssIngredients"
        Me.itemListBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.itemListBox.Size = New System.Drawing.Size(193, 404)
        Me.itemListBox.Sorted = True
        Me.itemListBox.TabIndex = 41
        Me.toolTip2.SetToolTip(Me.itemListBox, "cluster descriptions")
        'actionButton
        Me.actionButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.actionButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.actionButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.actionButton.Image = CType(resources.GetObject("cmdExcel.Image"), System.Drawing.Image)
        Me.actionButton.Location = New System.Drawing.Point(422, 520)
        Me.actionButton.Name = "cmdExcel"
        Me.actionButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.actionButton.Size = New System.Drawing.Size(37, 37)
        Me.actionButton.TabIndex = 45
        Me.actionButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.actionButton.UseVisualStyleBackColor = False
        'itemListView
        Me.itemListView.AllowColumnReorder = True
        Me.itemListView.AutoArrange = False
        Me.itemListView.BackColor = System.Drawing.SystemColors.Window
        Me.itemListView.CheckBoxes = True
        Me.itemListView.ForeColor = System.Drawing.SystemColors.WindowText
        Me.itemListView.GridLines = True
        Me.itemListView.LabelWrap = False
        Me.itemListView.Location = New System.Drawing.Point(12, 42)
        Me.itemListView.MultiSelect = False
        Me.itemListView.Name = "lvwCoding"
        Me.itemListView.Size = New System.Drawing.Size(251, 515)
        Me.itemListView.TabIndex = 51
        Me.itemListView.UseCompatibleStateImageBehavior = False
        Me.itemListView.View = System.Windows.Forms.View.Details
        'firstLabel
        Me.firstLabel.BackColor = System.Drawing.Color.Transparent
        Me.firstLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.firstLabel.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.firstLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.firstLabel.Location = New System.Drawing.Point(450, 28)
        Me.firstLabel.Name = "lblPolCol"
        Me.firstLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.firstLabel.Size = New System.Drawing.Size(65, 13)
        Me.firstLabel.TabIndex = 49
        Me.firstLabel.Text = ""
        Me.firstLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'secondLabel
        Me.secondLabel.BackColor = System.Drawing.Color.Transparent
        Me.secondLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.secondLabel.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.secondLabel.ForeColor = System.Drawing.Color.Red
        Me.secondLabel.Location = New System.Drawing.Point(167, 28)
        Me.secondLabel.Name = "lblNegCol"
        Me.secondLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.secondLabel.Size = New System.Drawing.Size(105, 17)
        Me.secondLabel.TabIndex = 48
        Me.secondLabel.Text = ""
        Me.secondLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'thirdLabel
        Me.thirdLabel.BackColor = System.Drawing.Color.Transparent
        Me.thirdLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.thirdLabel.Font = New System.Drawing.Font("Times New Roman", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.thirdLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.thirdLabel.Location = New System.Drawing.Point(10, 28)
        Me.thirdLabel.Name = "lblFrase"
        Me.thirdLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.thirdLabel.Size = New System.Drawing.Size(149, 17)
        Me.thirdLabel.TabIndex = 47
        Me.thirdLabel.Text = "CTE - Contexts entities"
        'fourthLabel
        Me.fourthLabel.BackColor = System.Drawing.Color.Transparent
        Me.fourthLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.fourthLabel.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fourthLabel.ForeColor = System.Drawing.Color.Black
        Me.fourthLabel.Location = New System.Drawing.Point(15, 5)
        Me.fourthLabel.Name = "cmdRun"
        Me.fourthLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fourthLabel.Size = New System.Drawing.Size(496, 21)
        Me.fourthLabel.TabIndex = 44
        Me.fourthLabel.Text = ""
        Me.fourthLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'fifthLabel
        Me.fifthLabel.BackColor = System.Drawing.Color.Transparent
        Me.fifthLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.fifthLabel.Font = New System.Drawing.Font("Times New Roman", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fifthLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fifthLabel.Location = New System.Drawing.Point(319, 28)
        Me.fifthLabel.Name = "lblFilename"
        Me.fifthLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fifthLabel.Size = New System.Drawing.Size(133, 13)
        Me.fifthLabel.TabIndex = 43
        Me.fifthLabel.Text = "Context units of analysis"
        'sixthLabel
        Me.sixthLabel.BackColor = System.Drawing.Color.Transparent
        Me.sixthLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.sixthLabel.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sixthLabel.ForeColor = System.Drawing.Color.Black
        Me.sixthLabel.Location = New System.Drawing.Point(151, 2)
        Me.sixthLabel.Name = "radChiCol"
        Me.sixthLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.sixthLabel.Size = New System.Drawing.Size(248, 21)
        Me.sixthLabel.TabIndex = 42
        Me.sixthLabel.Text = "------------------------"
        Me.sixthLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.sixthLabel.Visible = False
        'firstRadioButton
        Me.firstRadioButton.BackColor = System.Drawing.SystemColors.Control
        Me.firstRadioButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.firstRadioButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.firstRadioButton.Location = New System.Drawing.Point(789, 33)
        Me.firstRadioButton.Name = "radClaninSel"
        Me.firstRadioButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.firstRadioButton.Size = New System.Drawing.Size(15, 15)
        Me.firstRadioButton.TabIndex = 25
        Me.firstRadioButton.TabStop = True
        Me.firstRadioButton.UseVisualStyleBackColor = False
        'secondRadioButton
        Me.secondRadioButton.BackColor = System.Drawing.SystemColors.Control
        Me.secondRadioButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.secondRadioButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.secondRadioButton.Location = New System.Drawing.Point(727, 33)
        Me.secondRadioButton.Name = "cmdClA"
        Me.secondRadioButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.secondRadioButton.Size = New System.Drawing.Size(15, 15)
        Me.secondRadioButton.TabIndex = 24
        Me.secondRadioButton.TabStop = True
        Me.secondRadioButton.UseVisualStyleBackColor = False
        'thirdButton
        Me.thirdButton.BackColor = System.Drawing.SystemColors.Control
        Me.thirdButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.thirdButton.Font = New System.Drawing.Font("Times New Roman", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.thirdButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.thirdButton.Location = New System.Drawing.Point(317, 476)
        Me.thirdButton.Name = "cmdClA_"
        Me.thirdButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.thirdButton.Size = New System.Drawing.Size(193, 20)
        Me.thirdButton.TabIndex = 57
        Me.thirdButton.Text = "delete - clusters"
        Me.thirdButton.UseVisualStyleBackColor = False
        'fourthButton
        Me.fourthButton.BackColor = System.Drawing.SystemColors.Control
        Me.fourthButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.fourthButton.Font = New System.Drawing.Font("Times New Roman", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fourthButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fourthButton.Location = New System.Drawing.Point(318, 455)
        Me.fourthButton.Name = "cmdClAdd"
        Me.fourthButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fourthButton.Size = New System.Drawing.Size(193, 20)
        Me.fourthButton.TabIndex = 56
        Me.fourthButton.Text = "rename - join clusters"
        Me.fourthButton.UseVisualStyleBackColor = False
        'fifthButton
        Me.fifthButton.BackColor = System.Drawing.SystemColors.Control
        Me.fifthButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.fifthButton.Font = New System.Drawing.Font("Times New Roman", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fifthButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fifthButton.Location = New System.Drawing.Point(317, 497)
        Me.fifthButton.Name = "cmdClA"
        Me.fifthButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fifthButton.Size = New System.Drawing.Size(193, 20)
        Me.fifthButton.TabIndex = 55
        Me.fifthButton.Text = "more output"
        Me.fifthButton.UseVisualStyleBackColor = False
        'thirdRadioButton
        Me.thirdRadioButton.BackColor = System.Drawing.SystemColors.Control
        Me.thirdRadioButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.thirdRadioButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.thirdRadioButton.Location = New System.Drawing.Point(856, 33)
        Me.thirdRadioButton.Name = "radFiow"
        Me.thirdRadioButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.thirdRadioButton.Size = New System.Drawing.Size(15, 15)
        Me.thirdRadioButton.TabIndex = 23
        Me.thirdRadioButton.TabStop = True
        Me.thirdRadioButton.UseVisualStyleBackColor = False
        'primaryGroupBox
        Me.primaryGroupBox.BackColor = System.Drawing.SystemColors.Control
        Me.primaryGroupBox.Controls.Add(Me.fifteenthLabel)
        Me.primaryGroupBox.Controls.Add(Me.sixthRadioButton)
        Me.primaryGroupBox.Controls.Add(Me.thirteenthLabel)
        Me.primaryGroupBox.Controls.Add(Me.fourteenthLabel)
        Me.primaryGroupBox.Controls.Add(Me.volumeTrackBar)
        Me.primaryGroupBox.Controls.Add(Me.sixthButton)
        Me.primaryGroupBox.Controls.Add(Me.firstRadioButton)
        Me.primaryGroupBox.Controls.Add(Me.secondRadioButton)
        Me.primaryGroupBox.Controls.Add(Me.thirdRadioButton)
        Me.primaryGroupBox.Controls.Add(Me.fourthRadioButton)
        Me.primaryGroupBox.Controls.Add(Me.fifthRadioButton)
        Me.primaryGroupBox.Controls.Add(Me.seventhLabel)
        Me.primaryGroupBox.Controls.Add(Me.eighthLabel)
        Me.primaryGroupBox.Controls.Add(Me.ninthLabel)
        Me.primaryGroupBox.Controls.Add(Me.tenthLabel)
        Me.primaryGroupBox.Controls.Add(Me.eleventhLabel)
        Me.primaryGroupBox.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.primaryGroupBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.primaryGroupBox.Location = New System.Drawing.Point(12, 570)
        Me.primaryGroupBox.Name = "pnl4"
        Me.primaryGroupBox.Padding = New System.Windows.Forms.Padding(0)
        Me.primaryGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.primaryGroupBox.Size = New System.Drawing.Size(1008, 74)
        Me.primaryGroupBox.TabIndex = 53
        Me.primaryGroupBox.TabStop = False
        Me.primaryGroupBox.Text = "Set / Delete / Output"
        'fifteenthLabel
        Me.fifteenthLabel.BackColor = System.Drawing.Color.Transparent
        Me.fifteenthLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.fifteenthLabel.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fifteenthLabel.ForeColor = System.Drawing.Color.Black
        Me.fifteenthLabel.Location = New System.Drawing.Point(565, 33)
        Me.fifteenthLabel.Name = "Label18"
        Me.fifteenthLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fifteenthLabel.Size = New System.Drawing.Size(36, 17)
        Me.fifteenthLabel.TabIndex = 121
        Me.fifteenthLabel.Text = "node"
        Me.fifteenthLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'sixthRadioButton
        Me.sixthRadioButton.BackColor = System.Drawing.SystemColors.Control
        Me.sixthRadioButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.sixthRadioButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.sixthRadioButton.Location = New System.Drawing.Point(548, 33)
        Me.sixthRadioButton.Name = "radLevelNum"
        Me.sixthRadioButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.sixthRadioButton.Size = New System.Drawing.Size(15, 15)
        Me.sixthRadioButton.TabIndex = 120
        Me.sixthRadioButton.TabStop = True
        Me.sixthRadioButton.UseVisualStyleBackColor = False
        'thirteenthLabel
        Me.thirteenthLabel.BackColor = System.Drawing.Color.Transparent
        Me.thirteenthLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.thirteenthLabel.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.thirteenthLabel.ForeColor = System.Drawing.Color.Black
        Me.thirteenthLabel.Location = New System.Drawing.Point(327, 21)
        Me.thirteenthLabel.Name = "Label11"
        Me.thirteenthLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.thirteenthLabel.Size = New System.Drawing.Size(170, 17)
        Me.thirteenthLabel.TabIndex = 118
        Me.thirteenthLabel.Text = "Weight == Size"
        Me.thirteenthLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        'fourteenthLabel
        Me.fourteenthLabel.BackColor = System.Drawing.Color.Transparent
        Me.fourteenthLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.fourteenthLabel.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fourteenthLabel.ForeColor = System.Drawing.Color.Black
        Me.fourteenthLabel.Location = New System.Drawing.Point(39, 21)
        Me.fourteenthLabel.Name = "Label10"
        Me.fourteenthLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fourteenthLabel.Size = New System.Drawing.Size(170, 17)
        Me.fourteenthLabel.TabIndex = 117
        Me.fourteenthLabel.Text = "Weight == Size"
        'volumeTrackBar
        Me.volumeTrackBar.AutoSize = False
        Me.volumeTrackBar.LargeChange = 2
        Me.volumeTrackBar.Location = New System.Drawing.Point(60, 41)
        Me.volumeTrackBar.Name = "trkLegendLimits"
        Me.volumeTrackBar.Size = New System.Drawing.Size(410, 30)
        Me.volumeTrackBar.SmallChange = 2
        Me.volumeTrackBar.TabIndex = 119
        Me.volumeTrackBar.TickFrequency = 5
        Me.volumeTrackBar.Value = 1
        'sixthButton
        Me.sixthButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.sixthButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.sixthButton.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sixthButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.sixthButton.Image = CType(resources.GetObject("cmdGuessLabels.Image"), System.Drawing.Image)
        Me.sixthButton.Location = New System.Drawing.Point(960, 21)
        Me.sixthButton.Name = "cmdGuessLabels"
        Me.sixthButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.sixthButton.Size = New System.Drawing.Size(37, 37)
        Me.sixthButton.TabIndex = 116
        Me.sixthButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.sixthButton.UseVisualStyleBackColor = False
        'fourthRadioButton
        Me.fourthRadioButton.BackColor = System.Drawing.SystemColors.Control
        Me.fourthRadioButton.Checked = True
        Me.fourthRadioButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.fourthRadioButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fourthRadioButton.Location = New System.Drawing.Point(663, 33)
        Me.fourthRadioButton.Name = "radRmW"
        Me.fourthRadioButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fourthRadioButton.Size = New System.Drawing.Size(15, 15)
        Me.fourthRadioButton.TabIndex = 22
        Me.fourthRadioButton.TabStop = True
        Me.fourthRadioButton.UseVisualStyleBackColor = False
        'fifthRadioButton
        Me.fifthRadioButton.BackColor = System.Drawing.SystemColors.Control
        Me.fifthRadioButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.fifthRadioButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fifthRadioButton.Location = New System.Drawing.Point(608, 33)
        Me.fifthRadioButton.Name = "radEXT"
        Me.fifthRadioButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fifthRadioButton.Size = New System.Drawing.Size(15, 15)
        Me.fifthRadioButton.TabIndex = 21
        Me.fifthRadioButton.TabStop = True
        Me.fifthRadioButton.UseVisualStyleBackColor = False
        'seventhLabel
        Me.seventhLabel.BackColor = System.Drawing.Color.Transparent
        Me.seventhLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.seventhLabel.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.seventhLabel.ForeColor = System.Drawing.Color.Black
        Me.seventhLabel.Location = New System.Drawing.Point(804, 33)
        Me.seventhLabel.Name = "Label11"
        Me.seventhLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.seventhLabel.Size = New System.Drawing.Size(37, 15)
        Me.seventhLabel.TabIndex = 20
        Me.seventhLabel.Text = "chi zoom"
        Me.seventhLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'eighthLabel
        Me.eighthLabel.BackColor = System.Drawing.Color.Transparent
        Me.eighthLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.eighthLabel.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.eighthLabel.ForeColor = System.Drawing.Color.Black
        Me.eighthLabel.Location = New System.Drawing.Point(742, 33)
        Me.eighthLabel.Name = "Label10"
        Me.eighthLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.eighthLabel.Size = New System.Drawing.Size(37, 15)
        Me.eighthLabel.TabIndex = 19
        Me.eighthLabel.Text = "detail"
        Me.eighthLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'ninthLabel
        Me.ninthLabel.BackColor = System.Drawing.Color.Transparent
        Me.ninthLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ninthLabel.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ninthLabel.ForeColor = System.Drawing.Color.Black
        Me.ninthLabel.Location = New System.Drawing.Point(871, 33)
        Me.ninthLabel.Name = "Label9"
        Me.ninthLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ninthLabel.Size = New System.Drawing.Size(73, 15)
        Me.ninthLabel.TabIndex = 18
        Me.ninthLabel.Text = "cluster size"
        Me.ninthLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'tenthLabel
        Me.tenthLabel.BackColor = System.Drawing.Color.Transparent
        Me.tenthLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.tenthLabel.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tenthLabel.ForeColor = System.Drawing.Color.Black
        Me.tenthLabel.Location = New System.Drawing.Point(678, 33)
        Me.tenthLabel.Name = "Label8"
        Me.tenthLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tenthLabel.Size = New System.Drawing.Size(44, 15)
        Me.tenthLabel.TabIndex = 17
        Me.tenthLabel.Text = "ordin.-absol."
        Me.tenthLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'eleventhLabel
        Me.eleventhLabel.BackColor = System.Drawing.Color.Transparent
        Me.eleventhLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.eleventhLabel.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.eleventhLabel.ForeColor = System.Drawing.Color.Black
        Me.eleventhLabel.Location = New System.Drawing.Point(624, 33)
        Me.eleventhLabel.Name = "Label7"
        Me.eleventhLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.eleventhLabel.Size = New System.Drawing.Size(33, 17)
        Me.eleventhLabel.TabIndex = 16
        Me.eleventhLabel.Text = "weigth"
        Me.eleventhLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'firstPictureBox2
        Me.firstPictureBox2.BackColor = System.Drawing.Color.White
        Me.firstPictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.firstPictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.firstPictureBox2.Location = New System.Drawing.Point(8, 9)
        Me.firstPictureBox2.Name = "picSnowBall"
        Me.firstPictureBox2.Size = New System.Drawing.Size(130, 130)
        Me.firstPictureBox2.TabIndex = 77
        Me.firstPictureBox2.TabStop = False
        'secondPictureBox2
        Me.secondPictureBox2.BackColor = System.Drawing.Color.White
        Me.secondPictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.secondPictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.secondPictureBox2.Location = New System.Drawing.Point(170, 9)
        Me.secondPictureBox2.Name = "picLine"
        Me.secondPictureBox2.Size = New System.Drawing.Size(130, 130)
        Me.secondPictureBox2.TabIndex = 78
        Me.secondPictureBox2.TabStop = False
        'thirdPictureBox2
        Me.thirdPictureBox2.BackColor = System.Drawing.Color.White
        Me.thirdPictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.thirdPictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.thirdPictureBox2.Location = New System.Drawing.Point(8, 179)
        Me.thirdPictureBox2.Name = "picArmonica"
        Me.thirdPictureBox2.Size = New System.Drawing.Size(130, 130)
        Me.thirdPictureBox2.TabIndex = 79
        Me.thirdPictureBox2.TabStop = False
        'fourthPictureBox2
        Me.fourthPictureBox2.BackColor = System.Drawing.Color.White
        Me.fourthPictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.fourthPictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.fourthPictureBox2.Location = New System.Drawing.Point(170, 179)
        Me.fourthPictureBox2.Name = "picChi"
        Me.fourthPictureBox2.Size = New System.Drawing.Size(130, 130)
        Me.fourthPictureBox2.TabIndex = 80
        Me.fourthPictureBox2.TabStop = False
        'fifthPictureBox2
        Me.fifthPictureBox2.BackColor = System.Drawing.Color.White
        Me.fifthPictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.fifthPictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.fifthPictureBox2.Location = New System.Drawing.Point(8, 351)
        Me.fifthPictureBox2.Name = "picBarV"
        Me.fifthPictureBox2.Size = New System.Drawing.Size(130, 130)
        Me.fifthPictureBox2.TabIndex = 81
        Me.fifthPictureBox2.TabStop = False
        'sixthPictureBox
        Me.sixthPictureBox.BackColor = System.Drawing.Color.White
        Me.sixthPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.sixthPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.sixthPictureBox.InitialImage = CType(ImageResources.gnf(), System.Drawing.Image)
        Me.sixthPictureBox.Location = New System.Drawing.Point(170, 351)
        Me.sixthPictureBox.Name = "picBarH"
        Me.sixthPictureBox.Size = New System.Drawing.Size(130, 130)
        Me.sixthPictureBox.TabIndex = 82
        Me.sixthPictureBox.TabStop = False
        'secondGroupBox
        Me.secondGroupBox.Controls.Add(Me.seventhPictureBox)
        Me.secondGroupBox.Controls.Add(Me.eighthPictureBox)
        Me.secondGroupBox.Controls.Add(Me.ninthPictureBox)
        Me.secondGroupBox.Controls.Add(Me.sixthPictureBox)
        Me.secondGroupBox.Controls.Add(Me.fifthPictureBox2)
        Me.secondGroupBox.Controls.Add(Me.fourthPictureBox2)
        Me.secondGroupBox.Controls.Add(Me.thirdPictureBox2)
        Me.secondGroupBox.Controls.Add(Me.secondPictureBox2)
        Me.secondGroupBox.Controls.Add(Me.firstPictureBox2)
        Me.secondGroupBox.Location = New System.Drawing.Point(552, 59)
        Me.secondGroupBox.Name = "pnlCluster"
        Me.secondGroupBox.Size = New System.Drawing.Size(468, 498)
        Me.secondGroupBox.TabIndex = 83
        Me.secondGroupBox.TabStop = False
        'seventhPictureBox
        Me.seventhPictureBox.BackColor = System.Drawing.Color.White
        Me.seventhPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.seventhPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.seventhPictureBox.Location = New System.Drawing.Point(331, 351)
        Me.seventhPictureBox.Name = "picSpectral"
        Me.seventhPictureBox.Size = New System.Drawing.Size(130, 130)
        Me.seventhPictureBox.TabIndex = 85
        Me.seventhPictureBox.TabStop = False
        'eighthPictureBox
        Me.eighthPictureBox.BackColor = System.Drawing.Color.White
        Me.eighthPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.eighthPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.eighthPictureBox.Location = New System.Drawing.Point(331, 9)
        Me.eighthPictureBox.Name = "picPixels"
        Me.eighthPictureBox.Size = New System.Drawing.Size(130, 130)
        Me.eighthPictureBox.TabIndex = 84
        Me.eighthPictureBox.TabStop = False
        'ninthPictureBox
        Me.ninthPictureBox.BackColor = System.Drawing.Color.White
        Me.ninthPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ninthPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ninthPictureBox.Location = New System.Drawing.Point(331, 179)
        Me.ninthPictureBox.Name = "picChord"
        Me.ninthPictureBox.Size = New System.Drawing.Size(130, 130)
        Me.ninthPictureBox.TabIndex = 83
        Me.ninthPictureBox.TabStop = False
        'twelfthLabel
        Me.twelfthLabel.BackColor = System.Drawing.Color.Transparent
        Me.twelfthLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.twelfthLabel.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.twelfthLabel.ForeColor = System.Drawing.Color.Black
        Me.twelfthLabel.Location = New System.Drawing.Point(565, 42)
        Me.twelfthLabel.Name = "Label45"
        Me.twelfthLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.twelfthLabel.Size = New System.Drawing.Size(455, 21)
        Me.twelfthLabel.TabIndex = 84
        Me.twelfthLabel.Text = "Cluster notes"
        Me.twelfthLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'ExportForm
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1032, 649)
        Me.Controls.Add(Me.twelfthLabel)
        Me.Controls.Add(Me.secondGroupBox)
        Me.Controls.Add(Me.actionButton)
        Me.Controls.Add(Me.itemListView)
        Me.Controls.Add(Me.firstLabel)
        Me.Controls.Add(Me.secondLabel)
        Me.Controls.Add(Me.thirdLabel)
        Me.Controls.Add(Me.fourthLabel)
        Me.Controls.Add(Me.fifthLabel)
        Me.Controls.Add(Me.sixthLabel)
        Me.Controls.Add(Me.thirdButton)
        Me.Controls.Add(Me.fourthButton)
        Me.Controls.Add(Me.fifthButton)
        Me.Controls.Add(Me.primaryButton)
        Me.Controls.Add(Me.primaryGroupBox)
        Me.Controls.Add(Me.secondaryButton)
        Me.Controls.Add(Me.tertiaryButton)
        Me.Controls.Add(Me.itemListBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "_______INFO______"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cluster analysis"
        Me.primaryGroupBox.ResumeLayout(False)
        CType(Me.volumeTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.firstPictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.secondPictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.thirdPictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fourthPictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fifthPictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sixthPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.secondGroupBox.ResumeLayout(False)
        CType(Me.seventhPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.eighthPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ninthPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
