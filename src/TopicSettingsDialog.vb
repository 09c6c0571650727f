' The topic model settings: shows documents, words and tokens (eqa, eqb, eqc) and edits
' beta, alpha, sweeps and topics (eqe, eqf, eqg, eqh). Back answers ReadMode 3.
Partial Class TopicSettingsDialog

    Private Sub TopicSettingsDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CountsLabel.Text = CStr(AppState.eqa) & " / " & CStr(AppState.eqb) & " / " & CStr(AppState.eqc)
        BetaBox.DecimalPlaces = 3 : BetaBox.Increment = 0.01D : BetaBox.Maximum = 100
        AlphaBox.DecimalPlaces = 3 : AlphaBox.Increment = 0.01D : AlphaBox.Maximum = 100
        IterationsBox.Maximum = Short.MaxValue : IterationsBox.Minimum = 1
        TopicsBox.Maximum = 1000 : TopicsBox.Minimum = 1
        BetaBox.Value = CDec(AppState.eqe)
        AlphaBox.Value = CDec(AppState.eqf)
        IterationsBox.Value = Math.Max(1, CDec(AppState.eqg))
        TopicsBox.Value = Math.Max(1, CDec(AppState.eqh))
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        AppState.eqe = BetaBox.Value
        AppState.eqf = AlphaBox.Value
        AppState.eqg = CShort(IterationsBox.Value)
        AppState.eqh = CInt(TopicsBox.Value)
        Me.Close()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        AppState.ReadMode = 3
        Me.Close()
    End Sub

End Class
