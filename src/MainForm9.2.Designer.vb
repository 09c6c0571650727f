Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla  mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm9))
        Me.InputBox = New System.Windows.Forms.TextBox
        Me.HelpTooltip = New System.Windows.Forms.ToolTip(Me._components)
        Me.ApplyButton = New System.Windows.Forms.Button
        Me.FooterButton = New System.Windows.Forms.Button
        Me.CancelButton = New System.Windows.Forms.Button
        Me.ExportButton = New System.Windows.Forms.Button
        Me.ExtraComboBox = New System.Windows.Forms.ComboBox
        Me.ContentPanel = New System.Windows.Forms.Panel
        Me.GalleryPanel = New Nevron.UI.WinForm.Controls.NGalleryPanel
        Me.GalleryItem01 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryImages = New System.Windows.Forms.ImageList(Me._components)
        Me.GalleryItem02 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem03 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem04 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem05 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem06 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem07 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem08 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem09 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem10 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem11 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem12 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem13 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem14 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem15 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem16 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem17 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem18 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem19 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem20 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem21 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem22 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem23 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem24 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem25 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem26 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem27 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem28 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem29 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem30 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem31 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem32 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem33 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem34 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem35 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem36 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem37 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem38 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem39 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem40 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem41 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem42 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem43 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem44 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItem45 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryPicture = New System.Windows.Forms.PictureBox
        Me.ResultsGrid = New System.Windows.Forms.DataGridView
        Me.RowContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ViewMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ChartControl = New Gigasoft.ProEssentials.Pego
        Me.SecondaryChart = New Gigasoft.ProEssentials.Pe3do
        Me.AnnotatedChart = New Gigasoft.ProEssentials.Pesgo
        Me.IconList = New System.Windows.Forms.ImageList(Me._components)
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.PrintDialogBox = New System.Windows.Forms.PrintDialog
        Me.ColorPicker = New System.Windows.Forms.ColorDialog
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.ScaleComboBox = New System.Windows.Forms.ComboBox
        Me.OpenFileDialogBox = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialogBox = New System.Windows.Forms.SaveFileDialog
        Me.FontPicker = New System.Windows.Forms.FontDialog
        Me.SecondaryComboBox = New System.Windows.Forms.ComboBox
        Me.OptionsGroup = New System.Windows.Forms.GroupBox
        Me.PrimaryButton = New Nevron.UI.WinForm.Controls.NButton
        Me.PreviewButton = New System.Windows.Forms.Button
        Me.LayoutComboBox = New System.Windows.Forms.ComboBox
        Me.ThemeGroup = New System.Windows.Forms.GroupBox
        Me.ModeComboBox = New System.Windows.Forms.ComboBox
        Me.ExportGroup = New System.Windows.Forms.GroupBox
        Me.MainPanel = New System.Windows.Forms.Panel
        Me.NotesBox = New System.Windows.Forms.RichTextBox
        Me.SidePanel = New System.Windows.Forms.Panel
        Me.SettingsGroup = New System.Windows.Forms.GroupBox
        Me.SubmitButton = New System.Windows.Forms.Button
        Me.FilterComboBox = New System.Windows.Forms.ComboBox
        Me.PrintButton = New System.Windows.Forms.Button
        Me.LogoImage = New System.Windows.Forms.PictureBox
        Me.CaptionLabel = New System.Windows.Forms.Label
        Me.PreviewImage = New System.Windows.Forms.PictureBox
        Me.FilterGroup = New System.Windows.Forms.GroupBox
        Me.CloseButton = New System.Windows.Forms.Button
        Me.ExtraButton = New System.Windows.Forms.Button
        Me.HelpButton = New System.Windows.Forms.Button
        Me.FooterPanel = New System.Windows.Forms.Panel
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.SubtitleLabel = New System.Windows.Forms.Label
        Me.ThumbnailImage = New System.Windows.Forms.PictureBox
        Me.MainToolStrip = New System.Windows.Forms.ToolStrip
        Me.ToolbarButton = New System.Windows.Forms.ToolStripButton
        Me.SecondToolbarButton = New System.Windows.Forms.ToolStripButton
        Me.ToolbarSplitButton = New System.Windows.Forms.ToolStripSplitButton
        Me.FileMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SearchBox = New System.Windows.Forms.ToolStripTextBox
        Me.SecondApplyButton = New System.Windows.Forms.Button
        Me.SecondCancelButton = New System.Windows.Forms.Button
        Me.GalleryLabel = New System.Windows.Forms.Label
        ' Names the code gives to controls created above under other names: the two other charts,
        ' the sort list, the options group, the guided-mode group with its pairing button, and the
        ' close-template button (ChartForm's ResizeButton, which takes the same tooltip).
        Me.AlternateChart = Me.ChartControl : Me.SecondChart = Me.ChartControl : Me.GraphView = Me.ChartControl : Me.ChartGraph = Me.ChartControl
        Me.OverlayChart = Me.SecondaryChart : Me.ThirdChart = Me.SecondaryChart : Me.PlotView = Me.SecondaryChart : Me.ChartDialog = Me.SecondaryChart
        Me.SortComboBox = Me.FilterComboBox
        Me.CaseLabel = Me.OptionsGroup
        Me.PairingButton = Me.ExtraButton
        Me.ReductionCaption = Me.FilterGroup
        Me.ReductionControl = Me.FooterButton
        Me.ClusteringControl = New System.Windows.Forms.Control
        Me.ClusterInstructionsControl = New System.Windows.Forms.Control
        Me.HideGridOptionsControl = New System.Windows.Forms.Control
        Me.GridOptionsControl = New System.Windows.Forms.Control
        Me.ToggleProgressBar = New System.Windows.Forms.Control
        Me.MainTitleBox = New System.Windows.Forms.Control
        Me.ContentPanel.SuspendLayout()
        CType(Me.GalleryPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GalleryPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RowContextMenu.SuspendLayout()
        Me.OptionsGroup.SuspendLayout()
        Me.MainPanel.SuspendLayout()
        Me.SidePanel.SuspendLayout()
        Me.SettingsGroup.SuspendLayout()
        CType(Me.LogoImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PreviewImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FilterGroup.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        CType(Me.ThumbnailImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'InputBox
        '
        Me.InputBox.AcceptsReturn = True
        Me.InputBox.BackColor = System.Drawing.Color.White
        Me.InputBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.InputBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.InputBox.Font = New System.Drawing.Font(StringTable2.awk(858400784), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InputBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.InputBox.Location = New System.Drawing.Point(4, 815)
        Me.InputBox.Margin = New System.Windows.Forms.Padding(4)
        Me.InputBox.MaxLength = 0
        Me.InputBox.Name = StringTable2.awk(858402414)
        Me.InputBox.ReadOnly = True
        Me.InputBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InputBox.Size = New System.Drawing.Size(1053, 14)
        Me.InputBox.TabIndex = 76
        Me.InputBox.Text = StringTable2.awk(858402430)
        '
        'ApplyButton
        '
        Me.ApplyButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ApplyButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ApplyButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplyButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ApplyButton.Image = CType(resources.GetObject(StringTable2.awk(858402379)), System.Drawing.Image)
        Me.ApplyButton.Location = New System.Drawing.Point(179, 1)
        Me.ApplyButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ApplyButton.Name = StringTable2.awk(858402339)
        Me.ApplyButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ApplyButton.Size = New System.Drawing.Size(49, 46)
        Me.ApplyButton.TabIndex = 71
        Me.ApplyButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpTooltip.SetToolTip(Me.ApplyButton, StringTable2.awk(858402353))
        Me.ApplyButton.UseVisualStyleBackColor = False
        '
        'FooterButton
        '
        Me.FooterButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.FooterButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.FooterButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FooterButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FooterButton.Image = CType(resources.GetObject(StringTable2.awk(858400954)), System.Drawing.Image)
        Me.FooterButton.Location = New System.Drawing.Point(119, 1)
        Me.FooterButton.Margin = New System.Windows.Forms.Padding(4)
        Me.FooterButton.Name = StringTable2.awk(858400908)
        Me.FooterButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FooterButton.Size = New System.Drawing.Size(49, 46)
        Me.FooterButton.TabIndex = 72
        Me.FooterButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpTooltip.SetToolTip(Me.FooterButton, StringTable2.awk(858402318))
        Me.FooterButton.UseVisualStyleBackColor = False
        '
        'CancelButton
        '
        Me.CancelButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelButton.Enabled = False
        Me.CancelButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelButton.Image = CType(resources.GetObject(StringTable2.awk(858402503)), System.Drawing.Image)
        Me.CancelButton.Location = New System.Drawing.Point(59, 1)
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(4)
        Me.CancelButton.Name = StringTable2.awk(858402524)
        Me.CancelButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelButton.Size = New System.Drawing.Size(49, 46)
        Me.CancelButton.TabIndex = 74
        Me.CancelButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpTooltip.SetToolTip(Me.CancelButton, StringTable2.awk(858402483))
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'ExportButton
        '
        Me.ExportButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ExportButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExportButton.Enabled = False
        Me.ExportButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExportButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExportButton.Image = CType(resources.GetObject(StringTable2.awk(858402453)), System.Drawing.Image)
        Me.ExportButton.Location = New System.Drawing.Point(1, 1)
        Me.ExportButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ExportButton.Name = StringTable2.awk(858399084)
        Me.ExportButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExportButton.Size = New System.Drawing.Size(49, 46)
        Me.ExportButton.TabIndex = 76
        Me.ExportButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpTooltip.SetToolTip(Me.ExportButton, StringTable2.awk(858399101))
        Me.ExportButton.UseVisualStyleBackColor = False
        '
        'ExtraComboBox
        '
        Me.ExtraComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.ExtraComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExtraComboBox.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExtraComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ExtraComboBox.Location = New System.Drawing.Point(152, 27)
        Me.ExtraComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.ExtraComboBox.Name = StringTable2.awk(858399069)
        Me.ExtraComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExtraComboBox.Size = New System.Drawing.Size(53, 25)
        Me.ExtraComboBox.TabIndex = 70
        Me.HelpTooltip.SetToolTip(Me.ExtraComboBox, StringTable2.awk(858399024))
        Me.ExtraComboBox.Visible = False
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.GalleryPanel)
        Me.ContentPanel.Location = New System.Drawing.Point(1067, 66)
        Me.ContentPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ContentPanel.Name = StringTable2.awk(858399200)
        Me.ContentPanel.Size = New System.Drawing.Size(163, 711)
        Me.ContentPanel.TabIndex = 124
        Me.HelpTooltip.SetToolTip(Me.ContentPanel, StringTable2.awk(858399223))
        '
        'GalleryPanel
        '
        Me.GalleryPanel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GalleryPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GalleryPanel.ItemLayout = CType(0, Nevron.UI.WinForm.Controls.GalleryPanelLayout)
        Me.GalleryPanel.Items.AddRange(New Nevron.UI.WinForm.Controls.NGalleryItem() {Me.GalleryItem01, Me.GalleryItem02, Me.GalleryItem03, Me.GalleryItem04, Me.GalleryItem05, Me.GalleryItem06, Me.GalleryItem07, Me.GalleryItem08, Me.GalleryItem09, Me.GalleryItem10, Me.GalleryItem11, Me.GalleryItem12, Me.GalleryItem13, Me.GalleryItem14, Me.GalleryItem15, Me.GalleryItem16, Me.GalleryItem17, Me.GalleryItem18, Me.GalleryItem19, Me.GalleryItem20, Me.GalleryItem21, Me.GalleryItem22, Me.GalleryItem23, Me.GalleryItem24, Me.GalleryItem25, Me.GalleryItem26, Me.GalleryItem27, Me.GalleryItem28, Me.GalleryItem29, Me.GalleryItem30, Me.GalleryItem31, Me.GalleryItem32, Me.GalleryItem33, Me.GalleryItem34, Me.GalleryItem35, Me.GalleryItem36, Me.GalleryItem37, Me.GalleryItem38, Me.GalleryItem39, Me.GalleryItem40, Me.GalleryItem41, Me.GalleryItem42, Me.GalleryItem43, Me.GalleryItem44, Me.GalleryItem45})
        Me.GalleryPanel.ItemSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryPanel.Location = New System.Drawing.Point(0, 0)
        Me.GalleryPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GalleryPanel.Name = StringTable2.awk(858399192)
        Me.GalleryPanel.Palette.Scheme = CType(0, Nevron.UI.WinForm.Controls.ColorScheme)
        Me.GalleryPanel.Size = New System.Drawing.Size(163, 711)
        Me.GalleryPanel.TabIndex = 1
        Me.GalleryPanel.Text = StringTable2.awk(858399192)
        Me.GalleryPanel.TooltipInfo.InitialDelay = 10
        Me.GalleryPanel.VScrollVisibility = CType(2, Nevron.UI.ScrollVisibility)
        '
        'GalleryItem01
        '
        Me.GalleryItem01.Label.ImageIndex = 0
        Me.GalleryItem01.Label.ImageList = Me.GalleryImages
        Me.GalleryItem01.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem01.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem01.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryImages
        '
        Me.GalleryImages.ImageStream = CType(resources.GetObject(StringTable2.awk(858399149)), System.Windows.Forms.ImageListStreamer)
        Me.GalleryImages.TransparentColor = System.Drawing.Color.Transparent
        Me.GalleryImages.Images.SetKeyName(0, StringTable2.awk(858399120))
        Me.GalleryImages.Images.SetKeyName(1, StringTable2.awk(858398823))
        Me.GalleryImages.Images.SetKeyName(2, StringTable2.awk(858398842))
        Me.GalleryImages.Images.SetKeyName(3, StringTable2.awk(858398793))
        Me.GalleryImages.Images.SetKeyName(4, StringTable2.awk(858398812))
        Me.GalleryImages.Images.SetKeyName(5, StringTable2.awk(858398783))
        Me.GalleryImages.Images.SetKeyName(6, StringTable2.awk(858398736))
        Me.GalleryImages.Images.SetKeyName(7, StringTable2.awk(858398958))
        Me.GalleryImages.Images.SetKeyName(8, StringTable2.awk(858398922))
        Me.GalleryImages.Images.SetKeyName(9, StringTable2.awk(858398940))
        Me.GalleryImages.Images.SetKeyName(10, StringTable2.awk(858398897))
        Me.GalleryImages.Images.SetKeyName(11, StringTable2.awk(858398864))
        Me.GalleryImages.Images.SetKeyName(12, StringTable2.awk(858399602))
        Me.GalleryImages.Images.SetKeyName(13, StringTable2.awk(858399556))
        Me.GalleryImages.Images.SetKeyName(14, StringTable2.awk(858399581))
        Me.GalleryImages.Images.SetKeyName(15, StringTable2.awk(858399541))
        Me.GalleryImages.Images.SetKeyName(16, StringTable2.awk(858399506))
        Me.GalleryImages.Images.SetKeyName(17, StringTable2.awk(858399721))
        Me.GalleryImages.Images.SetKeyName(18, StringTable2.awk(858399688))
        Me.GalleryImages.Images.SetKeyName(19, StringTable2.awk(858399652))
        Me.GalleryImages.Images.SetKeyName(20, StringTable2.awk(858399678))
        Me.GalleryImages.Images.SetKeyName(21, StringTable2.awk(858399630))
        Me.GalleryImages.Images.SetKeyName(22, StringTable2.awk(858399328))
        Me.GalleryImages.Images.SetKeyName(23, StringTable2.awk(858399355))
        Me.GalleryImages.Images.SetKeyName(24, StringTable2.awk(858399320))
        Me.GalleryImages.Images.SetKeyName(25, StringTable2.awk(858399294))
        Me.GalleryImages.Images.SetKeyName(26, StringTable2.awk(858399249))
        Me.GalleryImages.Images.SetKeyName(27, StringTable2.awk(858399461))
        Me.GalleryImages.Images.SetKeyName(28, StringTable2.awk(858399428))
        Me.GalleryImages.Images.SetKeyName(29, StringTable2.awk(858399454))
        Me.GalleryImages.Images.SetKeyName(30, StringTable2.awk(858399414))
        Me.GalleryImages.Images.SetKeyName(31, StringTable2.awk(858399379))
        Me.GalleryImages.Images.SetKeyName(32, StringTable2.awk(858400115))
        Me.GalleryImages.Images.SetKeyName(33, StringTable2.awk(858400068))
        Me.GalleryImages.Images.SetKeyName(34, StringTable2.awk(858400093))
        Me.GalleryImages.Images.SetKeyName(35, StringTable2.awk(858400056))
        Me.GalleryImages.Images.SetKeyName(36, StringTable2.awk(858400023))
        Me.GalleryImages.Images.SetKeyName(37, StringTable2.awk(858400235))
        Me.GalleryImages.Images.SetKeyName(38, StringTable2.awk(858400197))
        Me.GalleryImages.Images.SetKeyName(39, StringTable2.awk(858400163))
        Me.GalleryImages.Images.SetKeyName(40, StringTable2.awk(858400180))
        Me.GalleryImages.Images.SetKeyName(41, StringTable2.awk(858400136))
        Me.GalleryImages.Images.SetKeyName(42, StringTable2.awk(858399849))
        Me.GalleryImages.Images.SetKeyName(43, StringTable2.awk(858399813))
        Me.GalleryImages.Images.SetKeyName(44, StringTable2.awk(858399832))
        '
        'GalleryItem02
        '
        Me.GalleryItem02.Label.ImageIndex = 1
        Me.GalleryItem02.Label.ImageList = Me.GalleryImages
        Me.GalleryItem02.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem02.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem02.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem03
        '
        Me.GalleryItem03.Label.ImageIndex = 2
        Me.GalleryItem03.Label.ImageList = Me.GalleryImages
        Me.GalleryItem03.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem03.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem03.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem04
        '
        Me.GalleryItem04.Label.ImageIndex = 3
        Me.GalleryItem04.Label.ImageList = Me.GalleryImages
        Me.GalleryItem04.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem04.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem04.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem05
        '
        Me.GalleryItem05.Label.ImageIndex = 4
        Me.GalleryItem05.Label.ImageList = Me.GalleryImages
        Me.GalleryItem05.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem05.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem05.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem06
        '
        Me.GalleryItem06.Label.ImageIndex = 5
        Me.GalleryItem06.Label.ImageList = Me.GalleryImages
        Me.GalleryItem06.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem06.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem06.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem07
        '
        Me.GalleryItem07.Label.ImageIndex = 6
        Me.GalleryItem07.Label.ImageList = Me.GalleryImages
        Me.GalleryItem07.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem07.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem07.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem08
        '
        Me.GalleryItem08.Label.ImageIndex = 7
        Me.GalleryItem08.Label.ImageList = Me.GalleryImages
        Me.GalleryItem08.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem08.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem08.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem09
        '
        Me.GalleryItem09.Label.ImageIndex = 8
        Me.GalleryItem09.Label.ImageList = Me.GalleryImages
        Me.GalleryItem09.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem09.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem09.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem10
        '
        Me.GalleryItem10.Label.ImageIndex = 9
        Me.GalleryItem10.Label.ImageList = Me.GalleryImages
        Me.GalleryItem10.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem10.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem10.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem11
        '
        Me.GalleryItem11.Label.ImageIndex = 10
        Me.GalleryItem11.Label.ImageList = Me.GalleryImages
        Me.GalleryItem11.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem11.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem11.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem12
        '
        Me.GalleryItem12.Label.ImageIndex = 11
        Me.GalleryItem12.Label.ImageList = Me.GalleryImages
        Me.GalleryItem12.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem12.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem12.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem13
        '
        Me.GalleryItem13.Label.ImageIndex = 12
        Me.GalleryItem13.Label.ImageList = Me.GalleryImages
        Me.GalleryItem13.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem13.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem13.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem14
        '
        Me.GalleryItem14.Label.ImageIndex = 13
        Me.GalleryItem14.Label.ImageList = Me.GalleryImages
        Me.GalleryItem14.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem14.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem14.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem15
        '
        Me.GalleryItem15.Label.ImageIndex = 14
        Me.GalleryItem15.Label.ImageList = Me.GalleryImages
        Me.GalleryItem15.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem15.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem15.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem16
        '
        Me.GalleryItem16.Label.ImageIndex = 15
        Me.GalleryItem16.Label.ImageList = Me.GalleryImages
        Me.GalleryItem16.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem16.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem16.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem17
        '
        Me.GalleryItem17.Label.ImageIndex = 16
        Me.GalleryItem17.Label.ImageList = Me.GalleryImages
        Me.GalleryItem17.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem17.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem17.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem18
        '
        Me.GalleryItem18.Label.ImageIndex = 17
        Me.GalleryItem18.Label.ImageList = Me.GalleryImages
        Me.GalleryItem18.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem18.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem18.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem19
        '
        Me.GalleryItem19.Label.ImageIndex = 18
        Me.GalleryItem19.Label.ImageList = Me.GalleryImages
        Me.GalleryItem19.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem19.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem19.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem20
        '
        Me.GalleryItem20.Label.ImageIndex = 19
        Me.GalleryItem20.Label.ImageList = Me.GalleryImages
        Me.GalleryItem20.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem20.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem20.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem21
        '
        Me.GalleryItem21.Label.ImageIndex = 20
        Me.GalleryItem21.Label.ImageList = Me.GalleryImages
        Me.GalleryItem21.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem21.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem21.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem22
        '
        Me.GalleryItem22.Label.ImageIndex = 21
        Me.GalleryItem22.Label.ImageList = Me.GalleryImages
        Me.GalleryItem22.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem22.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem22.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem23
        '
        Me.GalleryItem23.Label.ImageIndex = 22
        Me.GalleryItem23.Label.ImageList = Me.GalleryImages
        Me.GalleryItem23.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem23.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem23.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem24
        '
        Me.GalleryItem24.Label.ImageIndex = 23
        Me.GalleryItem24.Label.ImageList = Me.GalleryImages
        Me.GalleryItem24.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem24.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem24.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem25
        '
        Me.GalleryItem25.Label.ImageIndex = 24
        Me.GalleryItem25.Label.ImageList = Me.GalleryImages
        Me.GalleryItem25.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem25.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem25.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem26
        '
        Me.GalleryItem26.Label.ImageIndex = 25
        Me.GalleryItem26.Label.ImageList = Me.GalleryImages
        Me.GalleryItem26.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem26.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem26.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem27
        '
        Me.GalleryItem27.Label.ImageIndex = 26
        Me.GalleryItem27.Label.ImageList = Me.GalleryImages
        Me.GalleryItem27.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem27.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem27.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem28
        '
        Me.GalleryItem28.Label.ImageIndex = 27
        Me.GalleryItem28.Label.ImageList = Me.GalleryImages
        Me.GalleryItem28.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem28.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem28.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem29
        '
        Me.GalleryItem29.Label.ImageIndex = 28
        Me.GalleryItem29.Label.ImageList = Me.GalleryImages
        Me.GalleryItem29.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem29.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem29.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem30
        '
        Me.GalleryItem30.Label.ImageIndex = 29
        Me.GalleryItem30.Label.ImageList = Me.GalleryImages
        Me.GalleryItem30.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem30.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem30.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem31
        '
        Me.GalleryItem31.Label.ImageIndex = 30
        Me.GalleryItem31.Label.ImageList = Me.GalleryImages
        Me.GalleryItem31.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem31.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem31.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem32
        '
        Me.GalleryItem32.Label.ImageIndex = 31
        Me.GalleryItem32.Label.ImageList = Me.GalleryImages
        Me.GalleryItem32.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem32.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem32.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem33
        '
        Me.GalleryItem33.Label.ImageIndex = 32
        Me.GalleryItem33.Label.ImageList = Me.GalleryImages
        Me.GalleryItem33.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem33.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem33.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem34
        '
        Me.GalleryItem34.Label.ImageIndex = 33
        Me.GalleryItem34.Label.ImageList = Me.GalleryImages
        Me.GalleryItem34.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem34.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem34.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem35
        '
        Me.GalleryItem35.Label.ImageIndex = 34
        Me.GalleryItem35.Label.ImageList = Me.GalleryImages
        Me.GalleryItem35.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem35.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem35.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem36
        '
        Me.GalleryItem36.Label.ImageIndex = 35
        Me.GalleryItem36.Label.ImageList = Me.GalleryImages
        Me.GalleryItem36.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem36.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem36.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem37
        '
        Me.GalleryItem37.Label.ImageIndex = 36
        Me.GalleryItem37.Label.ImageList = Me.GalleryImages
        Me.GalleryItem37.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem37.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem37.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem38
        '
        Me.GalleryItem38.Label.ImageIndex = 37
        Me.GalleryItem38.Label.ImageList = Me.GalleryImages
        Me.GalleryItem38.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem38.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem38.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem39
        '
        Me.GalleryItem39.Label.ImageIndex = 38
        Me.GalleryItem39.Label.ImageList = Me.GalleryImages
        Me.GalleryItem39.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem39.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem39.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem40
        '
        Me.GalleryItem40.Label.ImageIndex = 39
        Me.GalleryItem40.Label.ImageList = Me.GalleryImages
        Me.GalleryItem40.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem40.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem40.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem41
        '
        Me.GalleryItem41.Label.ImageIndex = 40
        Me.GalleryItem41.Label.ImageList = Me.GalleryImages
        Me.GalleryItem41.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem41.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem41.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem42
        '
        Me.GalleryItem42.Label.ImageIndex = 41
        Me.GalleryItem42.Label.ImageList = Me.GalleryImages
        Me.GalleryItem42.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem42.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem42.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem43
        '
        Me.GalleryItem43.Label.ImageIndex = 42
        Me.GalleryItem43.Label.ImageList = Me.GalleryImages
        Me.GalleryItem43.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem43.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem43.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem44
        '
        Me.GalleryItem44.Label.ImageIndex = 43
        Me.GalleryItem44.Label.ImageList = Me.GalleryImages
        Me.GalleryItem44.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem44.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem44.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItem45
        '
        Me.GalleryItem45.Label.ImageIndex = 44
        Me.GalleryItem45.Label.ImageList = Me.GalleryImages
        Me.GalleryItem45.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem45.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem45.Label.Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryPicture
        '
        Me.GalleryPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GalleryPicture.Image = CType(resources.GetObject(StringTable2.awk(858399802)), System.Drawing.Image)
        Me.GalleryPicture.Location = New System.Drawing.Point(1288, 391)
        Me.GalleryPicture.Margin = New System.Windows.Forms.Padding(4)
        Me.GalleryPicture.Name = StringTable2.awk(858399762)
        Me.GalleryPicture.Size = New System.Drawing.Size(21, 20)
        Me.GalleryPicture.TabIndex = 127
        Me.GalleryPicture.TabStop = False
        Me.HelpTooltip.SetToolTip(Me.GalleryPicture, StringTable2.awk(858399968))
        '
        'ResultsGrid
        '
        Me.ResultsGrid.AllowUserToAddRows = False
        Me.ResultsGrid.AllowUserToDeleteRows = False
        Me.ResultsGrid.AllowUserToResizeRows = False
        Me.ResultsGrid.BackgroundColor = System.Drawing.Color.White
        Me.ResultsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ResultsGrid.ContextMenuStrip = Me.RowContextMenu
        Me.ResultsGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultsGrid.Location = New System.Drawing.Point(0, 0)
        Me.ResultsGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.ResultsGrid.MultiSelect = False
        Me.ResultsGrid.Name = StringTable2.awk(858394633)
        Me.ResultsGrid.RowHeadersWidth = 25
        Me.ResultsGrid.Size = New System.Drawing.Size(819, 634)
        Me.ResultsGrid.TabIndex = 91
        Me.ResultsGrid.Visible = False
        '
        'RowContextMenu
        '
        Me.RowContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewMenuItem, Me.EditMenuItem})
        Me.RowContextMenu.Name = StringTable2.awk(858399997)
        Me.RowContextMenu.Size = New System.Drawing.Size(159, 52)
        '
        'ViewMenuItem
        '
        Me.ViewMenuItem.Name = StringTable2.awk(858399952)
        Me.ViewMenuItem.Size = New System.Drawing.Size(158, 24)
        Me.ViewMenuItem.Text = StringTable2.awk(858399921)
        '
        'EditMenuItem
        '
        Me.EditMenuItem.Name = StringTable2.awk(858399877)
        Me.EditMenuItem.Size = New System.Drawing.Size(158, 24)
        Me.EditMenuItem.Text = StringTable2.awk(858400618)
        '
        'ChartControl
        '
        Me.ChartControl.Location = New System.Drawing.Point(8, 6)
        Me.ChartControl.Margin = New System.Windows.Forms.Padding(4)
        Me.ChartControl.Name = StringTable2.awk(858400633)
        Me.ChartControl.Size = New System.Drawing.Size(796, 620)
        Me.ChartControl.TabIndex = 89
        Me.ChartControl.Text = StringTable2.awk(858400633)
        '
        'SecondaryChart
        '
        Me.SecondaryChart.Location = New System.Drawing.Point(8, 6)
        Me.SecondaryChart.Margin = New System.Windows.Forms.Padding(4)
        Me.SecondaryChart.Name = StringTable2.awk(858400581)
        Me.SecondaryChart.Size = New System.Drawing.Size(796, 620)
        Me.SecondaryChart.TabIndex = 88
        Me.SecondaryChart.Text = StringTable2.awk(858400581)
        '
        'AnnotatedChart
        '
        Me.AnnotatedChart.Location = New System.Drawing.Point(8, 6)
        Me.AnnotatedChart.Margin = New System.Windows.Forms.Padding(4)
        Me.AnnotatedChart.Name = StringTable2.awk(858400598)
        Me.AnnotatedChart.Size = New System.Drawing.Size(796, 620)
        Me.AnnotatedChart.TabIndex = 87
        Me.AnnotatedChart.Text = StringTable2.awk(858400598)
        '
        'IconList
        '
        Me.IconList.ImageStream = CType(resources.GetObject(StringTable2.awk(858400547)), System.Windows.Forms.ImageListStreamer)
        Me.IconList.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.IconList.Images.SetKeyName(0, "")
        Me.IconList.Images.SetKeyName(1, "")
        '
        'StatusLabel
        '
        Me.StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.StatusLabel.Font = New System.Drawing.Font(StringTable2.awk(858400572), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.White
        Me.StatusLabel.Location = New System.Drawing.Point(45, 14)
        Me.StatusLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.StatusLabel.Name = StringTable2.awk(858400530)
        Me.StatusLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StatusLabel.Size = New System.Drawing.Size(1308, 21)
        Me.StatusLabel.TabIndex = 75
        Me.StatusLabel.Text = StringTable2.awk(858400738)
        Me.StatusLabel.Visible = False
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 250
        '
        'ScaleComboBox
        '
        Me.ScaleComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.ScaleComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.ScaleComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ScaleComboBox.Enabled = False
        Me.ScaleComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ScaleComboBox.Location = New System.Drawing.Point(16, 85)
        Me.ScaleComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.ScaleComboBox.Name = StringTable2.awk(858400760)
        Me.ScaleComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ScaleComboBox.Size = New System.Drawing.Size(192, 25)
        Me.ScaleComboBox.TabIndex = 30
        '
        'SecondaryComboBox
        '
        Me.SecondaryComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.SecondaryComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.SecondaryComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SecondaryComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SecondaryComboBox.Location = New System.Drawing.Point(16, 117)
        Me.SecondaryComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.SecondaryComboBox.Name = StringTable2.awk(858400715)
        Me.SecondaryComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SecondaryComboBox.Size = New System.Drawing.Size(192, 25)
        Me.SecondaryComboBox.TabIndex = 18
        '
        'OptionsGroup
        '
        Me.OptionsGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.OptionsGroup.Controls.Add(Me.PrimaryButton)
        Me.OptionsGroup.Controls.Add(Me.PreviewButton)
        Me.OptionsGroup.Controls.Add(Me.ScaleComboBox)
        Me.OptionsGroup.Controls.Add(Me.SecondaryComboBox)
        Me.OptionsGroup.Controls.Add(Me.LayoutComboBox)
        Me.OptionsGroup.Controls.Add(Me.ThemeGroup)
        Me.OptionsGroup.Controls.Add(Me.ModeComboBox)
        Me.OptionsGroup.Controls.Add(Me.ExportGroup)
        Me.OptionsGroup.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionsGroup.ForeColor = System.Drawing.Color.White
        Me.OptionsGroup.Location = New System.Drawing.Point(7, 241)
        Me.OptionsGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.OptionsGroup.Name = StringTable2.awk(858400725)
        Me.OptionsGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.OptionsGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionsGroup.Size = New System.Drawing.Size(223, 223)
        Me.OptionsGroup.TabIndex = 68
        Me.OptionsGroup.TabStop = False
        Me.OptionsGroup.Text = StringTable2.awk(858400680)
        '
        'PrimaryButton
        '
        Me.PrimaryButton.Border.BaseColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.PrimaryButton.Border.Style = CType(5, Nevron.UI.BorderStyle3D)
        Me.PrimaryButton.Enabled = False
        Me.PrimaryButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 7.25!, System.Drawing.FontStyle.Bold)
        Me.PrimaryButton.Image = CType(resources.GetObject(StringTable2.awk(858400698)), System.Drawing.Image)
        Me.PrimaryButton.Location = New System.Drawing.Point(16, 146)
        Me.PrimaryButton.Margin = New System.Windows.Forms.Padding(4)
        Me.PrimaryButton.Name = StringTable2.awk(858400652)
        Me.PrimaryButton.Size = New System.Drawing.Size(193, 28)
        Me.PrimaryButton.TabIndex = 102
        Me.PrimaryButton.Text = StringTable2.awk(858400668)
        Me.PrimaryButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.PrimaryButton.UseVisualStyleBackColor = False
        '
        'PreviewButton
        '
        Me.PreviewButton.BackColor = System.Drawing.SystemColors.Control
        Me.PreviewButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PreviewButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PreviewButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PreviewButton.Location = New System.Drawing.Point(15, 175)
        Me.PreviewButton.Margin = New System.Windows.Forms.Padding(4)
        Me.PreviewButton.Name = StringTable2.awk(858400372)
        Me.PreviewButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PreviewButton.Size = New System.Drawing.Size(193, 30)
        Me.PreviewButton.TabIndex = 44
        Me.PreviewButton.Text = StringTable2.awk(858400331)
        Me.PreviewButton.UseVisualStyleBackColor = False
        '
        'LayoutComboBox
        '
        Me.LayoutComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.LayoutComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.LayoutComboBox.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LayoutComboBox.Location = New System.Drawing.Point(29, 43)
        Me.LayoutComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.LayoutComboBox.Name = StringTable2.awk(858400344)
        Me.LayoutComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LayoutComboBox.Size = New System.Drawing.Size(53, 25)
        Me.LayoutComboBox.TabIndex = 40
        '
        'ThemeGroup
        '
        Me.ThemeGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ThemeGroup.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ThemeGroup.ForeColor = System.Drawing.Color.White
        Me.ThemeGroup.Location = New System.Drawing.Point(19, 25)
        Me.ThemeGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.ThemeGroup.Name = StringTable2.awk(858400297)
        Me.ThemeGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.ThemeGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ThemeGroup.Size = New System.Drawing.Size(76, 55)
        Me.ThemeGroup.TabIndex = 41
        Me.ThemeGroup.TabStop = False
        Me.ThemeGroup.Text = StringTable2.awk(858400314)
        '
        'ModeComboBox
        '
        Me.ModeComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.ModeComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.ModeComboBox.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModeComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ModeComboBox.Location = New System.Drawing.Point(141, 43)
        Me.ModeComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.ModeComboBox.Name = StringTable2.awk(858400263)
        Me.ModeComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ModeComboBox.Size = New System.Drawing.Size(53, 25)
        Me.ModeComboBox.TabIndex = 42
        '
        'ExportGroup
        '
        Me.ExportGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExportGroup.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExportGroup.ForeColor = System.Drawing.Color.White
        Me.ExportGroup.Location = New System.Drawing.Point(132, 23)
        Me.ExportGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.ExportGroup.Name = StringTable2.awk(858400282)
        Me.ExportGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.ExportGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExportGroup.Size = New System.Drawing.Size(76, 55)
        Me.ExportGroup.TabIndex = 43
        Me.ExportGroup.TabStop = False
        Me.ExportGroup.Text = StringTable2.awk(858400487)
        '
        'MainPanel
        '
        Me.MainPanel.Controls.Add(Me.ResultsGrid)
        Me.MainPanel.Controls.Add(Me.ChartControl)
        Me.MainPanel.Controls.Add(Me.SecondaryChart)
        Me.MainPanel.Controls.Add(Me.AnnotatedChart)
        Me.MainPanel.Controls.Add(Me.NotesBox)
        Me.MainPanel.Location = New System.Drawing.Point(248, 33)
        Me.MainPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.MainPanel.Name = StringTable2.awk(858400496)
        Me.MainPanel.Size = New System.Drawing.Size(819, 634)
        Me.MainPanel.TabIndex = 92
        '
        'NotesBox
        '
        Me.NotesBox.BackColor = System.Drawing.Color.White
        Me.NotesBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.NotesBox.Font = New System.Drawing.Font(StringTable2.awk(858400572), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NotesBox.Location = New System.Drawing.Point(11, 7)
        Me.NotesBox.Margin = New System.Windows.Forms.Padding(4)
        Me.NotesBox.Name = StringTable2.awk(858400454)
        Me.NotesBox.ReadOnly = True
        Me.NotesBox.Size = New System.Drawing.Size(799, 619)
        Me.NotesBox.TabIndex = 90
        Me.NotesBox.Text = ""
        Me.NotesBox.Visible = False
        '
        'SidePanel
        '
        Me.SidePanel.Controls.Add(Me.SettingsGroup)
        Me.SidePanel.Controls.Add(Me.PrintButton)
        Me.SidePanel.Controls.Add(Me.LogoImage)
        Me.SidePanel.Controls.Add(Me.CaptionLabel)
        Me.SidePanel.Controls.Add(Me.PreviewImage)
        Me.SidePanel.Controls.Add(Me.OptionsGroup)
        Me.SidePanel.Controls.Add(Me.FilterGroup)
        Me.SidePanel.Location = New System.Drawing.Point(1, 33)
        Me.SidePanel.Margin = New System.Windows.Forms.Padding(4)
        Me.SidePanel.Name = StringTable2.awk(858400469)
        Me.SidePanel.Size = New System.Drawing.Size(237, 626)
        Me.SidePanel.TabIndex = 94
        '
        'SettingsGroup
        '
        Me.SettingsGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SettingsGroup.Controls.Add(Me.ExtraComboBox)
        Me.SettingsGroup.Controls.Add(Me.SubmitButton)
        Me.SettingsGroup.Controls.Add(Me.FilterComboBox)
        Me.SettingsGroup.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SettingsGroup.ForeColor = System.Drawing.Color.White
        Me.SettingsGroup.Location = New System.Drawing.Point(7, 471)
        Me.SettingsGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.SettingsGroup.Name = StringTable2.awk(858400426)
        Me.SettingsGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.SettingsGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SettingsGroup.Size = New System.Drawing.Size(223, 108)
        Me.SettingsGroup.TabIndex = 101
        Me.SettingsGroup.TabStop = False
        Me.SettingsGroup.Text = StringTable2.awk(858400443)
        '
        'SubmitButton
        '
        Me.SubmitButton.BackColor = System.Drawing.SystemColors.Control
        Me.SubmitButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.SubmitButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SubmitButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SubmitButton.Location = New System.Drawing.Point(16, 64)
        Me.SubmitButton.Margin = New System.Windows.Forms.Padding(4)
        Me.SubmitButton.Name = StringTable2.awk(858400388)
        Me.SubmitButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SubmitButton.Size = New System.Drawing.Size(193, 30)
        Me.SubmitButton.TabIndex = 24
        Me.SubmitButton.Text = StringTable2.awk(858400408)
        Me.SubmitButton.UseVisualStyleBackColor = False
        '
        'FilterComboBox
        '
        Me.FilterComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.FilterComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.FilterComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FilterComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FilterComboBox.Location = New System.Drawing.Point(16, 27)
        Me.FilterComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.FilterComboBox.Name = StringTable2.awk(858405221)
        Me.FilterComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FilterComboBox.Size = New System.Drawing.Size(119, 25)
        Me.FilterComboBox.TabIndex = 14
        '
        'PrintButton
        '
        Me.PrintButton.BackColor = System.Drawing.SystemColors.Control
        Me.PrintButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PrintButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.PrintButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PrintButton.Location = New System.Drawing.Point(7, 592)
        Me.PrintButton.Margin = New System.Windows.Forms.Padding(4)
        Me.PrintButton.Name = StringTable2.awk(858405236)
        Me.PrintButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PrintButton.Size = New System.Drawing.Size(224, 30)
        Me.PrintButton.TabIndex = 86
        Me.PrintButton.Text = StringTable2.awk(858405189)
        Me.PrintButton.UseVisualStyleBackColor = False
        '
        'LogoImage
        '
        Me.LogoImage.Cursor = System.Windows.Forms.Cursors.Default
        Me.LogoImage.Image = CType(resources.GetObject(StringTable2.awk(858405207)), System.Drawing.Image)
        Me.LogoImage.Location = New System.Drawing.Point(48, 105)
        Me.LogoImage.Margin = New System.Windows.Forms.Padding(4)
        Me.LogoImage.Name = StringTable2.awk(858405160)
        Me.LogoImage.Size = New System.Drawing.Size(135, 124)
        Me.LogoImage.TabIndex = 72
        Me.LogoImage.TabStop = False
        '
        'CaptionLabel
        '
        Me.CaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CaptionLabel.Font = New System.Drawing.Font(StringTable2.awk(858395664), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CaptionLabel.ForeColor = System.Drawing.Color.White
        Me.CaptionLabel.Location = New System.Drawing.Point(41, 54)
        Me.CaptionLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.CaptionLabel.Name = StringTable2.awk(858395286)
        Me.CaptionLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CaptionLabel.Size = New System.Drawing.Size(165, 41)
        Me.CaptionLabel.TabIndex = 71
        Me.CaptionLabel.Text = StringTable2.awk(858405179)
        '
        'PreviewImage
        '
        Me.PreviewImage.Cursor = System.Windows.Forms.Cursors.Default
        Me.PreviewImage.Image = CType(resources.GetObject(StringTable2.awk(858405353)), System.Drawing.Image)
        Me.PreviewImage.Location = New System.Drawing.Point(28, 6)
        Me.PreviewImage.Margin = New System.Windows.Forms.Padding(4)
        Me.PreviewImage.Name = StringTable2.awk(858405372)
        Me.PreviewImage.Size = New System.Drawing.Size(173, 44)
        Me.PreviewImage.TabIndex = 73
        Me.PreviewImage.TabStop = False
        '
        'FilterGroup
        '
        Me.FilterGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FilterGroup.Controls.Add(Me.CloseButton)
        Me.FilterGroup.Controls.Add(Me.ExtraButton)
        Me.FilterGroup.Controls.Add(Me.HelpButton)
        Me.FilterGroup.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterGroup.ForeColor = System.Drawing.Color.White
        Me.FilterGroup.Location = New System.Drawing.Point(8, 476)
        Me.FilterGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.FilterGroup.Name = StringTable2.awk(858405321)
        Me.FilterGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.FilterGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FilterGroup.Size = New System.Drawing.Size(223, 146)
        Me.FilterGroup.TabIndex = 100
        Me.FilterGroup.TabStop = False
        Me.FilterGroup.Text = StringTable2.awk(858400443)
        Me.FilterGroup.Visible = False
        '
        'CloseButton
        '
        Me.CloseButton.BackColor = System.Drawing.SystemColors.Control
        Me.CloseButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CloseButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.CloseButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CloseButton.Location = New System.Drawing.Point(15, 64)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(4)
        Me.CloseButton.Name = StringTable2.awk(858405336)
        Me.CloseButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CloseButton.Size = New System.Drawing.Size(193, 30)
        Me.CloseButton.TabIndex = 89
        Me.CloseButton.Text = StringTable2.awk(858405289)
        Me.CloseButton.UseVisualStyleBackColor = False
        Me.CloseButton.Visible = False
        '
        'ExtraButton
        '
        Me.ExtraButton.BackColor = System.Drawing.SystemColors.Control
        Me.ExtraButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExtraButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.ExtraButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExtraButton.Location = New System.Drawing.Point(15, 101)
        Me.ExtraButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ExtraButton.Name = StringTable2.awk(858405305)
        Me.ExtraButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExtraButton.Size = New System.Drawing.Size(193, 30)
        Me.ExtraButton.TabIndex = 88
        Me.ExtraButton.Text = StringTable2.awk(858405289)
        Me.ExtraButton.UseVisualStyleBackColor = False
        Me.ExtraButton.Visible = False
        '
        'HelpButton
        '
        Me.HelpButton.BackColor = System.Drawing.SystemColors.Control
        Me.HelpButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.HelpButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.HelpButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpButton.Location = New System.Drawing.Point(15, 27)
        Me.HelpButton.Margin = New System.Windows.Forms.Padding(4)
        Me.HelpButton.Name = StringTable2.awk(858405260)
        Me.HelpButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpButton.Size = New System.Drawing.Size(193, 30)
        Me.HelpButton.TabIndex = 87
        Me.HelpButton.Text = StringTable2.awk(858405279)
        Me.HelpButton.UseVisualStyleBackColor = False
        Me.HelpButton.Visible = False
        '
        'FooterPanel
        '
        Me.FooterPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FooterPanel.Controls.Add(Me.ExportButton)
        Me.FooterPanel.Controls.Add(Me.ApplyButton)
        Me.FooterPanel.Controls.Add(Me.FooterButton)
        Me.FooterPanel.Controls.Add(Me.CancelButton)
        Me.FooterPanel.Location = New System.Drawing.Point(4, 836)
        Me.FooterPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.FooterPanel.Name = StringTable2.awk(858404971)
        Me.FooterPanel.Size = New System.Drawing.Size(236, 53)
        Me.FooterPanel.TabIndex = 95
        '
        'TitleLabel
        '
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TitleLabel.Font = New System.Drawing.Font(StringTable2.awk(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.White
        Me.TitleLabel.Location = New System.Drawing.Point(532, 1)
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TitleLabel.Name = StringTable2.awk(858404987)
        Me.TitleLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TitleLabel.Size = New System.Drawing.Size(535, 21)
        Me.TitleLabel.TabIndex = 96
        Me.TitleLabel.Text = StringTable2.awk(858404933)
        Me.TitleLabel.Visible = False
        '
        'SubtitleLabel
        '
        Me.SubtitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.SubtitleLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.SubtitleLabel.Font = New System.Drawing.Font(StringTable2.awk(858400572), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SubtitleLabel.ForeColor = System.Drawing.Color.White
        Me.SubtitleLabel.Location = New System.Drawing.Point(45, 1)
        Me.SubtitleLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.SubtitleLabel.Name = StringTable2.awk(858404955)
        Me.SubtitleLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SubtitleLabel.Size = New System.Drawing.Size(1264, 21)
        Me.SubtitleLabel.TabIndex = 97
        Me.SubtitleLabel.Text = StringTable2.awk(858404907)
        '
        'ThumbnailImage
        '
        Me.ThumbnailImage.Cursor = System.Windows.Forms.Cursors.Default
        Me.ThumbnailImage.Image = CType(resources.GetObject(StringTable2.awk(858404876)), System.Drawing.Image)
        Me.ThumbnailImage.Location = New System.Drawing.Point(8, 5)
        Me.ThumbnailImage.Margin = New System.Windows.Forms.Padding(4)
        Me.ThumbnailImage.Name = StringTable2.awk(858405095)
        Me.ThumbnailImage.Size = New System.Drawing.Size(32, 30)
        Me.ThumbnailImage.TabIndex = 98
        Me.ThumbnailImage.TabStop = False
        '
        'MainToolStrip
        '
        Me.MainToolStrip.BackColor = System.Drawing.Color.White
        Me.MainToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolbarButton, Me.SecondToolbarButton, Me.ToolbarSplitButton, Me.SearchBox})
        Me.MainToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.MainToolStrip.Name = StringTable2.awk(858405108)
        Me.MainToolStrip.Size = New System.Drawing.Size(1615, 63)
        Me.MainToolStrip.TabIndex = 122
        Me.MainToolStrip.Text = StringTable2.awk(858405108)
        '
        'ToolbarButton
        '
        Me.ToolbarButton.AutoSize = False
        Me.ToolbarButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolbarButton.Image = CType(resources.GetObject(StringTable2.awk(858405061)), System.Drawing.Image)
        Me.ToolbarButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolbarButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarButton.Name = StringTable2.awk(858405030)
        Me.ToolbarButton.Size = New System.Drawing.Size(60, 60)
        Me.ToolbarButton.Text = StringTable2.awk(858405049)
        '
        'SecondToolbarButton
        '
        Me.SecondToolbarButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SecondToolbarButton.Image = CType(resources.GetObject(StringTable2.awk(858404997)), System.Drawing.Image)
        Me.SecondToolbarButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SecondToolbarButton.Name = StringTable2.awk(858405734)
        Me.SecondToolbarButton.Size = New System.Drawing.Size(23, 60)
        Me.SecondToolbarButton.Text = StringTable2.awk(858405753)
        '
        'ToolbarSplitButton
        '
        Me.ToolbarSplitButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuItem, Me.HelpMenuItem})
        Me.ToolbarSplitButton.Name = StringTable2.awk(858405715)
        Me.ToolbarSplitButton.Size = New System.Drawing.Size(16, 60)
        Me.ToolbarSplitButton.Visible = False
        '
        'FileMenuItem
        '
        Me.FileMenuItem.Name = StringTable2.awk(858405673)
        Me.FileMenuItem.Size = New System.Drawing.Size(128, 24)
        Me.FileMenuItem.Text = StringTable2.awk(858405643)
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.Name = StringTable2.awk(858405652)
        Me.HelpMenuItem.Size = New System.Drawing.Size(128, 24)
        Me.HelpMenuItem.Text = StringTable2.awk(858405879)
        '
        'SearchBox
        '
        Me.SearchBox.BackColor = System.Drawing.Color.White
        Me.SearchBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SearchBox.Font = New System.Drawing.Font(StringTable2.awk(858400784), 7.2!, System.Drawing.FontStyle.Bold)
        Me.SearchBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SearchBox.Name = StringTable2.awk(858405825)
        Me.SearchBox.ReadOnly = True
        Me.SearchBox.Size = New System.Drawing.Size(1200, 63)
        Me.SearchBox.Text = StringTable2.awk(858405849)
        '
        'SecondApplyButton
        '
        Me.SecondApplyButton.BackColor = System.Drawing.SystemColors.Control
        Me.SecondApplyButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.SecondApplyButton.Location = New System.Drawing.Point(7, 667)
        Me.SecondApplyButton.Margin = New System.Windows.Forms.Padding(4)
        Me.SecondApplyButton.Name = StringTable2.awk(858405822)
        Me.SecondApplyButton.Size = New System.Drawing.Size(224, 30)
        Me.SecondApplyButton.TabIndex = 123
        Me.SecondApplyButton.Text = StringTable2.awk(858405778)
        Me.SecondApplyButton.UseVisualStyleBackColor = False
        Me.SecondApplyButton.Visible = False
        '
        'SecondCancelButton
        '
        Me.SecondCancelButton.BackColor = System.Drawing.SystemColors.Control
        Me.SecondCancelButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.SecondCancelButton.Location = New System.Drawing.Point(7, 709)
        Me.SecondCancelButton.Margin = New System.Windows.Forms.Padding(4)
        Me.SecondCancelButton.Name = StringTable2.awk(858405475)
        Me.SecondCancelButton.Size = New System.Drawing.Size(224, 30)
        Me.SecondCancelButton.TabIndex = 124
        Me.SecondCancelButton.Text = StringTable2.awk(858405485)
        Me.SecondCancelButton.UseVisualStyleBackColor = False
        Me.SecondCancelButton.Visible = False
        '
        'GalleryLabel
        '
        Me.GalleryLabel.AutoSize = True
        Me.GalleryLabel.Font = New System.Drawing.Font(StringTable2.awk(858395664), 8.25!, System.Drawing.FontStyle.Bold)
        Me.GalleryLabel.Location = New System.Drawing.Point(1256, 299)
        Me.GalleryLabel.Name = StringTable2.awk(858405442)
        Me.GalleryLabel.Size = New System.Drawing.Size(99, 16)
        Me.GalleryLabel.TabIndex = 128
        Me.GalleryLabel.Text = StringTable2.awk(858405457)
        Me.GalleryLabel.Visible = False
        '
        'MainForm9
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1615, 903)
        Me.Controls.Add(Me.GalleryLabel)
        Me.Controls.Add(Me.GalleryPicture)
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.SecondCancelButton)
        Me.Controls.Add(Me.SecondApplyButton)
        Me.Controls.Add(Me.MainToolStrip)
        Me.Controls.Add(Me.ThumbnailImage)
        Me.Controls.Add(Me.SubtitleLabel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.InputBox)
        Me.Controls.Add(Me.FooterPanel)
        Me.Controls.Add(Me.SidePanel)
        Me.Controls.Add(Me.MainPanel)
        Me.Controls.Add(Me.StatusLabel)
        Me.Icon = CType(resources.GetObject(StringTable2.awk(858396091)), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = StringTable2.awk(858405414)
        Me.Text = StringTable2.awk(858405425)
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ContentPanel.ResumeLayout(False)
        CType(Me.GalleryPanel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GalleryPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RowContextMenu.ResumeLayout(False)
        Me.OptionsGroup.ResumeLayout(False)
        Me.MainPanel.ResumeLayout(False)
        Me.SidePanel.ResumeLayout(False)
        Me.SettingsGroup.ResumeLayout(False)
        CType(Me.LogoImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PreviewImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FilterGroup.ResumeLayout(False)
        Me.FooterPanel.ResumeLayout(False)
        CType(Me.ThumbnailImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainToolStrip.ResumeLayout(False)
        Me.MainToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
