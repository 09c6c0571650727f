' The small window the program uses two ways: as a progress / wait notice (Show, Refresh, work,
' Close) and as a three-way choice (ShowDialog). The choice comes back in AppState.ReadMode:
' 1, 2 or 3 for the option picked (the third is the callers' "back"); OK with none picked is 3.
' Where a caller hides OK, picking an option answers at once; else OK answers. The options are
' no tab stops, so that the focus a shown window gives its first control never picks one.
Partial Class MainForm2

    Private Sub Option_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FirstOption.Click, SecondOption.Click, ThirdOption.Click
        If Not OkButton.Visible Then OkButton_Click(sender, e)
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        If FirstOption.Checked Then
            AppState.ReadMode = 1
        ElseIf SecondOption.Checked Then
            AppState.ReadMode = 2
        Else
            AppState.ReadMode = 3
        End If
        FirstOption.Checked = False : SecondOption.Checked = False : ThirdOption.Checked = False
        Me.Close()
    End Sub

End Class
