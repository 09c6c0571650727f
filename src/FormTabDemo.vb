' Chooses the corpus file and its language (the same items as MainForm8's language list).
' Opened as a dialog of its own (DialogOpen, set by MainForm8.9; MainForm8.6 clears it as
' FromDemo), OK leaves the file in AppState.FilePath, the language as LanguageChoice 1 to 6
' (MainForm8.7 reads it; MainForm8.6 numbers these items alike) and answers ReadMode 131; else
' (MainForm8.6) it leaves the language in ekz(19), the file name in ekz(20) (MainForm8.6 finds it
' in that language's folder) and answers 55.
Partial Class FormTabDemo

    Private Sub FormTabDemo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Closed with no answer (Alt+F4), it answers 0 as back does, not a 131 an open refused after it left.
        AppState.ReadMode = 0
        DemoCombo.Items.Add(StringTable2.GetString(858351330))
        DemoCombo.Items.Add(StringTable2.GetString(858351305))
        DemoCombo.Items.Add(StringTable2.GetString(858351358))
        DemoCombo.Items.Add(StringTable2.GetString(858351340))
        DemoCombo.Items.Add(StringTable2.GetString(858361886))
        DemoCombo.Items.Add(StringTable2.GetString(858362094))
        DemoCombo.SelectedIndex = 0
    End Sub

    Private Sub BrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        Using dialog As New OpenFileDialog
            If dialog.ShowDialog(Me) = DialogResult.OK Then FileBox.Text = dialog.FileName
        End Using
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        If AppState.DialogOpen Then
            AppState.FilePath = FileBox.Text
            AppState.LanguageChoice = DemoCombo.SelectedIndex + 1
            AppState.ReadMode = 131
        Else
            AppState.ekz(19) = DemoCombo.Text
            AppState.ekz(20) = System.IO.Path.GetFileName(FileBox.Text)
            AppState.ReadMode = 55
        End If
        Me.Close()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        AppState.ReadMode = 0
        Me.Close()
    End Sub

End Class
