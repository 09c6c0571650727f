' Takes a registration key and hands it to the program's own activation
' (AppState.ExecuteActivationScript); nothing here decides whether the key is good.
Partial Class KeyEntryDialog

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Dim key As String = Trim(KeyBox.Text)
        If AppState.ExecuteActivationScript(key) Then Me.Close()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        Me.Close()
    End Sub

End Class
