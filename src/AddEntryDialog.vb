' Asked during the corpus set-up (mode in AppState.ekz(20)): OK goes on with the step, back
' answers ReadMode 564, which skips it.
Partial Class AddEntryDialog

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Me.Close()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        AppState.ReadMode = 564
        Me.Close()
    End Sub

End Class
