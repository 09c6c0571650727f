' Asks which of three runs to make. The answer (1 to 3, 0 for back) goes to ClusteringChoice,
' which MainForm8 reads (MainForm9 reads it as SelectedOption).
Partial Class ConfirmDialog

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Dim choice As Integer = 1
        If SecondOption.Checked Then choice = 2
        If ThirdOption.Checked Then choice = 3
        AppState.ClusteringChoice = choice
        Me.Close()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        AppState.ClusteringChoice = 0
        Me.Close()
    End Sub

End Class
