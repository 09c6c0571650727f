' Asks which of three runs to make. The answer (1 to 3, 0 for back) goes to SelectedOption,
' which MainForm9 reads, and ClusteringChoice, which MainForm8 reads.
Partial Class ConfirmDialog

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Dim choice As Integer = 1
        If SecondOption.Checked Then choice = 2
        If ThirdOption.Checked Then choice = 3
        AppState.SelectedOption = choice
        AppState.ClusteringChoice = choice
        Me.Close()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        AppState.SelectedOption = 0
        AppState.ClusteringChoice = 0
        Me.Close()
    End Sub

End Class
