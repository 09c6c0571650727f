Partial Class MainForm10
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm10))
        DataGridViewCellStyle3 = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle4 = New System.Windows.Forms.DataGridViewCellStyle()
        Me.MainLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.EntryGrid = New System.Windows.Forms.DataGridView()
        Me.ToolsContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ExportMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubmitButton = New System.Windows.Forms.Button()
        Me.AddGroupButton = New System.Windows.Forms.Button()
        Me.SortCombo = New System.Windows.Forms.ComboBox()
        Me.SortGroup = New System.Windows.Forms.GroupBox()
        Me.FilterGroup = New System.Windows.Forms.GroupBox()
        Me.CategoryCombo = New System.Windows.Forms.ComboBox()
        Me.RowContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.FileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TitleTextBox = New System.Windows.Forms.TextBox()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.MoveUpButton = New System.Windows.Forms.Button()
        Me.GetClickPicture = New System.Windows.Forms.PictureBox()
        Me.GetBottomPanel = New System.Windows.Forms.Panel()
        Me.GalleryPanel = New Nevron.UI.WinForm.Controls.NGalleryPanel()
        Me.GetGalleryItemOne = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetIconList = New System.Windows.Forms.ImageList(Me._components)
        Me.GetGalleryItemTwo = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemThree = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemFour = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemFive = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemSix = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemSeven = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemEight = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemNine = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemTen = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemEleven = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemTwelve = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemThirteen = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemFourteen = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemFifteen = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemSixteen = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemSeventeen = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemEighteen = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemNineteen = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemTwenty = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemTwentyOne = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemTwentyTwo = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemTwentyThree = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemTwentyFour = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemTwentyFive = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemTwentySix = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemTwentySeven = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemTwentyEight = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemTwentyNine = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemThirty = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemThirtyOne = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemThirtyTwo = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemThirtyThree = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemThirtyFour = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemThirtyFive = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemThirtySix = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemThirtySeven = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemThirtyEight = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemThirtyNine = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemForty = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemFortyOne = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemFortyTwo = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemFortyThree = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemFortyFour = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemFortyFive = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemFortySix = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemFortySeven = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemFortyEight = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GetGalleryItemFortyNine = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.MoveDownButton = New System.Windows.Forms.Button()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.FooterGroup = New System.Windows.Forms.GroupBox()
        Me.LanguageComboBox = New System.Windows.Forms.ComboBox()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.ClearButton = New System.Windows.Forms.Button()
        Me.ExportDialog = New System.Windows.Forms.SaveFileDialog()
        Me.LogoPicture = New System.Windows.Forms.PictureBox()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.NewButton = New System.Windows.Forms.Button()
        Me.DeleteButton2 = New System.Windows.Forms.Button()
        Me.SearchPanel = New System.Windows.Forms.Panel()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.SearchGroup = New System.Windows.Forms.GroupBox()
        Me.RegionCombo = New System.Windows.Forms.ComboBox()
        Me.StatusCombo = New System.Windows.Forms.ComboBox()
        Me.TypeCombo = New System.Windows.Forms.ComboBox()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.DateLabel = New System.Windows.Forms.Label()
        Me.CountLabel = New System.Windows.Forms.Label()
        Me.OptionsGroup2 = New System.Windows.Forms.GroupBox()
        Me.OwnerCombo = New System.Windows.Forms.ComboBox()
        Me.ApplyButton2 = New System.Windows.Forms.Button()
        Me.ActionsGroup = New System.Windows.Forms.GroupBox()
        Me.SourceCombo = New System.Windows.Forms.ComboBox()
        Me.ToolbarPanel = New System.Windows.Forms.Panel()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.RefreshButton2 = New System.Windows.Forms.Button()
        Me.DragHandleButton = New System.Windows.Forms.Button()
        Me.SidePanel = New System.Windows.Forms.Panel()
        Me.SpacerPanel = New System.Windows.Forms.Panel()
        Me.GetPrimaryChart = New Gigasoft.ProEssentials.Pesgo()
        Me.GetSecondaryChart = New Gigasoft.ProEssentials.Pego()
        Me.PrimaryChart = Me.GetPrimaryChart : Me.SecondaryChart = Me.GetSecondaryChart
        Me.PreviewBrowser = New System.Windows.Forms.WebBrowser()
        Me.RecordsGrid = New System.Windows.Forms.DataGridView()
        Me.RowContextMenu2 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ContextHelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.SubmitButton2 = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.ResetContentButton = New System.Windows.Forms.Button()
        Me.RemoveButton = New System.Windows.Forms.Button()
        Me.DetailsGroup = New System.Windows.Forms.GroupBox()
        Me.SortComboBox = New System.Windows.Forms.ComboBox()
        Me.EditButton = New System.Windows.Forms.Button()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.OptionsGroup = New System.Windows.Forms.GroupBox()
        Me.FilterComboBox = New System.Windows.Forms.ComboBox()
        Me.RefreshButton = New System.Windows.Forms.Button()
        Me.ExportButton = New System.Windows.Forms.Button()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.MainToolStrip = New System.Windows.Forms.ToolStrip()
        Me.ToolStripOpenButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSaveButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSplitMenuButton = New System.Windows.Forms.ToolStripSplitButton()
        Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.StatusPanel = New System.Windows.Forms.Panel()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.NotesGroup = New System.Windows.Forms.GroupBox()
        Me.UnitComboBox = New System.Windows.Forms.ComboBox()
        Me.BackButton = New System.Windows.Forms.Button()
        Me.NextButton = New System.Windows.Forms.Button()
        Me.ToolbarGroup = New System.Windows.Forms.GroupBox()
        Me.TypeComboBox = New System.Windows.Forms.ComboBox()
        Me.HintButton = New System.Windows.Forms.Button()
        Me.LegendGroup = New System.Windows.Forms.GroupBox()
        Me.ThemeComboBox = New System.Windows.Forms.ComboBox()
        Me.GetMainPanel = New System.Windows.Forms.Panel()
        Me.GetOptionsGroup = New System.Windows.Forms.GroupBox()
        Me.GetTitleLabel = New System.Windows.Forms.Label()
        Me.GetSubtitleLabel = New System.Windows.Forms.Label()
        Me.GetThumbnailPicture = New System.Windows.Forms.PictureBox()
        Me.GetFifthRadio = New System.Windows.Forms.RadioButton()
        Me.GetFirstRadio = New System.Windows.Forms.RadioButton()
        Me.GetSecondRadio = New System.Windows.Forms.RadioButton()
        Me.GetThirdRadio = New System.Windows.Forms.RadioButton()
        Me.GetFourthRadio = New System.Windows.Forms.RadioButton()
        Me.GetLogoPicture = New System.Windows.Forms.PictureBox()
        Me.GetRefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.GetFooterLabel = New System.Windows.Forms.Label()
        Me.StopButton = Me.AddGroupButton
        Me.ProceedButton = New System.Windows.Forms.Button()
        Me.TableReportButton = New System.Windows.Forms.Button()
        Me.ExpandToggleButton = Me.GetClickPicture
        Me.FrequencyGroup = Me.SortGroup
        Me.FilterOptionsGroup = New System.Windows.Forms.GroupBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.ContextsLabel = New System.Windows.Forms.Label()
        Me.SearchCaptionLabel = New System.Windows.Forms.Label()
        Me.lblSelectFirstVar_Dim = New System.Windows.Forms.Label()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.ResultsLabel = Me.TitleTextBox
        Me.BigFontTextBox = New System.Windows.Forms.TextBox()
        Me.MultiChartPanel = New System.Windows.Forms.Panel()
        Me.CloudLabelCheck = New System.Windows.Forms.CheckBox()
        Me.MainLayout.SuspendLayout()
        CType(Me.EntryGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolsContextMenu.SuspendLayout()
        Me.SortGroup.SuspendLayout()
        Me.FilterGroup.SuspendLayout()
        Me.RowContextMenu.SuspendLayout()
        CType(Me.GetClickPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GetBottomPanel.SuspendLayout()
        CType(Me.GalleryPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderPanel.SuspendLayout()
        Me.FooterGroup.SuspendLayout()
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SearchPanel.SuspendLayout()
        Me.SearchGroup.SuspendLayout()
        Me.OptionsGroup2.SuspendLayout()
        Me.ActionsGroup.SuspendLayout()
        Me.ToolbarPanel.SuspendLayout()
        Me.SidePanel.SuspendLayout()
        Me.SpacerPanel.SuspendLayout()
        CType(Me.RecordsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RowContextMenu2.SuspendLayout()
        Me.MainPanel.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.DetailsGroup.SuspendLayout()
        Me.OptionsGroup.SuspendLayout()
        Me.MainToolStrip.SuspendLayout()
        Me.StatusPanel.SuspendLayout()
        Me.NotesGroup.SuspendLayout()
        Me.ToolbarGroup.SuspendLayout()
        Me.LegendGroup.SuspendLayout()
        Me.GetMainPanel.SuspendLayout()
        Me.GetOptionsGroup.SuspendLayout()
        CType(Me.GetThumbnailPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GetLogoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainLayout
        '
        Me.MainLayout.ColumnCount = 1
        Me.MainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.MainLayout.Controls.Add(Me.EntryGrid, 0, 0)
        Me.MainLayout.Location = New System.Drawing.Point(16, 55)
        Me.MainLayout.Margin = New System.Windows.Forms.Padding(4)
        Me.MainLayout.Name = StringTable2.GetString(858422542)
        Me.MainLayout.RowCount = 1
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.MainLayout.Size = New System.Drawing.Size(307, 401)
        Me.MainLayout.TabIndex = 4
        '
        'EntryGrid
        '
        Me.EntryGrid.AllowUserToAddRows = False
        Me.EntryGrid.AllowUserToDeleteRows = False
        Me.EntryGrid.AllowUserToResizeRows = False
        Me.EntryGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.EntryGrid.BackgroundColor = System.Drawing.Color.White
        Me.EntryGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle5.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.EntryGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.EntryGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.EntryGrid.ContextMenuStrip = Me.ToolsContextMenu
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.EntryGrid.DefaultCellStyle = DataGridViewCellStyle6
        Me.EntryGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EntryGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.EntryGrid.EnableHeadersVisualStyles = False
        Me.EntryGrid.Location = New System.Drawing.Point(4, 4)
        Me.EntryGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.EntryGrid.MultiSelect = False
        Me.EntryGrid.Name = StringTable2.GetString(858394633)
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle7.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.EntryGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.EntryGrid.RowHeadersWidth = 25
        Me.EntryGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.EntryGrid.Size = New System.Drawing.Size(299, 393)
        Me.EntryGrid.TabIndex = 0
        '
        'ToolsContextMenu
        '
        Me.ToolsContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportMenuItem, Me.PrintMenuItem, Me.HelpMenuItem, Me.ViewMenuItem})
        Me.ToolsContextMenu.Name = StringTable2.GetString(858422553)
        Me.ToolsContextMenu.Size = New System.Drawing.Size(317, 100)
        '
        'ExportMenuItem
        '
        Me.ExportMenuItem.Name = StringTable2.GetString(858422769)
        Me.ExportMenuItem.Size = New System.Drawing.Size(316, 24)
        Me.ExportMenuItem.Text = StringTable2.GetString(858422741)
        '
        'PrintMenuItem
        '
        Me.PrintMenuItem.Name = StringTable2.GetString(858422703)
        Me.PrintMenuItem.Size = New System.Drawing.Size(316, 24)
        Me.PrintMenuItem.Text = StringTable2.GetString(858422371)
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.Name = StringTable2.GetString(858422347)
        Me.HelpMenuItem.Size = New System.Drawing.Size(316, 24)
        Me.HelpMenuItem.Text = StringTable2.GetString(858422325)
        '
        'ViewMenuItem
        '
        Me.ViewMenuItem.Name = StringTable2.GetString(858422297)
        Me.ViewMenuItem.Size = New System.Drawing.Size(316, 24)
        Me.ViewMenuItem.Text = StringTable2.GetString(858422474)
        '
        'SubmitButton
        '
        Me.SubmitButton.BackColor = System.Drawing.SystemColors.Control
        Me.SubmitButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.SubmitButton.Enabled = False
        Me.SubmitButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SubmitButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SubmitButton.Location = New System.Drawing.Point(4, 142)
        Me.SubmitButton.Margin = New System.Windows.Forms.Padding(4)
        Me.SubmitButton.Name = StringTable2.GetString(858422441)
        Me.SubmitButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SubmitButton.Size = New System.Drawing.Size(300, 26)
        Me.SubmitButton.TabIndex = 28
        Me.SubmitButton.Text = StringTable2.GetString(858422460)
        Me.SubmitButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.SubmitButton.UseVisualStyleBackColor = False
        '
        'AddGroupButton
        '
        Me.AddGroupButton.BackColor = System.Drawing.SystemColors.Control
        Me.AddGroupButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.AddGroupButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AddGroupButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AddGroupButton.Location = New System.Drawing.Point(4, 108)
        Me.AddGroupButton.Margin = New System.Windows.Forms.Padding(4)
        Me.AddGroupButton.Name = StringTable2.GetString(858422419)
        Me.AddGroupButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AddGroupButton.Size = New System.Drawing.Size(300, 26)
        Me.AddGroupButton.TabIndex = 27
        Me.AddGroupButton.Text = StringTable2.GetString(858423142)
        Me.AddGroupButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.AddGroupButton.UseVisualStyleBackColor = False
        '
        'SortCombo
        '
        Me.SortCombo.BackColor = System.Drawing.SystemColors.Window
        Me.SortCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.SortCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SortCombo.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SortCombo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SortCombo.Location = New System.Drawing.Point(12, 17)
        Me.SortCombo.Margin = New System.Windows.Forms.Padding(4)
        Me.SortCombo.Name = StringTable2.GetString(858423152)
        Me.SortCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SortCombo.Size = New System.Drawing.Size(276, 25)
        Me.SortCombo.TabIndex = 12
        '
        'SortGroup
        '
        Me.SortGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SortGroup.Controls.Add(Me.SortCombo)
        Me.SortGroup.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SortGroup.ForeColor = System.Drawing.Color.White
        Me.SortGroup.Location = New System.Drawing.Point(4, 0)
        Me.SortGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.SortGroup.Name = StringTable2.GetString(858423104)
        Me.SortGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.SortGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SortGroup.Size = New System.Drawing.Size(300, 50)
        Me.SortGroup.TabIndex = 25
        Me.SortGroup.TabStop = False
        Me.SortGroup.Text = StringTable2.GetString(858423121)
        '
        'FilterGroup
        '
        Me.FilterGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FilterGroup.Controls.Add(Me.CategoryCombo)
        Me.FilterGroup.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterGroup.ForeColor = System.Drawing.Color.White
        Me.FilterGroup.Location = New System.Drawing.Point(4, 57)
        Me.FilterGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.FilterGroup.Name = StringTable2.GetString(858400725)
        Me.FilterGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.FilterGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FilterGroup.Size = New System.Drawing.Size(300, 50)
        Me.FilterGroup.TabIndex = 24
        Me.FilterGroup.TabStop = False
        Me.FilterGroup.Text = StringTable2.GetString(858423074)
        '
        'CategoryCombo
        '
        Me.CategoryCombo.BackColor = System.Drawing.SystemColors.Window
        Me.CategoryCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.CategoryCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CategoryCombo.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CategoryCombo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CategoryCombo.Location = New System.Drawing.Point(12, 17)
        Me.CategoryCombo.Margin = New System.Windows.Forms.Padding(4)
        Me.CategoryCombo.Name = StringTable2.GetString(858423085)
        Me.CategoryCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CategoryCombo.Size = New System.Drawing.Size(276, 25)
        Me.CategoryCombo.TabIndex = 10
        '
        'RowContextMenu
        '
        Me.RowContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuItem, Me.EditMenuItem, Me.CopyMenuItem, Me.AboutMenuItem})
        Me.RowContextMenu.Name = StringTable2.GetString(858399997)
        Me.RowContextMenu.Size = New System.Drawing.Size(317, 100)
        '
        'FileMenuItem
        '
        Me.FileMenuItem.Name = StringTable2.GetString(858423042)
        Me.FileMenuItem.Size = New System.Drawing.Size(316, 24)
        Me.FileMenuItem.Text = StringTable2.GetString(858423067)
        '
        'EditMenuItem
        '
        Me.EditMenuItem.Name = StringTable2.GetString(858423232)
        Me.EditMenuItem.Size = New System.Drawing.Size(316, 24)
        Me.EditMenuItem.Text = StringTable2.GetString(858423257)
        '
        'CopyMenuItem
        '
        Me.CopyMenuItem.Name = StringTable2.GetString(858423169)
        Me.CopyMenuItem.Size = New System.Drawing.Size(316, 24)
        Me.CopyMenuItem.Text = StringTable2.GetString(858422902)
        '
        'AboutMenuItem
        '
        Me.AboutMenuItem.Name = StringTable2.GetString(858422874)
        Me.AboutMenuItem.Size = New System.Drawing.Size(316, 24)
        Me.AboutMenuItem.Text = StringTable2.GetString(858422797)
        '
        'TitleTextBox
        '
        Me.TitleTextBox.AcceptsReturn = True
        Me.TitleTextBox.BackColor = System.Drawing.Color.White
        Me.TitleTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TitleTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TitleTextBox.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TitleTextBox.Location = New System.Drawing.Point(16, 740)
        Me.TitleTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.TitleTextBox.MaxLength = 0
        Me.TitleTextBox.Name = StringTable2.GetString(858402414)
        Me.TitleTextBox.ReadOnly = True
        Me.TitleTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TitleTextBox.Size = New System.Drawing.Size(1053, 14)
        Me.TitleTextBox.TabIndex = 23
        Me.TitleTextBox.Text = StringTable2.GetString(858402430)
        '
        'ResetButton
        '
        Me.ResetButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ResetButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ResetButton.Enabled = False
        Me.ResetButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResetButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ResetButton.Image = CType(resources.GetObject(StringTable2.GetString(858423033)), System.Drawing.Image)
        Me.ResetButton.Location = New System.Drawing.Point(67, 4)
        Me.ResetButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ResetButton.Name = StringTable2.GetString(858422999)
        Me.ResetButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ResetButton.Size = New System.Drawing.Size(49, 46)
        Me.ResetButton.TabIndex = 75
        Me.ResetButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.ResetButton, StringTable2.GetString(858402483))
        Me.ResetButton.UseVisualStyleBackColor = False
        '
        'SaveButton
        '
        Me.SaveButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SaveButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.SaveButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SaveButton.Image = CType(resources.GetObject(StringTable2.GetString(858422955)), System.Drawing.Image)
        Me.SaveButton.Location = New System.Drawing.Point(5, 4)
        Me.SaveButton.Margin = New System.Windows.Forms.Padding(4)
        Me.SaveButton.Name = StringTable2.GetString(858422915)
        Me.SaveButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SaveButton.Size = New System.Drawing.Size(49, 46)
        Me.SaveButton.TabIndex = 76
        Me.SaveButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.SaveButton, StringTable2.GetString(858422929))
        Me.SaveButton.UseVisualStyleBackColor = False
        '
        'MoveUpButton
        '
        Me.MoveUpButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.MoveUpButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.MoveUpButton.Enabled = False
        Me.MoveUpButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MoveUpButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MoveUpButton.Image = CType(resources.GetObject(StringTable2.GetString(858402503)), System.Drawing.Image)
        Me.MoveUpButton.Location = New System.Drawing.Point(92, 4)
        Me.MoveUpButton.Margin = New System.Windows.Forms.Padding(4)
        Me.MoveUpButton.Name = StringTable2.GetString(858402524)
        Me.MoveUpButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MoveUpButton.Size = New System.Drawing.Size(49, 46)
        Me.MoveUpButton.TabIndex = 76
        Me.MoveUpButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.MoveUpButton, StringTable2.GetString(858402483))
        Me.MoveUpButton.UseVisualStyleBackColor = False
        '
        'GetClickPicture
        '
        Me.GetClickPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GetClickPicture.Image = CType(resources.GetObject(StringTable2.GetString(858399802)), System.Drawing.Image)
        Me.GetClickPicture.Location = New System.Drawing.Point(2055, 502)
        Me.GetClickPicture.Margin = New System.Windows.Forms.Padding(4)
        Me.GetClickPicture.Name = StringTable2.GetString(858399762)
        Me.GetClickPicture.Size = New System.Drawing.Size(21, 20)
        Me.GetClickPicture.TabIndex = 129
        Me.GetClickPicture.TabStop = False
        Me.HelpToolTip.SetToolTip(Me.GetClickPicture, StringTable2.GetString(858399968))
        '
        'GetBottomPanel
        '
        Me.GetBottomPanel.Controls.Add(Me.GalleryPanel)
        Me.GetBottomPanel.Location = New System.Drawing.Point(1820, 90)
        Me.GetBottomPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GetBottomPanel.Name = StringTable2.GetString(858399200)
        Me.GetBottomPanel.Size = New System.Drawing.Size(163, 711)
        Me.GetBottomPanel.TabIndex = 131
        Me.HelpToolTip.SetToolTip(Me.GetBottomPanel, StringTable2.GetString(858399223))
        '
        'GalleryPanel
        '
        Me.GalleryPanel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GalleryPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GalleryPanel.ItemLayout = Nevron.UI.WinForm.Controls.GalleryPanelLayout.[Default]
        Me.GalleryPanel.Items.AddRange(New Nevron.UI.WinForm.Controls.NGalleryItem() {Me.GetGalleryItemOne, Me.GetGalleryItemTwo, Me.GetGalleryItemThree, Me.GetGalleryItemFour, Me.GetGalleryItemFive, Me.GetGalleryItemSix, Me.GetGalleryItemSeven, Me.GetGalleryItemEight, Me.GetGalleryItemNine, Me.GetGalleryItemTen, Me.GetGalleryItemEleven, Me.GetGalleryItemTwelve, Me.GetGalleryItemThirteen, Me.GetGalleryItemFourteen, Me.GetGalleryItemFifteen, Me.GetGalleryItemSixteen, Me.GetGalleryItemSeventeen, Me.GetGalleryItemEighteen, Me.GetGalleryItemNineteen, Me.GetGalleryItemTwenty, Me.GetGalleryItemTwentyOne, Me.GetGalleryItemTwentyTwo, Me.GetGalleryItemTwentyThree, Me.GetGalleryItemTwentyFour, Me.GetGalleryItemTwentyFive, Me.GetGalleryItemTwentySix, Me.GetGalleryItemTwentySeven, Me.GetGalleryItemTwentyEight, Me.GetGalleryItemTwentyNine, Me.GetGalleryItemThirty, Me.GetGalleryItemThirtyOne, Me.GetGalleryItemThirtyTwo, Me.GetGalleryItemThirtyThree, Me.GetGalleryItemThirtyFour, Me.GetGalleryItemThirtyFive, Me.GetGalleryItemThirtySix, Me.GetGalleryItemThirtySeven, Me.GetGalleryItemThirtyEight, Me.GetGalleryItemThirtyNine, Me.GetGalleryItemForty, Me.GetGalleryItemFortyOne, Me.GetGalleryItemFortyTwo, Me.GetGalleryItemFortyThree, Me.GetGalleryItemFortyFour, Me.GetGalleryItemFortyFive, Me.GetGalleryItemFortySix, Me.GetGalleryItemFortySeven, Me.GetGalleryItemFortyEight, Me.GetGalleryItemFortyNine})
        Me.GalleryPanel.ItemSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryPanel.Location = New System.Drawing.Point(0, 0)
        Me.GalleryPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GalleryPanel.Name = StringTable2.GetString(858399192)
        Me.GalleryPanel.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.[Default]
        Me.GalleryPanel.Size = New System.Drawing.Size(163, 711)
        Me.GalleryPanel.TabIndex = 2
        Me.GalleryPanel.Text = StringTable2.GetString(858399192)
        Me.GalleryPanel.TooltipInfo.InitialDelay = 10
        Me.GalleryPanel.VScrollVisibility = Nevron.UI.ScrollVisibility.VisibleAuto
        '
        'GetGalleryItemOne
        '
        Me.GetGalleryItemOne.Label.ImageIndex = 0
        Me.GetGalleryItemOne.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemOne.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemOne.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemOne.Label.Padding = New Nevron.UI.NPadding(4)
        Me.GetGalleryItemOne.Label.TooltipText = String.Empty
        '
        'GetIconList
        '
        Me.GetIconList.ImageStream = CType(resources.GetObject(StringTable2.GetString(858399149)), System.Windows.Forms.ImageListStreamer)
        Me.GetIconList.TransparentColor = System.Drawing.Color.Transparent
        Me.GetIconList.Images.SetKeyName(0, StringTable2.GetString(858399120))
        Me.GetIconList.Images.SetKeyName(1, StringTable2.GetString(858398823))
        Me.GetIconList.Images.SetKeyName(2, StringTable2.GetString(858398842))
        Me.GetIconList.Images.SetKeyName(3, StringTable2.GetString(858398793))
        Me.GetIconList.Images.SetKeyName(4, StringTable2.GetString(858398812))
        Me.GetIconList.Images.SetKeyName(5, StringTable2.GetString(858398783))
        Me.GetIconList.Images.SetKeyName(6, StringTable2.GetString(858398736))
        Me.GetIconList.Images.SetKeyName(7, StringTable2.GetString(858398958))
        Me.GetIconList.Images.SetKeyName(8, StringTable2.GetString(858398922))
        Me.GetIconList.Images.SetKeyName(9, StringTable2.GetString(858398940))
        Me.GetIconList.Images.SetKeyName(10, StringTable2.GetString(858398897))
        Me.GetIconList.Images.SetKeyName(11, StringTable2.GetString(858398864))
        Me.GetIconList.Images.SetKeyName(12, StringTable2.GetString(858399602))
        Me.GetIconList.Images.SetKeyName(13, StringTable2.GetString(858399556))
        Me.GetIconList.Images.SetKeyName(14, StringTable2.GetString(858399581))
        Me.GetIconList.Images.SetKeyName(15, StringTable2.GetString(858399541))
        Me.GetIconList.Images.SetKeyName(16, StringTable2.GetString(858399506))
        Me.GetIconList.Images.SetKeyName(17, StringTable2.GetString(858399721))
        Me.GetIconList.Images.SetKeyName(18, StringTable2.GetString(858399688))
        Me.GetIconList.Images.SetKeyName(19, StringTable2.GetString(858399652))
        Me.GetIconList.Images.SetKeyName(20, StringTable2.GetString(858399678))
        Me.GetIconList.Images.SetKeyName(21, StringTable2.GetString(858399630))
        Me.GetIconList.Images.SetKeyName(22, StringTable2.GetString(858399328))
        Me.GetIconList.Images.SetKeyName(23, StringTable2.GetString(858399355))
        Me.GetIconList.Images.SetKeyName(24, StringTable2.GetString(858399320))
        Me.GetIconList.Images.SetKeyName(25, StringTable2.GetString(858399294))
        Me.GetIconList.Images.SetKeyName(26, StringTable2.GetString(858399249))
        Me.GetIconList.Images.SetKeyName(27, StringTable2.GetString(858399461))
        Me.GetIconList.Images.SetKeyName(28, StringTable2.GetString(858399428))
        Me.GetIconList.Images.SetKeyName(29, StringTable2.GetString(858399454))
        Me.GetIconList.Images.SetKeyName(30, StringTable2.GetString(858399414))
        Me.GetIconList.Images.SetKeyName(31, StringTable2.GetString(858399379))
        Me.GetIconList.Images.SetKeyName(32, StringTable2.GetString(858400115))
        Me.GetIconList.Images.SetKeyName(33, StringTable2.GetString(858400068))
        Me.GetIconList.Images.SetKeyName(34, StringTable2.GetString(858400093))
        Me.GetIconList.Images.SetKeyName(35, StringTable2.GetString(858400056))
        Me.GetIconList.Images.SetKeyName(36, StringTable2.GetString(858400023))
        Me.GetIconList.Images.SetKeyName(37, StringTable2.GetString(858400235))
        Me.GetIconList.Images.SetKeyName(38, StringTable2.GetString(858400197))
        Me.GetIconList.Images.SetKeyName(39, StringTable2.GetString(858400163))
        Me.GetIconList.Images.SetKeyName(40, StringTable2.GetString(858400180))
        Me.GetIconList.Images.SetKeyName(41, StringTable2.GetString(858400136))
        Me.GetIconList.Images.SetKeyName(42, StringTable2.GetString(858399849))
        Me.GetIconList.Images.SetKeyName(43, StringTable2.GetString(858399813))
        Me.GetIconList.Images.SetKeyName(44, StringTable2.GetString(858399832))
        Me.GetIconList.Images.SetKeyName(45, StringTable2.GetString(858419582))
        Me.GetIconList.Images.SetKeyName(46, StringTable2.GetString(858419542))
        Me.GetIconList.Images.SetKeyName(47, StringTable2.GetString(858419492))
        Me.GetIconList.Images.SetKeyName(48, StringTable2.GetString(858419511))
        '
        'GetGalleryItemTwo
        '
        Me.GetGalleryItemTwo.Label.ImageIndex = 1
        Me.GetGalleryItemTwo.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemTwo.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemTwo.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemTwo.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemThree
        '
        Me.GetGalleryItemThree.Label.ImageIndex = 2
        Me.GetGalleryItemThree.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemThree.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemThree.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemThree.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemFour
        '
        Me.GetGalleryItemFour.Label.ImageIndex = 3
        Me.GetGalleryItemFour.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemFour.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemFour.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemFour.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemFive
        '
        Me.GetGalleryItemFive.Label.ImageIndex = 4
        Me.GetGalleryItemFive.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemFive.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemFive.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemFive.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemSix
        '
        Me.GetGalleryItemSix.Label.ImageIndex = 5
        Me.GetGalleryItemSix.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemSix.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemSix.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemSix.Label.Padding = New Nevron.UI.NPadding(4)
        Me.GetGalleryItemSix.Label.TooltipText = String.Empty
        '
        'GetGalleryItemSeven
        '
        Me.GetGalleryItemSeven.Label.ImageIndex = 6
        Me.GetGalleryItemSeven.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemSeven.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemSeven.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemSeven.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemEight
        '
        Me.GetGalleryItemEight.Label.ImageIndex = 7
        Me.GetGalleryItemEight.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemEight.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemEight.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemEight.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemNine
        '
        Me.GetGalleryItemNine.Label.ImageIndex = 8
        Me.GetGalleryItemNine.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemNine.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemNine.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemNine.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemTen
        '
        Me.GetGalleryItemTen.Label.ImageIndex = 9
        Me.GetGalleryItemTen.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemTen.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemTen.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemTen.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemEleven
        '
        Me.GetGalleryItemEleven.Label.ImageIndex = 10
        Me.GetGalleryItemEleven.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemEleven.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemEleven.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemEleven.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemTwelve
        '
        Me.GetGalleryItemTwelve.Label.ImageIndex = 11
        Me.GetGalleryItemTwelve.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemTwelve.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemTwelve.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemTwelve.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemThirteen
        '
        Me.GetGalleryItemThirteen.Label.ImageIndex = 12
        Me.GetGalleryItemThirteen.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemThirteen.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemThirteen.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemThirteen.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemFourteen
        '
        Me.GetGalleryItemFourteen.Label.ImageIndex = 13
        Me.GetGalleryItemFourteen.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemFourteen.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemFourteen.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemFourteen.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemFifteen
        '
        Me.GetGalleryItemFifteen.Label.ImageIndex = 14
        Me.GetGalleryItemFifteen.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemFifteen.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemFifteen.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemFifteen.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemSixteen
        '
        Me.GetGalleryItemSixteen.Label.ImageIndex = 15
        Me.GetGalleryItemSixteen.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemSixteen.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemSixteen.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemSixteen.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemSeventeen
        '
        Me.GetGalleryItemSeventeen.Label.ImageIndex = 16
        Me.GetGalleryItemSeventeen.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemSeventeen.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemSeventeen.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemSeventeen.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemEighteen
        '
        Me.GetGalleryItemEighteen.Label.ImageIndex = 17
        Me.GetGalleryItemEighteen.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemEighteen.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemEighteen.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemEighteen.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemNineteen
        '
        Me.GetGalleryItemNineteen.Label.ImageIndex = 18
        Me.GetGalleryItemNineteen.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemNineteen.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemNineteen.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemNineteen.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemTwenty
        '
        Me.GetGalleryItemTwenty.Label.ImageIndex = 19
        Me.GetGalleryItemTwenty.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemTwenty.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemTwenty.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemTwenty.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemTwentyOne
        '
        Me.GetGalleryItemTwentyOne.Label.ImageIndex = 20
        Me.GetGalleryItemTwentyOne.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemTwentyOne.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemTwentyOne.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemTwentyOne.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemTwentyTwo
        '
        Me.GetGalleryItemTwentyTwo.Label.ImageIndex = 21
        Me.GetGalleryItemTwentyTwo.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemTwentyTwo.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemTwentyTwo.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemTwentyTwo.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemTwentyThree
        '
        Me.GetGalleryItemTwentyThree.Label.ImageIndex = 22
        Me.GetGalleryItemTwentyThree.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemTwentyThree.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemTwentyThree.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemTwentyThree.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemTwentyFour
        '
        Me.GetGalleryItemTwentyFour.Label.ImageIndex = 23
        Me.GetGalleryItemTwentyFour.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemTwentyFour.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemTwentyFour.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemTwentyFour.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemTwentyFive
        '
        Me.GetGalleryItemTwentyFive.Label.ImageIndex = 24
        Me.GetGalleryItemTwentyFive.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemTwentyFive.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemTwentyFive.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemTwentyFive.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemTwentySix
        '
        Me.GetGalleryItemTwentySix.Label.ImageIndex = 25
        Me.GetGalleryItemTwentySix.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemTwentySix.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemTwentySix.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemTwentySix.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemTwentySeven
        '
        Me.GetGalleryItemTwentySeven.Label.ImageIndex = 26
        Me.GetGalleryItemTwentySeven.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemTwentySeven.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemTwentySeven.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemTwentySeven.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemTwentyEight
        '
        Me.GetGalleryItemTwentyEight.Label.ImageIndex = 27
        Me.GetGalleryItemTwentyEight.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemTwentyEight.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemTwentyEight.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemTwentyEight.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemTwentyNine
        '
        Me.GetGalleryItemTwentyNine.Label.ImageIndex = 28
        Me.GetGalleryItemTwentyNine.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemTwentyNine.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemTwentyNine.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemTwentyNine.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemThirty
        '
        Me.GetGalleryItemThirty.Label.ImageIndex = 29
        Me.GetGalleryItemThirty.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemThirty.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemThirty.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemThirty.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemThirtyOne
        '
        Me.GetGalleryItemThirtyOne.Label.ImageIndex = 30
        Me.GetGalleryItemThirtyOne.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemThirtyOne.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemThirtyOne.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemThirtyOne.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemThirtyTwo
        '
        Me.GetGalleryItemThirtyTwo.Label.ImageIndex = 31
        Me.GetGalleryItemThirtyTwo.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemThirtyTwo.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemThirtyTwo.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemThirtyTwo.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemThirtyThree
        '
        Me.GetGalleryItemThirtyThree.Label.ImageIndex = 32
        Me.GetGalleryItemThirtyThree.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemThirtyThree.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemThirtyThree.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemThirtyThree.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemThirtyFour
        '
        Me.GetGalleryItemThirtyFour.Label.ImageIndex = 33
        Me.GetGalleryItemThirtyFour.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemThirtyFour.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemThirtyFour.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemThirtyFour.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemThirtyFive
        '
        Me.GetGalleryItemThirtyFive.Label.ImageIndex = 34
        Me.GetGalleryItemThirtyFive.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemThirtyFive.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemThirtyFive.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemThirtyFive.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemThirtySix
        '
        Me.GetGalleryItemThirtySix.Label.ImageIndex = 35
        Me.GetGalleryItemThirtySix.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemThirtySix.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemThirtySix.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemThirtySix.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemThirtySeven
        '
        Me.GetGalleryItemThirtySeven.Label.ImageIndex = 36
        Me.GetGalleryItemThirtySeven.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemThirtySeven.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemThirtySeven.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemThirtySeven.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemThirtyEight
        '
        Me.GetGalleryItemThirtyEight.Label.ImageIndex = 37
        Me.GetGalleryItemThirtyEight.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemThirtyEight.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemThirtyEight.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemThirtyEight.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemThirtyNine
        '
        Me.GetGalleryItemThirtyNine.Label.ImageIndex = 38
        Me.GetGalleryItemThirtyNine.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemThirtyNine.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemThirtyNine.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemThirtyNine.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemForty
        '
        Me.GetGalleryItemForty.Label.ImageIndex = 39
        Me.GetGalleryItemForty.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemForty.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemForty.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemForty.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemFortyOne
        '
        Me.GetGalleryItemFortyOne.Label.ImageIndex = 40
        Me.GetGalleryItemFortyOne.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemFortyOne.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemFortyOne.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemFortyOne.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemFortyTwo
        '
        Me.GetGalleryItemFortyTwo.Label.ImageIndex = 41
        Me.GetGalleryItemFortyTwo.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemFortyTwo.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemFortyTwo.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemFortyTwo.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemFortyThree
        '
        Me.GetGalleryItemFortyThree.Label.ImageIndex = 42
        Me.GetGalleryItemFortyThree.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemFortyThree.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemFortyThree.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemFortyThree.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemFortyFour
        '
        Me.GetGalleryItemFortyFour.Label.ImageIndex = 43
        Me.GetGalleryItemFortyFour.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemFortyFour.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemFortyFour.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemFortyFour.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemFortyFive
        '
        Me.GetGalleryItemFortyFive.Label.ImageIndex = 44
        Me.GetGalleryItemFortyFive.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemFortyFive.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemFortyFive.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemFortyFive.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemFortySix
        '
        Me.GetGalleryItemFortySix.Label.ImageIndex = 45
        Me.GetGalleryItemFortySix.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemFortySix.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemFortySix.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemFortySix.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemFortySeven
        '
        Me.GetGalleryItemFortySeven.Label.ImageIndex = 46
        Me.GetGalleryItemFortySeven.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemFortySeven.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemFortySeven.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemFortySeven.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemFortyEight
        '
        Me.GetGalleryItemFortyEight.Label.ImageIndex = 47
        Me.GetGalleryItemFortyEight.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemFortyEight.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemFortyEight.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemFortyEight.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GetGalleryItemFortyNine
        '
        Me.GetGalleryItemFortyNine.Label.ImageIndex = 48
        Me.GetGalleryItemFortyNine.Label.ImageList = Me.GetIconList
        Me.GetGalleryItemFortyNine.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryItemFortyNine.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GetGalleryItemFortyNine.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'MoveDownButton
        '
        Me.MoveDownButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.MoveDownButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.MoveDownButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MoveDownButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MoveDownButton.Image = CType(resources.GetObject(StringTable2.GetString(858419463)), System.Drawing.Image)
        Me.MoveDownButton.Location = New System.Drawing.Point(129, 4)
        Me.MoveDownButton.Margin = New System.Windows.Forms.Padding(4)
        Me.MoveDownButton.Name = StringTable2.GetString(858419481)
        Me.MoveDownButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MoveDownButton.Size = New System.Drawing.Size(49, 46)
        Me.MoveDownButton.TabIndex = 77
        Me.MoveDownButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.MoveDownButton.UseVisualStyleBackColor = False
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Controls.Add(Me.FooterGroup)
        Me.HeaderPanel.Controls.Add(Me.BrowseButton)
        Me.HeaderPanel.Controls.Add(Me.ClearButton)
        Me.HeaderPanel.Controls.Add(Me.SortGroup)
        Me.HeaderPanel.Controls.Add(Me.SubmitButton)
        Me.HeaderPanel.Controls.Add(Me.AddGroupButton)
        Me.HeaderPanel.Controls.Add(Me.FilterGroup)
        Me.HeaderPanel.Location = New System.Drawing.Point(16, 486)
        Me.HeaderPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.HeaderPanel.Name = StringTable2.GetString(858419689)
        Me.HeaderPanel.Size = New System.Drawing.Size(309, 213)
        Me.HeaderPanel.TabIndex = 36
        '
        'FooterGroup
        '
        Me.FooterGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FooterGroup.Controls.Add(Me.LanguageComboBox)
        Me.FooterGroup.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FooterGroup.ForeColor = System.Drawing.Color.White
        Me.FooterGroup.Location = New System.Drawing.Point(4, 107)
        Me.FooterGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.FooterGroup.Name = StringTable2.GetString(858419704)
        Me.FooterGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.FooterGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FooterGroup.Size = New System.Drawing.Size(300, 50)
        Me.FooterGroup.TabIndex = 32
        Me.FooterGroup.TabStop = False
        Me.FooterGroup.Text = StringTable2.GetString(858419663)
        '
        'LanguageComboBox
        '
        Me.LanguageComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.LanguageComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.LanguageComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LanguageComboBox.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LanguageComboBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LanguageComboBox.Location = New System.Drawing.Point(12, 17)
        Me.LanguageComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.LanguageComboBox.Name = StringTable2.GetString(858419618)
        Me.LanguageComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LanguageComboBox.Size = New System.Drawing.Size(276, 25)
        Me.LanguageComboBox.TabIndex = 10
        '
        'BrowseButton
        '
        Me.BrowseButton.BackColor = System.Drawing.SystemColors.Control
        Me.BrowseButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.BrowseButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BrowseButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BrowseButton.Location = New System.Drawing.Point(3, 185)
        Me.BrowseButton.Margin = New System.Windows.Forms.Padding(4)
        Me.BrowseButton.Name = StringTable2.GetString(858419636)
        Me.BrowseButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BrowseButton.Size = New System.Drawing.Size(300, 26)
        Me.BrowseButton.TabIndex = 31
        Me.BrowseButton.Text = StringTable2.GetString(858419588)
        Me.BrowseButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BrowseButton.UseVisualStyleBackColor = False
        '
        'ClearButton
        '
        Me.ClearButton.BackColor = System.Drawing.SystemColors.Control
        Me.ClearButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ClearButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ClearButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ClearButton.Location = New System.Drawing.Point(3, 164)
        Me.ClearButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ClearButton.Name = StringTable2.GetString(858419605)
        Me.ClearButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ClearButton.Size = New System.Drawing.Size(300, 26)
        Me.ClearButton.TabIndex = 30
        Me.ClearButton.Text = StringTable2.GetString(858419305)
        Me.ClearButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ClearButton.UseVisualStyleBackColor = False
        '
        'LogoPicture
        '
        Me.LogoPicture.BackColor = System.Drawing.Color.Transparent
        Me.LogoPicture.BackgroundImage = CType(resources.GetObject(StringTable2.GetString(858419266)), System.Drawing.Image)
        Me.LogoPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.LogoPicture.InitialImage = Nothing
        Me.LogoPicture.Location = New System.Drawing.Point(131, 90)
        Me.LogoPicture.Margin = New System.Windows.Forms.Padding(4)
        Me.LogoPicture.Name = StringTable2.GetString(858419293)
        Me.LogoPicture.Size = New System.Drawing.Size(361, 145)
        Me.LogoPicture.TabIndex = 38
        Me.LogoPicture.TabStop = False
        Me.LogoPicture.Visible = False
        '
        'TitleLabel
        '
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TitleLabel.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.White
        Me.TitleLabel.Location = New System.Drawing.Point(31, 2)
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TitleLabel.Name = StringTable2.GetString(858419244)
        Me.TitleLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TitleLabel.Size = New System.Drawing.Size(160, 22)
        Me.TitleLabel.TabIndex = 39
        Me.TitleLabel.Text = StringTable2.GetString(858419263)
        Me.TitleLabel.Visible = False
        '
        'StatusLabel
        '
        Me.StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.StatusLabel.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.White
        Me.StatusLabel.Location = New System.Drawing.Point(324, 2)
        Me.StatusLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.StatusLabel.Name = StringTable2.GetString(858419215)
        Me.StatusLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StatusLabel.Size = New System.Drawing.Size(160, 22)
        Me.StatusLabel.TabIndex = 40
        Me.StatusLabel.Text = StringTable2.GetString(858419228)
        Me.StatusLabel.Visible = False
        '
        'NewButton
        '
        Me.NewButton.BackColor = System.Drawing.SystemColors.Control
        Me.NewButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.NewButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.NewButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NewButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NewButton.Location = New System.Drawing.Point(31, 28)
        Me.NewButton.Margin = New System.Windows.Forms.Padding(4)
        Me.NewButton.Name = StringTable2.GetString(858419436)
        Me.NewButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NewButton.Size = New System.Drawing.Size(264, 26)
        Me.NewButton.TabIndex = 41
        Me.NewButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.NewButton.UseVisualStyleBackColor = False
        Me.NewButton.Visible = False
        '
        'DeleteButton2
        '
        Me.DeleteButton2.BackColor = System.Drawing.SystemColors.Control
        Me.DeleteButton2.Cursor = System.Windows.Forms.Cursors.Default
        Me.DeleteButton2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DeleteButton2.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DeleteButton2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DeleteButton2.Location = New System.Drawing.Point(324, 28)
        Me.DeleteButton2.Margin = New System.Windows.Forms.Padding(4)
        Me.DeleteButton2.Name = StringTable2.GetString(858419449)
        Me.DeleteButton2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DeleteButton2.Size = New System.Drawing.Size(264, 26)
        Me.DeleteButton2.TabIndex = 42
        Me.DeleteButton2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.DeleteButton2.UseVisualStyleBackColor = False
        Me.DeleteButton2.Visible = False
        '
        'SearchPanel
        '
        Me.SearchPanel.Controls.Add(Me.PrintButton)
        Me.SearchPanel.Controls.Add(Me.SearchGroup)
        Me.SearchPanel.Controls.Add(Me.OptionsGroup2)
        Me.SearchPanel.Controls.Add(Me.ApplyButton2)
        Me.SearchPanel.Controls.Add(Me.ActionsGroup)
        Me.SearchPanel.Location = New System.Drawing.Point(1456, 406)
        Me.SearchPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.SearchPanel.Name = StringTable2.GetString(858419400)
        Me.SearchPanel.Size = New System.Drawing.Size(309, 254)
        Me.SearchPanel.TabIndex = 37
        Me.SearchPanel.Visible = False
        '
        'PrintButton
        '
        Me.PrintButton.BackColor = System.Drawing.SystemColors.Control
        Me.PrintButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PrintButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrintButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PrintButton.Image = CType(resources.GetObject(StringTable2.GetString(858419419)), System.Drawing.Image)
        Me.PrintButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PrintButton.Location = New System.Drawing.Point(4, 197)
        Me.PrintButton.Margin = New System.Windows.Forms.Padding(4)
        Me.PrintButton.Name = StringTable2.GetString(858419373)
        Me.PrintButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PrintButton.Size = New System.Drawing.Size(297, 26)
        Me.PrintButton.TabIndex = 30
        Me.PrintButton.Text = StringTable2.GetString(858419389)
        Me.PrintButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.PrintButton.UseVisualStyleBackColor = False
        '
        'SearchGroup
        '
        Me.SearchGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SearchGroup.Controls.Add(Me.RegionCombo)
        Me.SearchGroup.Controls.Add(Me.StatusCombo)
        Me.SearchGroup.Controls.Add(Me.TypeCombo)
        Me.SearchGroup.Controls.Add(Me.NameLabel)
        Me.SearchGroup.Controls.Add(Me.DateLabel)
        Me.SearchGroup.Controls.Add(Me.CountLabel)
        Me.SearchGroup.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchGroup.ForeColor = System.Drawing.Color.White
        Me.SearchGroup.Location = New System.Drawing.Point(4, 63)
        Me.SearchGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.SearchGroup.Name = StringTable2.GetString(858419347)
        Me.SearchGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.SearchGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SearchGroup.Size = New System.Drawing.Size(297, 73)
        Me.SearchGroup.TabIndex = 29
        Me.SearchGroup.TabStop = False
        Me.SearchGroup.Text = StringTable2.GetString(858420066)
        '
        'RegionCombo
        '
        Me.RegionCombo.BackColor = System.Drawing.SystemColors.Window
        Me.RegionCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.RegionCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RegionCombo.Location = New System.Drawing.Point(217, 33)
        Me.RegionCombo.Margin = New System.Windows.Forms.Padding(4)
        Me.RegionCombo.Name = StringTable2.GetString(858399069)
        Me.RegionCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RegionCombo.Size = New System.Drawing.Size(53, 21)
        Me.RegionCombo.TabIndex = 12
        '
        'StatusCombo
        '
        Me.StatusCombo.BackColor = System.Drawing.SystemColors.Window
        Me.StatusCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.StatusCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.StatusCombo.Location = New System.Drawing.Point(124, 33)
        Me.StatusCombo.Margin = New System.Windows.Forms.Padding(4)
        Me.StatusCombo.Name = StringTable2.GetString(858400263)
        Me.StatusCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StatusCombo.Size = New System.Drawing.Size(53, 21)
        Me.StatusCombo.TabIndex = 11
        Me.StatusCombo.Text = StringTable2.GetString(858406142)
        '
        'TypeCombo
        '
        Me.TypeCombo.BackColor = System.Drawing.SystemColors.Window
        Me.TypeCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.TypeCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TypeCombo.Location = New System.Drawing.Point(21, 33)
        Me.TypeCombo.Margin = New System.Windows.Forms.Padding(4)
        Me.TypeCombo.Name = StringTable2.GetString(858400344)
        Me.TypeCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TypeCombo.Size = New System.Drawing.Size(53, 21)
        Me.TypeCombo.TabIndex = 10
        Me.TypeCombo.Text = StringTable2.GetString(858406142)
        '
        'NameLabel
        '
        Me.NameLabel.BackColor = System.Drawing.Color.Transparent
        Me.NameLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.NameLabel.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NameLabel.ForeColor = System.Drawing.Color.White
        Me.NameLabel.Location = New System.Drawing.Point(125, 17)
        Me.NameLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.NameLabel.Name = StringTable2.GetString(858420088)
        Me.NameLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NameLabel.Size = New System.Drawing.Size(53, 16)
        Me.NameLabel.TabIndex = 15
        Me.NameLabel.Text = StringTable2.GetString(858420043)
        Me.NameLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'DateLabel
        '
        Me.DateLabel.BackColor = System.Drawing.Color.Transparent
        Me.DateLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.DateLabel.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateLabel.ForeColor = System.Drawing.Color.White
        Me.DateLabel.Location = New System.Drawing.Point(21, 17)
        Me.DateLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.DateLabel.Name = StringTable2.GetString(858420052)
        Me.DateLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DateLabel.Size = New System.Drawing.Size(53, 16)
        Me.DateLabel.TabIndex = 14
        Me.DateLabel.Text = StringTable2.GetString(858420043)
        Me.DateLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'CountLabel
        '
        Me.CountLabel.BackColor = System.Drawing.Color.Transparent
        Me.CountLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CountLabel.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CountLabel.ForeColor = System.Drawing.Color.White
        Me.CountLabel.Location = New System.Drawing.Point(217, 17)
        Me.CountLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.CountLabel.Name = StringTable2.GetString(858405221)
        Me.CountLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CountLabel.Size = New System.Drawing.Size(53, 17)
        Me.CountLabel.TabIndex = 13
        Me.CountLabel.Text = StringTable2.GetString(858420007)
        Me.CountLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'OptionsGroup2
        '
        Me.OptionsGroup2.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.OptionsGroup2.Controls.Add(Me.OwnerCombo)
        Me.OptionsGroup2.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionsGroup2.ForeColor = System.Drawing.Color.White
        Me.OptionsGroup2.Location = New System.Drawing.Point(4, 4)
        Me.OptionsGroup2.Margin = New System.Windows.Forms.Padding(4)
        Me.OptionsGroup2.Name = StringTable2.GetString(858420016)
        Me.OptionsGroup2.Padding = New System.Windows.Forms.Padding(0)
        Me.OptionsGroup2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionsGroup2.Size = New System.Drawing.Size(297, 52)
        Me.OptionsGroup2.TabIndex = 25
        Me.OptionsGroup2.TabStop = False
        Me.OptionsGroup2.Text = StringTable2.GetString(858423121)
        '
        'OwnerCombo
        '
        Me.OwnerCombo.BackColor = System.Drawing.SystemColors.Window
        Me.OwnerCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.OwnerCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OwnerCombo.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OwnerCombo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.OwnerCombo.Location = New System.Drawing.Point(12, 17)
        Me.OwnerCombo.Margin = New System.Windows.Forms.Padding(4)
        Me.OwnerCombo.Name = StringTable2.GetString(858419972)
        Me.OwnerCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OwnerCombo.Size = New System.Drawing.Size(276, 25)
        Me.OwnerCombo.TabIndex = 12
        '
        'ApplyButton2
        '
        Me.ApplyButton2.BackColor = System.Drawing.SystemColors.Control
        Me.ApplyButton2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ApplyButton2.Enabled = False
        Me.ApplyButton2.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplyButton2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ApplyButton2.Location = New System.Drawing.Point(4, 224)
        Me.ApplyButton2.Margin = New System.Windows.Forms.Padding(4)
        Me.ApplyButton2.Name = StringTable2.GetString(858419994)
        Me.ApplyButton2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ApplyButton2.Size = New System.Drawing.Size(297, 26)
        Me.ApplyButton2.TabIndex = 28
        Me.ApplyButton2.Text = StringTable2.GetString(858422460)
        Me.ApplyButton2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ApplyButton2.UseVisualStyleBackColor = False
        '
        'ActionsGroup
        '
        Me.ActionsGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ActionsGroup.Controls.Add(Me.SourceCombo)
        Me.ActionsGroup.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ActionsGroup.ForeColor = System.Drawing.Color.White
        Me.ActionsGroup.Location = New System.Drawing.Point(4, 142)
        Me.ActionsGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.ActionsGroup.Name = StringTable2.GetString(858420206)
        Me.ActionsGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.ActionsGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ActionsGroup.Size = New System.Drawing.Size(297, 52)
        Me.ActionsGroup.TabIndex = 24
        Me.ActionsGroup.TabStop = False
        Me.ActionsGroup.Text = StringTable2.GetString(858419663)
        '
        'SourceCombo
        '
        Me.SourceCombo.BackColor = System.Drawing.SystemColors.Window
        Me.SourceCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.SourceCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SourceCombo.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SourceCombo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SourceCombo.Location = New System.Drawing.Point(12, 17)
        Me.SourceCombo.Margin = New System.Windows.Forms.Padding(4)
        Me.SourceCombo.Name = StringTable2.GetString(858420162)
        Me.SourceCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SourceCombo.Size = New System.Drawing.Size(276, 25)
        Me.SourceCombo.TabIndex = 10
        '
        'ToolbarPanel
        '
        Me.ToolbarPanel.Controls.Add(Me.CloseButton)
        Me.ToolbarPanel.Controls.Add(Me.MoveUpButton)
        Me.ToolbarPanel.Controls.Add(Me.RefreshButton2)
        Me.ToolbarPanel.Controls.Add(Me.DragHandleButton)
        Me.ToolbarPanel.Location = New System.Drawing.Point(1441, 224)
        Me.ToolbarPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.ToolbarPanel.Name = StringTable2.GetString(858420182)
        Me.ToolbarPanel.Size = New System.Drawing.Size(307, 53)
        Me.ToolbarPanel.TabIndex = 43
        '
        'CloseButton
        '
        Me.CloseButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CloseButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CloseButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CloseButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CloseButton.Image = CType(resources.GetObject(StringTable2.GetString(858400954)), System.Drawing.Image)
        Me.CloseButton.Location = New System.Drawing.Point(173, 4)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(4)
        Me.CloseButton.Name = StringTable2.GetString(858400908)
        Me.CloseButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CloseButton.Size = New System.Drawing.Size(49, 46)
        Me.CloseButton.TabIndex = 77
        Me.CloseButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CloseButton.UseVisualStyleBackColor = False
        '
        'RefreshButton2
        '
        Me.RefreshButton2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.RefreshButton2.Cursor = System.Windows.Forms.Cursors.Default
        Me.RefreshButton2.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RefreshButton2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RefreshButton2.Image = CType(resources.GetObject(StringTable2.GetString(858402379)), System.Drawing.Image)
        Me.RefreshButton2.Location = New System.Drawing.Point(253, 4)
        Me.RefreshButton2.Margin = New System.Windows.Forms.Padding(4)
        Me.RefreshButton2.Name = StringTable2.GetString(858402339)
        Me.RefreshButton2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RefreshButton2.Size = New System.Drawing.Size(49, 46)
        Me.RefreshButton2.TabIndex = 31
        Me.RefreshButton2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.RefreshButton2.UseVisualStyleBackColor = False
        '
        'DragHandleButton
        '
        Me.DragHandleButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.DragHandleButton.ContextMenuStrip = Me.RowContextMenu
        Me.DragHandleButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.DragHandleButton.Enabled = False
        Me.DragHandleButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DragHandleButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DragHandleButton.Image = CType(resources.GetObject(StringTable2.GetString(858402453)), System.Drawing.Image)
        Me.DragHandleButton.Location = New System.Drawing.Point(7, 4)
        Me.DragHandleButton.Margin = New System.Windows.Forms.Padding(4)
        Me.DragHandleButton.Name = StringTable2.GetString(858399084)
        Me.DragHandleButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DragHandleButton.Size = New System.Drawing.Size(49, 46)
        Me.DragHandleButton.TabIndex = 29
        Me.DragHandleButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.DragHandleButton.UseVisualStyleBackColor = False
        '
        'SidePanel
        '
        Me.SidePanel.Controls.Add(Me.TitleLabel)
        Me.SidePanel.Controls.Add(Me.DeleteButton2)
        Me.SidePanel.Controls.Add(Me.NewButton)
        Me.SidePanel.Controls.Add(Me.StatusLabel)
        Me.SidePanel.Controls.Add(Me.LogoPicture)
        Me.SidePanel.Location = New System.Drawing.Point(404, 55)
        Me.SidePanel.Margin = New System.Windows.Forms.Padding(4)
        Me.SidePanel.Name = StringTable2.GetString(858398464)
        Me.SidePanel.Size = New System.Drawing.Size(896, 767)
        Me.SidePanel.TabIndex = 44
        '
        'SpacerPanel
        '
        Me.SpacerPanel.Controls.Add(Me.GetPrimaryChart)
        Me.SpacerPanel.Controls.Add(Me.GetSecondaryChart)
        Me.SpacerPanel.Controls.Add(Me.PreviewBrowser)
        Me.SpacerPanel.Controls.Add(Me.RecordsGrid)
        Me.SpacerPanel.Location = New System.Drawing.Point(333, 55)
        Me.SpacerPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.SpacerPanel.Name = StringTable2.GetString(858400496)
        Me.SpacerPanel.Size = New System.Drawing.Size(819, 634)
        Me.SpacerPanel.TabIndex = 93
        Me.SpacerPanel.Visible = False
        '
        'GetPrimaryChart
        '
        Me.GetPrimaryChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetPrimaryChart.Location = New System.Drawing.Point(0, 0)
        Me.GetPrimaryChart.Margin = New System.Windows.Forms.Padding(4)
        Me.GetPrimaryChart.Name = StringTable2.GetString(858400598)
        Me.GetPrimaryChart.Size = New System.Drawing.Size(819, 634)
        Me.GetPrimaryChart.TabIndex = 94
        Me.GetPrimaryChart.Text = StringTable2.GetString(858400598)
        '
        'GetSecondaryChart
        '
        Me.GetSecondaryChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetSecondaryChart.Location = New System.Drawing.Point(0, 0)
        Me.GetSecondaryChart.Margin = New System.Windows.Forms.Padding(4)
        Me.GetSecondaryChart.Name = StringTable2.GetString(858400633)
        Me.GetSecondaryChart.Size = New System.Drawing.Size(819, 634)
        Me.GetSecondaryChart.TabIndex = 93
        Me.GetSecondaryChart.Text = StringTable2.GetString(858400633)
        '
        'PreviewBrowser
        '
        Me.PreviewBrowser.Location = New System.Drawing.Point(0, 0)
        Me.PreviewBrowser.Margin = New System.Windows.Forms.Padding(4)
        Me.PreviewBrowser.MinimumSize = New System.Drawing.Size(27, 25)
        Me.PreviewBrowser.Name = StringTable2.GetString(858420128)
        Me.PreviewBrowser.Size = New System.Drawing.Size(819, 634)
        Me.PreviewBrowser.TabIndex = 92
        Me.PreviewBrowser.Visible = False
        '
        'RecordsGrid
        '
        Me.RecordsGrid.AllowUserToAddRows = False
        Me.RecordsGrid.AllowUserToDeleteRows = False
        Me.RecordsGrid.AllowUserToOrderColumns = True
        Me.RecordsGrid.AllowUserToResizeRows = False
        Me.RecordsGrid.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle3.Font = New System.Drawing.Font(StringTable2.GetString(858420150), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.RecordsGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.RecordsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.RecordsGrid.ContextMenuStrip = Me.RowContextMenu2
        Me.RecordsGrid.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font(StringTable2.GetString(858420150), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.RecordsGrid.DefaultCellStyle = DataGridViewCellStyle4
        Me.RecordsGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RecordsGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.RecordsGrid.EnableHeadersVisualStyles = False
        Me.RecordsGrid.Location = New System.Drawing.Point(0, 0)
        Me.RecordsGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.RecordsGrid.MultiSelect = False
        Me.RecordsGrid.Name = StringTable2.GetString(858420109)
        Me.RecordsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.RecordsGrid.ShowCellToolTips = False
        Me.RecordsGrid.Size = New System.Drawing.Size(819, 634)
        Me.RecordsGrid.TabIndex = 91
        '
        'RowContextMenu2
        '
        Me.RowContextMenu2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextHelpMenuItem, Me.FileMenuItem2})
        Me.RowContextMenu2.Name = StringTable2.GetString(858422553)
        Me.RowContextMenu2.Size = New System.Drawing.Size(249, 52)
        '
        'ContextHelpMenuItem
        '
        Me.ContextHelpMenuItem.Name = StringTable2.GetString(858419809)
        Me.ContextHelpMenuItem.Size = New System.Drawing.Size(248, 24)
        Me.ContextHelpMenuItem.Text = StringTable2.GetString(858422325)
        '
        'FileMenuItem2
        '
        Me.FileMenuItem2.Name = StringTable2.GetString(858419838)
        Me.FileMenuItem2.Size = New System.Drawing.Size(248, 24)
        Me.FileMenuItem2.Text = StringTable2.GetString(858422474)
        '
        'MainPanel
        '
        Me.MainPanel.Controls.Add(Me.MoveDownButton)
        Me.MainPanel.Controls.Add(Me.SaveButton)
        Me.MainPanel.Controls.Add(Me.ResetButton)
        Me.MainPanel.Controls.Add(Me.SubmitButton2)
        Me.MainPanel.Controls.Add(Me.CancelButton)
        Me.MainPanel.Location = New System.Drawing.Point(1357, 358)
        Me.MainPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.MainPanel.Name = StringTable2.GetString(858419799)
        Me.MainPanel.Size = New System.Drawing.Size(307, 53)
        Me.MainPanel.TabIndex = 94
        Me.MainPanel.Visible = False
        '
        'SubmitButton2
        '
        Me.SubmitButton2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SubmitButton2.Cursor = System.Windows.Forms.Cursors.Default
        Me.SubmitButton2.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SubmitButton2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SubmitButton2.Image = CType(resources.GetObject(StringTable2.GetString(858419745)), System.Drawing.Image)
        Me.SubmitButton2.Location = New System.Drawing.Point(253, 4)
        Me.SubmitButton2.Margin = New System.Windows.Forms.Padding(4)
        Me.SubmitButton2.Name = StringTable2.GetString(858419774)
        Me.SubmitButton2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SubmitButton2.Size = New System.Drawing.Size(49, 46)
        Me.SubmitButton2.TabIndex = 31
        Me.SubmitButton2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.SubmitButton2.UseVisualStyleBackColor = False
        '
        'CancelButton
        '
        Me.CancelButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelButton.Image = CType(resources.GetObject(StringTable2.GetString(858419725)), System.Drawing.Image)
        Me.CancelButton.Location = New System.Drawing.Point(191, 4)
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(4)
        Me.CancelButton.Name = StringTable2.GetString(858419940)
        Me.CancelButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelButton.Size = New System.Drawing.Size(49, 46)
        Me.CancelButton.TabIndex = 30
        Me.CancelButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.ResetContentButton)
        Me.ContentPanel.Controls.Add(Me.RemoveButton)
        Me.ContentPanel.Controls.Add(Me.DetailsGroup)
        Me.ContentPanel.Controls.Add(Me.EditButton)
        Me.ContentPanel.Controls.Add(Me.DeleteButton)
        Me.ContentPanel.Controls.Add(Me.OptionsGroup)
        Me.ContentPanel.Controls.Add(Me.RefreshButton)
        Me.ContentPanel.Controls.Add(Me.ExportButton)
        Me.ContentPanel.Location = New System.Drawing.Point(1456, 667)
        Me.ContentPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.ContentPanel.Name = StringTable2.GetString(858419957)
        Me.ContentPanel.Size = New System.Drawing.Size(309, 281)
        Me.ContentPanel.TabIndex = 95
        Me.ContentPanel.Visible = False
        '
        'ResetContentButton
        '
        Me.ResetContentButton.BackColor = System.Drawing.SystemColors.Control
        Me.ResetContentButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ResetContentButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResetContentButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ResetContentButton.Image = CType(resources.GetObject(StringTable2.GetString(858419911)), System.Drawing.Image)
        Me.ResetContentButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ResetContentButton.Location = New System.Drawing.Point(4, 140)
        Me.ResetContentButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ResetContentButton.Name = StringTable2.GetString(858419931)
        Me.ResetContentButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ResetContentButton.Size = New System.Drawing.Size(300, 26)
        Me.ResetContentButton.TabIndex = 101
        Me.ResetContentButton.Text = StringTable2.GetString(858419389)
        Me.ResetContentButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ResetContentButton.UseVisualStyleBackColor = False
        '
        'RemoveButton
        '
        Me.RemoveButton.BackColor = System.Drawing.SystemColors.Control
        Me.RemoveButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.RemoveButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.RemoveButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RemoveButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.RemoveButton.Location = New System.Drawing.Point(4, 6)
        Me.RemoveButton.Margin = New System.Windows.Forms.Padding(4)
        Me.RemoveButton.Name = StringTable2.GetString(858419877)
        Me.RemoveButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RemoveButton.Size = New System.Drawing.Size(297, 26)
        Me.RemoveButton.TabIndex = 100
        Me.RemoveButton.Text = StringTable2.GetString(858419892)
        Me.RemoveButton.UseVisualStyleBackColor = False
        '
        'DetailsGroup
        '
        Me.DetailsGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DetailsGroup.Controls.Add(Me.SortComboBox)
        Me.DetailsGroup.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailsGroup.ForeColor = System.Drawing.Color.White
        Me.DetailsGroup.Location = New System.Drawing.Point(4, 82)
        Me.DetailsGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.DetailsGroup.Name = StringTable2.GetString(858419855)
        Me.DetailsGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.DetailsGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DetailsGroup.Size = New System.Drawing.Size(300, 52)
        Me.DetailsGroup.TabIndex = 33
        Me.DetailsGroup.TabStop = False
        Me.DetailsGroup.Text = StringTable2.GetString(858419864)
        '
        'SortComboBox
        '
        Me.SortComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.SortComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.SortComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SortComboBox.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SortComboBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SortComboBox.Location = New System.Drawing.Point(12, 18)
        Me.SortComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.SortComboBox.Name = StringTable2.GetString(858420589)
        Me.SortComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SortComboBox.Size = New System.Drawing.Size(276, 25)
        Me.SortComboBox.TabIndex = 12
        '
        'EditButton
        '
        Me.EditButton.BackColor = System.Drawing.SystemColors.Control
        Me.EditButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.EditButton.Enabled = False
        Me.EditButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EditButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.EditButton.Location = New System.Drawing.Point(4, 245)
        Me.EditButton.Margin = New System.Windows.Forms.Padding(4)
        Me.EditButton.Name = StringTable2.GetString(858420605)
        Me.EditButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.EditButton.Size = New System.Drawing.Size(297, 26)
        Me.EditButton.TabIndex = 31
        Me.EditButton.Text = StringTable2.GetString(858420563)
        Me.EditButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.EditButton.UseVisualStyleBackColor = False
        '
        'DeleteButton
        '
        Me.DeleteButton.BackColor = System.Drawing.SystemColors.Control
        Me.DeleteButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.DeleteButton.Enabled = False
        Me.DeleteButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DeleteButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DeleteButton.Location = New System.Drawing.Point(4, 219)
        Me.DeleteButton.Margin = New System.Windows.Forms.Padding(4)
        Me.DeleteButton.Name = StringTable2.GetString(858420523)
        Me.DeleteButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DeleteButton.Size = New System.Drawing.Size(297, 26)
        Me.DeleteButton.TabIndex = 30
        Me.DeleteButton.Text = StringTable2.GetString(858420538)
        Me.DeleteButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.DeleteButton.UseVisualStyleBackColor = False
        '
        'OptionsGroup
        '
        Me.OptionsGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.OptionsGroup.Controls.Add(Me.FilterComboBox)
        Me.OptionsGroup.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionsGroup.ForeColor = System.Drawing.Color.White
        Me.OptionsGroup.Location = New System.Drawing.Point(4, 31)
        Me.OptionsGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.OptionsGroup.Name = StringTable2.GetString(858420492)
        Me.OptionsGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.OptionsGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionsGroup.Size = New System.Drawing.Size(300, 52)
        Me.OptionsGroup.TabIndex = 25
        Me.OptionsGroup.TabStop = False
        Me.OptionsGroup.Text = StringTable2.GetString(858419864)
        '
        'FilterComboBox
        '
        Me.FilterComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.FilterComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.FilterComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FilterComboBox.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterComboBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.FilterComboBox.Location = New System.Drawing.Point(12, 17)
        Me.FilterComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.FilterComboBox.Name = StringTable2.GetString(858420510)
        Me.FilterComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FilterComboBox.Size = New System.Drawing.Size(276, 25)
        Me.FilterComboBox.TabIndex = 12
        '
        'RefreshButton
        '
        Me.RefreshButton.BackColor = System.Drawing.SystemColors.Control
        Me.RefreshButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.RefreshButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RefreshButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RefreshButton.Location = New System.Drawing.Point(4, 193)
        Me.RefreshButton.Margin = New System.Windows.Forms.Padding(4)
        Me.RefreshButton.Name = StringTable2.GetString(858420715)
        Me.RefreshButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RefreshButton.Size = New System.Drawing.Size(297, 26)
        Me.RefreshButton.TabIndex = 28
        Me.RefreshButton.Text = StringTable2.GetString(858420731)
        Me.RefreshButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.RefreshButton.UseVisualStyleBackColor = False
        '
        'ExportButton
        '
        Me.ExportButton.BackColor = System.Drawing.SystemColors.Control
        Me.ExportButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExportButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExportButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExportButton.Location = New System.Drawing.Point(4, 167)
        Me.ExportButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ExportButton.Name = StringTable2.GetString(858420684)
        Me.ExportButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExportButton.Size = New System.Drawing.Size(297, 26)
        Me.ExportButton.TabIndex = 27
        Me.ExportButton.Text = StringTable2.GetString(858420642)
        Me.ExportButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ExportButton.UseVisualStyleBackColor = False
        '
        'AddButton
        '
        Me.AddButton.BackColor = System.Drawing.SystemColors.Control
        Me.AddButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.AddButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AddButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AddButton.Image = CType(resources.GetObject(StringTable2.GetString(858420662)), System.Drawing.Image)
        Me.AddButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.AddButton.Location = New System.Drawing.Point(20, 704)
        Me.AddButton.Margin = New System.Windows.Forms.Padding(4)
        Me.AddButton.Name = StringTable2.GetString(858420619)
        Me.AddButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AddButton.Size = New System.Drawing.Size(300, 26)
        Me.AddButton.TabIndex = 96
        Me.AddButton.Text = StringTable2.GetString(858419389)
        Me.AddButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.AddButton.UseVisualStyleBackColor = False
        Me.AddButton.Visible = False
        '
        'MainToolStrip
        '
        Me.MainToolStrip.BackColor = System.Drawing.Color.White
        Me.MainToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripOpenButton, Me.ToolStripSaveButton, Me.ToolStripSplitMenuButton, Me.SearchTextBox})
        Me.MainToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.MainToolStrip.Name = StringTable2.GetString(858405108)
        Me.MainToolStrip.Size = New System.Drawing.Size(1924, 63)
        Me.MainToolStrip.TabIndex = 122
        Me.MainToolStrip.Text = StringTable2.GetString(858405108)
        Me.MainToolStrip.Visible = False
        '
        'ToolStripOpenButton
        '
        Me.ToolStripOpenButton.AutoSize = False
        Me.ToolStripOpenButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripOpenButton.Image = CType(resources.GetObject(StringTable2.GetString(858405061)), System.Drawing.Image)
        Me.ToolStripOpenButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripOpenButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripOpenButton.Name = StringTable2.GetString(858405030)
        Me.ToolStripOpenButton.Size = New System.Drawing.Size(60, 60)
        Me.ToolStripOpenButton.Text = StringTable2.GetString(858405049)
        '
        'ToolStripSaveButton
        '
        Me.ToolStripSaveButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripSaveButton.Image = CType(resources.GetObject(StringTable2.GetString(858404997)), System.Drawing.Image)
        Me.ToolStripSaveButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSaveButton.Name = StringTable2.GetString(858405734)
        Me.ToolStripSaveButton.Size = New System.Drawing.Size(23, 60)
        Me.ToolStripSaveButton.Text = StringTable2.GetString(858405753)
        '
        'ToolStripSplitMenuButton
        '
        Me.ToolStripSplitMenuButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitMenuItem, Me.SettingsMenuItem})
        Me.ToolStripSplitMenuButton.Name = StringTable2.GetString(858405715)
        Me.ToolStripSplitMenuButton.Size = New System.Drawing.Size(16, 60)
        Me.ToolStripSplitMenuButton.Visible = False
        '
        'ExitMenuItem
        '
        Me.ExitMenuItem.Name = StringTable2.GetString(858405673)
        Me.ExitMenuItem.Size = New System.Drawing.Size(128, 24)
        Me.ExitMenuItem.Text = StringTable2.GetString(858405643)
        '
        'SettingsMenuItem
        '
        Me.SettingsMenuItem.Name = StringTable2.GetString(858405652)
        Me.SettingsMenuItem.Size = New System.Drawing.Size(128, 24)
        Me.SettingsMenuItem.Text = StringTable2.GetString(858405879)
        '
        'SearchTextBox
        '
        Me.SearchTextBox.BackColor = System.Drawing.Color.White
        Me.SearchTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SearchTextBox.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 7.2!, System.Drawing.FontStyle.Bold)
        Me.SearchTextBox.Name = StringTable2.GetString(858405825)
        Me.SearchTextBox.ReadOnly = True
        Me.SearchTextBox.Size = New System.Drawing.Size(1600, 63)
        Me.SearchTextBox.Text = StringTable2.GetString(858405849)
        '
        'StatusPanel
        '
        Me.StatusPanel.Controls.Add(Me.ApplyButton)
        Me.StatusPanel.Controls.Add(Me.NotesGroup)
        Me.StatusPanel.Controls.Add(Me.BackButton)
        Me.StatusPanel.Controls.Add(Me.NextButton)
        Me.StatusPanel.Controls.Add(Me.ToolbarGroup)
        Me.StatusPanel.Controls.Add(Me.HintButton)
        Me.StatusPanel.Controls.Add(Me.LegendGroup)
        Me.StatusPanel.Location = New System.Drawing.Point(1481, 111)
        Me.StatusPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.StatusPanel.Name = StringTable2.GetString(858420634)
        Me.StatusPanel.Size = New System.Drawing.Size(309, 244)
        Me.StatusPanel.TabIndex = 124
        Me.StatusPanel.Visible = False
        '
        'ApplyButton
        '
        Me.ApplyButton.BackColor = System.Drawing.SystemColors.Control
        Me.ApplyButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ApplyButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplyButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ApplyButton.Image = CType(resources.GetObject(StringTable2.GetString(858420325)), System.Drawing.Image)
        Me.ApplyButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ApplyButton.Location = New System.Drawing.Point(7, 155)
        Me.ApplyButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ApplyButton.Name = StringTable2.GetString(858420290)
        Me.ApplyButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ApplyButton.Size = New System.Drawing.Size(297, 26)
        Me.ApplyButton.TabIndex = 33
        Me.ApplyButton.Text = StringTable2.GetString(858419389)
        Me.ApplyButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ApplyButton.UseVisualStyleBackColor = False
        '
        'NotesGroup
        '
        Me.NotesGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.NotesGroup.Controls.Add(Me.UnitComboBox)
        Me.NotesGroup.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NotesGroup.ForeColor = System.Drawing.Color.White
        Me.NotesGroup.Location = New System.Drawing.Point(4, 101)
        Me.NotesGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.NotesGroup.Name = StringTable2.GetString(858420305)
        Me.NotesGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.NotesGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NotesGroup.Size = New System.Drawing.Size(297, 50)
        Me.NotesGroup.TabIndex = 32
        Me.NotesGroup.TabStop = False
        Me.NotesGroup.Text = StringTable2.GetString(858420260)
        '
        'UnitComboBox
        '
        Me.UnitComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.UnitComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.UnitComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UnitComboBox.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UnitComboBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.UnitComboBox.Location = New System.Drawing.Point(12, 17)
        Me.UnitComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.UnitComboBox.Name = StringTable2.GetString(858420276)
        Me.UnitComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UnitComboBox.Size = New System.Drawing.Size(276, 25)
        Me.UnitComboBox.TabIndex = 10
        '
        'BackButton
        '
        Me.BackButton.BackColor = System.Drawing.SystemColors.Control
        Me.BackButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.BackButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BackButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BackButton.Location = New System.Drawing.Point(3, 214)
        Me.BackButton.Margin = New System.Windows.Forms.Padding(4)
        Me.BackButton.Name = StringTable2.GetString(858420231)
        Me.BackButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BackButton.Size = New System.Drawing.Size(300, 26)
        Me.BackButton.TabIndex = 31
        Me.BackButton.Text = StringTable2.GetString(858420563)
        Me.BackButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BackButton.UseVisualStyleBackColor = False
        '
        'NextButton
        '
        Me.NextButton.BackColor = System.Drawing.SystemColors.Control
        Me.NextButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.NextButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NextButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NextButton.Location = New System.Drawing.Point(3, 185)
        Me.NextButton.Margin = New System.Windows.Forms.Padding(4)
        Me.NextButton.Name = StringTable2.GetString(858420245)
        Me.NextButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NextButton.Size = New System.Drawing.Size(300, 26)
        Me.NextButton.TabIndex = 30
        Me.NextButton.Text = StringTable2.GetString(858420459)
        Me.NextButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.NextButton.UseVisualStyleBackColor = False
        '
        'ToolbarGroup
        '
        Me.ToolbarGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ToolbarGroup.Controls.Add(Me.TypeComboBox)
        Me.ToolbarGroup.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolbarGroup.ForeColor = System.Drawing.Color.White
        Me.ToolbarGroup.Location = New System.Drawing.Point(4, 0)
        Me.ToolbarGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.ToolbarGroup.Name = StringTable2.GetString(858420468)
        Me.ToolbarGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.ToolbarGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ToolbarGroup.Size = New System.Drawing.Size(300, 50)
        Me.ToolbarGroup.TabIndex = 25
        Me.ToolbarGroup.TabStop = False
        Me.ToolbarGroup.Text = StringTable2.GetString(858400443)
        '
        'TypeComboBox
        '
        Me.TypeComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.TypeComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.TypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TypeComboBox.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TypeComboBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TypeComboBox.Location = New System.Drawing.Point(12, 17)
        Me.TypeComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.TypeComboBox.Name = StringTable2.GetString(858420427)
        Me.TypeComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TypeComboBox.Size = New System.Drawing.Size(276, 25)
        Me.TypeComboBox.TabIndex = 12
        '
        'HintButton
        '
        Me.HintButton.BackColor = System.Drawing.SystemColors.Control
        Me.HintButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.HintButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HintButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HintButton.Location = New System.Drawing.Point(4, 108)
        Me.HintButton.Margin = New System.Windows.Forms.Padding(4)
        Me.HintButton.Name = StringTable2.GetString(858420440)
        Me.HintButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HintButton.Size = New System.Drawing.Size(300, 26)
        Me.HintButton.TabIndex = 27
        Me.HintButton.Text = StringTable2.GetString(858423142)
        Me.HintButton.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.HintButton.UseVisualStyleBackColor = False
        '
        'LegendGroup
        '
        Me.LegendGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LegendGroup.Controls.Add(Me.ThemeComboBox)
        Me.LegendGroup.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LegendGroup.ForeColor = System.Drawing.Color.White
        Me.LegendGroup.Location = New System.Drawing.Point(4, 50)
        Me.LegendGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.LegendGroup.Name = StringTable2.GetString(858420394)
        Me.LegendGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.LegendGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LegendGroup.Size = New System.Drawing.Size(300, 50)
        Me.LegendGroup.TabIndex = 24
        Me.LegendGroup.TabStop = False
        Me.LegendGroup.Text = StringTable2.GetString(858420409)
        '
        'ThemeComboBox
        '
        Me.ThemeComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.ThemeComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.ThemeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ThemeComboBox.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ThemeComboBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ThemeComboBox.Location = New System.Drawing.Point(12, 17)
        Me.ThemeComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.ThemeComboBox.Name = StringTable2.GetString(858420362)
        Me.ThemeComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ThemeComboBox.Size = New System.Drawing.Size(276, 25)
        Me.ThemeComboBox.TabIndex = 10
        '
        'GetMainPanel
        '
        Me.GetMainPanel.Controls.Add(Me.GetOptionsGroup)
        Me.GetMainPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.GetMainPanel.Location = New System.Drawing.Point(0, 0)
        Me.GetMainPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.GetMainPanel.Name = StringTable2.GetString(858420379)
        Me.GetMainPanel.Size = New System.Drawing.Size(1371, 75)
        Me.GetMainPanel.TabIndex = 125
        Me.GetMainPanel.Visible = False
        '
        'GetOptionsGroup
        '
        Me.GetOptionsGroup.Controls.Add(Me.GetTitleLabel)
        Me.GetOptionsGroup.Controls.Add(Me.GetSubtitleLabel)
        Me.GetOptionsGroup.Controls.Add(Me.GetThumbnailPicture)
        Me.GetOptionsGroup.Controls.Add(Me.GetFifthRadio)
        Me.GetOptionsGroup.Controls.Add(Me.GetFirstRadio)
        Me.GetOptionsGroup.Controls.Add(Me.GetSecondRadio)
        Me.GetOptionsGroup.Controls.Add(Me.GetThirdRadio)
        Me.GetOptionsGroup.Controls.Add(Me.GetFourthRadio)
        Me.GetOptionsGroup.Controls.Add(Me.GetLogoPicture)
        Me.GetOptionsGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetOptionsGroup.Location = New System.Drawing.Point(0, 0)
        Me.GetOptionsGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.GetOptionsGroup.Name = StringTable2.GetString(858421097)
        Me.GetOptionsGroup.Padding = New System.Windows.Forms.Padding(4)
        Me.GetOptionsGroup.Size = New System.Drawing.Size(1371, 75)
        Me.GetOptionsGroup.TabIndex = 98
        Me.GetOptionsGroup.TabStop = False
        '
        'GetTitleLabel
        '
        Me.GetTitleLabel.AutoSize = True
        Me.GetTitleLabel.Font = New System.Drawing.Font(StringTable2.GetString(858420150), 8.25!, System.Drawing.FontStyle.Bold)
        Me.GetTitleLabel.Location = New System.Drawing.Point(1529, 44)
        Me.GetTitleLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GetTitleLabel.Name = StringTable2.GetString(858396603)
        Me.GetTitleLabel.Size = New System.Drawing.Size(566, 17)
        Me.GetTitleLabel.TabIndex = 96
        Me.GetTitleLabel.Text = StringTable2.GetString(858421119)
        '
        'GetSubtitleLabel
        '
        Me.GetSubtitleLabel.AutoSize = True
        Me.GetSubtitleLabel.Font = New System.Drawing.Font(StringTable2.GetString(858420150), 8.25!, System.Drawing.FontStyle.Bold)
        Me.GetSubtitleLabel.Location = New System.Drawing.Point(1529, 21)
        Me.GetSubtitleLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GetSubtitleLabel.Name = StringTable2.GetString(858396422)
        Me.GetSubtitleLabel.Size = New System.Drawing.Size(319, 17)
        Me.GetSubtitleLabel.TabIndex = 95
        Me.GetSubtitleLabel.Text = StringTable2.GetString(858421010)
        '
        'GetThumbnailPicture
        '
        Me.GetThumbnailPicture.Image = CType(resources.GetObject(StringTable2.GetString(858421187)), System.Drawing.Image)
        Me.GetThumbnailPicture.Location = New System.Drawing.Point(1467, 18)
        Me.GetThumbnailPicture.Margin = New System.Windows.Forms.Padding(4)
        Me.GetThumbnailPicture.Name = StringTable2.GetString(858421211)
        Me.GetThumbnailPicture.Size = New System.Drawing.Size(53, 49)
        Me.GetThumbnailPicture.TabIndex = 94
        Me.GetThumbnailPicture.TabStop = False
        '
        'GetFifthRadio
        '
        Me.GetFifthRadio.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.GetFifthRadio.AutoSize = True
        Me.GetFifthRadio.Font = New System.Drawing.Font(StringTable2.GetString(858420150), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetFifthRadio.Location = New System.Drawing.Point(560, 31)
        Me.GetFifthRadio.Margin = New System.Windows.Forms.Padding(4)
        Me.GetFifthRadio.Name = StringTable2.GetString(858421161)
        Me.GetFifthRadio.Size = New System.Drawing.Size(154, 21)
        Me.GetFifthRadio.TabIndex = 93
        Me.GetFifthRadio.Text = StringTable2.GetString(858421179)
        Me.GetFifthRadio.UseVisualStyleBackColor = True
        '
        'GetFirstRadio
        '
        Me.GetFirstRadio.AutoSize = True
        Me.GetFirstRadio.Font = New System.Drawing.Font(StringTable2.GetString(858420150), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetFirstRadio.Location = New System.Drawing.Point(773, 31)
        Me.GetFirstRadio.Margin = New System.Windows.Forms.Padding(4)
        Me.GetFirstRadio.Name = StringTable2.GetString(858421138)
        Me.GetFirstRadio.Size = New System.Drawing.Size(170, 21)
        Me.GetFirstRadio.TabIndex = 92
        Me.GetFirstRadio.Text = StringTable2.GetString(858420834)
        Me.GetFirstRadio.UseVisualStyleBackColor = True
        '
        'GetSecondRadio
        '
        Me.GetSecondRadio.AutoSize = True
        Me.GetSecondRadio.Font = New System.Drawing.Font(StringTable2.GetString(858420150), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetSecondRadio.Location = New System.Drawing.Point(1203, 31)
        Me.GetSecondRadio.Margin = New System.Windows.Forms.Padding(4)
        Me.GetSecondRadio.Name = StringTable2.GetString(858420856)
        Me.GetSecondRadio.Size = New System.Drawing.Size(166, 21)
        Me.GetSecondRadio.TabIndex = 91
        Me.GetSecondRadio.Text = StringTable2.GetString(858420811)
        Me.GetSecondRadio.UseVisualStyleBackColor = True
        '
        'GetThirdRadio
        '
        Me.GetThirdRadio.AutoSize = True
        Me.GetThirdRadio.Font = New System.Drawing.Font(StringTable2.GetString(858420150), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetThirdRadio.Location = New System.Drawing.Point(987, 31)
        Me.GetThirdRadio.Margin = New System.Windows.Forms.Padding(4)
        Me.GetThirdRadio.Name = StringTable2.GetString(858420771)
        Me.GetThirdRadio.Size = New System.Drawing.Size(127, 21)
        Me.GetThirdRadio.TabIndex = 90
        Me.GetThirdRadio.Text = StringTable2.GetString(858420783)
        Me.GetThirdRadio.UseVisualStyleBackColor = True
        '
        'GetFourthRadio
        '
        Me.GetFourthRadio.AutoSize = True
        Me.GetFourthRadio.Checked = True
        Me.GetFourthRadio.Font = New System.Drawing.Font(StringTable2.GetString(858420150), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetFourthRadio.Location = New System.Drawing.Point(347, 31)
        Me.GetFourthRadio.Margin = New System.Windows.Forms.Padding(4)
        Me.GetFourthRadio.Name = StringTable2.GetString(858420738)
        Me.GetFourthRadio.Size = New System.Drawing.Size(134, 21)
        Me.GetFourthRadio.TabIndex = 89
        Me.GetFourthRadio.TabStop = True
        Me.GetFourthRadio.Text = StringTable2.GetString(858420748)
        Me.GetFourthRadio.UseVisualStyleBackColor = True
        '
        'GetLogoPicture
        '
        Me.GetLogoPicture.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetLogoPicture.Image = CType(resources.GetObject(StringTable2.GetString(858405353)), System.Drawing.Image)
        Me.GetLogoPicture.Location = New System.Drawing.Point(19, 18)
        Me.GetLogoPicture.Margin = New System.Windows.Forms.Padding(4)
        Me.GetLogoPicture.Name = StringTable2.GetString(858405372)
        Me.GetLogoPicture.Size = New System.Drawing.Size(173, 44)
        Me.GetLogoPicture.TabIndex = 88
        Me.GetLogoPicture.TabStop = False
        '
        'GetFooterLabel
        '
        Me.GetFooterLabel.AutoSize = True
        Me.GetFooterLabel.Font = New System.Drawing.Font(StringTable2.GetString(858395664), 8.25!, System.Drawing.FontStyle.Bold)
        Me.GetFooterLabel.Location = New System.Drawing.Point(2023, 410)
        Me.GetFooterLabel.Name = StringTable2.GetString(858405442)
        Me.GetFooterLabel.Size = New System.Drawing.Size(99, 16)
        Me.GetFooterLabel.TabIndex = 130
        Me.GetFooterLabel.Text = StringTable2.GetString(858405457)
        Me.GetFooterLabel.Visible = False
        '
        'MainForm10
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1371, 750)
        Me.Controls.Add(Me.GetBottomPanel)
        Me.Controls.Add(Me.GetFooterLabel)
        Me.Controls.Add(Me.GetClickPicture)
        Me.Controls.Add(Me.GetMainPanel)
        Me.Controls.Add(Me.StatusPanel)
        Me.Controls.Add(Me.MainToolStrip)
        Me.Controls.Add(Me.AddButton)
        Me.Controls.Add(Me.TitleTextBox)
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.MainPanel)
        Me.Controls.Add(Me.SpacerPanel)
        Me.Controls.Add(Me.ToolbarPanel)
        Me.Controls.Add(Me.SearchPanel)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.MainLayout)
        Me.Controls.Add(Me.SidePanel)
        Me.Icon = CType(resources.GetObject(StringTable2.GetString(858396091)), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = StringTable2.GetString(858420961)
        Me.Text = StringTable2.GetString(858420961)
        Me.MainLayout.ResumeLayout(False)
        CType(Me.EntryGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolsContextMenu.ResumeLayout(False)
        Me.SortGroup.ResumeLayout(False)
        Me.FilterGroup.ResumeLayout(False)
        Me.RowContextMenu.ResumeLayout(False)
        CType(Me.GetClickPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GetBottomPanel.ResumeLayout(False)
        CType(Me.GalleryPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderPanel.ResumeLayout(False)
        Me.FooterGroup.ResumeLayout(False)
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SearchPanel.ResumeLayout(False)
        Me.SearchGroup.ResumeLayout(False)
        Me.OptionsGroup2.ResumeLayout(False)
        Me.ActionsGroup.ResumeLayout(False)
        Me.ToolbarPanel.ResumeLayout(False)
        Me.SidePanel.ResumeLayout(False)
        Me.SpacerPanel.ResumeLayout(False)
        CType(Me.RecordsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RowContextMenu2.ResumeLayout(False)
        Me.MainPanel.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.DetailsGroup.ResumeLayout(False)
        Me.OptionsGroup.ResumeLayout(False)
        Me.MainToolStrip.ResumeLayout(False)
        Me.MainToolStrip.PerformLayout()
        Me.StatusPanel.ResumeLayout(False)
        Me.NotesGroup.ResumeLayout(False)
        Me.ToolbarGroup.ResumeLayout(False)
        Me.LegendGroup.ResumeLayout(False)
        Me.GetMainPanel.ResumeLayout(False)
        Me.GetOptionsGroup.ResumeLayout(False)
        Me.GetOptionsGroup.PerformLayout()
        CType(Me.GetThumbnailPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GetLogoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
