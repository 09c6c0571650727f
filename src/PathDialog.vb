' Chooses the dictionary (AppState.BestDictionary: 1 the program's, 2 the personal one).
' Back answers 15 in ReportOR and StatusCode, which the two callers read.
Partial Class PathDialog

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        AppState.BestDictionary = If(SecondOption.Checked, 2, 1)
        Me.Close()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        AppState.ReportOR = 15
        AppState.StatusCode = 15
        Me.Close()
    End Sub

End Class
