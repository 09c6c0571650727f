Partial Friend NotInheritable Class AnalysisForm
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante Progettazione codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AnalysisForm))
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.ResultsGrid = New System.Windows.Forms.DataGridView()
        Me.LogContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.LogCopyItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogClearItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainGroup = New System.Windows.Forms.GroupBox()
        Me.CancelButton = New Nevron.UI.WinForm.Controls.NButton()
        Me.TopPanel = New System.Windows.Forms.Panel()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.SourceComboBox = New Nevron.UI.WinForm.Controls.NComboBox()
        Me.ScanProgress = New Nevron.UI.WinForm.Controls.NProgressBar()
        Me.CountLabel = New System.Windows.Forms.Label()
        Me.FileListView = New System.Windows.Forms.ListView()
        Me.SizeLabel = New System.Windows.Forms.Label()
        Me.AxesGroup = New System.Windows.Forms.GroupBox()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.ModeOneRadio = New System.Windows.Forms.RadioButton()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.ModeTwoRadio = New System.Windows.Forms.RadioButton()
        Me.FilterGroup = New System.Windows.Forms.GroupBox()
        Me.DateLabel = New System.Windows.Forms.Label()
        Me.ThresholdTrackBar = New Nevron.UI.WinForm.Controls.NTrackBar()
        Me.PatternTextBox = New System.Windows.Forms.TextBox()
        Me.ScopeGroup = New System.Windows.Forms.GroupBox()
        Me.ScopeFileRadio = New System.Windows.Forms.RadioButton()
        Me.ScopeDefaultRadio = New System.Windows.Forms.RadioButton()
        Me.OptionAllRadio = New System.Windows.Forms.RadioButton()
        Me.SecondaryButton = New Nevron.UI.WinForm.Controls.NButton()
        Me.ActionButton = New Nevron.UI.WinForm.Controls.NButton()
        Me.FileLookup = New Nevron.UI.WinForm.Controls.NFileLookup()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.InfoLabel = New Nevron.UI.WinForm.Controls.NRichTextLabel()
        Me.ListContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ContextCopyItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogSaveItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextPasteItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResultsGroup = New System.Windows.Forms.GroupBox()
        Me.DetailLabel = New Nevron.UI.WinForm.Controls.NRichTextLabel()
        Me.LogTextBox = New System.Windows.Forms.RichTextBox()
        Me.LogGroup = New System.Windows.Forms.GroupBox()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.BrowseButton = New Nevron.UI.WinForm.Controls.NButton()
        Me.StartButton = New Nevron.UI.WinForm.Controls.NButton()
        Me.OpenDialog = New System.Windows.Forms.OpenFileDialog()
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LogContextMenu.SuspendLayout()
        Me.MainGroup.SuspendLayout()
        Me.TopPanel.SuspendLayout()
        Me.AxesGroup.SuspendLayout()
        Me.FilterGroup.SuspendLayout()
        CType(Me.ThresholdTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ScopeGroup.SuspendLayout()
        CType(Me.InfoLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ListContextMenu.SuspendLayout()
        Me.ResultsGroup.SuspendLayout()
        CType(Me.DetailLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LogGroup.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpToolTip
        '
        Me.HelpToolTip.BackColor = System.Drawing.Color.LightSteelBlue
        '
        'ResultsGrid
        '
        Me.ResultsGrid.AllowUserToAddRows = False
        Me.ResultsGrid.AllowUserToDeleteRows = False
        Me.ResultsGrid.AllowUserToResizeRows = False
        Me.ResultsGrid.BackgroundColor = System.Drawing.Color.White
        Me.ResultsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ResultsGrid.ContextMenuStrip = Me.LogContextMenu
        Me.ResultsGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultsGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.ResultsGrid.EnableHeadersVisualStyles = False
        Me.ResultsGrid.Location = New System.Drawing.Point(3, 20)
        Me.ResultsGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.ResultsGrid.MultiSelect = False
        Me.ResultsGrid.Name = "DataGridView_Selection"
        Me.ResultsGrid.Size = New System.Drawing.Size(943, 181)
        Me.ResultsGrid.TabIndex = 142
        '
        'LogContextMenu
        '
        Me.LogContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LogCopyItem, Me.LogClearItem})
        Me.LogContextMenu.Name = "cmnu_SelectionGrid"
        Me.LogContextMenu.Size = New System.Drawing.Size(247, 52)
        '
        'LogCopyItem
        '
        Me.LogCopyItem.Name = "ToolStripMenuItem_OpeniEntry"
        Me.LogCopyItem.Size = New System.Drawing.Size(246, 24)
        Me.LogCopyItem.Text = "SelectAll"
        '
        'LogClearItem
        '
        Me.LogClearItem.Name = "ToolStripMenuItem_InvertSelection"
        Me.LogClearItem.Size = New System.Drawing.Size(246, 24)
        Me.LogClearItem.Text = "Invert selection"
        '
        'MainGroup
        '
        Me.MainGroup.BackColor = System.Drawing.Color.LightSteelBlue
        Me.MainGroup.Controls.Add(Me.CancelButton)
        Me.MainGroup.Controls.Add(Me.TopPanel)
        Me.MainGroup.Controls.Add(Me.AxesGroup)
        Me.MainGroup.Controls.Add(Me.FilterGroup)
        Me.MainGroup.Controls.Add(Me.ScopeGroup)
        Me.MainGroup.Controls.Add(Me.OptionAllRadio)
        Me.MainGroup.Controls.Add(Me.SecondaryButton)
        Me.MainGroup.Controls.Add(Me.ActionButton)
        Me.MainGroup.Controls.Add(Me.FileLookup)
        Me.MainGroup.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MainGroup.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MainGroup.ForeColor = System.Drawing.Color.Black
        Me.MainGroup.Location = New System.Drawing.Point(349, 10)
        Me.MainGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.MainGroup.Name = "GroupBox1"
        Me.MainGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.MainGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MainGroup.Size = New System.Drawing.Size(949, 433)
        Me.MainGroup.TabIndex = 95
        Me.MainGroup.TabStop = False
        Me.MainGroup.Text = "Initial Data and Parameters"
        '
        'CancelButton
        '
        Me.CancelButton.Image = CType(resources.GetObject("btStart.Image"), System.Drawing.Image)
        Me.CancelButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CancelButton.Location = New System.Drawing.Point(227, 392)
        Me.CancelButton.Name = "btStart"
        Me.CancelButton.Size = New System.Drawing.Size(172, 25)
        Me.CancelButton.TabIndex = 118
        Me.CancelButton.Text = "GO  "
        '
        'TopPanel
        '
        Me.TopPanel.Controls.Add(Me.HintLabel)
        Me.TopPanel.Controls.Add(Me.SourceComboBox)
        Me.TopPanel.Controls.Add(Me.ScanProgress)
        Me.TopPanel.Controls.Add(Me.CountLabel)
        Me.TopPanel.Controls.Add(Me.FileListView)
        Me.TopPanel.Controls.Add(Me.SizeLabel)
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.TopPanel.Location = New System.Drawing.Point(632, 17)
        Me.TopPanel.Name = "GroupBox_Input"
        Me.TopPanel.Size = New System.Drawing.Size(317, 416)
        Me.TopPanel.TabIndex = 117
        '
        'HintLabel
        '
        Me.HintLabel.BackColor = System.Drawing.Color.LightSteelBlue
        Me.HintLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.HintLabel.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HintLabel.ForeColor = System.Drawing.Color.Black
        Me.HintLabel.Location = New System.Drawing.Point(23, 24)
        Me.HintLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.HintLabel.Name = "Label_InitialData_Title"
        Me.HintLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HintLabel.Size = New System.Drawing.Size(274, 21)
        Me.HintLabel.TabIndex = 115
        Me.HintLabel.Text = "Thesaurus Name"
        Me.HintLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SourceComboBox
        '
        Me.SourceComboBox.ListProperties.CheckBoxDataMember = String.Empty
        Me.SourceComboBox.ListProperties.DataSource = Nothing
        Me.SourceComboBox.ListProperties.DisplayMember = String.Empty
        Me.SourceComboBox.Location = New System.Drawing.Point(23, 52)
        Me.SourceComboBox.Name = "cmbDicoName"
        Me.SourceComboBox.Size = New System.Drawing.Size(274, 30)
        Me.SourceComboBox.TabIndex = 114
        '
        'ScanProgress
        '
        Me.ScanProgress.Border.Style = Nevron.UI.BorderStyle3D.Sunken
        Me.ScanProgress.Enabled = False
        Me.ScanProgress.Location = New System.Drawing.Point(23, 380)
        Me.ScanProgress.Name = "NProgressBar_Thesaurus"
        Me.ScanProgress.Palette.Border = System.Drawing.SystemColors.ControlDarkDark
        Me.ScanProgress.Palette.Caption = System.Drawing.SystemColors.ControlDarkDark
        Me.ScanProgress.Palette.CheckedDark = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.ScanProgress.Palette.CheckedLight = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.ScanProgress.Palette.Control = System.Drawing.SystemColors.Control
        Me.ScanProgress.Palette.ControlBorder = System.Drawing.SystemColors.ControlDarkDark
        Me.ScanProgress.Palette.ControlDark = System.Drawing.SystemColors.Control
        Me.ScanProgress.Palette.ControlLight = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.ScanProgress.Palette.Highlight = System.Drawing.SystemColors.Highlight
        Me.ScanProgress.Palette.HighlightDark = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.ScanProgress.Palette.HighlightLight = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.ScanProgress.Palette.HighlightText = System.Drawing.SystemColors.HighlightText
        Me.ScanProgress.Palette.PressedDark = System.Drawing.SystemColors.Highlight
        Me.ScanProgress.Palette.PressedLight = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(195, Byte), Integer), CType(CType(165, Byte), Integer))
        Me.ScanProgress.Palette.SelectedBorder = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.ScanProgress.Palette.UseThemes = False
        Me.ScanProgress.Palette.Window = System.Drawing.SystemColors.Window
        Me.ScanProgress.PaletteInheritance = Nevron.UI.WinForm.Controls.PaletteInheritance.None
        Me.ScanProgress.Properties.Segments = True
        Me.ScanProgress.Properties.ShowText = True
        Me.ScanProgress.Properties.Text = "Analysis in progress.."
        Me.ScanProgress.Size = New System.Drawing.Size(274, 24)
        Me.ScanProgress.TabIndex = 113
        Me.ScanProgress.Text = "NProgressBar_Thesaurus"
        Me.ScanProgress.Visible = False
        '
        'CountLabel
        '
        Me.CountLabel.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CountLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CountLabel.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CountLabel.ForeColor = System.Drawing.Color.Black
        Me.CountLabel.Location = New System.Drawing.Point(23, 84)
        Me.CountLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.CountLabel.Name = "Label_InitialData_Selection"
        Me.CountLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CountLabel.Size = New System.Drawing.Size(274, 21)
        Me.CountLabel.TabIndex = 111
        Me.CountLabel.Text = "Categories"
        Me.CountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FileListView
        '
        Me.FileListView.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.FileListView.BackColor = System.Drawing.SystemColors.Window
        Me.FileListView.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.FileListView.FullRowSelect = True
        Me.FileListView.LabelEdit = True
        Me.FileListView.Location = New System.Drawing.Point(23, 110)
        Me.FileListView.Margin = New System.Windows.Forms.Padding(4)
        Me.FileListView.MultiSelect = False
        Me.FileListView.Name = "lswThCategories"
        Me.FileListView.Size = New System.Drawing.Size(274, 253)
        Me.FileListView.TabIndex = 110
        Me.FileListView.UseCompatibleStateImageBehavior = False
        Me.FileListView.View = System.Windows.Forms.View.List
        '
        'SizeLabel
        '
        Me.SizeLabel.BackColor = System.Drawing.Color.LightSteelBlue
        Me.SizeLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.SizeLabel.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SizeLabel.ForeColor = System.Drawing.Color.Black
        Me.SizeLabel.Location = New System.Drawing.Point(23, 6)
        Me.SizeLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.SizeLabel.Name = "lbl_AllCategories"
        Me.SizeLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SizeLabel.Size = New System.Drawing.Size(274, 21)
        Me.SizeLabel.TabIndex = 112
        Me.SizeLabel.Text = "Select Categories"
        Me.SizeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'AxesGroup
        '
        Me.AxesGroup.Controls.Add(Me.StatusLabel)
        Me.AxesGroup.Controls.Add(Me.ModeOneRadio)
        Me.AxesGroup.Controls.Add(Me.TitleLabel)
        Me.AxesGroup.Controls.Add(Me.ModeTwoRadio)
        Me.AxesGroup.Location = New System.Drawing.Point(17, 36)
        Me.AxesGroup.Name = "GroupBox_Axes"
        Me.AxesGroup.Size = New System.Drawing.Size(595, 160)
        Me.AxesGroup.TabIndex = 116
        Me.AxesGroup.TabStop = False
        Me.AxesGroup.Text = "Select the poles of the 1st and 2nd Factorial plane"
        '
        'StatusLabel
        '
        Me.StatusLabel.BackColor = System.Drawing.Color.LightSteelBlue
        Me.StatusLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.StatusLabel.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.Black
        Me.StatusLabel.Location = New System.Drawing.Point(28, 118)
        Me.StatusLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.StatusLabel.Name = "Label_Pole2"
        Me.StatusLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StatusLabel.Size = New System.Drawing.Size(377, 21)
        Me.StatusLabel.TabIndex = 117
        Me.StatusLabel.Text = "2nd Factorial Axis Y"
        '
        'ModeOneRadio
        '
        Me.ModeOneRadio.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ModeOneRadio.Cursor = System.Windows.Forms.Cursors.Default
        Me.ModeOneRadio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ModeOneRadio.Location = New System.Drawing.Point(7, 93)
        Me.ModeOneRadio.Margin = New System.Windows.Forms.Padding(4)
        Me.ModeOneRadio.Name = "RadioButton_Pole2_Negative"
        Me.ModeOneRadio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ModeOneRadio.Size = New System.Drawing.Size(581, 21)
        Me.ModeOneRadio.TabIndex = 116
        Me.ModeOneRadio.Text = "left, from the original to the 'Negative' pole"
        Me.ModeOneRadio.UseVisualStyleBackColor = False
        '
        'TitleLabel
        '
        Me.TitleLabel.BackColor = System.Drawing.Color.LightSteelBlue
        Me.TitleLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TitleLabel.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.Black
        Me.TitleLabel.Location = New System.Drawing.Point(28, 49)
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TitleLabel.Name = "Label_Pole1"
        Me.TitleLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TitleLabel.Size = New System.Drawing.Size(377, 21)
        Me.TitleLabel.TabIndex = 115
        Me.TitleLabel.Text = "1Th Factorial Axis X"
        '
        'ModeTwoRadio
        '
        Me.ModeTwoRadio.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ModeTwoRadio.Checked = True
        Me.ModeTwoRadio.Cursor = System.Windows.Forms.Cursors.Default
        Me.ModeTwoRadio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ModeTwoRadio.Location = New System.Drawing.Point(7, 24)
        Me.ModeTwoRadio.Margin = New System.Windows.Forms.Padding(4)
        Me.ModeTwoRadio.Name = "RadioButton_Pole2_Positive"
        Me.ModeTwoRadio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ModeTwoRadio.Size = New System.Drawing.Size(491, 21)
        Me.ModeTwoRadio.TabIndex = 114
        Me.ModeTwoRadio.TabStop = True
        Me.ModeTwoRadio.Text = "right, from the original to the 'Positive' pole"
        Me.ModeTwoRadio.UseVisualStyleBackColor = False
        '
        'FilterGroup
        '
        Me.FilterGroup.Controls.Add(Me.DateLabel)
        Me.FilterGroup.Controls.Add(Me.ThresholdTrackBar)
        Me.FilterGroup.Controls.Add(Me.PatternTextBox)
        Me.FilterGroup.Location = New System.Drawing.Point(17, 275)
        Me.FilterGroup.Name = "GroupBox_Preprocessing"
        Me.FilterGroup.Size = New System.Drawing.Size(595, 100)
        Me.FilterGroup.TabIndex = 116
        Me.FilterGroup.TabStop = False
        '
        'DateLabel
        '
        Me.DateLabel.BackColor = System.Drawing.Color.LightSteelBlue
        Me.DateLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.DateLabel.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateLabel.ForeColor = System.Drawing.Color.Black
        Me.DateLabel.Location = New System.Drawing.Point(8, 23)
        Me.DateLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.DateLabel.Name = "Label_Preproc_lenword"
        Me.DateLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DateLabel.Size = New System.Drawing.Size(206, 21)
        Me.DateLabel.TabIndex = 121
        Me.DateLabel.Text = "Minimum word length"
        Me.DateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ThresholdTrackBar
        '
        Me.ThresholdTrackBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ThresholdTrackBar.Location = New System.Drawing.Point(3, 59)
        Me.ThresholdTrackBar.Name = "NTrackBar2"
        Me.ThresholdTrackBar.Size = New System.Drawing.Size(589, 38)
        Me.ThresholdTrackBar.TabIndex = 120
        Me.ThresholdTrackBar.TabStop = False
        Me.ThresholdTrackBar.Text = "NTrackBar2"
        Me.ThresholdTrackBar.TrackBarElement.Maximum = 100
        Me.ThresholdTrackBar.TrackBarElement.TickInfo = New Nevron.UI.NTickInfo(3, 10, System.Windows.Forms.TickStyle.TopLeft)
        '
        'PatternTextBox
        '
        Me.PatternTextBox.Location = New System.Drawing.Point(221, 20)
        Me.PatternTextBox.Name = "txtWordLenTh"
        Me.PatternTextBox.ReadOnly = True
        Me.PatternTextBox.Size = New System.Drawing.Size(339, 24)
        Me.PatternTextBox.TabIndex = 0
        '
        'ScopeGroup
        '
        Me.ScopeGroup.Controls.Add(Me.ScopeFileRadio)
        Me.ScopeGroup.Controls.Add(Me.ScopeDefaultRadio)
        Me.ScopeGroup.Location = New System.Drawing.Point(17, 210)
        Me.ScopeGroup.Name = "GroupBox_Weighting"
        Me.ScopeGroup.Size = New System.Drawing.Size(595, 50)
        Me.ScopeGroup.TabIndex = 115
        Me.ScopeGroup.TabStop = False
        Me.ScopeGroup.Text = " Weighting the Cells"
        '
        'ScopeFileRadio
        '
        Me.ScopeFileRadio.AutoSize = True
        Me.ScopeFileRadio.Location = New System.Drawing.Point(164, 23)
        Me.ScopeFileRadio.Name = "RadioButton_RowProfiles"
        Me.ScopeFileRadio.Size = New System.Drawing.Size(172, 21)
        Me.ScopeFileRadio.TabIndex = 1
        Me.ScopeFileRadio.Text = "Row-Profiles Weighting"
        Me.ScopeFileRadio.UseVisualStyleBackColor = True
        '
        'ScopeDefaultRadio
        '
        Me.ScopeDefaultRadio.AutoSize = True
        Me.ScopeDefaultRadio.Checked = True
        Me.ScopeDefaultRadio.Location = New System.Drawing.Point(11, 22)
        Me.ScopeDefaultRadio.Name = "RadioButton_ChiSquare"
        Me.ScopeDefaultRadio.Size = New System.Drawing.Size(122, 21)
        Me.ScopeDefaultRadio.TabIndex = 0
        Me.ScopeDefaultRadio.TabStop = True
        Me.ScopeDefaultRadio.Text = "Chi-Square (FO)"
        Me.ScopeDefaultRadio.UseVisualStyleBackColor = True
        '
        'OptionAllRadio
        '
        Me.OptionAllRadio.BackColor = System.Drawing.Color.LightSteelBlue
        Me.OptionAllRadio.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionAllRadio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionAllRadio.Location = New System.Drawing.Point(598, 357)
        Me.OptionAllRadio.Margin = New System.Windows.Forms.Padding(4)
        Me.OptionAllRadio.Name = "RadioButton_None"
        Me.OptionAllRadio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionAllRadio.Size = New System.Drawing.Size(574, 21)
        Me.OptionAllRadio.TabIndex = 114
        Me.OptionAllRadio.Text = "None"
        Me.OptionAllRadio.UseVisualStyleBackColor = False
        Me.OptionAllRadio.Visible = False
        '
        'SecondaryButton
        '
        Me.SecondaryButton.Image = CType(resources.GetObject("btClear.Image"), System.Drawing.Image)
        Me.SecondaryButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SecondaryButton.Location = New System.Drawing.Point(17, 392)
        Me.SecondaryButton.Name = "btClear"
        Me.SecondaryButton.Size = New System.Drawing.Size(172, 25)
        Me.SecondaryButton.TabIndex = 107
        Me.SecondaryButton.Text = "Clear All"
        '
        'ActionButton
        '
        Me.ActionButton.Image = CType(resources.GetObject("btView.Image"), System.Drawing.Image)
        Me.ActionButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ActionButton.Location = New System.Drawing.Point(440, 392)
        Me.ActionButton.Name = "btView"
        Me.ActionButton.Size = New System.Drawing.Size(172, 25)
        Me.ActionButton.TabIndex = 106
        Me.ActionButton.Text = "EXCEL >>"
        '
        'FileLookup
        '
        Me.FileLookup.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FileLookup.FileFilter = "Content File|*.txt|Excel file|*.csv"
        Me.FileLookup.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FileLookup.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.FileLookup.Location = New System.Drawing.Point(598, 387)
        Me.FileLookup.Name = "lookup_Dim"
        Me.FileLookup.Size = New System.Drawing.Size(501, 30)
        Me.FileLookup.TabIndex = 37
        Me.FileLookup.Title = "Location for the Excel file"
        Me.FileLookup.Visible = False
        '
        'InfoLabel
        '
        Me.InfoLabel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.InfoLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.InfoLabel.FillInfo.Gradient1 = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.InfoLabel.FillInfo.Gradient2 = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.InfoLabel.FillInfo.GradientAngle = 15.0!
        Me.InfoLabel.FillInfo.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.None
        Me.InfoLabel.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoLabel.Item.Image = CType(resources.GetObject("RichTextLabel_SelectionResults.Item.Image"), System.Drawing.Image)
        Me.InfoLabel.Item.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.InfoLabel.Item.ImageSize = New Nevron.GraphicsCore.NSize(30.0!, 30.0!)
        Me.InfoLabel.Item.Padding = New Nevron.UI.NPadding(5, 5, 5, 5)
        Me.InfoLabel.Location = New System.Drawing.Point(0, 649)
        Me.InfoLabel.Name = "RichTextLabel_SelectionResults"
        Me.InfoLabel.Size = New System.Drawing.Size(1311, 133)
        Me.InfoLabel.StrokeInfo.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.InfoLabel.StrokeInfo.PenWidth = 2.0!
        Me.InfoLabel.StrokeInfo.Rounding = 10.0!
        Me.InfoLabel.TabIndex = 105
        Me.InfoLabel.Text = "NRichTextLabel1"
        '
        'ListContextMenu
        '
        Me.ListContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextCopyItem, Me.LogSaveItem, Me.ContextPasteItem})
        Me.ListContextMenu.Name = "ContextMenuStrip1"
        Me.ListContextMenu.Size = New System.Drawing.Size(127, 76)
        '
        'ContextCopyItem
        '
        Me.ContextCopyItem.Name = "SelectAll"
        Me.ContextCopyItem.Size = New System.Drawing.Size(126, 24)
        Me.ContextCopyItem.Text = "Select all"
        '
        'LogSaveItem
        '
        Me.LogSaveItem.Name = "ComparisonsToolStripMenuItem"
        Me.LogSaveItem.Size = New System.Drawing.Size(126, 24)
        Me.LogSaveItem.Text = "Copy Text"
        '
        'ContextPasteItem
        '
        Me.ContextPasteItem.Name = "DifferenceToolStripMenuItem"
        Me.ContextPasteItem.Size = New System.Drawing.Size(126, 24)
        Me.ContextPasteItem.Text = "Print"
        '
        'ResultsGroup
        '
        Me.ResultsGroup.Controls.Add(Me.ResultsGrid)
        Me.ResultsGroup.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ResultsGroup.Location = New System.Drawing.Point(349, 445)
        Me.ResultsGroup.Name = "GroupBox_WordSelection"
        Me.ResultsGroup.Size = New System.Drawing.Size(949, 204)
        Me.ResultsGroup.TabIndex = 110
        Me.ResultsGroup.TabStop = False
        Me.ResultsGroup.Text = "Select Words"
        '
        'DetailLabel
        '
        Me.DetailLabel.FillInfo.Gradient1 = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(222, Byte), Integer))
        Me.DetailLabel.FillInfo.Gradient2 = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(222, Byte), Integer))
        Me.DetailLabel.FillInfo.GradientAngle = 15.0!
        Me.DetailLabel.FillInfo.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.None
        Me.DetailLabel.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailLabel.Item.ContentAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.DetailLabel.Item.Image = CType(resources.GetObject("RichTextLabel_SelectWords.Item.Image"), System.Drawing.Image)
        Me.DetailLabel.Item.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.DetailLabel.Item.ImageSize = New Nevron.GraphicsCore.NSize(28.0!, 28.0!)
        Me.DetailLabel.Item.ImageTextRelation = Nevron.UI.ImageTextRelation.Horizontal
        Me.DetailLabel.Item.Padding = New Nevron.UI.NPadding(5, 5, 5, 5)
        Me.DetailLabel.Location = New System.Drawing.Point(12, 12)
        Me.DetailLabel.Name = "RichTextLabel_SelectWords"
        Me.DetailLabel.Size = New System.Drawing.Size(330, 540)
        Me.DetailLabel.StrokeInfo.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.DetailLabel.StrokeInfo.PenWidth = 2.0!
        Me.DetailLabel.StrokeInfo.Rounding = 10.0!
        Me.DetailLabel.TabIndex = 102
        Me.DetailLabel.Text = "NRichTextLabel1"
        Me.DetailLabel.Visible = False
        '
        'LogTextBox
        '
        Me.LogTextBox.ContextMenuStrip = Me.ListContextMenu
        Me.LogTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LogTextBox.Location = New System.Drawing.Point(3, 20)
        Me.LogTextBox.Name = "txtAnalysisResults"
        Me.LogTextBox.Size = New System.Drawing.Size(334, 626)
        Me.LogTextBox.TabIndex = 0
        Me.LogTextBox.Text = ""
        '
        'LogGroup
        '
        Me.LogGroup.Controls.Add(Me.BottomPanel)
        Me.LogGroup.Controls.Add(Me.LogTextBox)
        Me.LogGroup.Dock = System.Windows.Forms.DockStyle.Left
        Me.LogGroup.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LogGroup.Location = New System.Drawing.Point(0, 0)
        Me.LogGroup.Name = "GroupBox_Information"
        Me.LogGroup.Size = New System.Drawing.Size(340, 649)
        Me.LogGroup.TabIndex = 106
        Me.LogGroup.TabStop = False
        Me.LogGroup.Text = "Information"
        '
        'BottomPanel
        '
        Me.BottomPanel.Controls.Add(Me.BrowseButton)
        Me.BottomPanel.Controls.Add(Me.StartButton)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(3, 621)
        Me.BottomPanel.Name = "Panel5"
        Me.BottomPanel.Size = New System.Drawing.Size(334, 25)
        Me.BottomPanel.TabIndex = 110
        '
        'BrowseButton
        '
        Me.BrowseButton.Dock = System.Windows.Forms.DockStyle.Right
        Me.BrowseButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BrowseButton.Location = New System.Drawing.Point(169, 0)
        Me.BrowseButton.Name = "btDoc"
        Me.BrowseButton.Size = New System.Drawing.Size(165, 25)
        Me.BrowseButton.TabIndex = 110
        Me.BrowseButton.Text = "Print"
        '
        'StartButton
        '
        Me.StartButton.Dock = System.Windows.Forms.DockStyle.Left
        Me.StartButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.StartButton.Location = New System.Drawing.Point(0, 0)
        Me.StartButton.Name = "btZoom"
        Me.StartButton.Size = New System.Drawing.Size(165, 25)
        Me.StartButton.TabIndex = 109
        Me.StartButton.Text = "Copy Text"
        '
        'OpenDialog
        '
        Me.OpenDialog.AddExtension = False
        Me.OpenDialog.FileName = "OpenFileDialog1"
        Me.OpenDialog.Filter = "Excel 97-2003|*.xls|Excel 2007-2010|*.xlsx"
        Me.OpenDialog.Multiselect = True
        '
        'AnalysisForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(1311, 782)
        Me.Controls.Add(Me.ResultsGroup)
        Me.Controls.Add(Me.LogGroup)
        Me.Controls.Add(Me.DetailLabel)
        Me.Controls.Add(Me.MainGroup)
        Me.Controls.Add(Me.InfoLabel)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 29)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AnalysisForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Multiple Correspondence Analysis"
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LogContextMenu.ResumeLayout(False)
        Me.MainGroup.ResumeLayout(False)
        Me.TopPanel.ResumeLayout(False)
        Me.AxesGroup.ResumeLayout(False)
        Me.FilterGroup.ResumeLayout(False)
        Me.FilterGroup.PerformLayout()
        CType(Me.ThresholdTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ScopeGroup.ResumeLayout(False)
        Me.ScopeGroup.PerformLayout()
        CType(Me.InfoLabel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ListContextMenu.ResumeLayout(False)
        Me.ResultsGroup.ResumeLayout(False)
        CType(Me.DetailLabel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LogGroup.ResumeLayout(False)
        Me.BottomPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ResultsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents LogCopyItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LogClearItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainGroup As System.Windows.Forms.GroupBox
    Friend WithEvents TopPanel As System.Windows.Forms.Panel
    Friend WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents SourceComboBox As Nevron.UI.WinForm.Controls.NComboBox
    Friend WithEvents ScanProgress As Nevron.UI.WinForm.Controls.NProgressBar
    Friend WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents FileListView As System.Windows.Forms.ListView
    Friend WithEvents SizeLabel As System.Windows.Forms.Label
    Friend WithEvents AxesGroup As System.Windows.Forms.GroupBox
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents ModeOneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents ModeTwoRadio As System.Windows.Forms.RadioButton
    Friend WithEvents FilterGroup As System.Windows.Forms.GroupBox
    Friend WithEvents DateLabel As System.Windows.Forms.Label
    Friend WithEvents ThresholdTrackBar As Nevron.UI.WinForm.Controls.NTrackBar
    Friend WithEvents PatternTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ScopeGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ScopeFileRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ScopeDefaultRadio As System.Windows.Forms.RadioButton
    Friend WithEvents OptionAllRadio As System.Windows.Forms.RadioButton
    Friend WithEvents SecondaryButton As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents ActionButton As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents FileLookup As Nevron.UI.WinForm.Controls.NFileLookup
    Friend WithEvents InfoLabel As Nevron.UI.WinForm.Controls.NRichTextLabel
    Friend WithEvents ContextCopyItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LogSaveItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextPasteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResultsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents DetailLabel As Nevron.UI.WinForm.Controls.NRichTextLabel
    Friend WithEvents LogTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents LogGroup As System.Windows.Forms.GroupBox
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents BrowseButton As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents StartButton As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents OpenDialog As System.Windows.Forms.OpenFileDialog
    Friend Shadows WithEvents CancelButton As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents LogContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ListContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer

    ' Older names the code uses for two of the controls above.
    Private ReadOnly Property SpecificityTrackBar() As Nevron.UI.WinForm.Controls.NTrackBar
        Get
            Return ThresholdTrackBar
        End Get
    End Property
    Private ReadOnly Property ElementsRadio() As RadioButton
        Get
            Return ScopeDefaultRadio
        End Get
    End Property
End Class
