' The selection grid MainForm8 opens; back answers ReadMode 7115.
Partial Class FormSelGrid

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Me.Close()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        AppState.ReadMode = 7115
        Me.Close()
    End Sub

End Class
