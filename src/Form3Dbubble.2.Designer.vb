Partial Class Form3Dbubble
    Inherits System.Windows.Forms.Form

    Friend WithEvents previewChart1 As Nevron.Chart.NChartPreviewControl
    Friend WithEvents SecondaryChartPreview As Nevron.Chart.NChartPreviewControl
    Friend WithEvents ChartControlEditor As Nevron.Chart.NChartControlEditorUC
    Private WithEvents TitleLabel As System.Windows.Forms.Label
    Private WithEvents label3 As System.Windows.Forms.Label
    Private WithEvents FooterLabel As System.Windows.Forms.Label
    Private WithEvents NoteLabel As System.Windows.Forms.Label
    Private WithEvents OptionsGroup As Nevron.UI.WinForm.Controls.NGroupBox
    Private WithEvents WidthSpin As Nevron.UI.WinForm.Controls.NNumericUpDown
    Private WithEvents HeightSpin As Nevron.UI.WinForm.Controls.NNumericUpDown
    Private WithEvents DepthSpin As Nevron.UI.WinForm.Controls.NNumericUpDown
    Private WithEvents ScaleLabel As System.Windows.Forms.Label
    Private WithEvents ValueLabel As System.Windows.Forms.Label
    Private WithEvents UnitLabel As System.Windows.Forms.Label
    Private WithEvents CaptionLabel As System.Windows.Forms.Label
    Private WithEvents predefinedStyleSheetComboBox As Nevron.UI.WinForm.Controls.NComboBox
    Private WithEvents ModeGroup As Nevron.UI.WinForm.Controls.NGroupBox
    Private WithEvents OffsetSpin As Nevron.UI.WinForm.Controls.NNumericUpDown
    Private WithEvents LegendLabel As System.Windows.Forms.Label
    Private WithEvents ApplyButton As Nevron.UI.WinForm.Controls.NButton
    Private WithEvents AngleSpin As Nevron.UI.WinForm.Controls.NNumericUpDown
    Private WithEvents RadiusSpin As Nevron.UI.WinForm.Controls.NNumericUpDown
    Private WithEvents GapSpin As Nevron.UI.WinForm.Controls.NNumericUpDown
    Private WithEvents ResetButton As Nevron.UI.WinForm.Controls.NButton
    Private WithEvents ExportButton As Nevron.UI.WinForm.Controls.NButton
    Private WithEvents label8 As System.Windows.Forms.Label
    Friend WithEvents dataGridView1 As System.Windows.Forms.DataGridView
    Private WithEvents DataGroup As Nevron.UI.WinForm.Controls.NGroupBox
    Private WithEvents MinSpin As Nevron.UI.WinForm.Controls.NNumericUpDown
    Private WithEvents MinLabel As System.Windows.Forms.Label
    Private WithEvents RangeGroup As Nevron.UI.WinForm.Controls.NGroupBox
    Private WithEvents MaxSpin As Nevron.UI.WinForm.Controls.NNumericUpDown
    Friend WithEvents xzOffRadio As System.Windows.Forms.RadioButton
    Private WithEvents numericUpDown5 As Nevron.UI.WinForm.Controls.NNumericUpDown
    Private WithEvents PaddingLabel As System.Windows.Forms.Label
    Private WithEvents SpacingGroup As Nevron.UI.WinForm.Controls.NGroupBox
End Class
