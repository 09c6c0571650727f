' Before a topic run: shows the word and token counts (ekz(5), ekz(6)), takes the number
' of topics (ela) and whether to run on all the corpus (ReadMode 1) or by a variable (2); back 3.
Partial Class TopicRunDialog

    Private Sub TopicRunDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CountsLabel.Text = Trim(AppState.ekz(5)) & " / " & Trim(AppState.ekz(6))
        TopicsBox.Minimum = 1
        TopicsBox.Value = If(AppState.erj, 20, 10)
        FirstOption.Checked = True
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        AppState.elm = 0
        AppState.ela = CInt(TopicsBox.Value)
        AppState.ReadMode = If(SecondOption.Checked, 2, 1)
        Me.Close()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        AppState.ReadMode = 3
        Me.Close()
    End Sub

End Class
