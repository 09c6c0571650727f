Partial Class Form3Dbubble
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form3Dbubble))
        Me.WinFormChartControl = New Nevron.Chart.WinForm.NChartControl()
        Me.ThirdChartPreview = New Nevron.Chart.NChartPreviewControl()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.MaxBubNumericUpDown = New Nevron.UI.WinForm.Controls.NNumericUpDown()
        Me.MinBubNumericUpDown = New Nevron.UI.WinForm.Controls.NNumericUpDown()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.LabelVisGroup = New Nevron.UI.WinForm.Controls.NGroupBox()
        Me.LabHide = New System.Windows.Forms.RadioButton()
        Me.LabShow = New System.Windows.Forms.RadioButton()
        Me.NumericUpDown4 = New Nevron.UI.WinForm.Controls.NNumericUpDown()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.GroupYZ = New Nevron.UI.WinForm.Controls.NGroupBox()
        Me.YzPlaneValueNumericUpDown = New Nevron.UI.WinForm.Controls.NNumericUpDown()
        Me.YzOn = New System.Windows.Forms.RadioButton()
        Me.YzOff = New System.Windows.Forms.RadioButton()
        Me.NumericUpDown6 = New Nevron.UI.WinForm.Controls.NNumericUpDown()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.RangeGroup = New Nevron.UI.WinForm.Controls.NGroupBox()
        Me.MaxSpin = New Nevron.UI.WinForm.Controls.NNumericUpDown()
        Me.ShowRadio = New System.Windows.Forms.RadioButton()
        Me.HideRadio = New System.Windows.Forms.RadioButton()
        Me.RangeValueSpin = New Nevron.UI.WinForm.Controls.NNumericUpDown()
        Me.PaddingLabel = New System.Windows.Forms.Label()
        Me.SpacingGroup = New Nevron.UI.WinForm.Controls.NGroupBox()
        Me.XyPlaneValueNumericUpDown = New Nevron.UI.WinForm.Controls.NNumericUpDown()
        Me.XyOn = New System.Windows.Forms.RadioButton()
        Me.XyOff = New System.Windows.Forms.RadioButton()
        Me.NumericUpDown3 = New Nevron.UI.WinForm.Controls.NNumericUpDown()
        Me.SpacingValueLabel = New System.Windows.Forms.Label()
        Me.DataGroup = New Nevron.UI.WinForm.Controls.NGroupBox()
        Me.PercentRadio = New System.Windows.Forms.RadioButton()
        Me.AbsoluteRadio = New System.Windows.Forms.RadioButton()
        Me.MinSpin = New Nevron.UI.WinForm.Controls.NNumericUpDown()
        Me.MinLabel = New System.Windows.Forms.Label()
        Me.DataGridView0 = New System.Windows.Forms.DataGridView()
        Me.HeaderLabel = New System.Windows.Forms.Label()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.ExportButton = New Nevron.UI.WinForm.Controls.NButton()
        Me.ResetButton = New Nevron.UI.WinForm.Controls.NButton()
        Me.RadiusSpin = New Nevron.UI.WinForm.Controls.NNumericUpDown()
        Me.GapSpin = New Nevron.UI.WinForm.Controls.NNumericUpDown()
        Me.AngleSpin = New Nevron.UI.WinForm.Controls.NNumericUpDown()
        Me.ApplyButton = New Nevron.UI.WinForm.Controls.NButton()
        Me.ModeGroup = New Nevron.UI.WinForm.Controls.NGroupBox()
        Me.StackedRadio = New System.Windows.Forms.RadioButton()
        Me.ClusteredRadio = New System.Windows.Forms.RadioButton()
        Me.OffsetSpin = New Nevron.UI.WinForm.Controls.NNumericUpDown()
        Me.LegendLabel = New System.Windows.Forms.Label()
        Me.LinearRadio = New System.Windows.Forms.RadioButton()
        Me.RadialRadio = New System.Windows.Forms.RadioButton()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.ChoiceComboBox = New Nevron.UI.WinForm.Controls.NComboBox()
        Me.OptionsGroup = New Nevron.UI.WinForm.Controls.NGroupBox()
        Me.WidthSpin = New Nevron.UI.WinForm.Controls.NNumericUpDown()
        Me.HeightSpin = New Nevron.UI.WinForm.Controls.NNumericUpDown()
        Me.DepthSpin = New Nevron.UI.WinForm.Controls.NNumericUpDown()
        Me.ScaleLabel = New System.Windows.Forms.Label()
        Me.ValueLabel = New System.Windows.Forms.Label()
        Me.UnitLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.SubtitleLabel = New System.Windows.Forms.Label()
        Me.FooterLabel = New System.Windows.Forms.Label()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.MaxBubNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MinBubNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LabelVisGroup.SuspendLayout()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupYZ.SuspendLayout()
        CType(Me.YzPlaneValueNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RangeGroup.SuspendLayout()
        CType(Me.MaxSpin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RangeValueSpin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SpacingGroup.SuspendLayout()
        CType(Me.XyPlaneValueNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DataGroup.SuspendLayout()
        CType(Me.MinSpin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadiusSpin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GapSpin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AngleSpin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ModeGroup.SuspendLayout()
        CType(Me.OffsetSpin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OptionsGroup.SuspendLayout()
        CType(Me.WidthSpin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeightSpin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DepthSpin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WinFormChartControl
        '
        Me.WinFormChartControl.AutoRefresh = False
        Me.WinFormChartControl.BackColor = System.Drawing.SystemColors.Control
        Me.WinFormChartControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WinFormChartControl.InputKeys = New System.Windows.Forms.Keys(-1) {}
        Me.WinFormChartControl.Location = New System.Drawing.Point(0, 0)
        Me.WinFormChartControl.Name = "NChartControl1"
        Me.WinFormChartControl.Size = New System.Drawing.Size(1182, 646)
        Me.WinFormChartControl.State = CType(resources.GetObject("NChartControl1.State"), Nevron.Chart.WinForm.NState)
        Me.WinFormChartControl.TabIndex = 2
        Me.WinFormChartControl.Text = "NChartControl1"
        '
        'ThirdChartPreview
        '
        Me.ThirdChartPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThirdChartPreview.Location = New System.Drawing.Point(0, 0)
        Me.ThirdChartPreview.Name = "NChartPreviewControl1"
        Me.ThirdChartPreview.Size = New System.Drawing.Size(1182, 646)
        Me.ThirdChartPreview.TabIndex = 0
        Me.ThirdChartPreview.Text = "NChartPreviewControl1"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.MaxBubNumericUpDown)
        Me.Panel1.Controls.Add(Me.MinBubNumericUpDown)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.LabelVisGroup)
        Me.Panel1.Controls.Add(Me.GroupYZ)
        Me.Panel1.Controls.Add(Me.RangeGroup)
        Me.Panel1.Controls.Add(Me.SpacingGroup)
        Me.Panel1.Controls.Add(Me.DataGroup)
        Me.Panel1.Controls.Add(Me.DataGridView0)
        Me.Panel1.Controls.Add(Me.HeaderLabel)
        Me.Panel1.Controls.Add(Me.CloseButton)
        Me.Panel1.Controls.Add(Me.ExportButton)
        Me.Panel1.Controls.Add(Me.ResetButton)
        Me.Panel1.Controls.Add(Me.RadiusSpin)
        Me.Panel1.Controls.Add(Me.GapSpin)
        Me.Panel1.Controls.Add(Me.AngleSpin)
        Me.Panel1.Controls.Add(Me.ApplyButton)
        Me.Panel1.Controls.Add(Me.ModeGroup)
        Me.Panel1.Controls.Add(Me.LinearRadio)
        Me.Panel1.Controls.Add(Me.RadialRadio)
        Me.Panel1.Controls.Add(Me.CaptionLabel)
        Me.Panel1.Controls.Add(Me.ChoiceComboBox)
        Me.Panel1.Controls.Add(Me.OptionsGroup)
        Me.Panel1.Controls.Add(Me.TitleLabel)
        Me.Panel1.Controls.Add(Me.SubtitleLabel)
        Me.Panel1.Controls.Add(Me.FooterLabel)
        Me.Panel1.Controls.Add(Me.NoteLabel)
        Me.Panel1.AutoScroll = True
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(982, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(200, 646)
        Me.Panel1.TabIndex = 4
        '
        'MaxBubNumericUpDown
        '
        Me.MaxBubNumericUpDown.DecimalPlaces = 2
        Me.MaxBubNumericUpDown.Location = New System.Drawing.Point(133, 425)
        Me.MaxBubNumericUpDown.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.MaxBubNumericUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.MaxBubNumericUpDown.Name = "NumericUpDown4"
        Me.MaxBubNumericUpDown.Size = New System.Drawing.Size(46, 22)
        Me.MaxBubNumericUpDown.TabIndex = 45
        Me.MaxBubNumericUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'MinBubNumericUpDown
        '
        Me.MinBubNumericUpDown.DecimalPlaces = 2
        Me.MinBubNumericUpDown.Location = New System.Drawing.Point(49, 425)
        Me.MinBubNumericUpDown.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.MinBubNumericUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.MinBubNumericUpDown.Name = "NumericUpDown3"
        Me.MinBubNumericUpDown.Size = New System.Drawing.Size(46, 22)
        Me.MinBubNumericUpDown.TabIndex = 44
        Me.MinBubNumericUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(19, 403)
        Me.Label16.Name = "Label1"
        Me.Label16.Size = New System.Drawing.Size(164, 17)
        Me.Label16.TabIndex = 43
        Me.Label16.Text = "Bubble size: min-max"
        '
        'LabelVisGroup
        '
        Me.LabelVisGroup.Controls.Add(Me.LabHide)
        Me.LabelVisGroup.Controls.Add(Me.LabShow)
        Me.LabelVisGroup.Controls.Add(Me.NumericUpDown4)
        Me.LabelVisGroup.Controls.Add(Me.Label15)
        Me.LabelVisGroup.ImageIndex = 0
        Me.LabelVisGroup.Location = New System.Drawing.Point(22, 590)
        Me.LabelVisGroup.Name = "NGroupBox6"
        Me.LabelVisGroup.Size = New System.Drawing.Size(151, 45)
        Me.LabelVisGroup.TabIndex = 41
        Me.LabelVisGroup.TabStop = False
        Me.LabelVisGroup.Text = "Pictogram"
        '
        'LabHide
        '
        Me.LabHide.AutoSize = True
        Me.LabHide.Location = New System.Drawing.Point(71, 21)
        Me.LabHide.Name = "RadioButton20"
        Me.LabHide.Size = New System.Drawing.Size(58, 21)
        Me.LabHide.TabIndex = 30
        Me.LabHide.Text = "Custom"
        Me.LabHide.UseVisualStyleBackColor = True
        '
        'LabShow
        '
        Me.LabShow.AutoSize = True
        Me.LabShow.Checked = True
        Me.LabShow.Location = New System.Drawing.Point(12, 21)
        Me.LabShow.Name = "RadioButton19"
        Me.LabShow.Size = New System.Drawing.Size(63, 21)
        Me.LabShow.TabIndex = 29
        Me.LabShow.TabStop = True
        Me.LabShow.Text = "Default"
        Me.LabShow.UseVisualStyleBackColor = True
        '
        'NumericUpDown4
        '
        Me.NumericUpDown4.DecimalPlaces = 2
        Me.NumericUpDown4.Location = New System.Drawing.Point(94, 138)
        Me.NumericUpDown4.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NumericUpDown4.Name = "NumericUpDown12Min"
        Me.NumericUpDown4.Size = New System.Drawing.Size(64, 22)
        Me.NumericUpDown4.TabIndex = 24
        Me.NumericUpDown4.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown4.Visible = False
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(6, 142)
        Me.Label15.Name = "NumericUpDown8Min"
        Me.Label15.Size = New System.Drawing.Size(48, 16)
        Me.Label15.TabIndex = 23
        Me.Label15.Text = "        "
        Me.Label15.Visible = False
        '
        'GroupYZ
        '
        Me.GroupYZ.Controls.Add(Me.YzPlaneValueNumericUpDown)
        Me.GroupYZ.Controls.Add(Me.YzOn)
        Me.GroupYZ.Controls.Add(Me.YzOff)
        Me.GroupYZ.Controls.Add(Me.NumericUpDown6)
        Me.GroupYZ.Controls.Add(Me.Label13)
        Me.GroupYZ.ImageIndex = 0
        Me.GroupYZ.Location = New System.Drawing.Point(16, 200)
        Me.GroupYZ.Name = "NGroupBox2"
        Me.GroupYZ.Size = New System.Drawing.Size(176, 40)
        Me.GroupYZ.TabIndex = 33
        Me.GroupYZ.TabStop = False
        Me.GroupYZ.Text = "Vertical"
        '
        'YzPlaneValueNumericUpDown
        '
        Me.YzPlaneValueNumericUpDown.DecimalPlaces = 2
        Me.YzPlaneValueNumericUpDown.Enabled = False
        Me.YzPlaneValueNumericUpDown.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.YzPlaneValueNumericUpDown.Location = New System.Drawing.Point(111, 17)
        Me.YzPlaneValueNumericUpDown.Name = "NumericUpDown12Max"
        Me.YzPlaneValueNumericUpDown.Size = New System.Drawing.Size(50, 22)
        Me.YzPlaneValueNumericUpDown.TabIndex = 31
        '
        'YzOn
        '
        Me.YzOn.AutoSize = True
        Me.YzOn.Location = New System.Drawing.Point(62, 19)
        Me.YzOn.Name = "RadioButton14"
        Me.YzOn.Size = New System.Drawing.Size(44, 21)
        Me.YzOn.TabIndex = 30
        Me.YzOn.Text = "Off"
        Me.YzOn.UseCompatibleTextRendering = True
        Me.YzOn.UseVisualStyleBackColor = True
        '
        'YzOff
        '
        Me.YzOff.AutoSize = True
        Me.YzOff.Checked = True
        Me.YzOff.Location = New System.Drawing.Point(17, 19)
        Me.YzOff.Name = "RadioButton13"
        Me.YzOff.Size = New System.Drawing.Size(48, 21)
        Me.YzOff.TabIndex = 29
        Me.YzOff.TabStop = True
        Me.YzOff.Text = "Auto"
        Me.YzOff.UseVisualStyleBackColor = True
        '
        'NumericUpDown6
        '
        Me.NumericUpDown6.DecimalPlaces = 2
        Me.NumericUpDown6.Location = New System.Drawing.Point(94, 138)
        Me.NumericUpDown6.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NumericUpDown6.Name = "NumericUpDown11Max"
        Me.NumericUpDown6.Size = New System.Drawing.Size(64, 22)
        Me.NumericUpDown6.TabIndex = 24
        Me.NumericUpDown6.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown6.Visible = False
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(6, 142)
        Me.Label13.Name = "Label11Max"
        Me.Label13.Size = New System.Drawing.Size(48, 16)
        Me.Label13.TabIndex = 23
        Me.Label13.Text = "        "
        Me.Label13.Visible = False
        '
        'RangeGroup
        '
        Me.RangeGroup.Controls.Add(Me.MaxSpin)
        Me.RangeGroup.Controls.Add(Me.ShowRadio)
        Me.RangeGroup.Controls.Add(Me.HideRadio)
        Me.RangeGroup.Controls.Add(Me.RangeValueSpin)
        Me.RangeGroup.Controls.Add(Me.PaddingLabel)
        Me.RangeGroup.ImageIndex = 0
        Me.RangeGroup.Location = New System.Drawing.Point(16, 154)
        Me.RangeGroup.Name = "NGroupBox4"
        Me.RangeGroup.Size = New System.Drawing.Size(176, 40)
        Me.RangeGroup.TabIndex = 32
        Me.RangeGroup.TabStop = False
        Me.RangeGroup.Text = "Horizontal"
        '
        'MaxSpin
        '
        Me.MaxSpin.DecimalPlaces = 2
        Me.MaxSpin.Enabled = False
        Me.MaxSpin.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.MaxSpin.Location = New System.Drawing.Point(111, 17)
        Me.MaxSpin.Name = "NumericUpDown11Min"
        Me.MaxSpin.Size = New System.Drawing.Size(50, 22)
        Me.MaxSpin.TabIndex = 31
        '
        'ShowRadio
        '
        Me.ShowRadio.AutoSize = True
        Me.ShowRadio.Location = New System.Drawing.Point(62, 19)
        Me.ShowRadio.Name = "RadioButton18"
        Me.ShowRadio.Size = New System.Drawing.Size(44, 21)
        Me.ShowRadio.TabIndex = 30
        Me.ShowRadio.Text = "Off"
        Me.ShowRadio.UseCompatibleTextRendering = True
        Me.ShowRadio.UseVisualStyleBackColor = True
        '
        'HideRadio
        '
        Me.HideRadio.AutoSize = True
        Me.HideRadio.Checked = True
        Me.HideRadio.Location = New System.Drawing.Point(17, 19)
        Me.HideRadio.Name = "RadioButton17"
        Me.HideRadio.Size = New System.Drawing.Size(48, 21)
        Me.HideRadio.TabIndex = 29
        Me.HideRadio.TabStop = True
        Me.HideRadio.Text = "Auto"
        Me.HideRadio.UseVisualStyleBackColor = True
        '
        'RangeValueSpin
        '
        Me.RangeValueSpin.DecimalPlaces = 2
        Me.RangeValueSpin.Location = New System.Drawing.Point(94, 138)
        Me.RangeValueSpin.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.RangeValueSpin.Name = "NumericUpDown7Min"
        Me.RangeValueSpin.Size = New System.Drawing.Size(64, 22)
        Me.RangeValueSpin.TabIndex = 24
        Me.RangeValueSpin.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.RangeValueSpin.Visible = False
        '
        'PaddingLabel
        '
        Me.PaddingLabel.Location = New System.Drawing.Point(6, 142)
        Me.PaddingLabel.Name = "Label11Min"
        Me.PaddingLabel.Size = New System.Drawing.Size(48, 16)
        Me.PaddingLabel.TabIndex = 23
        Me.PaddingLabel.Text = "        "
        Me.PaddingLabel.Visible = False
        '
        'SpacingGroup
        '
        Me.SpacingGroup.Controls.Add(Me.XyPlaneValueNumericUpDown)
        Me.SpacingGroup.Controls.Add(Me.XyOn)
        Me.SpacingGroup.Controls.Add(Me.XyOff)
        Me.SpacingGroup.Controls.Add(Me.NumericUpDown3)
        Me.SpacingGroup.Controls.Add(Me.SpacingValueLabel)
        Me.SpacingGroup.ImageIndex = 0
        Me.SpacingGroup.Location = New System.Drawing.Point(16, 248)
        Me.SpacingGroup.Name = "NGroupBox3"
        Me.SpacingGroup.Size = New System.Drawing.Size(176, 40)
        Me.SpacingGroup.TabIndex = 31
        Me.SpacingGroup.TabStop = False
        Me.SpacingGroup.Text = "Transparency"
        '
        'XyPlaneValueNumericUpDown
        '
        Me.XyPlaneValueNumericUpDown.DecimalPlaces = 2
        Me.XyPlaneValueNumericUpDown.Enabled = False
        Me.XyPlaneValueNumericUpDown.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.XyPlaneValueNumericUpDown.Location = New System.Drawing.Point(111, 17)
        Me.XyPlaneValueNumericUpDown.Name = "NumericUpDown9Max"
        Me.XyPlaneValueNumericUpDown.Size = New System.Drawing.Size(50, 22)
        Me.XyPlaneValueNumericUpDown.TabIndex = 31
        '
        'XyOn
        '
        Me.XyOn.AutoSize = True
        Me.XyOn.Location = New System.Drawing.Point(62, 19)
        Me.XyOn.Name = "RadioButton15"
        Me.XyOn.Size = New System.Drawing.Size(44, 21)
        Me.XyOn.TabIndex = 30
        Me.XyOn.Text = "Off"
        Me.XyOn.UseCompatibleTextRendering = True
        Me.XyOn.UseVisualStyleBackColor = True
        '
        'XyOff
        '
        Me.XyOff.AutoSize = True
        Me.XyOff.Checked = True
        Me.XyOff.Location = New System.Drawing.Point(17, 19)
        Me.XyOff.Name = "RadioButton16"
        Me.XyOff.Size = New System.Drawing.Size(48, 21)
        Me.XyOff.TabIndex = 29
        Me.XyOff.TabStop = True
        Me.XyOff.Text = "Auto"
        Me.XyOff.UseVisualStyleBackColor = True
        '
        'NumericUpDown3
        '
        Me.NumericUpDown3.DecimalPlaces = 2
        Me.NumericUpDown3.Location = New System.Drawing.Point(94, 138)
        Me.NumericUpDown3.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NumericUpDown3.Name = "NumericUpDown8Max"
        Me.NumericUpDown3.Size = New System.Drawing.Size(64, 22)
        Me.NumericUpDown3.TabIndex = 24
        Me.NumericUpDown3.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown3.Visible = False
        '
        'SpacingValueLabel
        '
        Me.SpacingValueLabel.Location = New System.Drawing.Point(6, 142)
        Me.SpacingValueLabel.Name = "Label8Max"
        Me.SpacingValueLabel.Size = New System.Drawing.Size(48, 16)
        Me.SpacingValueLabel.TabIndex = 23
        Me.SpacingValueLabel.Text = "        "
        Me.SpacingValueLabel.Visible = False
        '
        'DataGroup
        '
        Me.DataGroup.Controls.Add(Me.PercentRadio)
        Me.DataGroup.Controls.Add(Me.AbsoluteRadio)
        Me.DataGroup.Controls.Add(Me.MinSpin)
        Me.DataGroup.Controls.Add(Me.MinLabel)
        Me.DataGroup.ImageIndex = 0
        Me.DataGroup.Location = New System.Drawing.Point(22, 539)
        Me.DataGroup.Name = "NGroupBox1"
        Me.DataGroup.Size = New System.Drawing.Size(151, 45)
        Me.DataGroup.TabIndex = 40
        Me.DataGroup.TabStop = False
        Me.DataGroup.Text = "Bubble label"
        '
        'PercentRadio
        '
        Me.PercentRadio.AutoSize = True
        Me.PercentRadio.Checked = True
        Me.PercentRadio.Location = New System.Drawing.Point(71, 21)
        Me.PercentRadio.Name = "RadioButton21"
        Me.PercentRadio.Size = New System.Drawing.Size(58, 21)
        Me.PercentRadio.TabIndex = 30
        Me.PercentRadio.TabStop = True
        Me.PercentRadio.Text = "Custom"
        Me.PercentRadio.UseVisualStyleBackColor = True
        '
        'AbsoluteRadio
        '
        Me.AbsoluteRadio.AutoSize = True
        Me.AbsoluteRadio.Location = New System.Drawing.Point(12, 21)
        Me.AbsoluteRadio.Name = "RadioButton24"
        Me.AbsoluteRadio.Size = New System.Drawing.Size(63, 21)
        Me.AbsoluteRadio.TabIndex = 29
        Me.AbsoluteRadio.Text = "Default"
        Me.AbsoluteRadio.UseVisualStyleBackColor = True
        '
        'MinSpin
        '
        Me.MinSpin.DecimalPlaces = 2
        Me.MinSpin.Location = New System.Drawing.Point(94, 138)
        Me.MinSpin.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.MinSpin.Name = "NumericUpDown10Max"
        Me.MinSpin.Size = New System.Drawing.Size(64, 22)
        Me.MinSpin.TabIndex = 24
        Me.MinSpin.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.MinSpin.Visible = False
        '
        'MinLabel
        '
        Me.MinLabel.Location = New System.Drawing.Point(6, 142)
        Me.MinLabel.Name = "Label8Min"
        Me.MinLabel.Size = New System.Drawing.Size(48, 16)
        Me.MinLabel.TabIndex = 23
        Me.MinLabel.Text = "        "
        Me.MinLabel.Visible = False
        '
        'DataGridView0
        '
        Me.DataGridView0.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView0.Location = New System.Drawing.Point(172, 507)
        Me.DataGridView0.Name = "DataGridView0"
        Me.DataGridView0.Size = New System.Drawing.Size(25, 36)
        Me.DataGridView0.TabIndex = 39
        Me.DataGridView0.Visible = False
        '
        'HeaderLabel
        '
        Me.HeaderLabel.AutoSize = True
        Me.HeaderLabel.Location = New System.Drawing.Point(17, 39)
        Me.HeaderLabel.Name = "Label16"
        Me.HeaderLabel.Size = New System.Drawing.Size(166, 17)
        Me.HeaderLabel.TabIndex = 38
        Me.HeaderLabel.Text = "Back to Dating Analysis"
        '
        'CloseButton
        '
        Me.CloseButton.Dock = System.Windows.Forms.DockStyle.Top
        Me.CloseButton.Location = New System.Drawing.Point(0, 0)
        Me.CloseButton.Name = "Button3"
        Me.CloseButton.Size = New System.Drawing.Size(200, 27)
        Me.CloseButton.TabIndex = 37
        Me.CloseButton.Text = "Dating Analysis"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'ExportButton
        '
        Me.ExportButton.Location = New System.Drawing.Point(16, 699)
        Me.ExportButton.Name = "NButtonAction"
        Me.ExportButton.Size = New System.Drawing.Size(172, 23)
        Me.ExportButton.TabIndex = 36
        Me.ExportButton.Text = "BACK AM.+REFRESH"
        '
        'ResetButton
        '
        Me.ResetButton.Location = New System.Drawing.Point(16, 670)
        Me.ResetButton.Name = "NButtonWFCopy"
        Me.ResetButton.Size = New System.Drawing.Size(172, 23)
        Me.ResetButton.TabIndex = 35
        Me.ResetButton.Text = "Clipboard shot > Word/ Paint"
        '
        'RadiusSpin
        '
        Me.RadiusSpin.DecimalPlaces = 2
        Me.RadiusSpin.Location = New System.Drawing.Point(124, 374)
        Me.RadiusSpin.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.RadiusSpin.Name = "NumericUpDown8"
        Me.RadiusSpin.Size = New System.Drawing.Size(55, 22)
        Me.RadiusSpin.TabIndex = 34
        Me.RadiusSpin.ThousandsSeparator = True
        Me.RadiusSpin.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'GapSpin
        '
        Me.GapSpin.DecimalPlaces = 2
        Me.GapSpin.Location = New System.Drawing.Point(40, 374)
        Me.GapSpin.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.GapSpin.Name = "NumericUpDown9"
        Me.GapSpin.Size = New System.Drawing.Size(55, 22)
        Me.GapSpin.TabIndex = 33
        Me.GapSpin.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'AngleSpin
        '
        Me.AngleSpin.DecimalPlaces = 2
        Me.AngleSpin.Location = New System.Drawing.Point(124, 348)
        Me.AngleSpin.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.AngleSpin.Name = "NumericUpDown10"
        Me.AngleSpin.Size = New System.Drawing.Size(55, 22)
        Me.AngleSpin.TabIndex = 32
        Me.AngleSpin.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'ApplyButton
        '
        Me.ApplyButton.Location = New System.Drawing.Point(16, 641)
        Me.ApplyButton.Name = "NButtonSave"
        Me.ApplyButton.Size = New System.Drawing.Size(172, 23)
        Me.ApplyButton.TabIndex = 31
        Me.ApplyButton.Text = "SAVE"
        Me.ApplyButton.UseVisualStyleBackColor = False
        '
        'ModeGroup
        '
        Me.ModeGroup.Controls.Add(Me.StackedRadio)
        Me.ModeGroup.Controls.Add(Me.ClusteredRadio)
        Me.ModeGroup.Controls.Add(Me.OffsetSpin)
        Me.ModeGroup.Controls.Add(Me.LegendLabel)
        Me.ModeGroup.ImageIndex = 0
        Me.ModeGroup.Location = New System.Drawing.Point(16, 300)
        Me.ModeGroup.Name = "NGroupBox8"
        Me.ModeGroup.Size = New System.Drawing.Size(117, 47)
        Me.ModeGroup.TabIndex = 30
        Me.ModeGroup.TabStop = False
        Me.ModeGroup.Text = "Bubble scale"
        '
        'StackedRadio
        '
        Me.StackedRadio.AutoSize = True
        Me.StackedRadio.Checked = True
        Me.StackedRadio.Location = New System.Drawing.Point(63, 21)
        Me.StackedRadio.Name = "NumericUpDown12"
        Me.StackedRadio.Size = New System.Drawing.Size(45, 21)
        Me.StackedRadio.TabIndex = 30
        Me.StackedRadio.TabStop = True
        Me.StackedRadio.Text = "Lin"
        Me.StackedRadio.UseVisualStyleBackColor = True
        '
        'ClusteredRadio
        '
        Me.ClusteredRadio.AutoSize = True
        Me.ClusteredRadio.Location = New System.Drawing.Point(17, 21)
        Me.ClusteredRadio.Name = "NumericUpDown11"
        Me.ClusteredRadio.Size = New System.Drawing.Size(45, 21)
        Me.ClusteredRadio.TabIndex = 29
        Me.ClusteredRadio.Text = "Sqrt"
        Me.ClusteredRadio.UseVisualStyleBackColor = True
        '
        'OffsetSpin
        '
        Me.OffsetSpin.DecimalPlaces = 2
        Me.OffsetSpin.Location = New System.Drawing.Point(94, 138)
        Me.OffsetSpin.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.OffsetSpin.Name = "RadioButton11"
        Me.OffsetSpin.Size = New System.Drawing.Size(64, 22)
        Me.OffsetSpin.TabIndex = 24
        Me.OffsetSpin.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.OffsetSpin.Visible = False
        '
        'LegendLabel
        '
        Me.LegendLabel.Location = New System.Drawing.Point(6, 142)
        Me.LegendLabel.Name = "RadioButton12"
        Me.LegendLabel.Size = New System.Drawing.Size(48, 16)
        Me.LegendLabel.TabIndex = 23
        Me.LegendLabel.Text = "        "
        Me.LegendLabel.Visible = False
        '
        'LinearRadio
        '
        Me.LinearRadio.AutoSize = True
        Me.LinearRadio.Location = New System.Drawing.Point(34, 512)
        Me.LinearRadio.Name = "LinearRadio"
        Me.LinearRadio.Size = New System.Drawing.Size(83, 21)
        Me.LinearRadio.TabIndex = 28
        Me.LinearRadio.Text = ""
        Me.LinearRadio.UseVisualStyleBackColor = True
        '
        'RadialRadio
        '
        Me.RadialRadio.AutoSize = True
        Me.RadialRadio.Checked = True
        Me.RadialRadio.Location = New System.Drawing.Point(34, 485)
        Me.RadialRadio.Name = "RadialRadio"
        Me.RadialRadio.Size = New System.Drawing.Size(83, 21)
        Me.RadialRadio.TabIndex = 27
        Me.RadialRadio.TabStop = True
        Me.RadialRadio.Text = ""
        Me.RadialRadio.UseVisualStyleBackColor = True
        '
        'CaptionLabel
        '
        Me.CaptionLabel.AutoSize = True
        Me.CaptionLabel.Location = New System.Drawing.Point(19, 461)
        Me.CaptionLabel.Name = "CaptionLabel"
        Me.CaptionLabel.Size = New System.Drawing.Size(72, 17)
        Me.CaptionLabel.TabIndex = 26
        Me.CaptionLabel.Text = ""
        '
        'ChoiceComboBox
        '
        Me.ChoiceComboBox.ListProperties.CheckBoxDataMember = ""
        Me.ChoiceComboBox.ListProperties.DataSource = Nothing
        Me.ChoiceComboBox.ListProperties.DisplayMember = ""
        Me.ChoiceComboBox.Location = New System.Drawing.Point(76, 458)
        Me.ChoiceComboBox.Name = "ChoiceComboBox"
        Me.ChoiceComboBox.Size = New System.Drawing.Size(115, 21)
        Me.ChoiceComboBox.TabIndex = 25
        '
        'OptionsGroup
        '
        Me.OptionsGroup.Controls.Add(Me.WidthSpin)
        Me.OptionsGroup.Controls.Add(Me.HeightSpin)
        Me.OptionsGroup.Controls.Add(Me.DepthSpin)
        Me.OptionsGroup.Controls.Add(Me.ScaleLabel)
        Me.OptionsGroup.Controls.Add(Me.ValueLabel)
        Me.OptionsGroup.Controls.Add(Me.UnitLabel)
        Me.OptionsGroup.ImageIndex = 0
        Me.OptionsGroup.Location = New System.Drawing.Point(16, 64)
        Me.OptionsGroup.Name = "NGroupBox7"
        Me.OptionsGroup.Size = New System.Drawing.Size(172, 93)
        Me.OptionsGroup.TabIndex = 20
        Me.OptionsGroup.TabStop = False
        Me.OptionsGroup.Text = "Axis range"
        '
        'WidthSpin
        '
        Me.WidthSpin.DecimalPlaces = 2
        Me.WidthSpin.Location = New System.Drawing.Point(94, 64)
        Me.WidthSpin.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.WidthSpin.Name = "WidthSpin"
        Me.WidthSpin.Size = New System.Drawing.Size(64, 22)
        Me.WidthSpin.TabIndex = 7
        Me.WidthSpin.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'HeightSpin
        '
        Me.HeightSpin.DecimalPlaces = 2
        Me.HeightSpin.Location = New System.Drawing.Point(94, 40)
        Me.HeightSpin.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.HeightSpin.Minimum = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.HeightSpin.Name = "HeightSpin"
        Me.HeightSpin.Size = New System.Drawing.Size(64, 22)
        Me.HeightSpin.TabIndex = 6
        '
        'DepthSpin
        '
        Me.DepthSpin.Cursor = System.Windows.Forms.Cursors.Default
        Me.DepthSpin.DecimalPlaces = 2
        Me.DepthSpin.Location = New System.Drawing.Point(94, 16)
        Me.DepthSpin.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.DepthSpin.Minimum = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.DepthSpin.Name = "DepthSpin"
        Me.DepthSpin.Size = New System.Drawing.Size(64, 22)
        Me.DepthSpin.TabIndex = 5
        '
        'ScaleLabel
        '
        Me.ScaleLabel.Location = New System.Drawing.Point(6, 68)
        Me.ScaleLabel.Name = "Label14"
        Me.ScaleLabel.Size = New System.Drawing.Size(48, 16)
        Me.ScaleLabel.TabIndex = 2
        Me.ScaleLabel.Text = "         "
        '
        'ValueLabel
        '
        Me.ValueLabel.Location = New System.Drawing.Point(6, 44)
        Me.ValueLabel.Name = "Label13"
        Me.ValueLabel.Size = New System.Drawing.Size(56, 16)
        Me.ValueLabel.TabIndex = 1
        Me.ValueLabel.Text = "        "
        '
        'UnitLabel
        '
        Me.UnitLabel.Location = New System.Drawing.Point(6, 20)
        Me.UnitLabel.Name = "Label10"
        Me.UnitLabel.Size = New System.Drawing.Size(64, 16)
        Me.UnitLabel.TabIndex = 0
        Me.UnitLabel.Text = "        "
        '
        'TitleLabel
        '
        Me.TitleLabel.Location = New System.Drawing.Point(101, 376)
        Me.TitleLabel.Name = "Label9"
        Me.TitleLabel.Size = New System.Drawing.Size(17, 17)
        Me.TitleLabel.TabIndex = 19
        Me.TitleLabel.Text = "%"
        '
        'SubtitleLabel
        '
        Me.SubtitleLabel.Location = New System.Drawing.Point(17, 376)
        Me.SubtitleLabel.Name = "Label8"
        Me.SubtitleLabel.Size = New System.Drawing.Size(17, 17)
        Me.SubtitleLabel.TabIndex = 17
        Me.SubtitleLabel.Text = "%"
        '
        'FooterLabel
        '
        Me.FooterLabel.Location = New System.Drawing.Point(101, 350)
        Me.FooterLabel.Name = "Label6"
        Me.FooterLabel.Size = New System.Drawing.Size(17, 17)
        Me.FooterLabel.TabIndex = 15
        Me.FooterLabel.Text = "%"
        '
        'NoteLabel
        '
        Me.NoteLabel.Location = New System.Drawing.Point(19, 350)
        Me.NoteLabel.Name = "Label4"
        Me.NoteLabel.Size = New System.Drawing.Size(80, 17)
        Me.NoteLabel.TabIndex = 14
        Me.NoteLabel.Text = "Non-selected"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(19, 429)
        Me.Label17.Name = "Label3"
        Me.Label17.Size = New System.Drawing.Size(30, 17)
        Me.Label17.TabIndex = 46
        Me.Label17.Text = "Axis"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(100, 429)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(33, 17)
        Me.Label18.TabIndex = 47
        Me.Label18.Text = "Label"
        '
        'Form3Dbubble
        '
        Me.ClientSize = New System.Drawing.Size(1182, 646)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.WinFormChartControl)
        Me.Controls.Add(Me.ThirdChartPreview)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form3Dbubble"
        Me.Text = "Bubble chart"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.MaxBubNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MinBubNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LabelVisGroup.ResumeLayout(False)
        Me.LabelVisGroup.PerformLayout()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupYZ.ResumeLayout(False)
        Me.GroupYZ.PerformLayout()
        CType(Me.YzPlaneValueNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RangeGroup.ResumeLayout(False)
        Me.RangeGroup.PerformLayout()
        CType(Me.MaxSpin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RangeValueSpin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SpacingGroup.ResumeLayout(False)
        Me.SpacingGroup.PerformLayout()
        CType(Me.XyPlaneValueNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DataGroup.ResumeLayout(False)
        Me.DataGroup.PerformLayout()
        CType(Me.MinSpin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadiusSpin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GapSpin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AngleSpin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ModeGroup.ResumeLayout(False)
        Me.ModeGroup.PerformLayout()
        CType(Me.OffsetSpin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OptionsGroup.ResumeLayout(False)
        CType(Me.WidthSpin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HeightSpin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DepthSpin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WinFormChartControl As Nevron.Chart.WinForm.NChartControl
    Friend WithEvents ThirdChartPreview As Nevron.Chart.NChartPreviewControl
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents MaxBubNumericUpDown As Nevron.UI.WinForm.Controls.NNumericUpDown
    Friend WithEvents MinBubNumericUpDown As Nevron.UI.WinForm.Controls.NNumericUpDown
    Friend WithEvents LabelVisGroup As Nevron.UI.WinForm.Controls.NGroupBox
    Friend WithEvents LabHide As System.Windows.Forms.RadioButton
    Friend WithEvents LabShow As System.Windows.Forms.RadioButton
    Friend WithEvents NumericUpDown4 As Nevron.UI.WinForm.Controls.NNumericUpDown
    Friend WithEvents GroupYZ As Nevron.UI.WinForm.Controls.NGroupBox
    Friend WithEvents YzOn As System.Windows.Forms.RadioButton
    Friend WithEvents YzOff As System.Windows.Forms.RadioButton
    Friend WithEvents NumericUpDown6 As Nevron.UI.WinForm.Controls.NNumericUpDown
    Friend WithEvents ShowRadio As System.Windows.Forms.RadioButton
    Friend WithEvents HideRadio As System.Windows.Forms.RadioButton
    Friend WithEvents RangeValueSpin As Nevron.UI.WinForm.Controls.NNumericUpDown
    Friend WithEvents XyOn As System.Windows.Forms.RadioButton
    Friend WithEvents XyOff As System.Windows.Forms.RadioButton
    Friend WithEvents NumericUpDown3 As Nevron.UI.WinForm.Controls.NNumericUpDown
    Friend WithEvents SpacingValueLabel As System.Windows.Forms.Label
    Friend WithEvents PercentRadio As System.Windows.Forms.RadioButton
    Friend WithEvents AbsoluteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents DataGridView0 As System.Windows.Forms.DataGridView
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents StackedRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ClusteredRadio As System.Windows.Forms.RadioButton
    Friend WithEvents LinearRadio As System.Windows.Forms.RadioButton
    Friend WithEvents RadialRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ChoiceComboBox As Nevron.UI.WinForm.Controls.NComboBox
    Friend WithEvents SubtitleLabel As System.Windows.Forms.Label
End Class
