Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    Public WithEvents RunButton As System.Windows.Forms.Button
    Public WithEvents StopButton As System.Windows.Forms.Button
    Public WithEvents ResetButton As System.Windows.Forms.Button
    Public WithEvents BayesButton As System.Windows.Forms.Button
    Public WithEvents OptionsGroup As System.Windows.Forms.GroupBox
    Public WithEvents BrowseButton As System.Windows.Forms.Button
    Public WithEvents ExportButton As System.Windows.Forms.Button
    Public WithEvents SentenceButton As System.Windows.Forms.Button
    Public WithEvents SaveButton As System.Windows.Forms.Button
    Public WithEvents ClusterOptionsButton As System.Windows.Forms.Button
    Public WithEvents PreviewGroup As System.Windows.Forms.GroupBox
    Public WithEvents ChartTypeCombo As System.Windows.Forms.ComboBox
    Public WithEvents TitleTextBox As System.Windows.Forms.TextBox
    Public WithEvents ColorButton As System.Windows.Forms.Button
    Public WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents PageCombo As System.Windows.Forms.ComboBox
    Public WithEvents ZoomButton As System.Windows.Forms.Button
    Public WithEvents ResizeButton As System.Windows.Forms.Button
    Public WithEvents RotateButton As System.Windows.Forms.Button

    Public WithEvents ExitButton As System.Windows.Forms.Button
    Public WithEvents IconImages As System.Windows.Forms.ImageList
    Public WithEvents AboutButton As System.Windows.Forms.Button
    Public WithEvents PrintSetup As System.Windows.Forms.PrintDialog
    Public WithEvents FontButton As System.Windows.Forms.Button
    Public WithEvents LastTwentyButton As System.Windows.Forms.Button
    Public WithEvents ExportPdfButton As System.Windows.Forms.Button
    Public WithEvents LinearRadio As System.Windows.Forms.RadioButton
    Public WithEvents LogRadio As System.Windows.Forms.RadioButton
    Public WithEvents ApplyButton As System.Windows.Forms.Button
    Public WithEvents ColorPicker As System.Windows.Forms.ColorDialog
    Public WithEvents ResetColorButton As System.Windows.Forms.Button
    Public WithEvents DefaultsButton As System.Windows.Forms.Button
    Public WithEvents UndoButton As System.Windows.Forms.Button
    Public WithEvents LegendGroup As System.Windows.Forms.GroupBox
    Public WithEvents LegendCombo As System.Windows.Forms.ComboBox
    Public WithEvents FontCombo As System.Windows.Forms.ComboBox
    Public WithEvents RefreshTimer As System.Windows.Forms.Timer
    Public WithEvents LineStyleCombo As System.Windows.Forms.ComboBox
    Public WithEvents OpenDialog As System.Windows.Forms.OpenFileDialog
    Public WithEvents SaveDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents ThemeCombo As System.Windows.Forms.ComboBox
End Class
