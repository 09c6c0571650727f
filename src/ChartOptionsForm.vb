' Shows the item the caller leaves in AppState.ekz(20) before it redraws, under the report title
' MainForm10.17 builds for it in AppState.ReportTitle (as MainForm10.42 does PrintTitle for PrintForm).
Partial Class ChartOptionsForm

    Private Sub ChartOptionsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = AppState.ReportTitle
        ItemLabel.Text = AppState.ekz(20)
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Me.Close()
    End Sub

End Class
