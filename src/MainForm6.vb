Partial Friend NotInheritable Class MainForm6
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.dst = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm6))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SearchTextBox = New System.Windows.Forms.TextBox()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.dst)
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.ActionButton = New System.Windows.Forms.Button()
        Me.RowMenu = New System.Windows.Forms.ContextMenuStrip(Me.dst)
        Me.ExportMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IconList = New System.Windows.Forms.ImageList(Me.dst)
        Me.PrintSetup = New System.Windows.Forms.PrintDialog()
        Me.ColorPicker = New System.Windows.Forms.ColorDialog()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.dst)
        Me.OpenFileChooser = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileChooser = New System.Windows.Forms.SaveFileDialog()
        Me.FontPicker = New System.Windows.Forms.FontDialog()
        Me.ResultsGrid = New System.Windows.Forms.DataGridView()
        Me.CellMenu = New System.Windows.Forms.ContextMenuStrip(Me.dst)
        Me.DeleteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.SetMaxColLabel(New System.Windows.Forms.Label())
        Me.SetExecuteButton(New Nevron.UI.WinForm.Controls.NButton())
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.FilterGroup = New System.Windows.Forms.GroupBox()
        Me.SetFormCountBox(New System.Windows.Forms.TextBox())
        Me.SetLemmaCountBox(New System.Windows.Forms.TextBox())
        Me.ModeRadioOne = New System.Windows.Forms.RadioButton()
        Me.ModeRadioTwo = New System.Windows.Forms.RadioButton()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.OptionsGroup = New System.Windows.Forms.GroupBox()
        Me.SetMinColLabel(New System.Windows.Forms.Label())
        Me.SetTopicUpDown(New System.Windows.Forms.NumericUpDown())
        Me.ScopeRadioOne = New System.Windows.Forms.RadioButton()
        Me.ScopeRadioTwo = New System.Windows.Forms.RadioButton()
        Me.CountLabel = New System.Windows.Forms.Label()
        Me.DetailLabel = New System.Windows.Forms.Label()
        Me.FormatRadioOne = New System.Windows.Forms.RadioButton()
        Me.FormatRadioTwo = New System.Windows.Forms.RadioButton()
        Me.SourceCombo = New System.Windows.Forms.ComboBox()
        Me.TargetCombo = New System.Windows.Forms.ComboBox()
        Me.LimitCombo = New System.Windows.Forms.ComboBox()
        Me.ActionGroup = New System.Windows.Forms.GroupBox()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.ErrorLabel = New System.Windows.Forms.Label()
        Me.WarningLabel = New System.Windows.Forms.Label()
        Me.SidePanel = New System.Windows.Forms.Panel()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.MainToolStrip = New System.Windows.Forms.ToolStrip()
        Me.SetToolStripButton1(New System.Windows.Forms.ToolStripButton())
        Me.SetToolStripButton2(New System.Windows.Forms.ToolStripButton())
        Me.SetToolStripSplitButton(New System.Windows.Forms.ToolStripSplitButton())
        Me.SetReduceMenuItem(New System.Windows.Forms.ToolStripMenuItem())
        Me.SetEnlargeMenuItem(New System.Windows.Forms.ToolStripMenuItem())
        Me.SetToolStripTextBox(New System.Windows.Forms.ToolStripTextBox())
        Me.RowMenu.SuspendLayout()
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CellMenu.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.FilterGroup.SuspendLayout()
        Me.OptionsGroup.SuspendLayout()
        CType(Me.GetTopicUpDown(), System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ActionGroup.SuspendLayout()
        Me.SidePanel.SuspendLayout()
        Me.MainToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'SearchTextBox
        '
        Me.SearchTextBox.AcceptsReturn = True
        Me.SearchTextBox.BackColor = System.Drawing.Color.White
        Me.SearchTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SearchTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.SearchTextBox.Font = New System.Drawing.Font(StringTable2.awk(858400784), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.SearchTextBox.Location = New System.Drawing.Point(4, 670)
        Me.SearchTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.SearchTextBox.MaxLength = 0
        Me.SearchTextBox.Name = StringTable2.awk(858402414)
        Me.SearchTextBox.ReadOnly = True
        Me.SearchTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SearchTextBox.Size = New System.Drawing.Size(1053, 14)
        Me.SearchTextBox.TabIndex = 76
        Me.SearchTextBox.Text = StringTable2.awk(858402430)
        '
        'SaveButton
        '
        Me.SaveButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SaveButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.SaveButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SaveButton.Image = CType(resources.GetObject(StringTable2.awk(858742099)), System.Drawing.Image)
        Me.SaveButton.Location = New System.Drawing.Point(183, 0)
        Me.SaveButton.Margin = New System.Windows.Forms.Padding(4)
        Me.SaveButton.Name = StringTable2.awk(858260122)
        Me.SaveButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SaveButton.Size = New System.Drawing.Size(49, 46)
        Me.SaveButton.TabIndex = 71
        Me.SaveButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.SaveButton, StringTable2.awk(858402353))
        Me.SaveButton.UseVisualStyleBackColor = False
        '
        'CancelButton
        '
        Me.CancelButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelButton.Image = CType(resources.GetObject(StringTable2.awk(858400954)), System.Drawing.Image)
        Me.CancelButton.Location = New System.Drawing.Point(95, 0)
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(4)
        Me.CancelButton.Name = StringTable2.awk(858400908)
        Me.CancelButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelButton.Size = New System.Drawing.Size(49, 46)
        Me.CancelButton.TabIndex = 72
        Me.CancelButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.CancelButton, StringTable2.awk(858402318))
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'ActionButton
        '
        Me.ActionButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ActionButton.ContextMenuStrip = Me.RowMenu
        Me.ActionButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ActionButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ActionButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ActionButton.Image = CType(resources.GetObject(StringTable2.awk(858595504)), System.Drawing.Image)
        Me.ActionButton.Location = New System.Drawing.Point(4, 0)
        Me.ActionButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ActionButton.Name = StringTable2.awk(858595460)
        Me.ActionButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ActionButton.Size = New System.Drawing.Size(49, 46)
        Me.ActionButton.TabIndex = 75
        Me.ActionButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.ActionButton, StringTable2.awk(858399101))
        Me.ActionButton.UseVisualStyleBackColor = False
        '
        'RowMenu
        '
        Me.RowMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportMenuItem, Me.PrintMenuItem})
        Me.RowMenu.Name = StringTable2.awk(858399997)
        Me.RowMenu.Size = New System.Drawing.Size(247, 52)
        '
        'ExportMenuItem
        '
        Me.ExportMenuItem.Name = StringTable2.awk(858423042)
        Me.ExportMenuItem.Size = New System.Drawing.Size(246, 24)
        Me.ExportMenuItem.Text = StringTable2.awk(858301848)
        '
        'PrintMenuItem
        '
        Me.PrintMenuItem.Name = StringTable2.awk(858423232)
        Me.PrintMenuItem.Size = New System.Drawing.Size(246, 24)
        Me.PrintMenuItem.Text = StringTable2.awk(858301567)
        '
        'IconList
        '
        Me.IconList.ImageStream = CType(resources.GetObject(StringTable2.awk(858400547)), System.Windows.Forms.ImageListStreamer)
        Me.IconList.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.IconList.Images.SetKeyName(0, String.Empty)
        Me.IconList.Images.SetKeyName(1, String.Empty)
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 250
        '
        'ResultsGrid
        '
        Me.ResultsGrid.AllowUserToAddRows = False
        Me.ResultsGrid.AllowUserToDeleteRows = False
        Me.ResultsGrid.AllowUserToResizeRows = False
        Me.ResultsGrid.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle2.Font = New System.Drawing.Font(StringTable2.awk(858420150), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ResultsGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.ResultsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ResultsGrid.ContextMenuStrip = Me.CellMenu
        Me.ResultsGrid.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font(StringTable2.awk(858420150), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ResultsGrid.DefaultCellStyle = DataGridViewCellStyle3
        Me.ResultsGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultsGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.ResultsGrid.EnableHeadersVisualStyles = False
        Me.ResultsGrid.Location = New System.Drawing.Point(0, 0)
        Me.ResultsGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.ResultsGrid.MultiSelect = False
        Me.ResultsGrid.Name = StringTable2.awk(858420109)
        Me.ResultsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.ResultsGrid.ShowCellToolTips = False
        Me.ResultsGrid.Size = New System.Drawing.Size(819, 634)
        Me.ResultsGrid.TabIndex = 91
        '
        'CellMenu
        '
        Me.CellMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteMenuItem, Me.EditMenuItem, Me.ViewMenuItem, Me.HelpMenuItem, Me.ReportMenuItem})
        Me.CellMenu.Name = StringTable2.awk(858301691)
        Me.CellMenu.Size = New System.Drawing.Size(332, 124)
        '
        'DeleteMenuItem
        '
        Me.DeleteMenuItem.Name = StringTable2.awk(858301646)
        Me.DeleteMenuItem.Size = New System.Drawing.Size(331, 24)
        Me.DeleteMenuItem.Text = StringTable2.awk(858301612)
        '
        'EditMenuItem
        '
        Me.EditMenuItem.Name = StringTable2.awk(858301570)
        Me.EditMenuItem.Size = New System.Drawing.Size(331, 24)
        Me.EditMenuItem.Text = StringTable2.awk(858301848)
        '
        'ViewMenuItem
        '
        Me.ViewMenuItem.Name = StringTable2.awk(858302316)
        Me.ViewMenuItem.Size = New System.Drawing.Size(331, 24)
        Me.ViewMenuItem.Text = StringTable2.awk(858301567)
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.Name = StringTable2.awk(858302302)
        Me.HelpMenuItem.Size = New System.Drawing.Size(331, 24)
        Me.HelpMenuItem.Text = StringTable2.awk(858302228)
        '
        'ReportMenuItem
        '
        Me.ReportMenuItem.Name = StringTable2.awk(858302407)
        Me.ReportMenuItem.Size = New System.Drawing.Size(331, 24)
        Me.ReportMenuItem.Text = StringTable2.awk(858302374)
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Controls.Add(Me.ResultsGrid)
        Me.HeaderPanel.Location = New System.Drawing.Point(248, 33)
        Me.HeaderPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.HeaderPanel.Name = StringTable2.awk(858400496)
        Me.HeaderPanel.Size = New System.Drawing.Size(819, 634)
        Me.HeaderPanel.TabIndex = 92
        '
        'FooterPanel
        '
        Me.FooterPanel.Controls.Add(Me.GetMaxColLabel())
        Me.FooterPanel.Controls.Add(Me.GetExecuteButton())
        Me.FooterPanel.Controls.Add(Me.CloseButton)
        Me.FooterPanel.Controls.Add(Me.FilterGroup)
        Me.FooterPanel.Controls.Add(Me.OptionsGroup)
        Me.FooterPanel.Controls.Add(Me.FormatRadioOne)
        Me.FooterPanel.Controls.Add(Me.FormatRadioTwo)
        Me.FooterPanel.Controls.Add(Me.SourceCombo)
        Me.FooterPanel.Controls.Add(Me.TargetCombo)
        Me.FooterPanel.Controls.Add(Me.LimitCombo)
        Me.FooterPanel.Controls.Add(Me.ActionGroup)
        Me.FooterPanel.Controls.Add(Me.CaptionLabel)
        Me.FooterPanel.Controls.Add(Me.ErrorLabel)
        Me.FooterPanel.Controls.Add(Me.WarningLabel)
        Me.FooterPanel.Location = New System.Drawing.Point(7, 33)
        Me.FooterPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.FooterPanel.Name = StringTable2.awk(858400469)
        Me.FooterPanel.Size = New System.Drawing.Size(237, 607)
        Me.FooterPanel.TabIndex = 94
        '
        'MaxColLabel
        '
        Me.GetMaxColLabel().BackColor = System.Drawing.Color.Transparent
        Me.GetMaxColLabel().Cursor = System.Windows.Forms.Cursors.Default
        Me.GetMaxColLabel().Font = New System.Drawing.Font(StringTable2.awk(858400784), 6.25!, System.Drawing.FontStyle.Bold)
        Me.GetMaxColLabel().ForeColor = System.Drawing.Color.White
        Me.GetMaxColLabel().Location = New System.Drawing.Point(11, 520)
        Me.GetMaxColLabel().Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GetMaxColLabel().Name = StringTable2.awk(858595478)
        Me.GetMaxColLabel().RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetMaxColLabel().Size = New System.Drawing.Size(215, 16)
        Me.GetMaxColLabel().TabIndex = 103
        Me.GetMaxColLabel().Text = StringTable2.awk(858596198)
        Me.GetMaxColLabel().TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ExecuteButton
        '
        Me.GetExecuteButton().Border.BaseColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.GetExecuteButton().Border.Style = Nevron.UI.BorderStyle3D.SingleFrame
        Me.GetExecuteButton().Font = New System.Drawing.Font(StringTable2.awk(858400784), 7.25!, System.Drawing.FontStyle.Bold)
        Me.GetExecuteButton().Location = New System.Drawing.Point(7, 478)
        Me.GetExecuteButton().Margin = New System.Windows.Forms.Padding(4)
        Me.GetExecuteButton().Name = StringTable2.awk(858578748)
        Me.GetExecuteButton().Size = New System.Drawing.Size(223, 31)
        Me.GetExecuteButton().TabIndex = 102
        Me.GetExecuteButton().Text = StringTable2.awk(858596213)
        Me.GetExecuteButton().UseVisualStyleBackColor = False
        '
        'CloseButton
        '
        Me.CloseButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CloseButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CloseButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CloseButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CloseButton.Image = CType(resources.GetObject(StringTable2.awk(858301453)), System.Drawing.Image)
        Me.CloseButton.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.CloseButton.Location = New System.Drawing.Point(183, 555)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(4)
        Me.CloseButton.Name = StringTable2.awk(858301669)
        Me.CloseButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CloseButton.Size = New System.Drawing.Size(39, 36)
        Me.CloseButton.TabIndex = 101
        Me.CloseButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CloseButton.UseVisualStyleBackColor = False
        Me.CloseButton.Visible = False
        '
        'FilterGroup
        '
        Me.FilterGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FilterGroup.Controls.Add(Me.GetFormCountBox())
        Me.FilterGroup.Controls.Add(Me.GetLemmaCountBox())
        Me.FilterGroup.Controls.Add(Me.ModeRadioOne)
        Me.FilterGroup.Controls.Add(Me.ModeRadioTwo)
        Me.FilterGroup.Controls.Add(Me.TitleLabel)
        Me.FilterGroup.Controls.Add(Me.StatusLabel)
        Me.FilterGroup.Font = New System.Drawing.Font(StringTable2.awk(858400784), 6.25!, System.Drawing.FontStyle.Bold)
        Me.FilterGroup.ForeColor = System.Drawing.Color.White
        Me.FilterGroup.Location = New System.Drawing.Point(7, 199)
        Me.FilterGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.FilterGroup.Name = StringTable2.awk(858596167)
        Me.FilterGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.FilterGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FilterGroup.Size = New System.Drawing.Size(223, 100)
        Me.FilterGroup.TabIndex = 42
        Me.FilterGroup.TabStop = False
        Me.FilterGroup.Text = StringTable2.awk(858596177)
        '
        'FormCountBox
        '
        Me.GetFormCountBox().AcceptsReturn = True
        Me.GetFormCountBox().BackColor = System.Drawing.SystemColors.Window
        Me.GetFormCountBox().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetFormCountBox().Cursor = System.Windows.Forms.Cursors.IBeam
        Me.GetFormCountBox().Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.GetFormCountBox().ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GetFormCountBox().Location = New System.Drawing.Point(28, 59)
        Me.GetFormCountBox().Margin = New System.Windows.Forms.Padding(4)
        Me.GetFormCountBox().MaxLength = 0
        Me.GetFormCountBox().Name = StringTable2.awk(858596140)
        Me.GetFormCountBox().ReadOnly = True
        Me.GetFormCountBox().RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetFormCountBox().Size = New System.Drawing.Size(75, 24)
        Me.GetFormCountBox().TabIndex = 43
        Me.GetFormCountBox().Text = StringTable2.awk(858770276)
        Me.GetFormCountBox().TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LemmaCountBox
        '
        Me.GetLemmaCountBox().AcceptsReturn = True
        Me.GetLemmaCountBox().BackColor = System.Drawing.SystemColors.Window
        Me.GetLemmaCountBox().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetLemmaCountBox().Cursor = System.Windows.Forms.Cursors.IBeam
        Me.GetLemmaCountBox().Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.GetLemmaCountBox().ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GetLemmaCountBox().Location = New System.Drawing.Point(28, 25)
        Me.GetLemmaCountBox().Margin = New System.Windows.Forms.Padding(4)
        Me.GetLemmaCountBox().MaxLength = 0
        Me.GetLemmaCountBox().Name = StringTable2.awk(858596159)
        Me.GetLemmaCountBox().ReadOnly = True
        Me.GetLemmaCountBox().RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetLemmaCountBox().Size = New System.Drawing.Size(75, 24)
        Me.GetLemmaCountBox().TabIndex = 42
        Me.GetLemmaCountBox().Text = StringTable2.awk(858770276)
        Me.GetLemmaCountBox().TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ModeRadioOne
        '
        Me.ModeRadioOne.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ModeRadioOne.Cursor = System.Windows.Forms.Cursors.Default
        Me.ModeRadioOne.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ModeRadioOne.Location = New System.Drawing.Point(192, 62)
        Me.ModeRadioOne.Margin = New System.Windows.Forms.Padding(4)
        Me.ModeRadioOne.Name = StringTable2.awk(858596110)
        Me.ModeRadioOne.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ModeRadioOne.Size = New System.Drawing.Size(23, 21)
        Me.ModeRadioOne.TabIndex = 25
        Me.ModeRadioOne.TabStop = True
        Me.ModeRadioOne.Text = StringTable2.awk(858770537)
        Me.ModeRadioOne.UseVisualStyleBackColor = False
        '
        'ModeRadioTwo
        '
        Me.ModeRadioTwo.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ModeRadioTwo.Checked = True
        Me.ModeRadioTwo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ModeRadioTwo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ModeRadioTwo.Location = New System.Drawing.Point(192, 28)
        Me.ModeRadioTwo.Margin = New System.Windows.Forms.Padding(4)
        Me.ModeRadioTwo.Name = StringTable2.awk(858596124)
        Me.ModeRadioTwo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ModeRadioTwo.Size = New System.Drawing.Size(23, 21)
        Me.ModeRadioTwo.TabIndex = 24
        Me.ModeRadioTwo.TabStop = True
        Me.ModeRadioTwo.Text = StringTable2.awk(858742074)
        Me.ModeRadioTwo.UseVisualStyleBackColor = False
        '
        'TitleLabel
        '
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TitleLabel.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.TitleLabel.ForeColor = System.Drawing.Color.White
        Me.TitleLabel.Location = New System.Drawing.Point(47, 63)
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TitleLabel.Name = StringTable2.awk(858396015)
        Me.TitleLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TitleLabel.Size = New System.Drawing.Size(140, 21)
        Me.TitleLabel.TabIndex = 23
        Me.TitleLabel.Text = StringTable2.awk(858596338)
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StatusLabel
        '
        Me.StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.StatusLabel.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.StatusLabel.ForeColor = System.Drawing.Color.White
        Me.StatusLabel.Location = New System.Drawing.Point(47, 30)
        Me.StatusLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.StatusLabel.Name = StringTable2.awk(858396422)
        Me.StatusLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StatusLabel.Size = New System.Drawing.Size(140, 21)
        Me.StatusLabel.TabIndex = 22
        Me.StatusLabel.Text = StringTable2.awk(858596350)
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'OptionsGroup
        '
        Me.OptionsGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.OptionsGroup.Controls.Add(Me.GetMinColLabel())
        Me.OptionsGroup.Controls.Add(Me.GetTopicUpDown())
        Me.OptionsGroup.Controls.Add(Me.ScopeRadioOne)
        Me.OptionsGroup.Controls.Add(Me.ScopeRadioTwo)
        Me.OptionsGroup.Controls.Add(Me.CountLabel)
        Me.OptionsGroup.Controls.Add(Me.DetailLabel)
        Me.OptionsGroup.Font = New System.Drawing.Font(StringTable2.awk(858400784), 6.25!, System.Drawing.FontStyle.Bold)
        Me.OptionsGroup.ForeColor = System.Drawing.Color.White
        Me.OptionsGroup.Location = New System.Drawing.Point(7, 95)
        Me.OptionsGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.OptionsGroup.Name = StringTable2.awk(858596298)
        Me.OptionsGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.OptionsGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionsGroup.Size = New System.Drawing.Size(223, 96)
        Me.OptionsGroup.TabIndex = 40
        Me.OptionsGroup.TabStop = False
        Me.OptionsGroup.Text = StringTable2.awk(858596309)
        '
        'MinColLabel
        '
        Me.GetMinColLabel().BackColor = System.Drawing.Color.Transparent
        Me.GetMinColLabel().Cursor = System.Windows.Forms.Cursors.Default
        Me.GetMinColLabel().Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.GetMinColLabel().ForeColor = System.Drawing.Color.White
        Me.GetMinColLabel().Location = New System.Drawing.Point(18, 69)
        Me.GetMinColLabel().Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GetMinColLabel().Name = StringTable2.awk(858596263)
        Me.GetMinColLabel().RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetMinColLabel().Size = New System.Drawing.Size(122, 21)
        Me.GetMinColLabel().TabIndex = 79
        Me.GetMinColLabel().Text = StringTable2.awk(858596273)
        Me.GetMinColLabel().TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TopicUpDown
        '
        Me.GetTopicUpDown().Font = New System.Drawing.Font(StringTable2.awk(858420150), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetTopicUpDown().Location = New System.Drawing.Point(145, 67)
        Me.GetTopicUpDown().Margin = New System.Windows.Forms.Padding(4)
        Me.GetTopicUpDown().Name = StringTable2.awk(858583250)
        Me.GetTopicUpDown().ReadOnly = True
        Me.GetTopicUpDown().Size = New System.Drawing.Size(62, 23)
        Me.GetTopicUpDown().TabIndex = 78
        Me.GetTopicUpDown().TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ScopeRadioOne
        '
        Me.ScopeRadioOne.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ScopeRadioOne.Cursor = System.Windows.Forms.Cursors.Default
        Me.ScopeRadioOne.Enabled = False
        Me.ScopeRadioOne.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ScopeRadioOne.Location = New System.Drawing.Point(192, 43)
        Me.ScopeRadioOne.Margin = New System.Windows.Forms.Padding(4)
        Me.ScopeRadioOne.Name = StringTable2.awk(858596224)
        Me.ScopeRadioOne.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ScopeRadioOne.Size = New System.Drawing.Size(23, 16)
        Me.ScopeRadioOne.TabIndex = 19
        Me.ScopeRadioOne.TabStop = True
        Me.ScopeRadioOne.Text = StringTable2.awk(858596247)
        Me.ScopeRadioOne.UseVisualStyleBackColor = False
        '
        'ScopeRadioTwo
        '
        Me.ScopeRadioTwo.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ScopeRadioTwo.Checked = True
        Me.ScopeRadioTwo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ScopeRadioTwo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ScopeRadioTwo.Location = New System.Drawing.Point(192, 22)
        Me.ScopeRadioTwo.Margin = New System.Windows.Forms.Padding(4)
        Me.ScopeRadioTwo.Name = StringTable2.awk(858595947)
        Me.ScopeRadioTwo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ScopeRadioTwo.Size = New System.Drawing.Size(23, 16)
        Me.ScopeRadioTwo.TabIndex = 18
        Me.ScopeRadioTwo.TabStop = True
        Me.ScopeRadioTwo.Text = StringTable2.awk(858595966)
        Me.ScopeRadioTwo.UseVisualStyleBackColor = False
        '
        'CountLabel
        '
        Me.CountLabel.BackColor = System.Drawing.Color.Transparent
        Me.CountLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CountLabel.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.CountLabel.ForeColor = System.Drawing.Color.White
        Me.CountLabel.Location = New System.Drawing.Point(5, 21)
        Me.CountLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.CountLabel.Name = StringTable2.awk(858394653)
        Me.CountLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CountLabel.Size = New System.Drawing.Size(183, 21)
        Me.CountLabel.TabIndex = 17
        Me.CountLabel.Text = StringTable2.awk(858595919)
        Me.CountLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DetailLabel
        '
        Me.DetailLabel.BackColor = System.Drawing.Color.Transparent
        Me.DetailLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.DetailLabel.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.DetailLabel.ForeColor = System.Drawing.Color.White
        Me.DetailLabel.Location = New System.Drawing.Point(15, 42)
        Me.DetailLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.DetailLabel.Name = StringTable2.awk(858395977)
        Me.DetailLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DetailLabel.Size = New System.Drawing.Size(172, 21)
        Me.DetailLabel.TabIndex = 16
        Me.DetailLabel.Text = StringTable2.awk(858595932)
        Me.DetailLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FormatRadioOne
        '
        Me.FormatRadioOne.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FormatRadioOne.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormatRadioOne.Enabled = False
        Me.FormatRadioOne.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FormatRadioOne.Location = New System.Drawing.Point(199, 55)
        Me.FormatRadioOne.Margin = New System.Windows.Forms.Padding(4)
        Me.FormatRadioOne.Name = StringTable2.awk(858595888)
        Me.FormatRadioOne.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FormatRadioOne.Size = New System.Drawing.Size(23, 21)
        Me.FormatRadioOne.TabIndex = 38
        Me.FormatRadioOne.TabStop = True
        Me.FormatRadioOne.Text = StringTable2.awk(858595844)
        Me.FormatRadioOne.UseVisualStyleBackColor = False
        '
        'FormatRadioTwo
        '
        Me.FormatRadioTwo.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FormatRadioTwo.Checked = True
        Me.FormatRadioTwo.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormatRadioTwo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FormatRadioTwo.Location = New System.Drawing.Point(199, 36)
        Me.FormatRadioTwo.Margin = New System.Windows.Forms.Padding(4)
        Me.FormatRadioTwo.Name = StringTable2.awk(858595867)
        Me.FormatRadioTwo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FormatRadioTwo.Size = New System.Drawing.Size(23, 21)
        Me.FormatRadioTwo.TabIndex = 37
        Me.FormatRadioTwo.TabStop = True
        Me.FormatRadioTwo.Text = StringTable2.awk(858307059)
        Me.FormatRadioTwo.UseVisualStyleBackColor = False
        '
        'SourceCombo
        '
        Me.SourceCombo.BackColor = System.Drawing.SystemColors.Window
        Me.SourceCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.SourceCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SourceCombo.Enabled = False
        Me.SourceCombo.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.SourceCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SourceCombo.Location = New System.Drawing.Point(7, 440)
        Me.SourceCombo.Margin = New System.Windows.Forms.Padding(4)
        Me.SourceCombo.Name = StringTable2.awk(858596079)
        Me.SourceCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SourceCombo.Size = New System.Drawing.Size(221, 25)
        Me.SourceCombo.TabIndex = 34
        '
        'TargetCombo
        '
        Me.TargetCombo.BackColor = System.Drawing.SystemColors.Window
        Me.TargetCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.TargetCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TargetCombo.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.TargetCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TargetCombo.Location = New System.Drawing.Point(7, 381)
        Me.TargetCombo.Margin = New System.Windows.Forms.Padding(4)
        Me.TargetCombo.Name = StringTable2.awk(858596093)
        Me.TargetCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TargetCombo.Size = New System.Drawing.Size(221, 25)
        Me.TargetCombo.TabIndex = 31
        '
        'LimitCombo
        '
        Me.LimitCombo.BackColor = System.Drawing.SystemColors.Window
        Me.LimitCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LimitCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LimitCombo.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.LimitCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LimitCombo.Location = New System.Drawing.Point(5, 325)
        Me.LimitCombo.Margin = New System.Windows.Forms.Padding(4)
        Me.LimitCombo.Name = StringTable2.awk(858531750)
        Me.LimitCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LimitCombo.Size = New System.Drawing.Size(221, 25)
        Me.LimitCombo.Sorted = True
        Me.LimitCombo.TabIndex = 30
        '
        'ActionGroup
        '
        Me.ActionGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ActionGroup.Controls.Add(Me.NoteLabel)
        Me.ActionGroup.Controls.Add(Me.HintLabel)
        Me.ActionGroup.Font = New System.Drawing.Font(StringTable2.awk(858400784), 6.25!, System.Drawing.FontStyle.Bold)
        Me.ActionGroup.ForeColor = System.Drawing.Color.White
        Me.ActionGroup.Location = New System.Drawing.Point(7, 16)
        Me.ActionGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.ActionGroup.Name = StringTable2.awk(858596044)
        Me.ActionGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.ActionGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ActionGroup.Size = New System.Drawing.Size(223, 70)
        Me.ActionGroup.TabIndex = 39
        Me.ActionGroup.TabStop = False
        Me.ActionGroup.Text = StringTable2.awk(858596061)
        '
        'NoteLabel
        '
        Me.NoteLabel.BackColor = System.Drawing.Color.Transparent
        Me.NoteLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.NoteLabel.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.NoteLabel.ForeColor = System.Drawing.Color.White
        Me.NoteLabel.Location = New System.Drawing.Point(15, 41)
        Me.NoteLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.NoteLabel.Name = StringTable2.awk(858596013)
        Me.NoteLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NoteLabel.Size = New System.Drawing.Size(172, 21)
        Me.NoteLabel.TabIndex = 14
        Me.NoteLabel.Text = StringTable2.awk(858742595)
        Me.NoteLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'HintLabel
        '
        Me.HintLabel.BackColor = System.Drawing.Color.Transparent
        Me.HintLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.HintLabel.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.HintLabel.ForeColor = System.Drawing.Color.White
        Me.HintLabel.Location = New System.Drawing.Point(15, 21)
        Me.HintLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.HintLabel.Name = StringTable2.awk(858395286)
        Me.HintLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HintLabel.Size = New System.Drawing.Size(172, 21)
        Me.HintLabel.TabIndex = 13
        Me.HintLabel.Text = StringTable2.awk(858741920)
        Me.HintLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CaptionLabel
        '
        Me.CaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CaptionLabel.Font = New System.Drawing.Font(StringTable2.awk(858400784), 6.25!, System.Drawing.FontStyle.Bold)
        Me.CaptionLabel.ForeColor = System.Drawing.Color.White
        Me.CaptionLabel.Location = New System.Drawing.Point(11, 420)
        Me.CaptionLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.CaptionLabel.Name = StringTable2.awk(858595975)
        Me.CaptionLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CaptionLabel.Size = New System.Drawing.Size(215, 16)
        Me.CaptionLabel.TabIndex = 35
        Me.CaptionLabel.Text = StringTable2.awk(858596198)
        Me.CaptionLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ErrorLabel
        '
        Me.ErrorLabel.BackColor = System.Drawing.Color.Transparent
        Me.ErrorLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ErrorLabel.Font = New System.Drawing.Font(StringTable2.awk(858400784), 6.25!, System.Drawing.FontStyle.Bold)
        Me.ErrorLabel.ForeColor = System.Drawing.Color.White
        Me.ErrorLabel.Location = New System.Drawing.Point(11, 361)
        Me.ErrorLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ErrorLabel.Name = StringTable2.awk(858595991)
        Me.ErrorLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ErrorLabel.Size = New System.Drawing.Size(215, 16)
        Me.ErrorLabel.TabIndex = 33
        Me.ErrorLabel.Text = StringTable2.awk(858596198)
        Me.ErrorLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'WarningLabel
        '
        Me.WarningLabel.BackColor = System.Drawing.Color.Transparent
        Me.WarningLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.WarningLabel.Font = New System.Drawing.Font(StringTable2.awk(858400784), 6.25!, System.Drawing.FontStyle.Bold)
        Me.WarningLabel.ForeColor = System.Drawing.Color.White
        Me.WarningLabel.Location = New System.Drawing.Point(13, 306)
        Me.WarningLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.WarningLabel.Name = StringTable2.awk(858741863)
        Me.WarningLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.WarningLabel.Size = New System.Drawing.Size(215, 16)
        Me.WarningLabel.TabIndex = 32
        Me.WarningLabel.Text = StringTable2.awk(858308413)
        Me.WarningLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SidePanel
        '
        Me.SidePanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SidePanel.Controls.Add(Me.ActionButton)
        Me.SidePanel.Controls.Add(Me.SaveButton)
        Me.SidePanel.Controls.Add(Me.CancelButton)
        Me.SidePanel.Location = New System.Drawing.Point(1, 726)
        Me.SidePanel.Margin = New System.Windows.Forms.Padding(4)
        Me.SidePanel.Name = StringTable2.awk(858404971)
        Me.SidePanel.Size = New System.Drawing.Size(236, 53)
        Me.SidePanel.TabIndex = 95
        '
        'ApplyButton
        '
        Me.ApplyButton.BackColor = System.Drawing.SystemColors.Control
        Me.ApplyButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ApplyButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 6.25!, System.Drawing.FontStyle.Bold)
        Me.ApplyButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ApplyButton.Location = New System.Drawing.Point(4, 694)
        Me.ApplyButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ApplyButton.Name = StringTable2.awk(858422419)
        Me.ApplyButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ApplyButton.Size = New System.Drawing.Size(232, 25)
        Me.ApplyButton.TabIndex = 99
        Me.ApplyButton.Text = StringTable2.awk(858423142)
        Me.ApplyButton.UseVisualStyleBackColor = False
        '
        'MainToolStrip
        '
        Me.MainToolStrip.BackColor = System.Drawing.Color.White
        Me.MainToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GetToolStripButton1(), Me.GetToolStripButton2(), Me.GetToolStripSplitButton(), Me.GetToolStripTextBox()})
        Me.MainToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.MainToolStrip.Name = StringTable2.awk(858405108)
        Me.MainToolStrip.Size = New System.Drawing.Size(1459, 63)
        Me.MainToolStrip.TabIndex = 122
        Me.MainToolStrip.Text = StringTable2.awk(858405108)
        '
        'ToolStripButton1
        '
        Me.GetToolStripButton1().AutoSize = False
        Me.GetToolStripButton1().DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.GetToolStripButton1().Image = CType(resources.GetObject(StringTable2.awk(858405061)), System.Drawing.Image)
        Me.GetToolStripButton1().ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GetToolStripButton1().ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GetToolStripButton1().Name = StringTable2.awk(858405030)
        Me.GetToolStripButton1().Size = New System.Drawing.Size(60, 60)
        Me.GetToolStripButton1().Text = StringTable2.awk(858405049)
        '
        'ToolStripButton2
        '
        Me.GetToolStripButton2().DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.GetToolStripButton2().Image = ImageResources.ezm()
        Me.GetToolStripButton2().ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GetToolStripButton2().Name = StringTable2.awk(858405734)
        Me.GetToolStripButton2().Size = New System.Drawing.Size(23, 60)
        Me.GetToolStripButton2().Text = StringTable2.awk(858405753)
        '
        'ToolStripSplitButton
        '
        Me.GetToolStripSplitButton().DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GetReduceMenuItem(), Me.GetEnlargeMenuItem()})
        Me.GetToolStripSplitButton().Name = StringTable2.awk(858405715)
        Me.GetToolStripSplitButton().Size = New System.Drawing.Size(16, 60)
        Me.GetToolStripSplitButton().Visible = False
        '
        'ReduceMenuItem
        '
        Me.GetReduceMenuItem().Name = StringTable2.awk(858405673)
        Me.GetReduceMenuItem().Size = New System.Drawing.Size(128, 24)
        Me.GetReduceMenuItem().Text = StringTable2.awk(858405643)
        '
        'EnlargeMenuItem
        '
        Me.GetEnlargeMenuItem().Name = StringTable2.awk(858405652)
        Me.GetEnlargeMenuItem().Size = New System.Drawing.Size(128, 24)
        Me.GetEnlargeMenuItem().Text = StringTable2.awk(858405879)
        '
        'ToolStripTextBox
        '
        Me.GetToolStripTextBox().BackColor = System.Drawing.Color.White
        Me.GetToolStripTextBox().BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GetToolStripTextBox().Font = New System.Drawing.Font(StringTable2.awk(858400784), 7.2!, System.Drawing.FontStyle.Bold)
        Me.GetToolStripTextBox().Name = StringTable2.awk(858405825)
        Me.GetToolStripTextBox().ReadOnly = True
        Me.GetToolStripTextBox().Size = New System.Drawing.Size(1200, 63)
        Me.GetToolStripTextBox().Text = StringTable2.awk(858405849)
        '
        'MainForm6
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1459, 762)
        Me.Controls.Add(Me.MainToolStrip)
        Me.Controls.Add(Me.ApplyButton)
        Me.Controls.Add(Me.SearchTextBox)
        Me.Controls.Add(Me.FooterPanel)
        Me.Controls.Add(Me.SidePanel)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Icon = CType(resources.GetObject(StringTable2.awk(858396091)), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = StringTable2.awk(858596705)
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.RowMenu.ResumeLayout(False)
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CellMenu.ResumeLayout(False)
        Me.HeaderPanel.ResumeLayout(False)
        Me.FooterPanel.ResumeLayout(False)
        Me.FilterGroup.ResumeLayout(False)
        Me.FilterGroup.PerformLayout()
        Me.OptionsGroup.ResumeLayout(False)
        CType(Me.GetTopicUpDown(), System.ComponentModel.ISupportInitialize).EndInit()
        Me.ActionGroup.ResumeLayout(False)
        Me.SidePanel.ResumeLayout(False)
        Me.MainToolStrip.ResumeLayout(False)
        Me.MainToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
