' Confirms the text build MainForm8 starts; back answers StopRecursion 3.
Partial Class TextBuilder

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Me.Close()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        AppState.StopRecursion = 3
        Me.Close()
    End Sub

End Class
