' Picks the text file to cut into segments: it leaves the file in AppState.FilePath and the
' segments in SegmentList / SegmentCount (SegmentMode 1). Back leaves no segments.
Partial Class FormSegmenter

    Private Sub BrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        Using dialog As New OpenFileDialog
            If dialog.ShowDialog(Me) = DialogResult.OK Then FileBox.Text = dialog.FileName
        End Using
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        If Not System.IO.File.Exists(FileBox.Text) Then Exit Sub
        AppState.FilePath = FileBox.Text
        AppState.SegmentList.Clear()
        AppState.SegmentList.Add(FileBox.Text)
        AppState.SegmentCount = AppState.SegmentList.Count
        AppState.SegmentMode = 1
        Me.Close()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        AppState.SegmentCount = 0
        Me.Close()
    End Sub

End Class
