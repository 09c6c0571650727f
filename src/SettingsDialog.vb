' The settings dialog DataImportModule.7 opens before its closing steps: back answers ReadMode
' 999, which makes the caller leave with its working tables in place.
Partial Class SettingsDialog

    Private Sub SettingsDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ModeLabel.Text = CStr(AppState.DialogMode)
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Me.Close()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        AppState.ReadMode = 999
        Me.Close()
    End Sub

End Class
