' Edits the term the callers leave in AppState.ekz(10). OK answers ReadMode 622 (623 in the
' mode MainForm10.30 sets in ekz(8)) and asks for a refresh through StateValues(8); back answers 3.
' Callers size the window and its DetailPanel before showing it.
Partial Class InputDialog

    Private Sub InputDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Closed with no answer (Alt+F4), it answers 3 as back does, not a 622 an earlier edit left.
        AppState.ReadMode = 3
        ValueBox.Text = AppState.ekz(10)
        ' MainForm10Tables' grid item in these two modes (ekz(11)) leaves its entry in ekz(12), as its twin copies it into ekz(10).
        If AppState.ekz(11) = StringTable2.GetString(858460071) Or AppState.ekz(11) = StringTable2.GetString(858460085) Then ValueBox.Text = AppState.ekz(12)
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        AppState.ekz(10) = Trim(ValueBox.Text)
        If AppState.ekz(8) = StringTable2.GetString(858485440) Then
            AppState.ReadMode = 623
        Else
            AppState.ReadMode = 622
        End If
        AppState.StateValues(8) = "UPDATE"
        Me.Close()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        AppState.ReadMode = 3
        Me.Close()
    End Sub

End Class
