Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Btn_Files_Select As System.Windows.Forms.Button
    Friend WithEvents SecondButton As System.Windows.Forms.Button
    Friend WithEvents Btn_Clear As System.Windows.Forms.Button
    Friend WithEvents Btn_New_Study_Browse As System.Windows.Forms.Button
    Friend WithEvents FirstButton As System.Windows.Forms.Button
    Friend WithEvents FirstContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FirstMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FifthPanel As System.Windows.Forms.Panel
    Friend WithEvents GalleryPanel1 As Nevron.UI.WinForm.Controls.NGalleryPanel
    Friend WithEvents FirstGalleryItem As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem5 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents ThirdGalleryItem As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem14 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents SecondGalleryItem As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem6 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem12 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem9 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem7 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem8 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem4 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem10 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem11 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem13 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents PictGallery As System.Windows.Forms.PictureBox
    Friend WithEvents MainGraph As Gigasoft.ProEssentials.Pego
    Friend WithEvents GraphMenu As Gigasoft.ProEssentials.Pe3do
    Friend WithEvents GraphControl As Gigasoft.ProEssentials.Pesgo
    Friend WithEvents Btn_View_UPDATE_Summary As System.Windows.Forms.Button
    Friend WithEvents RichTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents CB_UPDATER_Situation As System.Windows.Forms.ComboBox
    Friend WithEvents FirstGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents NButton As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents FirstRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SecondRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents QuinaryComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SecondGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents TertiaryComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ThirdGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents QuaternaryComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ChartControl As Gigasoft.ProEssentials.Pepco
    Friend WithEvents GridView As System.Windows.Forms.DataGridView
    Friend WithEvents SecondContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ThirdMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FourthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FifthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SixthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FirstPanel As System.Windows.Forms.Panel
    Friend WithEvents SecondPanel As System.Windows.Forms.Panel
    Friend WithEvents FourthGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents SixthLabel As System.Windows.Forms.Label
    Friend WithEvents SecondPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents FirstPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents FirstLabel As System.Windows.Forms.Label
    Friend WithEvents SecondLabel As System.Windows.Forms.Label
    Friend WithEvents ThirdLabel As System.Windows.Forms.Label
    Friend WithEvents FourthLabel As System.Windows.Forms.Label
    Friend WithEvents FifthLabel As System.Windows.Forms.Label
    Friend WithEvents ThirdPanel As System.Windows.Forms.Panel
    Friend WithEvents FourthPanel As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents FirstToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SecondToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitButton As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents SeventhMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EighthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents Lbl_UNDER_Construction As System.Windows.Forms.Label
    Friend WithEvents FontDialog As System.Windows.Forms.FontDialog

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ChartForm))
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.RunButton = New System.Windows.Forms.Button
        Me.StopButton = New System.Windows.Forms.Button
        Me.ResetButton = New System.Windows.Forms.Button
        Me.Btn_Files_Select = New System.Windows.Forms.Button
        Me.OptionsGroup = New System.Windows.Forms.GroupBox
        Me.SecondButton = New System.Windows.Forms.Button
        Me.BrowseButton = New System.Windows.Forms.Button
        Me.ExportButton = New System.Windows.Forms.Button
        Me.Btn_Clear = New System.Windows.Forms.Button
        Me.SaveButton = New System.Windows.Forms.Button
        Me.Btn_New_Study_Browse = New System.Windows.Forms.Button
        Me.PreviewGroup = New System.Windows.Forms.GroupBox
        Me.ChartTypeCombo = New System.Windows.Forms.ComboBox
        Me.TitleTextBox = New System.Windows.Forms.TextBox
        Me.ColorButton = New System.Windows.Forms.Button
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.PageCombo = New System.Windows.Forms.ComboBox
        Me.ZoomButton = New System.Windows.Forms.Button
        Me.ResizeButton = New System.Windows.Forms.Button
        Me.RotateButton = New System.Windows.Forms.Button
        Me.FirstButton = New System.Windows.Forms.Button
        Me.FirstContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.FirstMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SecondMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FifthPanel = New System.Windows.Forms.Panel
        Me.GalleryPanel1 = New Nevron.UI.WinForm.Controls.NGalleryPanel
        Me.FirstGalleryItem = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem5 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.ThirdGalleryItem = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem14 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.SecondGalleryItem = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem6 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem12 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem9 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem7 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem8 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem4 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem10 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem11 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem13 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.PictGallery = New System.Windows.Forms.PictureBox
        Me.MainGraph = New Gigasoft.ProEssentials.Pego
        Me.GraphMenu = New Gigasoft.ProEssentials.Pe3do
        Me.GraphControl = New Gigasoft.ProEssentials.Pesgo
        Me.ExitButton = New System.Windows.Forms.Button
        Me.IconImages = New System.Windows.Forms.ImageList(Me._components)
        Me.AboutButton = New System.Windows.Forms.Button
        Me.PrintSetup = New System.Windows.Forms.PrintDialog
        Me.FontButton = New System.Windows.Forms.Button
        Me.Btn_View_UPDATE_Summary = New System.Windows.Forms.Button
        Me.ExportPdfButton = New System.Windows.Forms.Button
        Me.LinearRadio = New System.Windows.Forms.RadioButton
        Me.LogRadio = New System.Windows.Forms.RadioButton
        Me.ApplyButton = New System.Windows.Forms.Button
        Me.ColorPicker = New System.Windows.Forms.ColorDialog
        Me.ResetColorButton = New System.Windows.Forms.Button
        Me.DefaultsButton = New System.Windows.Forms.Button
        Me.UndoButton = New System.Windows.Forms.Button
        Me.LegendGroup = New System.Windows.Forms.GroupBox
        Me.LegendCombo = New System.Windows.Forms.ComboBox
        Me.FontCombo = New System.Windows.Forms.ComboBox
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.LineStyleCombo = New System.Windows.Forms.ComboBox
        Me.OpenDialog = New System.Windows.Forms.OpenFileDialog
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog
        Me.ThemeCombo = New System.Windows.Forms.ComboBox
        Me.FontDialog = New System.Windows.Forms.FontDialog
        Me.RichTextBox = New System.Windows.Forms.RichTextBox
        Me.CB_UPDATER_Situation = New System.Windows.Forms.ComboBox
        Me.FirstGroupBox = New System.Windows.Forms.GroupBox
        Me.NButton = New Nevron.UI.WinForm.Controls.NButton
        Me.FirstRadioButton = New System.Windows.Forms.RadioButton
        Me.SecondRadioButton = New System.Windows.Forms.RadioButton
        Me.QuinaryComboBox = New System.Windows.Forms.ComboBox
        Me.SecondGroupBox = New System.Windows.Forms.GroupBox
        Me.TertiaryComboBox = New System.Windows.Forms.ComboBox
        Me.ThirdGroupBox = New System.Windows.Forms.GroupBox
        Me.QuaternaryComboBox = New System.Windows.Forms.ComboBox
        Me.ChartControl = New Gigasoft.ProEssentials.Pepco
        Me.GridView = New System.Windows.Forms.DataGridView
        Me.SecondContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ThirdMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FourthMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FifthMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SixthMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FirstPanel = New System.Windows.Forms.Panel
        Me.SecondPanel = New System.Windows.Forms.Panel
        Me.FourthGroupBox = New System.Windows.Forms.GroupBox
        Me.SixthLabel = New System.Windows.Forms.Label
        Me.SecondPictureBox = New System.Windows.Forms.PictureBox
        Me.FirstPictureBox = New System.Windows.Forms.PictureBox
        Me.FirstLabel = New System.Windows.Forms.Label
        Me.SecondLabel = New System.Windows.Forms.Label
        Me.ThirdLabel = New System.Windows.Forms.Label
        Me.FourthLabel = New System.Windows.Forms.Label
        Me.FifthLabel = New System.Windows.Forms.Label
        Me.ThirdPanel = New System.Windows.Forms.Panel
        Me.FourthPanel = New System.Windows.Forms.Panel
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.FirstToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SecondToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SplitButton = New System.Windows.Forms.ToolStripSplitButton
        Me.SeventhMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EighthMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripTextBox = New System.Windows.Forms.ToolStripTextBox
        Me.Lbl_UNDER_Construction = New System.Windows.Forms.Label
        Me.OptionsGroup.SuspendLayout()
        Me.PreviewGroup.SuspendLayout()
        Me.FirstContextMenu.SuspendLayout()
        Me.FifthPanel.SuspendLayout()
        CType(Me.GalleryPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictGallery, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LegendGroup.SuspendLayout()
        Me.FirstGroupBox.SuspendLayout()
        Me.SecondGroupBox.SuspendLayout()
        Me.ThirdGroupBox.SuspendLayout()
        CType(Me.GridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SecondContextMenu.SuspendLayout()
        Me.FirstPanel.SuspendLayout()
        Me.SecondPanel.SuspendLayout()
        Me.FourthGroupBox.SuspendLayout()
        CType(Me.SecondPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FirstPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThirdPanel.SuspendLayout()
        Me.FourthPanel.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'RunButton
        '
        Me.RunButton.BackColor = System.Drawing.SystemColors.Control
        Me.RunButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.RunButton.Font = New System.Drawing.Font(StringTable2.awk(858395664), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RunButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RunButton.Location = New System.Drawing.Point(11, 338)
        Me.RunButton.Margin = New System.Windows.Forms.Padding(4)
        Me.RunButton.Name = StringTable2.awk(858370300)
        Me.RunButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RunButton.Size = New System.Drawing.Size(193, 25)
        Me.RunButton.TabIndex = 52
        Me.RunButton.Text = StringTable2.awk(858370258)
        Me.RunButton.UseVisualStyleBackColor = False
        '
        'StopButton
        '
        Me.StopButton.BackColor = System.Drawing.SystemColors.Control
        Me.StopButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.StopButton.Font = New System.Drawing.Font(StringTable2.awk(858395664), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StopButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.StopButton.Location = New System.Drawing.Point(11, 309)
        Me.StopButton.Margin = New System.Windows.Forms.Padding(4)
        Me.StopButton.Name = StringTable2.awk(858370216)
        Me.StopButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StopButton.Size = New System.Drawing.Size(193, 25)
        Me.StopButton.TabIndex = 51
        Me.StopButton.Text = StringTable2.awk(858370232)
        Me.StopButton.UseVisualStyleBackColor = False
        '
        'ResetButton
        '
        Me.ResetButton.BackColor = System.Drawing.SystemColors.Control
        Me.ResetButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ResetButton.Font = New System.Drawing.Font(StringTable2.awk(858395664), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResetButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ResetButton.Location = New System.Drawing.Point(11, 279)
        Me.ResetButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ResetButton.Name = StringTable2.awk(858370193)
        Me.ResetButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ResetButton.Size = New System.Drawing.Size(193, 25)
        Me.ResetButton.TabIndex = 50
        Me.ResetButton.Text = StringTable2.awk(858370912)
        Me.ResetButton.UseVisualStyleBackColor = False
        '
        'Btn_Files_Select
        '
        Me.Btn_Files_Select.BackColor = System.Drawing.SystemColors.Control
        Me.Btn_Files_Select.Cursor = System.Windows.Forms.Cursors.Default
        Me.Btn_Files_Select.Font = New System.Drawing.Font(StringTable2.awk(858395664), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_Files_Select.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Btn_Files_Select.Location = New System.Drawing.Point(11, 249)
        Me.Btn_Files_Select.Margin = New System.Windows.Forms.Padding(4)
        Me.Btn_Files_Select.Name = StringTable2.awk(858370933)
        Me.Btn_Files_Select.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Btn_Files_Select.Size = New System.Drawing.Size(193, 25)
        Me.Btn_Files_Select.TabIndex = 49
        Me.Btn_Files_Select.Text = StringTable2.awk(858370884)
        Me.Btn_Files_Select.UseVisualStyleBackColor = False
        '
        'OptionsGroup
        '
        Me.OptionsGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.OptionsGroup.Controls.Add(Me.SecondButton)
        Me.OptionsGroup.Controls.Add(Me.RunButton)
        Me.OptionsGroup.Controls.Add(Me.StopButton)
        Me.OptionsGroup.Controls.Add(Me.ResetButton)
        Me.OptionsGroup.Controls.Add(Me.Btn_Files_Select)
        Me.OptionsGroup.Controls.Add(Me.BrowseButton)
        Me.OptionsGroup.Controls.Add(Me.ExportButton)
        Me.OptionsGroup.Controls.Add(Me.Btn_Clear)
        Me.OptionsGroup.Controls.Add(Me.SaveButton)
        Me.OptionsGroup.Controls.Add(Me.Btn_New_Study_Browse)
        Me.OptionsGroup.Controls.Add(Me.PreviewGroup)
        Me.OptionsGroup.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionsGroup.ForeColor = System.Drawing.Color.White
        Me.OptionsGroup.Location = New System.Drawing.Point(7, 0)
        Me.OptionsGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.OptionsGroup.Name = StringTable2.awk(858280333)
        Me.OptionsGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.OptionsGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionsGroup.Size = New System.Drawing.Size(223, 373)
        Me.OptionsGroup.TabIndex = 69
        Me.OptionsGroup.TabStop = False
        Me.OptionsGroup.Text = StringTable2.awk(858370851)
        '
        'SecondButton
        '
        Me.SecondButton.BackColor = System.Drawing.SystemColors.Control
        Me.SecondButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.SecondButton.Font = New System.Drawing.Font(StringTable2.awk(858395664), 8.25!, System.Drawing.FontStyle.Bold)
        Me.SecondButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SecondButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SecondButton.Location = New System.Drawing.Point(11, 21)
        Me.SecondButton.Margin = New System.Windows.Forms.Padding(4)
        Me.SecondButton.Name = StringTable2.awk(858419877)
        Me.SecondButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SecondButton.Size = New System.Drawing.Size(193, 25)
        Me.SecondButton.TabIndex = 99
        Me.SecondButton.Text = StringTable2.awk(858419892)
        Me.SecondButton.UseVisualStyleBackColor = False
        '
        'BrowseButton
        '
        Me.BrowseButton.BackColor = System.Drawing.SystemColors.Control
        Me.BrowseButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.BrowseButton.Font = New System.Drawing.Font(StringTable2.awk(858395664), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BrowseButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BrowseButton.Image = CType(ImageResources.fap(), System.Drawing.Image)
        Me.BrowseButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BrowseButton.Location = New System.Drawing.Point(11, 161)
        Me.BrowseButton.Margin = New System.Windows.Forms.Padding(4)
        Me.BrowseButton.Name = StringTable2.awk(858280426)
        Me.BrowseButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BrowseButton.Size = New System.Drawing.Size(193, 27)
        Me.BrowseButton.TabIndex = 48
        Me.BrowseButton.Text = StringTable2.awk(858419389)
        Me.BrowseButton.UseVisualStyleBackColor = False
        '
        'ExportButton
        '
        Me.ExportButton.BackColor = System.Drawing.SystemColors.Control
        Me.ExportButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExportButton.Font = New System.Drawing.Font(StringTable2.awk(858395664), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExportButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExportButton.Location = New System.Drawing.Point(11, 133)
        Me.ExportButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ExportButton.Name = StringTable2.awk(858280122)
        Me.ExportButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExportButton.Size = New System.Drawing.Size(193, 25)
        Me.ExportButton.TabIndex = 47
        Me.ExportButton.Text = StringTable2.awk(858370875)
        Me.ExportButton.UseVisualStyleBackColor = False
        '
        'Btn_Clear
        '
        Me.Btn_Clear.BackColor = System.Drawing.SystemColors.Control
        Me.Btn_Clear.Cursor = System.Windows.Forms.Cursors.Default
        Me.Btn_Clear.Font = New System.Drawing.Font(StringTable2.awk(858395664), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_Clear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Btn_Clear.Location = New System.Drawing.Point(11, 103)
        Me.Btn_Clear.Margin = New System.Windows.Forms.Padding(4)
        Me.Btn_Clear.Name = StringTable2.awk(858370820)
        Me.Btn_Clear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Btn_Clear.Size = New System.Drawing.Size(193, 25)
        Me.Btn_Clear.TabIndex = 46
        Me.Btn_Clear.Text = StringTable2.awk(858280616)
        Me.Btn_Clear.UseVisualStyleBackColor = False
        '
        'SaveButton
        '
        Me.SaveButton.BackColor = System.Drawing.SystemColors.Control
        Me.SaveButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.SaveButton.Font = New System.Drawing.Font(StringTable2.awk(858395664), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SaveButton.Location = New System.Drawing.Point(11, 76)
        Me.SaveButton.Margin = New System.Windows.Forms.Padding(4)
        Me.SaveButton.Name = StringTable2.awk(858370838)
        Me.SaveButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SaveButton.Size = New System.Drawing.Size(193, 25)
        Me.SaveButton.TabIndex = 45
        Me.SaveButton.Text = StringTable2.awk(858371040)
        Me.SaveButton.UseVisualStyleBackColor = False
        '
        'Btn_New_Study_Browse
        '
        Me.Btn_New_Study_Browse.BackColor = System.Drawing.SystemColors.Control
        Me.Btn_New_Study_Browse.Cursor = System.Windows.Forms.Cursors.Default
        Me.Btn_New_Study_Browse.Font = New System.Drawing.Font(StringTable2.awk(858395664), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_New_Study_Browse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Btn_New_Study_Browse.Location = New System.Drawing.Point(11, 48)
        Me.Btn_New_Study_Browse.Margin = New System.Windows.Forms.Padding(4)
        Me.Btn_New_Study_Browse.Name = StringTable2.awk(858371057)
        Me.Btn_New_Study_Browse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Btn_New_Study_Browse.Size = New System.Drawing.Size(193, 25)
        Me.Btn_New_Study_Browse.TabIndex = 44
        Me.Btn_New_Study_Browse.Text = StringTable2.awk(858371013)
        Me.Btn_New_Study_Browse.UseVisualStyleBackColor = False
        '
        'PreviewGroup
        '
        Me.PreviewGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PreviewGroup.Controls.Add(Me.ChartTypeCombo)
        Me.PreviewGroup.Font = New System.Drawing.Font(StringTable2.awk(858400784), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PreviewGroup.ForeColor = System.Drawing.Color.White
        Me.PreviewGroup.Location = New System.Drawing.Point(11, 191)
        Me.PreviewGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.PreviewGroup.Name = StringTable2.awk(858280130)
        Me.PreviewGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.PreviewGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PreviewGroup.Size = New System.Drawing.Size(192, 50)
        Me.PreviewGroup.TabIndex = 16
        Me.PreviewGroup.TabStop = False
        Me.PreviewGroup.Text = StringTable2.awk(858371039)
        '
        'ChartTypeCombo
        '
        Me.ChartTypeCombo.BackColor = System.Drawing.SystemColors.Window
        Me.ChartTypeCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChartTypeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ChartTypeCombo.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.ChartTypeCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChartTypeCombo.Location = New System.Drawing.Point(9, 17)
        Me.ChartTypeCombo.Margin = New System.Windows.Forms.Padding(4)
        Me.ChartTypeCombo.Name = StringTable2.awk(858280104)
        Me.ChartTypeCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChartTypeCombo.Size = New System.Drawing.Size(171, 25)
        Me.ChartTypeCombo.TabIndex = 17
        '
        'TitleTextBox
        '
        Me.TitleTextBox.AcceptsReturn = True
        Me.TitleTextBox.BackColor = System.Drawing.Color.White
        Me.TitleTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TitleTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TitleTextBox.Font = New System.Drawing.Font(StringTable2.awk(858400784), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TitleTextBox.Location = New System.Drawing.Point(5, 806)
        Me.TitleTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.TitleTextBox.MaxLength = 0
        Me.TitleTextBox.Name = StringTable2.awk(858402414)
        Me.TitleTextBox.ReadOnly = True
        Me.TitleTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TitleTextBox.Size = New System.Drawing.Size(1053, 14)
        Me.TitleTextBox.TabIndex = 76
        Me.TitleTextBox.Text = StringTable2.awk(858402430)
        '
        'ColorButton
        '
        Me.ColorButton.BackColor = System.Drawing.SystemColors.Control
        Me.ColorButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ColorButton.Font = New System.Drawing.Font(StringTable2.awk(858395664), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ColorButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ColorButton.Location = New System.Drawing.Point(8, 683)
        Me.ColorButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ColorButton.Name = StringTable2.awk(858420605)
        Me.ColorButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ColorButton.Size = New System.Drawing.Size(223, 25)
        Me.ColorButton.TabIndex = 82
        Me.ColorButton.Text = StringTable2.awk(858420563)
        Me.ColorButton.UseVisualStyleBackColor = False
        '
        'PageCombo
        '
        Me.PageCombo.BackColor = System.Drawing.SystemColors.Window
        Me.PageCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.PageCombo.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PageCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PageCombo.Location = New System.Drawing.Point(248, 11)
        Me.PageCombo.Margin = New System.Windows.Forms.Padding(4)
        Me.PageCombo.Name = StringTable2.awk(858280031)
        Me.PageCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PageCombo.Size = New System.Drawing.Size(53, 25)
        Me.PageCombo.TabIndex = 80
        Me.HelpToolTip.SetToolTip(Me.PageCombo, StringTable2.awk(858279986))
        Me.PageCombo.Visible = False
        '
        'ZoomButton
        '
        Me.ZoomButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ZoomButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ZoomButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZoomButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ZoomButton.Image = CType(resources.GetObject(StringTable2.awk(858402379)), System.Drawing.Image)
        Me.ZoomButton.Location = New System.Drawing.Point(179, 1)
        Me.ZoomButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ZoomButton.Name = StringTable2.awk(858402339)
        Me.ZoomButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ZoomButton.Size = New System.Drawing.Size(49, 46)
        Me.ZoomButton.TabIndex = 71
        Me.ZoomButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.ZoomButton, StringTable2.awk(858402353))
        Me.ZoomButton.UseVisualStyleBackColor = False
        '
        'ResizeButton
        '
        Me.ResizeButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ResizeButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ResizeButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResizeButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ResizeButton.Image = CType(resources.GetObject(StringTable2.awk(858400954)), System.Drawing.Image)
        Me.ResizeButton.Location = New System.Drawing.Point(119, 1)
        Me.ResizeButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ResizeButton.Name = StringTable2.awk(858400908)
        Me.ResizeButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ResizeButton.Size = New System.Drawing.Size(49, 46)
        Me.ResizeButton.TabIndex = 72
        Me.ResizeButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.ResizeButton, StringTable2.awk(858402318))
        Me.ResizeButton.UseVisualStyleBackColor = False
        '
        'RotateButton
        '
        Me.RotateButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.RotateButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.RotateButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RotateButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RotateButton.Image = CType(resources.GetObject(StringTable2.awk(858402453)), System.Drawing.Image)
        Me.RotateButton.Location = New System.Drawing.Point(3, 1)
        Me.RotateButton.Margin = New System.Windows.Forms.Padding(4)
        Me.RotateButton.Name = StringTable2.awk(858399084)
        Me.RotateButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RotateButton.Size = New System.Drawing.Size(49, 46)
        Me.RotateButton.TabIndex = 73
        Me.RotateButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.RotateButton, StringTable2.awk(858422929))
        Me.RotateButton.UseVisualStyleBackColor = False
        '
        'FirstButton
        '
        Me.FirstButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.FirstButton.ContextMenuStrip = Me.FirstContextMenu
        Me.FirstButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.FirstButton.Enabled = False
        Me.FirstButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FirstButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FirstButton.Image = CType(resources.GetObject(StringTable2.awk(858402503)), System.Drawing.Image)
        Me.FirstButton.Location = New System.Drawing.Point(61, 1)
        Me.FirstButton.Margin = New System.Windows.Forms.Padding(4)
        Me.FirstButton.Name = StringTable2.awk(858402524)
        Me.FirstButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FirstButton.Size = New System.Drawing.Size(49, 46)
        Me.FirstButton.TabIndex = 76
        Me.FirstButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.FirstButton, StringTable2.awk(858399101))
        Me.FirstButton.UseVisualStyleBackColor = False
        '
        'FirstContextMenu
        '
        Me.FirstContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FirstMenuItem, Me.SecondMenuItem})
        Me.FirstContextMenu.Name = StringTable2.awk(858399997)
        Me.FirstContextMenu.Size = New System.Drawing.Size(247, 52)
        '
        'FirstMenuItem
        '
        Me.FirstMenuItem.Name = StringTable2.awk(858423042)
        Me.FirstMenuItem.Size = New System.Drawing.Size(246, 24)
        Me.FirstMenuItem.Text = StringTable2.awk(858301848)
        '
        'SecondMenuItem
        '
        Me.SecondMenuItem.Name = StringTable2.awk(858423232)
        Me.SecondMenuItem.Size = New System.Drawing.Size(246, 24)
        Me.SecondMenuItem.Text = StringTable2.awk(858301567)
        '
        'FifthPanel
        '
        Me.FifthPanel.Controls.Add(Me.GalleryPanel1)
        Me.FifthPanel.Location = New System.Drawing.Point(1075, 33)
        Me.FifthPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.FifthPanel.Name = StringTable2.awk(858399200)
        Me.FifthPanel.Size = New System.Drawing.Size(163, 711)
        Me.FifthPanel.TabIndex = 123
        Me.HelpToolTip.SetToolTip(Me.FifthPanel, StringTable2.awk(858371000))
        '
        'GalleryPanel1
        '
        Me.GalleryPanel1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GalleryPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GalleryPanel1.ItemLayout = CType(0, Nevron.UI.WinForm.Controls.GalleryPanelLayout)
        Me.GalleryPanel1.Items.AddRange(New Nevron.UI.WinForm.Controls.NGalleryItem() {Me.FirstGalleryItem, Me.GalleryItem5, Me.ThirdGalleryItem, Me.GalleryItem14, Me.SecondGalleryItem, Me.GalleryItem6, Me.GalleryItem12, Me.GalleryItem9, Me.GalleryItem7, Me.GalleryItem8, Me.GalleryItem4, Me.GalleryItem10, Me.GalleryItem11, Me.GalleryItem13})
        Me.GalleryPanel1.ItemSize = New Nevron.GraphicsCore.NSize(90.0!, 90.0!)
        Me.GalleryPanel1.Location = New System.Drawing.Point(0, 0)
        Me.GalleryPanel1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GalleryPanel1.Name = StringTable2.awk(858399192)
        Me.GalleryPanel1.Palette.Scheme = CType(0, Nevron.UI.WinForm.Controls.ColorScheme)
        Me.GalleryPanel1.Size = New System.Drawing.Size(163, 711)
        Me.GalleryPanel1.TabIndex = 0
        Me.GalleryPanel1.Text = StringTable2.awk(858399192)
        Me.GalleryPanel1.TooltipInfo.InitialDelay = 10
        Me.GalleryPanel1.VScrollVisibility = CType(2, Nevron.UI.ScrollVisibility)
        '
        'FirstGalleryItem
        '
        Me.FirstGalleryItem.Label.Image = CType(resources.GetObject(StringTable2.awk(858370973)), System.Drawing.Image)
        Me.FirstGalleryItem.Label.ImageSize = New Nevron.GraphicsCore.NSize(90.0!, 90.0!)
        Me.FirstGalleryItem.Label.ImageTextRelation = CType(3, Nevron.UI.ImageTextRelation)
        Me.FirstGalleryItem.Label.Padding = New Nevron.UI.NPadding(4)
        Me.FirstGalleryItem.Label.TooltipText = ""
        '
        'GalleryItem5
        '
        Me.GalleryItem5.Label.Image = CType(resources.GetObject(StringTable2.awk(858370685)), System.Drawing.Image)
        Me.GalleryItem5.Label.ImageSize = New Nevron.GraphicsCore.NSize(90.0!, 90.0!)
        Me.GalleryItem5.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'ThirdGalleryItem
        '
        Me.ThirdGalleryItem.Label.Image = CType(resources.GetObject(StringTable2.awk(858370653)), System.Drawing.Image)
        Me.ThirdGalleryItem.Label.ImageSize = New Nevron.GraphicsCore.NSize(90.0!, 90.0!)
        Me.ThirdGalleryItem.Label.ImageTextRelation = CType(3, Nevron.UI.ImageTextRelation)
        Me.ThirdGalleryItem.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem14
        '
        Me.GalleryItem14.Label.Image = CType(resources.GetObject(StringTable2.awk(858370621)), System.Drawing.Image)
        Me.GalleryItem14.Label.ImageSize = New Nevron.GraphicsCore.NSize(90.0!, 90.0!)
        Me.GalleryItem14.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'SecondGalleryItem
        '
        Me.SecondGalleryItem.Label.Image = CType(resources.GetObject(StringTable2.awk(858370786)), System.Drawing.Image)
        Me.SecondGalleryItem.Label.ImageSize = New Nevron.GraphicsCore.NSize(90.0!, 90.0!)
        Me.SecondGalleryItem.Label.ImageTextRelation = CType(3, Nevron.UI.ImageTextRelation)
        Me.SecondGalleryItem.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem6
        '
        Me.GalleryItem6.Label.Image = CType(resources.GetObject(StringTable2.awk(858370754)), System.Drawing.Image)
        Me.GalleryItem6.Label.ImageSize = New Nevron.GraphicsCore.NSize(90.0!, 90.0!)
        Me.GalleryItem6.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem12
        '
        Me.GalleryItem12.Label.Image = CType(resources.GetObject(StringTable2.awk(858370722)), System.Drawing.Image)
        Me.GalleryItem12.Label.ImageSize = New Nevron.GraphicsCore.NSize(90.0!, 90.0!)
        Me.GalleryItem12.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem9
        '
        Me.GalleryItem9.Label.Image = CType(resources.GetObject(StringTable2.awk(858370691)), System.Drawing.Image)
        Me.GalleryItem9.Label.ImageSize = New Nevron.GraphicsCore.NSize(90.0!, 90.0!)
        Me.GalleryItem9.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem7
        '
        Me.GalleryItem7.Label.Image = CType(resources.GetObject(StringTable2.awk(858371427)), System.Drawing.Image)
        Me.GalleryItem7.Label.ImageSize = New Nevron.GraphicsCore.NSize(90.0!, 90.0!)
        Me.GalleryItem7.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem8
        '
        Me.GalleryItem8.Label.Image = CType(resources.GetObject(StringTable2.awk(858371395)), System.Drawing.Image)
        Me.GalleryItem8.Label.ImageSize = New Nevron.GraphicsCore.NSize(90.0!, 90.0!)
        Me.GalleryItem8.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem4
        '
        Me.GalleryItem4.Label.Image = CType(resources.GetObject(StringTable2.awk(858371363)), System.Drawing.Image)
        Me.GalleryItem4.Label.ImageSize = New Nevron.GraphicsCore.NSize(90.0!, 90.0!)
        Me.GalleryItem4.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem10
        '
        Me.GalleryItem10.Label.Image = CType(resources.GetObject(StringTable2.awk(858371331)), System.Drawing.Image)
        Me.GalleryItem10.Label.ImageSize = New Nevron.GraphicsCore.NSize(90.0!, 90.0!)
        Me.GalleryItem10.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem11
        '
        Me.GalleryItem11.Label.Image = CType(resources.GetObject(StringTable2.awk(858371552)), System.Drawing.Image)
        Me.GalleryItem11.Label.ImageSize = New Nevron.GraphicsCore.NSize(90.0!, 90.0!)
        Me.GalleryItem11.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem13
        '
        Me.GalleryItem13.Label.Image = CType(resources.GetObject(StringTable2.awk(858371521)), System.Drawing.Image)
        Me.GalleryItem13.Label.ImageSize = New Nevron.GraphicsCore.NSize(90.0!, 90.0!)
        Me.GalleryItem13.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'PictGallery
        '
        Me.PictGallery.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictGallery.Image = CType(ImageResources.eyq(), System.Drawing.Image)
        Me.PictGallery.Location = New System.Drawing.Point(1295, 287)
        Me.PictGallery.Margin = New System.Windows.Forms.Padding(4)
        Me.PictGallery.Name = StringTable2.awk(858399762)
        Me.PictGallery.Size = New System.Drawing.Size(21, 20)
        Me.PictGallery.TabIndex = 127
        Me.PictGallery.TabStop = False
        Me.HelpToolTip.SetToolTip(Me.PictGallery, StringTable2.awk(858399968))
        '
        'MainGraph
        '
        Me.MainGraph.Location = New System.Drawing.Point(8, 6)
        Me.MainGraph.Margin = New System.Windows.Forms.Padding(4)
        Me.MainGraph.Name = StringTable2.awk(858400633)
        Me.MainGraph.Size = New System.Drawing.Size(796, 620)
        Me.MainGraph.TabIndex = 89
        Me.MainGraph.Text = StringTable2.awk(858400633)
        '
        'GraphMenu
        '
        Me.GraphMenu.Location = New System.Drawing.Point(8, 6)
        Me.GraphMenu.Margin = New System.Windows.Forms.Padding(4)
        Me.GraphMenu.Name = StringTable2.awk(858400581)
        Me.GraphMenu.Size = New System.Drawing.Size(796, 620)
        Me.GraphMenu.TabIndex = 88
        Me.GraphMenu.Text = StringTable2.awk(858400581)
        '
        'GraphControl
        '
        Me.GraphControl.Location = New System.Drawing.Point(8, 6)
        Me.GraphControl.Margin = New System.Windows.Forms.Padding(4)
        Me.GraphControl.Name = StringTable2.awk(858400598)
        Me.GraphControl.Size = New System.Drawing.Size(796, 620)
        Me.GraphControl.TabIndex = 87
        Me.GraphControl.Text = StringTable2.awk(858400598)
        '
        'ExitButton
        '
        Me.ExitButton.BackColor = System.Drawing.SystemColors.Control
        Me.ExitButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExitButton.Enabled = False
        Me.ExitButton.Font = New System.Drawing.Font(StringTable2.awk(858395664), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExitButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExitButton.Location = New System.Drawing.Point(8, 752)
        Me.ExitButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ExitButton.Name = StringTable2.awk(858371494)
        Me.ExitButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExitButton.Size = New System.Drawing.Size(223, 25)
        Me.ExitButton.TabIndex = 84
        Me.ExitButton.Text = StringTable2.awk(858371511)
        Me.ExitButton.UseVisualStyleBackColor = False
        Me.ExitButton.Visible = False
        '
        'IconImages
        '
        Me.IconImages.ImageStream = CType(resources.GetObject(StringTable2.awk(858400547)), System.Windows.Forms.ImageListStreamer)
        Me.IconImages.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.IconImages.Images.SetKeyName(0, "")
        Me.IconImages.Images.SetKeyName(1, "")
        '
        'AboutButton
        '
        Me.AboutButton.BackColor = System.Drawing.SystemColors.Control
        Me.AboutButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.AboutButton.Enabled = False
        Me.AboutButton.Font = New System.Drawing.Font(StringTable2.awk(858395664), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AboutButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AboutButton.Location = New System.Drawing.Point(8, 784)
        Me.AboutButton.Margin = New System.Windows.Forms.Padding(4)
        Me.AboutButton.Name = StringTable2.awk(858371469)
        Me.AboutButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AboutButton.Size = New System.Drawing.Size(223, 25)
        Me.AboutButton.TabIndex = 83
        Me.AboutButton.Text = StringTable2.awk(858371484)
        Me.AboutButton.UseVisualStyleBackColor = False
        Me.AboutButton.Visible = False
        '
        'FontButton
        '
        Me.FontButton.BackColor = System.Drawing.SystemColors.Control
        Me.FontButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.FontButton.Enabled = False
        Me.FontButton.Font = New System.Drawing.Font(StringTable2.awk(858395664), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FontButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FontButton.Location = New System.Drawing.Point(117, 114)
        Me.FontButton.Margin = New System.Windows.Forms.Padding(4)
        Me.FontButton.Name = StringTable2.awk(858371194)
        Me.FontButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FontButton.Size = New System.Drawing.Size(89, 25)
        Me.FontButton.TabIndex = 57
        Me.FontButton.Text = StringTable2.awk(858371143)
        Me.FontButton.UseVisualStyleBackColor = False
        '
        'Btn_View_UPDATE_Summary
        '
        Me.Btn_View_UPDATE_Summary.BackColor = System.Drawing.SystemColors.Control
        Me.Btn_View_UPDATE_Summary.Cursor = System.Windows.Forms.Cursors.Default
        Me.Btn_View_UPDATE_Summary.Enabled = False
        Me.Btn_View_UPDATE_Summary.Font = New System.Drawing.Font(StringTable2.awk(858395664), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_View_UPDATE_Summary.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Btn_View_UPDATE_Summary.Location = New System.Drawing.Point(13, 114)
        Me.Btn_View_UPDATE_Summary.Margin = New System.Windows.Forms.Padding(4)
        Me.Btn_View_UPDATE_Summary.Name = StringTable2.awk(858371153)
        Me.Btn_View_UPDATE_Summary.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Btn_View_UPDATE_Summary.Size = New System.Drawing.Size(89, 25)
        Me.Btn_View_UPDATE_Summary.TabIndex = 56
        Me.Btn_View_UPDATE_Summary.Text = StringTable2.awk(858371110)
        Me.Btn_View_UPDATE_Summary.UseVisualStyleBackColor = False
        '
        'ExportPdfButton
        '
        Me.ExportPdfButton.BackColor = System.Drawing.SystemColors.Control
        Me.ExportPdfButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExportPdfButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExportPdfButton.Image = CType(resources.GetObject(StringTable2.awk(858371117)), System.Drawing.Image)
        Me.ExportPdfButton.Location = New System.Drawing.Point(13, 74)
        Me.ExportPdfButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ExportPdfButton.Name = StringTable2.awk(858371076)
        Me.ExportPdfButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExportPdfButton.Size = New System.Drawing.Size(37, 34)
        Me.ExportPdfButton.TabIndex = 39
        Me.ExportPdfButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ExportPdfButton.UseVisualStyleBackColor = False
        '
        'LinearRadio
        '
        Me.LinearRadio.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LinearRadio.Cursor = System.Windows.Forms.Cursors.Default
        Me.LinearRadio.Font = New System.Drawing.Font(StringTable2.awk(858400784), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinearRadio.ForeColor = System.Drawing.Color.White
        Me.LinearRadio.Location = New System.Drawing.Point(127, 18)
        Me.LinearRadio.Margin = New System.Windows.Forms.Padding(4)
        Me.LinearRadio.Name = StringTable2.awk(858371093)
        Me.LinearRadio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LinearRadio.Size = New System.Drawing.Size(93, 20)
        Me.LinearRadio.TabIndex = 38
        Me.LinearRadio.TabStop = True
        Me.LinearRadio.Text = StringTable2.awk(858371301)
        Me.LinearRadio.UseVisualStyleBackColor = False
        '
        'LogRadio
        '
        Me.LogRadio.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LogRadio.Checked = True
        Me.LogRadio.Cursor = System.Windows.Forms.Cursors.Default
        Me.LogRadio.Font = New System.Drawing.Font(StringTable2.awk(858400784), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LogRadio.ForeColor = System.Drawing.Color.White
        Me.LogRadio.Location = New System.Drawing.Point(13, 18)
        Me.LogRadio.Margin = New System.Windows.Forms.Padding(4)
        Me.LogRadio.Name = StringTable2.awk(858371313)
        Me.LogRadio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LogRadio.Size = New System.Drawing.Size(112, 20)
        Me.LogRadio.TabIndex = 37
        Me.LogRadio.TabStop = True
        Me.LogRadio.Text = StringTable2.awk(858371265)
        Me.LogRadio.UseVisualStyleBackColor = False
        '
        'ApplyButton
        '
        Me.ApplyButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ApplyButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ApplyButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplyButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ApplyButton.Image = CType(resources.GetObject(StringTable2.awk(858371282)), System.Drawing.Image)
        Me.ApplyButton.Location = New System.Drawing.Point(169, 74)
        Me.ApplyButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ApplyButton.Name = StringTable2.awk(858371232)
        Me.ApplyButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ApplyButton.Size = New System.Drawing.Size(37, 34)
        Me.ApplyButton.TabIndex = 36
        Me.ApplyButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ApplyButton.UseVisualStyleBackColor = False
        '
        'ResetColorButton
        '
        Me.ResetColorButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ResetColorButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ResetColorButton.Enabled = False
        Me.ResetColorButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResetColorButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ResetColorButton.Image = CType(resources.GetObject(StringTable2.awk(858371244)), System.Drawing.Image)
        Me.ResetColorButton.Location = New System.Drawing.Point(52, 74)
        Me.ResetColorButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ResetColorButton.Name = StringTable2.awk(858371206)
        Me.ResetColorButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ResetColorButton.Size = New System.Drawing.Size(37, 34)
        Me.ResetColorButton.TabIndex = 35
        Me.ResetColorButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ResetColorButton.UseVisualStyleBackColor = False
        '
        'DefaultsButton
        '
        Me.DefaultsButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.DefaultsButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.DefaultsButton.Enabled = False
        Me.DefaultsButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DefaultsButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DefaultsButton.Image = CType(resources.GetObject(StringTable2.awk(858371222)), System.Drawing.Image)
        Me.DefaultsButton.Location = New System.Drawing.Point(131, 74)
        Me.DefaultsButton.Margin = New System.Windows.Forms.Padding(4)
        Me.DefaultsButton.Name = StringTable2.awk(858371941)
        Me.DefaultsButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DefaultsButton.Size = New System.Drawing.Size(37, 34)
        Me.DefaultsButton.TabIndex = 34
        Me.DefaultsButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DefaultsButton.UseVisualStyleBackColor = False
        '
        'UndoButton
        '
        Me.UndoButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.UndoButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.UndoButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UndoButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UndoButton.Image = CType(resources.GetObject(StringTable2.awk(858371958)), System.Drawing.Image)
        Me.UndoButton.Location = New System.Drawing.Point(91, 74)
        Me.UndoButton.Margin = New System.Windows.Forms.Padding(4)
        Me.UndoButton.Name = StringTable2.awk(858371909)
        Me.UndoButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UndoButton.Size = New System.Drawing.Size(37, 34)
        Me.UndoButton.TabIndex = 33
        Me.UndoButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.UndoButton.UseVisualStyleBackColor = False
        '
        'LegendGroup
        '
        Me.LegendGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LegendGroup.Controls.Add(Me.FontButton)
        Me.LegendGroup.Controls.Add(Me.Btn_View_UPDATE_Summary)
        Me.LegendGroup.Controls.Add(Me.ExportPdfButton)
        Me.LegendGroup.Controls.Add(Me.LinearRadio)
        Me.LegendGroup.Controls.Add(Me.LogRadio)
        Me.LegendGroup.Controls.Add(Me.ApplyButton)
        Me.LegendGroup.Controls.Add(Me.ResetColorButton)
        Me.LegendGroup.Controls.Add(Me.DefaultsButton)
        Me.LegendGroup.Controls.Add(Me.UndoButton)
        Me.LegendGroup.Controls.Add(Me.LegendCombo)
        Me.LegendGroup.Enabled = False
        Me.LegendGroup.Font = New System.Drawing.Font(StringTable2.awk(858400784), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LegendGroup.ForeColor = System.Drawing.Color.White
        Me.LegendGroup.Location = New System.Drawing.Point(8, 841)
        Me.LegendGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.LegendGroup.Name = StringTable2.awk(858371926)
        Me.LegendGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.LegendGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LegendGroup.Size = New System.Drawing.Size(223, 151)
        Me.LegendGroup.TabIndex = 81
        Me.LegendGroup.TabStop = False
        Me.LegendGroup.Text = StringTable2.awk(858371879)
        Me.LegendGroup.Visible = False
        '
        'LegendCombo
        '
        Me.LegendCombo.BackColor = System.Drawing.SystemColors.Window
        Me.LegendCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LegendCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LegendCombo.Enabled = False
        Me.LegendCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LegendCombo.Location = New System.Drawing.Point(13, 42)
        Me.LegendCombo.Margin = New System.Windows.Forms.Padding(4)
        Me.LegendCombo.Name = StringTable2.awk(858371897)
        Me.LegendCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LegendCombo.Size = New System.Drawing.Size(191, 21)
        Me.LegendCombo.TabIndex = 32
        '
        'FontCombo
        '
        Me.FontCombo.BackColor = System.Drawing.SystemColors.Window
        Me.FontCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.FontCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FontCombo.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FontCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FontCombo.Location = New System.Drawing.Point(15, 260)
        Me.FontCombo.Margin = New System.Windows.Forms.Padding(4)
        Me.FontCombo.Name = StringTable2.awk(858400388)
        Me.FontCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FontCombo.Size = New System.Drawing.Size(192, 25)
        Me.FontCombo.TabIndex = 29
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 250
        '
        'LineStyleCombo
        '
        Me.LineStyleCombo.BackColor = System.Drawing.SystemColors.Window
        Me.LineStyleCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LineStyleCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LineStyleCombo.Enabled = False
        Me.LineStyleCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LineStyleCombo.Location = New System.Drawing.Point(15, 129)
        Me.LineStyleCombo.Margin = New System.Windows.Forms.Padding(4)
        Me.LineStyleCombo.Name = StringTable2.awk(858371848)
        Me.LineStyleCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LineStyleCombo.Size = New System.Drawing.Size(192, 25)
        Me.LineStyleCombo.TabIndex = 30
        '
        'ThemeCombo
        '
        Me.ThemeCombo.BackColor = System.Drawing.SystemColors.Window
        Me.ThemeCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ThemeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ThemeCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ThemeCombo.Location = New System.Drawing.Point(15, 228)
        Me.ThemeCombo.Margin = New System.Windows.Forms.Padding(4)
        Me.ThemeCombo.Name = StringTable2.awk(858302011)
        Me.ThemeCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ThemeCombo.Size = New System.Drawing.Size(132, 25)
        Me.ThemeCombo.TabIndex = 20
        '
        'RichTextBox
        '
        Me.RichTextBox.BackColor = System.Drawing.Color.White
        Me.RichTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox.Font = New System.Drawing.Font(StringTable2.awk(858400572), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox.Location = New System.Drawing.Point(1, 1)
        Me.RichTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.RichTextBox.Name = StringTable2.awk(858371870)
        Me.RichTextBox.ReadOnly = True
        Me.RichTextBox.Size = New System.Drawing.Size(799, 619)
        Me.RichTextBox.TabIndex = 67
        Me.RichTextBox.Text = ""
        '
        'CB_UPDATER_Situation
        '
        Me.CB_UPDATER_Situation.BackColor = System.Drawing.SystemColors.Window
        Me.CB_UPDATER_Situation.Cursor = System.Windows.Forms.Cursors.Default
        Me.CB_UPDATER_Situation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_UPDATER_Situation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CB_UPDATER_Situation.Location = New System.Drawing.Point(15, 161)
        Me.CB_UPDATER_Situation.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_UPDATER_Situation.Name = StringTable2.awk(858372081)
        Me.CB_UPDATER_Situation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CB_UPDATER_Situation.Size = New System.Drawing.Size(191, 25)
        Me.CB_UPDATER_Situation.TabIndex = 18
        '
        'FirstGroupBox
        '
        Me.FirstGroupBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FirstGroupBox.Controls.Add(Me.NButton)
        Me.FirstGroupBox.Controls.Add(Me.FirstRadioButton)
        Me.FirstGroupBox.Controls.Add(Me.SecondRadioButton)
        Me.FirstGroupBox.Controls.Add(Me.QuinaryComboBox)
        Me.FirstGroupBox.Controls.Add(Me.LineStyleCombo)
        Me.FirstGroupBox.Controls.Add(Me.FontCombo)
        Me.FirstGroupBox.Controls.Add(Me.ThemeCombo)
        Me.FirstGroupBox.Controls.Add(Me.CB_UPDATER_Situation)
        Me.FirstGroupBox.Controls.Add(Me.SecondGroupBox)
        Me.FirstGroupBox.Controls.Add(Me.ThirdGroupBox)
        Me.FirstGroupBox.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FirstGroupBox.ForeColor = System.Drawing.Color.White
        Me.FirstGroupBox.Location = New System.Drawing.Point(7, 380)
        Me.FirstGroupBox.Margin = New System.Windows.Forms.Padding(4)
        Me.FirstGroupBox.Name = StringTable2.awk(858400725)
        Me.FirstGroupBox.Padding = New System.Windows.Forms.Padding(0)
        Me.FirstGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FirstGroupBox.Size = New System.Drawing.Size(223, 295)
        Me.FirstGroupBox.TabIndex = 68
        Me.FirstGroupBox.TabStop = False
        Me.FirstGroupBox.Text = StringTable2.awk(858372035)
        '
        'NButton
        '
        Me.NButton.Border.BaseColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.NButton.Border.Style = CType(5, Nevron.UI.BorderStyle3D)
        Me.NButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 7.25!, System.Drawing.FontStyle.Bold)
        Me.NButton.Image = CType(ImageResources.eyj(), System.Drawing.Image)
        Me.NButton.Location = New System.Drawing.Point(15, 194)
        Me.NButton.Margin = New System.Windows.Forms.Padding(4)
        Me.NButton.Name = StringTable2.awk(858400652)
        Me.NButton.Size = New System.Drawing.Size(193, 28)
        Me.NButton.TabIndex = 104
        Me.NButton.Text = StringTable2.awk(858400668)
        Me.NButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.NButton.UseVisualStyleBackColor = False
        '
        'FirstRadioButton
        '
        Me.FirstRadioButton.AutoSize = True
        Me.FirstRadioButton.Checked = True
        Me.FirstRadioButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 7.0!, System.Drawing.FontStyle.Bold)
        Me.FirstRadioButton.Location = New System.Drawing.Point(11, 26)
        Me.FirstRadioButton.Margin = New System.Windows.Forms.Padding(4)
        Me.FirstRadioButton.Name = StringTable2.awk(858372056)
        Me.FirstRadioButton.Size = New System.Drawing.Size(171, 18)
        Me.FirstRadioButton.TabIndex = 74
        Me.FirstRadioButton.TabStop = True
        Me.FirstRadioButton.Text = StringTable2.awk(858372011)
        Me.FirstRadioButton.UseVisualStyleBackColor = True
        '
        'SecondRadioButton
        '
        Me.SecondRadioButton.AutoSize = True
        Me.SecondRadioButton.Enabled = False
        Me.SecondRadioButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 7.0!, System.Drawing.FontStyle.Bold)
        Me.SecondRadioButton.Location = New System.Drawing.Point(11, 47)
        Me.SecondRadioButton.Margin = New System.Windows.Forms.Padding(4)
        Me.SecondRadioButton.Name = StringTable2.awk(858371971)
        Me.SecondRadioButton.Size = New System.Drawing.Size(170, 18)
        Me.SecondRadioButton.TabIndex = 73
        Me.SecondRadioButton.Text = StringTable2.awk(858371986)
        Me.SecondRadioButton.UseVisualStyleBackColor = True
        '
        'QuinaryComboBox
        '
        Me.QuinaryComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.QuinaryComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.QuinaryComboBox.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QuinaryComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.QuinaryComboBox.Location = New System.Drawing.Point(152, 228)
        Me.QuinaryComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.QuinaryComboBox.Name = StringTable2.awk(858399069)
        Me.QuinaryComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.QuinaryComboBox.Size = New System.Drawing.Size(53, 25)
        Me.QuinaryComboBox.TabIndex = 71
        '
        'SecondGroupBox
        '
        Me.SecondGroupBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SecondGroupBox.Controls.Add(Me.TertiaryComboBox)
        Me.SecondGroupBox.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SecondGroupBox.ForeColor = System.Drawing.Color.White
        Me.SecondGroupBox.Location = New System.Drawing.Point(12, 68)
        Me.SecondGroupBox.Margin = New System.Windows.Forms.Padding(4)
        Me.SecondGroupBox.Name = StringTable2.awk(858400297)
        Me.SecondGroupBox.Padding = New System.Windows.Forms.Padding(0)
        Me.SecondGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SecondGroupBox.Size = New System.Drawing.Size(76, 55)
        Me.SecondGroupBox.TabIndex = 41
        Me.SecondGroupBox.TabStop = False
        Me.SecondGroupBox.Text = StringTable2.awk(858395840)
        '
        'TertiaryComboBox
        '
        Me.TertiaryComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.TertiaryComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.TertiaryComboBox.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TertiaryComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TertiaryComboBox.Location = New System.Drawing.Point(9, 18)
        Me.TertiaryComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.TertiaryComboBox.Name = StringTable2.awk(858400344)
        Me.TertiaryComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TertiaryComboBox.Size = New System.Drawing.Size(53, 25)
        Me.TertiaryComboBox.TabIndex = 40
        '
        'ThirdGroupBox
        '
        Me.ThirdGroupBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ThirdGroupBox.Controls.Add(Me.QuaternaryComboBox)
        Me.ThirdGroupBox.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ThirdGroupBox.ForeColor = System.Drawing.Color.White
        Me.ThirdGroupBox.Location = New System.Drawing.Point(125, 68)
        Me.ThirdGroupBox.Margin = New System.Windows.Forms.Padding(4)
        Me.ThirdGroupBox.Name = StringTable2.awk(858400282)
        Me.ThirdGroupBox.Padding = New System.Windows.Forms.Padding(0)
        Me.ThirdGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ThirdGroupBox.Size = New System.Drawing.Size(76, 55)
        Me.ThirdGroupBox.TabIndex = 43
        Me.ThirdGroupBox.TabStop = False
        Me.ThirdGroupBox.Text = StringTable2.awk(858395895)
        '
        'QuaternaryComboBox
        '
        Me.QuaternaryComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.QuaternaryComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.QuaternaryComboBox.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QuaternaryComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.QuaternaryComboBox.Location = New System.Drawing.Point(9, 18)
        Me.QuaternaryComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.QuaternaryComboBox.Name = StringTable2.awk(858400263)
        Me.QuaternaryComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.QuaternaryComboBox.Size = New System.Drawing.Size(53, 25)
        Me.QuaternaryComboBox.TabIndex = 42
        '
        'ChartControl
        '
        Me.ChartControl.Location = New System.Drawing.Point(8, 6)
        Me.ChartControl.Margin = New System.Windows.Forms.Padding(4)
        Me.ChartControl.Name = StringTable2.awk(858280813)
        Me.ChartControl.Size = New System.Drawing.Size(796, 620)
        Me.ChartControl.TabIndex = 90
        Me.ChartControl.Text = StringTable2.awk(858280813)
        '
        'GridView
        '
        Me.GridView.AllowUserToAddRows = False
        Me.GridView.AllowUserToDeleteRows = False
        Me.GridView.AllowUserToResizeRows = False
        Me.GridView.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle7.Font = New System.Drawing.Font(StringTable2.awk(858420150), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridView.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.GridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridView.ContextMenuStrip = Me.SecondContextMenu
        Me.GridView.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font(StringTable2.awk(858420150), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GridView.DefaultCellStyle = DataGridViewCellStyle8
        Me.GridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridView.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.GridView.EnableHeadersVisualStyles = False
        Me.GridView.Location = New System.Drawing.Point(0, 0)
        Me.GridView.Margin = New System.Windows.Forms.Padding(4)
        Me.GridView.MultiSelect = False
        Me.GridView.Name = StringTable2.awk(858394633)
        Me.GridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.GridView.Size = New System.Drawing.Size(819, 634)
        Me.GridView.TabIndex = 91
        '
        'SecondContextMenu
        '
        Me.SecondContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ThirdMenuItem, Me.FourthMenuItem, Me.FifthMenuItem, Me.SixthMenuItem})
        Me.SecondContextMenu.Name = StringTable2.awk(858301691)
        Me.SecondContextMenu.Size = New System.Drawing.Size(332, 100)
        '
        'ThirdMenuItem
        '
        Me.ThirdMenuItem.Name = StringTable2.awk(858301646)
        Me.ThirdMenuItem.Size = New System.Drawing.Size(331, 24)
        Me.ThirdMenuItem.Text = StringTable2.awk(858301612)
        '
        'FourthMenuItem
        '
        Me.FourthMenuItem.Name = StringTable2.awk(858301570)
        Me.FourthMenuItem.Size = New System.Drawing.Size(331, 24)
        Me.FourthMenuItem.Text = StringTable2.awk(858301848)
        '
        'FifthMenuItem
        '
        Me.FifthMenuItem.Name = StringTable2.awk(858302316)
        Me.FifthMenuItem.Size = New System.Drawing.Size(331, 24)
        Me.FifthMenuItem.Text = StringTable2.awk(858301567)
        '
        'SixthMenuItem
        '
        Me.SixthMenuItem.Name = StringTable2.awk(858302302)
        Me.SixthMenuItem.Size = New System.Drawing.Size(331, 24)
        Me.SixthMenuItem.Text = StringTable2.awk(858302228)
        '
        'FirstPanel
        '
        Me.FirstPanel.Controls.Add(Me.GridView)
        Me.FirstPanel.Controls.Add(Me.RichTextBox)
        Me.FirstPanel.Controls.Add(Me.ChartControl)
        Me.FirstPanel.Controls.Add(Me.MainGraph)
        Me.FirstPanel.Controls.Add(Me.GraphMenu)
        Me.FirstPanel.Controls.Add(Me.GraphControl)
        Me.FirstPanel.Location = New System.Drawing.Point(248, 33)
        Me.FirstPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.FirstPanel.Name = StringTable2.awk(858400496)
        Me.FirstPanel.Size = New System.Drawing.Size(819, 634)
        Me.FirstPanel.TabIndex = 92
        '
        'SecondPanel
        '
        Me.SecondPanel.Controls.Add(Me.FourthGroupBox)
        Me.SecondPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SecondPanel.Location = New System.Drawing.Point(0, 710)
        Me.SecondPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.SecondPanel.Name = StringTable2.awk(858420379)
        Me.SecondPanel.Size = New System.Drawing.Size(1604, 171)
        Me.SecondPanel.TabIndex = 93
        '
        'FourthGroupBox
        '
        Me.FourthGroupBox.Controls.Add(Me.SixthLabel)
        Me.FourthGroupBox.Controls.Add(Me.SecondPictureBox)
        Me.FourthGroupBox.Controls.Add(Me.FirstPictureBox)
        Me.FourthGroupBox.Controls.Add(Me.FirstLabel)
        Me.FourthGroupBox.Controls.Add(Me.SecondLabel)
        Me.FourthGroupBox.Controls.Add(Me.ThirdLabel)
        Me.FourthGroupBox.Controls.Add(Me.FourthLabel)
        Me.FourthGroupBox.Controls.Add(Me.FifthLabel)
        Me.FourthGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FourthGroupBox.Location = New System.Drawing.Point(0, 0)
        Me.FourthGroupBox.Margin = New System.Windows.Forms.Padding(4)
        Me.FourthGroupBox.Name = StringTable2.awk(858260708)
        Me.FourthGroupBox.Padding = New System.Windows.Forms.Padding(4)
        Me.FourthGroupBox.Size = New System.Drawing.Size(1604, 171)
        Me.FourthGroupBox.TabIndex = 98
        Me.FourthGroupBox.TabStop = False
        '
        'SixthLabel
        '
        Me.SixthLabel.BackColor = System.Drawing.Color.Transparent
        Me.SixthLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.SixthLabel.Font = New System.Drawing.Font(StringTable2.awk(858395664), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SixthLabel.ForeColor = System.Drawing.Color.White
        Me.SixthLabel.Location = New System.Drawing.Point(45, 95)
        Me.SixthLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.SixthLabel.Name = StringTable2.awk(858395286)
        Me.SixthLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SixthLabel.Size = New System.Drawing.Size(164, 41)
        Me.SixthLabel.TabIndex = 87
        '
        'SecondPictureBox
        '
        Me.SecondPictureBox.Image = CType(resources.GetObject(StringTable2.awk(858371691)), System.Drawing.Image)
        Me.SecondPictureBox.Location = New System.Drawing.Point(260, 23)
        Me.SecondPictureBox.Margin = New System.Windows.Forms.Padding(4)
        Me.SecondPictureBox.Name = StringTable2.awk(858419293)
        Me.SecondPictureBox.Size = New System.Drawing.Size(135, 124)
        Me.SecondPictureBox.TabIndex = 89
        Me.SecondPictureBox.TabStop = False
        '
        'FirstPictureBox
        '
        Me.FirstPictureBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.FirstPictureBox.Image = CType(resources.GetObject(StringTable2.awk(858405353)), System.Drawing.Image)
        Me.FirstPictureBox.Location = New System.Drawing.Point(43, 46)
        Me.FirstPictureBox.Margin = New System.Windows.Forms.Padding(4)
        Me.FirstPictureBox.Name = StringTable2.awk(858405372)
        Me.FirstPictureBox.Size = New System.Drawing.Size(173, 44)
        Me.FirstPictureBox.TabIndex = 88
        Me.FirstPictureBox.TabStop = False
        '
        'FirstLabel
        '
        Me.FirstLabel.BackColor = System.Drawing.Color.Transparent
        Me.FirstLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.FirstLabel.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FirstLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FirstLabel.Location = New System.Drawing.Point(420, 76)
        Me.FirstLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.FirstLabel.Name = StringTable2.awk(858371708)
        Me.FirstLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FirstLabel.Size = New System.Drawing.Size(215, 21)
        Me.FirstLabel.TabIndex = 93
        Me.FirstLabel.Text = StringTable2.awk(858371665)
        Me.FirstLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SecondLabel
        '
        Me.SecondLabel.BackColor = System.Drawing.Color.Transparent
        Me.SecondLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.SecondLabel.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SecondLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SecondLabel.Location = New System.Drawing.Point(879, 76)
        Me.SecondLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.SecondLabel.Name = StringTable2.awk(858371630)
        Me.SecondLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SecondLabel.Size = New System.Drawing.Size(215, 21)
        Me.SecondLabel.TabIndex = 91
        Me.SecondLabel.Text = StringTable2.awk(858371585)
        Me.SecondLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ThirdLabel
        '
        Me.ThirdLabel.BackColor = System.Drawing.Color.Transparent
        Me.ThirdLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ThirdLabel.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ThirdLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ThirdLabel.Location = New System.Drawing.Point(1101, 76)
        Me.ThirdLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ThirdLabel.Name = StringTable2.awk(858371614)
        Me.ThirdLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ThirdLabel.Size = New System.Drawing.Size(215, 21)
        Me.ThirdLabel.TabIndex = 92
        Me.ThirdLabel.Text = StringTable2.awk(858371829)
        Me.ThirdLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FourthLabel
        '
        Me.FourthLabel.BackColor = System.Drawing.Color.Transparent
        Me.FourthLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.FourthLabel.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FourthLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FourthLabel.Location = New System.Drawing.Point(1309, 76)
        Me.FourthLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.FourthLabel.Name = StringTable2.awk(858371784)
        Me.FourthLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FourthLabel.Size = New System.Drawing.Size(215, 21)
        Me.FourthLabel.TabIndex = 94
        Me.FourthLabel.Text = StringTable2.awk(858371745)
        Me.FourthLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FifthLabel
        '
        Me.FifthLabel.BackColor = System.Drawing.Color.Transparent
        Me.FifthLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.FifthLabel.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FifthLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FifthLabel.Location = New System.Drawing.Point(643, 76)
        Me.FifthLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.FifthLabel.Name = StringTable2.awk(858371771)
        Me.FifthLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FifthLabel.Size = New System.Drawing.Size(215, 21)
        Me.FifthLabel.TabIndex = 90
        Me.FifthLabel.Text = StringTable2.awk(858371720)
        Me.FifthLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ThirdPanel
        '
        Me.ThirdPanel.Controls.Add(Me.OptionsGroup)
        Me.ThirdPanel.Controls.Add(Me.ColorButton)
        Me.ThirdPanel.Controls.Add(Me.FirstGroupBox)
        Me.ThirdPanel.Location = New System.Drawing.Point(1, 33)
        Me.ThirdPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.ThirdPanel.Name = StringTable2.awk(858400469)
        Me.ThirdPanel.Size = New System.Drawing.Size(237, 711)
        Me.ThirdPanel.TabIndex = 94
        '
        'FourthPanel
        '
        Me.FourthPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FourthPanel.Controls.Add(Me.FirstButton)
        Me.FourthPanel.Controls.Add(Me.ZoomButton)
        Me.FourthPanel.Controls.Add(Me.ResizeButton)
        Me.FourthPanel.Controls.Add(Me.RotateButton)
        Me.FourthPanel.Location = New System.Drawing.Point(5, 841)
        Me.FourthPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.FourthPanel.Name = StringTable2.awk(858404971)
        Me.FourthPanel.Size = New System.Drawing.Size(236, 58)
        Me.FourthPanel.TabIndex = 95
        '
        'ToolStrip
        '
        Me.ToolStrip.BackColor = System.Drawing.Color.White
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FirstToolStripButton, Me.SecondToolStripButton, Me.SplitButton, Me.ToolStripTextBox})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = StringTable2.awk(858405108)
        Me.ToolStrip.Size = New System.Drawing.Size(1604, 63)
        Me.ToolStrip.TabIndex = 122
        Me.ToolStrip.Text = StringTable2.awk(858405108)
        '
        'FirstToolStripButton
        '
        Me.FirstToolStripButton.AutoSize = False
        Me.FirstToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FirstToolStripButton.Image = CType(resources.GetObject(StringTable2.awk(858405061)), System.Drawing.Image)
        Me.FirstToolStripButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.FirstToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FirstToolStripButton.Name = StringTable2.awk(858405030)
        Me.FirstToolStripButton.Size = New System.Drawing.Size(60, 60)
        Me.FirstToolStripButton.Text = StringTable2.awk(858405049)
        '
        'SecondToolStripButton
        '
        Me.SecondToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SecondToolStripButton.Image = CType(ImageResources.ezm(), System.Drawing.Image)
        Me.SecondToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SecondToolStripButton.Name = StringTable2.awk(858405734)
        Me.SecondToolStripButton.Size = New System.Drawing.Size(23, 60)
        Me.SecondToolStripButton.Text = StringTable2.awk(858405753)
        '
        'SplitButton
        '
        Me.SplitButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SeventhMenuItem, Me.EighthMenuItem})
        Me.SplitButton.Name = StringTable2.awk(858405715)
        Me.SplitButton.Size = New System.Drawing.Size(16, 60)
        Me.SplitButton.Visible = False
        '
        'SeventhMenuItem
        '
        Me.SeventhMenuItem.Name = StringTable2.awk(858405673)
        Me.SeventhMenuItem.Size = New System.Drawing.Size(128, 24)
        Me.SeventhMenuItem.Text = StringTable2.awk(858405643)
        '
        'EighthMenuItem
        '
        Me.EighthMenuItem.Name = StringTable2.awk(858405652)
        Me.EighthMenuItem.Size = New System.Drawing.Size(128, 24)
        Me.EighthMenuItem.Text = StringTable2.awk(858405879)
        '
        'ToolStripTextBox
        '
        Me.ToolStripTextBox.BackColor = System.Drawing.Color.White
        Me.ToolStripTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ToolStripTextBox.Font = New System.Drawing.Font(StringTable2.awk(858400784), 7.2!, System.Drawing.FontStyle.Bold)
        Me.ToolStripTextBox.Name = StringTable2.awk(858405825)
        Me.ToolStripTextBox.ReadOnly = True
        Me.ToolStripTextBox.Size = New System.Drawing.Size(1350, 63)
        Me.ToolStripTextBox.Text = StringTable2.awk(858405849)
        '
        'Lbl_UNDER_Construction
        '
        Me.Lbl_UNDER_Construction.AutoSize = True
        Me.Lbl_UNDER_Construction.Font = New System.Drawing.Font(StringTable2.awk(858395664), 8.25!, System.Drawing.FontStyle.Bold)
        Me.Lbl_UNDER_Construction.Location = New System.Drawing.Point(1276, 320)
        Me.Lbl_UNDER_Construction.Name = StringTable2.awk(858396422)
        Me.Lbl_UNDER_Construction.Size = New System.Drawing.Size(99, 16)
        Me.Lbl_UNDER_Construction.TabIndex = 126
        Me.Lbl_UNDER_Construction.Text = StringTable2.awk(858405457)
        Me.Lbl_UNDER_Construction.Visible = False
        '
        'ChartForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1604, 881)
        Me.Controls.Add(Me.PictGallery)
        Me.Controls.Add(Me.Lbl_UNDER_Construction)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.AboutButton)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.SecondPanel)
        Me.Controls.Add(Me.TitleTextBox)
        Me.Controls.Add(Me.FourthPanel)
        Me.Controls.Add(Me.ThirdPanel)
        Me.Controls.Add(Me.FirstPanel)
        Me.Controls.Add(Me.PageCombo)
        Me.Controls.Add(Me.LegendGroup)
        Me.Controls.Add(Me.FifthPanel)
        Me.Icon = CType(resources.GetObject(StringTable2.awk(858396091)), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = StringTable2.awk(858376547)
        Me.Text = StringTable2.awk(858376567)
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.OptionsGroup.ResumeLayout(False)
        Me.PreviewGroup.ResumeLayout(False)
        Me.FirstContextMenu.ResumeLayout(False)
        Me.FifthPanel.ResumeLayout(False)
        CType(Me.GalleryPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictGallery, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LegendGroup.ResumeLayout(False)
        Me.FirstGroupBox.ResumeLayout(False)
        Me.FirstGroupBox.PerformLayout()
        Me.SecondGroupBox.ResumeLayout(False)
        Me.ThirdGroupBox.ResumeLayout(False)
        CType(Me.GridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SecondContextMenu.ResumeLayout(False)
        Me.FirstPanel.ResumeLayout(False)
        Me.SecondPanel.ResumeLayout(False)
        Me.FourthGroupBox.ResumeLayout(False)
        CType(Me.SecondPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FirstPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ThirdPanel.ResumeLayout(False)
        Me.FourthPanel.ResumeLayout(False)
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
