Partial Friend NotInheritable Class MainForm8
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm8))
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.SubtitleLabel = New System.Windows.Forms.Label()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.MarkerPictureBox1 = New System.Windows.Forms.PictureBox()
        Me.MarkerPictureBox2 = New System.Windows.Forms.PictureBox()
        Me.MarkerPictureBox3 = New System.Windows.Forms.PictureBox()
        Me.MarkerPictureBox4 = New System.Windows.Forms.PictureBox()
        Me.MarkerPictureBox5 = New System.Windows.Forms.PictureBox()
        Me.HoverLabel = New System.Windows.Forms.Label()
        Me.SelectLabel = New System.Windows.Forms.Label()
        Me.ToggleLabel = New System.Windows.Forms.Label()
        Me.ResetLabel = New System.Windows.Forms.Label()
        Me.LegendLabel = New System.Windows.Forms.Label()
        Me.ItemContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.SaveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtraMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolbarPanel = New System.Windows.Forms.Panel()
        Me.WaitProgressBar = New System.Windows.Forms.ProgressBar()
        Me.SearchTextBox = New System.Windows.Forms.TextBox()
        Me.InputTextBox = New System.Windows.Forms.TextBox()
        Me.FilterTextBox = New System.Windows.Forms.TextBox()
        Me.PathTextBox = New System.Windows.Forms.TextBox()
        Me.NameTextBox = New System.Windows.Forms.TextBox()
        Me.CommentTextBox = New System.Windows.Forms.TextBox()
        Me.ThumbnailPictureBox = New System.Windows.Forms.PictureBox()
        Me.CountLabel = New System.Windows.Forms.Label()
        Me.TimeLabel = New System.Windows.Forms.Label()
        Me.DateLabel = New System.Windows.Forms.Label()
        Me.SizeLabel = New System.Windows.Forms.Label()
        Me.PathLabel = New System.Windows.Forms.Label()
        Me.TotalLabel = New System.Windows.Forms.Label()
        Me.ProgressLabel = New System.Windows.Forms.Label()
        Me.RateLabel = New System.Windows.Forms.Label()
        Me.UserLabel = New System.Windows.Forms.Label()
        Me.GroupLabel = New System.Windows.Forms.Label()
        Me.StepLabel = New System.Windows.Forms.Label()
        Me.OwnerLabel = New System.Windows.Forms.Label()
        Me.LimitLabel = New System.Windows.Forms.Label()
        Me.StepPictureBox1 = New System.Windows.Forms.PictureBox()
        Me.StepPictureBox2 = New System.Windows.Forms.PictureBox()
        Me.StepPictureBox3 = New System.Windows.Forms.PictureBox()
        Me.StepPictureBox4 = New System.Windows.Forms.PictureBox()
        Me.StepPictureBox5 = New System.Windows.Forms.PictureBox()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.ClockTimer = New System.Windows.Forms.Timer(Me._components)
        Me.FolderDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.IconImageList = New System.Windows.Forms.ImageList(Me._components)
        Me.FramePanel = New System.Windows.Forms.Panel()
        Me.GetLabel17 = New System.Windows.Forms.Label()
        Me.RunInfoGroupBox = New System.Windows.Forms.GroupBox()
        Me.RunInfoPictureBox = New System.Windows.Forms.PictureBox()
        Me.RunInfoLabel1 = New System.Windows.Forms.Label()
        Me.RunInfoLabel2 = New System.Windows.Forms.Label()
        Me.RunInfoLabel3 = New System.Windows.Forms.Label()
        Me.RunInfoLabel4 = New System.Windows.Forms.Label()
        Me.RunInfoLabel5 = New System.Windows.Forms.Label()
        Me.RunInfoLabel6 = New System.Windows.Forms.Label()
        Me.RunInfoLabel7 = New System.Windows.Forms.Label()
        Me.RunInfoLabel8 = New System.Windows.Forms.Label()
        Me.RunInfoLabel9 = New System.Windows.Forms.Label()
        Me.ToolPictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ToolPictureBox2 = New System.Windows.Forms.PictureBox()
        Me.FrameTitleLabel = New System.Windows.Forms.Label()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.FrameLabel = New System.Windows.Forms.Label()
        Me.FramePictureBox = New System.Windows.Forms.PictureBox()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.LegendPanel = New System.Windows.Forms.Panel()
        Me.ContentLabel1 = New System.Windows.Forms.Label()
        Me.ContentPictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ContentLabel2 = New System.Windows.Forms.Label()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.DetailLabel = New System.Windows.Forms.Label()
        Me.FooterLabel = New System.Windows.Forms.Label()
        Me.SummaryLabel = New System.Windows.Forms.Label()
        Me.ActionLabel = New System.Windows.Forms.Label()
        Me.HelpLabel = New System.Windows.Forms.Label()
        Me.ContentPictureBox2 = New System.Windows.Forms.PictureBox()
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.VersionLabel = New System.Windows.Forms.Label()
        Me.BannerPictureBox = New System.Windows.Forms.PictureBox()
        Me.NextButton = New System.Windows.Forms.Button()
        Me.BackButton = New System.Windows.Forms.Button()
        Me.PrimaryButton = New System.Windows.Forms.Button()
        Me.PreviewPictureBox = New System.Windows.Forms.PictureBox()
        Me.MainToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.GridPanel = New System.Windows.Forms.Panel()
        Me.GridTabControl = New System.Windows.Forms.TabControl()
        Me.GridTabPage = New System.Windows.Forms.TabPage()
        Me.ResultsGrid = New System.Windows.Forms.DataGridView()
        Me.MainMenu = New System.Windows.Forms.MenuStrip()
        Me.TopMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TopMenu1Item1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TopMenu1Item2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TopMenu1Item3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TopMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GetMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TopMenu2Item2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TopMenu2Item3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TopMenu2Item4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TopMenu2Item5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TopMenu2Item6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetMenuItem01 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetMenuItem02 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GetMenuItem03 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GetWizardSupervisedMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GetKeyContextsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetMenuItem04 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GetMenuItem05 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GetMenuItem46 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GetWordEmbeddingsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GetMenuItem47 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GetMenuItem48 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TopMenu4Item2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GetRenewMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetMenuItem06 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GetMenuItem07 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GetMenuItem08 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetMenuItem09 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetPanel11 = New System.Windows.Forms.Panel()
        Me.SideGroupBox = New System.Windows.Forms.GroupBox()
        Me.GetButton13 = New System.Windows.Forms.Button()
        Me.GetButton14 = New System.Windows.Forms.Button()
        Me.GetButton15 = New System.Windows.Forms.Button()
        Me.GetPanel16 = New System.Windows.Forms.Panel()
        Me.GetLabMenu4Button = New Nevron.UI.WinForm.Controls.NButton()
        Me.LabMenu3Button = New Nevron.UI.WinForm.Controls.NButton()
        Me.GetLabMenu2Button = New Nevron.UI.WinForm.Controls.NButton()
        Me.GetLabMenu1Button = New Nevron.UI.WinForm.Controls.NButton()
        Me.GetGroupBox18 = New System.Windows.Forms.GroupBox()
        Me.SetPictureBox19 = New System.Windows.Forms.PictureBox()
        Me.InfoBoxLabel = New System.Windows.Forms.Label()
        Me.GetLabel21 = New System.Windows.Forms.Label()
        Me.GetLabel22 = New System.Windows.Forms.Label()
        Me.GetLabel23 = New System.Windows.Forms.Label()
        Me.GetLabel24 = New System.Windows.Forms.Label()
        Me.GetLabel25 = New System.Windows.Forms.Label()
        Me.GetLabel26 = New System.Windows.Forms.Label()
        Me.GetPanel27 = New System.Windows.Forms.Panel()
        Me.GetPanel28 = New System.Windows.Forms.Panel()
        Me.GetInterfaceLabel = New System.Windows.Forms.Label()
        Me.GetLabel43 = New System.Windows.Forms.Label()
        Me.GetPictureBox44 = New System.Windows.Forms.PictureBox()
        Me.SetComboBox29 = New System.Windows.Forms.ComboBox()
        Me.GetPictureBox30 = New System.Windows.Forms.PictureBox()
        Me.GetPanel31 = New System.Windows.Forms.Panel()
        Me.SetPictureBox42 = New System.Windows.Forms.PictureBox()
        Me.GetRadioButton32 = New System.Windows.Forms.RadioButton()
        Me.GetRadioButton33 = New System.Windows.Forms.RadioButton()
        Me.GetRadioButton34 = New System.Windows.Forms.RadioButton()
        Me.GetPanel35 = New System.Windows.Forms.Panel()
        Me.GetPictureBox36 = New System.Windows.Forms.PictureBox()
        Me.GetRadioButton37 = New System.Windows.Forms.RadioButton()
        Me.GetRadioButton38 = New System.Windows.Forms.RadioButton()
        Me.SetPanel39 = New System.Windows.Forms.Panel()
        Me.GetPictureBox40 = New System.Windows.Forms.PictureBox()
        Me.GetLabel41 = New System.Windows.Forms.Label()
        Me.GetPictureBox45 = New System.Windows.Forms.PictureBox()
        Me.GetProvvCorpusLabel = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LanguageLabel = New System.Windows.Forms.Label()
        Me.CategoryCaption = New System.Windows.Forms.Label()
        Me.NoticeLabel = New System.Windows.Forms.Label()
        Me.LicenseInfoLabel = New System.Windows.Forms.Label()
        Me.KeyButton = New System.Windows.Forms.Button()
        Me.ContinueButton = New System.Windows.Forms.Button()
        Me.Export_i = Me.StepLabel
        Me.New_dim = New System.Windows.Forms.Label()
        Me.Descriptor_check = New System.Windows.Forms.Label()
        Me.coding = New System.Windows.Forms.Label()
        Me.CTM_label1 = New System.Windows.Forms.Label()
        Me.TextBuilderTitle = New System.Windows.Forms.Label()
        Me.MENU_easyAccess_details = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopTable = New System.Windows.Forms.Panel()
        Me.RIGHE_Cont = New System.Windows.Forms.Label()
        Me.B_Rows = New System.Windows.Forms.Button()
        Me.cbox_left = New System.Windows.Forms.ComboBox()
        Me.lbox_left = New System.Windows.Forms.ListBox()
        Me.cbox_right = New System.Windows.Forms.ComboBox()
        Me.HeaderPanel.SuspendLayout()
        CType(Me.MarkerPictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MarkerPictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MarkerPictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MarkerPictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MarkerPictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ItemContextMenu.SuspendLayout()
        Me.ToolbarPanel.SuspendLayout()
        CType(Me.ThumbnailPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StepPictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StepPictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StepPictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StepPictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StepPictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FramePanel.SuspendLayout()
        Me.RunInfoGroupBox.SuspendLayout()
        CType(Me.RunInfoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ToolPictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ToolPictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FramePictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContentPanel.SuspendLayout()
        CType(Me.ContentPictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContentPictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BannerPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PreviewPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GridPanel.SuspendLayout()
        Me.GridTabControl.SuspendLayout()
        Me.GridTabPage.SuspendLayout()
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainMenu.SuspendLayout()
        Me.SetPanel11.SuspendLayout()
        Me.SideGroupBox.SuspendLayout()
        Me.GetPanel16.SuspendLayout()
        Me.GetGroupBox18.SuspendLayout()
        CType(Me.SetPictureBox19, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GetPanel27.SuspendLayout()
        Me.GetPanel28.SuspendLayout()
        CType(Me.GetPictureBox44, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GetPictureBox30, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GetPanel31.SuspendLayout()
        CType(Me.SetPictureBox42, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GetPanel35.SuspendLayout()
        CType(Me.GetPictureBox36, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SetPanel39.SuspendLayout()
        CType(Me.GetPictureBox40, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GetPictureBox45, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusLabel
        '
        Me.StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.StatusLabel.Font = New System.Drawing.Font(StringTable2.awk(858342036), 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.White
        Me.StatusLabel.Location = New System.Drawing.Point(1028, 11)
        Me.StatusLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.StatusLabel.Name = StringTable2.awk(858400530)
        Me.StatusLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StatusLabel.Size = New System.Drawing.Size(1080, 33)
        Me.StatusLabel.TabIndex = 103
        Me.StatusLabel.Text = StringTable2.awk(858342763)
        Me.StatusLabel.Visible = False
        '
        'SubtitleLabel
        '
        Me.SubtitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.SubtitleLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.SubtitleLabel.Font = New System.Drawing.Font(StringTable2.awk(858420150), 11.25!, System.Drawing.FontStyle.Bold)
        Me.SubtitleLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.SubtitleLabel.Location = New System.Drawing.Point(493, 222)
        Me.SubtitleLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.SubtitleLabel.Name = StringTable2.awk(858342724)
        Me.SubtitleLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SubtitleLabel.Size = New System.Drawing.Size(521, 22)
        Me.SubtitleLabel.TabIndex = 122
        Me.SubtitleLabel.Text = StringTable2.awk(858342747)
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Controls.Add(Me.MarkerPictureBox1)
        Me.HeaderPanel.Controls.Add(Me.MarkerPictureBox2)
        Me.HeaderPanel.Controls.Add(Me.MarkerPictureBox3)
        Me.HeaderPanel.Controls.Add(Me.MarkerPictureBox4)
        Me.HeaderPanel.Controls.Add(Me.MarkerPictureBox5)
        Me.HeaderPanel.Controls.Add(Me.HoverLabel)
        Me.HeaderPanel.Controls.Add(Me.SelectLabel)
        Me.HeaderPanel.Controls.Add(Me.ToggleLabel)
        Me.HeaderPanel.Controls.Add(Me.ResetLabel)
        Me.HeaderPanel.Controls.Add(Me.LegendLabel)
        Me.HeaderPanel.Location = New System.Drawing.Point(379, 277)
        Me.HeaderPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.HeaderPanel.Name = StringTable2.awk(858342715)
        Me.HeaderPanel.Size = New System.Drawing.Size(616, 281)
        Me.HeaderPanel.TabIndex = 127
        '
        'MarkerPictureBox1
        '
        Me.MarkerPictureBox1.BackColor = System.Drawing.Color.Silver
        Me.MarkerPictureBox1.Location = New System.Drawing.Point(0, 69)
        Me.MarkerPictureBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.MarkerPictureBox1.Name = StringTable2.awk(858342668)
        Me.MarkerPictureBox1.Size = New System.Drawing.Size(16, 15)
        Me.MarkerPictureBox1.TabIndex = 179
        Me.MarkerPictureBox1.TabStop = False
        '
        'MarkerPictureBox2
        '
        Me.MarkerPictureBox2.BackColor = System.Drawing.Color.Silver
        Me.MarkerPictureBox2.Location = New System.Drawing.Point(0, 217)
        Me.MarkerPictureBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.MarkerPictureBox2.Name = StringTable2.awk(858342681)
        Me.MarkerPictureBox2.Size = New System.Drawing.Size(16, 15)
        Me.MarkerPictureBox2.TabIndex = 178
        Me.MarkerPictureBox2.TabStop = False
        '
        'MarkerPictureBox3
        '
        Me.MarkerPictureBox3.BackColor = System.Drawing.Color.Silver
        Me.MarkerPictureBox3.Location = New System.Drawing.Point(0, 167)
        Me.MarkerPictureBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.MarkerPictureBox3.Name = StringTable2.awk(858342890)
        Me.MarkerPictureBox3.Size = New System.Drawing.Size(16, 15)
        Me.MarkerPictureBox3.TabIndex = 177
        Me.MarkerPictureBox3.TabStop = False
        '
        'MarkerPictureBox4
        '
        Me.MarkerPictureBox4.BackColor = System.Drawing.Color.Silver
        Me.MarkerPictureBox4.Location = New System.Drawing.Point(0, 118)
        Me.MarkerPictureBox4.Margin = New System.Windows.Forms.Padding(4)
        Me.MarkerPictureBox4.Name = StringTable2.awk(858342903)
        Me.MarkerPictureBox4.Size = New System.Drawing.Size(16, 15)
        Me.MarkerPictureBox4.TabIndex = 176
        Me.MarkerPictureBox4.TabStop = False
        '
        'MarkerPictureBox5
        '
        Me.MarkerPictureBox5.BackColor = System.Drawing.Color.Silver
        Me.MarkerPictureBox5.Location = New System.Drawing.Point(0, 20)
        Me.MarkerPictureBox5.Margin = New System.Windows.Forms.Padding(4)
        Me.MarkerPictureBox5.Name = StringTable2.awk(858342848)
        Me.MarkerPictureBox5.Size = New System.Drawing.Size(16, 15)
        Me.MarkerPictureBox5.TabIndex = 174
        Me.MarkerPictureBox5.TabStop = False
        '
        'HoverLabel
        '
        Me.HoverLabel.AutoSize = True
        Me.HoverLabel.BackColor = System.Drawing.Color.Transparent
        Me.HoverLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HoverLabel.Font = New System.Drawing.Font(StringTable2.awk(858420150), 12.25!, System.Drawing.FontStyle.Bold)
        Me.HoverLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.HoverLabel.Location = New System.Drawing.Point(35, 212)
        Me.HoverLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.HoverLabel.Name = StringTable2.awk(858342861)
        Me.HoverLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HoverLabel.Size = New System.Drawing.Size(209, 25)
        Me.HoverLabel.TabIndex = 173
        Me.HoverLabel.Text = StringTable2.awk(858342876)
        Me.HoverLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SelectLabel
        '
        Me.SelectLabel.AutoSize = True
        Me.SelectLabel.BackColor = System.Drawing.Color.Transparent
        Me.SelectLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SelectLabel.Font = New System.Drawing.Font(StringTable2.awk(858420150), 12.25!, System.Drawing.FontStyle.Bold)
        Me.SelectLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SelectLabel.Location = New System.Drawing.Point(35, 162)
        Me.SelectLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.SelectLabel.Name = StringTable2.awk(858342840)
        Me.SelectLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SelectLabel.Size = New System.Drawing.Size(209, 25)
        Me.SelectLabel.TabIndex = 169
        Me.SelectLabel.Text = StringTable2.awk(858342876)
        Me.SelectLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToggleLabel
        '
        Me.ToggleLabel.AutoSize = True
        Me.ToggleLabel.BackColor = System.Drawing.Color.Transparent
        Me.ToggleLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ToggleLabel.Font = New System.Drawing.Font(StringTable2.awk(858420150), 12.25!, System.Drawing.FontStyle.Bold)
        Me.ToggleLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ToggleLabel.Location = New System.Drawing.Point(35, 113)
        Me.ToggleLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ToggleLabel.Name = StringTable2.awk(858342795)
        Me.ToggleLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ToggleLabel.Size = New System.Drawing.Size(209, 25)
        Me.ToggleLabel.TabIndex = 170
        Me.ToggleLabel.Text = StringTable2.awk(858342876)
        Me.ToggleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ResetLabel
        '
        Me.ResetLabel.AutoSize = True
        Me.ResetLabel.BackColor = System.Drawing.Color.Transparent
        Me.ResetLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ResetLabel.Font = New System.Drawing.Font(StringTable2.awk(858420150), 12.25!, System.Drawing.FontStyle.Bold)
        Me.ResetLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ResetLabel.Location = New System.Drawing.Point(35, 64)
        Me.ResetLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ResetLabel.Name = StringTable2.awk(858342810)
        Me.ResetLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ResetLabel.Size = New System.Drawing.Size(209, 25)
        Me.ResetLabel.TabIndex = 171
        Me.ResetLabel.Text = StringTable2.awk(858342876)
        Me.ResetLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LegendLabel
        '
        Me.LegendLabel.AutoSize = True
        Me.LegendLabel.BackColor = System.Drawing.Color.Transparent
        Me.LegendLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LegendLabel.Font = New System.Drawing.Font(StringTable2.awk(858420150), 12.25!, System.Drawing.FontStyle.Bold)
        Me.LegendLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LegendLabel.Location = New System.Drawing.Point(35, 15)
        Me.LegendLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LegendLabel.Name = StringTable2.awk(858342501)
        Me.LegendLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LegendLabel.Size = New System.Drawing.Size(209, 25)
        Me.LegendLabel.TabIndex = 172
        Me.LegendLabel.Text = StringTable2.awk(858342876)
        Me.LegendLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ItemContextMenu
        '
        Me.ItemContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveMenuItem, Me.OpenMenuItem, Me.ExtraMenuItem})
        Me.ItemContextMenu.Name = StringTable2.awk(858422553)
        Me.ItemContextMenu.Size = New System.Drawing.Size(190, 76)
        '
        'SaveMenuItem
        '
        Me.SaveMenuItem.Name = StringTable2.awk(858342516)
        Me.SaveMenuItem.Size = New System.Drawing.Size(189, 24)
        Me.SaveMenuItem.Text = StringTable2.awk(858342488)
        '
        'OpenMenuItem
        '
        Me.OpenMenuItem.Name = StringTable2.awk(858342444)
        Me.OpenMenuItem.Size = New System.Drawing.Size(189, 24)
        Me.OpenMenuItem.Text = StringTable2.awk(858342422)
        '
        'ExtraMenuItem
        '
        Me.ExtraMenuItem.Name = StringTable2.awk(858342634)
        Me.ExtraMenuItem.Size = New System.Drawing.Size(189, 24)
        Me.ExtraMenuItem.Text = StringTable2.awk(858342606)
        '
        'ToolbarPanel
        '
        Me.ToolbarPanel.Controls.Add(Me.WaitProgressBar)
        Me.ToolbarPanel.Controls.Add(Me.SearchTextBox)
        Me.ToolbarPanel.Controls.Add(Me.InputTextBox)
        Me.ToolbarPanel.Controls.Add(Me.FilterTextBox)
        Me.ToolbarPanel.Controls.Add(Me.PathTextBox)
        Me.ToolbarPanel.Controls.Add(Me.NameTextBox)
        Me.ToolbarPanel.Controls.Add(Me.CommentTextBox)
        Me.ToolbarPanel.Controls.Add(Me.ThumbnailPictureBox)
        Me.ToolbarPanel.Controls.Add(Me.CountLabel)
        Me.ToolbarPanel.Controls.Add(Me.TimeLabel)
        Me.ToolbarPanel.Controls.Add(Me.DateLabel)
        Me.ToolbarPanel.Controls.Add(Me.SizeLabel)
        Me.ToolbarPanel.Controls.Add(Me.PathLabel)
        Me.ToolbarPanel.Controls.Add(Me.TotalLabel)
        Me.ToolbarPanel.Controls.Add(Me.ProgressLabel)
        Me.ToolbarPanel.Controls.Add(Me.RateLabel)
        Me.ToolbarPanel.Controls.Add(Me.UserLabel)
        Me.ToolbarPanel.Controls.Add(Me.GroupLabel)
        Me.ToolbarPanel.Controls.Add(Me.StepLabel)
        Me.ToolbarPanel.Controls.Add(Me.OwnerLabel)
        Me.ToolbarPanel.Controls.Add(Me.LimitLabel)
        Me.ToolbarPanel.Controls.Add(Me.StepPictureBox1)
        Me.ToolbarPanel.Controls.Add(Me.StepPictureBox2)
        Me.ToolbarPanel.Controls.Add(Me.StepPictureBox3)
        Me.ToolbarPanel.Controls.Add(Me.StepPictureBox4)
        Me.ToolbarPanel.Controls.Add(Me.StepPictureBox5)
        Me.ToolbarPanel.Controls.Add(Me.InfoLabel)
        Me.ToolbarPanel.Location = New System.Drawing.Point(1497, 199)
        Me.ToolbarPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.ToolbarPanel.Name = StringTable2.awk(858342566)
        Me.ToolbarPanel.Size = New System.Drawing.Size(843, 666)
        Me.ToolbarPanel.TabIndex = 156
        Me.ToolbarPanel.Visible = False
        '
        'WaitProgressBar
        '
        Me.WaitProgressBar.Location = New System.Drawing.Point(127, 572)
        Me.WaitProgressBar.Margin = New System.Windows.Forms.Padding(4)
        Me.WaitProgressBar.Name = StringTable2.awk(858342586)
        Me.WaitProgressBar.Size = New System.Drawing.Size(653, 12)
        Me.WaitProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.WaitProgressBar.TabIndex = 67
        Me.WaitProgressBar.Value = 10
        '
        'SearchTextBox
        '
        Me.SearchTextBox.AcceptsReturn = True
        Me.SearchTextBox.BackColor = System.Drawing.Color.White
        Me.SearchTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SearchTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.SearchTextBox.Font = New System.Drawing.Font(StringTable2.awk(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SearchTextBox.Location = New System.Drawing.Point(520, 331)
        Me.SearchTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.SearchTextBox.MaxLength = 0
        Me.SearchTextBox.Name = StringTable2.awk(858342536)
        Me.SearchTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SearchTextBox.Size = New System.Drawing.Size(115, 27)
        Me.SearchTextBox.TabIndex = 68
        Me.SearchTextBox.Text = StringTable2.awk(858418117)
        Me.SearchTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'InputTextBox
        '
        Me.InputTextBox.AcceptsReturn = True
        Me.InputTextBox.BackColor = System.Drawing.Color.White
        Me.InputTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.InputTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.InputTextBox.Font = New System.Drawing.Font(StringTable2.awk(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InputTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.InputTextBox.Location = New System.Drawing.Point(520, 433)
        Me.InputTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.InputTextBox.MaxLength = 0
        Me.InputTextBox.Name = StringTable2.awk(858342552)
        Me.InputTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InputTextBox.Size = New System.Drawing.Size(115, 27)
        Me.InputTextBox.TabIndex = 69
        Me.InputTextBox.Text = StringTable2.awk(858418117)
        Me.InputTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'FilterTextBox
        '
        Me.FilterTextBox.AcceptsReturn = True
        Me.FilterTextBox.BackColor = System.Drawing.Color.White
        Me.FilterTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FilterTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.FilterTextBox.Font = New System.Drawing.Font(StringTable2.awk(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.FilterTextBox.Location = New System.Drawing.Point(663, 331)
        Me.FilterTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.FilterTextBox.MaxLength = 0
        Me.FilterTextBox.Name = StringTable2.awk(858343273)
        Me.FilterTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FilterTextBox.Size = New System.Drawing.Size(115, 27)
        Me.FilterTextBox.TabIndex = 70
        Me.FilterTextBox.Text = StringTable2.awk(858418117)
        Me.FilterTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PathTextBox
        '
        Me.PathTextBox.AcceptsReturn = True
        Me.PathTextBox.BackColor = System.Drawing.Color.White
        Me.PathTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PathTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.PathTextBox.Font = New System.Drawing.Font(StringTable2.awk(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PathTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PathTextBox.Location = New System.Drawing.Point(661, 433)
        Me.PathTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.PathTextBox.MaxLength = 0
        Me.PathTextBox.Name = StringTable2.awk(858343292)
        Me.PathTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PathTextBox.Size = New System.Drawing.Size(115, 27)
        Me.PathTextBox.TabIndex = 71
        Me.PathTextBox.Text = StringTable2.awk(858418117)
        Me.PathTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'NameTextBox
        '
        Me.NameTextBox.AcceptsReturn = True
        Me.NameTextBox.BackColor = System.Drawing.Color.White
        Me.NameTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NameTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.NameTextBox.Font = New System.Drawing.Font(StringTable2.awk(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NameTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.NameTextBox.Location = New System.Drawing.Point(520, 535)
        Me.NameTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.NameTextBox.MaxLength = 0
        Me.NameTextBox.Name = StringTable2.awk(858343244)
        Me.NameTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NameTextBox.Size = New System.Drawing.Size(115, 27)
        Me.NameTextBox.TabIndex = 72
        Me.NameTextBox.Text = StringTable2.awk(858418117)
        Me.NameTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CommentTextBox
        '
        Me.CommentTextBox.AcceptsReturn = True
        Me.CommentTextBox.BackColor = System.Drawing.Color.White
        Me.CommentTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CommentTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.CommentTextBox.Font = New System.Drawing.Font(StringTable2.awk(858400784), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommentTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.CommentTextBox.Location = New System.Drawing.Point(661, 535)
        Me.CommentTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.CommentTextBox.MaxLength = 0
        Me.CommentTextBox.Name = StringTable2.awk(858343260)
        Me.CommentTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommentTextBox.Size = New System.Drawing.Size(115, 27)
        Me.CommentTextBox.TabIndex = 73
        Me.CommentTextBox.Text = StringTable2.awk(858418117)
        Me.CommentTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ThumbnailPictureBox
        '
        Me.ThumbnailPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.ThumbnailPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ThumbnailPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ThumbnailPictureBox.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.ThumbnailPictureBox.Location = New System.Drawing.Point(128, 311)
        Me.ThumbnailPictureBox.Margin = New System.Windows.Forms.Padding(4)
        Me.ThumbnailPictureBox.Name = StringTable2.awk(858419293)
        Me.ThumbnailPictureBox.Size = New System.Drawing.Size(334, 249)
        Me.ThumbnailPictureBox.TabIndex = 87
        Me.ThumbnailPictureBox.TabStop = False
        Me.ThumbnailPictureBox.UseWaitCursor = True
        '
        'CountLabel
        '
        Me.CountLabel.BackColor = System.Drawing.Color.Transparent
        Me.CountLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CountLabel.Font = New System.Drawing.Font(StringTable2.awk(858395664), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CountLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.CountLabel.Location = New System.Drawing.Point(395, 523)
        Me.CountLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.CountLabel.Name = StringTable2.awk(858396422)
        Me.CountLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CountLabel.Size = New System.Drawing.Size(257, 31)
        Me.CountLabel.TabIndex = 66
        Me.CountLabel.Visible = False
        '
        'TimeLabel
        '
        Me.TimeLabel.BackColor = System.Drawing.Color.Transparent
        Me.TimeLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TimeLabel.Font = New System.Drawing.Font(StringTable2.awk(858395664), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TimeLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TimeLabel.Location = New System.Drawing.Point(29, 39)
        Me.TimeLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TimeLabel.Name = StringTable2.awk(858343215)
        Me.TimeLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TimeLabel.Size = New System.Drawing.Size(652, 22)
        Me.TimeLabel.TabIndex = 86
        Me.TimeLabel.Text = StringTable2.awk(858343231)
        Me.TimeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DateLabel
        '
        Me.DateLabel.BackColor = System.Drawing.Color.Transparent
        Me.DateLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.DateLabel.Font = New System.Drawing.Font(StringTable2.awk(858395664), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DateLabel.Location = New System.Drawing.Point(645, 407)
        Me.DateLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.DateLabel.Name = StringTable2.awk(858343178)
        Me.DateLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DateLabel.Size = New System.Drawing.Size(151, 21)
        Me.DateLabel.TabIndex = 85
        Me.DateLabel.Text = StringTable2.awk(858343193)
        Me.DateLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SizeLabel
        '
        Me.SizeLabel.BackColor = System.Drawing.Color.Transparent
        Me.SizeLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.SizeLabel.Font = New System.Drawing.Font(StringTable2.awk(858395664), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SizeLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SizeLabel.Location = New System.Drawing.Point(644, 305)
        Me.SizeLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.SizeLabel.Name = StringTable2.awk(858343397)
        Me.SizeLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SizeLabel.Size = New System.Drawing.Size(151, 21)
        Me.SizeLabel.TabIndex = 84
        Me.SizeLabel.Text = StringTable2.awk(858343423)
        Me.SizeLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PathLabel
        '
        Me.PathLabel.BackColor = System.Drawing.Color.Transparent
        Me.PathLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.PathLabel.Font = New System.Drawing.Font(StringTable2.awk(858395664), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PathLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PathLabel.Location = New System.Drawing.Point(644, 510)
        Me.PathLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PathLabel.Name = StringTable2.awk(858343374)
        Me.PathLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PathLabel.Size = New System.Drawing.Size(151, 21)
        Me.PathLabel.TabIndex = 83
        Me.PathLabel.Text = StringTable2.awk(858343388)
        Me.PathLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TotalLabel
        '
        Me.TotalLabel.BackColor = System.Drawing.Color.Transparent
        Me.TotalLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TotalLabel.Font = New System.Drawing.Font(StringTable2.awk(858395664), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TotalLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TotalLabel.Location = New System.Drawing.Point(503, 407)
        Me.TotalLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TotalLabel.Name = StringTable2.awk(858343337)
        Me.TotalLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TotalLabel.Size = New System.Drawing.Size(151, 21)
        Me.TotalLabel.TabIndex = 82
        Me.TotalLabel.Text = StringTable2.awk(858343357)
        Me.TotalLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ProgressLabel
        '
        Me.ProgressLabel.BackColor = System.Drawing.Color.Transparent
        Me.ProgressLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ProgressLabel.Font = New System.Drawing.Font(StringTable2.awk(858395664), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProgressLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ProgressLabel.Location = New System.Drawing.Point(503, 510)
        Me.ProgressLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ProgressLabel.Name = StringTable2.awk(858343305)
        Me.ProgressLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ProgressLabel.Size = New System.Drawing.Size(151, 21)
        Me.ProgressLabel.TabIndex = 81
        Me.ProgressLabel.Text = StringTable2.awk(858343324)
        Me.ProgressLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'RateLabel
        '
        Me.RateLabel.BackColor = System.Drawing.Color.Transparent
        Me.RateLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.RateLabel.Font = New System.Drawing.Font(StringTable2.awk(858395664), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RateLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.RateLabel.Location = New System.Drawing.Point(123, 110)
        Me.RateLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RateLabel.Name = StringTable2.awk(858343021)
        Me.RateLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RateLabel.Size = New System.Drawing.Size(471, 31)
        Me.RateLabel.TabIndex = 80
        Me.RateLabel.Text = StringTable2.awk(858342986)
        '
        'UserLabel
        '
        Me.UserLabel.BackColor = System.Drawing.Color.Transparent
        Me.UserLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.UserLabel.Font = New System.Drawing.Font(StringTable2.awk(858395664), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.UserLabel.Location = New System.Drawing.Point(123, 146)
        Me.UserLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.UserLabel.Name = StringTable2.awk(858342955)
        Me.UserLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UserLabel.Size = New System.Drawing.Size(471, 31)
        Me.UserLabel.TabIndex = 79
        Me.UserLabel.Text = StringTable2.awk(858342971)
        '
        'GroupLabel
        '
        Me.GroupLabel.BackColor = System.Drawing.Color.Transparent
        Me.GroupLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.GroupLabel.Font = New System.Drawing.Font(StringTable2.awk(858395664), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.GroupLabel.Location = New System.Drawing.Point(123, 183)
        Me.GroupLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GroupLabel.Name = StringTable2.awk(858342941)
        Me.GroupLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupLabel.Size = New System.Drawing.Size(471, 31)
        Me.GroupLabel.TabIndex = 78
        Me.GroupLabel.Text = StringTable2.awk(858343162)
        '
        'StepLabel
        '
        Me.StepLabel.BackColor = System.Drawing.Color.Transparent
        Me.StepLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.StepLabel.Font = New System.Drawing.Font(StringTable2.awk(858395664), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StepLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.StepLabel.Location = New System.Drawing.Point(123, 220)
        Me.StepLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.StepLabel.Name = StringTable2.awk(858343131)
        Me.StepLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StepLabel.Size = New System.Drawing.Size(471, 31)
        Me.StepLabel.TabIndex = 77
        Me.StepLabel.Text = StringTable2.awk(858343084)
        '
        'OwnerLabel
        '
        Me.OwnerLabel.BackColor = System.Drawing.Color.Transparent
        Me.OwnerLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.OwnerLabel.Font = New System.Drawing.Font(StringTable2.awk(858395664), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OwnerLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.OwnerLabel.Location = New System.Drawing.Point(123, 257)
        Me.OwnerLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.OwnerLabel.Name = StringTable2.awk(858343058)
        Me.OwnerLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OwnerLabel.Size = New System.Drawing.Size(471, 31)
        Me.OwnerLabel.TabIndex = 76
        Me.OwnerLabel.Text = StringTable2.awk(858347874)
        '
        'LimitLabel
        '
        Me.LimitLabel.BackColor = System.Drawing.Color.Transparent
        Me.LimitLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.LimitLabel.Font = New System.Drawing.Font(StringTable2.awk(858395664), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LimitLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LimitLabel.Location = New System.Drawing.Point(503, 305)
        Me.LimitLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LimitLabel.Name = StringTable2.awk(858347846)
        Me.LimitLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LimitLabel.Size = New System.Drawing.Size(151, 21)
        Me.LimitLabel.TabIndex = 75
        Me.LimitLabel.Text = StringTable2.awk(858347861)
        Me.LimitLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'StepPictureBox1
        '
        Me.StepPictureBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.StepPictureBox1.Image = CType(resources.GetObject(StringTable2.awk(858338182)), System.Drawing.Image)
        Me.StepPictureBox1.Location = New System.Drawing.Point(65, 102)
        Me.StepPictureBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.StepPictureBox1.Name = StringTable2.awk(858338197)
        Me.StepPictureBox1.Size = New System.Drawing.Size(32, 30)
        Me.StepPictureBox1.TabIndex = 88
        Me.StepPictureBox1.TabStop = False
        Me.StepPictureBox1.Visible = False
        '
        'StepPictureBox2
        '
        Me.StepPictureBox2.Cursor = System.Windows.Forms.Cursors.Default
        Me.StepPictureBox2.Image = CType(resources.GetObject(StringTable2.awk(858347815)), System.Drawing.Image)
        Me.StepPictureBox2.Location = New System.Drawing.Point(65, 139)
        Me.StepPictureBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.StepPictureBox2.Name = StringTable2.awk(858347834)
        Me.StepPictureBox2.Size = New System.Drawing.Size(32, 30)
        Me.StepPictureBox2.TabIndex = 89
        Me.StepPictureBox2.TabStop = False
        Me.StepPictureBox2.Visible = False
        '
        'StepPictureBox3
        '
        Me.StepPictureBox3.Cursor = System.Windows.Forms.Cursors.Default
        Me.StepPictureBox3.Image = CType(resources.GetObject(StringTable2.awk(858347783)), System.Drawing.Image)
        Me.StepPictureBox3.Location = New System.Drawing.Point(65, 176)
        Me.StepPictureBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.StepPictureBox3.Name = StringTable2.awk(858347802)
        Me.StepPictureBox3.Size = New System.Drawing.Size(32, 30)
        Me.StepPictureBox3.TabIndex = 90
        Me.StepPictureBox3.TabStop = False
        Me.StepPictureBox3.Visible = False
        '
        'StepPictureBox4
        '
        Me.StepPictureBox4.Cursor = System.Windows.Forms.Cursors.Default
        Me.StepPictureBox4.Image = CType(resources.GetObject(StringTable2.awk(858348007)), System.Drawing.Image)
        Me.StepPictureBox4.Location = New System.Drawing.Point(65, 213)
        Me.StepPictureBox4.Margin = New System.Windows.Forms.Padding(4)
        Me.StepPictureBox4.Name = StringTable2.awk(858348026)
        Me.StepPictureBox4.Size = New System.Drawing.Size(32, 30)
        Me.StepPictureBox4.TabIndex = 91
        Me.StepPictureBox4.TabStop = False
        Me.StepPictureBox4.Visible = False
        '
        'StepPictureBox5
        '
        Me.StepPictureBox5.Cursor = System.Windows.Forms.Cursors.Default
        Me.StepPictureBox5.Image = CType(resources.GetObject(StringTable2.awk(858347975)), System.Drawing.Image)
        Me.StepPictureBox5.Location = New System.Drawing.Point(65, 250)
        Me.StepPictureBox5.Margin = New System.Windows.Forms.Padding(4)
        Me.StepPictureBox5.Name = StringTable2.awk(858347994)
        Me.StepPictureBox5.Size = New System.Drawing.Size(32, 30)
        Me.StepPictureBox5.TabIndex = 92
        Me.StepPictureBox5.TabStop = False
        Me.StepPictureBox5.Visible = False
        '
        'InfoLabel
        '
        Me.InfoLabel.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.InfoLabel.Font = New System.Drawing.Font(StringTable2.awk(858395664), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.InfoLabel.Location = New System.Drawing.Point(29, 71)
        Me.InfoLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.InfoLabel.Name = StringTable2.awk(858347943)
        Me.InfoLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InfoLabel.Size = New System.Drawing.Size(652, 22)
        Me.InfoLabel.TabIndex = 74
        Me.InfoLabel.Text = StringTable2.awk(858347957)
        Me.InfoLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ClockTimer
        '
        Me.ClockTimer.Interval = 1000
        '
        'IconImageList
        '
        Me.IconImageList.ImageStream = CType(resources.GetObject(StringTable2.awk(858347905)), System.Windows.Forms.ImageListStreamer)
        Me.IconImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.IconImageList.Images.SetKeyName(0, StringTable2.awk(858347618))
        Me.IconImageList.Images.SetKeyName(1, StringTable2.awk(858347639))
        Me.IconImageList.Images.SetKeyName(2, StringTable2.awk(858347599))
        Me.IconImageList.Images.SetKeyName(3, StringTable2.awk(858347558))
        Me.IconImageList.Images.SetKeyName(4, StringTable2.awk(858347573))
        Me.IconImageList.Images.SetKeyName(5, StringTable2.awk(858347525))
        Me.IconImageList.Images.SetKeyName(6, StringTable2.awk(858347547))
        Me.IconImageList.Images.SetKeyName(7, StringTable2.awk(858347753))
        Me.IconImageList.Images.SetKeyName(8, StringTable2.awk(858347775))
        '
        'FramePanel
        '
        Me.FramePanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.FramePanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FramePanel.Controls.Add(Me.GetLabel17)
        Me.FramePanel.Controls.Add(Me.RunInfoGroupBox)
        Me.FramePanel.Controls.Add(Me.ToolPictureBox1)
        Me.FramePanel.Controls.Add(Me.ToolPictureBox2)
        Me.FramePanel.Controls.Add(Me.FrameTitleLabel)
        Me.FramePanel.Controls.Add(Me.CaptionLabel)
        Me.FramePanel.Controls.Add(Me.FrameLabel)
        Me.FramePanel.Controls.Add(Me.FramePictureBox)
        Me.FramePanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FramePanel.Location = New System.Drawing.Point(0, 758)
        Me.FramePanel.Margin = New System.Windows.Forms.Padding(4)
        Me.FramePanel.Name = StringTable2.awk(858347725)
        Me.FramePanel.Size = New System.Drawing.Size(1604, 123)
        Me.FramePanel.TabIndex = 154
        '
        'GetLabel17
        '
        Me.GetLabel17.BackColor = System.Drawing.Color.Transparent
        Me.GetLabel17.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetLabel17.Font = New System.Drawing.Font(StringTable2.awk(858395664), 8.0!, System.Drawing.FontStyle.Bold)
        Me.GetLabel17.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.GetLabel17.Location = New System.Drawing.Point(283, 62)
        Me.GetLabel17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GetLabel17.Name = StringTable2.awk(858347680)
        Me.GetLabel17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetLabel17.Size = New System.Drawing.Size(171, 25)
        Me.GetLabel17.TabIndex = 166
        Me.GetLabel17.Text = StringTable2.awk(858347692)
        '
        'RunInfoGroupBox
        '
        Me.RunInfoGroupBox.BackColor = System.Drawing.Color.Transparent
        Me.RunInfoGroupBox.Controls.Add(Me.RunInfoPictureBox)
        Me.RunInfoGroupBox.Controls.Add(Me.RunInfoLabel1)
        Me.RunInfoGroupBox.Controls.Add(Me.RunInfoLabel2)
        Me.RunInfoGroupBox.Controls.Add(Me.RunInfoLabel3)
        Me.RunInfoGroupBox.Controls.Add(Me.RunInfoLabel4)
        Me.RunInfoGroupBox.Controls.Add(Me.RunInfoLabel5)
        Me.RunInfoGroupBox.Controls.Add(Me.RunInfoLabel6)
        Me.RunInfoGroupBox.Controls.Add(Me.RunInfoLabel7)
        Me.RunInfoGroupBox.Controls.Add(Me.RunInfoLabel8)
        Me.RunInfoGroupBox.Controls.Add(Me.RunInfoLabel9)
        Me.RunInfoGroupBox.Font = New System.Drawing.Font(StringTable2.awk(858420150), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RunInfoGroupBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RunInfoGroupBox.Location = New System.Drawing.Point(1601, 27)
        Me.RunInfoGroupBox.Margin = New System.Windows.Forms.Padding(4)
        Me.RunInfoGroupBox.Name = StringTable2.awk(858347654)
        Me.RunInfoGroupBox.Padding = New System.Windows.Forms.Padding(0)
        Me.RunInfoGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RunInfoGroupBox.Size = New System.Drawing.Size(345, 68)
        Me.RunInfoGroupBox.TabIndex = 162
        Me.RunInfoGroupBox.TabStop = False
        Me.RunInfoGroupBox.Text = StringTable2.awk(858347667)
        Me.RunInfoGroupBox.Visible = False
        '
        'RunInfoPictureBox
        '
        Me.RunInfoPictureBox.BackColor = System.Drawing.Color.White
        Me.RunInfoPictureBox.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.RunInfoPictureBox.Image = ImageResources.fag()
        Me.RunInfoPictureBox.Location = New System.Drawing.Point(9, 21)
        Me.RunInfoPictureBox.Margin = New System.Windows.Forms.Padding(4)
        Me.RunInfoPictureBox.Name = StringTable2.awk(858348398)
        Me.RunInfoPictureBox.Size = New System.Drawing.Size(43, 39)
        Me.RunInfoPictureBox.TabIndex = 74
        Me.RunInfoPictureBox.TabStop = False
        Me.RunInfoPictureBox.UseWaitCursor = True
        '
        'RunInfoLabel1
        '
        Me.RunInfoLabel1.BackColor = System.Drawing.SystemColors.Window
        Me.RunInfoLabel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RunInfoLabel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.RunInfoLabel1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RunInfoLabel1.Location = New System.Drawing.Point(135, 18)
        Me.RunInfoLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RunInfoLabel1.Name = StringTable2.awk(858348355)
        Me.RunInfoLabel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RunInfoLabel1.Size = New System.Drawing.Size(198, 16)
        Me.RunInfoLabel1.TabIndex = 71
        Me.RunInfoLabel1.Text = StringTable2.awk(858266540)
        '
        'RunInfoLabel2
        '
        Me.RunInfoLabel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.RunInfoLabel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RunInfoLabel2.Cursor = System.Windows.Forms.Cursors.Default
        Me.RunInfoLabel2.ForeColor = System.Drawing.Color.Yellow
        Me.RunInfoLabel2.Location = New System.Drawing.Point(64, 48)
        Me.RunInfoLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RunInfoLabel2.Name = StringTable2.awk(858348365)
        Me.RunInfoLabel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RunInfoLabel2.Size = New System.Drawing.Size(269, 16)
        Me.RunInfoLabel2.TabIndex = 73
        Me.RunInfoLabel2.Text = StringTable2.awk(858348321)
        Me.RunInfoLabel2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'RunInfoLabel3
        '
        Me.RunInfoLabel3.BackColor = System.Drawing.SystemColors.Window
        Me.RunInfoLabel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RunInfoLabel3.Cursor = System.Windows.Forms.Cursors.Default
        Me.RunInfoLabel3.Font = New System.Drawing.Font(StringTable2.awk(858420150), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RunInfoLabel3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RunInfoLabel3.Location = New System.Drawing.Point(64, 18)
        Me.RunInfoLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RunInfoLabel3.Name = StringTable2.awk(858396639)
        Me.RunInfoLabel3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RunInfoLabel3.Size = New System.Drawing.Size(71, 16)
        Me.RunInfoLabel3.TabIndex = 72
        Me.RunInfoLabel3.Text = StringTable2.awk(858348291)
        Me.RunInfoLabel3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RunInfoLabel4
        '
        Me.RunInfoLabel4.BackColor = System.Drawing.SystemColors.Window
        Me.RunInfoLabel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RunInfoLabel4.Cursor = System.Windows.Forms.Cursors.Default
        Me.RunInfoLabel4.Font = New System.Drawing.Font(StringTable2.awk(858420150), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RunInfoLabel4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RunInfoLabel4.Location = New System.Drawing.Point(64, 33)
        Me.RunInfoLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RunInfoLabel4.Name = StringTable2.awk(858396603)
        Me.RunInfoLabel4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RunInfoLabel4.Size = New System.Drawing.Size(71, 16)
        Me.RunInfoLabel4.TabIndex = 70
        Me.RunInfoLabel4.Text = StringTable2.awk(858348305)
        Me.RunInfoLabel4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RunInfoLabel5
        '
        Me.RunInfoLabel5.BackColor = System.Drawing.SystemColors.Window
        Me.RunInfoLabel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RunInfoLabel5.Cursor = System.Windows.Forms.Cursors.Default
        Me.RunInfoLabel5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RunInfoLabel5.Location = New System.Drawing.Point(135, 33)
        Me.RunInfoLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RunInfoLabel5.Name = StringTable2.awk(858348319)
        Me.RunInfoLabel5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RunInfoLabel5.Size = New System.Drawing.Size(198, 16)
        Me.RunInfoLabel5.TabIndex = 69
        Me.RunInfoLabel5.Text = StringTable2.awk(858266540)
        '
        'RunInfoLabel6
        '
        Me.RunInfoLabel6.BackColor = System.Drawing.SystemColors.Window
        Me.RunInfoLabel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RunInfoLabel6.Cursor = System.Windows.Forms.Cursors.Default
        Me.RunInfoLabel6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RunInfoLabel6.Location = New System.Drawing.Point(31, 92)
        Me.RunInfoLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RunInfoLabel6.Name = StringTable2.awk(858396608)
        Me.RunInfoLabel6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RunInfoLabel6.Size = New System.Drawing.Size(65, 16)
        Me.RunInfoLabel6.TabIndex = 68
        Me.RunInfoLabel6.Text = StringTable2.awk(858348523)
        Me.RunInfoLabel6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RunInfoLabel7
        '
        Me.RunInfoLabel7.BackColor = System.Drawing.SystemColors.Window
        Me.RunInfoLabel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RunInfoLabel7.Cursor = System.Windows.Forms.Cursors.Default
        Me.RunInfoLabel7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RunInfoLabel7.Location = New System.Drawing.Point(95, 92)
        Me.RunInfoLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RunInfoLabel7.Name = StringTable2.awk(858348534)
        Me.RunInfoLabel7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RunInfoLabel7.Size = New System.Drawing.Size(139, 16)
        Me.RunInfoLabel7.TabIndex = 67
        Me.RunInfoLabel7.Text = StringTable2.awk(858266540)
        '
        'RunInfoLabel8
        '
        Me.RunInfoLabel8.BackColor = System.Drawing.SystemColors.Window
        Me.RunInfoLabel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RunInfoLabel8.Cursor = System.Windows.Forms.Cursors.Default
        Me.RunInfoLabel8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RunInfoLabel8.Location = New System.Drawing.Point(95, 107)
        Me.RunInfoLabel8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RunInfoLabel8.Name = StringTable2.awk(858348480)
        Me.RunInfoLabel8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RunInfoLabel8.Size = New System.Drawing.Size(139, 16)
        Me.RunInfoLabel8.TabIndex = 66
        Me.RunInfoLabel8.Text = StringTable2.awk(858266540)
        '
        'RunInfoLabel9
        '
        Me.RunInfoLabel9.BackColor = System.Drawing.SystemColors.Window
        Me.RunInfoLabel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RunInfoLabel9.Cursor = System.Windows.Forms.Cursors.Default
        Me.RunInfoLabel9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RunInfoLabel9.Location = New System.Drawing.Point(31, 107)
        Me.RunInfoLabel9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RunInfoLabel9.Name = StringTable2.awk(858396015)
        Me.RunInfoLabel9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RunInfoLabel9.Size = New System.Drawing.Size(65, 16)
        Me.RunInfoLabel9.TabIndex = 65
        Me.RunInfoLabel9.Text = StringTable2.awk(858348498)
        Me.RunInfoLabel9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ToolPictureBox1
        '
        Me.ToolPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.ToolPictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolPictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ToolPictureBox1.Image = CType(resources.GetObject(StringTable2.awk(858348505)), System.Drawing.Image)
        Me.ToolPictureBox1.Location = New System.Drawing.Point(1561, 52)
        Me.ToolPictureBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.ToolPictureBox1.Name = StringTable2.awk(858348467)
        Me.ToolPictureBox1.Size = New System.Drawing.Size(32, 30)
        Me.ToolPictureBox1.TabIndex = 161
        Me.ToolPictureBox1.TabStop = False
        Me.MainToolTip.SetToolTip(Me.ToolPictureBox1, StringTable2.awk(858348419))
        '
        'ToolPictureBox2
        '
        Me.ToolPictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.ToolPictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolPictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ToolPictureBox2.Image = CType(resources.GetObject(StringTable2.awk(858348444)), System.Drawing.Image)
        Me.ToolPictureBox2.Location = New System.Drawing.Point(1499, 52)
        Me.ToolPictureBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.ToolPictureBox2.Name = StringTable2.awk(858348148)
        Me.ToolPictureBox2.Size = New System.Drawing.Size(32, 30)
        Me.ToolPictureBox2.TabIndex = 160
        Me.ToolPictureBox2.TabStop = False
        Me.MainToolTip.SetToolTip(Me.ToolPictureBox2, StringTable2.awk(858348106))
        '
        'FrameTitleLabel
        '
        Me.FrameTitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.FrameTitleLabel.Font = New System.Drawing.Font(StringTable2.awk(858395664), 12.0!, System.Drawing.FontStyle.Bold)
        Me.FrameTitleLabel.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.FrameTitleLabel.Location = New System.Drawing.Point(450, 50)
        Me.FrameTitleLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.FrameTitleLabel.Name = StringTable2.awk(858282579)
        Me.FrameTitleLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameTitleLabel.Size = New System.Drawing.Size(400, 25)
        Me.FrameTitleLabel.TabIndex = 159
        Me.FrameTitleLabel.Text = StringTable2.awk(858348068)
        Me.FrameTitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CaptionLabel
        '
        Me.CaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CaptionLabel.Font = New System.Drawing.Font(StringTable2.awk(858395664), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CaptionLabel.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.CaptionLabel.Location = New System.Drawing.Point(93, 85)
        Me.CaptionLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.CaptionLabel.Name = StringTable2.awk(858395286)
        Me.CaptionLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CaptionLabel.Size = New System.Drawing.Size(187, 32)
        Me.CaptionLabel.TabIndex = 105
        Me.CaptionLabel.Text = StringTable2.awk(858348087)
        Me.CaptionLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FrameLabel
        '
        Me.FrameLabel.BackColor = System.Drawing.Color.Transparent
        Me.FrameLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.FrameLabel.Font = New System.Drawing.Font(StringTable2.awk(858395664), 12.0!, System.Drawing.FontStyle.Bold)
        Me.FrameLabel.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.FrameLabel.Location = New System.Drawing.Point(283, 34)
        Me.FrameLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.FrameLabel.Name = StringTable2.awk(858348051)
        Me.FrameLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameLabel.Size = New System.Drawing.Size(141, 25)
        Me.FrameLabel.TabIndex = 106
        Me.FrameLabel.Text = StringTable2.awk(858348257)
        '
        'FramePictureBox
        '
        Me.FramePictureBox.BackColor = System.Drawing.Color.Transparent
        Me.FramePictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.FramePictureBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.FramePictureBox.Image = CType(resources.GetObject(StringTable2.awk(858348268)), System.Drawing.Image)
        Me.FramePictureBox.Location = New System.Drawing.Point(64, 26)
        Me.FramePictureBox.Margin = New System.Windows.Forms.Padding(4)
        Me.FramePictureBox.Name = StringTable2.awk(858348225)
        Me.FramePictureBox.Size = New System.Drawing.Size(211, 55)
        Me.FramePictureBox.TabIndex = 109
        Me.FramePictureBox.TabStop = False
        '
        'ContentPanel
        '
        Me.ContentPanel.BackColor = System.Drawing.Color.Transparent
        Me.ContentPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ContentPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ContentPanel.Controls.Add(Me.LegendPanel)
        Me.ContentPanel.Controls.Add(Me.ContentLabel1)
        Me.ContentPanel.Controls.Add(Me.ContentPictureBox1)
        Me.ContentPanel.Controls.Add(Me.ContentLabel2)
        Me.ContentPanel.Controls.Add(Me.NoteLabel)
        Me.ContentPanel.Controls.Add(Me.DetailLabel)
        Me.ContentPanel.Controls.Add(Me.FooterLabel)
        Me.ContentPanel.Controls.Add(Me.SummaryLabel)
        Me.ContentPanel.Controls.Add(Me.ActionLabel)
        Me.ContentPanel.Controls.Add(Me.HelpLabel)
        Me.ContentPanel.Controls.Add(Me.ContentPictureBox2)
        Me.ContentPanel.Controls.Add(Me.LogoPictureBox)
        Me.ContentPanel.Controls.Add(Me.VersionLabel)
        Me.ContentPanel.Controls.Add(Me.BannerPictureBox)
        Me.ContentPanel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ContentPanel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ContentPanel.Location = New System.Drawing.Point(1036, 220)
        Me.ContentPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.ContentPanel.Name = StringTable2.awk(858348240)
        Me.ContentPanel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ContentPanel.Size = New System.Drawing.Size(567, 859)
        Me.ContentPanel.TabIndex = 121
        Me.ContentPanel.TabStop = True
        '
        'LegendPanel
        '
        Me.LegendPanel.Location = New System.Drawing.Point(-1, 482)
        Me.LegendPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.LegendPanel.Name = StringTable2.awk(858398464)
        Me.LegendPanel.Size = New System.Drawing.Size(395, 49)
        Me.LegendPanel.TabIndex = 168
        Me.LegendPanel.Visible = False
        '
        'ContentLabel1
        '
        Me.ContentLabel1.BackColor = System.Drawing.Color.Transparent
        Me.ContentLabel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ContentLabel1.Font = New System.Drawing.Font(StringTable2.awk(858395664), 11.0!, System.Drawing.FontStyle.Bold)
        Me.ContentLabel1.ForeColor = System.Drawing.Color.Black
        Me.ContentLabel1.Location = New System.Drawing.Point(5, 458)
        Me.ContentLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ContentLabel1.Name = StringTable2.awk(858348195)
        Me.ContentLabel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ContentLabel1.Size = New System.Drawing.Size(440, 21)
        Me.ContentLabel1.TabIndex = 167
        Me.ContentLabel1.Text = StringTable2.awk(858348205)
        Me.ContentLabel1.Visible = False
        '
        'ContentPictureBox1
        '
        Me.ContentPictureBox1.Image = CType(resources.GetObject(StringTable2.awk(858348160)), System.Drawing.Image)
        Me.ContentPictureBox1.Location = New System.Drawing.Point(24, 46)
        Me.ContentPictureBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.ContentPictureBox1.Name = StringTable2.awk(858348180)
        Me.ContentPictureBox1.Size = New System.Drawing.Size(64, 59)
        Me.ContentPictureBox1.TabIndex = 163
        Me.ContentPictureBox1.TabStop = False
        Me.ContentPictureBox1.Visible = False
        '
        'ContentLabel2
        '
        Me.ContentLabel2.BackColor = System.Drawing.Color.Transparent
        Me.ContentLabel2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ContentLabel2.Font = New System.Drawing.Font(StringTable2.awk(858395664), 11.0!, System.Drawing.FontStyle.Bold)
        Me.ContentLabel2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ContentLabel2.Location = New System.Drawing.Point(4, 16)
        Me.ContentLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ContentLabel2.Name = StringTable2.awk(858348902)
        Me.ContentLabel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ContentLabel2.Size = New System.Drawing.Size(440, 21)
        Me.ContentLabel2.TabIndex = 160
        Me.ContentLabel2.Text = StringTable2.awk(858348919)
        Me.ContentLabel2.Visible = False
        '
        'NoteLabel
        '
        Me.NoteLabel.BackColor = System.Drawing.Color.Transparent
        Me.NoteLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.NoteLabel.Font = New System.Drawing.Font(StringTable2.awk(858395664), 11.0!, System.Drawing.FontStyle.Bold)
        Me.NoteLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NoteLabel.Location = New System.Drawing.Point(4, 302)
        Me.NoteLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.NoteLabel.Name = StringTable2.awk(858348876)
        Me.NoteLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NoteLabel.Size = New System.Drawing.Size(419, 22)
        Me.NoteLabel.TabIndex = 75
        Me.NoteLabel.Text = StringTable2.awk(858348835)
        Me.NoteLabel.Visible = False
        '
        'DetailLabel
        '
        Me.DetailLabel.BackColor = System.Drawing.Color.Transparent
        Me.DetailLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.DetailLabel.Font = New System.Drawing.Font(StringTable2.awk(858395664), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.DetailLabel.Location = New System.Drawing.Point(149, 822)
        Me.DetailLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.DetailLabel.Name = StringTable2.awk(858348849)
        Me.DetailLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DetailLabel.Size = New System.Drawing.Size(161, 21)
        Me.DetailLabel.TabIndex = 58
        Me.DetailLabel.Text = StringTable2.awk(858348802)
        Me.DetailLabel.Visible = False
        '
        'FooterLabel
        '
        Me.FooterLabel.BackColor = System.Drawing.Color.Transparent
        Me.FooterLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.FooterLabel.Font = New System.Drawing.Font(StringTable2.awk(858395664), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FooterLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.FooterLabel.Location = New System.Drawing.Point(31, 785)
        Me.FooterLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.FooterLabel.Name = StringTable2.awk(858348813)
        Me.FooterLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FooterLabel.Size = New System.Drawing.Size(331, 31)
        Me.FooterLabel.TabIndex = 57
        Me.FooterLabel.Text = StringTable2.awk(858348828)
        Me.FooterLabel.Visible = False
        '
        'SummaryLabel
        '
        Me.SummaryLabel.BackColor = System.Drawing.Color.Transparent
        Me.SummaryLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.SummaryLabel.Font = New System.Drawing.Font(StringTable2.awk(858395664), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SummaryLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.SummaryLabel.Location = New System.Drawing.Point(33, 822)
        Me.SummaryLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.SummaryLabel.Name = StringTable2.awk(858349047)
        Me.SummaryLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SummaryLabel.Size = New System.Drawing.Size(108, 31)
        Me.SummaryLabel.TabIndex = 56
        Me.SummaryLabel.Text = StringTable2.awk(858402430)
        Me.SummaryLabel.Visible = False
        '
        'ActionLabel
        '
        Me.ActionLabel.AutoSize = True
        Me.ActionLabel.BackColor = System.Drawing.Color.Transparent
        Me.ActionLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ActionLabel.Enabled = False
        Me.ActionLabel.Font = New System.Drawing.Font(StringTable2.awk(858395664), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ActionLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ActionLabel.Location = New System.Drawing.Point(64, 218)
        Me.ActionLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ActionLabel.Name = StringTable2.awk(858348993)
        Me.ActionLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ActionLabel.Size = New System.Drawing.Size(147, 24)
        Me.ActionLabel.TabIndex = 54
        Me.ActionLabel.Text = StringTable2.awk(858349019)
        Me.ActionLabel.Visible = False
        '
        'HelpLabel
        '
        Me.HelpLabel.AutoSize = True
        Me.HelpLabel.BackColor = System.Drawing.Color.Transparent
        Me.HelpLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HelpLabel.Enabled = False
        Me.HelpLabel.Font = New System.Drawing.Font(StringTable2.awk(858395664), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.HelpLabel.Location = New System.Drawing.Point(64, 177)
        Me.HelpLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.HelpLabel.Name = StringTable2.awk(858348972)
        Me.HelpLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpLabel.Size = New System.Drawing.Size(128, 24)
        Me.HelpLabel.TabIndex = 53
        Me.HelpLabel.Text = StringTable2.awk(858348990)
        Me.HelpLabel.Visible = False
        '
        'ContentPictureBox2
        '
        Me.ContentPictureBox2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ContentPictureBox2.Image = CType(resources.GetObject(StringTable2.awk(858348940)), System.Drawing.Image)
        Me.ContentPictureBox2.Location = New System.Drawing.Point(25, 172)
        Me.ContentPictureBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.ContentPictureBox2.Name = StringTable2.awk(858348644)
        Me.ContentPictureBox2.Size = New System.Drawing.Size(32, 30)
        Me.ContentPictureBox2.TabIndex = 78
        Me.ContentPictureBox2.TabStop = False
        Me.ContentPictureBox2.Visible = False
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.LogoPictureBox.Image = CType(resources.GetObject(StringTable2.awk(858348666)), System.Drawing.Image)
        Me.LogoPictureBox.Location = New System.Drawing.Point(24, 213)
        Me.LogoPictureBox.Margin = New System.Windows.Forms.Padding(4)
        Me.LogoPictureBox.Name = StringTable2.awk(858348625)
        Me.LogoPictureBox.Size = New System.Drawing.Size(32, 30)
        Me.LogoPictureBox.TabIndex = 79
        Me.LogoPictureBox.TabStop = False
        Me.LogoPictureBox.Visible = False
        '
        'VersionLabel
        '
        Me.VersionLabel.BackColor = System.Drawing.Color.Transparent
        Me.VersionLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.VersionLabel.Font = New System.Drawing.Font(StringTable2.awk(858395664), 11.0!, System.Drawing.FontStyle.Bold)
        Me.VersionLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.VersionLabel.Location = New System.Drawing.Point(4, 137)
        Me.VersionLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.VersionLabel.Name = StringTable2.awk(858348586)
        Me.VersionLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VersionLabel.Size = New System.Drawing.Size(1067, 21)
        Me.VersionLabel.TabIndex = 51
        Me.VersionLabel.Text = StringTable2.awk(858348604)
        Me.VersionLabel.Visible = False
        '
        'BannerPictureBox
        '
        Me.BannerPictureBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.BannerPictureBox.Image = CType(resources.GetObject(StringTable2.awk(858348563)), System.Drawing.Image)
        Me.BannerPictureBox.Location = New System.Drawing.Point(7, 197)
        Me.BannerPictureBox.Margin = New System.Windows.Forms.Padding(4)
        Me.BannerPictureBox.Name = StringTable2.awk(858348775)
        Me.BannerPictureBox.Size = New System.Drawing.Size(32, 30)
        Me.BannerPictureBox.TabIndex = 81
        Me.BannerPictureBox.TabStop = False
        Me.BannerPictureBox.Visible = False
        '
        'NextButton
        '
        Me.NextButton.BackColor = System.Drawing.Color.White
        Me.NextButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.NextButton.Font = New System.Drawing.Font(StringTable2.awk(858395664), 11.0!, System.Drawing.FontStyle.Bold)
        Me.NextButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NextButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NextButton.Location = New System.Drawing.Point(684, 49)
        Me.NextButton.Margin = New System.Windows.Forms.Padding(4)
        Me.NextButton.Name = StringTable2.awk(858348785)
        Me.NextButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NextButton.Size = New System.Drawing.Size(497, 58)
        Me.NextButton.TabIndex = 112
        Me.NextButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.NextButton.UseVisualStyleBackColor = False
        Me.NextButton.Visible = False
        '
        'BackButton
        '
        Me.BackButton.BackColor = System.Drawing.Color.White
        Me.BackButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.BackButton.Font = New System.Drawing.Font(StringTable2.awk(858395664), 11.0!, System.Drawing.FontStyle.Bold)
        Me.BackButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BackButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BackButton.Location = New System.Drawing.Point(1, 49)
        Me.BackButton.Margin = New System.Windows.Forms.Padding(4)
        Me.BackButton.Name = StringTable2.awk(858348741)
        Me.BackButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BackButton.Size = New System.Drawing.Size(497, 58)
        Me.BackButton.TabIndex = 111
        Me.BackButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.BackButton.UseVisualStyleBackColor = False
        Me.BackButton.Visible = False
        '
        'PrimaryButton
        '
        Me.PrimaryButton.BackColor = System.Drawing.Color.White
        Me.PrimaryButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PrimaryButton.Font = New System.Drawing.Font(StringTable2.awk(858395664), 11.0!, System.Drawing.FontStyle.Bold)
        Me.PrimaryButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PrimaryButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PrimaryButton.Location = New System.Drawing.Point(268, 49)
        Me.PrimaryButton.Margin = New System.Windows.Forms.Padding(4)
        Me.PrimaryButton.Name = StringTable2.awk(858348757)
        Me.PrimaryButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PrimaryButton.Size = New System.Drawing.Size(497, 58)
        Me.PrimaryButton.TabIndex = 107
        Me.PrimaryButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.PrimaryButton.UseVisualStyleBackColor = False
        Me.PrimaryButton.Visible = False
        '
        'PreviewPictureBox
        '
        Me.PreviewPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PreviewPictureBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.PreviewPictureBox.Location = New System.Drawing.Point(65, 597)
        Me.PreviewPictureBox.Margin = New System.Windows.Forms.Padding(4)
        Me.PreviewPictureBox.Name = StringTable2.awk(858348715)
        Me.PreviewPictureBox.Size = New System.Drawing.Size(162, 920)
        Me.PreviewPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PreviewPictureBox.TabIndex = 120
        Me.PreviewPictureBox.TabStop = False
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Enabled = True
        Me.RefreshTimer.Interval = 10000
        '
        'GridPanel
        '
        Me.GridPanel.Controls.Add(Me.GridTabControl)
        Me.GridPanel.Location = New System.Drawing.Point(236, 703)
        Me.GridPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.GridPanel.Name = StringTable2.awk(858348730)
        Me.GridPanel.Size = New System.Drawing.Size(616, 315)
        Me.GridPanel.TabIndex = 157
        Me.GridPanel.Visible = False
        '
        'GridTabControl
        '
        Me.GridTabControl.Controls.Add(Me.GridTabPage)
        Me.GridTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridTabControl.Font = New System.Drawing.Font(StringTable2.awk(858420150), 8.25!)
        Me.GridTabControl.Location = New System.Drawing.Point(0, 0)
        Me.GridTabControl.Margin = New System.Windows.Forms.Padding(4)
        Me.GridTabControl.Name = StringTable2.awk(858348676)
        Me.GridTabControl.SelectedIndex = 0
        Me.GridTabControl.Size = New System.Drawing.Size(616, 315)
        Me.GridTabControl.TabIndex = 0
        '
        'GridTabPage
        '
        Me.GridTabPage.Controls.Add(Me.ResultsGrid)
        Me.GridTabPage.Location = New System.Drawing.Point(4, 26)
        Me.GridTabPage.Margin = New System.Windows.Forms.Padding(4)
        Me.GridTabPage.Name = StringTable2.awk(858348694)
        Me.GridTabPage.Padding = New System.Windows.Forms.Padding(4)
        Me.GridTabPage.Size = New System.Drawing.Size(608, 285)
        Me.GridTabPage.TabIndex = 0
        Me.GridTabPage.Text = StringTable2.awk(858349409)
        Me.GridTabPage.UseVisualStyleBackColor = True
        '
        'ResultsGrid
        '
        Me.ResultsGrid.AllowUserToAddRows = False
        Me.ResultsGrid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.ResultsGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ResultsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ResultsGrid.ContextMenuStrip = Me.ItemContextMenu
        Me.ResultsGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultsGrid.Location = New System.Drawing.Point(4, 4)
        Me.ResultsGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.ResultsGrid.Name = StringTable2.awk(858394633)
        Me.ResultsGrid.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ResultsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ResultsGrid.Size = New System.Drawing.Size(600, 277)
        Me.ResultsGrid.TabIndex = 156
        Me.ResultsGrid.Visible = False
        '
        'MainMenu
        '
        Me.MainMenu.AutoSize = False
        Me.MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TopMenuItem1, Me.TopMenuItem2, Me.SetMenuItem01, Me.GetMenuItem47, Me.SetMenuItem06})
        Me.MainMenu.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu.Name = StringTable2.awk(858349429)
        Me.MainMenu.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MainMenu.Size = New System.Drawing.Size(1604, 62)
        Me.MainMenu.TabIndex = 158
        Me.MainMenu.Text = StringTable2.awk(858349429)
        '
        'TopMenuItem1
        '
        Me.TopMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TopMenu1Item1, Me.TopMenu1Item2, Me.TopMenu1Item3})
        Me.TopMenuItem1.Font = New System.Drawing.Font(StringTable2.awk(858349386), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TopMenuItem1.Name = StringTable2.awk(858349346)
        Me.TopMenuItem1.Size = New System.Drawing.Size(48, 58)
        Me.TopMenuItem1.Text = StringTable2.awk(858349374)
        '
        'TopMenu1Item1
        '
        Me.TopMenu1Item1.Name = StringTable2.awk(858349317)
        Me.TopMenu1Item1.Size = New System.Drawing.Size(170, 28)
        Me.TopMenu1Item1.Text = StringTable2.awk(858349542)
        '
        'TopMenu1Item2
        '
        Me.TopMenu1Item2.Name = StringTable2.awk(858349554)
        Me.TopMenu1Item2.Size = New System.Drawing.Size(170, 28)
        Me.TopMenu1Item2.Text = StringTable2.awk(858349520)
        '
        'TopMenu1Item3
        '
        Me.TopMenu1Item3.Name = StringTable2.awk(858349478)
        Me.TopMenu1Item3.Size = New System.Drawing.Size(170, 28)
        Me.TopMenu1Item3.Text = StringTable2.awk(858349442)
        '
        'TopMenuItem2
        '
        Me.TopMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GetMenuItem10, Me.TopMenu2Item2, Me.TopMenu2Item3, Me.TopMenu2Item4, Me.TopMenu2Item5, Me.TopMenu2Item6})
        Me.TopMenuItem2.Font = New System.Drawing.Font(StringTable2.awk(858349386), 9.75!, System.Drawing.FontStyle.Bold)
        Me.TopMenuItem2.Name = StringTable2.awk(858349449)
        Me.TopMenuItem2.Size = New System.Drawing.Size(116, 58)
        Me.TopMenuItem2.Text = StringTable2.awk(858349165)
        '
        'GetMenuItem10
        '
        Me.GetMenuItem10.Name = StringTable2.awk(858349121)
        Me.GetMenuItem10.Size = New System.Drawing.Size(390, 28)
        Me.GetMenuItem10.Text = StringTable2.awk(858349093)
        Me.GetMenuItem10.Visible = False
        '
        'TopMenu2Item2
        '
        Me.TopMenu2Item2.Name = StringTable2.awk(858349118)
        Me.TopMenu2Item2.Size = New System.Drawing.Size(390, 28)
        Me.TopMenu2Item2.Text = StringTable2.awk(858349283)
        '
        'TopMenu2Item3
        '
        Me.TopMenu2Item3.Name = StringTable2.awk(858349300)
        Me.TopMenu2Item3.Size = New System.Drawing.Size(390, 28)
        Me.TopMenu2Item3.Text = StringTable2.awk(858349218)
        '
        'TopMenu2Item4
        '
        Me.TopMenu2Item4.Name = StringTable2.awk(858349240)
        Me.TopMenu2Item4.Size = New System.Drawing.Size(390, 28)
        Me.TopMenu2Item4.Text = StringTable2.awk(858349212)
        '
        'TopMenu2Item5
        '
        Me.TopMenu2Item5.Name = StringTable2.awk(858345841)
        Me.TopMenu2Item5.Size = New System.Drawing.Size(390, 28)
        Me.TopMenu2Item5.Text = StringTable2.awk(858345818)
        '
        'TopMenu2Item6
        '
        Me.TopMenu2Item6.Name = StringTable2.awk(858345772)
        Me.TopMenu2Item6.Size = New System.Drawing.Size(390, 28)
        Me.TopMenu2Item6.Text = StringTable2.awk(858345748)
        '
        'SetMenuItem01
        '
        Me.SetMenuItem01.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetMenuItem02, Me.GetMenuItem03, Me.GetWizardSupervisedMenuItem, Me.GetKeyContextsMenuItem, Me.SetMenuItem04, Me.GetMenuItem05, Me.GetMenuItem46, Me.GetWordEmbeddingsMenuItem})
        Me.SetMenuItem01.Font = New System.Drawing.Font(StringTable2.awk(858349386), 9.75!, System.Drawing.FontStyle.Bold)
        Me.SetMenuItem01.Name = StringTable2.awk(858345920)
        Me.SetMenuItem01.Size = New System.Drawing.Size(109, 58)
        Me.SetMenuItem01.Text = StringTable2.awk(858345894)
        '
        'SetMenuItem02
        '
        Me.SetMenuItem02.Name = StringTable2.awk(858345908)
        Me.SetMenuItem02.Size = New System.Drawing.Size(332, 28)
        Me.SetMenuItem02.Text = StringTable2.awk(858345887)
        '
        'GetMenuItem03
        '
        Me.GetMenuItem03.Name = StringTable2.awk(858345590)
        Me.GetMenuItem03.Size = New System.Drawing.Size(332, 28)
        Me.GetMenuItem03.Text = StringTable2.awk(858345506)
        '
        'GetWizardSupervisedMenuItem
        '
        Me.GetWizardSupervisedMenuItem.Image = ImageResources.fap()
        Me.GetWizardSupervisedMenuItem.Name = StringTable2.awk(858345535)
        Me.GetWizardSupervisedMenuItem.Size = New System.Drawing.Size(332, 28)
        Me.GetWizardSupervisedMenuItem.Text = StringTable2.awk(858345703)
        '
        'GetKeyContextsMenuItem
        '
        Me.GetKeyContextsMenuItem.Name = StringTable2.awk(858345673)
        Me.GetKeyContextsMenuItem.Size = New System.Drawing.Size(332, 28)
        Me.GetKeyContextsMenuItem.Text = StringTable2.awk(858345663)
        '
        'SetMenuItem04
        '
        Me.SetMenuItem04.Name = StringTable2.awk(858346336)
        Me.SetMenuItem04.Size = New System.Drawing.Size(332, 28)
        Me.SetMenuItem04.Text = StringTable2.awk(858346312)
        '
        'GetMenuItem05
        '
        Me.GetMenuItem05.Name = StringTable2.awk(858346272)
        Me.GetMenuItem05.Size = New System.Drawing.Size(332, 28)
        Me.GetMenuItem05.Text = StringTable2.awk(858346242)
        '
        'GetMenuItem46
        '
        Me.GetMenuItem46.Name = StringTable2.awk(858346255)
        Me.GetMenuItem46.Size = New System.Drawing.Size(332, 28)
        Me.GetMenuItem46.Text = StringTable2.awk(858346481)
        '
        'GetWordEmbeddingsMenuItem
        '
        Me.GetWordEmbeddingsMenuItem.Name = StringTable2.awk(858346443)
        Me.GetWordEmbeddingsMenuItem.Size = New System.Drawing.Size(332, 28)
        Me.GetWordEmbeddingsMenuItem.Text = StringTable2.awk(858346413)
        Me.GetWordEmbeddingsMenuItem.Visible = False
        '
        'GetMenuItem47
        '
        Me.GetMenuItem47.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GetMenuItem48, Me.TopMenu4Item2, Me.GetRenewMenuItem})
        Me.GetMenuItem47.Font = New System.Drawing.Font(StringTable2.awk(858349386), 9.75!, System.Drawing.FontStyle.Bold)
        Me.GetMenuItem47.Name = StringTable2.awk(858346375)
        Me.GetMenuItem47.Size = New System.Drawing.Size(77, 58)
        Me.GetMenuItem47.Text = StringTable2.awk(858346086)
        '
        'GetMenuItem48
        '
        Me.GetMenuItem48.Name = StringTable2.awk(858346096)
        Me.GetMenuItem48.Size = New System.Drawing.Size(143, 28)
        Me.GetMenuItem48.Text = StringTable2.awk(858346064)
        '
        'TopMenu4Item2
        '
        Me.TopMenu4Item2.Name = StringTable2.awk(858346019)
        Me.TopMenu4Item2.Size = New System.Drawing.Size(143, 28)
        Me.TopMenu4Item2.Text = StringTable2.awk(858346045)
        '
        'GetRenewMenuItem
        '
        Me.GetRenewMenuItem.Name = StringTable2.awk(858345998)
        Me.GetRenewMenuItem.Size = New System.Drawing.Size(143, 28)
        Me.GetRenewMenuItem.Text = StringTable2.awk(858346219)
        '
        'SetMenuItem06
        '
        Me.SetMenuItem06.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GetMenuItem07, Me.GetMenuItem08, Me.SetMenuItem09})
        Me.SetMenuItem06.Font = New System.Drawing.Font(StringTable2.awk(858349386), 9.75!, System.Drawing.FontStyle.Bold)
        Me.SetMenuItem06.Name = StringTable2.awk(858346231)
        Me.SetMenuItem06.Size = New System.Drawing.Size(58, 58)
        Me.SetMenuItem06.Text = StringTable2.awk(858269271)
        '
        'GetMenuItem07
        '
        Me.GetMenuItem07.Name = StringTable2.awk(858346195)
        Me.GetMenuItem07.Size = New System.Drawing.Size(165, 28)
        Me.GetMenuItem07.Text = StringTable2.awk(858346161)
        '
        'GetMenuItem08
        '
        Me.GetMenuItem08.Name = StringTable2.awk(858346119)
        Me.GetMenuItem08.Size = New System.Drawing.Size(165, 28)
        Me.GetMenuItem08.Text = StringTable2.awk(858346849)
        '
        'SetMenuItem09
        '
        Me.SetMenuItem09.Name = StringTable2.awk(858346866)
        Me.SetMenuItem09.Size = New System.Drawing.Size(165, 28)
        Me.SetMenuItem09.Text = StringTable2.awk(858346831)
        '
        'SetPanel11
        '
        Me.SetPanel11.Controls.Add(Me.SideGroupBox)
        Me.SetPanel11.Controls.Add(Me.GetPanel16)
        Me.SetPanel11.Location = New System.Drawing.Point(1, 114)
        Me.SetPanel11.Margin = New System.Windows.Forms.Padding(4)
        Me.SetPanel11.Name = StringTable2.awk(858346846)
        Me.SetPanel11.Size = New System.Drawing.Size(275, 564)
        Me.SetPanel11.TabIndex = 159
        '
        'SideGroupBox
        '
        Me.SideGroupBox.Controls.Add(Me.GetButton13)
        Me.SideGroupBox.Controls.Add(Me.GetButton14)
        Me.SideGroupBox.Controls.Add(Me.GetButton15)
        Me.SideGroupBox.Font = New System.Drawing.Font(StringTable2.awk(858395664), 10.0!, System.Drawing.FontStyle.Bold)
        Me.SideGroupBox.Location = New System.Drawing.Point(-13, 268)
        Me.SideGroupBox.Margin = New System.Windows.Forms.Padding(4)
        Me.SideGroupBox.Name = StringTable2.awk(858346798)
        Me.SideGroupBox.Padding = New System.Windows.Forms.Padding(4)
        Me.SideGroupBox.Size = New System.Drawing.Size(301, 207)
        Me.SideGroupBox.TabIndex = 167
        Me.SideGroupBox.TabStop = False
        Me.SideGroupBox.Text = StringTable2.awk(858346815)
        Me.SideGroupBox.Visible = False
        '
        'GetButton13
        '
        Me.GetButton13.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GetButton13.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GetButton13.Dock = System.Windows.Forms.DockStyle.Top
        Me.GetButton13.Font = New System.Drawing.Font(StringTable2.awk(858395664), 12.0!, System.Drawing.FontStyle.Bold)
        Me.GetButton13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetButton13.Image = CType(resources.GetObject(StringTable2.awk(858346771)), System.Drawing.Image)
        Me.GetButton13.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GetButton13.Location = New System.Drawing.Point(4, 140)
        Me.GetButton13.Margin = New System.Windows.Forms.Padding(4)
        Me.GetButton13.Name = StringTable2.awk(858346980)
        Me.GetButton13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetButton13.Size = New System.Drawing.Size(293, 58)
        Me.GetButton13.TabIndex = 162
        Me.GetButton13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GetButton13.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.GetButton13.UseVisualStyleBackColor = True
        '
        'GetButton14
        '
        Me.GetButton14.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GetButton14.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GetButton14.Dock = System.Windows.Forms.DockStyle.Top
        Me.GetButton14.Font = New System.Drawing.Font(StringTable2.awk(858395664), 12.0!, System.Drawing.FontStyle.Bold)
        Me.GetButton14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetButton14.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GetButton14.Location = New System.Drawing.Point(4, 82)
        Me.GetButton14.Margin = New System.Windows.Forms.Padding(4)
        Me.GetButton14.Name = StringTable2.awk(858346999)
        Me.GetButton14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetButton14.Size = New System.Drawing.Size(293, 58)
        Me.GetButton14.TabIndex = 161
        Me.GetButton14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GetButton14.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.GetButton14.UseVisualStyleBackColor = True
        '
        'GetButton15
        '
        Me.GetButton15.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GetButton15.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GetButton15.Dock = System.Windows.Forms.DockStyle.Top
        Me.GetButton15.Font = New System.Drawing.Font(StringTable2.awk(858395664), 12.0!, System.Drawing.FontStyle.Bold)
        Me.GetButton15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetButton15.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GetButton15.Location = New System.Drawing.Point(4, 24)
        Me.GetButton15.Margin = New System.Windows.Forms.Padding(4)
        Me.GetButton15.Name = StringTable2.awk(858346950)
        Me.GetButton15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetButton15.Size = New System.Drawing.Size(293, 58)
        Me.GetButton15.TabIndex = 160
        Me.GetButton15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GetButton15.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.GetButton15.UseVisualStyleBackColor = True
        '
        'GetPanel16
        '
        Me.GetPanel16.Controls.Add(Me.GetLabMenu4Button)
        Me.GetPanel16.Controls.Add(Me.LabMenu3Button)
        Me.GetPanel16.Controls.Add(Me.GetLabMenu2Button)
        Me.GetPanel16.Controls.Add(Me.GetLabMenu1Button)
        Me.GetPanel16.Location = New System.Drawing.Point(-9, 6)
        Me.GetPanel16.Margin = New System.Windows.Forms.Padding(4)
        Me.GetPanel16.Name = StringTable2.awk(858346961)
        Me.GetPanel16.Size = New System.Drawing.Size(293, 258)
        Me.GetPanel16.TabIndex = 166
        '
        'GetLabMenu4Button
        '
        Me.GetLabMenu4Button.Border.BaseColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.GetLabMenu4Button.Border.Style = CType(5, Nevron.UI.BorderStyle3D)
        Me.GetLabMenu4Button.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GetLabMenu4Button.Font = New System.Drawing.Font(StringTable2.awk(858420150), 12.25!, System.Drawing.FontStyle.Bold)
        Me.GetLabMenu4Button.Image = CType(resources.GetObject(StringTable2.awk(858346913)), System.Drawing.Image)
        Me.GetLabMenu4Button.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GetLabMenu4Button.Location = New System.Drawing.Point(3, 196)
        Me.GetLabMenu4Button.Margin = New System.Windows.Forms.Padding(4)
        Me.GetLabMenu4Button.Name = StringTable2.awk(858346938)
        Me.GetLabMenu4Button.Size = New System.Drawing.Size(293, 58)
        Me.GetLabMenu4Button.TabIndex = 104
        Me.GetLabMenu4Button.Text = StringTable2.awk(858346885)
        Me.GetLabMenu4Button.UseVisualStyleBackColor = False
        '
        'LabMenu3Button
        '
        Me.LabMenu3Button.Border.BaseColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.LabMenu3Button.Border.Style = CType(5, Nevron.UI.BorderStyle3D)
        Me.LabMenu3Button.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabMenu3Button.Font = New System.Drawing.Font(StringTable2.awk(858420150), 12.25!, System.Drawing.FontStyle.Bold)
        Me.LabMenu3Button.Image = CType(resources.GetObject(StringTable2.awk(858346907)), System.Drawing.Image)
        Me.LabMenu3Button.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabMenu3Button.Location = New System.Drawing.Point(3, 130)
        Me.LabMenu3Button.Margin = New System.Windows.Forms.Padding(4)
        Me.LabMenu3Button.Name = StringTable2.awk(858346604)
        Me.LabMenu3Button.Size = New System.Drawing.Size(293, 58)
        Me.LabMenu3Button.TabIndex = 103
        Me.LabMenu3Button.Text = StringTable2.awk(858346623)
        Me.LabMenu3Button.UseVisualStyleBackColor = False
        '
        'GetLabMenu2Button
        '
        Me.GetLabMenu2Button.Border.BaseColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.GetLabMenu2Button.Border.Style = CType(5, Nevron.UI.BorderStyle3D)
        Me.GetLabMenu2Button.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GetLabMenu2Button.Font = New System.Drawing.Font(StringTable2.awk(858420150), 12.25!, System.Drawing.FontStyle.Bold)
        Me.GetLabMenu2Button.Image = CType(resources.GetObject(StringTable2.awk(858346574)), System.Drawing.Image)
        Me.GetLabMenu2Button.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GetLabMenu2Button.Location = New System.Drawing.Point(3, 65)
        Me.GetLabMenu2Button.Margin = New System.Windows.Forms.Padding(4)
        Me.GetLabMenu2Button.Name = StringTable2.awk(858346531)
        Me.GetLabMenu2Button.Size = New System.Drawing.Size(293, 58)
        Me.GetLabMenu2Button.TabIndex = 102
        Me.GetLabMenu2Button.Text = StringTable2.awk(858346546)
        Me.GetLabMenu2Button.UseVisualStyleBackColor = False
        '
        'GetLabMenu1Button
        '
        Me.GetLabMenu1Button.Border.BaseColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.GetLabMenu1Button.Border.Style = CType(5, Nevron.UI.BorderStyle3D)
        Me.GetLabMenu1Button.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GetLabMenu1Button.Font = New System.Drawing.Font(StringTable2.awk(858420150), 12.25!, System.Drawing.FontStyle.Bold)
        Me.GetLabMenu1Button.Image = CType(resources.GetObject(StringTable2.awk(858346502)), System.Drawing.Image)
        Me.GetLabMenu1Button.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GetLabMenu1Button.Location = New System.Drawing.Point(3, 0)
        Me.GetLabMenu1Button.Margin = New System.Windows.Forms.Padding(4)
        Me.GetLabMenu1Button.Name = StringTable2.awk(858346523)
        Me.GetLabMenu1Button.Size = New System.Drawing.Size(293, 58)
        Me.GetLabMenu1Button.TabIndex = 101
        Me.GetLabMenu1Button.Text = StringTable2.awk(858293716)
        Me.GetLabMenu1Button.UseVisualStyleBackColor = False
        '
        'GetGroupBox18
        '
        Me.GetGroupBox18.BackColor = System.Drawing.Color.Transparent
        Me.GetGroupBox18.Controls.Add(Me.SetPictureBox19)
        Me.GetGroupBox18.Controls.Add(Me.InfoBoxLabel)
        Me.GetGroupBox18.Controls.Add(Me.GetLabel21)
        Me.GetGroupBox18.Controls.Add(Me.GetLabel22)
        Me.GetGroupBox18.Controls.Add(Me.GetLabel23)
        Me.GetGroupBox18.Controls.Add(Me.GetLabel24)
        Me.GetGroupBox18.Controls.Add(Me.GetLabel25)
        Me.GetGroupBox18.Controls.Add(Me.GetLabel26)
        Me.GetGroupBox18.Font = New System.Drawing.Font(StringTable2.awk(858420150), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetGroupBox18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetGroupBox18.Location = New System.Drawing.Point(741, 427)
        Me.GetGroupBox18.Margin = New System.Windows.Forms.Padding(4)
        Me.GetGroupBox18.Name = StringTable2.awk(858346730)
        Me.GetGroupBox18.Padding = New System.Windows.Forms.Padding(0)
        Me.GetGroupBox18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetGroupBox18.Size = New System.Drawing.Size(345, 68)
        Me.GetGroupBox18.TabIndex = 172
        Me.GetGroupBox18.TabStop = False
        Me.GetGroupBox18.Text = StringTable2.awk(858346743)
        Me.GetGroupBox18.Visible = False
        '
        'SetPictureBox19
        '
        Me.SetPictureBox19.BackColor = System.Drawing.Color.White
        Me.SetPictureBox19.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.SetPictureBox19.Image = CType(resources.GetObject(StringTable2.awk(858346710)), System.Drawing.Image)
        Me.SetPictureBox19.Location = New System.Drawing.Point(9, 21)
        Me.SetPictureBox19.Margin = New System.Windows.Forms.Padding(4)
        Me.SetPictureBox19.Name = StringTable2.awk(858346671)
        Me.SetPictureBox19.Size = New System.Drawing.Size(43, 39)
        Me.SetPictureBox19.TabIndex = 74
        Me.SetPictureBox19.TabStop = False
        Me.SetPictureBox19.UseWaitCursor = True
        '
        'InfoBoxLabel
        '
        Me.InfoBoxLabel.BackColor = System.Drawing.SystemColors.Window
        Me.InfoBoxLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.InfoBoxLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.InfoBoxLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.InfoBoxLabel.Location = New System.Drawing.Point(135, 21)
        Me.InfoBoxLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.InfoBoxLabel.Name = StringTable2.awk(858346626)
        Me.InfoBoxLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InfoBoxLabel.Size = New System.Drawing.Size(198, 19)
        Me.InfoBoxLabel.TabIndex = 71
        Me.InfoBoxLabel.Text = StringTable2.awk(858346642)
        Me.InfoBoxLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GetLabel21
        '
        Me.GetLabel21.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GetLabel21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetLabel21.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetLabel21.ForeColor = System.Drawing.Color.Yellow
        Me.GetLabel21.Location = New System.Drawing.Point(64, 41)
        Me.GetLabel21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GetLabel21.Name = StringTable2.awk(858347364)
        Me.GetLabel21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetLabel21.Size = New System.Drawing.Size(269, 19)
        Me.GetLabel21.TabIndex = 73
        Me.GetLabel21.Text = StringTable2.awk(858348321)
        Me.GetLabel21.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GetLabel22
        '
        Me.GetLabel22.BackColor = System.Drawing.SystemColors.Window
        Me.GetLabel22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetLabel22.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetLabel22.Font = New System.Drawing.Font(StringTable2.awk(858420150), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetLabel22.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetLabel22.Location = New System.Drawing.Point(64, 21)
        Me.GetLabel22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GetLabel22.Name = StringTable2.awk(858347384)
        Me.GetLabel22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetLabel22.Size = New System.Drawing.Size(71, 19)
        Me.GetLabel22.TabIndex = 72
        Me.GetLabel22.Text = StringTable2.awk(858347336)
        Me.GetLabel22.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GetLabel23
        '
        Me.GetLabel23.BackColor = System.Drawing.SystemColors.Window
        Me.GetLabel23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetLabel23.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetLabel23.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetLabel23.Location = New System.Drawing.Point(31, 92)
        Me.GetLabel23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GetLabel23.Name = StringTable2.awk(858395216)
        Me.GetLabel23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetLabel23.Size = New System.Drawing.Size(65, 16)
        Me.GetLabel23.TabIndex = 68
        Me.GetLabel23.Text = StringTable2.awk(858348523)
        Me.GetLabel23.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GetLabel24
        '
        Me.GetLabel24.BackColor = System.Drawing.SystemColors.Window
        Me.GetLabel24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetLabel24.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetLabel24.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetLabel24.Location = New System.Drawing.Point(95, 92)
        Me.GetLabel24.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GetLabel24.Name = StringTable2.awk(858398338)
        Me.GetLabel24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetLabel24.Size = New System.Drawing.Size(139, 16)
        Me.GetLabel24.TabIndex = 67
        Me.GetLabel24.Text = StringTable2.awk(858266540)
        '
        'GetLabel25
        '
        Me.GetLabel25.BackColor = System.Drawing.SystemColors.Window
        Me.GetLabel25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetLabel25.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetLabel25.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetLabel25.Location = New System.Drawing.Point(95, 107)
        Me.GetLabel25.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GetLabel25.Name = StringTable2.awk(858395581)
        Me.GetLabel25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetLabel25.Size = New System.Drawing.Size(139, 16)
        Me.GetLabel25.TabIndex = 66
        Me.GetLabel25.Text = StringTable2.awk(858266540)
        '
        'GetLabel26
        '
        Me.GetLabel26.BackColor = System.Drawing.SystemColors.Window
        Me.GetLabel26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetLabel26.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetLabel26.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetLabel26.Location = New System.Drawing.Point(31, 107)
        Me.GetLabel26.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GetLabel26.Name = StringTable2.awk(858398295)
        Me.GetLabel26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetLabel26.Size = New System.Drawing.Size(65, 16)
        Me.GetLabel26.TabIndex = 65
        Me.GetLabel26.Text = StringTable2.awk(858348498)
        Me.GetLabel26.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GetPanel27
        '
        Me.GetPanel27.Controls.Add(Me.GetPanel28)
        Me.GetPanel27.Controls.Add(Me.GetPanel31)
        Me.GetPanel27.Controls.Add(Me.GetPanel35)
        Me.GetPanel27.Controls.Add(Me.SetPanel39)
        Me.GetPanel27.Location = New System.Drawing.Point(360, 505)
        Me.GetPanel27.Margin = New System.Windows.Forms.Padding(4)
        Me.GetPanel27.Name = StringTable2.awk(858347349)
        Me.GetPanel27.Size = New System.Drawing.Size(635, 287)
        Me.GetPanel27.TabIndex = 173
        '
        'GetPanel28
        '
        Me.GetPanel28.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GetPanel28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetPanel28.Controls.Add(Me.GetInterfaceLabel)
        Me.GetPanel28.Controls.Add(Me.GetLabel43)
        Me.GetPanel28.Controls.Add(Me.GetPictureBox44)
        Me.GetPanel28.Controls.Add(Me.SetComboBox29)
        Me.GetPanel28.Controls.Add(Me.GetPictureBox30)
        Me.GetPanel28.Location = New System.Drawing.Point(53, 138)
        Me.GetPanel28.Margin = New System.Windows.Forms.Padding(4)
        Me.GetPanel28.Name = StringTable2.awk(858347307)
        Me.GetPanel28.Size = New System.Drawing.Size(577, 57)
        Me.GetPanel28.TabIndex = 5
        '
        'GetInterfaceLabel
        '
        Me.GetInterfaceLabel.BackColor = System.Drawing.Color.Transparent
        Me.GetInterfaceLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GetInterfaceLabel.Font = New System.Drawing.Font(StringTable2.awk(858420150), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetInterfaceLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GetInterfaceLabel.Location = New System.Drawing.Point(227, 18)
        Me.GetInterfaceLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GetInterfaceLabel.Name = StringTable2.awk(858347316)
        Me.GetInterfaceLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetInterfaceLabel.Size = New System.Drawing.Size(113, 25)
        Me.GetInterfaceLabel.TabIndex = 173
        Me.GetInterfaceLabel.Text = StringTable2.awk(858347272)
        '
        'GetLabel43
        '
        Me.GetLabel43.BackColor = System.Drawing.Color.Transparent
        Me.GetLabel43.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GetLabel43.Font = New System.Drawing.Font(StringTable2.awk(858395664), 10.0!, System.Drawing.FontStyle.Bold)
        Me.GetLabel43.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GetLabel43.Location = New System.Drawing.Point(285, 17)
        Me.GetLabel43.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GetLabel43.Name = StringTable2.awk(858347289)
        Me.GetLabel43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetLabel43.Size = New System.Drawing.Size(263, 17)
        Me.GetLabel43.TabIndex = 171
        Me.GetLabel43.Text = StringTable2.awk(858347499)
        Me.GetLabel43.Visible = False
        '
        'GetPictureBox44
        '
        Me.GetPictureBox44.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GetPictureBox44.Image = CType(resources.GetObject(StringTable2.awk(858347459)), System.Drawing.Image)
        Me.GetPictureBox44.Location = New System.Drawing.Point(251, 12)
        Me.GetPictureBox44.Margin = New System.Windows.Forms.Padding(4)
        Me.GetPictureBox44.Name = StringTable2.awk(858347479)
        Me.GetPictureBox44.Size = New System.Drawing.Size(32, 30)
        Me.GetPictureBox44.TabIndex = 172
        Me.GetPictureBox44.TabStop = False
        Me.GetPictureBox44.Visible = False
        '
        'SetComboBox29
        '
        Me.SetComboBox29.BackColor = System.Drawing.SystemColors.Window
        Me.SetComboBox29.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SetComboBox29.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SetComboBox29.Font = New System.Drawing.Font(StringTable2.awk(858395664), 9.0!, System.Drawing.FontStyle.Bold)
        Me.SetComboBox29.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SetComboBox29.Location = New System.Drawing.Point(61, 15)
        Me.SetComboBox29.Margin = New System.Windows.Forms.Padding(4)
        Me.SetComboBox29.Name = StringTable2.awk(858347425)
        Me.SetComboBox29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SetComboBox29.Size = New System.Drawing.Size(155, 26)
        Me.SetComboBox29.TabIndex = 78
        '
        'GetPictureBox30
        '
        Me.GetPictureBox30.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetPictureBox30.Location = New System.Drawing.Point(7, 12)
        Me.GetPictureBox30.Margin = New System.Windows.Forms.Padding(4)
        Me.GetPictureBox30.Name = StringTable2.awk(858347447)
        Me.GetPictureBox30.Size = New System.Drawing.Size(33, 31)
        Me.GetPictureBox30.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.GetPictureBox30.TabIndex = 79
        Me.GetPictureBox30.TabStop = False
        '
        'GetPanel31
        '
        Me.GetPanel31.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GetPanel31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetPanel31.Controls.Add(Me.SetPictureBox42)
        Me.GetPanel31.Controls.Add(Me.GetRadioButton32)
        Me.GetPanel31.Controls.Add(Me.GetRadioButton33)
        Me.GetPanel31.Controls.Add(Me.GetRadioButton34)
        Me.GetPanel31.Location = New System.Drawing.Point(53, 203)
        Me.GetPanel31.Margin = New System.Windows.Forms.Padding(4)
        Me.GetPanel31.Name = StringTable2.awk(858347398)
        Me.GetPanel31.Size = New System.Drawing.Size(447, 57)
        Me.GetPanel31.TabIndex = 3
        '
        'SetPictureBox42
        '
        Me.SetPictureBox42.Cursor = System.Windows.Forms.Cursors.Default
        Me.SetPictureBox42.Image = CType(resources.GetObject(StringTable2.awk(858347411)), System.Drawing.Image)
        Me.SetPictureBox42.Location = New System.Drawing.Point(7, 15)
        Me.SetPictureBox42.Margin = New System.Windows.Forms.Padding(4)
        Me.SetPictureBox42.Name = StringTable2.awk(858347109)
        Me.SetPictureBox42.Size = New System.Drawing.Size(32, 30)
        Me.SetPictureBox42.TabIndex = 79
        Me.SetPictureBox42.TabStop = False
        '
        'GetRadioButton32
        '
        Me.GetRadioButton32.AutoSize = True
        Me.GetRadioButton32.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GetRadioButton32.Font = New System.Drawing.Font(StringTable2.awk(858420150), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetRadioButton32.Location = New System.Drawing.Point(264, 17)
        Me.GetRadioButton32.Margin = New System.Windows.Forms.Padding(4)
        Me.GetRadioButton32.Name = StringTable2.awk(858347125)
        Me.GetRadioButton32.Size = New System.Drawing.Size(70, 24)
        Me.GetRadioButton32.TabIndex = 8
        Me.GetRadioButton32.Text = StringTable2.awk(858347125)
        Me.GetRadioButton32.UseVisualStyleBackColor = True
        '
        'GetRadioButton33
        '
        Me.GetRadioButton33.AutoSize = True
        Me.GetRadioButton33.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GetRadioButton33.Font = New System.Drawing.Font(StringTable2.awk(858420150), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetRadioButton33.Location = New System.Drawing.Point(165, 17)
        Me.GetRadioButton33.Margin = New System.Windows.Forms.Padding(4)
        Me.GetRadioButton33.Name = StringTable2.awk(858347072)
        Me.GetRadioButton33.Size = New System.Drawing.Size(68, 24)
        Me.GetRadioButton33.TabIndex = 7
        Me.GetRadioButton33.Text = StringTable2.awk(858347072)
        Me.GetRadioButton33.UseVisualStyleBackColor = True
        '
        'GetRadioButton34
        '
        Me.GetRadioButton34.AutoSize = True
        Me.GetRadioButton34.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GetRadioButton34.Font = New System.Drawing.Font(StringTable2.awk(858420150), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetRadioButton34.Location = New System.Drawing.Point(61, 17)
        Me.GetRadioButton34.Margin = New System.Windows.Forms.Padding(4)
        Me.GetRadioButton34.Name = StringTable2.awk(858347087)
        Me.GetRadioButton34.Size = New System.Drawing.Size(78, 24)
        Me.GetRadioButton34.TabIndex = 6
        Me.GetRadioButton34.Text = StringTable2.awk(858347087)
        Me.GetRadioButton34.UseVisualStyleBackColor = True
        '
        'GetPanel35
        '
        Me.GetPanel35.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GetPanel35.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GetPanel35.Controls.Add(Me.GetPictureBox36)
        Me.GetPanel35.Controls.Add(Me.GetRadioButton37)
        Me.GetPanel35.Controls.Add(Me.GetRadioButton38)
        Me.GetPanel35.Location = New System.Drawing.Point(53, 73)
        Me.GetPanel35.Margin = New System.Windows.Forms.Padding(4)
        Me.GetPanel35.Name = StringTable2.awk(858347096)
        Me.GetPanel35.Size = New System.Drawing.Size(447, 57)
        Me.GetPanel35.TabIndex = 1
        '
        'GetPictureBox36
        '
        Me.GetPictureBox36.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetPictureBox36.Image = CType(resources.GetObject(StringTable2.awk(858421187)), System.Drawing.Image)
        Me.GetPictureBox36.Location = New System.Drawing.Point(7, 14)
        Me.GetPictureBox36.Margin = New System.Windows.Forms.Padding(4)
        Me.GetPictureBox36.Name = StringTable2.awk(858421211)
        Me.GetPictureBox36.Size = New System.Drawing.Size(32, 30)
        Me.GetPictureBox36.TabIndex = 165
        Me.GetPictureBox36.TabStop = False
        '
        'GetRadioButton37
        '
        Me.GetRadioButton37.AutoSize = True
        Me.GetRadioButton37.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GetRadioButton37.Font = New System.Drawing.Font(StringTable2.awk(858420150), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetRadioButton37.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GetRadioButton37.Location = New System.Drawing.Point(227, 16)
        Me.GetRadioButton37.Margin = New System.Windows.Forms.Padding(4)
        Me.GetRadioButton37.Name = StringTable2.awk(858347045)
        Me.GetRadioButton37.Size = New System.Drawing.Size(84, 24)
        Me.GetRadioButton37.TabIndex = 164
        Me.GetRadioButton37.TabStop = True
        Me.GetRadioButton37.Text = StringTable2.awk(858347063)
        Me.GetRadioButton37.UseVisualStyleBackColor = True
        '
        'GetRadioButton38
        '
        Me.GetRadioButton38.AutoSize = True
        Me.GetRadioButton38.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GetRadioButton38.Font = New System.Drawing.Font(StringTable2.awk(858420150), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetRadioButton38.Location = New System.Drawing.Point(61, 15)
        Me.GetRadioButton38.Margin = New System.Windows.Forms.Padding(4)
        Me.GetRadioButton38.Name = StringTable2.awk(858347008)
        Me.GetRadioButton38.Size = New System.Drawing.Size(105, 24)
        Me.GetRadioButton38.TabIndex = 163
        Me.GetRadioButton38.TabStop = True
        Me.GetRadioButton38.Text = StringTable2.awk(858347025)
        Me.GetRadioButton38.UseVisualStyleBackColor = True
        '
        'SetPanel39
        '
        Me.SetPanel39.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SetPanel39.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SetPanel39.Controls.Add(Me.GetPictureBox40)
        Me.SetPanel39.Controls.Add(Me.GetLabel41)
        Me.SetPanel39.Location = New System.Drawing.Point(53, 6)
        Me.SetPanel39.Margin = New System.Windows.Forms.Padding(4)
        Me.SetPanel39.Name = StringTable2.awk(858347232)
        Me.SetPanel39.Size = New System.Drawing.Size(447, 57)
        Me.SetPanel39.TabIndex = 0
        '
        'GetPictureBox40
        '
        Me.GetPictureBox40.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GetPictureBox40.Image = CType(resources.GetObject(StringTable2.awk(858347245)), System.Drawing.Image)
        Me.GetPictureBox40.Location = New System.Drawing.Point(7, 14)
        Me.GetPictureBox40.Margin = New System.Windows.Forms.Padding(4)
        Me.GetPictureBox40.Name = StringTable2.awk(858347206)
        Me.GetPictureBox40.Size = New System.Drawing.Size(32, 30)
        Me.GetPictureBox40.TabIndex = 78
        Me.GetPictureBox40.TabStop = False
        '
        'GetLabel41
        '
        Me.GetLabel41.AutoSize = True
        Me.GetLabel41.BackColor = System.Drawing.Color.Transparent
        Me.GetLabel41.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GetLabel41.Enabled = False
        Me.GetLabel41.Font = New System.Drawing.Font(StringTable2.awk(858420150), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetLabel41.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GetLabel41.Location = New System.Drawing.Point(57, 18)
        Me.GetLabel41.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GetLabel41.Name = StringTable2.awk(858347217)
        Me.GetLabel41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetLabel41.Size = New System.Drawing.Size(282, 20)
        Me.GetLabel41.TabIndex = 77
        Me.GetLabel41.Text = StringTable2.awk(858347175)
        '
        'GetPictureBox45
        '
        Me.GetPictureBox45.BackColor = System.Drawing.Color.Transparent
        Me.GetPictureBox45.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GetPictureBox45.Image = CType(resources.GetObject(StringTable2.awk(858347149)), System.Drawing.Image)
        Me.GetPictureBox45.Location = New System.Drawing.Point(476, 15)
        Me.GetPictureBox45.Margin = New System.Windows.Forms.Padding(4)
        Me.GetPictureBox45.Name = StringTable2.awk(858351975)
        Me.GetPictureBox45.Size = New System.Drawing.Size(32, 30)
        Me.GetPictureBox45.TabIndex = 174
        Me.GetPictureBox45.TabStop = False
        Me.GetPictureBox45.Visible = False
        '
        'GetProvvCorpusLabel
        '
        Me.GetProvvCorpusLabel.BackColor = System.Drawing.Color.Transparent
        Me.GetProvvCorpusLabel.Font = New System.Drawing.Font(StringTable2.awk(858395664), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetProvvCorpusLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetProvvCorpusLabel.Location = New System.Drawing.Point(245, 689)
        Me.GetProvvCorpusLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GetProvvCorpusLabel.Name = StringTable2.awk(858351991)
        Me.GetProvvCorpusLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetProvvCorpusLabel.Size = New System.Drawing.Size(1261, 25)
        Me.GetProvvCorpusLabel.TabIndex = 175
        Me.GetProvvCorpusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MainForm8
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1604, 881)
        Me.Controls.Add(Me.GetPictureBox45)
        Me.Controls.Add(Me.GetPanel27)
        Me.Controls.Add(Me.GetGroupBox18)
        Me.Controls.Add(Me.SetPanel11)
        Me.Controls.Add(Me.FramePanel)
        Me.Controls.Add(Me.MainMenu)
        Me.Controls.Add(Me.GridPanel)
        Me.Controls.Add(Me.ToolbarPanel)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.SubtitleLabel)
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.NextButton)
        Me.Controls.Add(Me.BackButton)
        Me.Controls.Add(Me.PrimaryButton)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.PreviewPictureBox)
        Me.Controls.Add(Me.GetProvvCorpusLabel)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject(StringTable2.awk(858396091)), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MainMenu
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = StringTable2.awk(858351941)
        Me.Text = StringTable2.awk(858497594)
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        CType(Me.MarkerPictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MarkerPictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MarkerPictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MarkerPictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MarkerPictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ItemContextMenu.ResumeLayout(False)
        Me.ToolbarPanel.ResumeLayout(False)
        Me.ToolbarPanel.PerformLayout()
        CType(Me.ThumbnailPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StepPictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StepPictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StepPictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StepPictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StepPictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FramePanel.ResumeLayout(False)
        Me.RunInfoGroupBox.ResumeLayout(False)
        CType(Me.RunInfoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ToolPictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ToolPictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FramePictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContentPanel.ResumeLayout(False)
        Me.ContentPanel.PerformLayout()
        CType(Me.ContentPictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContentPictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BannerPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PreviewPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GridPanel.ResumeLayout(False)
        Me.GridTabControl.ResumeLayout(False)
        Me.GridTabPage.ResumeLayout(False)
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainMenu.ResumeLayout(False)
        Me.MainMenu.PerformLayout()
        Me.SetPanel11.ResumeLayout(False)
        Me.SideGroupBox.ResumeLayout(False)
        Me.GetPanel16.ResumeLayout(False)
        Me.GetGroupBox18.ResumeLayout(False)
        CType(Me.SetPictureBox19, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GetPanel27.ResumeLayout(False)
        Me.GetPanel28.ResumeLayout(False)
        CType(Me.GetPictureBox44, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GetPictureBox30, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GetPanel31.ResumeLayout(False)
        Me.GetPanel31.PerformLayout()
        CType(Me.SetPictureBox42, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GetPanel35.ResumeLayout(False)
        Me.GetPanel35.PerformLayout()
        CType(Me.GetPictureBox36, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SetPanel39.ResumeLayout(False)
        Me.SetPanel39.PerformLayout()
        CType(Me.GetPictureBox40, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GetPictureBox45, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents SubtitleLabel As System.Windows.Forms.Label
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents MarkerPictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents MarkerPictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents MarkerPictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents MarkerPictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents MarkerPictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents HoverLabel As System.Windows.Forms.Label
    Friend WithEvents SelectLabel As System.Windows.Forms.Label
    Friend WithEvents ToggleLabel As System.Windows.Forms.Label
    Friend WithEvents ResetLabel As System.Windows.Forms.Label
    Friend WithEvents LegendLabel As System.Windows.Forms.Label
    Friend WithEvents ItemContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SaveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtraMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolbarPanel As System.Windows.Forms.Panel
    Friend WithEvents WaitProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents SearchTextBox As System.Windows.Forms.TextBox
    Friend WithEvents InputTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FilterTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PathTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CommentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ThumbnailPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents TimeLabel As System.Windows.Forms.Label
    Friend WithEvents DateLabel As System.Windows.Forms.Label
    Friend WithEvents SizeLabel As System.Windows.Forms.Label
    Friend WithEvents PathLabel As System.Windows.Forms.Label
    Friend WithEvents TotalLabel As System.Windows.Forms.Label
    Friend WithEvents ProgressLabel As System.Windows.Forms.Label
    Friend WithEvents RateLabel As System.Windows.Forms.Label
    Friend WithEvents UserLabel As System.Windows.Forms.Label
    Friend WithEvents GroupLabel As System.Windows.Forms.Label
    Friend WithEvents StepLabel As System.Windows.Forms.Label
    Friend WithEvents OwnerLabel As System.Windows.Forms.Label
    Friend WithEvents LimitLabel As System.Windows.Forms.Label
    Friend WithEvents StepPictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents StepPictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents StepPictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents StepPictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents StepPictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents ClockTimer As System.Windows.Forms.Timer
    Friend WithEvents FolderDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents IconImageList As System.Windows.Forms.ImageList
    Friend WithEvents FramePanel As System.Windows.Forms.Panel
    Friend WithEvents GetLabel17 As System.Windows.Forms.Label
    Friend WithEvents RunInfoGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents RunInfoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents RunInfoLabel1 As System.Windows.Forms.Label
    Friend WithEvents RunInfoLabel2 As System.Windows.Forms.Label
    Friend WithEvents RunInfoLabel3 As System.Windows.Forms.Label
    Friend WithEvents RunInfoLabel4 As System.Windows.Forms.Label
    Friend WithEvents RunInfoLabel5 As System.Windows.Forms.Label
    Friend WithEvents RunInfoLabel6 As System.Windows.Forms.Label
    Friend WithEvents RunInfoLabel7 As System.Windows.Forms.Label
    Friend WithEvents RunInfoLabel8 As System.Windows.Forms.Label
    Friend WithEvents RunInfoLabel9 As System.Windows.Forms.Label
    Friend WithEvents ToolPictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolPictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents FrameTitleLabel As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents FrameLabel As System.Windows.Forms.Label
    Friend WithEvents FramePictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents LegendPanel As System.Windows.Forms.Panel
    Friend WithEvents ContentLabel1 As System.Windows.Forms.Label
    Friend WithEvents ContentPictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ContentLabel2 As System.Windows.Forms.Label
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents DetailLabel As System.Windows.Forms.Label
    Friend WithEvents FooterLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryLabel As System.Windows.Forms.Label
    Friend WithEvents ActionLabel As System.Windows.Forms.Label
    Friend WithEvents HelpLabel As System.Windows.Forms.Label
    Friend WithEvents ContentPictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend WithEvents BannerPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents NextButton As System.Windows.Forms.Button
    Friend WithEvents BackButton As System.Windows.Forms.Button
    Friend WithEvents PrimaryButton As System.Windows.Forms.Button
    Friend WithEvents PreviewPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents MainToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents GridPanel As System.Windows.Forms.Panel
    Friend WithEvents GridTabControl As System.Windows.Forms.TabControl
    Friend WithEvents GridTabPage As System.Windows.Forms.TabPage
    Friend WithEvents ResultsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents MainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents TopMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TopMenu1Item1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TopMenu1Item2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TopMenu1Item3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TopMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TopMenu2Item2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TopMenu2Item3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TopMenu2Item4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TopMenu2Item5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TopMenu2Item6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetMenuItem01 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetMenuItem02 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetMenuItem03 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetWizardSupervisedMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetKeyContextsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetMenuItem04 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetMenuItem05 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetMenuItem46 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetWordEmbeddingsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetMenuItem47 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetMenuItem48 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TopMenu4Item2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetRenewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetMenuItem06 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetMenuItem07 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetMenuItem08 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetMenuItem09 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetPanel11 As System.Windows.Forms.Panel
    Friend WithEvents SideGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents GetButton13 As System.Windows.Forms.Button
    Friend WithEvents GetButton14 As System.Windows.Forms.Button
    Friend WithEvents GetButton15 As System.Windows.Forms.Button
    Friend WithEvents GetPanel16 As System.Windows.Forms.Panel
    Friend WithEvents GetLabMenu4Button As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents GetLabMenu2Button As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents GetLabMenu1Button As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents GetGroupBox18 As System.Windows.Forms.GroupBox
    Friend WithEvents SetPictureBox19 As System.Windows.Forms.PictureBox
    Friend WithEvents InfoBoxLabel As System.Windows.Forms.Label
    Friend WithEvents GetLabel21 As System.Windows.Forms.Label
    Friend WithEvents GetLabel22 As System.Windows.Forms.Label
    Friend WithEvents GetLabel23 As System.Windows.Forms.Label
    Friend WithEvents GetLabel24 As System.Windows.Forms.Label
    Friend WithEvents GetLabel25 As System.Windows.Forms.Label
    Friend WithEvents GetLabel26 As System.Windows.Forms.Label
    Friend WithEvents GetPanel27 As System.Windows.Forms.Panel
    Friend WithEvents GetPanel28 As System.Windows.Forms.Panel
    Friend WithEvents GetInterfaceLabel As System.Windows.Forms.Label
    Friend WithEvents GetLabel43 As System.Windows.Forms.Label
    Friend WithEvents GetPictureBox44 As System.Windows.Forms.PictureBox
    Friend WithEvents SetComboBox29 As System.Windows.Forms.ComboBox
    Friend WithEvents GetPictureBox30 As System.Windows.Forms.PictureBox
    Friend WithEvents GetPanel31 As System.Windows.Forms.Panel
    Friend WithEvents SetPictureBox42 As System.Windows.Forms.PictureBox
    Friend WithEvents GetRadioButton32 As System.Windows.Forms.RadioButton
    Friend WithEvents GetRadioButton33 As System.Windows.Forms.RadioButton
    Friend WithEvents GetRadioButton34 As System.Windows.Forms.RadioButton
    Friend WithEvents GetPanel35 As System.Windows.Forms.Panel
    Friend WithEvents GetPictureBox36 As System.Windows.Forms.PictureBox
    Friend WithEvents GetRadioButton37 As System.Windows.Forms.RadioButton
    Friend WithEvents GetRadioButton38 As System.Windows.Forms.RadioButton
    Friend WithEvents SetPanel39 As System.Windows.Forms.Panel
    Friend WithEvents GetPictureBox40 As System.Windows.Forms.PictureBox
    Friend WithEvents GetLabel41 As System.Windows.Forms.Label
    Friend WithEvents GetPictureBox45 As System.Windows.Forms.PictureBox
    Friend WithEvents GetProvvCorpusLabel As System.Windows.Forms.Label
    Friend WithEvents LanguageLabel As System.Windows.Forms.Label
    Friend WithEvents CategoryCaption As System.Windows.Forms.Label
    Friend WithEvents NoticeLabel As System.Windows.Forms.Label
    Friend WithEvents LicenseInfoLabel As System.Windows.Forms.Label
    Friend WithEvents KeyButton As System.Windows.Forms.Button
    Friend WithEvents ContinueButton As System.Windows.Forms.Button
    Friend WithEvents Export_i As System.Windows.Forms.Label
    Friend WithEvents New_dim As System.Windows.Forms.Label
    Friend WithEvents Descriptor_check As System.Windows.Forms.Label
    Friend WithEvents coding As System.Windows.Forms.Label
    Friend WithEvents CTM_label1 As System.Windows.Forms.Label
    Friend WithEvents TextBuilderTitle As System.Windows.Forms.Label
    Friend WithEvents MENU_easyAccess_details As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PopTable As System.Windows.Forms.Panel
    Friend WithEvents RIGHE_Cont As System.Windows.Forms.Label
    Friend WithEvents B_Rows As System.Windows.Forms.Button
    Friend WithEvents cbox_left As System.Windows.Forms.ComboBox
    Friend WithEvents lbox_left As System.Windows.Forms.ListBox
    Friend WithEvents cbox_right As System.Windows.Forms.ComboBox

End Class
