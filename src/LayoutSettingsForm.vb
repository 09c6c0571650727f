' The settings of the force layout (LayoutExpField, LayoutRadius, LayoutIterations), which
' the caller presets; back answers ReadMode 3.
Partial Class LayoutSettingsForm

    Private Sub LayoutSettingsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        IterationsBox.Maximum = 100000
        ExpFieldBox.Value = AppState.LayoutExpField
        RadiusBox.Value = AppState.LayoutRadius
        IterationsBox.Value = AppState.LayoutIterations
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        AppState.LayoutExpField = CInt(ExpFieldBox.Value)
        AppState.LayoutRadius = CInt(RadiusBox.Value)
        AppState.LayoutIterations = CInt(IterationsBox.Value)
        Me.Close()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        AppState.ReadMode = 3
        Me.Close()
    End Sub

End Class
