' Shows the table the caller has just written (the database table named by
' StringTable2 id 858431883) in a grid, under the report title MainForm.3 and MainForm10.41
' build for it in AppState.ReportTitle.
Partial Class TableViewerForm

    Private Sub TableViewerForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = AppState.ReportTitle
        TableGrid.DataSource = AppState.QueryTable("SELECT * FROM [" & StringTable2.GetString(858431883).Replace("]", "]]") & "]")
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Me.Close()
    End Sub

End Class
