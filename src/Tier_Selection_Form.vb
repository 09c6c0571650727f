' Takes the tier size the import uses (AppState.elr(48)); back answers Dialog_Choice 15.
Partial Class Tier_Selection_Form

    Private Sub Tier_Selection_Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TierBox.Minimum = 1
        TierBox.Value = Math.Max(1, CDec(AppState.elr(48)))
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        AppState.elr(48) = CInt(TierBox.Value)
        Me.Close()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        AppState.Dialog_Choice = 15
        Me.Close()
    End Sub

End Class
