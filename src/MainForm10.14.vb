' Exports analysis data from the row context menu and runs confirmed SQL actions on the current
' selection. The export handler matches the clicked item's caption against localized strings. In
' mode 3, with the records grid visible, it hands RecordsGrid to AppState's grid exporters.
' Otherwise it requires EntryGrid to hold at least ten rows, then either exports a grid or writes
' a query result to a delimited UTF-8 file chosen in a SaveFileDialog. File exports always call
' AppState.PrepareOutputFile before opening the file for append, then write a header line followed
' by one line per row or per positive cell. The two confirm routines both read
' AppState.SelectionValues(8): they prompt, run a statement built from it, refresh the chart or
' graph, and then clear it so each selection is acted on once.
Imports System.IO
Imports Syncfusion.XlsIO
Imports System.Text

Partial Friend NotInheritable Class MainForm10
    Inherits Form

    ''' <summary>
    ''' Dispatches on the clicked item's caption, so each Case label must equal a menu item's text
    ''' exactly. Select Case takes the first label that matches, which makes the order of the cases
    ''' significant. The branch taken also depends on AppState.AnalysisMode and, in mode 3, on
    ''' whether RecordsGrid is visible.
    ''' </summary>
    Private Sub HandleExportMenuClick(ByVal e As System.Object, ByVal ar As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles RowContextMenu.ItemClicked
        Dim Cp As String
        Dim Bth As String
        Dim Jx As Single
        Dim Lk1 As Object
        Dim Dlt(,) As Double
        Dim X4 As DataGridView
        Dim NR As String
        Dim Fn As String
        Dim Sd3 As SaveFileDialog
        ' ToolStripItem.ToString returns the item's Text, so every comparison below is against the
        ' displayed caption.
        Dim Xam As String = ar.ClickedItem.ToString
        ' In mode 3 with the records grid shown, RecordsGrid goes straight to the exporters under
        ' fixed names, with no row minimum and no save dialog in this method.
        If AppState.AnalysisMode = 3 And RecordsGrid.Visible = True Then
            ToolsContextMenu.Hide()
            Select Case Xam
                Case StringTable2.GetString(858451223)
                    Cp = StringTable2.GetString(858412929)
                    X4 = RecordsGrid
                    AppState.ExportGridToExcel(X4, Cp)
                Case StringTable2.GetString(858451441)
                    Bth = StringTable2.GetString(858418190)
                    X4 = RecordsGrid
                    AppState.ExportGridToText(X4, Bth)
            End Select
        Else
            X4 = EntryGrid
            ' NR takes the second cell of the current row only when a row is selected; both cases
            ' below that use NR overwrite it with a fixed name before passing it on.
            If X4.CurrentRow IsNot Nothing Then NR = X4.CurrentRow.Cells.Item(1).Value
            ' Every export in this branch needs at least ten rows in EntryGrid: with 9 rows the
            ' message is shown and nothing is exported.
            If X4.RowCount < 10 Then
                MsgBox(StringTable2.GetString(858451410))
                Exit Sub
            End If
            RowContextMenu.Hide()
            ' A single dialog object is shared by all the file cases; each case sets its own
            ' default name, filter, title and folder before showing it.
            Sd3 = New SaveFileDialog
            Select Case Xam
                Case StringTable2.GetString(858451441)
                    ' Mode 2 builds the default name from the two button captions joined by a
                    ' separator; other modes start from SelectionValues(4).
                    If AppState.AnalysisMode = 2 Then
                        Sd3.FileName = NewButton.Text + StringTable2.GetString(858392686) + DeleteButton2.Text + StringTable2.GetString(858451420)
                    Else
                        Sd3.FileName = AppState.SelectionValues(4) + StringTable2.GetString(858451371)
                    End If
                    Sd3.Filter = StringTable2.GetString(858451330)
                    Sd3.Title = StringTable2.GetString(858451351)
                    Sd3.InitialDirectory = AppState.DefaultExportFolder
                    ' Cancelling, or returning an empty name, exits before the wait cursor is set
                    ' and before any query runs.
                    If Sd3.ShowDialog <> DialogResult.OK Or Sd3.FileName = String.Empty Then Exit Sub
                    Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    ' The query is chosen by the same mode test as the default file name.
                    If AppState.AnalysisMode = 2 Then
                        AppState.ProbePath = StringTable2.GetString(858451054)
                    Else
                        AppState.ProbePath = StringTable2.GetString(858451188)
                    End If
                    ' The query runs before the Try, so an error raised here is not reported by
                    ' the handler below.
                    Dim eRow As DataTable = AppState.QueryTable(AppState.ProbePath)
                    Dim m As Long = eRow.Rows.Count
                    Try
                        Dim Msg As String = Sd3.FileName
                        ' The chosen path goes through PrepareOutputFile first. The writer then
                        ' opens the file in append mode (second argument True), so anything still
                        ' in the file would come before the header.
                        AppState.PrepareOutputFile(Msg)
                        Using FileWriter As StreamWriter = New StreamWriter(Sd3.FileName, True, System.Text.Encoding.UTF8)
                            Dim TestoLinea As String = String.Empty
                            If AppState.AnalysisMode = 2 Then
                                TestoLinea = StringTable2.GetString(858451839)
                            Else
                                TestoLinea = StringTable2.GetString(858451747)
                            End If
                            FileWriter.WriteLine(TestoLinea)
                            TestoLinea = String.Empty
                            ' Columns 0 and 1 are concatenated as they are, while columns 2 to 4
                            ' pass through Str, which puts a leading space before non-negative
                            ' numbers. A row (a, b, 3, 0, -1.5) is written as a, sep, b, sep, "
                            ' 3", sep, " 0", sep, "-1.5".
                            For _rowIndex = 0 To m - 1
                                TestoLinea = eRow.Rows(_rowIndex).Item(0) +
                                StringTable2.GetString(858451712) + eRow.Rows(_rowIndex).Item(1) +
                                StringTable2.GetString(858451712) + Str(eRow.Rows(_rowIndex).Item(2)) +
                                StringTable2.GetString(858451712) + Str(eRow.Rows(_rowIndex).Item(3)) +
                                StringTable2.GetString(858451712) + Str(eRow.Rows(_rowIndex).Item(4))
                                FileWriter.WriteLine(TestoLinea)
                            Next _rowIndex
                            FileWriter.Close()
                        End Using
                        ' The success message appears only when every line has been written; any
                        ' exception inside the Try shows its own message instead. The cursor is
                        ' restored after the Try in both outcomes.
                        MessageBox.Show(AppState.Messages(1709))
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    Cursor.Current = System.Windows.Forms.Cursors.Default
                ' Instead of writing a file itself, this case loads the query result into
                ' RecordsGrid so that the grid-to-Excel exporter can be reused.
                Case StringTable2.GetString(858451223)
                    If AppState.AnalysisMode = 2 Then
                        Fn = NewButton.Text + StringTable2.GetString(858392686) + DeleteButton2.Text + StringTable2.GetString(858451720)
                        AppState.ProbePath = StringTable2.GetString(858451054)
                    Else
                        Fn = AppState.SelectionValues(4) + StringTable2.GetString(858451732)
                        AppState.ProbePath = StringTable2.GetString(858451188)
                    End If
                    Dim TextMat As DataTable = AppState.QueryTable(AppState.ProbePath)
                    ' DataSource is cleared before Rows.Clear because a data-bound DataGridView
                    ' does not allow its rows to be cleared programmatically. The same pair of
                    ' calls after the export leaves RecordsGrid unbound and empty again.
                    RecordsGrid.DataSource = Nothing
                    RecordsGrid.Rows.Clear()
                    RecordsGrid.DataSource = TextMat
                    X4 = RecordsGrid
                    AppState.ExportGridToExcel(X4, Fn)
                    RecordsGrid.DataSource = Nothing
                    RecordsGrid.Rows.Clear()
                ' These two cases export EntryGrid exactly as displayed under fixed names,
                ' replacing the value NR read from the current row.
                Case AppState.Messages(1733)
                    NR = StringTable2.GetString(858451948)
                    AppState.ExportGridToExcel(X4, NR)
                Case AppState.Messages(1732)
                    NR = StringTable2.GetString(858418190)
                    AppState.ExportGridToText(X4, NR)
                ' This label is built at run time from a message, a separator and Str(elr(48)), so
                ' it matches only a caption built the same way. The plain Messages(1728) case
                ' comes after it. With elr(48) = 12 the label ends in " 12", while the query below
                ' embeds "12" through CStr, without the space.
                Case AppState.Messages(1728) + StringTable2.GetString(858424806) + Str(AppState.elr(48))
                    Sd3.FileName = StringTable2.GetString(858451906)
                    Sd3.Filter = StringTable2.GetString(858451330)
                    Sd3.Title = StringTable2.GetString(858451351)
                    Sd3.InitialDirectory = AppState.DefaultExportFolder
                    If Sd3.ShowDialog <> DialogResult.OK Or Sd3.FileName = String.Empty Then Exit Sub
                    Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    AppState.ProbePath = StringTable2.GetString(858451920) + CStr(AppState.elr(48)) + StringTable2.GetString(858451470)
                    Dim UID As DataTable = AppState.QueryTable(AppState.ProbePath)
                    Dim m As Long = UID.Rows.Count
                    Try
                        Dim Msg As String = Sd3.FileName
                        AppState.PrepareOutputFile(Msg)
                        Using FileWriter As StreamWriter = New StreamWriter(Sd3.FileName, True, System.Text.Encoding.UTF8)
                            Dim TestoLinea As String = String.Empty
                            TestoLinea = StringTable2.GetString(858451704)
                            FileWriter.WriteLine(TestoLinea)
                            TestoLinea = String.Empty
                            ' Each line carries two columns as they are and the third through Str,
                            ' separated by the same delimiter as the other exports.
                            For _rowIndex = 0 To m - 1
                                TestoLinea = UID.Rows(_rowIndex).Item(0) +
                                             StringTable2.GetString(858451712) +
                                             UID.Rows(_rowIndex).Item(1) +
                                             StringTable2.GetString(858451712) +
                                             Str(UID.Rows(_rowIndex).Item(2))
                                FileWriter.WriteLine(TestoLinea)
                            Next _rowIndex
                            FileWriter.Close()
                        End Using
                        MessageBox.Show(AppState.Messages(1709))
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                Case AppState.Messages(1728)
                    Sd3.FileName = StringTable2.GetString(858451906)
                    Sd3.Filter = StringTable2.GetString(858451330)
                    Sd3.Title = StringTable2.GetString(858451351)
                    Sd3.InitialDirectory = AppState.DefaultExportFolder
                    If Sd3.ShowDialog <> DialogResult.OK Or Sd3.FileName = String.Empty Then Exit Sub
                    Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    AppState.ProbePath = StringTable2.GetString(858451667)
                    Dim TX As DataTable = AppState.QueryTable(AppState.ProbePath)
                    Dim m As Long = TX.Rows.Count
                    Try
                        Dim Msg As String = Sd3.FileName
                        AppState.PrepareOutputFile(Msg)
                        Using FileWriter As StreamWriter = New StreamWriter(Sd3.FileName, True, System.Text.Encoding.UTF8)
                            Dim TestoLinea As String = String.Empty
                            TestoLinea = StringTable2.GetString(858451704)
                            FileWriter.WriteLine(TestoLinea)
                            TestoLinea = String.Empty
                            ' Turns the wide table into one line per positive cell: column 0 is
                            ' the row key, and each later column's name becomes the second field.
                            ' For a key k with p = 3, q = 0 and r = DBNull, only k, sep, p, sep, "
                            ' 3" is written. DBNull is tested first, so the late-bound > 0
                            ' comparison never receives a null.
                            For _rowIndex = 0 To m - 1
                                For _columnIndex = 1 To TX.Columns.Count - 1
                                    If Not IsDBNull(TX.Rows(_rowIndex).Item(_columnIndex)) Then
                                        If TX.Rows(_rowIndex).Item(_columnIndex) > 0 Then
                                            TestoLinea = TX.Rows(_rowIndex).Item(0) +
                                                         StringTable2.GetString(858451712) + TX.Columns(_columnIndex).ColumnName.ToString +
                                                         StringTable2.GetString(858451712) + Str(TX.Rows(_rowIndex).Item(_columnIndex))
                                            FileWriter.WriteLine(TestoLinea)
                                        End If
                                    End If
                                Next _columnIndex
                            Next _rowIndex
                            FileWriter.Close()
                        End Using
                        MessageBox.Show(AppState.Messages(1709))
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                ' Outside mode 4 this case asks for confirmation and writes a square matrix over
                ' the labels returned by one query. In mode 4 it writes a wide table as
                ' key/column/value lines, the same way as the Messages(1728) case.
                Case AppState.Messages(1729)
                    If AppState.AnalysisMode <> 4 Then
                        Dim Mbu As String = AppState.Messages(1555)
                        Dim Its As String = AppState.Messages(1556)
                        Dim Lur As String = AppState.Messages(1557)
                        Dim Mdt As String() = {UCase(Mbu), StringTable2.GetString(858402043),
                                               UCase(Its), StringTable2.GetString(858402043),
                                               UCase(Lur), StringTable2.GetString(858402043),
                                               AppState.Messages(1190)}
                        Dim GY As Integer = MsgBox(String.Concat(Mdt), MsgBoxStyle.YesNo, StringTable2.GetString(858396743))
                        ' MsgBox returns 7 when the user answers No, which ends the export before
                        ' the save dialog appears.
                        If GY = 7 Then Exit Sub '  Interrompi
                        Dim GLino(,) As Double
                        ' GLino spans indices 0 to 5000 in both dimensions: 5001 × 5001 doubles,
                        ' about 200 MB. It is allocated again inside the Using block, so the
                        ' matrix branch always fills a freshly zeroed array.
                        ReDim GLino(5000, 5000)
                        Sd3.FileName = StringTable2.GetString(858451604) +
                                             UCase(SortCombo.Text) +
                                             StringTable2.GetString(858448233)
                        Sd3.Filter = StringTable2.GetString(858451330)
                        Sd3.Title = StringTable2.GetString(858451351)
                        Sd3.InitialDirectory = AppState.DefaultExportFolder
                        If Sd3.ShowDialog <> DialogResult.OK Or Sd3.FileName = String.Empty Then Exit Sub
                        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                        Try
                            Dim Msg As String = Sd3.FileName
                            AppState.PrepareOutputFile(Msg)
                            Using FileWriter As StreamWriter = New StreamWriter(Sd3.FileName, True, System.Text.Encoding.UTF8)
                                Dim TestoLinea As String = String.Empty
                                TestoLinea = StringTable2.GetString(858448245)
                                FileWriter.WriteLine(TestoLinea)
                                TestoLinea = String.Empty
                                ReDim GLino(5000, 5000)
                                ' MatrixMode 1 writes the matrix filled by
                                ' BuildCooccurrenceMatrix. Any other mode passes that matrix to
                                ' ComputeCorrespondence and writes tCl instead.
                                If AppState.MatrixMode = 1 Then
                                    Dim Pol1 As String = UCase(SortCombo.Text)
                                    ReportBuilder.BuildCooccurrenceMatrix(Pol1, Jx, Lk1, GLino)
                                    AppState.ProbePath = StringTable2.GetString(858448215)
                                    Dim TX As DataTable = AppState.QueryTable(AppState.ProbePath)
                                    Dim m As Integer = TX.Rows.Count
                                    ' Clas has slots 0 to m and is filled from slot 1, so Clas(i)
                                    ' labels row and column i of the 1-based loops below; the
                                    ' first label row lands in Clas(1).
                                    Dim Clas(m) As String
                                    For _rowIndex = 0 To m - 1
                                        Clas(_rowIndex + 1) = TX.Rows(_rowIndex).Item(0)
                                    Next _rowIndex
                                    ' Only cells with both indices between 1 and m are read, and
                                    ' they are paired with Clas labels by position. Zero and
                                    ' negative cells are skipped. With m = 3 and GLino(2,1) = 4,
                                    ' the line is Clas(2), sep, Clas(1), sep, followed by 4
                                    ' formatted with the fixed pattern.
                                    For _rowIndex = 1 To m
                                        TestoLinea = String.Empty
                                        For _columnIndex = 1 To m
                                            If GLino(_rowIndex, _columnIndex) > 0 Then
                                                TestoLinea = Clas(_rowIndex) + StringTable2.GetString(858451712) + Clas(_columnIndex) + StringTable2.GetString(858451712) + Format(GLino(_rowIndex, _columnIndex), StringTable2.GetString(858392567))
                                                FileWriter.WriteLine(TestoLinea)
                                            End If
                                        Next _columnIndex
                                    Next _rowIndex
                                Else
                                    AppState.ProbePath = StringTable2.GetString(858448215)
                                    Dim TX As DataTable = AppState.QueryTable(AppState.ProbePath)
                                    Dim m As Integer = TX.Rows.Count
                                    Dim Clas(m) As String
                                    For _rowIndex = 1 To m
                                        ' Uses the same 1-based labelling as the other branch,
                                        ' with the offset applied to the table index instead.
                                        Clas(_rowIndex) = TX.Rows(_rowIndex - 1).Item(0)
                                    Next _rowIndex
                                    ' tVar and tCl are sized to the label count (0 to m in each
                                    ' dimension) rather than to the fixed 5000 bound of the other
                                    ' branch.
                                    Dim tVar(m, m) As Double
                                    Dim tCl(m, m) As Double
                                    Dim Pol1 As String = UCase(SortCombo.Text)
                                    ReportBuilder.BuildCooccurrenceMatrix(Pol1, Jx, Lk1, tVar)
                                    ' ComputeCorrespondence is given tVar after the builder has
                                    ' filled it, and tCl is then scanned in the same way as GLino.
                                    ReportBuilder.ComputeCorrespondence(Jx, Lk1, tVar, tCl, Dlt)
                                    For _rowIndex = 1 To m
                                        TestoLinea = String.Empty
                                        For _columnIndex = 1 To m
                                            If tCl(_rowIndex, _columnIndex) > 0 Then
                                                TestoLinea = Clas(_rowIndex) + StringTable2.GetString(858451712) + Clas(_columnIndex) + StringTable2.GetString(858451712) + Format(tCl(_rowIndex, _columnIndex), StringTable2.GetString(858392567))
                                                FileWriter.WriteLine(TestoLinea)
                                            End If
                                        Next _columnIndex
                                    Next _rowIndex
                                End If
                            End Using
                            MessageBox.Show(AppState.Messages(1709))
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                    Else
                        Sd3.FileName = StringTable2.GetString(858448383)
                        Sd3.Filter = StringTable2.GetString(858451330)
                        Sd3.Title = StringTable2.GetString(858451351)
                        Sd3.InitialDirectory = AppState.DefaultExportFolder
                        If Sd3.ShowDialog <> DialogResult.OK Or Sd3.FileName = String.Empty Then Exit Sub
                        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                        AppState.ProbePath = StringTable2.GetString(858448342)
                        Dim UID As DataTable = AppState.QueryTable(AppState.ProbePath)
                        Dim m As Long = UID.Rows.Count
                        Try
                            Dim Msg As String = Sd3.FileName
                            AppState.PrepareOutputFile(Msg)
                            Using FileWriter As StreamWriter = New StreamWriter(Sd3.FileName, True, System.Text.Encoding.UTF8)
                                Dim TestoLinea As String = String.Empty
                                TestoLinea = StringTable2.GetString(858448273)
                                FileWriter.WriteLine(TestoLinea)
                                TestoLinea = String.Empty
                                For _rowIndex = 0 To m - 1
                                    ' Same wide-to-long conversion as the Messages(1728) case: it
                                    ' skips DBNull and non-positive cells and names each value by
                                    ' its column.
                                    For _columnIndex = 1 To UID.Columns.Count - 1
                                        If Not IsDBNull(UID.Rows(_rowIndex).Item(_columnIndex)) Then
                                            If UID.Rows(_rowIndex).Item(_columnIndex) > 0 Then
                                                TestoLinea = UID.Rows(_rowIndex).Item(0) +
                                                             StringTable2.GetString(858451712) + UID.Columns(_columnIndex).ColumnName.ToString +
                                                             StringTable2.GetString(858451712) + Str(UID.Rows(_rowIndex).Item(_columnIndex))
                                                FileWriter.WriteLine(TestoLinea)
                                            End If
                                        End If
                                    Next _columnIndex
                                Next _rowIndex
                                FileWriter.Close()
                            End Using
                            MessageBox.Show(AppState.Messages(1709))
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                    End If
                    ' Restores the cursor for both branches of this case; the early exits above
                    ' leave before the wait cursor is set.
                    Cursor.Current = System.Windows.Forms.Cursors.Default
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Runs a statement on the item held in SelectionValues(8) after a yes/no prompt, then
    ''' refreshes whichever view applies. An empty selection returns at once without any prompt.
    ''' </summary>
    Private Sub ConfirmCurrentAction()
        If AppState.SelectionValues(8) = String.Empty Then Exit Sub
        Dim GY As Integer
        ' The tool window is hidden before the prompt and stays hidden even if the user declines.
        FormHost.GetHost().GetToolWindow().Hide()
        GY = MsgBox(AppState.Messages(1356) +
                    StringTable2.GetString(858405921) +
                    UCase(AppState.SelectionValues(8)) +
                    StringTable2.GetString(858447982) + AppState.Messages(1357), MsgBoxStyle.YesNo, StringTable2.GetString(858396743))
        ' Declining leaves SelectionValues(8) unchanged, so the same item can be acted on again;
        ' only a completed run clears it.
        If GY = 7 Then Exit Sub '  Interrompi
        If AppState.AnalysisMode = 1 Then
            ' Single quotes in the selection are doubled so the value stays inside one SQL string
            ' literal: l'arte becomes l''arte.
            AppState.ProbePath = StringTable2.GetString(858447988) + Replace(AppState.SelectionValues(8), "'", "''") + StringTable2.GetString(858426831)
            AppState.ExecuteSql(AppState.ProbePath)
            ' In mode 1 the secondary chart is rebuilt if it is visible; otherwise the primary
            ' chart data is reloaded.
            If CType(GetSecondaryChart, Control).Visible = True Then
                RebuildChart()
            Else
                LoadChartData()
            End If
        Else
            AppState.ProbePath = StringTable2.GetString(858448103) + Replace(AppState.SelectionValues(8), "'", "''") + StringTable2.GetString(858392976)
            AppState.ExecuteSql(AppState.ProbePath)
            If CType(GetSecondaryChart, Control).Visible = True Then
                ' SkipDialog is set before LoadGraphData here, whereas the Alt routine reloads the
                ' graph without setting it.
                AppState.SkipDialog = True
                LoadGraphData()
            End If
        End If
        ' Clearing the selection makes the next call return at the first check until
        ' SelectionValues(8) is set again.
        AppState.SelectionValues(8) = String.Empty
    End Sub

    ''' <summary>
    ''' Follows the same flow as ConfirmCurrentAction, with a different prompt that lacks the
    ''' closing Messages(1357) part and different statement prefixes. The quote doubling, the choice
    ''' of refresh and the clearing of SelectionValues(8) are the same.
    ''' </summary>
    Private Sub ConfirmCurrentActionAlt()
        If AppState.SelectionValues(8) = String.Empty Then Exit Sub
        Dim GY As Integer
        FormHost.GetHost().GetToolWindow().Hide()
        GY = MsgBox(AppState.Messages(1456) +
                    StringTable2.GetString(858405921) +
                    UCase(AppState.SelectionValues(8)) +
                    StringTable2.GetString(858447982), MsgBoxStyle.YesNo, StringTable2.GetString(858396743))
        If GY = 7 Then Exit Sub '  Interrompi
        If AppState.AnalysisMode = 1 Then
            AppState.ProbePath = StringTable2.GetString(858448063) + Replace(AppState.SelectionValues(8), "'", "''") + StringTable2.GetString(858426831)
            AppState.ExecuteSql(AppState.ProbePath)
            If CType(GetSecondaryChart, Control).Visible = True Then
                RebuildChart()
            Else
                LoadChartData()
            End If
        Else
            ' Outside mode 1, the graph is reloaded only when the secondary chart is visible;
            ' otherwise nothing on screen is refreshed after the statement.
            AppState.ProbePath = StringTable2.GetString(858448681) + Replace(AppState.SelectionValues(8), "'", "''") + StringTable2.GetString(858392976)
            AppState.ExecuteSql(AppState.ProbePath)
            If CType(GetSecondaryChart, Control).Visible = True Then
                LoadGraphData()
            End If
        End If
        AppState.SelectionValues(8) = String.Empty
    End Sub

End Class
