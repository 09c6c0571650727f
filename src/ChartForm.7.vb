' Rebuilds a set of intermediate tables through AppState queries when one table is missing, then
' cross-tabulates the results, shows them in GetGridView and derives counts and ratios from the
' cross table's diagonal. After a Yes/No prompt, the grid, its row totals and the derived figures
' are written to a file the user picks, and that file is passed to Process.Start. The export reads
' its values back from GetGridView, so it relies on the grid having been bound earlier in the same
' call to the zero-filled cross table. A separate handler swallows mouse-wheel input on one combo
' box.
#Region "Imports"
Imports System.IO
#End Region

Partial Friend NotInheritable Class ChartForm
    Inherits Form

#Region "Performance Indicators and Profiles"

    ''' <summary>
    ''' Runs in fixed order: optional rebuild of source tables, cross table and grid binding, count
    ''' checks, indicator values, then the optional file export; each stage reads state left by the
    ''' one before it through AppState or the grid.
    ''' </summary>
    Private Sub BuildReport()
        Dim indicatorsTable As DataTable
        Dim wrongCount As Integer
        Dim fileName As String
        Dim correctCount As Integer
        Dim answer As Short
        Dim diagonalSum As Integer
        Dim unclassifiedCount As Integer
        Dim optionValue As Short
        Dim indicatorNames() As String
        Dim indicatorValues() As Single
        Dim countMismatch As Boolean
        Dim gridTable As DataTable
        Dim saveDialog As SaveFileDialog
        Dim contingencyTable As DataTable
        Dim defaultFileName As String
        Dim totalSum As Integer
        Dim totalCount As Integer
        Dim classifiedUnits As Integer
        Dim unitCount As Integer
        Dim newFormat As Boolean
        Dim clusterSuffix As String
        Dim tableFound As Short
        Dim columnCount As Integer
        Dim probeTable As DataTable
        Dim labelsTable As DataTable
        Dim number As String
        Dim labelRow As DataRow
        Dim columnIndex As Integer
        Dim cellColumn As Integer
        Dim indicatorRow As DataRow
        Dim gridColumnCount As Integer
        Dim gridRowCount As Integer
        Dim rowTotals() As Integer
        Dim rowGrandTotal As Integer
        Dim headerIndex As Integer
        Dim headerText As String
        Dim rowLabel As String
        Dim cellIndex As Integer
        Dim precision As Single
        Dim recall As Single
        Dim fMeasure As Single

        ' The whole rebuild block is skipped whenever this table already exists, so later calls go
        ' straight to building the cross table.
        If Not AppState.TableExists(StringTable2.GetString(858377844)) Then
            ' newFormat starts True and is cleared if the probe result has exactly two columns or
            ' its second column carries one particular name; it only decides which final query
            ' each branch runs below.
            newFormat = True
            AppState.ProbePath = StringTable2.GetString(858660991)
            probeTable = AppState.GetDataTable(AppState.ProbePath)
            columnCount = probeTable.Columns.Count
            If columnCount = 2 Then
                newFormat = False
            End If
            ' Columns(1) is indexed without a count check, so the probe result must have at least
            ' two columns or this line throws.
            If probeTable.Columns(1).ColumnName = StringTable2.GetString(858481830) Then
                newFormat = False
            End If
            AppState.DropTable(StringTable2.GetString(858389374))
            AppState.ProbePath = StringTable2.GetString(858660915)
            AppState.ExecuteQuery(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(858661075)
            AppState.ExecuteQuery(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(858661007)
            AppState.ExecuteQuery(AppState.ProbePath)
            AppState.DropTable(StringTable2.GetString(858388676))
            AppState.DropTable(StringTable2.GetString(858388703))
            AppState.DropTable(StringTable2.GetString(858388658))
            AppState.DropTable(StringTable2.GetString(858388616))
            AppState.DropTable(StringTable2.GetString(858389350))
            AppState.DropTable(StringTable2.GetString(858377844))
            ' tableFound acts as a 0/1 flag, and the table it checks depends on _isLocked; it is
            ' the same pair of names that SaveTable writes to below, so each mode gets its own
            ' labels table.
            tableFound = 0
            If AppState._isLocked Then
                If AppState.TableExists(StringTable2.GetString(858380373)) Then
                    tableFound = 1
                End If
            Else
                If AppState.TableExists(StringTable2.GetString(858492177)) Then
                    tableFound = 1
                End If
            End If
            If Not tableFound = 1 Then
                If Not AppState._isLocked Then
                    AppState.ProbePath = StringTable2.GetString(858661717)
                Else
                    AppState.ProbePath = StringTable2.GetString(858661860)
                End If
                AppState.ExecuteQuery(AppState.ProbePath)
                labelsTable = New DataTable()
                labelsTable.Columns.Add(StringTable2.GetString(858444171))
                labelsTable.Columns.Add(StringTable2.GetString(858392344))
                ' Builds one label row per cluster, with both columns given the same text. For
                ' example, with ClusterCount = 12, indices 1 to 9 get an extra leading string
                ' before the digit and 10 to 12 do not. A ClusterCount of zero or less saves an
                ' empty table.
                For _rowIndex = 1 To AppState.ClusterCount
                    If _rowIndex < 10 Then
                        number = StringTable2.GetString(858418117) & Format(Trim(Str(_rowIndex)))
                    Else
                        number = Format(Trim(Str(_rowIndex)))
                    End If
                    labelRow = labelsTable.NewRow()
                    labelRow(StringTable2.GetString(858444171)) = StringTable2.GetString(858482030) & number
                    labelRow(StringTable2.GetString(858392344)) = StringTable2.GetString(858482030) & number
                    labelsTable.Rows.Add(labelRow)
                Next
                If Not AppState._isLocked Then
                    AppState.SaveTable(labelsTable, StringTable2.GetString(858492177))
                Else
                    AppState.SaveTable(labelsTable, StringTable2.GetString(858380373))
                End If
            End If
            ' clusterSuffix is spliced between two fixed strings to form the fourth query text in
            ' both branches.
            clusterSuffix = StringTable2.GetString(858392175) & Trim(CStr(AppState.ClusterCount))
            ' Locked and unlocked modes run parallel sequences of five queries, and the third
            ' query text is shared by both.
            If AppState._isLocked Then
                AppState.ProbePath = StringTable2.GetString(858661813)
                AppState.ExecuteQuery(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858661431)
                AppState.ExecuteQuery(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858661541)
                AppState.ExecuteQuery(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858662346) & clusterSuffix & StringTable2.GetString(858661902)
                AppState.ExecuteQuery(AppState.ProbePath)
                If newFormat Then
                    AppState.ProbePath = StringTable2.GetString(858662110)
                Else
                    AppState.ProbePath = StringTable2.GetString(858662696)
                End If
                AppState.ExecuteQuery(AppState.ProbePath)
            Else
                AppState.ProbePath = StringTable2.GetString(858662632)
                AppState.ExecuteQuery(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858667364)
                AppState.ExecuteQuery(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858661541)
                AppState.ExecuteQuery(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858667286) & clusterSuffix & StringTable2.GetString(858667088)
                AppState.ExecuteQuery(AppState.ProbePath)
                If newFormat Then
                    AppState.ProbePath = StringTable2.GetString(858667234)
                Else
                    AppState.ProbePath = StringTable2.GetString(858667894)
                End If
                AppState.ExecuteQuery(AppState.ProbePath)
            End If
            ' ekz(38) holds this value only around the RunAnalysis call and is cleared
            ' right after it.
            AppState.ekz(38) = StringTable2.GetString(858667560)
            ReportBuilder.RunAnalysis(StringTable2.GetString(858667572), False)
            AppState.ekz(38) = String.Empty
        End If

        ' The query run here must leave AppState.TableName pointing at the source that
        ' BuildCrossTable reads; the cross table is then loaded back from that same name.
        AppState.DropTable(StringTable2.GetString(858435051))
        AppState.ProbePath = StringTable2.GetString(858667521)
        AppState.ExecuteQuery(AppState.ProbePath)
        AppState.BuildCrossTable(AppState.TableName, Nothing)
        contingencyTable = AppState.GetDataTable(AppState.TableName)
        ' Column 0 holds row labels and is skipped. Any other cell whose string form is empty,
        ' which includes DBNull, becomes 0, so the diagonal sums below and in the export never add
        ' an empty cell.
        For _rowIndex = 0 To contingencyTable.Rows.Count - 1
            For columnIndex = 1 To contingencyTable.Columns.Count - 1
                If Convert.ToString(contingencyTable.Rows(_rowIndex)(columnIndex)) = "" Then
                    contingencyTable.Rows(_rowIndex)(columnIndex) = 0
                End If
            Next
        Next

        ' The data source and rows are cleared before rebinding; the graph views, rich text box
        ' and editing buttons are switched off so only the grid is shown.
        GetGridView.DataSource = Nothing
        GetGridView.Rows.Clear()
        GetGridView.Visible = False
        RefreshTimer.Enabled = False
        ResetColorButton.Enabled = False
        ColorButton.Enabled = False
        FontButton.Enabled = False
        ResetColorButton.Enabled = False
        DefaultsButton.Enabled = False
        UndoButton.Enabled = False
        ApplyButton.Enabled = False
        GetFirstButton.Enabled = True
        GetGridView.Visible = True
        GraphControl.Visible = False
        MainGraph.Visible = False
        GraphMenu.Visible = False
        GetRichTextBox.Visible = False
        RotateButton.Enabled = True
        RotateButton.Focus()
        ' The first column is frozen so the row labels stay visible while the count columns are
        ' scrolled sideways.
        GetGridView.DataSource = contingencyTable
        GetGridView.Columns(0).HeaderCell.Value = StringTable2.GetString(858668386)
        GetGridView.Columns(0).Width = 150
        GetGridView.Columns(0).Frozen = True
        GetGridView.Visible = True

        ' The query that counts units differs by _isLocked; the count is written back through the
        ' ByRef-style second argument.
        unitCount = 0
        If AppState._isLocked Then
            AppState.ProbePath = StringTable2.GetString(858659946)
        Else
            AppState.ProbePath = StringTable2.GetString(858661261)
        End If
        AppState.CountRecords(AppState.ProbePath, unitCount)
        ' optionValue is only used in the export, and only when the counts disagree.
        optionValue = CShort(AppState.elr(16))
        classifiedUnits = 0
        AppState.ProbePath = StringTable2.GetString(858380762)
        classifiedUnits = 0
        AppState.CountRecords(AppState.ProbePath, classifiedUnits)
        countMismatch = False
        ' A mismatch between the two record counts makes the export add explanatory lines about
        ' missing units.
        If Not classifiedUnits = unitCount Then
            countMismatch = True
        End If
        ' ValidationCode 99 in locked mode forces agreement. classifiedUnits is overwritten with
        ' unitCount, so the mismatch lines are skipped and every later figure based on
        ' classifiedUnits uses unitCount instead.
        If AppState.ValidationCode = 99 And AppState._isLocked Then
            countMismatch = False
            classifiedUnits = unitCount
        End If

        ' gridTable is the same contingencyTable just bound to the grid, read back through
        ' DataSource.
        gridTable = CType(GetGridView.DataSource, DataTable)
        AppState.ProbePath = StringTable2.GetString(858668410)
        totalCount = 0
        AppState.CountRecords(AppState.ProbePath, totalCount)
        AppState.ProbePath = StringTable2.GetString(858668381)
        unclassifiedCount = 0
        AppState.GetScalarValue(AppState.ProbePath, unclassifiedCount)
        correctCount = 0
        ' A cell counts as diagonal when its column index is one more than its row index, because
        ' column 0 holds labels. For example, row 0 contributes column 1 and row 1 contributes
        ' column 2.
        For _rowIndex = 0 To gridTable.Rows.Count - 1
            For cellColumn = 1 To gridTable.Columns.Count - 1
                If cellColumn = _rowIndex + 1 Then
                    correctCount = correctCount + gridTable.Rows(_rowIndex)(cellColumn)
                End If
            Next
        Next

        indicatorNames = New String(8) {}
        indicatorNames(0) = StringTable2.GetString(858668319)
        indicatorNames(1) = StringTable2.GetString(858668532)
        indicatorNames(2) = StringTable2.GetString(858668499)
        indicatorNames(3) = StringTable2.GetString(858668508)
        indicatorNames(4) = StringTable2.GetString(858668465)
        indicatorNames(5) = StringTable2.GetString(858668427)
        indicatorNames(6) = StringTable2.GetString(858668440)
        indicatorNames(7) = StringTable2.GetString(858668133)
        indicatorValues = New Single(8) {}
        ' wrongCount is whatever remains after removing unclassified and diagonal counts. For
        ' example, total 100, unclassified 10 and correct 72 give 18.
        wrongCount = totalCount - unclassifiedCount - correctCount
        indicatorValues(0) = totalCount
        indicatorValues(1) = totalCount - unclassifiedCount
        indicatorValues(2) = unclassifiedCount
        indicatorValues(3) = correctCount
        indicatorValues(4) = wrongCount
        ' Each ratio is rounded through Format with a shared format string and stored as Single.
        ' With the numbers above, 72/90 gives 0.8 and 72/82 gives about 0.878.
        indicatorValues(5) = CSng(Format(correctCount / (correctCount + wrongCount), StringTable2.GetString(858392567)))
        indicatorValues(6) = CSng(Format(correctCount / (correctCount + unclassifiedCount), StringTable2.GetString(858392567)))
        ' The harmonic mean of the two ratios above. With 0.8 and 0.878 it gives
        ' 2·0.8·0.878/1.678, about 0.837.
        indicatorValues(7) = CSng(Format(2 * (indicatorValues(5) * indicatorValues(6) / (indicatorValues(5) + indicatorValues(6))), StringTable2.GetString(858392567)))
        indicatorsTable = New DataTable()
        indicatorsTable.Columns.Add(StringTable2.GetString(858668141))
        indicatorsTable.Columns.Add(StringTable2.GetString(858308467))
        indicatorsTable.Columns.Add(StringTable2.GetString(858668102))
        ' Any exception while filling the rows is shown in a message box, and execution continues
        ' to the export prompt.
        Try
            For _rowIndex = 0 To 7
                indicatorRow = indicatorsTable.NewRow()
                indicatorRow(StringTable2.GetString(858668141)) = StringTable2.GetString(858402430)
                indicatorRow(StringTable2.GetString(858308467)) = indicatorNames(_rowIndex)
                indicatorRow(StringTable2.GetString(858668102)) = indicatorValues(_rowIndex)
                indicatorsTable.Rows.Add(indicatorRow)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ' MsgBox returns 7 for No, which skips the export entirely; any other answer proceeds to
        ' the save dialog.
        answer = CShort(MsgBox(StringTable2.GetString(858665748), MsgBoxStyle.YesNo Or MsgBoxStyle.Question))
        If answer = 7 Then
        Else
            defaultFileName = StringTable2.GetString(858665882)
            saveDialog = New SaveFileDialog()
            saveDialog.FileName = defaultFileName
            saveDialog.Filter = StringTable2.GetString(858468505)
            saveDialog.Title = StringTable2.GetString(858469232)
            saveDialog.InitialDirectory = AppState.DefaultExportFolder
            ' Leaves without writing if the dialog is cancelled or returns an empty file name.
            If Not saveDialog.ShowDialog() = DialogResult.OK Or saveDialog.FileName = "" Then
                Exit Sub
            End If
            fileName = saveDialog.FileName
            AppState.PrepareFile(fileName)
            totalSum = 0
            diagonalSum = 0
            ' The writer opens in append mode after PrepareFile has removed an existing file.
            Using writer As New StreamWriter(saveDialog.FileName, True)
                Cursor.Current = Cursors.WaitCursor
                writer.WriteLine(StringTable2.GetString(858472292))
                writer.WriteLine(StringTable2.GetString(858665590))
                writer.WriteLine(StringTable2.GetString(858472173))
                writer.WriteLine(StringTable2.GetString(858665517))
                writer.WriteLine(StringTable2.GetString(858472173))
                writer.WriteLine(StringTable2.GetString(858665719))
                writer.WriteLine(StringTable2.GetString(858472173))
                writer.WriteLine(StringTable2.GetString(858665641))
                writer.WriteLine(StringTable2.GetString(858472173))
                writer.WriteLine(StringTable2.GetString(858666341))
                writer.WriteLine(StringTable2.GetString(858472173))
                writer.WriteLine(StringTable2.GetString(858472173))
                writer.WriteLine(StringTable2.GetString(858476168))
                writer.WriteLine(StringTable2.GetString(858666276))
                ' The export walks GetGridView rather than contingencyTable, so it writes whatever
                ' the grid currently shows, including any header text set on it.
                gridColumnCount = GetGridView.ColumnCount
                gridRowCount = GetGridView.Rows.Count
                For headerIndex = 1 To gridColumnCount - 1
                    headerText = CStr(GetGridView.Columns(headerIndex).HeaderCell.Value)
                    writer.WriteLine(StringTable2.GetString(858666267) & headerText & StringTable2.GetString(858666484))
                Next
                writer.WriteLine(StringTable2.GetString(858666443))
                ' rowTotals is sized gridRowCount + 1 so it can be indexed from 1 to match the
                ' 1-based row loop.
                rowTotals = New Integer(gridRowCount) {}
                rowGrandTotal = 0
                ' Grid rows are read at _rowIndex - 1 because the loop counts from 1.
                For _rowIndex = 1 To gridRowCount
                    rowLabel = CStr(GetGridView.Rows(_rowIndex - 1).Cells(0).Value)
                    writer.WriteLine(StringTable2.GetString(858473742) & rowLabel & StringTable2.GetString(858472557))
                    For cellIndex = 1 To gridColumnCount - 1
                        writer.WriteLine(StringTable2.GetString(858330994) & Str(GetGridView.Rows(_rowIndex - 1).Cells(cellIndex).Value) & StringTable2.GetString(858472557))
                        ' A DBNull cell adds nothing to the row total. The diagonal and
                        ' grand-total sums below add the cell directly and rely on the zero fill
                        ' done before binding.
                        If Not IsDBNull(GetGridView.Rows(_rowIndex - 1).Cells(cellIndex).Value) Then
                            rowTotals(_rowIndex) = rowTotals(_rowIndex) + GetGridView.Rows(_rowIndex - 1).Cells(cellIndex).Value
                        Else
                            rowTotals(_rowIndex) = rowTotals(_rowIndex) + 0
                        End If
                        ' With 1-based rows and label-free columns starting at 1, equal indices
                        ' mark a diagonal cell, such as row 2 with column 2.
                        If _rowIndex = cellIndex Then
                            diagonalSum = diagonalSum + GetGridView.Rows(_rowIndex - 1).Cells(cellIndex).Value
                        End If
                        ' totalSum adds every count cell in every row, so it is the full table
                        ' total that the later differences are taken from.
                        totalSum = totalSum + GetGridView.Rows(_rowIndex - 1).Cells(cellIndex).Value
                    Next
                    writer.WriteLine(StringTable2.GetString(858330994) & Str(rowTotals(_rowIndex)) & StringTable2.GetString(858474363))
                    rowGrandTotal = rowGrandTotal + rowTotals(_rowIndex)
                Next
                writer.WriteLine(StringTable2.GetString(858472593))
                writer.WriteLine(StringTable2.GetString(858472173))
                writer.WriteLine(StringTable2.GetString(858472173))
                ' The two mismatch lines differ only in the closing text, which is chosen by
                ' _isLocked; the next line reports unitCount - classifiedUnits.
                If countMismatch Then
                    If AppState._isLocked Then
                        writer.WriteLine(StringTable2.GetString(858666429) & Str(unitCount) & StringTable2.GetString(858666080))
                    Else
                        writer.WriteLine(StringTable2.GetString(858666429) & Str(unitCount) & StringTable2.GetString(858666097))
                    End If
                    writer.WriteLine(StringTable2.GetString(858472173))
                    writer.WriteLine(StringTable2.GetString(858666077) & Str(unitCount - classifiedUnits) & StringTable2.GetString(858666026))
                    writer.WriteLine(StringTable2.GetString(858472173))
                    writer.WriteLine(StringTable2.GetString(858666014) & Str(optionValue) & StringTable2.GetString(858447751))
                    writer.WriteLine(StringTable2.GetString(858472173))
                    writer.WriteLine(StringTable2.GetString(858472173))
                End If
                writer.WriteLine(StringTable2.GetString(858666200) & Str(classifiedUnits))
                writer.WriteLine(StringTable2.GetString(858472173))
                writer.WriteLine(StringTable2.GetString(858666169) & Str(totalSum))
                writer.WriteLine(StringTable2.GetString(858472173))
                writer.WriteLine(StringTable2.GetString(858666140) & Str(diagonalSum))
                writer.WriteLine(StringTable2.GetString(858472173))
                ' totalSum - diagonalSum is the off-diagonal count, and the next line's
                ' classifiedUnits - totalSum counts units that are not in the table at all.
                writer.WriteLine(StringTable2.GetString(858666872) & Str(totalSum - diagonalSum))
                writer.WriteLine(StringTable2.GetString(858472173))
                writer.WriteLine(StringTable2.GetString(858666837) & Str(classifiedUnits - totalSum))
                writer.WriteLine(StringTable2.GetString(858472173))
                writer.WriteLine(StringTable2.GetString(858472173))
                precision = 0
                recall = 0
                ' Simplifies to diagonalSum / totalSum. For example, diagonal 80 of total 100
                ' gives 0.8.
                precision = CSng(Format(diagonalSum / (diagonalSum + (totalSum - diagonalSum)), StringTable2.GetString(858392567)))
                writer.WriteLine(StringTable2.GetString(858666806) & Str(precision))
                writer.WriteLine(StringTable2.GetString(858472173))
                ' The denominator adds the diagonal to the units outside the table. With
                ' classifiedUnits 120, totalSum 100 and diagonal 80, it is 80/(80+20) = 0.8.
                recall = CSng(Format(diagonalSum / (diagonalSum + (classifiedUnits - totalSum)), StringTable2.GetString(858392567)))
                writer.WriteLine(StringTable2.GetString(858666778) & Str(recall))
                writer.WriteLine(StringTable2.GetString(858472173))
                ' The harmonic mean of the two rounded ratios, so 0.8 and 0.8 give 0.8.
                fMeasure = CSng(Format(2 * (precision * recall / (precision + recall)), StringTable2.GetString(858392567)))
                writer.WriteLine(StringTable2.GetString(858667003) & Str(fMeasure))
                writer.WriteLine(StringTable2.GetString(858472173))
                writer.WriteLine(StringTable2.GetString(858472173))
            End Using
            ' The cursor is restored only after the Using block has closed the writer.
            ' Process.Start is then handed the finished file path.
            Cursor.Current = Cursors.Default
            Process.Start(saveDialog.FileName)
        End If
    End Sub

#End Region ' Performance Indicators and Profiles

    ''' <summary>
    ''' Mouse-wheel events on this combo box arrive as HandledMouseEventArgs. Marking them handled
    ''' stops the control's own wheel processing, so scrolling over it does not change its
    ''' selection.
    ''' </summary>
    Private Sub SuppressMouseEvent(sender As Object, e As MouseEventArgs) Handles CB_UPDATER_Situation.MouseWheel
        DirectCast(e, HandledMouseEventArgs).Handled = True
    End Sub

End Class
