Partial Friend NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.MainGroupBox = New System.Windows.Forms.GroupBox()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.PrimaryButton = New System.Windows.Forms.Button()
        Me.SecondaryButton = New System.Windows.Forms.Button()
        Me.TertiaryButton = New System.Windows.Forms.Button()
        Me.QuaternaryButton = New System.Windows.Forms.Button()
        Me.InputTextBox = New System.Windows.Forms.TextBox()
        Me.QuinaryButton = New System.Windows.Forms.Button()
        Me.HintToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.SelectionComboBox = New System.Windows.Forms.ComboBox()
        Me.SenaryButton = New System.Windows.Forms.Button()
        Me.SeptenaryButton = New System.Windows.Forms.Button()
        Me.OctonaryButton = New System.Windows.Forms.Button()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.HostPanel = New System.Windows.Forms.Panel()
        Me.GalleryPanel = New Nevron.UI.WinForm.Controls.NGalleryPanel()
        Me.GalleryItem01 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryImages = New System.Windows.Forms.ImageList(Me._components)
        Me.GalleryItem02 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem03 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem04 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem05 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem06 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem07 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem08 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem09 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem10 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem11 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem12 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem13 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem14 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem15 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem16 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem17 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem18 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem19 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem20 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem21 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem22 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem23 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem24 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem25 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem26 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem27 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem28 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem29 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem30 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem31 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem32 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem33 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem34 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem35 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem36 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem37 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem38 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem39 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem40 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem41 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem42 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem43 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem44 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.GalleryItem45 = New Nevron.UI.WinForm.Controls.NGalleryItem()
        Me.PreviewPicture = New System.Windows.Forms.PictureBox()
        Me.ChartControl = New Gigasoft.ProEssentials.Pego()
        Me.ThreeDChartControl = New Gigasoft.ProEssentials.Pe3do()
        Me.GraphControl = New Gigasoft.ProEssentials.Pesgo()
        Me.IconList = New System.Windows.Forms.ImageList(Me._components)
        Me.PrintOptionsDialog = New System.Windows.Forms.PrintDialog()
        Me.ColorChooserDialog = New System.Windows.Forms.ColorDialog()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.ChartTypeComboBox = New System.Windows.Forms.ComboBox()
        Me.OpenDataDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SaveDataDialog = New System.Windows.Forms.SaveFileDialog()
        Me.FontChooserDialog = New System.Windows.Forms.FontDialog()
        Me.SeriesComboBox = New System.Windows.Forms.ComboBox()
        Me.SeriesGroupBox = New System.Windows.Forms.GroupBox()
        Me.NavigationButton = New Nevron.UI.WinForm.Controls.NButton()
        Me.ZoomGroupBox = New System.Windows.Forms.GroupBox()
        Me.ExportFormatComboBox = New System.Windows.Forms.ComboBox()
        Me.ZoomButton = New System.Windows.Forms.Button()
        Me.ResetZoomButton = New System.Windows.Forms.Button()
        Me.AxisComboBox = New System.Windows.Forms.ComboBox()
        Me.AxisGroupBox = New System.Windows.Forms.GroupBox()
        Me.LegendComboBox = New System.Windows.Forms.ComboBox()
        Me.LegendGroupBox = New System.Windows.Forms.GroupBox()
        Me.PlotControl = New Gigasoft.ProEssentials.Pepco()
        Me.ChartPanel = New System.Windows.Forms.Panel()
        Me.ToolPanel = New System.Windows.Forms.Panel()
        Me.StatusPanel = New System.Windows.Forms.Panel()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.MainToolStrip = New System.Windows.Forms.ToolStrip()
        Me.ToolbarButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarRefreshButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarSplitButton = New System.Windows.Forms.ToolStripSplitButton()
        Me.FileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolbarTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.MainGroupBox.SuspendLayout()
        Me.HostPanel.SuspendLayout()
        CType(Me.GalleryPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PreviewPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SeriesGroupBox.SuspendLayout()
        Me.ZoomGroupBox.SuspendLayout()
        Me.ChartPanel.SuspendLayout()
        Me.ToolPanel.SuspendLayout()
        Me.StatusPanel.SuspendLayout()
        Me.MainToolStrip.SuspendLayout()
        Me.SuspendLayout()
        'MainGroupBox
        Me.MainGroupBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.MainGroupBox.Controls.Add(Me.CloseButton)
        Me.MainGroupBox.Controls.Add(Me.PrimaryButton)
        Me.MainGroupBox.Controls.Add(Me.SecondaryButton)
        Me.MainGroupBox.Controls.Add(Me.TertiaryButton)
        Me.MainGroupBox.Controls.Add(Me.QuaternaryButton)
        Me.MainGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainGroupBox.ForeColor = System.Drawing.Color.White
        Me.MainGroupBox.Location = New System.Drawing.Point(7, 6)
        Me.MainGroupBox.Margin = New System.Windows.Forms.Padding(4)
        Me.MainGroupBox.Name = "gbroupBox1"
        Me.MainGroupBox.Padding = New System.Windows.Forms.Padding(0)
        Me.MainGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MainGroupBox.Size = New System.Drawing.Size(223, 182)
        Me.MainGroupBox.TabIndex = 69
        Me.MainGroupBox.TabStop = False
        Me.MainGroupBox.Text = " lingua.…"
        'CloseButton
        Me.CloseButton.BackColor = System.Drawing.SystemColors.Control
        Me.CloseButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CloseButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.25!, System.Drawing.FontStyle.Bold)
        Me.CloseButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CloseButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CloseButton.Location = New System.Drawing.Point(16, 21)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(4)
        Me.CloseButton.Name = "btnReg"
        Me.CloseButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CloseButton.Size = New System.Drawing.Size(193, 28)
        Me.CloseButton.TabIndex = 98
        Me.CloseButton.Text = "Profiles"
        Me.CloseButton.UseVisualStyleBackColor = False
        'PrimaryButton
        Me.PrimaryButton.BackColor = System.Drawing.SystemColors.Control
        Me.PrimaryButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PrimaryButton.Font = New System.Drawing.Font("Bookman Old", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrimaryButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PrimaryButton.Location = New System.Drawing.Point(16, 145)
        Me.PrimaryButton.Margin = New System.Windows.Forms.Padding(4)
        Me.PrimaryButton.Name = "_preferences"
        Me.PrimaryButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PrimaryButton.Size = New System.Drawing.Size(193, 28)
        Me.PrimaryButton.TabIndex = 48
        Me.PrimaryButton.Text = " Bookmark..."
        Me.PrimaryButton.UseVisualStyleBackColor = False
        'SecondaryButton
        Me.SecondaryButton.BackColor = System.Drawing.SystemColors.Control
        Me.SecondaryButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.SecondaryButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SecondaryButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SecondaryButton.Location = New System.Drawing.Point(16, 113)
        Me.SecondaryButton.Margin = New System.Windows.Forms.Padding(4)
        Me.SecondaryButton.Name = "btnChar"
        Me.SecondaryButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SecondaryButton.Size = New System.Drawing.Size(193, 28)
        Me.SecondaryButton.TabIndex = 46
        Me.SecondaryButton.Text = "Content analyze"
        Me.SecondaryButton.UseVisualStyleBackColor = False
        'TertiaryButton
        Me.TertiaryButton.BackColor = System.Drawing.SystemColors.Control
        Me.TertiaryButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.TertiaryButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TertiaryButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TertiaryButton.Location = New System.Drawing.Point(16, 82)
        Me.TertiaryButton.Margin = New System.Windows.Forms.Padding(4)
        Me.TertiaryButton.Name = "btnWord"
        Me.TertiaryButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TertiaryButton.Size = New System.Drawing.Size(193, 28)
        Me.TertiaryButton.TabIndex = 45
        Me.TertiaryButton.Text = "Ignore word"
        Me.TertiaryButton.UseVisualStyleBackColor = False
        'QuaternaryButton
        Me.QuaternaryButton.BackColor = System.Drawing.SystemColors.Control
        Me.QuaternaryButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.QuaternaryButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QuaternaryButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.QuaternaryButton.Location = New System.Drawing.Point(16, 53)
        Me.QuaternaryButton.Margin = New System.Windows.Forms.Padding(4)
        Me.QuaternaryButton.Name = "btnReload"
        Me.QuaternaryButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.QuaternaryButton.Size = New System.Drawing.Size(193, 28)
        Me.QuaternaryButton.TabIndex = 44
        Me.QuaternaryButton.Text = "Reload"
        Me.QuaternaryButton.UseVisualStyleBackColor = False
        'InputTextBox
        Me.InputTextBox.AcceptsReturn = True
        Me.InputTextBox.BackColor = System.Drawing.Color.White
        Me.InputTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.InputTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.InputTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InputTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.InputTextBox.Location = New System.Drawing.Point(4, 670)
        Me.InputTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.InputTextBox.MaxLength = 0
        Me.InputTextBox.Name = "TextBoxStatus"
        Me.InputTextBox.ReadOnly = True
        Me.InputTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InputTextBox.Size = New System.Drawing.Size(1053, 14)
        Me.InputTextBox.TabIndex = 76
        Me.InputTextBox.Text = "TB"
        'QuinaryButton
        Me.QuinaryButton.BackColor = System.Drawing.SystemColors.Control
        Me.QuinaryButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.QuinaryButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QuinaryButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.QuinaryButton.Location = New System.Drawing.Point(5, 516)
        Me.QuinaryButton.Margin = New System.Windows.Forms.Padding(4)
        Me.QuinaryButton.Name = "btnStop"
        Me.QuinaryButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.QuinaryButton.Size = New System.Drawing.Size(223, 28)
        Me.QuinaryButton.TabIndex = 82
        Me.QuinaryButton.Text = "Stop"
        Me.QuinaryButton.UseVisualStyleBackColor = False
        'SelectionComboBox
        Me.SelectionComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.SelectionComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.SelectionComboBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectionComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SelectionComboBox.Location = New System.Drawing.Point(248, 11)
        Me.SelectionComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.SelectionComboBox.Name = "LanguageBox"
        Me.SelectionComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SelectionComboBox.Size = New System.Drawing.Size(53, 25)
        Me.SelectionComboBox.TabIndex = 80
        Me.HintToolTip.SetToolTip(Me.SelectionComboBox, "Language")
        Me.SelectionComboBox.Visible = False
        'SenaryButton
        Me.SenaryButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SenaryButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.SenaryButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SenaryButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SenaryButton.Image = CType(resources.GetObject("data/voce_logo.icon"), System.Drawing.Image)
        Me.SenaryButton.Location = New System.Drawing.Point(179, 1)
        Me.SenaryButton.Margin = New System.Windows.Forms.Padding(4)
        Me.SenaryButton.Name = "BtnAdd"
        Me.SenaryButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SenaryButton.Size = New System.Drawing.Size(49, 46)
        Me.SenaryButton.TabIndex = 71
        Me.SenaryButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HintToolTip.SetToolTip(Me.SenaryButton, "Add words")
        Me.SenaryButton.UseVisualStyleBackColor = False
        'SeptenaryButton
        Me.SeptenaryButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SeptenaryButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.SeptenaryButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SeptenaryButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SeptenaryButton.Image = CType(resources.GetObject("data/voce_logo.icon"), System.Drawing.Image)
        Me.SeptenaryButton.Location = New System.Drawing.Point(119, 1)
        Me.SeptenaryButton.Margin = New System.Windows.Forms.Padding(4)
        Me.SeptenaryButton.Name = "BtnEdit"
        Me.SeptenaryButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SeptenaryButton.Size = New System.Drawing.Size(49, 46)
        Me.SeptenaryButton.TabIndex = 72
        Me.SeptenaryButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HintToolTip.SetToolTip(Me.SeptenaryButton, "Modify")
        Me.SeptenaryButton.UseVisualStyleBackColor = False
        'OctonaryButton
        Me.OctonaryButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.OctonaryButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.OctonaryButton.Enabled = False
        Me.OctonaryButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OctonaryButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OctonaryButton.Image = CType(resources.GetObject("data/voce_logo.icon"), System.Drawing.Image)
        Me.OctonaryButton.Location = New System.Drawing.Point(59, 1)
        Me.OctonaryButton.Margin = New System.Windows.Forms.Padding(4)
        Me.OctonaryButton.Name = "BtnDelete"
        Me.OctonaryButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OctonaryButton.Size = New System.Drawing.Size(49, 46)
        Me.OctonaryButton.TabIndex = 74
        Me.OctonaryButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HintToolTip.SetToolTip(Me.OctonaryButton, "Replace")
        Me.OctonaryButton.UseVisualStyleBackColor = False
        'PrintButton
        Me.PrintButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.PrintButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PrintButton.Enabled = False
        Me.PrintButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrintButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PrintButton.Image = CType(resources.GetObject("data/voce_logo.icon"), System.Drawing.Image)
        Me.PrintButton.Location = New System.Drawing.Point(1, 1)
        Me.PrintButton.Margin = New System.Windows.Forms.Padding(4)
        Me.PrintButton.Name = "BtnHomony"
        Me.PrintButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PrintButton.Size = New System.Drawing.Size(49, 46)
        Me.PrintButton.TabIndex = 76
        Me.PrintButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HintToolTip.SetToolTip(Me.PrintButton, "Dictionary")
        Me.PrintButton.UseVisualStyleBackColor = False
        'HostPanel
        Me.HostPanel.Controls.Add(Me.GalleryPanel)
        Me.HostPanel.Location = New System.Drawing.Point(1075, 66)
        Me.HostPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.HostPanel.Name = "RibbonPanel"
        Me.HostPanel.Size = New System.Drawing.Size(163, 711)
        Me.HostPanel.TabIndex = 124
        Me.HintToolTip.SetToolTip(Me.HostPanel, "Hide Ribbon")
        'GalleryPanel
        Me.GalleryPanel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GalleryPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GalleryPanel.ItemLayout = CType(0, Nevron.UI.WinForm.Controls.GalleryPanelLayout)
        Me.GalleryPanel.Items.AddRange(New Nevron.UI.WinForm.Controls.NGalleryItem() {Me.GalleryItem01, Me.GalleryItem02, Me.GalleryItem03, Me.GalleryItem04, Me.GalleryItem05, Me.GalleryItem06, Me.GalleryItem07, Me.GalleryItem08, Me.GalleryItem09, Me.GalleryItem10, Me.GalleryItem11, Me.GalleryItem12, Me.GalleryItem13, Me.GalleryItem14, Me.GalleryItem15, Me.GalleryItem16, Me.GalleryItem17, Me.GalleryItem18, Me.GalleryItem19, Me.GalleryItem20, Me.GalleryItem21, Me.GalleryItem22, Me.GalleryItem23, Me.GalleryItem24, Me.GalleryItem25, Me.GalleryItem26, Me.GalleryItem27, Me.GalleryItem28, Me.GalleryItem29, Me.GalleryItem30, Me.GalleryItem31, Me.GalleryItem32, Me.GalleryItem33, Me.GalleryItem34, Me.GalleryItem35, Me.GalleryItem36, Me.GalleryItem37, Me.GalleryItem38, Me.GalleryItem39, Me.GalleryItem40, Me.GalleryItem41, Me.GalleryItem42, Me.GalleryItem43, Me.GalleryItem44, Me.GalleryItem45})
        Me.GalleryPanel.ItemSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryPanel.Location = New System.Drawing.Point(0, 0)
        Me.GalleryPanel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GalleryPanel.Name = "RibbonPanel"
        Me.GalleryPanel.Palette.Scheme = CType(0, Nevron.UI.WinForm.Controls.ColorScheme)
        Me.GalleryPanel.Size = New System.Drawing.Size(163, 711)
        Me.GalleryPanel.TabIndex = 0
        Me.GalleryPanel.Text = "RibbonPanel"
        Me.GalleryPanel.TooltipInfo.InitialDelay = 10
        Me.GalleryPanel.VScrollVisibility = CType(2, Nevron.UI.ScrollVisibility)
        'GalleryItem01
        Me.GalleryItem01.Label.ImageIndex = 0
        Me.GalleryItem01.Label.ImageList = Me.GalleryImages
        Me.GalleryItem01.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem01.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem01.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryImages
        Me.GalleryImages.ImageStream = CType(resources.GetObject("ImageListRibbon"), System.Windows.Forms.ImageListStreamer)
        Me.GalleryImages.TransparentColor = System.Drawing.Color.Transparent
        Me.GalleryImages.Images.SetKeyName(0, "BtnMacroG")
        Me.GalleryImages.Images.SetKeyName(1, "BtnCreate")
        Me.GalleryImages.Images.SetKeyName(2, "BtnProject0")
        Me.GalleryImages.Images.SetKeyName(3, "BtnMultiBase")
        Me.GalleryImages.Images.SetKeyName(4, "BtnGraph")
        Me.GalleryImages.Images.SetKeyName(5, "BtnyView")
        Me.GalleryImages.Images.SetKeyName(6, "BtnTree")
        Me.GalleryImages.Images.SetKeyName(7, "BtnLinearbar")
        Me.GalleryImages.Images.SetKeyName(8, "BtnPointRank")
        Me.GalleryImages.Images.SetKeyName(9, "BtnHistogram")
        Me.GalleryImages.Images.SetKeyName(10, "BtnDendrogram")
        Me.GalleryImages.Images.SetKeyName(11, "BtnStarfield")
        Me.GalleryImages.Images.SetKeyName(12, "BtnGlKnowledge")
        Me.GalleryImages.Images.SetKeyName(13, "BtnFactorial")
        Me.GalleryImages.Images.SetKeyName(14, "BtnInterex")
        Me.GalleryImages.Images.SetKeyName(15, "BtnExclusion")
        Me.GalleryImages.Images.SetKeyName(16, "BtnExclusionSelect")
        Me.GalleryImages.Images.SetKeyName(17, "BtnExclusionMVS")
        Me.GalleryImages.Images.SetKeyName(18, "BtnExclusionWord")
        Me.GalleryImages.Images.SetKeyName(19, "BtnAnnCurrent")
        Me.GalleryImages.Images.SetKeyName(20, "BtnAnnPreurrent")
        Me.GalleryImages.Images.SetKeyName(21, "BtnAnnNegation")
        Me.GalleryImages.Images.SetKeyName(22, "BtnAnnPositivity")
        Me.GalleryImages.Images.SetKeyName(23, "BtnAnnNegativity")
        Me.GalleryImages.Images.SetKeyName(24, "BtnAnnVerbseHtml")
        Me.GalleryImages.Images.SetKeyName(25, "BtnAnnH=0")
        Me.GalleryImages.Images.SetKeyName(26, "BtnAnnCollocation")
        Me.GalleryImages.Images.SetKeyName(27, "BtnAnnChiCorrelation")
        Me.GalleryImages.Images.SetKeyName(28, "BtnAnnCategoric")
        Me.GalleryImages.Images.SetKeyName(29, "BtnAnnRelation")
        Me.GalleryImages.Images.SetKeyName(30, "BtnAnnContingencyTable")
        Me.GalleryImages.Images.SetKeyName(31, "BtnAnnNetwork")
        Me.GalleryImages.Images.SetKeyName(32, "BtnAnnMacroGroup")
        Me.GalleryImages.Images.SetKeyName(33, "BtnAnnEditWords")
        Me.GalleryImages.Images.SetKeyName(34, "BtnAnnEditWordsAll")
        Me.GalleryImages.Images.SetKeyName(35, "BtnAnnSearch")
        Me.GalleryImages.Images.SetKeyName(36, "BtnAnnSearchNext")
        Me.GalleryImages.Images.SetKeyName(37, "BtnAnnMerge")
        Me.GalleryImages.Images.SetKeyName(38, "BtnAnnMultiProof")
        Me.GalleryImages.Images.SetKeyName(39, "BtnAnnChiSquaredRadial")
        Me.GalleryImages.Images.SetKeyName(40, "BtnAnnBarEx")
        Me.GalleryImages.Images.SetKeyName(41, "BtnAnnChiPieChart")
        Me.GalleryImages.Images.SetKeyName(42, "BtnAnnChiCollumn")
        Me.GalleryImages.Images.SetKeyName(43, "BtnAnnStack")
        Me.GalleryImages.Images.SetKeyName(44, "BtnAnnStyle")
        'GalleryItem02
        Me.GalleryItem02.Label.ImageIndex = 1
        Me.GalleryItem02.Label.ImageList = Me.GalleryImages
        Me.GalleryItem02.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem02.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem02.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem03
        Me.GalleryItem03.Label.ImageIndex = 2
        Me.GalleryItem03.Label.ImageList = Me.GalleryImages
        Me.GalleryItem03.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem03.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem03.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem04
        Me.GalleryItem04.Label.ImageIndex = 3
        Me.GalleryItem04.Label.ImageList = Me.GalleryImages
        Me.GalleryItem04.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem04.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem04.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem05
        Me.GalleryItem05.Label.ImageIndex = 4
        Me.GalleryItem05.Label.ImageList = Me.GalleryImages
        Me.GalleryItem05.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem05.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem05.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem06
        Me.GalleryItem06.Label.ImageIndex = 5
        Me.GalleryItem06.Label.ImageList = Me.GalleryImages
        Me.GalleryItem06.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem06.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem06.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem07
        Me.GalleryItem07.Label.ImageIndex = 6
        Me.GalleryItem07.Label.ImageList = Me.GalleryImages
        Me.GalleryItem07.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem07.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem07.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem08
        Me.GalleryItem08.Label.ImageIndex = 7
        Me.GalleryItem08.Label.ImageList = Me.GalleryImages
        Me.GalleryItem08.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem08.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem08.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem09
        Me.GalleryItem09.Label.ImageIndex = 8
        Me.GalleryItem09.Label.ImageList = Me.GalleryImages
        Me.GalleryItem09.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem09.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem09.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem10
        Me.GalleryItem10.Label.ImageIndex = 9
        Me.GalleryItem10.Label.ImageList = Me.GalleryImages
        Me.GalleryItem10.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem10.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem10.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem11
        Me.GalleryItem11.Label.ImageIndex = 10
        Me.GalleryItem11.Label.ImageList = Me.GalleryImages
        Me.GalleryItem11.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem11.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem11.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem12
        Me.GalleryItem12.Label.ImageIndex = 11
        Me.GalleryItem12.Label.ImageList = Me.GalleryImages
        Me.GalleryItem12.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem12.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem12.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem13
        Me.GalleryItem13.Label.ImageIndex = 12
        Me.GalleryItem13.Label.ImageList = Me.GalleryImages
        Me.GalleryItem13.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem13.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem13.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem14
        Me.GalleryItem14.Label.ImageIndex = 13
        Me.GalleryItem14.Label.ImageList = Me.GalleryImages
        Me.GalleryItem14.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem14.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem14.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem15
        Me.GalleryItem15.Label.ImageIndex = 14
        Me.GalleryItem15.Label.ImageList = Me.GalleryImages
        Me.GalleryItem15.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem15.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem15.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem16
        Me.GalleryItem16.Label.ImageIndex = 15
        Me.GalleryItem16.Label.ImageList = Me.GalleryImages
        Me.GalleryItem16.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem16.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem16.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem17
        Me.GalleryItem17.Label.ImageIndex = 16
        Me.GalleryItem17.Label.ImageList = Me.GalleryImages
        Me.GalleryItem17.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem17.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem17.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem18
        Me.GalleryItem18.Label.ImageIndex = 17
        Me.GalleryItem18.Label.ImageList = Me.GalleryImages
        Me.GalleryItem18.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem18.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem18.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem19
        Me.GalleryItem19.Label.ImageIndex = 18
        Me.GalleryItem19.Label.ImageList = Me.GalleryImages
        Me.GalleryItem19.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem19.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem19.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem20
        Me.GalleryItem20.Label.ImageIndex = 19
        Me.GalleryItem20.Label.ImageList = Me.GalleryImages
        Me.GalleryItem20.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem20.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem20.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem21
        Me.GalleryItem21.Label.ImageIndex = 20
        Me.GalleryItem21.Label.ImageList = Me.GalleryImages
        Me.GalleryItem21.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem21.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem21.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem22
        Me.GalleryItem22.Label.ImageIndex = 21
        Me.GalleryItem22.Label.ImageList = Me.GalleryImages
        Me.GalleryItem22.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem22.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem22.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem23
        Me.GalleryItem23.Label.ImageIndex = 22
        Me.GalleryItem23.Label.ImageList = Me.GalleryImages
        Me.GalleryItem23.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem23.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem23.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem24
        Me.GalleryItem24.Label.ImageIndex = 23
        Me.GalleryItem24.Label.ImageList = Me.GalleryImages
        Me.GalleryItem24.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem24.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem24.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem25
        Me.GalleryItem25.Label.ImageIndex = 24
        Me.GalleryItem25.Label.ImageList = Me.GalleryImages
        Me.GalleryItem25.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem25.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem25.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem26
        Me.GalleryItem26.Label.ImageIndex = 25
        Me.GalleryItem26.Label.ImageList = Me.GalleryImages
        Me.GalleryItem26.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem26.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem26.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem27
        Me.GalleryItem27.Label.ImageIndex = 26
        Me.GalleryItem27.Label.ImageList = Me.GalleryImages
        Me.GalleryItem27.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem27.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem27.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem28
        Me.GalleryItem28.Label.ImageIndex = 27
        Me.GalleryItem28.Label.ImageList = Me.GalleryImages
        Me.GalleryItem28.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem28.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem28.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem29
        Me.GalleryItem29.Label.ImageIndex = 28
        Me.GalleryItem29.Label.ImageList = Me.GalleryImages
        Me.GalleryItem29.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem29.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem29.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem30
        Me.GalleryItem30.Label.ImageIndex = 29
        Me.GalleryItem30.Label.ImageList = Me.GalleryImages
        Me.GalleryItem30.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem30.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem30.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem31
        Me.GalleryItem31.Label.ImageIndex = 30
        Me.GalleryItem31.Label.ImageList = Me.GalleryImages
        Me.GalleryItem31.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem31.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem31.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem32
        Me.GalleryItem32.Label.ImageIndex = 31
        Me.GalleryItem32.Label.ImageList = Me.GalleryImages
        Me.GalleryItem32.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem32.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem32.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem33
        Me.GalleryItem33.Label.ImageIndex = 32
        Me.GalleryItem33.Label.ImageList = Me.GalleryImages
        Me.GalleryItem33.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem33.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem33.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem34
        Me.GalleryItem34.Label.ImageIndex = 33
        Me.GalleryItem34.Label.ImageList = Me.GalleryImages
        Me.GalleryItem34.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem34.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem34.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem35
        Me.GalleryItem35.Label.ImageIndex = 34
        Me.GalleryItem35.Label.ImageList = Me.GalleryImages
        Me.GalleryItem35.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem35.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem35.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem36
        Me.GalleryItem36.Label.ImageIndex = 35
        Me.GalleryItem36.Label.ImageList = Me.GalleryImages
        Me.GalleryItem36.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem36.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem36.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem37
        Me.GalleryItem37.Label.ImageIndex = 36
        Me.GalleryItem37.Label.ImageList = Me.GalleryImages
        Me.GalleryItem37.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem37.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem37.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem38
        Me.GalleryItem38.Label.ImageIndex = 37
        Me.GalleryItem38.Label.ImageList = Me.GalleryImages
        Me.GalleryItem38.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem38.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem38.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem39
        Me.GalleryItem39.Label.ImageIndex = 38
        Me.GalleryItem39.Label.ImageList = Me.GalleryImages
        Me.GalleryItem39.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem39.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem39.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem40
        Me.GalleryItem40.Label.ImageIndex = 39
        Me.GalleryItem40.Label.ImageList = Me.GalleryImages
        Me.GalleryItem40.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem40.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem40.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem41
        Me.GalleryItem41.Label.ImageIndex = 40
        Me.GalleryItem41.Label.ImageList = Me.GalleryImages
        Me.GalleryItem41.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem41.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem41.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem42
        Me.GalleryItem42.Label.ImageIndex = 41
        Me.GalleryItem42.Label.ImageList = Me.GalleryImages
        Me.GalleryItem42.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem42.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem42.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem43
        Me.GalleryItem43.Label.ImageIndex = 42
        Me.GalleryItem43.Label.ImageList = Me.GalleryImages
        Me.GalleryItem43.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem43.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem43.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem44
        Me.GalleryItem44.Label.ImageIndex = 43
        Me.GalleryItem44.Label.ImageList = Me.GalleryImages
        Me.GalleryItem44.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem44.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem44.Label.Padding = New Nevron.UI.NPadding(4)
        'GalleryItem45
        Me.GalleryItem45.Label.ImageIndex = 44
        Me.GalleryItem45.Label.ImageList = Me.GalleryImages
        Me.GalleryItem45.Label.ImageSize = New Nevron.GraphicsCore.NSize(90, 90)
        Me.GalleryItem45.Label.ImageSourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.GalleryItem45.Label.Padding = New Nevron.UI.NPadding(4)
        'PreviewPicture
        Me.PreviewPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PreviewPicture.Image = CType(resources.GetObject("BtnEditData.gif"), System.Drawing.Image)
        Me.PreviewPicture.Location = New System.Drawing.Point(1320, 229)
        Me.PreviewPicture.Margin = New System.Windows.Forms.Padding(4)
        Me.PreviewPicture.Name = "pictureBox1"
        Me.PreviewPicture.Size = New System.Drawing.Size(21, 20)
        Me.PreviewPicture.TabIndex = 126
        Me.PreviewPicture.TabStop = False
        Me.HintToolTip.SetToolTip(Me.PreviewPicture, "Trreghi neglige")
        'ChartControl
        Me.ChartControl.Location = New System.Drawing.Point(8, 6)
        Me.ChartControl.Margin = New System.Windows.Forms.Padding(4)
        Me.ChartControl.Name = "Pego1"
        Me.ChartControl.Size = New System.Drawing.Size(796, 620)
        Me.ChartControl.TabIndex = 89
        Me.ChartControl.Text = "Pego1"
        Me.ChartControl.Visible = False
        'ThreeDChartControl
        Me.ThreeDChartControl.Location = New System.Drawing.Point(8, 6)
        Me.ThreeDChartControl.Margin = New System.Windows.Forms.Padding(4)
        Me.ThreeDChartControl.Name = "Pe3do1"
        Me.ThreeDChartControl.Size = New System.Drawing.Size(796, 620)
        Me.ThreeDChartControl.TabIndex = 88
        Me.ThreeDChartControl.Text = "Pe3do1"
        Me.ThreeDChartControl.Visible = False
        'GraphControl
        Me.GraphControl.Location = New System.Drawing.Point(8, 6)
        Me.GraphControl.Margin = New System.Windows.Forms.Padding(4)
        Me.GraphControl.Name = "Pesgo1"
        Me.GraphControl.Size = New System.Drawing.Size(796, 620)
        Me.GraphControl.TabIndex = 87
        Me.GraphControl.Text = "Pesgo1"
        Me.GraphControl.Visible = False
        'IconList
        Me.IconList.ImageStream = CType(resources.GetObject("ImageList1"), System.Windows.Forms.ImageListStreamer)
        Me.IconList.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.IconList.Images.SetKeyName(0, "")
        Me.IconList.Images.SetKeyName(1, "")
        Me.IconList.Images.SetKeyName(2, "Dile")
        Me.IconList.Images.SetKeyName(3, "Dino")
        'RefreshTimer
        Me.RefreshTimer.Interval = 250
        'ChartTypeComboBox
        Me.ChartTypeComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.ChartTypeComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChartTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ChartTypeComboBox.Enabled = False
        Me.ChartTypeComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChartTypeComboBox.Location = New System.Drawing.Point(16, 150)
        Me.ChartTypeComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.ChartTypeComboBox.Name = "PegoStyleBox"
        Me.ChartTypeComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChartTypeComboBox.Size = New System.Drawing.Size(192, 25)
        Me.ChartTypeComboBox.TabIndex = 30
        'SeriesComboBox
        Me.SeriesComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.SeriesComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.SeriesComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SeriesComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SeriesComboBox.Location = New System.Drawing.Point(16, 185)
        Me.SeriesComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.SeriesComboBox.Name = "PegoType"
        Me.SeriesComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SeriesComboBox.Size = New System.Drawing.Size(191, 25)
        Me.SeriesComboBox.TabIndex = 18
        'SeriesGroupBox
        Me.SeriesGroupBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SeriesGroupBox.Controls.Add(Me.NavigationButton)
        Me.SeriesGroupBox.Controls.Add(Me.ZoomGroupBox)
        Me.SeriesGroupBox.Controls.Add(Me.ZoomButton)
        Me.SeriesGroupBox.Controls.Add(Me.ResetZoomButton)
        Me.SeriesGroupBox.Controls.Add(Me.ChartTypeComboBox)
        Me.SeriesGroupBox.Controls.Add(Me.SeriesComboBox)
        Me.SeriesGroupBox.Controls.Add(Me.AxisComboBox)
        Me.SeriesGroupBox.Controls.Add(Me.AxisGroupBox)
        Me.SeriesGroupBox.Controls.Add(Me.LegendComboBox)
        Me.SeriesGroupBox.Controls.Add(Me.LegendGroupBox)
        Me.SeriesGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SeriesGroupBox.ForeColor = System.Drawing.Color.White
        Me.SeriesGroupBox.Location = New System.Drawing.Point(7, 196)
        Me.SeriesGroupBox.Margin = New System.Windows.Forms.Padding(4)
        Me.SeriesGroupBox.Name = "variabiliGroup"
        Me.SeriesGroupBox.Padding = New System.Windows.Forms.Padding(0)
        Me.SeriesGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SeriesGroupBox.Size = New System.Drawing.Size(223, 313)
        Me.SeriesGroupBox.TabIndex = 68
        Me.SeriesGroupBox.TabStop = False
        Me.SeriesGroupBox.Text = "Altri ad..."
        'NavigationButton
        Me.NavigationButton.Border.BaseColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.NavigationButton.Border.Style = CType(5, Nevron.UI.BorderStyle3D)
        Me.NavigationButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.25!, System.Drawing.FontStyle.Bold)
        Me.NavigationButton.Image = CType(resources.GetObject("hepFaq.gif"), System.Drawing.Image)
        Me.NavigationButton.Location = New System.Drawing.Point(16, 217)
        Me.NavigationButton.Margin = New System.Windows.Forms.Padding(4)
        Me.NavigationButton.Name = "OnlineHelp"
        Me.NavigationButton.Size = New System.Drawing.Size(193, 28)
        Me.NavigationButton.TabIndex = 103
        Me.NavigationButton.Text = "Online Help"
        Me.NavigationButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.NavigationButton.UseVisualStyleBackColor = False
        'ZoomGroupBox
        Me.ZoomGroupBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ZoomGroupBox.Controls.Add(Me.ExportFormatComboBox)
        Me.ZoomGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZoomGroupBox.ForeColor = System.Drawing.Color.White
        Me.ZoomGroupBox.Location = New System.Drawing.Point(16, 246)
        Me.ZoomGroupBox.Margin = New System.Windows.Forms.Padding(4)
        Me.ZoomGroupBox.Name = "groupBox1"
        Me.ZoomGroupBox.Padding = New System.Windows.Forms.Padding(0)
        Me.ZoomGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ZoomGroupBox.Size = New System.Drawing.Size(192, 50)
        Me.ZoomGroupBox.TabIndex = 99
        Me.ZoomGroupBox.TabStop = False
        Me.ZoomGroupBox.Text = "Style"
        'ExportFormatComboBox
        Me.ExportFormatComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.ExportFormatComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExportFormatComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ExportFormatComboBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ExportFormatComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ExportFormatComboBox.Location = New System.Drawing.Point(9, 17)
        Me.ExportFormatComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.ExportFormatComboBox.Name = "PegoToolBox"
        Me.ExportFormatComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExportFormatComboBox.Size = New System.Drawing.Size(171, 25)
        Me.ExportFormatComboBox.TabIndex = 17
        'ZoomButton
        Me.ZoomButton.BackColor = System.Drawing.SystemColors.Control
        Me.ZoomButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ZoomButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZoomButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ZoomButton.Location = New System.Drawing.Point(15, 57)
        Me.ZoomButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ZoomButton.Name = "_btnStyle"
        Me.ZoomButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ZoomButton.Size = New System.Drawing.Size(193, 28)
        Me.ZoomButton.TabIndex = 98
        Me.ZoomButton.Text = "Style"
        Me.ZoomButton.UseVisualStyleBackColor = False
        'ResetZoomButton
        Me.ResetZoomButton.BackColor = System.Drawing.SystemColors.Control
        Me.ResetZoomButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ResetZoomButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResetZoomButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ResetZoomButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ResetZoomButton.Location = New System.Drawing.Point(16, 25)
        Me.ResetZoomButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ResetZoomButton.Name = "_btnAesth"
        Me.ResetZoomButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ResetZoomButton.Size = New System.Drawing.Size(193, 28)
        Me.ResetZoomButton.TabIndex = 97
        Me.ResetZoomButton.Text = "Gener Style"
        Me.ResetZoomButton.UseVisualStyleBackColor = False
        'AxisComboBox
        Me.AxisComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.AxisComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.AxisComboBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AxisComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.AxisComboBox.Location = New System.Drawing.Point(29, 107)
        Me.AxisComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.AxisComboBox.Name = "_pegoType"
        Me.AxisComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AxisComboBox.Size = New System.Drawing.Size(53, 25)
        Me.AxisComboBox.TabIndex = 40
        'AxisGroupBox
        Me.AxisGroupBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AxisGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AxisGroupBox.ForeColor = System.Drawing.Color.White
        Me.AxisGroupBox.Location = New System.Drawing.Point(19, 90)
        Me.AxisGroupBox.Margin = New System.Windows.Forms.Padding(4)
        Me.AxisGroupBox.Name = "GroupBox3"
        Me.AxisGroupBox.Padding = New System.Windows.Forms.Padding(0)
        Me.AxisGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AxisGroupBox.Size = New System.Drawing.Size(76, 55)
        Me.AxisGroupBox.TabIndex = 41
        Me.AxisGroupBox.TabStop = False
        Me.AxisGroupBox.Text = "X"
        'LegendComboBox
        Me.LegendComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.LegendComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.LegendComboBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LegendComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LegendComboBox.Location = New System.Drawing.Point(144, 106)
        Me.LegendComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.LegendComboBox.Name = "DimensionYType"
        Me.LegendComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LegendComboBox.Size = New System.Drawing.Size(53, 25)
        Me.LegendComboBox.TabIndex = 42
        'LegendGroupBox
        Me.LegendGroupBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LegendGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LegendGroupBox.ForeColor = System.Drawing.Color.White
        Me.LegendGroupBox.Location = New System.Drawing.Point(132, 89)
        Me.LegendGroupBox.Margin = New System.Windows.Forms.Padding(4)
        Me.LegendGroupBox.Name = "GroupBox2"
        Me.LegendGroupBox.Padding = New System.Windows.Forms.Padding(0)
        Me.LegendGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LegendGroupBox.Size = New System.Drawing.Size(76, 55)
        Me.LegendGroupBox.TabIndex = 43
        Me.LegendGroupBox.TabStop = False
        Me.LegendGroupBox.Text = "Y"
        'PlotControl
        Me.PlotControl.Location = New System.Drawing.Point(8, 6)
        Me.PlotControl.Margin = New System.Windows.Forms.Padding(4)
        Me.PlotControl.Name = "fdtp"
        Me.PlotControl.Size = New System.Drawing.Size(796, 620)
        Me.PlotControl.TabIndex = 90
        Me.PlotControl.Text = "fdtp"
        Me.PlotControl.Visible = False
        'ChartPanel
        Me.ChartPanel.Controls.Add(Me.PlotControl)
        Me.ChartPanel.Controls.Add(Me.ChartControl)
        Me.ChartPanel.Controls.Add(Me.ThreeDChartControl)
        Me.ChartPanel.Controls.Add(Me.GraphControl)
        Me.ChartPanel.Location = New System.Drawing.Point(248, 33)
        Me.ChartPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.ChartPanel.Name = "Panel1"
        Me.ChartPanel.Size = New System.Drawing.Size(819, 634)
        Me.ChartPanel.TabIndex = 92
        'ToolPanel
        Me.ToolPanel.Controls.Add(Me.MainGroupBox)
        Me.ToolPanel.Controls.Add(Me.QuinaryButton)
        Me.ToolPanel.Controls.Add(Me.SeriesGroupBox)
        Me.ToolPanel.Location = New System.Drawing.Point(1, 33)
        Me.ToolPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.ToolPanel.Name = "Panel2"
        Me.ToolPanel.Size = New System.Drawing.Size(237, 544)
        Me.ToolPanel.TabIndex = 94
        'StatusPanel
        Me.StatusPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.StatusPanel.Controls.Add(Me.PrintButton)
        Me.StatusPanel.Controls.Add(Me.SenaryButton)
        Me.StatusPanel.Controls.Add(Me.SeptenaryButton)
        Me.StatusPanel.Controls.Add(Me.OctonaryButton)
        Me.StatusPanel.Location = New System.Drawing.Point(4, 730)
        Me.StatusPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.StatusPanel.Name = "Panel3"
        Me.StatusPanel.Size = New System.Drawing.Size(236, 53)
        Me.StatusPanel.TabIndex = 95
        'StatusLabel
        Me.StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.StatusLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.White
        Me.StatusLabel.Location = New System.Drawing.Point(532, 1)
        Me.StatusLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.StatusLabel.Name = "StringaStatus"
        Me.StatusLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StatusLabel.Size = New System.Drawing.Size(535, 21)
        Me.StatusLabel.TabIndex = 96
        Me.StatusLabel.Text = "TBIMasterData"
        Me.StatusLabel.Visible = False
        'MainToolStrip
        Me.MainToolStrip.BackColor = System.Drawing.Color.White
        Me.MainToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolbarButton, Me.ToolbarRefreshButton, Me.ToolbarSplitButton, Me.ToolbarTextBox})
        Me.MainToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.MainToolStrip.Name = "ToolStrip"
        Me.MainToolStrip.Size = New System.Drawing.Size(1604, 63)
        Me.MainToolStrip.TabIndex = 122
        Me.MainToolStrip.Text = "ToolStrip"
        'ToolbarButton
        Me.ToolbarButton.AutoSize = False
        Me.ToolbarButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolbarButton.Image = CType(resources.GetObject("data/voce_logo.icon"), System.Drawing.Image)
        Me.ToolbarButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolbarButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarButton.Name = "ToolStrip1"
        Me.ToolbarButton.Size = New System.Drawing.Size(60, 60)
        Me.ToolbarButton.Text = "CicleStill"
        'ToolbarRefreshButton
        Me.ToolbarRefreshButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolbarRefreshButton.Image = CType(resources.GetObject("data/voce_reload.icon"), System.Drawing.Image)
        Me.ToolbarRefreshButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRefreshButton.Name = "ToolStrip2"
        Me.ToolbarRefreshButton.Size = New System.Drawing.Size(23, 60)
        Me.ToolbarRefreshButton.Text = "RedoxRows"
        'ToolbarSplitButton
        Me.ToolbarSplitButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuItem, Me.ViewMenuItem})
        Me.ToolbarSplitButton.Name = "ToolStrip1"
        Me.ToolbarSplitButton.Size = New System.Drawing.Size(16, 60)
        Me.ToolbarSplitButton.Visible = False
        'FileMenuItem
        Me.FileMenuItem.Name = "LoadTabMenuItem"
        Me.FileMenuItem.Size = New System.Drawing.Size(128, 24)
        Me.FileMenuItem.Text = "LoadTab"
        'ViewMenuItem
        Me.ViewMenuItem.Name = "LoadFromSubmenu"
        Me.ViewMenuItem.Size = New System.Drawing.Size(128, 24)
        Me.ViewMenuItem.Text = "LoadFromSubmenu"
        'ToolbarTextBox
        Me.ToolbarTextBox.BackColor = System.Drawing.Color.White
        Me.ToolbarTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ToolbarTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Bold)
        Me.ToolbarTextBox.Name = "ToolStratus"
        Me.ToolbarTextBox.ReadOnly = True
        Me.ToolbarTextBox.Size = New System.Drawing.Size(1100, 63)
        Me.ToolbarTextBox.Text = "TBIMasterData"
        'CaptionLabel
        Me.CaptionLabel.AutoSize = True
        Me.CaptionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.CaptionLabel.Location = New System.Drawing.Point(1301, 146)
        Me.CaptionLabel.Name = "LanguageLabel"
        Me.CaptionLabel.Size = New System.Drawing.Size(99, 16)
        Me.CaptionLabel.TabIndex = 125
        Me.CaptionLabel.Text = "Language:"
        Me.CaptionLabel.Visible = False
        'MainForm
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1604, 881)
        Me.Controls.Add(Me.PreviewPicture)
        Me.Controls.Add(Me.CaptionLabel)
        Me.Controls.Add(Me.HostPanel)
        Me.Controls.Add(Me.MainToolStrip)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.InputTextBox)
        Me.Controls.Add(Me.StatusPanel)
        Me.Controls.Add(Me.ToolPanel)
        Me.Controls.Add(Me.ChartPanel)
        Me.Controls.Add(Me.SelectionComboBox)
        Me.Icon = CType(resources.GetObject("icon.icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frm1"
        Me.Text = "GALLEFEN Semantici"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MainGroupBox.ResumeLayout(False)
        Me.HostPanel.ResumeLayout(False)
        CType(Me.GalleryPanel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PreviewPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SeriesGroupBox.ResumeLayout(False)
        Me.ZoomGroupBox.ResumeLayout(False)
        Me.ChartPanel.ResumeLayout(False)
        Me.ToolPanel.ResumeLayout(False)
        Me.StatusPanel.ResumeLayout(False)
        Me.MainToolStrip.ResumeLayout(False)
        Me.MainToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
