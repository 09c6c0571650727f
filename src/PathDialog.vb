' Chooses the dictionary (AppState.BestDictionary: 1 the program's, 2 the personal one).
' Back answers 15 in ReportOR, StatusCode, DialogCode and StepCode (MainForm8.5, .6, .7, .9 read one each).
Partial Class PathDialog

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        AppState.BestDictionary = If(SecondOption.Checked, 2, 1)
        Me.Close()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        AppState.ReportOR = 15
        AppState.StatusCode = 15
        AppState.DialogCode = 15
        AppState.StepCode = 15
        Me.Close()
    End Sub

End Class
