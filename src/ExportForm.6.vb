Partial Friend NotInheritable Class ExportForm
    Inherits System.Windows.Forms.Form

    ' The controls InitializeComponent creates, under the names the code reads them by. The close
    ' button is actionButton: the exit button of the field block in ExportForm.vb.
    Private Function GetItemListBox() As ListBox
        Return itemListBox
    End Function

    Private Function GetItemListView() As ListView
        Return itemListView
    End Function

    Private Function GetVolumeTrackBar() As TrackBar
        Return volumeTrackBar
    End Function

    Private Function GetFirstLabel() As Label
        Return firstLabel
    End Function

    Private Function GetCloseButton() As Button
        Return actionButton
    End Function

    Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles actionButton.Click
        Close()
    End Sub

    ''' <summary>
    ''' Fills the check list again from the item table that ReloadChecklist has just rebuilt.
    ''' </summary>
    Private Sub AzzeraList()
        itemListView.Items.Clear()
        itemListView.Columns.Clear()
        Dim loader As New ColumnLoader()
        loader.LoadColumns(itemListView, "SELECT * FROM [" & StringTable2.GetString(858405609) & "]", String.Empty)
    End Sub

    ''' <summary>
    ''' The co-occurrence step of the network page and the dendrogram (MainForm10.20 does the same
    ''' inline): the case-by-case counts and the case frequencies from the queries ExportReport
    ''' reads around this call, the cosine similarity count / (sqrt(f1) * sqrt(f2)) one row up in
    ''' similarity, and the distances 1 - similarity packed column by column from slot 1. All
    ''' arrays are 1-based.
    ''' </summary>
    Private Sub BuildCooccurrenceMatrix(ByVal caseCount As Integer, ByVal itemCount As Integer, ByRef similarity(,) As Double, ByRef distances() As Double, ByRef cooccurrences(,) As Long, ByRef names() As String, ByRef frequencies() As Integer)
        Dim crossTable As DataTable = AppState.QueryTable(StringTable2.awk(858762710))
        Dim countTable As DataTable = AppState.QueryTable(StringTable2.awk(858765635))
        Dim row, column, slot As Integer
        ReDim cooccurrences(caseCount, caseCount)
        ReDim frequencies(caseCount)
        ReDim Preserve names(itemCount)
        For row = 0 To crossTable.Rows.Count - 1
            For column = 1 To crossTable.Columns.Count - 2
                If row + 1 <> column Then cooccurrences(row + 1, column) = CLng(crossTable.Rows(row)(column))
            Next
        Next
        For row = 0 To countTable.Rows.Count - 1
            frequencies(row + 1) = CInt(countTable.Rows(row)(1))
        Next
        similarity = New Double(caseCount, caseCount) {}
        For row = 2 To caseCount
            For column = 1 To row - 1
                similarity(row - 1, column) = cooccurrences(row, column) / (Math.Sqrt(frequencies(row)) * Math.Sqrt(frequencies(column)))
            Next
        Next
        ReDim distances(caseCount * (caseCount - 1) \ 2)
        slot = 1
        For column = 1 To caseCount - 1
            For row = column To caseCount - 1
                distances(slot) = 1 - similarity(row, column)
                slot += 1
            Next
        Next
    End Sub

End Class
