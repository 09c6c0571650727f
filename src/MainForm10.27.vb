' Builds what the form shows from database queries run through AppState: pivot grids in
' RecordsGrid, a styled column grid, a row-numbered pivot, and an exported text report that is
' opened once it is written. Every query goes through AppState.ProbePath, which each step sets
' just before calling ExecuteSql, GetDataTable or GetCount. That shared field must therefore be
' assigned immediately before each call. The pivot loaders read AppState.QueryText after
' BuildPivotQuery runs, and they drop their temporary tables before the SQL that creates them.
' ShowTabTables hands values to a modal form through AppState.SelectedNames and AppState.ekz and
' clears them afterwards.
Imports System.IO
Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class MainForm10
    Inherits Form

    ''' <summary>
    ''' Writes a report for the name in _selectedName. The steps are: build a temporary table from
    ''' that name, ask for a save path, then append header lines and one block per temporary-table
    ''' row with matched words wrapped in marker strings. Any exit after the table is built drops it
    ''' again, whether the user cancels or the report finishes.
    ''' </summary>
    Private Sub ExportReport3()
        Dim profileName, baseName, fileName, reportName As String
        Dim saveDialog As SaveFileDialog
        Dim header As String
        Dim reportTable As DataTable
        Dim defaultName As String
        Dim position, rowIndex, wordCount As Integer
        Dim columnCount As Integer
        Dim contextText As String
        Dim columnTable, wordsTable As DataTable
        Dim hasModalities As Short
        Dim recordId As Integer
        Dim tableName As String

        ' With no selection nothing is queried or written; only a message is shown.
        If _selectedName = String.Empty Then
            MsgBox(StringTable2.GetString(858474220))
        Else
            ' ekz(4) holds the selection so the later SQL strings, the file name and the report
            ' header all read the same value.
            AppState.ekz(4) = _selectedName
            tableName = StringTable2.GetString(858474165)
            ' Dropping first lets the following SQL create the table again without colliding with
            ' one left over from an earlier run.
            AppState.DropTable(tableName)
            AppState.ProbePath = StringTable2.GetString(858474120) & AppState.ekz(4) & StringTable2.GetString(858479039)
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(858479000)
            reportTable = AppState.GetDataTable(AppState.ProbePath)
            ' An empty result stops the export before any dialog or file is created.
            If reportTable.Rows.Count < 1 Then
                MsgBox(StringTable2.GetString(858478762))
            Else
                reportName = AppState.ProfileName
                profileName = AppState.ProfileName
                Cursor.Current = Cursors.WaitCursor
                baseName = reportName & StringTable2.GetString(858478724) & Trim(AppState.ekz(4)) & StringTable2.GetString(858478742)
                defaultName = baseName
                defaultName = baseName & StringTable2.GetString(858471576)
                saveDialog = New SaveFileDialog()
                saveDialog.FileName = defaultName
                saveDialog.Filter = StringTable2.GetString(858468505)
                saveDialog.Title = StringTable2.GetString(858469232)
                saveDialog.InitialDirectory = AppState.DefaultExportFolder
                ' Cancelling, or confirming with an empty file name, drops the temporary table and
                ' closes the wait form instead of writing.
                If Not saveDialog.ShowDialog() = DialogResult.OK Or saveDialog.FileName = String.Empty Then
                    tableName = StringTable2.GetString(858474165)
                    AppState.DropTable(tableName)
                    FormHost.MainWindow.WaitForm.Close()
                Else
                    fileName = saveDialog.FileName
                    ' The writer below opens the file in append mode (True). Any content the file
                    ' already has is kept, unless PrepareOutputFile handles it first.
                    AppState.PrepareOutputFile(fileName)
                    Using writer As New StreamWriter(saveDialog.FileName, True)
                        writer.WriteLine(StringTable2.GetString(858472292))
                        writer.WriteLine(StringTable2.GetString(858479456))
                        writer.WriteLine(StringTable2.GetString(858479414) & UCase(profileName) & StringTable2.GetString(858479386))
                        writer.WriteLine(StringTable2.GetString(858479595) & AppState.ekz(4) & StringTable2.GetString(858395654))
                        writer.WriteLine(StringTable2.GetString(858479573))
                        writer.WriteLine(StringTable2.GetString(858472173))
                        writer.WriteLine(StringTable2.GetString(858479524))
                        writer.WriteLine(StringTable2.GetString(858472173))
                        writer.WriteLine(StringTable2.GetString(858479224))
                        writer.WriteLine(StringTable2.GetString(858472173))
                        writer.WriteLine(StringTable2.GetString(858479109))
                        writer.WriteLine(StringTable2.GetString(858472173))
                        writer.WriteLine(StringTable2.GetString(858472173))
                        writer.WriteLine(StringTable2.GetString(858472173))
                        ' One block per report row: column 0 is a record id, column 2 a value
                        ' formatted for display, column 3 the text to highlight.
                        For rowIndex = 0 To reportTable.Rows.Count - 1
                            recordId = CInt(reportTable.Rows(rowIndex)(0))
                            AppState.ProbePath = StringTable2.GetString(858468748) & CStr(recordId) & ""
                            columnTable = AppState.GetDataTable(AppState.ProbePath)
                            columnCount = columnTable.Rows.Count
                            hasModalities = 0
                            hasModalities = 0
                            tableName = StringTable2.GetString(858468364)
                            If AppState.TableExists(tableName) Then
                                hasModalities = 1
                            End If
                            ' With more than one eqt entry the header comes from eqt(recordId -
                            ' 1), so ids are 1-based and eqt must hold at least recordId entries;
                            ' record 3 reads eqt(2).
                            If AppState.eqt.Count > 1 Then
                                header = StringTable2.GetString(858479284) & Trim(AppState.eqt(recordId - 1).ToString())
                            ElseIf hasModalities = 1 Then
                                header = StringTable2.GetString(858479238) & Trim(CStr(recordId))
                            Else
                                header = String.Empty
                            End If
                            ' Each row of columnTable adds a separator and its named field to the
                            ' header, in row order.
                            For _columnIndex = 1 To columnCount
                                header = header & StringTable2.GetString(858457869) & columnTable.Rows(_columnIndex - 1)(StringTable2.GetString(858444171)).ToString()
                            Next
                            contextText = CStr(reportTable.Rows(rowIndex)(3))
                            writer.WriteLine(StringTable2.GetString(858479252) & header & StringTable2.GetString(858479994))
                            writer.WriteLine(StringTable2.GetString(858472173))
                            writer.WriteLine(StringTable2.GetString(858479941) & Replace(Format(reportTable.Rows(rowIndex)(2), StringTable2.GetString(858459066)), StringTable2.GetString(858393101), StringTable2.GetString(858393109)) & StringTable2.GetString(858447751))
                            writer.WriteLine(StringTable2.GetString(858472173))
                            writer.WriteLine(StringTable2.GetString(858472173))
                            ' The word list depends only on ekz(4), so every record is searched
                            ' with the same words.
                            AppState.ProbePath = StringTable2.GetString(858479956) & AppState.ekz(4) & StringTable2.GetString(858480021)
                            wordsTable = AppState.GetDataTable(AppState.ProbePath)
                            wordCount = wordsTable.Rows.Count
                            position = 0
                            ' Every occurrence of each word is wrapped in the two marker strings;
                            ' the Do loop repeats for one word until InStr finds no further match.
                            For ReplaceIndex = 1 To wordCount
                                position = 0
                                Do
                                    Dim startAt As Integer = position + 1
                                    ' The padded copy is rebuilt on every pass, so each search
                                    ' sees the markers already inserted. Padding both ends lets a
                                    ' word at the very start or end of the text match between
                                    ' separators. Upper-casing makes the search case-insensitive
                                    ' against the word value.
                                    Dim paddedText As String = StringTable2.GetString(858397869) & UCase(contextText) & StringTable2.GetString(858397869)
                                    Dim separator As String = StringTable2.GetString(858397869)
                                    Dim wordRow As DataRow = wordsTable.Rows(ReplaceIndex - 1)
                                    Dim lateArgs As Object() = {wordRow(1)}
                                    Dim copyBack As Boolean() = {True}
                                    ' A late-bound call to a Strings function converts the word
                                    ' before it is searched for. Because copyBack is True, any
                                    ' change the call makes to its argument is written back into
                                    ' wordRow(1).
                                    Dim converted As Object = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), lateArgs, Nothing, Nothing, copyBack)
                                    If copyBack(0) Then
                                        wordRow(1) = lateArgs(0)
                                    End If
                                    ' The next search starts one character after the last match,
                                    ' and the match must have a separator on both sides, so
                                    ' partial words are skipped.
                                    position = InStr(startAt, paddedText, CStr(separator & converted & StringTable2.GetString(858397869)))
                                    If position > 0 Then
                                        ' Mid copies the matched slice from the original
                                        ' contextText, so its casing is kept. With a one-character
                                        ' separator, a match at index k of the padded copy is the
                                        ' word starting at index k of contextText. For example, a
                                        ' word at index 5 keeps Left(text, 4), then the marked
                                        ' word, then the rest.
                                        contextText = Strings.Left(contextText, position - 1) & StringTable2.GetString(858468817) & Mid(contextText, position, Len(wordsTable.Rows(ReplaceIndex - 1)(1))) & StringTable2.GetString(858468785) & Mid(contextText, position + Len(wordsTable.Rows(ReplaceIndex - 1)(1)))
                                    End If
                                Loop While position <> 0
                            Next
                            columnTable.Dispose()
                            wordsTable.Dispose()
                            ' Formatting runs after all markers are inserted, so it applies to the
                            ' marked text.
                            AppState.FormatHtmlText(contextText)
                            writer.WriteLine(StringTable2.GetString(858479704))
                            writer.WriteLine(contextText)
                            writer.WriteLine(StringTable2.GetString(858468785))
                            writer.WriteLine(StringTable2.GetString(858472173))
                            writer.WriteLine(StringTable2.GetString(858472173))
                        Next
                        reportTable.Dispose()
                        writer.WriteLine(StringTable2.GetString(858479573))
                        writer.WriteLine(StringTable2.GetString(858479672))
                        FileClose(3)
                        tableName = StringTable2.GetString(858474165)
                        ' The temporary table is dropped only once every row has been written.
                        AppState.DropTable(tableName)
                        writer.Close()
                        ' Opens the finished file with the application the system associates with
                        ' its type.
                        Process.Start(saveDialog.FileName)
                        Cursor.Current = Cursors.Default
                    End Using
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills RecordsGrid with a pivot result, sizes columns relative to the grid width, sorts on
    ''' column 1 and colours cells through ColorizeZScoreCells.
    ''' </summary>
    Private Sub LoadGrid()
        Dim resultTable As DataTable
        Dim query As String
        Dim columnIndex As Integer
        Dim tableName As String = StringTable2.GetString(858435051)
        AppState.DropTable(tableName)
        AppState.ProbePath = StringTable2.GetString(858479629)
        AppState.ExecuteSql(AppState.ProbePath)
        query = String.Empty
        ' The table is read with whatever AppState.QueryText holds once BuildPivotQuery returns.
        AppState.BuildPivotQuery(AppState.QueryText, query)
        resultTable = AppState.GetDataTable(AppState.QueryText)
        ' Column 0 is the row label; empty pivot cells from column 1 onward become 0 so sorting
        ' and colouring compare numbers.
        For _rowIndex = 0 To resultTable.Rows.Count - 1
            For _columnIndex = 1 To resultTable.Columns.Count - 1
                If IsDBNull(resultTable.Rows(_rowIndex)(_columnIndex)) Then
                    resultTable.Rows(_rowIndex)(_columnIndex) = 0
                End If
            Next
        Next
        RecordsGrid.DataSource = Nothing
        RecordsGrid.Rows.Clear()
        ' The grid stays hidden while it is rebound and restyled, then is shown again.
        RecordsGrid.Visible = False
        RecordsGrid.DataSource = resultTable
        RecordsGrid.Columns(0).HeaderCell.Value = StringTable2.GetString(858412948)
        RecordsGrid.Columns(0).Frozen = True
        Dim grid As DataGridView = RecordsGrid
        FormatGrid(grid)
        ' The resize handler runs before the widths are set, so RecordsGrid.Width reflects the
        ' current layout. With a width of 800, column 0 gets 150 and every other column 50.
        HandleFormResize(Me, New EventArgs())
        RecordsGrid.Columns(0).Width = CInt(RecordsGrid.Width * 1.5 / 8)
        For _rowIndex = 1 To RecordsGrid.ColumnCount - 1
            RecordsGrid.Columns(_rowIndex).Width = CInt(RecordsGrid.Columns(0).Width / 3)
        Next
        For columnIndex = 1 To RecordsGrid.Columns.Count - 1
            RecordsGrid.Columns(columnIndex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Next
        RecordsGrid.Refresh()
        RecordsGrid.Visible = True
        ' Sorting on the first value column descending puts the largest values at the top before
        ' colours are applied.
        RecordsGrid.Sort(RecordsGrid.Columns(1), System.ComponentModel.ListSortDirection.Descending)
        AppState.ColorizeZScoreCells(grid)
        GetSecondaryChart.Visible = False
        PrimaryChart.Visible = False
        SpacerPanel.Visible = True
    End Sub

    ''' <summary>
    ''' Asks DataImportModule for report mode 5 and binds the table it leaves behind. Matching
    ''' columns are renamed to a numbered series, value columns are shown grey and narrow and label
    ''' columns wide, and zero cells are hidden.
    ''' </summary>
    Private Sub StyleGrid()
        AppState.ReportRequested = True
        Dim sourceTable As DataTable
        Dim columnNumber As Integer
        Dim reportMode As Integer = 5
        DataImportModule.ExportReport2(reportMode)
        AppState.ProbePath = StringTable2.GetString(858415783)
        sourceTable = AppState.GetDataTable(AppState.ProbePath)
        columnNumber = 1
        For _rowIndex = 0 To sourceTable.Columns.Count - 1
            ' Columns whose first five characters match get the prefix plus a running number. Str
            ' puts a leading space before positive numbers, so the first rename ends in " 1".
            If Strings.Left(sourceTable.Columns(_rowIndex).ColumnName, 5) = StringTable2.GetString(858415767) Then
                sourceTable.Columns(_rowIndex).ColumnName = StringTable2.GetString(858479771) & Str(columnNumber)
                columnNumber = columnNumber + 1
            End If
        Next
        RecordsGrid.DataSource = Nothing
        RecordsGrid.Rows.Clear()
        RecordsGrid.DataSource = sourceTable
        For _rowIndex = 0 To RecordsGrid.Columns.Count - 1
            If IsValueColumn(_rowIndex) Then
                RecordsGrid.Columns(_rowIndex).DefaultCellStyle.Format = StringTable2.GetString(858392567)
                RecordsGrid.Columns(_rowIndex).DefaultCellStyle.BackColor = Color.LightGray
                RecordsGrid.Columns(_rowIndex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                RecordsGrid.Columns(_rowIndex).Width = 70
            Else
                ' Label columns use white in dark mode and light yellow otherwise.
                If AppState.DarkModeEnabled Then
                    RecordsGrid.Columns(_rowIndex).DefaultCellStyle.BackColor = Color.White
                Else
                    RecordsGrid.Columns(_rowIndex).DefaultCellStyle.BackColor = Color.LightYellow
                End If
                RecordsGrid.Columns(_rowIndex).Width = 180
            End If
        Next
        For _rowIndex = 0 To RecordsGrid.RowCount - 1
            For _columnIndex = 0 To RecordsGrid.Columns.Count - 1
                If IsValueColumn(_columnIndex) Then
                    ' A zero value cell gets the same fore and back colour, so the zero is hidden
                    ' against the grey column.
                    If RecordsGrid.Rows(_rowIndex).Cells(_columnIndex).Value = Convert.ToDouble(0) Then
                        RecordsGrid.Rows(_rowIndex).Cells(_columnIndex).Style = New DataGridViewCellStyle With {.ForeColor = Color.LightGray, .BackColor = Color.LightGray}
                    End If
                End If
            Next
        Next
        For Each column As DataGridViewColumn In RecordsGrid.Columns
            ' Turning off sorting keeps the rows in the order the source table returned them.
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        GetSecondaryChart.Visible = False
        PrimaryChart.Visible = False
        RecordsGrid.Visible = True
        RecordsGrid.Refresh()
        SpacerPanel.Show()
        SpacerPanel.Visible = True
        SpacerPanel.Refresh()
    End Sub

    ''' <summary>
    ''' Shows a pivot summary in RecordsGrid, but only after a count query confirms there is data to
    ''' summarize.
    ''' </summary>
    Private Sub LoadSummaryGrid()
        GetSecondaryChart.Visible = False
        PrimaryChart.Visible = False
        Dim summaryTable As DataTable
        Dim query As String
        Dim columnIndex As Integer
        Dim tableName As String = StringTable2.GetString(858435051)
        AppState.DropTable(tableName)
        AppState.ProbePath = StringTable2.GetString(858480487)
        AppState.ExecuteSql(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(858480522)
        AppState.ProbeLength = 0
        ' GetCount writes its result into AppState.ProbeLength, which is reset to 0 first so a
        ' failed count reads as empty.
        AppState.GetCount(AppState.ProbePath, AppState.ProbeLength)
        If AppState.ProbeLength = 0 Then
            MsgBox(StringTable2.GetString(858480240))
        Else
            query = Nothing
            AppState.BuildPivotQuery(AppState.QueryText, query)
            summaryTable = AppState.GetDataTable(AppState.QueryText)
            tableName = StringTable2.GetString(858435051)
            ' The temporary table is dropped right after the pivot is read, because the grid binds
            ' to the in-memory copy.
            AppState.DropTable(tableName)
            For _rowIndex = 0 To summaryTable.Rows.Count - 1
                For _columnIndex = 1 To summaryTable.Columns.Count - 1
                    If IsDBNull(summaryTable.Rows(_rowIndex)(_columnIndex)) Then
                        summaryTable.Rows(_rowIndex)(_columnIndex) = 0
                    End If
                Next
            Next
            ' Renaming column 0 sets the header shown for the frozen label column.
            summaryTable.Columns(0).ColumnName = StringTable2.GetString(858412948)
            RecordsGrid.DataSource = Nothing
            RecordsGrid.Rows.Clear()
            RecordsGrid.Visible = False
            RecordsGrid.DataSource = summaryTable
            RecordsGrid.Columns(0).Width = 250
            For columnIndex = 1 To RecordsGrid.Columns.Count - 1
                RecordsGrid.Columns(columnIndex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                RecordsGrid.Columns(columnIndex).DefaultCellStyle.Format = StringTable2.GetString(858392567)
            Next
            RecordsGrid.Columns(0).Frozen = True
            RecordsGrid.Visible = True
            RecordsGrid.Refresh()
            SpacerPanel.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Numbers the rows of a source query from 1, saves that numbering as a database table, joins
    ''' it in through SQL built from ekz(2), then shows the pivot of the result.
    ''' </summary>
    Private Sub BuildRowNumberedGrid()
        Cursor.Current = Cursors.WaitCursor
        GetSecondaryChart.Visible = False
        PrimaryChart.Visible = False
        Dim numberedTable As DataTable
        Dim tableName, categoryName As String
        Dim resultTable, sourceTable As DataTable
        Dim query As String
        Dim newRow As DataRow
        Dim columnIndex As Integer
        Dim dropName As String = StringTable2.GetString(858435051)
        ' Both temporary tables are dropped first so the SQL and save below start from nothing.
        AppState.DropTable(dropName)
        dropName = StringTable2.GetString(858480202)
        AppState.DropTable(dropName)
        AppState.ProbePath = StringTable2.GetString(858480223)
        sourceTable = AppState.GetDataTable(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(858480154)
        AppState.ExecuteSql(AppState.ProbePath)
        numberedTable = New DataTable()
        numberedTable.Columns.Add(StringTable2.GetString(858480348), Type.GetType(StringTable2.GetString(858415280)))
        numberedTable.Columns.Add(StringTable2.GetString(858480300), Type.GetType(StringTable2.GetString(858415280)))
        ' Each source row keeps its first field and gets its 1-based position, so row 0 is stored
        ' as 1.
        For _rowIndex = 0 To sourceTable.Rows.Count - 1
            newRow = numberedTable.NewRow()
            newRow(StringTable2.GetString(858480348)) = sourceTable.Rows(_rowIndex)(0)
            newRow(StringTable2.GetString(858480300)) = _rowIndex + 1
            numberedTable.Rows.Add(newRow)
        Next
        tableName = StringTable2.GetString(858480202)
        AppState.SaveTableToDatabase(numberedTable, tableName)
        categoryName = AppState.ekz(2)
        ' ekz(2) is spliced into the SQL twice. Its value becomes part of the statement text as it
        ' stands.
        AppState.ProbePath = StringTable2.GetString(858480317) & categoryName & StringTable2.GetString(858476912) & categoryName & StringTable2.GetString(858476646)
        AppState.ExecuteSql(AppState.ProbePath)
        query = Nothing
        AppState.BuildPivotQuery(AppState.QueryText, query)
        resultTable = AppState.GetDataTable(AppState.QueryText)
        dropName = StringTable2.GetString(858480202)
        ' The numbered table is only needed while the SQL above runs and is dropped once the pivot
        ' is read.
        AppState.DropTable(dropName)
        For _rowIndex = 0 To resultTable.Rows.Count - 1
            For _columnIndex = 1 To resultTable.Columns.Count - 1
                If IsDBNull(resultTable.Rows(_rowIndex)(_columnIndex)) Then
                    resultTable.Rows(_rowIndex)(_columnIndex) = 0
                End If
            Next
        Next
        resultTable.Columns(0).ColumnName = StringTable2.GetString(858474244)
        RecordsGrid.DataSource = Nothing
        RecordsGrid.Rows.Clear()
        RecordsGrid.Visible = False
        RecordsGrid.DataSource = resultTable
        RecordsGrid.Columns(0).Width = 250
        For columnIndex = 1 To RecordsGrid.Columns.Count - 1
            RecordsGrid.Columns(columnIndex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Next
        RecordsGrid.Columns(0).Frozen = True
        RecordsGrid.Visible = True
        SpacerPanel.Visible = True
        ' The resize handler runs after binding so the new columns are laid out for the current
        ' form size.
        HandleFormResize(Me, New EventArgs())
        RecordsGrid.Refresh()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the table form modally, passing the selection through AppState. It then disables
    ''' editing when the expected table is missing and redraws the chart if the grid is hidden.
    ''' </summary>
    Private Sub ShowTabTables()
        AppState.SelectedNames(5) = _selectedName
        ' ekz(12) is set only for the duration of the dialog and cleared once it closes.
        AppState.ekz(12) = StringTable2.GetString(858424489)
        AppState.MainFormActive = False
        Dim tablesForm As New GalleFen.FormTabTables()
        tablesForm.WindowState = FormWindowState.Minimized
        ' ShowDialog blocks until the form closes, so MainFormActive stays False while it is open.
        tablesForm.ShowDialog()
        AppState.MainFormActive = True
        AppState.LastAction = 98
        AppState.ekz(12) = String.Empty
        Dim tableName As String = StringTable2.GetString(858425307)
        ' The buttons are only disabled here; nothing in this method enables them again when the
        ' table exists.
        If Not AppState.TableExists(tableName) Then
            DeleteButton.Enabled = False
            EditButton.Enabled = False
        End If
        If Not RecordsGrid.Visible Then
            BuildChart()
        End If
    End Sub

End Class
