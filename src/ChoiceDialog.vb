' Starts a new run in MainForm7 (all variables or not); back leaves ReadMode 3.
Partial Class ChoiceDialog

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        AppState.ReadMode = 0
        Me.Close()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        AppState.ReadMode = 3
        Me.Close()
    End Sub

End Class
