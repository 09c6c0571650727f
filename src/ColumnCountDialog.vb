' Takes the number of columns MainForm9 analyses (AppState.eqh), at most the table's columns
' MainForm9 leaves in eqb, starting from the count it proposes in emr; back answers ReadMode 3.
Partial Class ColumnCountDialog

    Private Sub ColumnCountDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ColumnsBox.Maximum = Math.Max(ColumnsBox.Minimum, AppState.eqb)
        ColumnsBox.Value = Math.Min(ColumnsBox.Maximum, Math.Max(ColumnsBox.Minimum, AppState.emr))
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        AppState.eqh = CInt(ColumnsBox.Value)
        Me.Close()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        AppState.ReadMode = 3
        Me.Close()
    End Sub

End Class
