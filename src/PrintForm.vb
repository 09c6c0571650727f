' Prints the report title the caller leaves in AppState.PrintTitle.
Partial Class PrintForm

    Private WithEvents _document As New System.Drawing.Printing.PrintDocument

    Private Sub PrintForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TitleLabel.Text = AppState.PrintTitle
    End Sub

    Private Sub PrintButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        Using dialog As New PrintDialog
            dialog.Document = _document
            If dialog.ShowDialog(Me) = DialogResult.OK Then _document.Print()
        End Using
    End Sub

    Private Sub _document_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles _document.PrintPage
        e.Graphics.DrawString(TitleLabel.Text, TitleLabel.Font, Brushes.Black, e.MarginBounds.Location)
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Me.Close()
    End Sub

End Class
