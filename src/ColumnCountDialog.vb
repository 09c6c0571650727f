' Takes the number of columns MainForm9 analyses (AppState.eqh); back answers ReadMode 3.
Partial Class ColumnCountDialog

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        AppState.eqh = CInt(ColumnsBox.Value)
        Me.Close()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        AppState.ReadMode = 3
        Me.Close()
    End Sub

End Class
