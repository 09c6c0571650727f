' Two-way choice: ReadMode 1 or 2 for the option taken; back gives ReadMode 3 and ExitCode 3.
Partial Class SelectionDialog

    Private Sub SelectionDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Closed with no answer (Alt+F4), it answers 3 as back does, not the pick an earlier ask left.
        AppState.ReadMode = 3
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        If SecondOption.Checked Then
            AppState.ReadMode = 2
        Else
            AppState.ReadMode = 1
        End If
        Me.Close()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        AppState.ReadMode = 3
        AppState.ExitCode = 3
        Me.Close()
    End Sub

End Class
