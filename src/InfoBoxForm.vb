' The notice MainForm shows after an export; AppState.FormIsOpen is True while it is open.
Partial Class InfoBoxForm

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Me.Close()
    End Sub

End Class
