Partial Class MainForm3
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Windows Form Designer
    'Può essere modificata in Windows Form Designer.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(MainForm3))
        Me.SettingsGroup = New System.Windows.Forms.GroupBox
        Me.GetLanguage1Label = New System.Windows.Forms.Label
        Me.GetLanguage1ValueLabel = New System.Windows.Forms.Label
        Me.PathTextBox = New System.Windows.Forms.TextBox
        Me.PathLabel = New System.Windows.Forms.Label
        Me.CountLabel = New System.Windows.Forms.Label
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.HintLabel = New System.Windows.Forms.Label
        Me.DetailLabel = New System.Windows.Forms.Label
        Me.NoteLabel = New System.Windows.Forms.Label
        Me.SourceValueLabel = New System.Windows.Forms.Label
        Me.LimitLabel = New System.Windows.Forms.Label
        Me.UnitLabel = New System.Windows.Forms.Label
        Me.RangeLabel = New System.Windows.Forms.Label
        Me.ScaleLabel = New System.Windows.Forms.Label
        Me.FirstOptionRadio = New System.Windows.Forms.RadioButton
        Me.SecondOptionRadio = New System.Windows.Forms.RadioButton
        Me.HeadingLabel = New System.Windows.Forms.Label
        Me.SubtextLabel = New System.Windows.Forms.Label
        Me.LogoPicture = New System.Windows.Forms.PictureBox
        Me.ApplyButton = New System.Windows.Forms.Button
        Me.CancelButton = New System.Windows.Forms.Button
        Me.ResetButton = New System.Windows.Forms.Button
        Me.ModeGroup = New System.Windows.Forms.GroupBox
        Me.ThirdOptionRadio = New System.Windows.Forms.RadioButton
        Me.FourthOptionRadio = New System.Windows.Forms.RadioButton
        Me.FifthOptionRadio = New System.Windows.Forms.RadioButton
        Me.HelpLabel = New System.Windows.Forms.Label
        Me.WarningLabel = New System.Windows.Forms.Label
        Me.ErrorLabel = New System.Windows.Forms.Label
        Me.InfoLabel = New System.Windows.Forms.Label
        Me.DetailsGroup = New System.Windows.Forms.GroupBox
        Me.SixthOptionRadio = New System.Windows.Forms.RadioButton
        Me.SeventhOptionRadio = New System.Windows.Forms.RadioButton
        Me.EighthOptionRadio = New System.Windows.Forms.RadioButton
        Me.PreviewLabel = New System.Windows.Forms.Label
        Me.DetailsCaptionLabel = New System.Windows.Forms.Label
        Me.DetailsInfoLabel = New System.Windows.Forms.Label
        Me.BadgeLabel = New System.Windows.Forms.Label
        Me.OptionsGroup = New System.Windows.Forms.GroupBox
        Me.NinthOptionRadio = New System.Windows.Forms.RadioButton
        Me.TenthOptionRadio = New System.Windows.Forms.RadioButton
        Me.EleventhOptionRadio = New System.Windows.Forms.RadioButton
        Me.NoticeLabel = New System.Windows.Forms.Label
        Me.TimeLabel = New System.Windows.Forms.Label
        Me.DateLabel = New System.Windows.Forms.Label
        Me.RowLabel = New System.Windows.Forms.Label
        Me.FilterGroup = New System.Windows.Forms.GroupBox
        Me.TwelfthOptionRadio = New System.Windows.Forms.RadioButton
        Me.ThirteenthOptionRadio = New System.Windows.Forms.RadioButton
        Me.ItemLabel = New System.Windows.Forms.Label
        Me.SummaryLabel = New System.Windows.Forms.Label
        Me.TotalLabel = New System.Windows.Forms.Label
        Me.SubtotalLabel = New System.Windows.Forms.Label
        Me.GrandTotalLabel = New System.Windows.Forms.Label
        Me.HintToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.ExtraGroup = New System.Windows.Forms.GroupBox
        Me.ExtraCaptionLabel = New System.Windows.Forms.Label
        Me.GetShowMoreButton = New System.Windows.Forms.Button
        Me.GetKeywordsGroup = New System.Windows.Forms.GroupBox
        Me.GetLowerThresholdLabel = New System.Windows.Forms.Label
        Me.GetMaxItemsUpDown = New System.Windows.Forms.NumericUpDown
        Me.GetMaxItemsLabel = New System.Windows.Forms.Label
        Me.GetOccurrenceLabel = New System.Windows.Forms.Label
        Me.GetOptionKey2 = New System.Windows.Forms.RadioButton
        Me.GetOptionKey1 = New System.Windows.Forms.RadioButton
        Me.GetTfLabel = New System.Windows.Forms.Label
        Me.GetOptionKey0 = New System.Windows.Forms.RadioButton
        Me.GetCriterionLabel = New System.Windows.Forms.Label
        Me.GetChiLabel = New System.Windows.Forms.Label
        Me.GetTwitterGroup = New System.Windows.Forms.GroupBox
        Me.GetOneTextButton = New System.Windows.Forms.Button
        Me.GetHyperlinkButton = New System.Windows.Forms.Button
        Me.GetTwitterOption1 = New System.Windows.Forms.RadioButton
        Me.GetTwitterOption2 = New System.Windows.Forms.RadioButton
        Me.GetTwitterLabel1 = New System.Windows.Forms.Label
        Me.GetTwitterLabel2 = New System.Windows.Forms.Label
        Me.SettingsGroup.SuspendLayout()
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ModeGroup.SuspendLayout()
        Me.DetailsGroup.SuspendLayout()
        Me.OptionsGroup.SuspendLayout()
        Me.FilterGroup.SuspendLayout()
        Me.ExtraGroup.SuspendLayout()
        Me.GetKeywordsGroup.SuspendLayout()
        CType(Me.GetMaxItemsUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GetTwitterGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'SettingsGroup
        '
        Me.SettingsGroup.Controls.Add(Me.GetLanguage1Label)
        Me.SettingsGroup.Controls.Add(Me.GetLanguage1ValueLabel)
        Me.SettingsGroup.Controls.Add(Me.PathTextBox)
        Me.SettingsGroup.Controls.Add(Me.PathLabel)
        Me.SettingsGroup.Controls.Add(Me.CountLabel)
        Me.SettingsGroup.Controls.Add(Me.StatusLabel)
        Me.SettingsGroup.Controls.Add(Me.TitleLabel)
        Me.SettingsGroup.Controls.Add(Me.HintLabel)
        Me.SettingsGroup.Controls.Add(Me.DetailLabel)
        Me.SettingsGroup.Controls.Add(Me.NoteLabel)
        Me.SettingsGroup.Controls.Add(Me.SourceValueLabel)
        Me.SettingsGroup.Controls.Add(Me.LimitLabel)
        Me.SettingsGroup.Controls.Add(Me.UnitLabel)
        Me.SettingsGroup.Controls.Add(Me.RangeLabel)
        Me.SettingsGroup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SettingsGroup.Location = New System.Drawing.Point(19, 10)
        Me.SettingsGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.SettingsGroup.Name = "SettingsGroup"
        Me.SettingsGroup.Padding = New System.Windows.Forms.Padding(4)
        Me.SettingsGroup.Size = New System.Drawing.Size(551, 191)
        Me.SettingsGroup.TabIndex = 0
        Me.SettingsGroup.TabStop = False
        Me.SettingsGroup.Text = "Thesaurus"
        '
        'GetLanguage1Label
        '
        Me.GetLanguage1Label.BackColor = System.Drawing.Color.Transparent
        Me.GetLanguage1Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetLanguage1Label.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetLanguage1Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetLanguage1Label.Location = New System.Drawing.Point(10, 164)
        Me.GetLanguage1Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GetLanguage1Label.Name = "GetLanguage1Label"
        Me.GetLanguage1Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetLanguage1Label.Size = New System.Drawing.Size(148, 16)
        Me.GetLanguage1Label.TabIndex = 50
        Me.GetLanguage1Label.Text = "Label File Associato"
        Me.GetLanguage1Label.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GetLanguage1ValueLabel
        '
        Me.GetLanguage1ValueLabel.BackColor = System.Drawing.Color.Transparent
        Me.GetLanguage1ValueLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetLanguage1ValueLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetLanguage1ValueLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GetLanguage1ValueLabel.Location = New System.Drawing.Point(166, 164)
        Me.GetLanguage1ValueLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GetLanguage1ValueLabel.Name = "GetLanguage1ValueLabel"
        Me.GetLanguage1ValueLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetLanguage1ValueLabel.Size = New System.Drawing.Size(188, 16)
        Me.GetLanguage1ValueLabel.TabIndex = 49
        Me.GetLanguage1ValueLabel.Text = "Nome del Thesaurus "
        '
        'PathTextBox
        '
        Me.PathTextBox.AcceptsReturn = True
        Me.PathTextBox.BackColor = System.Drawing.Color.LightSteelBlue
        Me.PathTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.PathTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.PathTextBox.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PathTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PathTextBox.Location = New System.Drawing.Point(169, 69)
        Me.PathTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.PathTextBox.MaxLength = 0
        Me.PathTextBox.Multiline = True
        Me.PathTextBox.Name = "PathTextBox"
        Me.PathTextBox.ReadOnly = True
        Me.PathTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PathTextBox.Size = New System.Drawing.Size(378, 16)
        Me.PathTextBox.TabIndex = 43
        Me.PathTextBox.Text = "( //iw/Collocazione/NomeCartella_Database/NomeFile.thw )"
        '
        'PathLabel
        '
        Me.PathLabel.BackColor = System.Drawing.Color.Transparent
        Me.PathLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.PathLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PathLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PathLabel.Location = New System.Drawing.Point(11, 140)
        Me.PathLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PathLabel.Name = "PathLabel"
        Me.PathLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PathLabel.Size = New System.Drawing.Size(148, 16)
        Me.PathLabel.TabIndex = 48
        Me.PathLabel.Text = "File Context Associato"
        Me.PathLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CountLabel
        '
        Me.CountLabel.BackColor = System.Drawing.Color.Transparent
        Me.CountLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CountLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CountLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CountLabel.Location = New System.Drawing.Point(166, 140)
        Me.CountLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.CountLabel.Name = "CountLabel"
        Me.CountLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CountLabel.Size = New System.Drawing.Size(141, 16)
        Me.CountLabel.TabIndex = 47
        Me.CountLabel.Text = "(nome con estensione)"
        '
        'StatusLabel
        '
        Me.StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.StatusLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.StatusLabel.Location = New System.Drawing.Point(166, 116)
        Me.StatusLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StatusLabel.Size = New System.Drawing.Size(191, 16)
        Me.StatusLabel.TabIndex = 46
        Me.StatusLabel.Text = "(nome senza estensione)"
        '
        'TitleLabel
        '
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TitleLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TitleLabel.Location = New System.Drawing.Point(11, 116)
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TitleLabel.Size = New System.Drawing.Size(148, 16)
        Me.TitleLabel.TabIndex = 45
        Me.TitleLabel.Text = "Nome associato al file"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'HintLabel
        '
        Me.HintLabel.BackColor = System.Drawing.Color.Transparent
        Me.HintLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.HintLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HintLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HintLabel.Location = New System.Drawing.Point(11, 69)
        Me.HintLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.HintLabel.Name = "HintLabel"
        Me.HintLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HintLabel.Size = New System.Drawing.Size(146, 16)
        Me.HintLabel.TabIndex = 44
        Me.HintLabel.Text = "Percorso Dati originali"
        Me.HintLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DetailLabel
        '
        Me.DetailLabel.BackColor = System.Drawing.Color.Transparent
        Me.DetailLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.DetailLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DetailLabel.Location = New System.Drawing.Point(166, 92)
        Me.DetailLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.DetailLabel.Name = "DetailLabel"
        Me.DetailLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DetailLabel.Size = New System.Drawing.Size(361, 16)
        Me.DetailLabel.TabIndex = 42
        Me.DetailLabel.Text = "(nome con estensione)"
        '
        'NoteLabel
        '
        Me.NoteLabel.BackColor = System.Drawing.Color.Transparent
        Me.NoteLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.NoteLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NoteLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NoteLabel.Location = New System.Drawing.Point(166, 45)
        Me.NoteLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.NoteLabel.Name = "NoteLabel"
        Me.NoteLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NoteLabel.Size = New System.Drawing.Size(351, 16)
        Me.NoteLabel.TabIndex = 41
        Me.NoteLabel.Text = "Colloc.: //iw/Data/NomeCartellaDatabase/NomeFile.csv"
        '
        'SourceValueLabel
        '
        Me.SourceValueLabel.BackColor = System.Drawing.Color.Transparent
        Me.SourceValueLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.SourceValueLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SourceValueLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SourceValueLabel.Location = New System.Drawing.Point(166, 21)
        Me.SourceValueLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.SourceValueLabel.Name = "SourceValueLabel"
        Me.SourceValueLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SourceValueLabel.Size = New System.Drawing.Size(351, 16)
        Me.SourceValueLabel.TabIndex = 40
        Me.SourceValueLabel.Text = "(nome senza estensione)"
        '
        'LimitLabel
        '
        Me.LimitLabel.BackColor = System.Drawing.Color.Transparent
        Me.LimitLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.LimitLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LimitLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LimitLabel.Location = New System.Drawing.Point(11, 92)
        Me.LimitLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LimitLabel.Name = "LimitLabel"
        Me.LimitLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LimitLabel.Size = New System.Drawing.Size(148, 16)
        Me.LimitLabel.TabIndex = 39
        Me.LimitLabel.Text = "Nome associato al file"
        Me.LimitLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'UnitLabel
        '
        Me.UnitLabel.BackColor = System.Drawing.Color.Transparent
        Me.UnitLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.UnitLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UnitLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UnitLabel.Location = New System.Drawing.Point(8, 45)
        Me.UnitLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.UnitLabel.Name = "UnitLabel"
        Me.UnitLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UnitLabel.Size = New System.Drawing.Size(151, 16)
        Me.UnitLabel.TabIndex = 38
        Me.UnitLabel.Text = "Collocazione originale"
        Me.UnitLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RangeLabel
        '
        Me.RangeLabel.BackColor = System.Drawing.Color.Transparent
        Me.RangeLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.RangeLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RangeLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RangeLabel.Location = New System.Drawing.Point(11, 21)
        Me.RangeLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RangeLabel.Name = "RangeLabel"
        Me.RangeLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RangeLabel.Size = New System.Drawing.Size(149, 16)
        Me.RangeLabel.TabIndex = 37
        Me.RangeLabel.Text = "File Thesaurus associato"
        Me.RangeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ScaleLabel
        '
        Me.ScaleLabel.BackColor = System.Drawing.Color.Transparent
        Me.ScaleLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ScaleLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ScaleLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ScaleLabel.Location = New System.Drawing.Point(178, 211)
        Me.ScaleLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ScaleLabel.Name = "ScaleLabel"
        Me.ScaleLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ScaleLabel.Size = New System.Drawing.Size(234, 21)
        Me.ScaleLabel.TabIndex = 42
        Me.ScaleLabel.Text = "Dimensione massima"
        Me.ScaleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FirstOptionRadio
        '
        Me.FirstOptionRadio.BackColor = System.Drawing.Color.LightSteelBlue
        Me.FirstOptionRadio.Cursor = System.Windows.Forms.Cursors.Default
        Me.FirstOptionRadio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FirstOptionRadio.Location = New System.Drawing.Point(541, 205)
        Me.FirstOptionRadio.Margin = New System.Windows.Forms.Padding(4)
        Me.FirstOptionRadio.Name = "FirstOptionRadio"
        Me.FirstOptionRadio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FirstOptionRadio.Size = New System.Drawing.Size(21, 31)
        Me.FirstOptionRadio.TabIndex = 68
        Me.FirstOptionRadio.TabStop = True
        Me.FirstOptionRadio.UseVisualStyleBackColor = False
        '
        'SecondOptionRadio
        '
        Me.SecondOptionRadio.BackColor = System.Drawing.Color.LightSteelBlue
        Me.SecondOptionRadio.Checked = True
        Me.SecondOptionRadio.Cursor = System.Windows.Forms.Cursors.Default
        Me.SecondOptionRadio.ForeColor = System.Drawing.Color.Red
        Me.SecondOptionRadio.Location = New System.Drawing.Point(486, 205)
        Me.SecondOptionRadio.Margin = New System.Windows.Forms.Padding(4)
        Me.SecondOptionRadio.Name = "SecondOptionRadio"
        Me.SecondOptionRadio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SecondOptionRadio.Size = New System.Drawing.Size(21, 31)
        Me.SecondOptionRadio.TabIndex = 67
        Me.SecondOptionRadio.TabStop = True
        Me.SecondOptionRadio.UseVisualStyleBackColor = False
        '
        'HeadingLabel
        '
        Me.HeadingLabel.BackColor = System.Drawing.Color.Transparent
        Me.HeadingLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.HeadingLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeadingLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.HeadingLabel.Location = New System.Drawing.Point(502, 211)
        Me.HeadingLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.HeadingLabel.Name = "HeadingLabel"
        Me.HeadingLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HeadingLabel.Size = New System.Drawing.Size(35, 19)
        Me.HeadingLabel.TabIndex = 70
        Me.HeadingLabel.Text = "byte"
        Me.HeadingLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SubtextLabel
        '
        Me.SubtextLabel.BackColor = System.Drawing.Color.Transparent
        Me.SubtextLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.SubtextLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SubtextLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.SubtextLabel.Location = New System.Drawing.Point(446, 211)
        Me.SubtextLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.SubtextLabel.Name = "SubtextLabel"
        Me.SubtextLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SubtextLabel.Size = New System.Drawing.Size(36, 19)
        Me.SubtextLabel.TabIndex = 69
        Me.SubtextLabel.Text = "Kbyte"
        Me.SubtextLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LogoPicture
        '
        Me.LogoPicture.Cursor = System.Windows.Forms.Cursors.Default
        Me.LogoPicture.Image = CType(resources.GetObject("bqr.Image"), System.Drawing.Image)
        Me.LogoPicture.Location = New System.Drawing.Point(419, 206)
        Me.LogoPicture.Margin = New System.Windows.Forms.Padding(4)
        Me.LogoPicture.Name = "LogoPicture"
        Me.LogoPicture.Size = New System.Drawing.Size(30, 30)
        Me.LogoPicture.TabIndex = 75
        Me.LogoPicture.TabStop = False
        '
        'ApplyButton
        '
        Me.ApplyButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.ApplyButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ApplyButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplyButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ApplyButton.Image = CType(resources.GetObject("bdm.Image"), System.Drawing.Image)
        Me.ApplyButton.Location = New System.Drawing.Point(459, 251)
        Me.ApplyButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ApplyButton.Name = "ApplyButton"
        Me.ApplyButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ApplyButton.Size = New System.Drawing.Size(46, 46)
        Me.ApplyButton.TabIndex = 78
        Me.ApplyButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ApplyButton.UseVisualStyleBackColor = False
        '
        'CancelButton
        '
        Me.CancelButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.CancelButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelButton.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelButton.Image = CType(resources.GetObject("btm.Image"), System.Drawing.Image)
        Me.CancelButton.Location = New System.Drawing.Point(510, 251)
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(4)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelButton.Size = New System.Drawing.Size(48, 46)
        Me.CancelButton.TabIndex = 77
        Me.CancelButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'ResetButton
        '
        Me.ResetButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.ResetButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ResetButton.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResetButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ResetButton.Image = CType(resources.GetObject("bus.Image"), System.Drawing.Image)
        Me.ResetButton.Location = New System.Drawing.Point(408, 251)
        Me.ResetButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ResetButton.Name = "ResetButton"
        Me.ResetButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ResetButton.Size = New System.Drawing.Size(46, 46)
        Me.ResetButton.TabIndex = 79
        Me.ResetButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ResetButton.UseVisualStyleBackColor = False
        '
        'ModeGroup
        '
        Me.ModeGroup.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ModeGroup.Controls.Add(Me.ThirdOptionRadio)
        Me.ModeGroup.Controls.Add(Me.FourthOptionRadio)
        Me.ModeGroup.Controls.Add(Me.FifthOptionRadio)
        Me.ModeGroup.Controls.Add(Me.HelpLabel)
        Me.ModeGroup.Controls.Add(Me.WarningLabel)
        Me.ModeGroup.Controls.Add(Me.ErrorLabel)
        Me.ModeGroup.Controls.Add(Me.InfoLabel)
        Me.ModeGroup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModeGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ModeGroup.Location = New System.Drawing.Point(11, 385)
        Me.ModeGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.ModeGroup.Name = "ModeGroup"
        Me.ModeGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.ModeGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ModeGroup.Size = New System.Drawing.Size(261, 108)
        Me.ModeGroup.TabIndex = 83
        Me.ModeGroup.TabStop = False
        Me.ModeGroup.Text = "Numero caratteri chiave distintivi"
        '
        'ThirdOptionRadio
        '
        Me.ThirdOptionRadio.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ThirdOptionRadio.Cursor = System.Windows.Forms.Cursors.Default
        Me.ThirdOptionRadio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ThirdOptionRadio.Location = New System.Drawing.Point(220, 38)
        Me.ThirdOptionRadio.Margin = New System.Windows.Forms.Padding(4)
        Me.ThirdOptionRadio.Name = "ThirdOptionRadio"
        Me.ThirdOptionRadio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ThirdOptionRadio.Size = New System.Drawing.Size(22, 16)
        Me.ThirdOptionRadio.TabIndex = 16
        Me.ThirdOptionRadio.TabStop = True
        Me.ThirdOptionRadio.Text = "U"
        Me.ThirdOptionRadio.UseVisualStyleBackColor = False
        '
        'FourthOptionRadio
        '
        Me.FourthOptionRadio.BackColor = System.Drawing.Color.LightSteelBlue
        Me.FourthOptionRadio.Checked = True
        Me.FourthOptionRadio.Cursor = System.Windows.Forms.Cursors.Default
        Me.FourthOptionRadio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FourthOptionRadio.Location = New System.Drawing.Point(220, 58)
        Me.FourthOptionRadio.Margin = New System.Windows.Forms.Padding(4)
        Me.FourthOptionRadio.Name = "FourthOptionRadio"
        Me.FourthOptionRadio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FourthOptionRadio.Size = New System.Drawing.Size(22, 16)
        Me.FourthOptionRadio.TabIndex = 15
        Me.FourthOptionRadio.TabStop = True
        Me.FourthOptionRadio.Text = "U"
        Me.FourthOptionRadio.UseVisualStyleBackColor = False
        '
        'FifthOptionRadio
        '
        Me.FifthOptionRadio.BackColor = System.Drawing.Color.LightSteelBlue
        Me.FifthOptionRadio.Cursor = System.Windows.Forms.Cursors.Default
        Me.FifthOptionRadio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FifthOptionRadio.Location = New System.Drawing.Point(220, 78)
        Me.FifthOptionRadio.Margin = New System.Windows.Forms.Padding(4)
        Me.FifthOptionRadio.Name = "FifthOptionRadio"
        Me.FifthOptionRadio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FifthOptionRadio.Size = New System.Drawing.Size(22, 16)
        Me.FifthOptionRadio.TabIndex = 14
        Me.FifthOptionRadio.TabStop = True
        Me.FifthOptionRadio.Text = "U"
        Me.FifthOptionRadio.UseVisualStyleBackColor = False
        '
        'HelpLabel
        '
        Me.HelpLabel.BackColor = System.Drawing.Color.Transparent
        Me.HelpLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.HelpLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpLabel.Location = New System.Drawing.Point(10, 18)
        Me.HelpLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.HelpLabel.Name = "HelpLabel"
        Me.HelpLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpLabel.Size = New System.Drawing.Size(221, 18)
        Me.HelpLabel.TabIndex = 32
        Me.HelpLabel.Text = "Modo Trattamento caratteri speciali"
        '
        'WarningLabel
        '
        Me.WarningLabel.BackColor = System.Drawing.Color.Transparent
        Me.WarningLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.WarningLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WarningLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WarningLabel.Location = New System.Drawing.Point(80, 58)
        Me.WarningLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.WarningLabel.Name = "WarningLabel"
        Me.WarningLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.WarningLabel.Size = New System.Drawing.Size(131, 21)
        Me.WarningLabel.TabIndex = 19
        Me.WarningLabel.Text = "Tre caratteri"
        Me.WarningLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ErrorLabel
        '
        Me.ErrorLabel.BackColor = System.Drawing.Color.Transparent
        Me.ErrorLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ErrorLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ErrorLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ErrorLabel.Location = New System.Drawing.Point(80, 38)
        Me.ErrorLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ErrorLabel.Name = "ErrorLabel"
        Me.ErrorLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ErrorLabel.Size = New System.Drawing.Size(131, 21)
        Me.ErrorLabel.TabIndex = 18
        Me.ErrorLabel.Text = "Quattro caratteri"
        Me.ErrorLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'InfoLabel
        '
        Me.InfoLabel.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.InfoLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.InfoLabel.Location = New System.Drawing.Point(70, 78)
        Me.InfoLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.InfoLabel.Name = "InfoLabel"
        Me.InfoLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InfoLabel.Size = New System.Drawing.Size(141, 21)
        Me.InfoLabel.TabIndex = 17
        Me.InfoLabel.Text = "Cinque caratteri"
        Me.InfoLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DetailsGroup
        '
        Me.DetailsGroup.BackColor = System.Drawing.Color.LightSteelBlue
        Me.DetailsGroup.Controls.Add(Me.SixthOptionRadio)
        Me.DetailsGroup.Controls.Add(Me.SeventhOptionRadio)
        Me.DetailsGroup.Controls.Add(Me.EighthOptionRadio)
        Me.DetailsGroup.Controls.Add(Me.PreviewLabel)
        Me.DetailsGroup.Controls.Add(Me.DetailsCaptionLabel)
        Me.DetailsGroup.Controls.Add(Me.DetailsInfoLabel)
        Me.DetailsGroup.Controls.Add(Me.BadgeLabel)
        Me.DetailsGroup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailsGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DetailsGroup.Location = New System.Drawing.Point(301, 310)
        Me.DetailsGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.DetailsGroup.Name = "DetailsGroup"
        Me.DetailsGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.DetailsGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DetailsGroup.Size = New System.Drawing.Size(261, 71)
        Me.DetailsGroup.TabIndex = 82
        Me.DetailsGroup.TabStop = False
        Me.DetailsGroup.Text = "Trattamento numerali"
        '
        'SixthOptionRadio
        '
        Me.SixthOptionRadio.BackColor = System.Drawing.Color.LightSteelBlue
        Me.SixthOptionRadio.Cursor = System.Windows.Forms.Cursors.Default
        Me.SixthOptionRadio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SixthOptionRadio.Location = New System.Drawing.Point(10, 42)
        Me.SixthOptionRadio.Margin = New System.Windows.Forms.Padding(4)
        Me.SixthOptionRadio.Name = "SixthOptionRadio"
        Me.SixthOptionRadio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SixthOptionRadio.Size = New System.Drawing.Size(22, 21)
        Me.SixthOptionRadio.TabIndex = 69
        Me.SixthOptionRadio.TabStop = True
        Me.SixthOptionRadio.Text = "No"
        Me.SixthOptionRadio.UseVisualStyleBackColor = False
        '
        'SeventhOptionRadio
        '
        Me.SeventhOptionRadio.BackColor = System.Drawing.Color.LightSteelBlue
        Me.SeventhOptionRadio.Cursor = System.Windows.Forms.Cursors.Default
        Me.SeventhOptionRadio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SeventhOptionRadio.Location = New System.Drawing.Point(220, 42)
        Me.SeventhOptionRadio.Margin = New System.Windows.Forms.Padding(4)
        Me.SeventhOptionRadio.Name = "SeventhOptionRadio"
        Me.SeventhOptionRadio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SeventhOptionRadio.Size = New System.Drawing.Size(22, 21)
        Me.SeventhOptionRadio.TabIndex = 10
        Me.SeventhOptionRadio.TabStop = True
        Me.SeventhOptionRadio.Text = "No"
        Me.SeventhOptionRadio.UseVisualStyleBackColor = False
        '
        'EighthOptionRadio
        '
        Me.EighthOptionRadio.BackColor = System.Drawing.Color.LightSteelBlue
        Me.EighthOptionRadio.Checked = True
        Me.EighthOptionRadio.Cursor = System.Windows.Forms.Cursors.Default
        Me.EighthOptionRadio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.EighthOptionRadio.Location = New System.Drawing.Point(220, 20)
        Me.EighthOptionRadio.Margin = New System.Windows.Forms.Padding(4)
        Me.EighthOptionRadio.Name = "EighthOptionRadio"
        Me.EighthOptionRadio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.EighthOptionRadio.Size = New System.Drawing.Size(22, 21)
        Me.EighthOptionRadio.TabIndex = 9
        Me.EighthOptionRadio.TabStop = True
        Me.EighthOptionRadio.Text = "U"
        Me.EighthOptionRadio.UseVisualStyleBackColor = False
        '
        'PreviewLabel
        '
        Me.PreviewLabel.BackColor = System.Drawing.Color.Transparent
        Me.PreviewLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.PreviewLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PreviewLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PreviewLabel.Location = New System.Drawing.Point(34, 44)
        Me.PreviewLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PreviewLabel.Name = "PreviewLabel"
        Me.PreviewLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PreviewLabel.Size = New System.Drawing.Size(75, 18)
        Me.PreviewLabel.TabIndex = 70
        Me.PreviewLabel.Text = "Numerali"
        '
        'DetailsCaptionLabel
        '
        Me.DetailsCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.DetailsCaptionLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.DetailsCaptionLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailsCaptionLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DetailsCaptionLabel.Location = New System.Drawing.Point(10, 18)
        Me.DetailsCaptionLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.DetailsCaptionLabel.Name = "DetailsCaptionLabel"
        Me.DetailsCaptionLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DetailsCaptionLabel.Size = New System.Drawing.Size(131, 21)
        Me.DetailsCaptionLabel.TabIndex = 37
        Me.DetailsCaptionLabel.Text = "Caratteri abbreviazione"
        '
        'DetailsInfoLabel
        '
        Me.DetailsInfoLabel.BackColor = System.Drawing.Color.Transparent
        Me.DetailsInfoLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.DetailsInfoLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailsInfoLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DetailsInfoLabel.Location = New System.Drawing.Point(80, 44)
        Me.DetailsInfoLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.DetailsInfoLabel.Name = "DetailsInfoLabel"
        Me.DetailsInfoLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DetailsInfoLabel.Size = New System.Drawing.Size(131, 18)
        Me.DetailsInfoLabel.TabIndex = 12
        Me.DetailsInfoLabel.Text = "Nessuna abbreviazione"
        Me.DetailsInfoLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'BadgeLabel
        '
        Me.BadgeLabel.BackColor = System.Drawing.Color.Transparent
        Me.BadgeLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BadgeLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BadgeLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BadgeLabel.Location = New System.Drawing.Point(80, 22)
        Me.BadgeLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.BadgeLabel.Name = "BadgeLabel"
        Me.BadgeLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BadgeLabel.Size = New System.Drawing.Size(131, 21)
        Me.BadgeLabel.TabIndex = 11
        Me.BadgeLabel.Text = "Sei caratteri"
        Me.BadgeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'OptionsGroup
        '
        Me.OptionsGroup.BackColor = System.Drawing.Color.LightSteelBlue
        Me.OptionsGroup.Controls.Add(Me.NinthOptionRadio)
        Me.OptionsGroup.Controls.Add(Me.TenthOptionRadio)
        Me.OptionsGroup.Controls.Add(Me.EleventhOptionRadio)
        Me.OptionsGroup.Controls.Add(Me.NoticeLabel)
        Me.OptionsGroup.Controls.Add(Me.TimeLabel)
        Me.OptionsGroup.Controls.Add(Me.DateLabel)
        Me.OptionsGroup.Controls.Add(Me.RowLabel)
        Me.OptionsGroup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionsGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionsGroup.Location = New System.Drawing.Point(301, 385)
        Me.OptionsGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.OptionsGroup.Name = "OptionsGroup"
        Me.OptionsGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.OptionsGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionsGroup.Size = New System.Drawing.Size(261, 108)
        Me.OptionsGroup.TabIndex = 80
        Me.OptionsGroup.TabStop = False
        Me.OptionsGroup.Text = "Margine di errore di battitura"
        '
        'NinthOptionRadio
        '
        Me.NinthOptionRadio.BackColor = System.Drawing.Color.LightSteelBlue
        Me.NinthOptionRadio.Cursor = System.Windows.Forms.Cursors.Default
        Me.NinthOptionRadio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NinthOptionRadio.Location = New System.Drawing.Point(220, 39)
        Me.NinthOptionRadio.Margin = New System.Windows.Forms.Padding(4)
        Me.NinthOptionRadio.Name = "NinthOptionRadio"
        Me.NinthOptionRadio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NinthOptionRadio.Size = New System.Drawing.Size(22, 18)
        Me.NinthOptionRadio.TabIndex = 44
        Me.NinthOptionRadio.TabStop = True
        Me.NinthOptionRadio.Text = "U"
        Me.NinthOptionRadio.UseVisualStyleBackColor = False
        '
        'TenthOptionRadio
        '
        Me.TenthOptionRadio.BackColor = System.Drawing.Color.LightSteelBlue
        Me.TenthOptionRadio.Checked = True
        Me.TenthOptionRadio.Cursor = System.Windows.Forms.Cursors.Default
        Me.TenthOptionRadio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TenthOptionRadio.Location = New System.Drawing.Point(220, 58)
        Me.TenthOptionRadio.Margin = New System.Windows.Forms.Padding(4)
        Me.TenthOptionRadio.Name = "TenthOptionRadio"
        Me.TenthOptionRadio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TenthOptionRadio.Size = New System.Drawing.Size(22, 21)
        Me.TenthOptionRadio.TabIndex = 2
        Me.TenthOptionRadio.TabStop = True
        Me.TenthOptionRadio.Text = "U"
        Me.TenthOptionRadio.UseVisualStyleBackColor = False
        '
        'EleventhOptionRadio
        '
        Me.EleventhOptionRadio.BackColor = System.Drawing.Color.LightSteelBlue
        Me.EleventhOptionRadio.Cursor = System.Windows.Forms.Cursors.Default
        Me.EleventhOptionRadio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.EleventhOptionRadio.Location = New System.Drawing.Point(220, 79)
        Me.EleventhOptionRadio.Margin = New System.Windows.Forms.Padding(4)
        Me.EleventhOptionRadio.Name = "EleventhOptionRadio"
        Me.EleventhOptionRadio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.EleventhOptionRadio.Size = New System.Drawing.Size(22, 21)
        Me.EleventhOptionRadio.TabIndex = 1
        Me.EleventhOptionRadio.TabStop = True
        Me.EleventhOptionRadio.Text = "No"
        Me.EleventhOptionRadio.UseVisualStyleBackColor = False
        '
        'NoticeLabel
        '
        Me.NoticeLabel.BackColor = System.Drawing.Color.Transparent
        Me.NoticeLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.NoticeLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NoticeLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NoticeLabel.Location = New System.Drawing.Point(80, 39)
        Me.NoticeLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.NoticeLabel.Name = "NoticeLabel"
        Me.NoticeLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NoticeLabel.Size = New System.Drawing.Size(131, 21)
        Me.NoticeLabel.TabIndex = 43
        Me.NoticeLabel.Text = "Numerali"
        Me.NoticeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TimeLabel
        '
        Me.TimeLabel.BackColor = System.Drawing.Color.Transparent
        Me.TimeLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TimeLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TimeLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TimeLabel.Location = New System.Drawing.Point(10, 18)
        Me.TimeLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TimeLabel.Name = "TimeLabel"
        Me.TimeLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TimeLabel.Size = New System.Drawing.Size(141, 21)
        Me.TimeLabel.TabIndex = 38
        Me.TimeLabel.Text = "Gestione Caratteri"
        '
        'DateLabel
        '
        Me.DateLabel.BackColor = System.Drawing.Color.Transparent
        Me.DateLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.DateLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DateLabel.Location = New System.Drawing.Point(80, 60)
        Me.DateLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.DateLabel.Name = "DateLabel"
        Me.DateLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DateLabel.Size = New System.Drawing.Size(131, 21)
        Me.DateLabel.TabIndex = 4
        Me.DateLabel.Text = "Sei caratteri"
        Me.DateLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RowLabel
        '
        Me.RowLabel.BackColor = System.Drawing.Color.Transparent
        Me.RowLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.RowLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RowLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RowLabel.Location = New System.Drawing.Point(80, 80)
        Me.RowLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RowLabel.Name = "RowLabel"
        Me.RowLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RowLabel.Size = New System.Drawing.Size(131, 21)
        Me.RowLabel.TabIndex = 3
        Me.RowLabel.Text = "Nessuna abbreviazione"
        Me.RowLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FilterGroup
        '
        Me.FilterGroup.BackColor = System.Drawing.Color.LightSteelBlue
        Me.FilterGroup.Controls.Add(Me.TwelfthOptionRadio)
        Me.FilterGroup.Controls.Add(Me.ThirteenthOptionRadio)
        Me.FilterGroup.Controls.Add(Me.ItemLabel)
        Me.FilterGroup.Controls.Add(Me.SummaryLabel)
        Me.FilterGroup.Controls.Add(Me.TotalLabel)
        Me.FilterGroup.Controls.Add(Me.SubtotalLabel)
        Me.FilterGroup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FilterGroup.Location = New System.Drawing.Point(11, 310)
        Me.FilterGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.FilterGroup.Name = "FilterGroup"
        Me.FilterGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.FilterGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FilterGroup.Size = New System.Drawing.Size(261, 71)
        Me.FilterGroup.TabIndex = 81
        Me.FilterGroup.TabStop = False
        Me.FilterGroup.Text = "Dimensione massima"
        '
        'TwelfthOptionRadio
        '
        Me.TwelfthOptionRadio.BackColor = System.Drawing.Color.LightSteelBlue
        Me.TwelfthOptionRadio.Cursor = System.Windows.Forms.Cursors.Default
        Me.TwelfthOptionRadio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TwelfthOptionRadio.Location = New System.Drawing.Point(222, 40)
        Me.TwelfthOptionRadio.Margin = New System.Windows.Forms.Padding(4)
        Me.TwelfthOptionRadio.Name = "TwelfthOptionRadio"
        Me.TwelfthOptionRadio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TwelfthOptionRadio.Size = New System.Drawing.Size(21, 21)
        Me.TwelfthOptionRadio.TabIndex = 68
        Me.TwelfthOptionRadio.TabStop = True
        Me.TwelfthOptionRadio.Text = "U"
        Me.TwelfthOptionRadio.UseVisualStyleBackColor = False
        '
        'ThirteenthOptionRadio
        '
        Me.ThirteenthOptionRadio.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ThirteenthOptionRadio.Checked = True
        Me.ThirteenthOptionRadio.Cursor = System.Windows.Forms.Cursors.Default
        Me.ThirteenthOptionRadio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ThirteenthOptionRadio.Location = New System.Drawing.Point(222, 20)
        Me.ThirteenthOptionRadio.Margin = New System.Windows.Forms.Padding(4)
        Me.ThirteenthOptionRadio.Name = "ThirteenthOptionRadio"
        Me.ThirteenthOptionRadio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ThirteenthOptionRadio.Size = New System.Drawing.Size(21, 21)
        Me.ThirteenthOptionRadio.TabIndex = 67
        Me.ThirteenthOptionRadio.TabStop = True
        Me.ThirteenthOptionRadio.Text = "U"
        Me.ThirteenthOptionRadio.UseVisualStyleBackColor = False
        '
        'ItemLabel
        '
        Me.ItemLabel.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ItemLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ItemLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ItemLabel.Location = New System.Drawing.Point(15, 30)
        Me.ItemLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ItemLabel.Name = "ItemLabel"
        Me.ItemLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ItemLabel.Size = New System.Drawing.Size(30, 21)
        Me.ItemLabel.TabIndex = 42
        Me.ItemLabel.Text = "Aa"
        '
        'SummaryLabel
        '
        Me.SummaryLabel.BackColor = System.Drawing.Color.Transparent
        Me.SummaryLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.SummaryLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SummaryLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SummaryLabel.Location = New System.Drawing.Point(50, 30)
        Me.SummaryLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.SummaryLabel.Name = "SummaryLabel"
        Me.SummaryLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SummaryLabel.Size = New System.Drawing.Size(118, 21)
        Me.SummaryLabel.TabIndex = 40
        Me.SummaryLabel.Text = "Nome del Thesaurus "
        '
        'TotalLabel
        '
        Me.TotalLabel.BackColor = System.Drawing.Color.Transparent
        Me.TotalLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TotalLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TotalLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TotalLabel.Location = New System.Drawing.Point(80, 22)
        Me.TotalLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TotalLabel.Name = "TotalLabel"
        Me.TotalLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TotalLabel.Size = New System.Drawing.Size(131, 21)
        Me.TotalLabel.TabIndex = 7
        Me.TotalLabel.Text = "Kbyte"
        Me.TotalLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SubtotalLabel
        '
        Me.SubtotalLabel.BackColor = System.Drawing.Color.Transparent
        Me.SubtotalLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.SubtotalLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SubtotalLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SubtotalLabel.Location = New System.Drawing.Point(80, 42)
        Me.SubtotalLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.SubtotalLabel.Name = "SubtotalLabel"
        Me.SubtotalLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SubtotalLabel.Size = New System.Drawing.Size(131, 21)
        Me.SubtotalLabel.TabIndex = 6
        Me.SubtotalLabel.Text = "byte"
        Me.SubtotalLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GrandTotalLabel
        '
        Me.GrandTotalLabel.BackColor = System.Drawing.Color.Transparent
        Me.GrandTotalLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.GrandTotalLabel.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrandTotalLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GrandTotalLabel.Location = New System.Drawing.Point(19, 660)
        Me.GrandTotalLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GrandTotalLabel.Name = "GrandTotalLabel"
        Me.GrandTotalLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GrandTotalLabel.Size = New System.Drawing.Size(541, 16)
        Me.GrandTotalLabel.TabIndex = 86
        Me.GrandTotalLabel.Text = "Scegli se vuoi aprire un Thesaurus ISOLATO o da DATABASE"
        Me.GrandTotalLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.GrandTotalLabel.Visible = False
        '
        'ExtraGroup
        '
        Me.ExtraGroup.Controls.Add(Me.ExtraCaptionLabel)
        Me.ExtraGroup.Controls.Add(Me.GetShowMoreButton)
        Me.ExtraGroup.Controls.Add(Me.GetKeywordsGroup)
        Me.ExtraGroup.Controls.Add(Me.GetTwitterGroup)
        Me.ExtraGroup.Controls.Add(Me.ModeGroup)
        Me.ExtraGroup.Controls.Add(Me.DetailsGroup)
        Me.ExtraGroup.Controls.Add(Me.OptionsGroup)
        Me.ExtraGroup.Controls.Add(Me.FilterGroup)
        Me.ExtraGroup.Controls.Add(Me.ApplyButton)
        Me.ExtraGroup.Controls.Add(Me.CancelButton)
        Me.ExtraGroup.Controls.Add(Me.ResetButton)
        Me.ExtraGroup.Controls.Add(Me.LogoPicture)
        Me.ExtraGroup.Controls.Add(Me.FirstOptionRadio)
        Me.ExtraGroup.Controls.Add(Me.SecondOptionRadio)
        Me.ExtraGroup.Controls.Add(Me.HeadingLabel)
        Me.ExtraGroup.Controls.Add(Me.SubtextLabel)
        Me.ExtraGroup.Controls.Add(Me.ScaleLabel)
        Me.ExtraGroup.Controls.Add(Me.SettingsGroup)
        Me.ExtraGroup.Location = New System.Drawing.Point(1, 0)
        Me.ExtraGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.ExtraGroup.Name = "ExtraGroup"
        Me.ExtraGroup.Padding = New System.Windows.Forms.Padding(4)
        Me.ExtraGroup.Size = New System.Drawing.Size(581, 730)
        Me.ExtraGroup.TabIndex = 90
        Me.ExtraGroup.TabStop = False
        '
        'ExtraCaptionLabel
        '
        Me.ExtraCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.ExtraCaptionLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExtraCaptionLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExtraCaptionLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExtraCaptionLabel.Location = New System.Drawing.Point(19, 251)
        Me.ExtraCaptionLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ExtraCaptionLabel.Name = "ExtraCaptionLabel"
        Me.ExtraCaptionLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExtraCaptionLabel.Size = New System.Drawing.Size(386, 21)
        Me.ExtraCaptionLabel.TabIndex = 91
        Me.ExtraCaptionLabel.Text = "Colore note associate al termine:"
        '
        'GetShowMoreButton
        '
        Me.GetShowMoreButton.BackColor = System.Drawing.SystemColors.Control
        Me.GetShowMoreButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetShowMoreButton.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetShowMoreButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetShowMoreButton.Location = New System.Drawing.Point(20, 272)
        Me.GetShowMoreButton.Margin = New System.Windows.Forms.Padding(4)
        Me.GetShowMoreButton.Name = "GetShowMoreButton"
        Me.GetShowMoreButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetShowMoreButton.Size = New System.Drawing.Size(358, 24)
        Me.GetShowMoreButton.TabIndex = 90
        Me.GetShowMoreButton.Text = "Apri il pannello di selezione del whitelist"
        Me.GetShowMoreButton.UseVisualStyleBackColor = False
        Me.GetShowMoreButton.Visible = False
        '
        'GetKeywordsGroup
        '
        Me.GetKeywordsGroup.BackColor = System.Drawing.Color.LightSteelBlue
        Me.GetKeywordsGroup.Controls.Add(Me.GetLowerThresholdLabel)
        Me.GetKeywordsGroup.Controls.Add(Me.GetMaxItemsUpDown)
        Me.GetKeywordsGroup.Controls.Add(Me.GetMaxItemsLabel)
        Me.GetKeywordsGroup.Controls.Add(Me.GetOccurrenceLabel)
        Me.GetKeywordsGroup.Controls.Add(Me.GetOptionKey2)
        Me.GetKeywordsGroup.Controls.Add(Me.GetOptionKey1)
        Me.GetKeywordsGroup.Controls.Add(Me.GetTfLabel)
        Me.GetKeywordsGroup.Controls.Add(Me.GetOptionKey0)
        Me.GetKeywordsGroup.Controls.Add(Me.GetCriterionLabel)
        Me.GetKeywordsGroup.Controls.Add(Me.GetChiLabel)
        Me.GetKeywordsGroup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetKeywordsGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetKeywordsGroup.Location = New System.Drawing.Point(11, 500)
        Me.GetKeywordsGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.GetKeywordsGroup.Name = "GetKeywordsGroup"
        Me.GetKeywordsGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.GetKeywordsGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetKeywordsGroup.Size = New System.Drawing.Size(551, 108)
        Me.GetKeywordsGroup.TabIndex = 86
        Me.GetKeywordsGroup.TabStop = False
        Me.GetKeywordsGroup.Text = "Controllo duplicati"
        '
        'GetLowerThresholdLabel
        '
        Me.GetLowerThresholdLabel.BackColor = System.Drawing.Color.LightSteelBlue
        Me.GetLowerThresholdLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetLowerThresholdLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetLowerThresholdLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetLowerThresholdLabel.Location = New System.Drawing.Point(256, 78)
        Me.GetLowerThresholdLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GetLowerThresholdLabel.Name = "GetLowerThresholdLabel"
        Me.GetLowerThresholdLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetLowerThresholdLabel.Size = New System.Drawing.Size(276, 22)
        Me.GetLowerThresholdLabel.TabIndex = 78
        Me.GetLowerThresholdLabel.Text = "Dopo elaborazione in"
        Me.GetLowerThresholdLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GetMaxItemsUpDown
        '
        Me.GetMaxItemsUpDown.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.GetMaxItemsUpDown.Location = New System.Drawing.Point(256, 50)
        Me.GetMaxItemsUpDown.Margin = New System.Windows.Forms.Padding(4)
        Me.GetMaxItemsUpDown.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.GetMaxItemsUpDown.Minimum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.GetMaxItemsUpDown.Name = "GetMaxItemsUpDown"
        Me.GetMaxItemsUpDown.Size = New System.Drawing.Size(84, 24)
        Me.GetMaxItemsUpDown.TabIndex = 77
        Me.GetMaxItemsUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GetMaxItemsUpDown.Value = New Decimal(New Integer() {3000, 0, 0, 0})
        '
        'GetMaxItemsLabel
        '
        Me.GetMaxItemsLabel.BackColor = System.Drawing.Color.LightSteelBlue
        Me.GetMaxItemsLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetMaxItemsLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetMaxItemsLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetMaxItemsLabel.Location = New System.Drawing.Point(256, 26)
        Me.GetMaxItemsLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GetMaxItemsLabel.Name = "GetMaxItemsLabel"
        Me.GetMaxItemsLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetMaxItemsLabel.Size = New System.Drawing.Size(275, 22)
        Me.GetMaxItemsLabel.TabIndex = 76
        Me.GetMaxItemsLabel.Text = "Controllo duplicati se ci sono più di"
        Me.GetMaxItemsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GetOccurrenceLabel
        '
        Me.GetOccurrenceLabel.BackColor = System.Drawing.Color.Transparent
        Me.GetOccurrenceLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetOccurrenceLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetOccurrenceLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetOccurrenceLabel.Location = New System.Drawing.Point(122, 77)
        Me.GetOccurrenceLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GetOccurrenceLabel.Name = "GetOccurrenceLabel"
        Me.GetOccurrenceLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetOccurrenceLabel.Size = New System.Drawing.Size(188, 22)
        Me.GetOccurrenceLabel.TabIndex = 57
        Me.GetOccurrenceLabel.Text = "termini nella coll. originale"
        Me.GetOccurrenceLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GetOptionKey2
        '
        Me.GetOptionKey2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.GetOptionKey2.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetOptionKey2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetOptionKey2.Location = New System.Drawing.Point(98, 79)
        Me.GetOptionKey2.Margin = New System.Windows.Forms.Padding(4)
        Me.GetOptionKey2.Name = "GetOptionKey2"
        Me.GetOptionKey2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetOptionKey2.Size = New System.Drawing.Size(21, 21)
        Me.GetOptionKey2.TabIndex = 56
        Me.GetOptionKey2.TabStop = True
        Me.GetOptionKey2.Text = "U"
        Me.GetOptionKey2.UseVisualStyleBackColor = False
        '
        'GetOptionKey1
        '
        Me.GetOptionKey1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.GetOptionKey1.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetOptionKey1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetOptionKey1.Location = New System.Drawing.Point(98, 53)
        Me.GetOptionKey1.Margin = New System.Windows.Forms.Padding(4)
        Me.GetOptionKey1.Name = "GetOptionKey1"
        Me.GetOptionKey1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetOptionKey1.Size = New System.Drawing.Size(21, 21)
        Me.GetOptionKey1.TabIndex = 55
        Me.GetOptionKey1.TabStop = True
        Me.GetOptionKey1.Text = "U"
        Me.GetOptionKey1.UseVisualStyleBackColor = False
        '
        'GetTfLabel
        '
        Me.GetTfLabel.BackColor = System.Drawing.Color.Transparent
        Me.GetTfLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetTfLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetTfLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetTfLabel.Location = New System.Drawing.Point(122, 26)
        Me.GetTfLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GetTfLabel.Name = "GetTfLabel"
        Me.GetTfLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetTfLabel.Size = New System.Drawing.Size(109, 22)
        Me.GetTfLabel.TabIndex = 54
        Me.GetTfLabel.Text = "se ricorrenze >"
        Me.GetTfLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GetOptionKey0
        '
        Me.GetOptionKey0.BackColor = System.Drawing.Color.LightSteelBlue
        Me.GetOptionKey0.Checked = True
        Me.GetOptionKey0.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetOptionKey0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetOptionKey0.Location = New System.Drawing.Point(98, 26)
        Me.GetOptionKey0.Margin = New System.Windows.Forms.Padding(4)
        Me.GetOptionKey0.Name = "GetOptionKey0"
        Me.GetOptionKey0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetOptionKey0.Size = New System.Drawing.Size(21, 21)
        Me.GetOptionKey0.TabIndex = 53
        Me.GetOptionKey0.TabStop = True
        Me.GetOptionKey0.Text = "U"
        Me.GetOptionKey0.UseVisualStyleBackColor = False
        '
        'GetCriterionLabel
        '
        Me.GetCriterionLabel.BackColor = System.Drawing.Color.Transparent
        Me.GetCriterionLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetCriterionLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetCriterionLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetCriterionLabel.Location = New System.Drawing.Point(10, 26)
        Me.GetCriterionLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GetCriterionLabel.Name = "GetCriterionLabel"
        Me.GetCriterionLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetCriterionLabel.Size = New System.Drawing.Size(85, 21)
        Me.GetCriterionLabel.TabIndex = 52
        Me.GetCriterionLabel.Text = "Cerca ripetizioni"
        Me.GetCriterionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GetChiLabel
        '
        Me.GetChiLabel.BackColor = System.Drawing.Color.Transparent
        Me.GetChiLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetChiLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetChiLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetChiLabel.Location = New System.Drawing.Point(122, 51)
        Me.GetChiLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GetChiLabel.Name = "GetChiLabel"
        Me.GetChiLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetChiLabel.Size = New System.Drawing.Size(188, 22)
        Me.GetChiLabel.TabIndex = 50
        Me.GetChiLabel.Text = "Nessun controllo sui duplicati"
        Me.GetChiLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GetTwitterGroup
        '
        Me.GetTwitterGroup.BackColor = System.Drawing.Color.LightSteelBlue
        Me.GetTwitterGroup.Controls.Add(Me.GetOneTextButton)
        Me.GetTwitterGroup.Controls.Add(Me.GetHyperlinkButton)
        Me.GetTwitterGroup.Controls.Add(Me.GetTwitterOption1)
        Me.GetTwitterGroup.Controls.Add(Me.GetTwitterOption2)
        Me.GetTwitterGroup.Controls.Add(Me.GetTwitterLabel1)
        Me.GetTwitterGroup.Controls.Add(Me.GetTwitterLabel2)
        Me.GetTwitterGroup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetTwitterGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetTwitterGroup.Location = New System.Drawing.Point(11, 615)
        Me.GetTwitterGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.GetTwitterGroup.Name = "GetTwitterGroup"
        Me.GetTwitterGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.GetTwitterGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetTwitterGroup.Size = New System.Drawing.Size(551, 107)
        Me.GetTwitterGroup.TabIndex = 85
        Me.GetTwitterGroup.TabStop = False
        Me.GetTwitterGroup.Text = "Thesaurus"
        '
        'GetOneTextButton
        '
        Me.GetOneTextButton.BackColor = System.Drawing.SystemColors.Control
        Me.GetOneTextButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetOneTextButton.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetOneTextButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetOneTextButton.Location = New System.Drawing.Point(275, 71)
        Me.GetOneTextButton.Margin = New System.Windows.Forms.Padding(4)
        Me.GetOneTextButton.Name = "GetOneTextButton"
        Me.GetOneTextButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetOneTextButton.Size = New System.Drawing.Size(268, 24)
        Me.GetOneTextButton.TabIndex = 92
        Me.GetOneTextButton.Text = "Crea un nuovo Thesaurus"
        Me.GetOneTextButton.UseVisualStyleBackColor = False
        '
        'GetHyperlinkButton
        '
        Me.GetHyperlinkButton.BackColor = System.Drawing.SystemColors.Control
        Me.GetHyperlinkButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetHyperlinkButton.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetHyperlinkButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetHyperlinkButton.Location = New System.Drawing.Point(5, 71)
        Me.GetHyperlinkButton.Margin = New System.Windows.Forms.Padding(4)
        Me.GetHyperlinkButton.Name = "GetHyperlinkButton"
        Me.GetHyperlinkButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetHyperlinkButton.Size = New System.Drawing.Size(268, 24)
        Me.GetHyperlinkButton.TabIndex = 91
        Me.GetHyperlinkButton.Text = "Modifica il selezionato"
        Me.GetHyperlinkButton.UseVisualStyleBackColor = False
        '
        'GetTwitterOption1
        '
        Me.GetTwitterOption1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.GetTwitterOption1.Checked = True
        Me.GetTwitterOption1.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetTwitterOption1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetTwitterOption1.Location = New System.Drawing.Point(509, 28)
        Me.GetTwitterOption1.Margin = New System.Windows.Forms.Padding(4)
        Me.GetTwitterOption1.Name = "GetTwitterOption1"
        Me.GetTwitterOption1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetTwitterOption1.Size = New System.Drawing.Size(21, 21)
        Me.GetTwitterOption1.TabIndex = 48
        Me.GetTwitterOption1.TabStop = True
        Me.GetTwitterOption1.Text = "U"
        Me.GetTwitterOption1.UseVisualStyleBackColor = False
        '
        'GetTwitterOption2
        '
        Me.GetTwitterOption2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.GetTwitterOption2.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetTwitterOption2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetTwitterOption2.Location = New System.Drawing.Point(509, 49)
        Me.GetTwitterOption2.Margin = New System.Windows.Forms.Padding(4)
        Me.GetTwitterOption2.Name = "GetTwitterOption2"
        Me.GetTwitterOption2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetTwitterOption2.Size = New System.Drawing.Size(21, 21)
        Me.GetTwitterOption2.TabIndex = 47
        Me.GetTwitterOption2.TabStop = True
        Me.GetTwitterOption2.Text = "U"
        Me.GetTwitterOption2.UseVisualStyleBackColor = False
        '
        'GetTwitterLabel1
        '
        Me.GetTwitterLabel1.BackColor = System.Drawing.Color.Transparent
        Me.GetTwitterLabel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetTwitterLabel1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetTwitterLabel1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetTwitterLabel1.Location = New System.Drawing.Point(4, 29)
        Me.GetTwitterLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GetTwitterLabel1.Name = "GetTwitterLabel1"
        Me.GetTwitterLabel1.Size = New System.Drawing.Size(495, 16)
        Me.GetTwitterLabel1.TabIndex = 51
        Me.GetTwitterLabel1.Text = "Le varianti grafiche si distinguono (maiuscole/minuscole)"
        Me.GetTwitterLabel1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GetTwitterLabel2
        '
        Me.GetTwitterLabel2.BackColor = System.Drawing.Color.Transparent
        Me.GetTwitterLabel2.Cursor = System.Windows.Forms.Cursors.Default
        Me.GetTwitterLabel2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetTwitterLabel2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GetTwitterLabel2.Location = New System.Drawing.Point(2, 51)
        Me.GetTwitterLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GetTwitterLabel2.Name = "GetTwitterLabel2"
        Me.GetTwitterLabel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GetTwitterLabel2.Size = New System.Drawing.Size(496, 16)
        Me.GetTwitterLabel2.TabIndex = 50
        Me.GetTwitterLabel2.Text = "Le varianti grafiche si normalizzano (non distingue maiuscole/minuscole)"
        Me.GetTwitterLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ManageThesaurus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(591, 727)
        Me.ControlBox = False
        Me.Controls.Add(Me.ExtraGroup)
        Me.Controls.Add(Me.GrandTotalLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ManageThesaurus"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ManageThesaurus"
        Me.SettingsGroup.ResumeLayout(False)
        Me.SettingsGroup.PerformLayout()
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ModeGroup.ResumeLayout(False)
        Me.DetailsGroup.ResumeLayout(False)
        Me.OptionsGroup.ResumeLayout(False)
        Me.FilterGroup.ResumeLayout(False)
        Me.ExtraGroup.ResumeLayout(False)
        Me.GetKeywordsGroup.ResumeLayout(False)
        CType(Me.GetMaxItemsUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GetTwitterGroup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
