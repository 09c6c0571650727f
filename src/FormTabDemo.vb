' Chooses the demo corpus by language (the same items as MainForm8's language list) and
' leaves the choice in AppState.ekz(19). OK answers ReadMode 131 when MainForm8 opens it as a
' dialog of its own (DialogOpen), else 55.
Partial Class FormTabDemo

    Private Sub FormTabDemo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DemoCombo.Items.Add(StringTable2.GetString(858351330))
        DemoCombo.Items.Add(StringTable2.GetString(858351305))
        DemoCombo.Items.Add(StringTable2.GetString(858351358))
        DemoCombo.Items.Add(StringTable2.GetString(858351340))
        DemoCombo.Items.Add(StringTable2.GetString(858361886))
        DemoCombo.Items.Add(StringTable2.GetString(858362094))
        DemoCombo.SelectedIndex = 0
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        AppState.ekz(19) = DemoCombo.Text
        AppState.ReadMode = If(AppState.DialogOpen, 131, 55)
        Me.Close()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        AppState.ReadMode = 0
        Me.Close()
    End Sub

End Class
