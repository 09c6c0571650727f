' The settings dialog the callers drive through AppState.DialogMode. OK sets DialogFlag;
' back clears it and answers ReadMode 999.
Partial Class SettingsDialog

    Private Sub SettingsDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ModeLabel.Text = CStr(AppState.DialogMode)
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        AppState.DialogFlag = True
        Me.Close()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        AppState.DialogFlag = False
        AppState.ReadMode = 999
        Me.Close()
    End Sub

End Class
