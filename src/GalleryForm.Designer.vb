Partial Class GalleryForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GalleryForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.OptionsGroupBox = New System.Windows.Forms.GroupBox
        Me.SeriesListView = New System.Windows.Forms.ListView
        Me.PaletteComboBox = New System.Windows.Forms.ComboBox
        Me.GalleryItemOne = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.ThumbnailImages = New System.Windows.Forms.ImageList(Me._components)
        Me.GalleryItemTwo = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItemThree = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItemFour = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItemFive = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItemSix = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItemSeven = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItemEight = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItemNine = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItemTen = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItemEleven = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItemTwelve = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItemThirteen = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItemFourteen = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItemFifteen = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItemSixteen = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItemSeventeen = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItemEighteen = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItemNineteen = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItemTwenty = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GalleryItemTwentyOne = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GetItemSlot01 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GetItemSlot02 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GetItemSlot03 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GetItemSlot04 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GetItemSlot05 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GetItemSlot06 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GetItemSlot07 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GetItemSlot08 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GetItemSlot09 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GetItemSlot10 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GetItemSlot11 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GetItemSlot12 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GetItemSlot13 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GetItemSlot14 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GetItemSlot15 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GetItemSlot16 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GetItemSlot17 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GetItemSlot18 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GetItemSlot19 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GetItemSlot20 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GetItemSlot21 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GetItemSlot22 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GetItemSlot23 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GetItemSlot24 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.TitleTextBox = New System.Windows.Forms.TextBox
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.ApplyButton = New System.Windows.Forms.Button
        Me.ResetButton = New System.Windows.Forms.Button
        Me.DiscardButton = New System.Windows.Forms.Button
        Me.FormatComboBox = New System.Windows.Forms.ComboBox
        Me.ExportButton = New System.Windows.Forms.Button
        Me.RowContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ShowGridMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ThumbnailBox = New System.Windows.Forms.PictureBox
        Me.ContentPanel = New System.Windows.Forms.Panel
        Me.GetGalleryPanel = New Nevron.UI.WinForm.Controls.NGalleryPanel
        Me.GetItemSlot25 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.GetItemSlot26 = New Nevron.UI.WinForm.Controls.NGalleryItem
        Me.ChartControl = New Gigasoft.ProEssentials.Pego
        Me.PrimaryChart = New Gigasoft.ProEssentials.Pe3do
        Me.SecondaryChart = New Gigasoft.ProEssentials.Pesgo
        Me.IconImageList = New System.Windows.Forms.ImageList(Me._components)
        Me.PrintSettingsDialog = New System.Windows.Forms.PrintDialog
        Me.ColorPickerDialog = New System.Windows.Forms.ColorDialog
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.SeriesComboBox = New System.Windows.Forms.ComboBox
        Me.OpenDataDialog = New System.Windows.Forms.OpenFileDialog
        Me.SaveDataDialog = New System.Windows.Forms.SaveFileDialog
        Me.FontPickerDialog = New System.Windows.Forms.FontDialog
        Me.NotesTextBox = New System.Windows.Forms.RichTextBox
        Me.AxisComboBox = New System.Windows.Forms.ComboBox
        Me.AxisGroupBox = New System.Windows.Forms.GroupBox
        Me.GalleryResetButton = New Nevron.UI.WinForm.Controls.NButton
        Me.RefreshButton = New System.Windows.Forms.Button
        Me.PrintButton = New System.Windows.Forms.Button
        Me.LegendComboBox = New System.Windows.Forms.ComboBox
        Me.LegendGroupBox = New System.Windows.Forms.GroupBox
        Me.MarkerComboBox = New System.Windows.Forms.ComboBox
        Me.MarkerGroupBox = New System.Windows.Forms.GroupBox
        Me.DataGrid = New System.Windows.Forms.DataGridView
        Me.ItemContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ShowItemsMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HeaderPanel = New System.Windows.Forms.Panel
        Me.FooterPanel = New System.Windows.Forms.Panel
        Me.GalleryButton = New Nevron.UI.WinForm.Controls.NButton
        Me.PreviewGroup = New System.Windows.Forms.GroupBox
        Me.SelectButton = New System.Windows.Forms.Button
        Me.PreviousButton = New System.Windows.Forms.Button
        Me.ClearButton = New System.Windows.Forms.Button
        Me.ApplyButton2 = New System.Windows.Forms.Button
        Me.PaletteGroupBox = New System.Windows.Forms.GroupBox
        Me.ModeComboBox = New System.Windows.Forms.ComboBox
        Me.ScaleComboBox = New System.Windows.Forms.ComboBox
        Me.BodyPanel = New System.Windows.Forms.Panel
        Me.PreviewPictureBox = New System.Windows.Forms.PictureBox
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.ToolPanel = New System.Windows.Forms.Panel
        Me.GetGroupSlot04 = New System.Windows.Forms.GroupBox
        Me.GetRadioSlot07 = New System.Windows.Forms.RadioButton
        Me.GetRadioSlot08 = New System.Windows.Forms.RadioButton
        Me.GetButtonSlot01 = New System.Windows.Forms.Button
        Me.GetGroupSlot03 = New System.Windows.Forms.GroupBox
        Me.GetRadioSlot05 = New System.Windows.Forms.RadioButton
        Me.GetRadioSlot06 = New System.Windows.Forms.RadioButton
        Me.GetGroupSlot02 = New System.Windows.Forms.GroupBox
        Me.GetRadioSlot03 = New System.Windows.Forms.RadioButton
        Me.GetRadioSlot04 = New System.Windows.Forms.RadioButton
        Me.GetGroupSlot01 = New System.Windows.Forms.GroupBox
        Me.GetRadioSlot01 = New System.Windows.Forms.RadioButton
        Me.GetRadioSlot02 = New System.Windows.Forms.RadioButton
        Me.CancelButton = New System.Windows.Forms.Button
        Me.SummaryGroupBox = New System.Windows.Forms.GroupBox
        Me.ItemsView = New System.Windows.Forms.ListView
        Me.CancelButton2 = New System.Windows.Forms.Button
        Me.OkButton = New System.Windows.Forms.Button
        Me.ThemeGroupBox = New System.Windows.Forms.GroupBox
        Me.ThemeComboBox = New System.Windows.Forms.ComboBox
        Me.MainToolStrip = New System.Windows.Forms.ToolStrip
        Me.AddButton = New System.Windows.Forms.ToolStripButton
        Me.RemoveButton = New System.Windows.Forms.ToolStripButton
        Me.SplitActionButton = New System.Windows.Forms.ToolStripSplitButton
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SearchBox = New System.Windows.Forms.ToolStripTextBox
        Me.StatusLabel2 = New System.Windows.Forms.Label
        Me.OptionsGroupBox.SuspendLayout()
        Me.RowContextMenu.SuspendLayout()
        CType(Me.ThumbnailBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContentPanel.SuspendLayout()
        CType(Me.GetGalleryPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AxisGroupBox.SuspendLayout()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ItemContextMenu.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.PreviewGroup.SuspendLayout()
        Me.PaletteGroupBox.SuspendLayout()
        Me.BodyPanel.SuspendLayout()
        CType(Me.PreviewPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolPanel.SuspendLayout()
        Me.GetGroupSlot04.SuspendLayout()
        Me.GetGroupSlot03.SuspendLayout()
        Me.GetGroupSlot02.SuspendLayout()
        Me.GetGroupSlot01.SuspendLayout()
        Me.SummaryGroupBox.SuspendLayout()
        Me.ThemeGroupBox.SuspendLayout()
        Me.MainToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'OptionsGroupBox
        '
        Me.OptionsGroupBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.OptionsGroupBox.Controls.Add(Me.SeriesListView)
        Me.OptionsGroupBox.Controls.Add(Me.PaletteComboBox)
        Me.OptionsGroupBox.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.75!, System.Drawing.FontStyle.Bold)
        Me.OptionsGroupBox.ForeColor = System.Drawing.Color.White
        Me.OptionsGroupBox.Location = New System.Drawing.Point(7, 0)
        Me.OptionsGroupBox.Margin = New System.Windows.Forms.Padding(4)
        Me.OptionsGroupBox.Name = StringTable2.GetString(858301893)
        Me.OptionsGroupBox.Padding = New System.Windows.Forms.Padding(0)
        Me.OptionsGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionsGroupBox.Size = New System.Drawing.Size(223, 235)
        Me.OptionsGroupBox.TabIndex = 69
        Me.OptionsGroupBox.TabStop = False
        Me.OptionsGroupBox.Text = StringTable2.GetString(858301908)
        '
        'SeriesListView
        '
        Me.SeriesListView.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.SeriesListView.BackColor = System.Drawing.SystemColors.Window
        Me.SeriesListView.CheckBoxes = True
        Me.SeriesListView.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.SeriesListView.FullRowSelect = True
        Me.SeriesListView.GridLines = True
        Me.SeriesListView.LabelEdit = True
        Me.SeriesListView.Location = New System.Drawing.Point(13, 55)
        Me.SeriesListView.Margin = New System.Windows.Forms.Padding(4)
        Me.SeriesListView.Name = StringTable2.GetString(858401644)
        Me.SeriesListView.Size = New System.Drawing.Size(196, 173)
        Me.SeriesListView.TabIndex = 54
        Me.SeriesListView.UseCompatibleStateImageBehavior = False
        Me.SeriesListView.View = System.Windows.Forms.View.Details
        '
        'PaletteComboBox
        '
        Me.PaletteComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.PaletteComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.PaletteComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PaletteComboBox.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.PaletteComboBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PaletteComboBox.Location = New System.Drawing.Point(17, 23)
        Me.PaletteComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.PaletteComboBox.Name = StringTable2.GetString(858301871)
        Me.PaletteComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PaletteComboBox.Size = New System.Drawing.Size(192, 25)
        Me.PaletteComboBox.Sorted = True
        Me.PaletteComboBox.TabIndex = 53
        '
        'GalleryItemOne
        '
        CType(Me.GalleryItemOne.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 0
        CType(Me.GalleryItemOne.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GalleryItemOne.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GalleryItemOne.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GalleryItemOne.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'ThumbnailImages
        '
        Me.ThumbnailImages.ImageStream = CType(resources.GetObject(StringTable2.GetString(858399149)), System.Windows.Forms.ImageListStreamer)
        Me.ThumbnailImages.TransparentColor = System.Drawing.Color.Transparent
        Me.ThumbnailImages.Images.SetKeyName(0, StringTable2.GetString(858399120))
        Me.ThumbnailImages.Images.SetKeyName(1, StringTable2.GetString(858398823))
        Me.ThumbnailImages.Images.SetKeyName(2, StringTable2.GetString(858398842))
        Me.ThumbnailImages.Images.SetKeyName(3, StringTable2.GetString(858398793))
        Me.ThumbnailImages.Images.SetKeyName(4, StringTable2.GetString(858398812))
        Me.ThumbnailImages.Images.SetKeyName(5, StringTable2.GetString(858398783))
        Me.ThumbnailImages.Images.SetKeyName(6, StringTable2.GetString(858398736))
        Me.ThumbnailImages.Images.SetKeyName(7, StringTable2.GetString(858398958))
        Me.ThumbnailImages.Images.SetKeyName(8, StringTable2.GetString(858398922))
        Me.ThumbnailImages.Images.SetKeyName(9, StringTable2.GetString(858398940))
        Me.ThumbnailImages.Images.SetKeyName(10, StringTable2.GetString(858398897))
        Me.ThumbnailImages.Images.SetKeyName(11, StringTable2.GetString(858398864))
        Me.ThumbnailImages.Images.SetKeyName(12, StringTable2.GetString(858399602))
        Me.ThumbnailImages.Images.SetKeyName(13, StringTable2.GetString(858399556))
        Me.ThumbnailImages.Images.SetKeyName(14, StringTable2.GetString(858399581))
        Me.ThumbnailImages.Images.SetKeyName(15, StringTable2.GetString(858399541))
        Me.ThumbnailImages.Images.SetKeyName(16, StringTable2.GetString(858399506))
        Me.ThumbnailImages.Images.SetKeyName(17, StringTable2.GetString(858399721))
        Me.ThumbnailImages.Images.SetKeyName(18, StringTable2.GetString(858399688))
        Me.ThumbnailImages.Images.SetKeyName(19, StringTable2.GetString(858399652))
        Me.ThumbnailImages.Images.SetKeyName(20, StringTable2.GetString(858399678))
        Me.ThumbnailImages.Images.SetKeyName(21, StringTable2.GetString(858399630))
        Me.ThumbnailImages.Images.SetKeyName(22, StringTable2.GetString(858399328))
        Me.ThumbnailImages.Images.SetKeyName(23, StringTable2.GetString(858399355))
        Me.ThumbnailImages.Images.SetKeyName(24, StringTable2.GetString(858399320))
        Me.ThumbnailImages.Images.SetKeyName(25, StringTable2.GetString(858399294))
        Me.ThumbnailImages.Images.SetKeyName(26, StringTable2.GetString(858399249))
        Me.ThumbnailImages.Images.SetKeyName(27, StringTable2.GetString(858399461))
        Me.ThumbnailImages.Images.SetKeyName(28, StringTable2.GetString(858399428))
        Me.ThumbnailImages.Images.SetKeyName(29, StringTable2.GetString(858399454))
        Me.ThumbnailImages.Images.SetKeyName(30, StringTable2.GetString(858399414))
        Me.ThumbnailImages.Images.SetKeyName(31, StringTable2.GetString(858399379))
        Me.ThumbnailImages.Images.SetKeyName(32, StringTable2.GetString(858400115))
        Me.ThumbnailImages.Images.SetKeyName(33, StringTable2.GetString(858400068))
        Me.ThumbnailImages.Images.SetKeyName(34, StringTable2.GetString(858400093))
        Me.ThumbnailImages.Images.SetKeyName(35, StringTable2.GetString(858400056))
        Me.ThumbnailImages.Images.SetKeyName(36, StringTable2.GetString(858400023))
        Me.ThumbnailImages.Images.SetKeyName(37, StringTable2.GetString(858400235))
        Me.ThumbnailImages.Images.SetKeyName(38, StringTable2.GetString(858400197))
        Me.ThumbnailImages.Images.SetKeyName(39, StringTable2.GetString(858400163))
        Me.ThumbnailImages.Images.SetKeyName(40, StringTable2.GetString(858400180))
        Me.ThumbnailImages.Images.SetKeyName(41, StringTable2.GetString(858400136))
        Me.ThumbnailImages.Images.SetKeyName(42, StringTable2.GetString(858399849))
        Me.ThumbnailImages.Images.SetKeyName(43, StringTable2.GetString(858399813))
        Me.ThumbnailImages.Images.SetKeyName(44, StringTable2.GetString(858399832))
        Me.ThumbnailImages.Images.SetKeyName(45, StringTable2.GetString(858301824))
        Me.ThumbnailImages.Images.SetKeyName(46, StringTable2.GetString(858419511))
        '
        'GalleryItemTwo
        '
        CType(Me.GalleryItemTwo.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 1
        CType(Me.GalleryItemTwo.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GalleryItemTwo.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GalleryItemTwo.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GalleryItemTwo.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItemThree
        '
        CType(Me.GalleryItemThree.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 2
        CType(Me.GalleryItemThree.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GalleryItemThree.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GalleryItemThree.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GalleryItemThree.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItemFour
        '
        CType(Me.GalleryItemFour.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 3
        CType(Me.GalleryItemFour.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GalleryItemFour.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GalleryItemFour.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GalleryItemFour.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItemFive
        '
        CType(Me.GalleryItemFive.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 4
        CType(Me.GalleryItemFive.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GalleryItemFive.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GalleryItemFive.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GalleryItemFive.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItemSix
        '
        CType(Me.GalleryItemSix.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 5
        CType(Me.GalleryItemSix.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GalleryItemSix.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GalleryItemSix.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GalleryItemSix.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItemSeven
        '
        CType(Me.GalleryItemSeven.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 6
        CType(Me.GalleryItemSeven.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GalleryItemSeven.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GalleryItemSeven.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GalleryItemSeven.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItemEight
        '
        CType(Me.GalleryItemEight.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 7
        CType(Me.GalleryItemEight.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GalleryItemEight.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GalleryItemEight.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GalleryItemEight.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItemNine
        '
        CType(Me.GalleryItemNine.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 8
        CType(Me.GalleryItemNine.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GalleryItemNine.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GalleryItemNine.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GalleryItemNine.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItemTen
        '
        CType(Me.GalleryItemTen.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 9
        CType(Me.GalleryItemTen.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GalleryItemTen.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GalleryItemTen.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GalleryItemTen.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItemEleven
        '
        CType(Me.GalleryItemEleven.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 10
        CType(Me.GalleryItemEleven.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GalleryItemEleven.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GalleryItemEleven.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GalleryItemEleven.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItemTwelve
        '
        CType(Me.GalleryItemTwelve.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 11
        CType(Me.GalleryItemTwelve.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GalleryItemTwelve.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GalleryItemTwelve.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GalleryItemTwelve.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItemThirteen
        '
        CType(Me.GalleryItemThirteen.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 12
        CType(Me.GalleryItemThirteen.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GalleryItemThirteen.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GalleryItemThirteen.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GalleryItemThirteen.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItemFourteen
        '
        CType(Me.GalleryItemFourteen.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 13
        CType(Me.GalleryItemFourteen.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GalleryItemFourteen.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GalleryItemFourteen.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GalleryItemFourteen.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItemFifteen
        '
        CType(Me.GalleryItemFifteen.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 14
        CType(Me.GalleryItemFifteen.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GalleryItemFifteen.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GalleryItemFifteen.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GalleryItemFifteen.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItemSixteen
        '
        CType(Me.GalleryItemSixteen.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 15
        CType(Me.GalleryItemSixteen.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GalleryItemSixteen.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GalleryItemSixteen.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GalleryItemSixteen.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItemSeventeen
        '
        CType(Me.GalleryItemSeventeen.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 16
        CType(Me.GalleryItemSeventeen.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GalleryItemSeventeen.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GalleryItemSeventeen.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GalleryItemSeventeen.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItemEighteen
        '
        CType(Me.GalleryItemEighteen.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 17
        CType(Me.GalleryItemEighteen.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GalleryItemEighteen.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GalleryItemEighteen.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GalleryItemEighteen.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItemNineteen
        '
        CType(Me.GalleryItemNineteen.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 18
        CType(Me.GalleryItemNineteen.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GalleryItemNineteen.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GalleryItemNineteen.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GalleryItemNineteen.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItemTwenty
        '
        CType(Me.GalleryItemTwenty.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 19
        CType(Me.GalleryItemTwenty.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GalleryItemTwenty.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GalleryItemTwenty.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GalleryItemTwenty.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GalleryItemTwentyOne
        '
        CType(Me.GalleryItemTwentyOne.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 20
        CType(Me.GalleryItemTwentyOne.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GalleryItemTwentyOne.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GalleryItemTwentyOne.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GalleryItemTwentyOne.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GetItemSlot01
        '
        CType(Me.GetItemSlot01.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 21
        CType(Me.GetItemSlot01.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GetItemSlot01.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GetItemSlot01.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GetItemSlot01.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GetItemSlot02
        '
        CType(Me.GetItemSlot02.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 22
        CType(Me.GetItemSlot02.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GetItemSlot02.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GetItemSlot02.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GetItemSlot02.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GetItemSlot03
        '
        CType(Me.GetItemSlot03.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 23
        CType(Me.GetItemSlot03.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GetItemSlot03.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GetItemSlot03.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GetItemSlot03.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GetItemSlot04
        '
        CType(Me.GetItemSlot04.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 24
        CType(Me.GetItemSlot04.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GetItemSlot04.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GetItemSlot04.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GetItemSlot04.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GetItemSlot05
        '
        CType(Me.GetItemSlot05.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 25
        CType(Me.GetItemSlot05.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GetItemSlot05.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GetItemSlot05.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GetItemSlot05.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GetItemSlot06
        '
        CType(Me.GetItemSlot06.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 26
        CType(Me.GetItemSlot06.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GetItemSlot06.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GetItemSlot06.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GetItemSlot06.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GetItemSlot07
        '
        CType(Me.GetItemSlot07.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 27
        CType(Me.GetItemSlot07.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GetItemSlot07.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GetItemSlot07.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GetItemSlot07.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GetItemSlot08
        '
        CType(Me.GetItemSlot08.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 28
        CType(Me.GetItemSlot08.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GetItemSlot08.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GetItemSlot08.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GetItemSlot08.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GetItemSlot09
        '
        CType(Me.GetItemSlot09.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 29
        CType(Me.GetItemSlot09.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GetItemSlot09.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GetItemSlot09.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GetItemSlot09.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GetItemSlot10
        '
        CType(Me.GetItemSlot10.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 30
        CType(Me.GetItemSlot10.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GetItemSlot10.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GetItemSlot10.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GetItemSlot10.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GetItemSlot11
        '
        CType(Me.GetItemSlot11.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 31
        CType(Me.GetItemSlot11.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GetItemSlot11.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GetItemSlot11.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GetItemSlot11.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GetItemSlot12
        '
        CType(Me.GetItemSlot12.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 32
        CType(Me.GetItemSlot12.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GetItemSlot12.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GetItemSlot12.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GetItemSlot12.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GetItemSlot13
        '
        CType(Me.GetItemSlot13.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 33
        CType(Me.GetItemSlot13.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GetItemSlot13.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GetItemSlot13.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GetItemSlot13.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GetItemSlot14
        '
        CType(Me.GetItemSlot14.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 34
        CType(Me.GetItemSlot14.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GetItemSlot14.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GetItemSlot14.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GetItemSlot14.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GetItemSlot15
        '
        CType(Me.GetItemSlot15.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 35
        CType(Me.GetItemSlot15.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GetItemSlot15.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GetItemSlot15.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GetItemSlot15.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GetItemSlot16
        '
        CType(Me.GetItemSlot16.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 36
        CType(Me.GetItemSlot16.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GetItemSlot16.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GetItemSlot16.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GetItemSlot16.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GetItemSlot17
        '
        CType(Me.GetItemSlot17.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 37
        CType(Me.GetItemSlot17.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GetItemSlot17.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GetItemSlot17.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GetItemSlot17.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GetItemSlot18
        '
        CType(Me.GetItemSlot18.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 38
        CType(Me.GetItemSlot18.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GetItemSlot18.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GetItemSlot18.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GetItemSlot18.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GetItemSlot19
        '
        CType(Me.GetItemSlot19.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 39
        CType(Me.GetItemSlot19.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GetItemSlot19.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GetItemSlot19.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GetItemSlot19.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GetItemSlot20
        '
        CType(Me.GetItemSlot20.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 40
        CType(Me.GetItemSlot20.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GetItemSlot20.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GetItemSlot20.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GetItemSlot20.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GetItemSlot21
        '
        CType(Me.GetItemSlot21.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 41
        CType(Me.GetItemSlot21.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GetItemSlot21.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GetItemSlot21.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GetItemSlot21.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GetItemSlot22
        '
        CType(Me.GetItemSlot22.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 42
        CType(Me.GetItemSlot22.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GetItemSlot22.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GetItemSlot22.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GetItemSlot22.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GetItemSlot23
        '
        CType(Me.GetItemSlot23.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 43
        CType(Me.GetItemSlot23.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GetItemSlot23.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GetItemSlot23.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GetItemSlot23.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GetItemSlot24
        '
        CType(Me.GetItemSlot24.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 44
        CType(Me.GetItemSlot24.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GetItemSlot24.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GetItemSlot24.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GetItemSlot24.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'TitleTextBox
        '
        Me.TitleTextBox.AcceptsReturn = True
        Me.TitleTextBox.BackColor = System.Drawing.Color.White
        Me.TitleTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TitleTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TitleTextBox.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TitleTextBox.Location = New System.Drawing.Point(3, 783)
        Me.TitleTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.TitleTextBox.MaxLength = 0
        Me.TitleTextBox.Name = StringTable2.GetString(858402414)
        Me.TitleTextBox.ReadOnly = True
        Me.TitleTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TitleTextBox.Size = New System.Drawing.Size(1053, 14)
        Me.TitleTextBox.TabIndex = 76
        Me.TitleTextBox.Text = StringTable2.GetString(858402430)
        '
        'PrintButton
        '
        Me.PrintButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.PrintButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PrintButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrintButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PrintButton.Image = CType(resources.GetObject(StringTable2.GetString(858402379)), System.Drawing.Image)
        Me.PrintButton.Location = New System.Drawing.Point(179, 1)
        Me.PrintButton.Margin = New System.Windows.Forms.Padding(4)
        Me.PrintButton.Name = StringTable2.GetString(858402339)
        Me.PrintButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PrintButton.Size = New System.Drawing.Size(49, 46)
        Me.PrintButton.TabIndex = 71
        Me.PrintButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.PrintButton, StringTable2.GetString(858402353))
        Me.PrintButton.UseVisualStyleBackColor = False
        '
        'ResetButton
        '
        Me.ResetButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ResetButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ResetButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResetButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ResetButton.Image = CType(resources.GetObject(StringTable2.GetString(858400954)), System.Drawing.Image)
        Me.ResetButton.Location = New System.Drawing.Point(119, 1)
        Me.ResetButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ResetButton.Name = StringTable2.GetString(858400908)
        Me.ResetButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ResetButton.Size = New System.Drawing.Size(49, 46)
        Me.ResetButton.TabIndex = 72
        Me.ResetButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.ResetButton, StringTable2.GetString(858402318))
        Me.ResetButton.UseVisualStyleBackColor = False
        '
        'DiscardButton
        '
        Me.DiscardButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.DiscardButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.DiscardButton.Enabled = False
        Me.DiscardButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DiscardButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DiscardButton.Image = CType(resources.GetObject(StringTable2.GetString(858402503)), System.Drawing.Image)
        Me.DiscardButton.Location = New System.Drawing.Point(59, 1)
        Me.DiscardButton.Margin = New System.Windows.Forms.Padding(4)
        Me.DiscardButton.Name = StringTable2.GetString(858402524)
        Me.DiscardButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DiscardButton.Size = New System.Drawing.Size(49, 46)
        Me.DiscardButton.TabIndex = 74
        Me.DiscardButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.DiscardButton, StringTable2.GetString(858402483))
        Me.DiscardButton.UseVisualStyleBackColor = False
        '
        'FormatComboBox
        '
        Me.FormatComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.FormatComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormatComboBox.Enabled = False
        Me.FormatComboBox.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.FormatComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormatComboBox.Location = New System.Drawing.Point(153, 18)
        Me.FormatComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.FormatComboBox.Name = StringTable2.GetString(858399069)
        Me.FormatComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FormatComboBox.Size = New System.Drawing.Size(53, 25)
        Me.FormatComboBox.TabIndex = 26
        Me.HelpToolTip.SetToolTip(Me.FormatComboBox, StringTable2.GetString(858399024))
        '
        'ExportButton
        '
        Me.ExportButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ExportButton.ContextMenuStrip = Me.RowContextMenu
        Me.ExportButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExportButton.Enabled = False
        Me.ExportButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExportButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExportButton.Image = CType(resources.GetObject(StringTable2.GetString(858402453)), System.Drawing.Image)
        Me.ExportButton.Location = New System.Drawing.Point(4, 0)
        Me.ExportButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ExportButton.Name = StringTable2.GetString(858399084)
        Me.ExportButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExportButton.Size = New System.Drawing.Size(49, 46)
        Me.ExportButton.TabIndex = 75
        Me.ExportButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.ExportButton, StringTable2.GetString(858399101))
        Me.ExportButton.UseVisualStyleBackColor = False
        '
        'RowContextMenu
        '
        Me.RowContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowGridMenuItem, Me.ExportMenuItem})
        Me.RowContextMenu.Name = StringTable2.GetString(858399997)
        Me.RowContextMenu.Size = New System.Drawing.Size(247, 52)
        '
        'ShowGridMenuItem
        '
        Me.ShowGridMenuItem.Name = StringTable2.GetString(858423042)
        Me.ShowGridMenuItem.Size = New System.Drawing.Size(246, 24)
        Me.ShowGridMenuItem.Text = StringTable2.GetString(858301848)
        '
        'ExportMenuItem
        '
        Me.ExportMenuItem.Name = StringTable2.GetString(858423232)
        Me.ExportMenuItem.Size = New System.Drawing.Size(246, 24)
        Me.ExportMenuItem.Text = StringTable2.GetString(858301567)
        '
        'ThumbnailBox
        '
        Me.ThumbnailBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ThumbnailBox.Image = CType(resources.GetObject(StringTable2.GetString(858399802)), System.Drawing.Image)
        Me.ThumbnailBox.Location = New System.Drawing.Point(1671, 409)
        Me.ThumbnailBox.Margin = New System.Windows.Forms.Padding(4)
        Me.ThumbnailBox.Name = StringTable2.GetString(858399762)
        Me.ThumbnailBox.Size = New System.Drawing.Size(21, 20)
        Me.ThumbnailBox.TabIndex = 129
        Me.ThumbnailBox.TabStop = False
        Me.HelpToolTip.SetToolTip(Me.ThumbnailBox, StringTable2.GetString(858399968))
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.GetGalleryPanel)
        Me.ContentPanel.Location = New System.Drawing.Point(1355, 76)
        Me.ContentPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ContentPanel.Name = StringTable2.GetString(858399200)
        Me.ContentPanel.Size = New System.Drawing.Size(163, 711)
        Me.ContentPanel.TabIndex = 131
        Me.HelpToolTip.SetToolTip(Me.ContentPanel, StringTable2.GetString(858399223))
        '
        'GetGalleryPanel
        '
        Me.GetGalleryPanel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GetGalleryPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetGalleryPanel.ItemLayout = Nevron.UI.WinForm.Controls.GalleryPanelLayout.OneRow
        Me.GetGalleryPanel.Items.AddRange(New Nevron.UI.WinForm.Controls.NGalleryItem() {Me.GalleryItemOne, Me.GalleryItemTwo, Me.GalleryItemThree, Me.GalleryItemFour, Me.GalleryItemFive, Me.GalleryItemSix, Me.GalleryItemSeven, Me.GalleryItemEight, Me.GalleryItemNine, Me.GalleryItemTen, Me.GalleryItemEleven, Me.GalleryItemTwelve, Me.GalleryItemThirteen, Me.GalleryItemFourteen, Me.GalleryItemFifteen, Me.GalleryItemSixteen, Me.GalleryItemSeventeen, Me.GalleryItemEighteen, Me.GalleryItemNineteen, Me.GalleryItemTwenty, Me.GalleryItemTwentyOne, Me.GetItemSlot01, Me.GetItemSlot02, Me.GetItemSlot03, Me.GetItemSlot04, Me.GetItemSlot05, Me.GetItemSlot06, Me.GetItemSlot07, Me.GetItemSlot08, Me.GetItemSlot09, Me.GetItemSlot10, Me.GetItemSlot11, Me.GetItemSlot12, Me.GetItemSlot13, Me.GetItemSlot14, Me.GetItemSlot15, Me.GetItemSlot16, Me.GetItemSlot17, Me.GetItemSlot18, Me.GetItemSlot19, Me.GetItemSlot20, Me.GetItemSlot21, Me.GetItemSlot22, Me.GetItemSlot23, Me.GetItemSlot24, Me.GetItemSlot25, Me.GetItemSlot26})
        Me.GetGalleryPanel.ItemSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GetGalleryPanel.Location = New System.Drawing.Point(0, 0)
        Me.GetGalleryPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GetGalleryPanel.Name = StringTable2.GetString(858399192)
        Me.GetGalleryPanel.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.WindowsXP
        Me.GetGalleryPanel.Size = New System.Drawing.Size(163, 711)
        Me.GetGalleryPanel.TabIndex = 2
        Me.GetGalleryPanel.Text = StringTable2.GetString(858399192)
        Me.GetGalleryPanel.TooltipInfo.InitialDelay = 10
        Me.GetGalleryPanel.VScrollVisibility = Nevron.UI.ScrollVisibility.Auto
        '
        'GetItemSlot25
        '
        CType(Me.GetItemSlot25.Label, Nevron.UI.NImageAndTextItem).Image = CType(resources.GetObject(StringTable2.GetString(858301533)), System.Drawing.Image)
        CType(Me.GetItemSlot25.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 45
        CType(Me.GetItemSlot25.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GetItemSlot25.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GetItemSlot25.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GetItemSlot25.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'GetItemSlot26
        '
        CType(Me.GetItemSlot26.Label, Nevron.UI.NImageAndTextItem).ImageIndex = 46
        CType(Me.GetItemSlot26.Label, Nevron.UI.NImageAndTextItem).ImageList = Me.ThumbnailImages
        CType(Me.GetItemSlot26.Label, Nevron.UI.NImageAndTextItem).ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        CType(Me.GetItemSlot26.Label, Nevron.UI.NImageAndTextItem).ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        CType(Me.GetItemSlot26.Label, Nevron.UI.NImageAndTextItem).Padding = New Nevron.UI.NPadding(4)
        '
        'ChartControl
        '
        Me.ChartControl.Location = New System.Drawing.Point(8, 6)
        Me.ChartControl.Margin = New System.Windows.Forms.Padding(4)
        Me.ChartControl.Name = StringTable2.GetString(858400633)
        Me.ChartControl.Size = New System.Drawing.Size(796, 620)
        Me.ChartControl.TabIndex = 89
        Me.ChartControl.Text = StringTable2.GetString(858400633)
        '
        'PrimaryChart
        '
        Me.PrimaryChart.Location = New System.Drawing.Point(8, 6)
        Me.PrimaryChart.Margin = New System.Windows.Forms.Padding(4)
        Me.PrimaryChart.Name = StringTable2.GetString(858400581)
        Me.PrimaryChart.Size = New System.Drawing.Size(796, 620)
        Me.PrimaryChart.TabIndex = 88
        Me.PrimaryChart.Text = StringTable2.GetString(858400581)
        '
        'SecondaryChart
        '
        Me.SecondaryChart.Location = New System.Drawing.Point(8, 6)
        Me.SecondaryChart.Margin = New System.Windows.Forms.Padding(4)
        Me.SecondaryChart.Name = StringTable2.GetString(858400598)
        Me.SecondaryChart.Size = New System.Drawing.Size(796, 620)
        Me.SecondaryChart.TabIndex = 87
        Me.SecondaryChart.Text = StringTable2.GetString(858400598)
        '
        'IconImageList
        '
        Me.IconImageList.ImageStream = CType(resources.GetObject(StringTable2.GetString(858400547)), System.Windows.Forms.ImageListStreamer)
        Me.IconImageList.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.IconImageList.Images.SetKeyName(0, "")
        Me.IconImageList.Images.SetKeyName(1, "")
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 250
        '
        'SeriesComboBox
        '
        Me.SeriesComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.SeriesComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.SeriesComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SeriesComboBox.Enabled = False
        Me.SeriesComboBox.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.SeriesComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SeriesComboBox.Location = New System.Drawing.Point(16, 79)
        Me.SeriesComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.SeriesComboBox.Name = StringTable2.GetString(858400760)
        Me.SeriesComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SeriesComboBox.Size = New System.Drawing.Size(192, 25)
        Me.SeriesComboBox.TabIndex = 30
        '
        'NotesTextBox
        '
        Me.NotesTextBox.BackColor = System.Drawing.Color.White
        Me.NotesTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.NotesTextBox.Font = New System.Drawing.Font(StringTable2.GetString(858400572), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NotesTextBox.Location = New System.Drawing.Point(9, 6)
        Me.NotesTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.NotesTextBox.Name = StringTable2.GetString(858400454)
        Me.NotesTextBox.ReadOnly = True
        Me.NotesTextBox.Size = New System.Drawing.Size(799, 619)
        Me.NotesTextBox.TabIndex = 67
        Me.NotesTextBox.Text = ""
        '
        'AxisComboBox
        '
        Me.AxisComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.AxisComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.AxisComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AxisComboBox.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.AxisComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.AxisComboBox.Location = New System.Drawing.Point(16, 110)
        Me.AxisComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.AxisComboBox.Name = StringTable2.GetString(858400715)
        Me.AxisComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AxisComboBox.Size = New System.Drawing.Size(191, 25)
        Me.AxisComboBox.TabIndex = 18
        '
        'AxisGroupBox
        '
        Me.AxisGroupBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AxisGroupBox.Controls.Add(Me.GalleryResetButton)
        Me.AxisGroupBox.Controls.Add(Me.RefreshButton)
        Me.AxisGroupBox.Controls.Add(Me.ApplyButton2)
        Me.AxisGroupBox.Controls.Add(Me.SeriesComboBox)
        Me.AxisGroupBox.Controls.Add(Me.AxisComboBox)
        Me.AxisGroupBox.Controls.Add(Me.LegendComboBox)
        Me.AxisGroupBox.Controls.Add(Me.LegendGroupBox)
        Me.AxisGroupBox.Controls.Add(Me.MarkerComboBox)
        Me.AxisGroupBox.Controls.Add(Me.MarkerGroupBox)
        Me.AxisGroupBox.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.75!, System.Drawing.FontStyle.Bold)
        Me.AxisGroupBox.ForeColor = System.Drawing.Color.White
        Me.AxisGroupBox.Location = New System.Drawing.Point(5, 309)
        Me.AxisGroupBox.Margin = New System.Windows.Forms.Padding(4)
        Me.AxisGroupBox.Name = StringTable2.GetString(858400725)
        Me.AxisGroupBox.Padding = New System.Windows.Forms.Padding(0)
        Me.AxisGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AxisGroupBox.Size = New System.Drawing.Size(223, 209)
        Me.AxisGroupBox.TabIndex = 68
        Me.AxisGroupBox.TabStop = False
        Me.AxisGroupBox.Text = StringTable2.GetString(858301442)
        '
        'GalleryResetButton
        '
        Me.GalleryResetButton.Border.BaseColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.GalleryResetButton.Border.Style = Nevron.UI.BorderStyle3D.Single
        Me.GalleryResetButton.Enabled = False
        Me.GalleryResetButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 7.25!, System.Drawing.FontStyle.Bold)
        Me.GalleryResetButton.Image = CType(ImageResources.Reload01, System.Drawing.Image)
        Me.GalleryResetButton.Location = New System.Drawing.Point(16, 138)
        Me.GalleryResetButton.Margin = New System.Windows.Forms.Padding(4)
        Me.GalleryResetButton.Name = StringTable2.GetString(858400652)
        Me.GalleryResetButton.Size = New System.Drawing.Size(193, 28)
        Me.GalleryResetButton.TabIndex = 101
        Me.GalleryResetButton.Text = StringTable2.GetString(858400668)
        Me.GalleryResetButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.GalleryResetButton.UseVisualStyleBackColor = False
        '
        'RefreshButton
        '
        Me.RefreshButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RefreshButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.RefreshButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RefreshButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RefreshButton.Image = CType(resources.GetObject(StringTable2.GetString(858301453)), System.Drawing.Image)
        Me.RefreshButton.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.RefreshButton.Location = New System.Drawing.Point(192, -6)
        Me.RefreshButton.Margin = New System.Windows.Forms.Padding(4)
        Me.RefreshButton.Name = StringTable2.GetString(858301669)
        Me.RefreshButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RefreshButton.Size = New System.Drawing.Size(39, 36)
        Me.RefreshButton.TabIndex = 100
        Me.RefreshButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.RefreshButton.UseVisualStyleBackColor = False
        Me.RefreshButton.Visible = False
        '
        'ApplyButton2
        '
        Me.ApplyButton2.BackColor = System.Drawing.SystemColors.Control
        Me.ApplyButton2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ApplyButton2.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.ApplyButton2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ApplyButton2.Location = New System.Drawing.Point(16, 166)
        Me.ApplyButton2.Margin = New System.Windows.Forms.Padding(4)
        Me.ApplyButton2.Name = StringTable2.GetString(858400372)
        Me.ApplyButton2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ApplyButton2.Size = New System.Drawing.Size(193, 28)
        Me.ApplyButton2.TabIndex = 44
        Me.ApplyButton2.UseVisualStyleBackColor = False
        '
        'LegendComboBox
        '
        Me.LegendComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.LegendComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.LegendComboBox.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LegendComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LegendComboBox.Location = New System.Drawing.Point(29, 38)
        Me.LegendComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.LegendComboBox.Name = StringTable2.GetString(858400344)
        Me.LegendComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LegendComboBox.Size = New System.Drawing.Size(53, 25)
        Me.LegendComboBox.TabIndex = 40
        '
        'LegendGroupBox
        '
        Me.LegendGroupBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LegendGroupBox.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LegendGroupBox.ForeColor = System.Drawing.Color.White
        Me.LegendGroupBox.Location = New System.Drawing.Point(19, 18)
        Me.LegendGroupBox.Margin = New System.Windows.Forms.Padding(4)
        Me.LegendGroupBox.Name = StringTable2.GetString(858400297)
        Me.LegendGroupBox.Padding = New System.Windows.Forms.Padding(0)
        Me.LegendGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LegendGroupBox.Size = New System.Drawing.Size(76, 55)
        Me.LegendGroupBox.TabIndex = 41
        Me.LegendGroupBox.TabStop = False
        Me.LegendGroupBox.Text = StringTable2.GetString(858400314)
        '
        'MarkerComboBox
        '
        Me.MarkerComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.MarkerComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.MarkerComboBox.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MarkerComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MarkerComboBox.Location = New System.Drawing.Point(144, 37)
        Me.MarkerComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.MarkerComboBox.Name = StringTable2.GetString(858400263)
        Me.MarkerComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MarkerComboBox.Size = New System.Drawing.Size(53, 25)
        Me.MarkerComboBox.TabIndex = 42
        '
        'MarkerGroupBox
        '
        Me.MarkerGroupBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.MarkerGroupBox.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MarkerGroupBox.ForeColor = System.Drawing.Color.White
        Me.MarkerGroupBox.Location = New System.Drawing.Point(132, 17)
        Me.MarkerGroupBox.Margin = New System.Windows.Forms.Padding(4)
        Me.MarkerGroupBox.Name = StringTable2.GetString(858400282)
        Me.MarkerGroupBox.Padding = New System.Windows.Forms.Padding(0)
        Me.MarkerGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MarkerGroupBox.Size = New System.Drawing.Size(76, 55)
        Me.MarkerGroupBox.TabIndex = 43
        Me.MarkerGroupBox.TabStop = False
        Me.MarkerGroupBox.Text = StringTable2.GetString(858400487)
        '
        'DataGrid
        '
        Me.DataGrid.AllowUserToAddRows = False
        Me.DataGrid.AllowUserToDeleteRows = False
        Me.DataGrid.AllowUserToResizeRows = False
        Me.DataGrid.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle1.Font = New System.Drawing.Font(StringTable2.GetString(858420150), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGrid.ContextMenuStrip = Me.ItemContextMenu
        Me.DataGrid.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font(StringTable2.GetString(858420150), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGrid.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGrid.EnableHeadersVisualStyles = False
        Me.DataGrid.Location = New System.Drawing.Point(0, 0)
        Me.DataGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGrid.MultiSelect = False
        Me.DataGrid.Name = StringTable2.GetString(858394633)
        Me.DataGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGrid.ShowCellToolTips = False
        Me.DataGrid.Size = New System.Drawing.Size(819, 634)
        Me.DataGrid.TabIndex = 91
        '
        'ItemContextMenu
        '
        Me.ItemContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowItemsMenuItem, Me.SaveMenuItem, Me.ExportMenuItem2, Me.DeleteMenuItem, Me.ViewMenuItem})
        Me.ItemContextMenu.Name = StringTable2.GetString(858301691)
        Me.ItemContextMenu.Size = New System.Drawing.Size(332, 124)
        '
        'ShowItemsMenuItem
        '
        Me.ShowItemsMenuItem.Name = StringTable2.GetString(858301646)
        Me.ShowItemsMenuItem.Size = New System.Drawing.Size(331, 24)
        Me.ShowItemsMenuItem.Text = StringTable2.GetString(858301612)
        '
        'SaveMenuItem
        '
        Me.SaveMenuItem.Name = StringTable2.GetString(858301570)
        Me.SaveMenuItem.Size = New System.Drawing.Size(331, 24)
        Me.SaveMenuItem.Text = StringTable2.GetString(858301848)
        '
        'ExportMenuItem2
        '
        Me.ExportMenuItem2.Name = StringTable2.GetString(858302316)
        Me.ExportMenuItem2.Size = New System.Drawing.Size(331, 24)
        Me.ExportMenuItem2.Text = StringTable2.GetString(858301567)
        '
        'DeleteMenuItem
        '
        Me.DeleteMenuItem.Name = StringTable2.GetString(858302302)
        Me.DeleteMenuItem.Size = New System.Drawing.Size(331, 24)
        Me.DeleteMenuItem.Text = StringTable2.GetString(858302228)
        '
        'ViewMenuItem
        '
        Me.ViewMenuItem.Name = StringTable2.GetString(858302407)
        Me.ViewMenuItem.Size = New System.Drawing.Size(331, 24)
        Me.ViewMenuItem.Text = StringTable2.GetString(858302374)
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Controls.Add(Me.DataGrid)
        Me.HeaderPanel.Controls.Add(Me.NotesTextBox)
        Me.HeaderPanel.Controls.Add(Me.ChartControl)
        Me.HeaderPanel.Controls.Add(Me.PrimaryChart)
        Me.HeaderPanel.Controls.Add(Me.SecondaryChart)
        Me.HeaderPanel.Location = New System.Drawing.Point(248, 33)
        Me.HeaderPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.HeaderPanel.Name = StringTable2.GetString(858400496)
        Me.HeaderPanel.Size = New System.Drawing.Size(819, 634)
        Me.HeaderPanel.TabIndex = 92
        '
        'FooterPanel
        '
        Me.FooterPanel.Controls.Add(Me.GalleryButton)
        Me.FooterPanel.Controls.Add(Me.PreviewGroup)
        Me.FooterPanel.Controls.Add(Me.ClearButton)
        Me.FooterPanel.Controls.Add(Me.ApplyButton)
        Me.FooterPanel.Controls.Add(Me.PaletteGroupBox)
        Me.FooterPanel.Controls.Add(Me.OptionsGroupBox)
        Me.FooterPanel.Controls.Add(Me.AxisGroupBox)
        Me.FooterPanel.Location = New System.Drawing.Point(4, 33)
        Me.FooterPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.FooterPanel.Name = StringTable2.GetString(858400469)
        Me.FooterPanel.Size = New System.Drawing.Size(237, 742)
        Me.FooterPanel.TabIndex = 94
        '
        'GalleryButton
        '
        Me.GalleryButton.Border.BaseColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.GalleryButton.Border.Style = Nevron.UI.BorderStyle3D.Raised
        Me.GalleryButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 7.25!, System.Drawing.FontStyle.Bold)
        Me.GalleryButton.Location = New System.Drawing.Point(11, 270)
        Me.GalleryButton.Margin = New System.Windows.Forms.Padding(4)
        Me.GalleryButton.Name = StringTable2.GetString(858302385)
        Me.GalleryButton.Size = New System.Drawing.Size(220, 31)
        Me.GalleryButton.TabIndex = 100
        Me.GalleryButton.Text = StringTable2.GetString(858302347)
        Me.GalleryButton.UseVisualStyleBackColor = False
        '
        'PreviewGroup
        '
        Me.PreviewGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PreviewGroup.Controls.Add(Me.SelectButton)
        Me.PreviewGroup.Controls.Add(Me.PreviousButton)
        Me.PreviewGroup.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PreviewGroup.ForeColor = System.Drawing.Color.White
        Me.PreviewGroup.Location = New System.Drawing.Point(4, 618)
        Me.PreviewGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.PreviewGroup.Name = StringTable2.GetString(858302367)
        Me.PreviewGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.PreviewGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PreviewGroup.Size = New System.Drawing.Size(223, 91)
        Me.PreviewGroup.TabIndex = 99
        Me.PreviewGroup.TabStop = False
        Me.PreviewGroup.Text = StringTable2.GetString(858302063)
        '
        'SelectButton
        '
        Me.SelectButton.BackColor = System.Drawing.SystemColors.Control
        Me.SelectButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.SelectButton.Enabled = False
        Me.SelectButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.SelectButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SelectButton.Location = New System.Drawing.Point(15, 52)
        Me.SelectButton.Margin = New System.Windows.Forms.Padding(4)
        Me.SelectButton.Name = StringTable2.GetString(858302077)
        Me.SelectButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SelectButton.Size = New System.Drawing.Size(193, 28)
        Me.SelectButton.TabIndex = 46
        Me.SelectButton.Text = StringTable2.GetString(858405961)
        Me.SelectButton.UseVisualStyleBackColor = False
        '
        'PreviousButton
        '
        Me.PreviousButton.BackColor = System.Drawing.SystemColors.Control
        Me.PreviousButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PreviousButton.Enabled = False
        Me.PreviousButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.PreviousButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PreviousButton.Location = New System.Drawing.Point(15, 23)
        Me.PreviousButton.Margin = New System.Windows.Forms.Padding(4)
        Me.PreviousButton.Name = StringTable2.GetString(858302028)
        Me.PreviousButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PreviousButton.Size = New System.Drawing.Size(193, 28)
        Me.PreviousButton.TabIndex = 45
        Me.PreviousButton.Text = StringTable2.GetString(858302041)
        Me.PreviousButton.UseVisualStyleBackColor = False
        '
        'ClearButton
        '
        Me.ClearButton.BackColor = System.Drawing.SystemColors.Control
        Me.ClearButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ClearButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.25!, System.Drawing.FontStyle.Bold)
        Me.ClearButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ClearButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ClearButton.Location = New System.Drawing.Point(9, 238)
        Me.ClearButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ClearButton.Name = StringTable2.GetString(858301993)
        Me.ClearButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ClearButton.Size = New System.Drawing.Size(223, 31)
        Me.ClearButton.TabIndex = 98
        Me.ClearButton.Text = StringTable2.GetString(858419892)
        Me.ClearButton.UseVisualStyleBackColor = False
        '
        'ApplyButton
        '
        Me.ApplyButton.BackColor = System.Drawing.SystemColors.Control
        Me.ApplyButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ApplyButton.Enabled = False
        Me.ApplyButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.ApplyButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ApplyButton.Location = New System.Drawing.Point(5, 711)
        Me.ApplyButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ApplyButton.Name = StringTable2.GetString(858405236)
        Me.ApplyButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ApplyButton.Size = New System.Drawing.Size(223, 31)
        Me.ApplyButton.TabIndex = 85
        Me.ApplyButton.Text = StringTable2.GetString(858405189)
        Me.ApplyButton.UseVisualStyleBackColor = False
        '
        'PaletteGroupBox
        '
        Me.PaletteGroupBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PaletteGroupBox.Controls.Add(Me.FormatComboBox)
        Me.PaletteGroupBox.Controls.Add(Me.ModeComboBox)
        Me.PaletteGroupBox.Controls.Add(Me.ScaleComboBox)
        Me.PaletteGroupBox.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PaletteGroupBox.ForeColor = System.Drawing.Color.White
        Me.PaletteGroupBox.Location = New System.Drawing.Point(4, 521)
        Me.PaletteGroupBox.Margin = New System.Windows.Forms.Padding(4)
        Me.PaletteGroupBox.Name = StringTable2.GetString(858400426)
        Me.PaletteGroupBox.Padding = New System.Windows.Forms.Padding(0)
        Me.PaletteGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PaletteGroupBox.Size = New System.Drawing.Size(223, 91)
        Me.PaletteGroupBox.TabIndex = 84
        Me.PaletteGroupBox.TabStop = False
        Me.PaletteGroupBox.Text = StringTable2.GetString(858280216)
        '
        'ModeComboBox
        '
        Me.ModeComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.ModeComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.ModeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ModeComboBox.Enabled = False
        Me.ModeComboBox.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.ModeComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ModeComboBox.Location = New System.Drawing.Point(15, 52)
        Me.ModeComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.ModeComboBox.Name = StringTable2.GetString(858400388)
        Me.ModeComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ModeComboBox.Size = New System.Drawing.Size(192, 25)
        Me.ModeComboBox.TabIndex = 25
        '
        'ScaleComboBox
        '
        Me.ScaleComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.ScaleComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.ScaleComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ScaleComboBox.Enabled = False
        Me.ScaleComboBox.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.ScaleComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ScaleComboBox.Location = New System.Drawing.Point(15, 18)
        Me.ScaleComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.ScaleComboBox.Name = StringTable2.GetString(858302011)
        Me.ScaleComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ScaleComboBox.Size = New System.Drawing.Size(132, 25)
        Me.ScaleComboBox.TabIndex = 17
        '
        'BodyPanel
        '
        Me.BodyPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BodyPanel.Controls.Add(Me.ExportButton)
        Me.BodyPanel.Controls.Add(Me.PrintButton)
        Me.BodyPanel.Controls.Add(Me.ResetButton)
        Me.BodyPanel.Controls.Add(Me.DiscardButton)
        Me.BodyPanel.Location = New System.Drawing.Point(0, 827)
        Me.BodyPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.BodyPanel.Name = StringTable2.GetString(858404971)
        Me.BodyPanel.Size = New System.Drawing.Size(236, 53)
        Me.BodyPanel.TabIndex = 95
        '
        'PreviewPictureBox
        '
        Me.PreviewPictureBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.PreviewPictureBox.Image = CType(resources.GetObject(StringTable2.GetString(858301966)), System.Drawing.Image)
        Me.PreviewPictureBox.Location = New System.Drawing.Point(228, 287)
        Me.PreviewPictureBox.Margin = New System.Windows.Forms.Padding(4)
        Me.PreviewPictureBox.Name = StringTable2.GetString(858301980)
        Me.PreviewPictureBox.Size = New System.Drawing.Size(21, 20)
        Me.PreviewPictureBox.TabIndex = 45
        Me.PreviewPictureBox.TabStop = False
        Me.PreviewPictureBox.Visible = False
        '
        'StatusLabel
        '
        Me.StatusLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.StatusLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.StatusLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.StatusLabel.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.StatusLabel.Location = New System.Drawing.Point(1096, 33)
        Me.StatusLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.StatusLabel.Name = StringTable2.GetString(858302184)
        Me.StatusLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StatusLabel.Size = New System.Drawing.Size(193, 30)
        Me.StatusLabel.TabIndex = 96
        Me.StatusLabel.Visible = False
        '
        'ToolPanel
        '
        Me.ToolPanel.Controls.Add(Me.GetGroupSlot04)
        Me.ToolPanel.Controls.Add(Me.GetButtonSlot01)
        Me.ToolPanel.Controls.Add(Me.GetGroupSlot03)
        Me.ToolPanel.Controls.Add(Me.GetGroupSlot02)
        Me.ToolPanel.Controls.Add(Me.GetGroupSlot01)
        Me.ToolPanel.Controls.Add(Me.CancelButton2)
        Me.ToolPanel.Controls.Add(Me.SummaryGroupBox)
        Me.ToolPanel.Controls.Add(Me.CancelButton)
        Me.ToolPanel.Controls.Add(Me.OkButton)
        Me.ToolPanel.Controls.Add(Me.ThemeGroupBox)
        Me.ToolPanel.Location = New System.Drawing.Point(1096, 76)
        Me.ToolPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.ToolPanel.Name = StringTable2.GetString(858302207)
        Me.ToolPanel.Size = New System.Drawing.Size(237, 738)
        Me.ToolPanel.TabIndex = 97
        '
        'GetGroupSlot04
        '
        Me.GetGroupSlot04.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GetGroupSlot04.Controls.Add(Me.GetRadioSlot07)
        Me.GetGroupSlot04.Controls.Add(Me.GetRadioSlot08)
        Me.GetGroupSlot04.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.75!, System.Drawing.FontStyle.Bold)
        Me.GetGroupSlot04.ForeColor = System.Drawing.Color.White
        Me.GetGroupSlot04.Location = New System.Drawing.Point(9, 202)
        Me.GetGroupSlot04.Margin = New System.Windows.Forms.Padding(4)
        Me.GetGroupSlot04.Name = StringTable2.GetString(858302152)
        Me.GetGroupSlot04.Padding = New System.Windows.Forms.Padding(0)
        Me.GetGroupSlot04.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetGroupSlot04.Size = New System.Drawing.Size(224, 69)
        Me.GetGroupSlot04.TabIndex = 104
        Me.GetGroupSlot04.TabStop = False
        Me.GetGroupSlot04.Text = StringTable2.GetString(858275191)
        '
        'GetRadioSlot07
        '
        Me.GetRadioSlot07.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GetRadioSlot07.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetRadioSlot07.ForeColor = System.Drawing.Color.White
        Me.GetRadioSlot07.Location = New System.Drawing.Point(20, 40)
        Me.GetRadioSlot07.Margin = New System.Windows.Forms.Padding(4)
        Me.GetRadioSlot07.Name = StringTable2.GetString(858302171)
        Me.GetRadioSlot07.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetRadioSlot07.Size = New System.Drawing.Size(198, 21)
        Me.GetRadioSlot07.TabIndex = 24
        Me.GetRadioSlot07.TabStop = True
        Me.GetRadioSlot07.Text = StringTable2.GetString(858302121)
        Me.GetRadioSlot07.UseVisualStyleBackColor = False
        '
        'GetRadioSlot08
        '
        Me.GetRadioSlot08.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GetRadioSlot08.Checked = True
        Me.GetRadioSlot08.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetRadioSlot08.ForeColor = System.Drawing.Color.White
        Me.GetRadioSlot08.Location = New System.Drawing.Point(20, 17)
        Me.GetRadioSlot08.Margin = New System.Windows.Forms.Padding(4)
        Me.GetRadioSlot08.Name = StringTable2.GetString(858302136)
        Me.GetRadioSlot08.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetRadioSlot08.Size = New System.Drawing.Size(200, 21)
        Me.GetRadioSlot08.TabIndex = 23
        Me.GetRadioSlot08.TabStop = True
        Me.GetRadioSlot08.Text = StringTable2.GetString(858302093)
        Me.GetRadioSlot08.UseVisualStyleBackColor = False
        '
        'GetButtonSlot01
        '
        Me.GetButtonSlot01.BackColor = System.Drawing.SystemColors.Control
        Me.GetButtonSlot01.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetButtonSlot01.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.25!, System.Drawing.FontStyle.Bold)
        Me.GetButtonSlot01.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetButtonSlot01.Image = CType(ImageResources.Reload01, System.Drawing.Image)
        Me.GetButtonSlot01.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GetButtonSlot01.Location = New System.Drawing.Point(7, 590)
        Me.GetButtonSlot01.Margin = New System.Windows.Forms.Padding(4)
        Me.GetButtonSlot01.Name = StringTable2.GetString(858306915)
        Me.GetButtonSlot01.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetButtonSlot01.Size = New System.Drawing.Size(223, 30)
        Me.GetButtonSlot01.TabIndex = 103
        Me.GetButtonSlot01.Text = StringTable2.GetString(858306931)
        Me.GetButtonSlot01.UseVisualStyleBackColor = False
        '
        'GetGroupSlot03
        '
        Me.GetGroupSlot03.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GetGroupSlot03.Controls.Add(Me.GetRadioSlot05)
        Me.GetGroupSlot03.Controls.Add(Me.GetRadioSlot06)
        Me.GetGroupSlot03.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.75!, System.Drawing.FontStyle.Bold)
        Me.GetGroupSlot03.ForeColor = System.Drawing.Color.White
        Me.GetGroupSlot03.Location = New System.Drawing.Point(9, 51)
        Me.GetGroupSlot03.Margin = New System.Windows.Forms.Padding(4)
        Me.GetGroupSlot03.Name = StringTable2.GetString(858306887)
        Me.GetGroupSlot03.Padding = New System.Windows.Forms.Padding(0)
        Me.GetGroupSlot03.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetGroupSlot03.Size = New System.Drawing.Size(224, 69)
        Me.GetGroupSlot03.TabIndex = 101
        Me.GetGroupSlot03.TabStop = False
        Me.GetGroupSlot03.Text = StringTable2.GetString(858292906)
        '
        'GetRadioSlot05
        '
        Me.GetRadioSlot05.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GetRadioSlot05.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetRadioSlot05.ForeColor = System.Drawing.Color.White
        Me.GetRadioSlot05.Location = New System.Drawing.Point(20, 40)
        Me.GetRadioSlot05.Margin = New System.Windows.Forms.Padding(4)
        Me.GetRadioSlot05.Name = StringTable2.GetString(858292882)
        Me.GetRadioSlot05.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetRadioSlot05.Size = New System.Drawing.Size(198, 21)
        Me.GetRadioSlot05.TabIndex = 24
        Me.GetRadioSlot05.TabStop = True
        Me.GetRadioSlot05.Text = StringTable2.GetString(858405279)
        Me.GetRadioSlot05.UseVisualStyleBackColor = False
        '
        'GetRadioSlot06
        '
        Me.GetRadioSlot06.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GetRadioSlot06.Checked = True
        Me.GetRadioSlot06.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetRadioSlot06.ForeColor = System.Drawing.Color.White
        Me.GetRadioSlot06.Location = New System.Drawing.Point(20, 17)
        Me.GetRadioSlot06.Margin = New System.Windows.Forms.Padding(4)
        Me.GetRadioSlot06.Name = StringTable2.GetString(858292918)
        Me.GetRadioSlot06.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetRadioSlot06.Size = New System.Drawing.Size(200, 21)
        Me.GetRadioSlot06.TabIndex = 23
        Me.GetRadioSlot06.TabStop = True
        Me.GetRadioSlot06.Text = StringTable2.GetString(858417556)
        Me.GetRadioSlot06.UseVisualStyleBackColor = False
        '
        'GetGroupSlot02
        '
        Me.GetGroupSlot02.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GetGroupSlot02.Controls.Add(Me.GetRadioSlot03)
        Me.GetGroupSlot02.Controls.Add(Me.GetRadioSlot04)
        Me.GetGroupSlot02.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.75!, System.Drawing.FontStyle.Bold)
        Me.GetGroupSlot02.ForeColor = System.Drawing.Color.White
        Me.GetGroupSlot02.Location = New System.Drawing.Point(7, 277)
        Me.GetGroupSlot02.Margin = New System.Windows.Forms.Padding(4)
        Me.GetGroupSlot02.Name = StringTable2.GetString(858306897)
        Me.GetGroupSlot02.Padding = New System.Windows.Forms.Padding(0)
        Me.GetGroupSlot02.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetGroupSlot02.Size = New System.Drawing.Size(224, 69)
        Me.GetGroupSlot02.TabIndex = 100
        Me.GetGroupSlot02.TabStop = False
        Me.GetGroupSlot02.Text = StringTable2.GetString(858306849)
        '
        'GetRadioSlot03
        '
        Me.GetRadioSlot03.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GetRadioSlot03.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetRadioSlot03.ForeColor = System.Drawing.Color.White
        Me.GetRadioSlot03.Location = New System.Drawing.Point(20, 40)
        Me.GetRadioSlot03.Margin = New System.Windows.Forms.Padding(4)
        Me.GetRadioSlot03.Name = StringTable2.GetString(858306879)
        Me.GetRadioSlot03.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetRadioSlot03.Size = New System.Drawing.Size(198, 21)
        Me.GetRadioSlot03.TabIndex = 24
        Me.GetRadioSlot03.TabStop = True
        Me.GetRadioSlot03.Text = StringTable2.GetString(858306828)
        Me.GetRadioSlot03.UseVisualStyleBackColor = False
        '
        'GetRadioSlot04
        '
        Me.GetRadioSlot04.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GetRadioSlot04.Checked = True
        Me.GetRadioSlot04.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetRadioSlot04.ForeColor = System.Drawing.Color.White
        Me.GetRadioSlot04.Location = New System.Drawing.Point(20, 17)
        Me.GetRadioSlot04.Margin = New System.Windows.Forms.Padding(4)
        Me.GetRadioSlot04.Name = StringTable2.GetString(858307043)
        Me.GetRadioSlot04.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetRadioSlot04.Size = New System.Drawing.Size(200, 21)
        Me.GetRadioSlot04.TabIndex = 23
        Me.GetRadioSlot04.TabStop = True
        Me.GetRadioSlot04.Text = StringTable2.GetString(858307059)
        Me.GetRadioSlot04.UseVisualStyleBackColor = False
        '
        'GetGroupSlot01
        '
        Me.GetGroupSlot01.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GetGroupSlot01.Controls.Add(Me.GetRadioSlot01)
        Me.GetGroupSlot01.Controls.Add(Me.GetRadioSlot02)
        Me.GetGroupSlot01.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.75!, System.Drawing.FontStyle.Bold)
        Me.GetGroupSlot01.ForeColor = System.Drawing.Color.White
        Me.GetGroupSlot01.Location = New System.Drawing.Point(9, 128)
        Me.GetGroupSlot01.Margin = New System.Windows.Forms.Padding(4)
        Me.GetGroupSlot01.Name = StringTable2.GetString(858307068)
        Me.GetGroupSlot01.Padding = New System.Windows.Forms.Padding(0)
        Me.GetGroupSlot01.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetGroupSlot01.Size = New System.Drawing.Size(224, 69)
        Me.GetGroupSlot01.TabIndex = 99
        Me.GetGroupSlot01.TabStop = False
        Me.GetGroupSlot01.Text = StringTable2.GetString(858392554)
        '
        'GetRadioSlot01
        '
        Me.GetRadioSlot01.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GetRadioSlot01.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetRadioSlot01.ForeColor = System.Drawing.Color.White
        Me.GetRadioSlot01.Location = New System.Drawing.Point(20, 40)
        Me.GetRadioSlot01.Margin = New System.Windows.Forms.Padding(4)
        Me.GetRadioSlot01.Name = StringTable2.GetString(858307020)
        Me.GetRadioSlot01.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetRadioSlot01.Size = New System.Drawing.Size(198, 21)
        Me.GetRadioSlot01.TabIndex = 24
        Me.GetRadioSlot01.TabStop = True
        Me.GetRadioSlot01.Text = StringTable2.GetString(858307039)
        Me.GetRadioSlot01.UseVisualStyleBackColor = False
        '
        'GetRadioSlot02
        '
        Me.GetRadioSlot02.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GetRadioSlot02.Checked = True
        Me.GetRadioSlot02.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetRadioSlot02.ForeColor = System.Drawing.Color.White
        Me.GetRadioSlot02.Location = New System.Drawing.Point(20, 17)
        Me.GetRadioSlot02.Margin = New System.Windows.Forms.Padding(4)
        Me.GetRadioSlot02.Name = StringTable2.GetString(858306988)
        Me.GetRadioSlot02.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetRadioSlot02.Size = New System.Drawing.Size(200, 21)
        Me.GetRadioSlot02.TabIndex = 23
        Me.GetRadioSlot02.TabStop = True
        Me.GetRadioSlot02.Text = StringTable2.GetString(858306947)
        Me.GetRadioSlot02.UseVisualStyleBackColor = False
        '
        'CancelButton2
        '
        Me.CancelButton2.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelButton2.Enabled = False
        Me.CancelButton2.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.25!, System.Drawing.FontStyle.Bold)
        Me.CancelButton2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelButton2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CancelButton2.Location = New System.Drawing.Point(7, 625)
        Me.CancelButton2.Margin = New System.Windows.Forms.Padding(4)
        Me.CancelButton2.Name = StringTable2.GetString(858419877)
        Me.CancelButton2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelButton2.Size = New System.Drawing.Size(223, 30)
        Me.CancelButton2.TabIndex = 97
        Me.CancelButton2.Text = StringTable2.GetString(858419892)
        Me.CancelButton2.UseVisualStyleBackColor = False
        '
        'SummaryGroupBox
        '
        Me.SummaryGroupBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SummaryGroupBox.Controls.Add(Me.ItemsView)
        Me.SummaryGroupBox.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SummaryGroupBox.ForeColor = System.Drawing.Color.White
        Me.SummaryGroupBox.Location = New System.Drawing.Point(8, 354)
        Me.SummaryGroupBox.Margin = New System.Windows.Forms.Padding(4)
        Me.SummaryGroupBox.Name = StringTable2.GetString(858260708)
        Me.SummaryGroupBox.Padding = New System.Windows.Forms.Padding(0)
        Me.SummaryGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SummaryGroupBox.Size = New System.Drawing.Size(223, 228)
        Me.SummaryGroupBox.TabIndex = 75
        Me.SummaryGroupBox.TabStop = False
        '
        'ItemsView
        '
        Me.ItemsView.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.ItemsView.BackColor = System.Drawing.SystemColors.Window
        Me.ItemsView.CheckBoxes = True
        Me.ItemsView.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ItemsView.FullRowSelect = True
        Me.ItemsView.GridLines = True
        Me.ItemsView.LabelEdit = True
        Me.ItemsView.Location = New System.Drawing.Point(12, 12)
        Me.ItemsView.Margin = New System.Windows.Forms.Padding(4)
        Me.ItemsView.Name = StringTable2.GetString(858306960)
        Me.ItemsView.OwnerDraw = True
        Me.ItemsView.Size = New System.Drawing.Size(196, 210)
        Me.ItemsView.TabIndex = 71
        Me.ItemsView.UseCompatibleStateImageBehavior = False
        Me.ItemsView.View = System.Windows.Forms.View.Details
        '
        'CancelButton
        '
        Me.CancelButton.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelButton.Enabled = False
        Me.CancelButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.25!, System.Drawing.FontStyle.Bold)
        Me.CancelButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelButton.Location = New System.Drawing.Point(7, 660)
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(4)
        Me.CancelButton.Name = StringTable2.GetString(858306657)
        Me.CancelButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelButton.Size = New System.Drawing.Size(223, 30)
        Me.CancelButton.TabIndex = 74
        Me.CancelButton.Text = StringTable2.GetString(858306678)
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'OkButton
        '
        Me.OkButton.BackColor = System.Drawing.SystemColors.Control
        Me.OkButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.OkButton.Enabled = False
        Me.OkButton.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.25!, System.Drawing.FontStyle.Bold)
        Me.OkButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OkButton.Location = New System.Drawing.Point(7, 695)
        Me.OkButton.Margin = New System.Windows.Forms.Padding(4)
        Me.OkButton.Name = StringTable2.GetString(858420605)
        Me.OkButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OkButton.Size = New System.Drawing.Size(223, 30)
        Me.OkButton.TabIndex = 73
        Me.OkButton.TabStop = False
        Me.OkButton.Text = StringTable2.GetString(858306632)
        Me.OkButton.UseVisualStyleBackColor = False
        '
        'ThemeGroupBox
        '
        Me.ThemeGroupBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ThemeGroupBox.Controls.Add(Me.ThemeComboBox)
        Me.ThemeGroupBox.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 6.75!, System.Drawing.FontStyle.Bold)
        Me.ThemeGroupBox.ForeColor = System.Drawing.Color.White
        Me.ThemeGroupBox.Location = New System.Drawing.Point(9, 0)
        Me.ThemeGroupBox.Margin = New System.Windows.Forms.Padding(4)
        Me.ThemeGroupBox.Name = StringTable2.GetString(858306652)
        Me.ThemeGroupBox.Padding = New System.Windows.Forms.Padding(0)
        Me.ThemeGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ThemeGroupBox.Size = New System.Drawing.Size(224, 50)
        Me.ThemeGroupBox.TabIndex = 69
        Me.ThemeGroupBox.TabStop = False
        Me.ThemeGroupBox.Text = StringTable2.GetString(858301908)
        '
        'ThemeComboBox
        '
        Me.ThemeComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.ThemeComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.ThemeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ThemeComboBox.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.ThemeComboBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ThemeComboBox.Location = New System.Drawing.Point(15, 18)
        Me.ThemeComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.ThemeComboBox.Name = StringTable2.GetString(858306606)
        Me.ThemeComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ThemeComboBox.Size = New System.Drawing.Size(192, 25)
        Me.ThemeComboBox.Sorted = True
        Me.ThemeComboBox.TabIndex = 53
        '
        'MainToolStrip
        '
        Me.MainToolStrip.BackColor = System.Drawing.Color.White
        Me.MainToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddButton, Me.RemoveButton, Me.SplitActionButton, Me.SearchBox})
        Me.MainToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.MainToolStrip.Name = StringTable2.GetString(858405108)
        Me.MainToolStrip.Size = New System.Drawing.Size(1712, 63)
        Me.MainToolStrip.TabIndex = 122
        Me.MainToolStrip.Text = StringTable2.GetString(858405108)
        '
        'AddButton
        '
        Me.AddButton.AutoSize = False
        Me.AddButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddButton.Image = CType(resources.GetObject(StringTable2.GetString(858405061)), System.Drawing.Image)
        Me.AddButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AddButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddButton.Name = StringTable2.GetString(858405030)
        Me.AddButton.Size = New System.Drawing.Size(60, 60)
        Me.AddButton.Text = StringTable2.GetString(858405049)
        '
        'RemoveButton
        '
        Me.RemoveButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RemoveButton.Image = CType(ImageResources.button_cancel, System.Drawing.Image)
        Me.RemoveButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RemoveButton.Name = StringTable2.GetString(858405734)
        Me.RemoveButton.Size = New System.Drawing.Size(23, 60)
        Me.RemoveButton.Text = StringTable2.GetString(858405753)
        '
        'SplitActionButton
        '
        Me.SplitActionButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpMenuItem, Me.ToolsMenuItem})
        Me.SplitActionButton.Name = StringTable2.GetString(858405715)
        Me.SplitActionButton.Size = New System.Drawing.Size(16, 60)
        Me.SplitActionButton.Visible = False
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.Name = StringTable2.GetString(858405673)
        Me.HelpMenuItem.Size = New System.Drawing.Size(128, 24)
        Me.HelpMenuItem.Text = StringTable2.GetString(858405643)
        '
        'ToolsMenuItem
        '
        Me.ToolsMenuItem.Name = StringTable2.GetString(858405652)
        Me.ToolsMenuItem.Size = New System.Drawing.Size(128, 24)
        Me.ToolsMenuItem.Text = StringTable2.GetString(858405879)
        '
        'SearchBox
        '
        Me.SearchBox.BackColor = System.Drawing.Color.White
        Me.SearchBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SearchBox.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 7.2!, System.Drawing.FontStyle.Bold)
        Me.SearchBox.Name = StringTable2.GetString(858405825)
        Me.SearchBox.ReadOnly = True
        Me.SearchBox.Size = New System.Drawing.Size(1300, 63)
        Me.SearchBox.Text = StringTable2.GetString(858405849)
        '
        'StatusLabel2
        '
        Me.StatusLabel2.AutoSize = True
        Me.StatusLabel2.Font = New System.Drawing.Font(StringTable2.GetString(858395664), 8.25!, System.Drawing.FontStyle.Bold)
        Me.StatusLabel2.Location = New System.Drawing.Point(1639, 316)
        Me.StatusLabel2.Name = StringTable2.GetString(858405442)
        Me.StatusLabel2.Size = New System.Drawing.Size(99, 16)
        Me.StatusLabel2.TabIndex = 130
        Me.StatusLabel2.Text = StringTable2.GetString(858405457)
        Me.StatusLabel2.Visible = False
        '
        'GalleryForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1712, 881)
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.StatusLabel2)
        Me.Controls.Add(Me.ThumbnailBox)
        Me.Controls.Add(Me.MainToolStrip)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.PreviewPictureBox)
        Me.Controls.Add(Me.ToolPanel)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.TitleTextBox)
        Me.Controls.Add(Me.FooterPanel)
        Me.Controls.Add(Me.BodyPanel)
        Me.Icon = CType(resources.GetObject(StringTable2.GetString(858396091)), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = StringTable2.GetString(858306560)
        Me.Text = StringTable2.GetString(858306585)
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.OptionsGroupBox.ResumeLayout(False)
        Me.RowContextMenu.ResumeLayout(False)
        CType(Me.ThumbnailBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContentPanel.ResumeLayout(False)
        CType(Me.GetGalleryPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AxisGroupBox.ResumeLayout(False)
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ItemContextMenu.ResumeLayout(False)
        Me.HeaderPanel.ResumeLayout(False)
        Me.FooterPanel.ResumeLayout(False)
        Me.PreviewGroup.ResumeLayout(False)
        Me.PaletteGroupBox.ResumeLayout(False)
        Me.BodyPanel.ResumeLayout(False)
        CType(Me.PreviewPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolPanel.ResumeLayout(False)
        Me.GetGroupSlot04.ResumeLayout(False)
        Me.GetGroupSlot03.ResumeLayout(False)
        Me.GetGroupSlot02.ResumeLayout(False)
        Me.GetGroupSlot01.ResumeLayout(False)
        Me.SummaryGroupBox.ResumeLayout(False)
        Me.ThemeGroupBox.ResumeLayout(False)
        Me.MainToolStrip.ResumeLayout(False)
        Me.MainToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
