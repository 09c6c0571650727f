' Shows the item the caller leaves in AppState.ekz(20) before it redraws.
Partial Class ChartOptionsForm

    Private Sub ChartOptionsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ItemLabel.Text = AppState.ekz(20)
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Me.Close()
    End Sub

End Class
