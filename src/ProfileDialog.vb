' Names the analysis profile (AppState.ProfileName); back answers ExitCode 4.
Partial Class ProfileDialog

    Private Sub ProfileDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ProfileBox.Text = AppState.ProfileName
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        AppState.ProfileName = Trim(ProfileBox.Text)
        Me.Close()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        AppState.ExitCode = 4
        Me.Close()
    End Sub

End Class
