' Shown by the licence check when neither key file exists; it only informs. The check itself
' stays with AppState.CheckLicenseOnStartup.
Partial Class SetupForm

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Me.Close()
    End Sub

End Class
