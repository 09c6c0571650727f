' Builds a clustered report, paints a grid column as bars and routes chart and button clicks to
' dialogs. All three pass text through AppState.ProbePath and read results back through AppState
' fields. BuildReport runs a chain of command strings through the AppState calls and exports a
' numbered table. It then feeds leaf and merge rows into a DendrogramTree, which is saved and
' reported on. The click handlers pass parameters to forms through AppState.ekz slots and empty or
' restore those slots once the forms close.
Imports System.Drawing.Drawing2D
Imports Gigasoft.ProEssentials.EventArg
Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class MainForm10
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each step sets AppState.ProbePath just before the AppState call that reads it, so each
    ''' assignment must stay paired with its call. ProbeLength and the local counters are zeroed
    ''' before the Get calls fill them.
    ''' </summary>
    Private Sub BuildReport(ByRef itemLabel As String)
        ' itemLabel is placed between two fixed strings to form the first lookup. The first cell
        ' of that result becomes clusterColumn.
        AppState.ProbePath = StringTable2.GetString(858456101) & itemLabel & StringTable2.GetString(858426831)
        Dim exportTable As DataTable
        Dim clusterColumn As Short
        Dim leafNames As String()
        Dim nodeCount, leafCount As Integer
        Dim fileName As String
        Dim wordCount As Integer
        Dim lastIndex As Integer
        Dim firstNodes, secondNodes As Integer()
        Dim totalCount As Integer
        Dim leafValues As Integer()
        Dim filePath As String
        Dim headerTable As DataTable = AppState.GetTable(AppState.ProbePath)
        ' Only row 0, column 0 is read, so an empty result throws here before any status is shown.
        clusterColumn = CShort(headerTable.Rows(0)(0))
        Dim leafTable, mergeTable, sourceTable As DataTable
        Dim tree As DendrogramTree
        Dim newRow As DataRow

        Dim status As String = StringTable2.GetString(858456318)
        AppState.ShowStatus(status)
        ' The column number is built into this command. The report title later shows it plus one.
        AppState.ProbePath = StringTable2.GetString(858456264) & CStr(CInt(clusterColumn)) & StringTable2.GetString(858456940)
        AppState.ExecuteNonQuery(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(858456918)
        AppState.ExecuteNonQuery(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(858456851)
        AppState.ProbeLength = 0L
        ' The maximum fetched here becomes the offset for the numbering of the exported rows
        ' below.
        AppState.GetMaxValue(AppState.ProbePath, AppState.ProbeLength)
        status = StringTable2.GetString(858457025)
        AppState.ShowStatus(status)
        AppState.ProbePath = StringTable2.GetString(858457040)
        sourceTable = AppState.GetTable(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(858456990)
        AppState.ExecuteNonQuery(AppState.ProbePath)

        exportTable = New DataTable
        exportTable.Columns.Add(StringTable2.GetString(858456663))
        exportTable.Columns.Add(StringTable2.GetString(858456608))
        For _rowIndex = 0 To sourceTable.Rows.Count - 1
            newRow = exportTable.NewRow()
            newRow(StringTable2.GetString(858456663)) = sourceTable.Rows(_rowIndex)(0)
            ' Rows are numbered upward from the offset plus one, so a maximum of 40 gives the
            ' first three rows 41, 42 and 43.
            newRow(StringTable2.GetString(858456608)) = _rowIndex + 1 + AppState.ProbeLength
            exportTable.Rows.Add(newRow)
        Next
        fileName = StringTable2.GetString(858457025)
        AppState.ExportTableToFile(exportTable, fileName)

        AppState.ProbePath = StringTable2.GetString(858456621)
        AppState.ExecuteNonQuery(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(858456750)
        AppState.ProbeLength = 0L
        AppState.GetMaxValue(AppState.ProbePath, AppState.ProbeLength)
        ' The fetched maximum is raised by one before it is built into the next command, so a
        ' maximum of 7 yields 8.
        AppState.ProbeLength += 1L
        AppState.ProbePath = StringTable2.GetString(858456732) & CStr(AppState.ProbeLength) & ""
        AppState.ExecuteNonQuery(AppState.ProbePath)

        AppState.ProbePath = StringTable2.GetString(858457414)
        wordCount = 0
        ' wordCount and totalCount are used only in the report title.
        AppState.GetMaxValue(AppState.ProbePath, wordCount)
        AppState.ProbePath = StringTable2.GetString(858457392)
        totalCount = 0
        AppState.GetSumValue(AppState.ProbePath, totalCount)
        status = StringTable2.GetString(858457025)
        AppState.ShowStatus(status)

        AppState.ProbePath = StringTable2.GetString(858457579)
        nodeCount = 0
        AppState.GetMaxValue(AppState.ProbePath, nodeCount)
        AppState.ProbePath = StringTable2.GetString(858457511)
        AppState.ProbeLength = 0L
        ' leafCount is the record count. The arrays below have upper bound leafCount, so they hold
        ' leafCount plus one slots, and slot 0 is left unused.
        AppState.GetRecordCount(AppState.ProbePath, AppState.ProbeLength)
        leafCount = CInt(AppState.ProbeLength)
        leafNames = New String(leafCount) {}
        leafValues = New Integer(leafCount) {}

        AppState.ProbePath = StringTable2.GetString(858457482)
        leafTable = AppState.GetTable(AppState.ProbePath)
        ' Both cells of each leaf row pass through the same Strings method, reached by late
        ' binding, before they are stored. Row 0 goes to slot 1.
        For _rowIndex = 0 To leafTable.Rows.Count - 1
            leafNames(_rowIndex + 1) = CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), New Object() {leafTable.Rows(_rowIndex)(0)}, Nothing, Nothing, Nothing))
            leafValues(_rowIndex + 1) = CInt(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), New Object() {leafTable.Rows(_rowIndex)(1)}, Nothing, Nothing, Nothing))
        Next

        ' With 30 nodes and 18 leaves, lastIndex is 12, and ReadMode holds 13 while the tree is
        ' built.
        lastIndex = nodeCount - leafCount
        ' Both arrays get one spare slot at index nodeCount, which is filled after the merge rows
        ' are read.
        firstNodes = New Integer(nodeCount) {}
        secondNodes = New Integer(nodeCount) {}
        ' OptionCode 250 and ReadMode are set only around the DendrogramTree constructor and go
        ' back to zero right after it.
        AppState.OptionCode = 250
        AppState.ReadMode = CShort(lastIndex + 1)
        tree = New DendrogramTree(leafCount, leafNames, leafValues)
        AppState.OptionCode = 0
        AppState.ReadMode = 0

        AppState.ProbePath = StringTable2.GetString(858457166)
        mergeTable = AppState.GetTable(AppState.ProbePath)
        ' Every cell of every merge row serves both as a value and, less one, as an index.
        ' firstNodes at that index takes the cell itself, and secondNodes takes the next cell to
        ' the right when there is one. A row of 4 and 9 sets firstNodes(3)=4, secondNodes(3)=9 and
        ' firstNodes(8)=9. A cell below 1 or above nodeCount plus one throws
        ' IndexOutOfRangeException.
        For _rowIndex = 0 To mergeTable.Rows.Count - 1
            For _columnIndex = 0 To mergeTable.Columns.Count - 1
                firstNodes(CInt(mergeTable.Rows(_rowIndex)(_columnIndex) - 1)) = CInt(mergeTable.Rows(_rowIndex)(_columnIndex))
                If _columnIndex <= mergeTable.Columns.Count - 2 Then
                    secondNodes(CInt(mergeTable.Rows(_rowIndex)(_columnIndex) - 1)) = CInt(mergeTable.Rows(_rowIndex)(_columnIndex + 1))
                End If
            Next
        Next
        ' The spare slot points at nodeCount plus one, the same value the loop below gives to any
        ' second node still at zero.
        firstNodes(nodeCount) = nodeCount + 1
        ' The loop starts at 1, so a zero in secondNodes(0) is kept.
        For _rowIndex = 1 To secondNodes.Length - 1
            If secondNodes(_rowIndex) = 0 Then
                secondNodes(_rowIndex) = nodeCount + 1
            End If
        Next
        ' The spare slot's second node is forced back to zero after the fill loop has set it.
        secondNodes(nodeCount) = 0

        ' Merges run in index order from 0 through nodeCount. The first exception shows its
        ' message and stops the rest of the merges, but the tree is still saved below.
        Try
            For _rowIndex = 0 To nodeCount
                tree.Merge(firstNodes(_rowIndex), secondNodes(_rowIndex))
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        AppState.CsvBuffer = String.Empty
        ' CsvBuffer is emptied before the save, and CheckFile runs on the path both before and
        ' after SaveToFile.
        filePath = AppState.WorkFolder & StringTable2.GetString(858457109)
        AppState.CheckFile(filePath)
        tree.SaveToFile(filePath)
        AppState.CheckFile(filePath)

        ' The profile name and the item label appear in upper case. Str formats each number with a
        ' leading space when it is positive.
        AppState.ReportTitle = StringTable2.GetString(858457331) & UCase(AppState.ProfileName) &
            StringTable2.GetString(858457283) & Str(clusterColumn + 1) &
            StringTable2.GetString(858457227) & Str(wordCount) &
            StringTable2.GetString(858457244) & Str(totalCount) &
            StringTable2.GetString(858457976) & Str(totalCount) &
            StringTable2.GetString(858457905) & UCase(itemLabel) &
            StringTable2.GetString(858457869)
        AppState.OpenReport(itemLabel)
        status = StringTable2.GetString(858456318)
        AppState.ShowStatus(status)
    End Sub

    Private Sub OnCellContextMenuNeeded(sender As Object, e As DataGridViewCellContextMenuStripNeededEventArgs)
    End Sub

    Private Sub OnCellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles RecordsGrid.CellPainting
        Dim fillBrush As LinearGradientBrush
        Dim maxValue As Integer
        Dim barBounds As Rectangle
        Dim cellValue As Integer

        ' When label 16 does not match, bars are drawn only in the window's mode 3 with the sort combo
        ' showing label 4.
        If _labels(16) <> StringTable2.GetString(858457882) Then
            If AppState.emn <> 3 Then Exit Sub
            If SortCombo.Text <> _labels(4) Then Exit Sub
        End If
        ' Header cells, whose row or column index is -1, and the new-row placeholder keep default
        ' painting.
        If e.RowIndex < 0 Then Exit Sub
        If e.ColumnIndex < 0 Then Exit Sub
        If RecordsGrid.Rows(e.RowIndex).IsNewRow Then Exit Sub

        ' Only the column with this name is painted by hand. Its bar length comes from the column
        ' immediately to its left, which must exist and hold numbers.
        If RecordsGrid.Columns(e.ColumnIndex).Name = StringTable2.GetString(858456531) Then
            ' Handled is set before the width test, so a cell whose bar comes out at zero width is
            ' painted neither here nor by the default painter.
            e.Handled = True
            ' The maximum is taken over every row's left-hand cell each time a cell paints, so
            ' bars follow the current data.
            maxValue = CInt(RecordsGrid.Rows.Cast(Of DataGridViewRow)().Max(Function(row As DataGridViewRow) row.Cells(e.ColumnIndex - 1).Value))
            cellValue = CInt(RecordsGrid.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value)
            barBounds = e.CellBounds
            ' For example, a width of 120, a value of 30 and a maximum of 60 give a 60 pixel bar. A
            ' column of zeros gives no bar.
            barBounds.Width = If(maxValue = 0, 0, CInt(barBounds.Width * cellValue / maxValue))
            If barBounds.Width > 0 Then
                ' At 90 degrees the brush shades from WhiteSmoke at the top to Blue at the bottom.
                ' The whole cell is cleared to WhiteSmoke first, so the area past the bar stays
                ' plain.
                fillBrush = New LinearGradientBrush(barBounds, Color.WhiteSmoke, Color.Blue, 90.0F)
                e.Graphics.FillRectangle(Brushes.WhiteSmoke, e.CellBounds)
                e.Graphics.FillRectangle(fillBrush, barBounds)
            End If
        End If
    End Sub

    Private Sub ShowContextMenu(sender As Object, e As MouseEventArgs) Handles DragHandleButton.MouseClick
        ' The menu opens at the click point, which is relative to the clicked control.
        RowContextMenu.Show(DirectCast(sender, Control), e.Location)
    End Sub

    ''' <summary>
    ''' When AppState.emn is 3, a title is composed and ChartOptionsForm is shown, sometimes after
    ''' an options dialog. In every other case DetailForm is shown, provided records exist and
    ''' ekz(5) and ekz(6) are set.
    ''' </summary>
    Private Sub OnActionClick(sender As Object, e As EventArgs)
        Dim recordCount As Long
        Dim optionsDialog As OptionsDialog2
        Dim resultTable As DataTable
        Dim tableName As String

        If AppState.emn = 3 Then
            ' The title uses ekz(4) when ekz(1) is empty and ekz(3) twice otherwise.
            If AppState.ekz(1) = String.Empty Then
                AppState.ReportTitle = StringTable2.GetString(858457331) & UCase(AppState.ProfileName) & StringTable2.GetString(858458087) & AppState.ekz(4)
            Else
                AppState.ReportTitle = StringTable2.GetString(858457331) & UCase(AppState.ProfileName) &
                    StringTable2.GetString(858392945) & AppState.ekz(3) &
                    StringTable2.GetString(858458087) & AppState.ekz(3)
            End If
            AppState.ekz(20) = String.Empty
            tableName = StringTable2.GetString(858428896)
            ' The options dialog appears only when the named table exists.
            If AppState.TableExists(tableName) Then
                AppState.ProbePath = StringTable2.GetString(858458049)
                AppState.SelectionCount = 0
                AppState.GetSumValue(AppState.ProbePath, AppState.SelectionCount)
                AppState.ekz(20) = String.Empty
                optionsDialog = New OptionsDialog2
                optionsDialog.ShowDialog()
                ' ReadMode 3 after the dialog ends the action, so ChartOptionsForm is not shown.
                If AppState.ReadMode = 3 Then Exit Sub
                ' The first two characters of ekz(19) are read as a number and then lowered by
                ' one, so "05" gives 4. Text with no leading digits gives -1, and the lookup is
                ' skipped.
                AppState.OptionCode = CShort(Val(Strings.Left(AppState.ekz(19), 2)))
                AppState.ekz(19) = String.Empty
                AppState.OptionCode = CShort(AppState.OptionCode - 1)
                If AppState.OptionCode >= 0 Then
                    ' The zero-based code is built into the command. Only the first cell of the
                    ' result is kept, in ekz(20), which holds it while ChartOptionsForm is shown
                    ' and is emptied afterwards.
                    AppState.ProbePath = StringTable2.GetString(858457986) & CStr(CInt(AppState.OptionCode)) & StringTable2.GetString(858457720)
                    resultTable = AppState.GetTable(AppState.ProbePath)
                    AppState.ekz(20) = CStr(resultTable.Rows(0)(0))
                End If
                AppState.OptionCode = 0
            End If
            FormHost.Forms.ChartOptionsForm.ShowDialog()
            AppState.NextAction = 3
            AppState.ekz(20) = String.Empty
        Else
            AppState.ProbePath = StringTable2.GetString(858457681)
            AppState.ProbeLength = 0L
            AppState.GetRecordCount(AppState.ProbePath, AppState.ProbeLength)
            recordCount = AppState.ProbeLength
            ' Or evaluates all three tests. If any one fails, the message is shown instead of the
            ' form.
            If recordCount < 1L Or AppState.ekz(5) = String.Empty Or AppState.ekz(6) = String.Empty Then
                MsgBox(StringTable2.GetString(858457601), MsgBoxStyle.OkOnly)
            Else
                Cursor.Current = Cursors.WaitCursor
                ' ekz(8) is parked in ekz(11) while the detail dialog runs and put back
                ' afterwards.
                AppState.ekz(11) = AppState.ekz(8)
                AppState.ekz(8) = StringTable2.GetString(858457630)
                ' The form and its panel are sized before each showing, and the form is closed
                ' once ShowDialog returns.
                FormHost.Forms.DetailForm.Height = 250
                FormHost.Forms.DetailForm.DetailPanel.Height = 200
                FormHost.Forms.DetailForm.ShowDialog()
                FormHost.Forms.DetailForm.Close()
                AppState.ekz(8) = AppState.ekz(11)
                AppState.ekz(11) = String.Empty
                Cursor.Current = Cursors.Default
            End If
        End If
    End Sub

    Private Sub OnRefreshClick(sender As Object, e As EventArgs) Handles RefreshButton2.Click
        LoadGraphData()
    End Sub

    Private Sub OnAnnotationHotSpot(sender As Object, e As GraphAnnotHotSpotEventArgs) Handles PrimaryChart.PeGraphAnnotation
        Dim entryDialog As InputDialog
        Dim entryTable As DataTable

        ' Analysis modes 2 and 5 ignore annotation clicks, and so do the listed category choices
        ' when emn is 3.
        If AppState.AnalysisMode = 2 Then Exit Sub
        If AppState.emn = 3 And (CategoryCombo.Text = StringTable2.GetString(858425909) Or CategoryCombo.Text = _labels(15)) Then Exit Sub
        If AppState.emn = 3 And CategoryCombo.Text = AppState.Messages(1309) Then Exit Sub
        If AppState.AnalysisMode = 5 Then Exit Sub

        ' Mode 4 with no busy flag takes the entry-dialog path. Every other case, including mode 4
        ' while busy, goes to the double-click path.
        If AppState.AnalysisMode = 4 And Not _isBusy Then
            Cursor.Current = Cursors.WaitCursor
            If AppState.AnalysisMode = 4 And Not AppState.ViewMode = 1 Then
                ' This path reads the annotation text at index plus one, while the other path
                ' reads it at the plain index.
                AppState.ekz(4) = _annotationTexts(e.AnnotationIndex + 1)
                AppState.ekz(8) = StringTable2.GetString(858444829)
                AppState.ekz(10) = AppState.ekz(4)
                ' An empty text returns at once, so none of the clearing further down runs.
                If AppState.ekz(10) = String.Empty Then Exit Sub
                entryDialog = New InputDialog
                entryDialog.ShowDialog()
                ' ReadMode 622 after the dialog loads the results into EntryGrid and refreshes the
                ' chart.
                If AppState.ReadMode = 622 Then
                    AppState.ProbePath = StringTable2.GetString(858445033)
                    entryTable = AppState.GetTable(AppState.ProbePath)
                    EntryGrid.DataSource = Nothing
                    EntryGrid.Rows.Clear()
                    EntryGrid.DataSource = entryTable
                    ' The two columns take 75 and 20 percent of the grid width, for example 300
                    ' and 80 pixels on a 400 pixel grid.
                    EntryGrid.Columns(0).Width = CInt(EntryGrid.Width * 75 / 100)
                    EntryGrid.Columns(1).Width = CInt(EntryGrid.Width * 20 / 100)
                    EntryGrid.Columns(0).ReadOnly = True
                    EntryGrid.Columns(1).ReadOnly = True
                    EntryGrid.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    EntryGrid.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    EntryGrid.Cursor = Cursors.Hand
                    ' OptionCode 98 reloads chart 2 with ekz(12) as the new ekz(6). Any
                    ' other code reruns the category action.
                    If AppState.OptionCode = 98 Then
                        AppState.ekz(6) = AppState.ekz(12)
                        LoadChart2()
                    Else
                        HandleActionClick2(CategoryCombo, New EventArgs())
                    End If
                End If
                ' These parameters are cleared whether or not the dialog returned 622. ekz(6)
                ' takes ekz(12) again before it is emptied.
                AppState.ekz(10) = String.Empty
                AppState.ekz(6) = AppState.ekz(12)
                AppState.ekz(12) = String.Empty
                AppState.ekz(11) = String.Empty
                AppState.ekz(8) = String.Empty
                PrimaryChart.PeAnnotation.Graph.Moveable = False
            End If
            Cursor.Current = Cursors.Default
        Else
            AppState.ekz(4) = _annotationTexts(e.AnnotationIndex)
            ' Only double-clicks act here. A single click just stores the annotation text in
            ' ekz(4).
            If e.DoubleClick Then
                Select Case AppState.emn
                    Case Is < 3
                        ' ActionCode 88 stays set only while the title edit runs.
                        AppState.ActionCode = 88
                        OnTitleEdit(Me, New EventArgs())
                        AppState.ActionCode = 0
                    Case 3
                        If CategoryCombo.Text = StringTable2.GetString(858425909) Or CategoryCombo.Text = _labels(15) Then
                            BuildGraph()
                        ElseIf CategoryCombo.Text = UCase(AppState.Messages(796)) Or CategoryCombo.Text = UCase(AppState.Messages(890)) Then
                            RenderChart()
                            UpdateChartView()
                        End If
                    Case 4
                        LoadChart2()
                End Select
            End If
        End If
    End Sub

End Class
