' Implements one partial part of the chart form: the context-menu, sort, radio-button, toolbar and
' graph-annotation handlers, plus the routines that fill the grid and feed data to processing.
' ToggleDataRefresh is the main switch between two data modes. The first mode runs LoadReportTable
' and then BuildGraph. The second runs LoadData, which asks for input, loads a queried table into
' the grid, writes a copy back as a table and, if confirmed, processes it and graphs it. Almost
' every database step first stores its text in AppState.ProbePath and then hands that same field
' to QueryTable, ExecuteSql or a counting call, so each step overwrites the previous one's value.
' The flags AppState.ToggleEnabled and AppState.SuppressToggle, shared with LoadData, decide which
' radio-button events are acted on.
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.EventArg

Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs for every item of the second context menu; the clicked item's text picks the action, so
    ''' the Case labels are compared with menu texts as they are at click time.
    ''' </summary>
    Private Sub HandleToolbarAction(sender As Object, e As ToolStripItemClickedEventArgs) Handles SecondContextMenu.ItemClicked

        ' The menu is hidden first so it does not stay on screen while the grid reloads or an
        ' export runs.
        GetSecondContextMenu.Hide()
        Dim hyperTitle As String = GetSecondContextMenu.Items(0).Text

        ' Set on every click, before any branch, whether or not an action follows.
        AppState.ContextMenuUsed = True

        Dim GridView As DataGridView = GetGridView

        Dim WordAndExcel As SaveFileDialog = New SaveFileDialog
        ' Starts with the same text that the Excel branch assigns when ExportFlag is set, so that
        ' branch passes this value in both cases.
        Dim strExt As String = StringTable2.GetString(858412929)

        Dim LocalHyper As String = e.ClickedItem.ToString

        Dim firstFont, secondFont, thirdFont As Font

        ' A ToolStripItem's ToString gives its Text, so this matches against the labels shown in
        ' the menu.
        Select Case LocalHyper
            Case GetSecondContextMenu.Items(0).Text
                ' The first column's header text tells which view the grid is showing; with any
                ' other header the first item does nothing.
                If (GetGridView.Columns(0).HeaderCell.Value = StringTable2.GetString(858417779)) Or (GetGridView.Columns(0).HeaderCell.Value = StringTable2.GetString(858716596)) Then
                    If GetGridView.Columns(0).HeaderCell.Value = StringTable2.GetString(858417779) Then
                        ' The item's label is changed so that it names the opposite view for the
                        ' next click; LoadGrid rebuilds the other view.
                        GetSecondContextMenu.Items(0).Text = StringTable2.GetString(858715289)
                        LoadGrid()
                    Else
                        ' This label and the comparison query run together, so the next click of
                        ' this item meets the other header and goes back through LoadGrid.
                        GetSecondContextMenu.Items(0).Text = AppState.Messages(1743)
                        AppState.ProbePath = StringTable2.GetString(858716022)
                        Dim Comparison As DataTable = AppState.QueryTable(AppState.ProbePath)

                        ' The data source is cleared before Rows.Clear because a DataGridView
                        ' throws when its rows are cleared while data-bound.
                        GetGridView.DataSource = Nothing
                        GetGridView.Rows.Clear()
                        GetGridView.DataSource = Comparison
                        ' Assumes the comparison result has at least three columns, as do the
                        ' width settings below.
                        GetGridView.Columns(2).HeaderText = StringTable2.GetString(858716088)
                        ' A column's DefaultCellStyle.Font is Nothing until set, so the grid's
                        ' default font is the base; ORing in Bold keeps other styles, e.g. Italic
                        ' (2) Or Bold (1) gives 3, bold italic.
                        With GetGridView.Columns(0).DefaultCellStyle
                            firstFont = .Font
                            If firstFont Is Nothing Then
                                firstFont = GetGridView.DefaultCellStyle.Font
                            End If
                            .Font = New Font(firstFont, firstFont.Style Or FontStyle.Bold)
                        End With
                        With GetGridView.Columns(1).DefaultCellStyle
                            secondFont = .Font
                            If secondFont Is Nothing Then
                                secondFont = GetGridView.DefaultCellStyle.Font
                            End If
                            .Font = New Font(secondFont, secondFont.Style Or FontStyle.Bold)
                        End With
                        With GetGridView.Columns(2).DefaultCellStyle
                            thirdFont = .Font
                            If thirdFont Is Nothing Then
                                thirdFont = GetGridView.DefaultCellStyle.Font
                            End If
                            .Font = New Font(thirdFont, thirdFont.Style Or FontStyle.Bold)
                        End With
                        With GetGridView
                            ' The format string only affects cells whose values are formattable
                            ' types, such as numbers or dates.
                            .Columns(0).DefaultCellStyle.Format = StringTable2.GetString(858715748)
                            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                            .RowsDefaultCellStyle.BackColor = Color.WhiteSmoke
                            .AlternatingRowsDefaultCellStyle.BackColor = Color.Lavender
                        End With
                        ' Fixed pixel widths; the wide third column is meant to be read by
                        ' scrolling sideways.
                        GetGridView.Columns(0).Width = 120
                        GetGridView.Columns(1).Width = 250
                        GetGridView.Columns(2).Width = 1500

                        ' The graph, chart and graph menu are hidden so the grid takes their place
                        ' on the form.
                        GraphControl.Visible = False
                        MainGraph.Visible = False
                        GraphMenu.Visible = False

                        GetGridView.Visible = True
                        GetGridView.Refresh()
                        RotateButton.Enabled = True
                        Cursor.Current = System.Windows.Forms.Cursors.Default
                    End If
                End If

            ' Excel export of the grid captured in the local GridView at the start of the handler.
            Case AppState.Messages(1735)
                If AppState.ExportFlag Then
                    strExt = StringTable2.GetString(858412929)
                End If
                AppState.ExportGridToExcel(GridView, strExt)

            ' Word export gets its starting folder text from the string table.
            Case AppState.Messages(1734)
                Dim initialDir As String
                initialDir = StringTable2.GetString(858322129)
                AppState.ExportGridToWord(GridView, initialDir)
        End Select

    End Sub

    ''' <summary>
    ''' Runs after each user sort, and LoadData calls it directly. A cell's own Style.BackColor
    ''' outranks the row and alternating-row defaults, so painting columns 1 onward white leaves
    ''' only column 0 alternating.
    ''' </summary>
    Private Sub HighlightAlternateRows(sender As Object, e As EventArgs) Handles GridView.Sorted

        ' VB's And evaluates both sides. Z-score colouring applies only when the header does not
        ' mark the view that HandleToolbarAction switches away from through LoadGrid.
        If AppState.ZScoreMode And GetGridView.Columns(0).HeaderCell.Value <> StringTable2.GetString(858417779) Then
            AppState.ColorizeZScoreCells(GetGridView)
        Else
            Dim rows As Integer = GetGridView.RowCount
            Dim Cols As Integer = GetGridView.ColumnCount - 1
            For _rowIndex = 0 To rows - 1
                ' Starts at 1, so the label column 0 is never repainted; Cols is the last column
                ' index.
                For cc As Integer = 1 To Cols
                    GetGridView.Rows(_rowIndex).Cells(cc).Style.BackColor = Color.White
                Next cc
            Next
        End If

    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler, so one switch raises two CheckedChanged events: one
    ''' for the button losing its check, one for the button gaining it.
    ''' </summary>
    Private Sub ToggleDataRefresh(sender As Object, e As EventArgs) Handles FirstRadioButton.CheckedChanged, SecondRadioButton.CheckedChanged

        ' While ToggleEnabled is False every event is ignored. This also covers the Checked
        ' changes made inside LoadData while the toggle is being handled.
        If Not AppState.ToggleEnabled Then
        ElseIf AppState.SuppressToggle Then
            ' Swallows the second event of a pair once and clears the flag, so only one of the two
            ' events does the work.
            AppState.SuppressToggle = False
        Else
            ' Blocks re-entry while the data is rebuilt; it is set True again at the end of
            ' whichever branch runs.
            AppState.ToggleEnabled = False
            If GetFirstRadioButton.Checked Then
                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                LoadReportTable()
                ReportBuilder.ResetResults()
                ' The situation list is rebuilt from scratch: four fixed entries, plus one more
                ' when the row-count check below passes.
                CB_UPDATER_Situation.Items.Clear()
                CB_UPDATER_Situation.Items.Add(AppState.Messages(266))
                CB_UPDATER_Situation.Items.Add(AppState.Messages(1223))
                CB_UPDATER_Situation.Items.Add(AppState.Messages(672))
                CB_UPDATER_Situation.Items.Add(AppState.Messages(1248))
                If AppState._isLocked = False Then
                    ' The count is reset to 0 before the call and read back from ProbeLength
                    ' afterwards. The extra entry needs at most 3000 rows, so 3000 qualifies and
                    ' 3001 does not.
                    AppState.ProbePath = StringTable2.GetString(858506473) : AppState.ProbeLength = 0 : AppState.ReadRowCount(AppState.ProbePath, AppState.ProbeLength)
                    If AppState.ProbeLength <= 3000 And AppState.ekz(1) <> StringTable2.GetString(858377767) Then CB_UPDATER_Situation.Items.Add(AppState.Messages(308))
                Else
                    ' When locked, a different query is counted into ProbeSize instead, with the
                    ' same 3000-row limit.
                    AppState.ProbePath = StringTable2.GetString(858377782)
                    AppState.ProbeSize = 0
                    AppState.CountRows(AppState.ProbePath, AppState.ProbeSize)
                    If AppState.ProbeSize <= 3000 Then
                        CB_UPDATER_Situation.Items.Add(AppState.Messages(1360))
                    End If
                End If
                ' Selects the first fixed entry; HandleGraphHotSpot only reacts while the combo
                ' shows this text.
                CB_UPDATER_Situation.Text = AppState.Messages(266)

                ' Removes the table that LoadData creates and fills from the grid copy, so the
                ' second mode's data does not outlive a return to the first mode.
                AppState.DropTable(StringTable2.GetString(858377806))

                GetFirstRadioButton.ForeColor = Color.Yellow
                GetSecondRadioButton.ForeColor = Color.White
                AppState.ShowOriginalData = False

                ExitButton.Enabled = True
                AppState.ToggleEnabled = True
                ' Set before BuildGraph so the paired event from the other button, raised by the
                ' same user click, is swallowed.
                AppState.SuppressToggle = True

                BuildGraph()

                Cursor.Current = System.Windows.Forms.Cursors.Default
            Else
                ' LoadData sets its own colours and may even re-check the first button; afterwards
                ' the flags are restored as in the first branch.
                LoadData()
                AppState.ShowOriginalData = True
                AppState.ToggleEnabled = True
                AppState.SuppressToggle = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Asks for input through a modal InputForm, then either falls back to the first mode or loads,
    ''' shows, stores and optionally processes the second mode's table. It expects ToggleEnabled to
    ''' be False, as ToggleDataRefresh leaves it, so its own Checked changes raise no further work.
    ''' </summary>
    Private Sub LoadData()

        Dim matrix(,) As Single
        Dim labels() As String
        Dim labelCount As Integer

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim recordCount As Integer
        Dim tableName As String

        Dim inputDialog As InputForm = New InputForm
        ' The dialog is shown modally and disposed at once; AppState.ekz(2) is read right after it
        ' closes.
        inputDialog.ShowDialog()
        inputDialog.Dispose()

        Dim nameLength As Short
        Dim fullName, selectedName, prefix As String
        Dim lastRow As Integer
        Dim useNames As Boolean
        Dim clone As DataTable
        Dim rowCount, columnCount As Integer
        Dim answer As Short
        Dim columnList As String
        Dim firstTable, tbl As DataTable
        Dim weights() As Single
        Dim namesTable As DataTable

        ' With no value in ekz(2) the first button is checked again and ReadMode returns to 0, and
        ' the rest of the method is skipped.
        If AppState.ekz(2) = String.Empty Then
            GetFirstRadioButton.Checked = True
            GetFirstRadioButton.ForeColor = Color.Yellow
            GetSecondRadioButton.ForeColor = Color.White
            AppState.ReadMode = 0
            AppState.SuppressToggle = True
        Else
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            GetSecondRadioButton.ForeColor = Color.Yellow
            GetFirstRadioButton.ForeColor = Color.White

            ' The exit button stays disabled until the user's answer near the end re-enables it on
            ' the No path.
            ExitButton.Enabled = False

            nameLength = 0
            fullName = String.Empty
            selectedName = String.Empty
            prefix = String.Empty

            AppState.SuppressToggle = True

            fullName = StringTable2.GetString(858392686) & AppState.ekz(2)
            nameLength = Len(fullName)
            ' Mid from position 2 drops the first character of the joined text; a length past the
            ' end is allowed by Mid, so nothing is cut at the end.
            selectedName = Mid(fullName, 2, nameLength)
            AppState.ProbePath = StringTable2.GetString(858284942) & selectedName & StringTable2.GetString(858284647)
            firstTable = AppState.QueryTable(AppState.ProbePath)
            ' An empty result gives -1 here, so the prefix lookup below needs at least one row
            ' when that branch runs.
            lastRow = firstTable.Rows.Count - 1

            AppState.ProbePath = StringTable2.GetString(858652729)
            AppState.ProbeLength = 0
            AppState.CountTableRows(AppState.ProbePath, AppState.ProbeLength)
            recordCount = AppState.ProbeLength

            If AppState.ekz(1) <> StringTable2.GetString(858377767) Then
                ' The prefix is the first three characters of column 0 of the last returned row.
                prefix = Strings.Left(CStr(firstTable.Rows(lastRow)(0)), 3)
            Else
                ' In this branch prefix stays as it was set above, and fullName is only replaced
                ' when exactly one record was counted.
                If recordCount = 1 Then
                    fullName = StringTable2.GetString(858666933)
                End If
                nameLength = Len(fullName)
            End If

            If prefix = StringTable2.GetString(858284670) Then
                nameLength = 3
                fullName = StringTable2.GetString(858284612)
            End If

            If fullName = StringTable2.GetString(858284626) Then
                fullName = StringTable2.GetString(858284579)
                nameLength = Len(fullName)
            End If

            ' Str puts a leading space before a non-negative number, so a length of 3 is inserted
            ' as " 3".
            AppState.ProbePath = StringTable2.GetString(858666886) & Str(nameLength) & StringTable2.GetString(858284754) & fullName & StringTable2.GetString(858392976)
            tbl = AppState.QueryTable(AppState.ProbePath)
            rowCount = tbl.Rows.Count
            columnCount = tbl.Columns.Count

            ' Nulls in every column but the first become 0, so later numeric reads of those cells
            ' do not meet DBNull; column 0 is left as text.
            For _rowIndex = 0 To tbl.Rows.Count - 1
                For cc As Integer = 1 To tbl.Columns.Count - 1
                    If IsDBNull(tbl.Rows(_rowIndex)(cc)) Then tbl.Rows(_rowIndex)(cc) = 0
                Next cc
            Next

            clone = New DataTable
            ' Copy carries schema and rows, so renaming the copy's columns below leaves tbl
            ' unchanged.
            clone = tbl.Copy

            GetGridView.DataSource = Nothing
            GetGridView.Rows.Clear()
            ' The grid stays hidden while it is rebound and laid out, and is shown again once its
            ' columns are set.
            GetGridView.Visible = False
            GetGridView.DataSource = clone
            GetGridView.Columns(0).Width = 250

            For c As Integer = 1 To GetGridView.Columns.Count - 1
                ' All data columns are right-aligned; column 0, which holds the row labels, keeps
                ' its alignment.
                GetGridView.Columns(c).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Next c

            GetGridView.Columns(0).HeaderCell.Value = StringTable2.GetString(858308467)
            ' Freezing column 0 keeps the row labels in view while scrolling sideways.
            GetGridView.Columns(0).Frozen = True

            GetGridView.Visible = True
            GetFirstPanel.Visible = True
            ' Called directly so the new rows get the sort handler's colouring without a sort
            ' having happened.
            HighlightAlternateRows(Me, New EventArgs)

            GetGridView.Refresh()

            ReDim weights(0)
            AppState.CurrentTitle = StringTable2.GetString(858493794)
            ' RowLabels is one-based: for 5 rows it gets indices 0 to 5, with 1 to 5 filled and 0
            ' left empty.
            ReDim AppState.RowLabels(clone.Rows.Count)
            For _rowIndex = 0 To clone.Rows.Count - 1
                AppState.RowLabels(_rowIndex + 1) = CStr(clone.Rows(_rowIndex)(0))
            Next

            useNames = False

            AppState.DropTable(StringTable2.GetString(858715656))
            AppState.DropTable(StringTable2.GetString(858405888))
            AppState.DropTable(StringTable2.GetString(858406122))
            AppState.DropTable(StringTable2.GetString(858405910))
            AppState.ProbePath = StringTable2.GetString(858715678)
            AppState.ExecuteSql(AppState.ProbePath)

            ' The lock state picks which names table is looked for; only when it exists are names
            ' taken from a query instead of a prefix.
            If Not AppState._isLocked Then
                If AppState.TableExists(StringTable2.GetString(858492177)) Then
                    useNames = True
                    AppState.ProbePath = StringTable2.GetString(858666504)
                End If
            ElseIf AppState._isLocked Then
                If AppState.TableExists(StringTable2.GetString(858380373)) Then
                    useNames = True
                    AppState.ProbePath = StringTable2.GetString(858666668)
                End If
            End If

            ' Any failure while renaming, such as too few rows in the names table or a duplicate
            ' column name, is shown as a message. Columns not yet renamed then keep their old
            ' names and the method goes on.
            Try
                ' Unless the names table was found, each column gets a prefix: one
                ' text for single-character names and another for longer ones.
                If Not useNames Then
                    For _rowIndex = 1 To clone.Columns.Count - 1
                        If Len(Trim(clone.Columns(_rowIndex).ColumnName)) = 1 Then
                            clone.Columns(_rowIndex).ColumnName = StringTable2.GetString(858658021) & Trim(clone.Columns(_rowIndex).ColumnName)
                        Else
                            clone.Columns(_rowIndex).ColumnName = StringTable2.GetString(858391414) & Trim(clone.Columns(_rowIndex).ColumnName)
                        End If
                    Next
                Else
                    namesTable = AppState.QueryTable(AppState.ProbePath)
                    For _rowIndex = 1 To clone.Columns.Count - 1
                        ' Row i-1, column 1 of the names table gives the name for grid column i,
                        ' so the names table needs one row per data column.
                        clone.Columns(_rowIndex).ColumnName = CStr(namesTable.Rows(_rowIndex - 1)(1))
                    Next
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            ' The target table is dropped before it is created again under the same name.
            AppState.DropTable(StringTable2.GetString(858377806))

            columnList = StringTable2.GetString(858715833)
            ' _rowIndex is not declared in this method, and its value after the loop is used.
            ' After a For loop it holds one past the last pass, which is the last column index:
            ' with 4 columns the loop runs 1 to 2 and leaves 3.
            For _rowIndex = 1 To clone.Columns.Count - 2
                columnList = columnList & StringTable2.GetString(858416124) & Trim(clone.Columns(_rowIndex).ColumnName.ToString) & StringTable2.GetString(858441995)
            Next
            ' The last column gets the closing text in place of the separator text; with only 2
            ' columns the loop does not run and _rowIndex is 1.
            columnList = columnList & StringTable2.GetString(858416124) & Trim(clone.Columns(_rowIndex).ColumnName.ToString) & StringTable2.GetString(858392449)

            tableName = StringTable2.GetString(858377806)
            AppState.ProbePath = StringTable2.GetString(858392466) & tableName & columnList
            AppState.ExecuteSql(AppState.ProbePath)
            ' The copy with the renamed columns is written into the table just created, whose
            ' column list comes from those names.
            AppState.WriteTable(clone, tableName)

            ' The question includes the ekz(2) value; No keeps the grid contents but restores the
            ' first mode's buttons and flags.
            answer = MsgBox(StringTable2.GetString(858715804) & AppState.ekz(2) & StringTable2.GetString(858720575), MsgBoxStyle.YesNo, StringTable2.GetString(858396743))
            If answer = MsgBoxResult.No Then
                HighlightAlternateRows(Me, New EventArgs)
                GetGridView.Refresh()
                ' This Checked change is ignored by ToggleDataRefresh because ToggleEnabled is
                ' still False at this point.
                GetFirstRadioButton.Checked = True
                GetFirstRadioButton.ForeColor = Color.Yellow
                GetSecondRadioButton.ForeColor = Color.White
                AppState.ReadMode = 0
                AppState.SuppressToggle = True
                Cursor.Current = System.Windows.Forms.Cursors.Default
                AppState.ShowOriginalData = True
                ExitButton.Enabled = True
            Else
                ' Yes processes the copy; weights has one element here, and matrix, labels and
                ' labelCount are passed without being set in this method.
                DataProcessor.Process(clone, matrix, labels, labelCount, weights, StringTable2.GetString(858319324), True)
                AppState.AnalysisRunning = False
                clone.Dispose()

                ReportBuilder.ResetResults()

                ' The following statements run in a fixed order as separate ExecuteSql calls, with
                ' a table drop in between.
                AppState.ProbePath = StringTable2.GetString(858720528)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858720657)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858720287)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858720418)
                AppState.ExecuteSql(AppState.ProbePath)

                AppState.DropTable(StringTable2.GetString(858715656))

                AppState.ProbePath = StringTable2.GetString(858721124)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858721064)
                AppState.ExecuteSql(AppState.ProbePath)

                ' After processing only the first two situation entries are offered, and the
                ' second is selected.
                CB_UPDATER_Situation.Items.Clear()
                CB_UPDATER_Situation.Items.Add(AppState.Messages(266))
                CB_UPDATER_Situation.Items.Add(AppState.Messages(1223))
                CB_UPDATER_Situation.Text = AppState.Messages(1223)

                BuildGraph()

                Cursor.Current = System.Windows.Forms.Cursors.Default
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds the term labels, a group-by-term matrix and weights for the first mode, then queries
    ''' a result table, gives its columns prefixed names and passes everything to
    ''' DataProcessor.Process. ToggleDataRefresh calls it before BuildGraph.
    ''' </summary>
    Private Sub LoadReportTable()

        AppState.ProbePath = StringTable2.GetString(858659946)
        AppState.ProbeSize = 0
        ' The record count comes back in ProbeSize and decides below whether the full build runs.
        AppState.ReadRecordCount(AppState.ProbePath, AppState.ProbeSize)

        Dim matrix(,) As Single
        Dim labels() As String
        Dim resultTable As DataTable
        Dim termCount As Integer
        Dim tableCount As Integer = AppState.ProbeSize
        termCount = 0
        Dim weights() As Single
        Dim axisCount As Integer
        Dim tableName As String
        Dim groupCount, pairCount As Integer
        Dim termTable, cellTable, columnTable As DataTable

        ' One record or fewer skips the build and passes 1-by-1 placeholder arrays with
        ' ResultCount set to 1.
        If tableCount > 1 Then
            AppState.DropTable(StringTable2.GetString(858316219))
            ' Three alternative statements prepare the data, picked by the lock state and by
            ' ekz(1).
            If Not AppState._isLocked Then
                If AppState.ekz(1) <> StringTable2.GetString(858377767) Then
                    AppState.ProbePath = StringTable2.GetString(858659919)
                Else
                    AppState.ProbePath = StringTable2.GetString(858660701)
                End If
            Else
                AppState.ProbePath = StringTable2.GetString(858660358)
            End If
            AppState.ExecuteSql(AppState.ProbePath)

            AppState.DropTable(StringTable2.GetString(858314236))
            AppState.DropTable(StringTable2.GetString(858314201))

            AppState.ProbePath = StringTable2.GetString(858657256)
            AppState.ExecuteSql(AppState.ProbePath)

            AppState.ProbePath = StringTable2.GetString(858313799)
            AppState.ProbeLength = 0
            ' The same ProbePath is counted and then queried, so termCount is the number of rows
            ' that query reports.
            AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
            pairCount = AppState.ProbeLength
            termCount = pairCount

            termTable = AppState.QueryTable(AppState.ProbePath)
            tableName = StringTable2.GetString(858314236)
            AppState.WriteTable(termTable, tableName)

            ReDim labels(termCount)
            ' labels is one-based like RowLabels: term row 0 goes to labels(1), and labels(0) is
            ' left empty.
            For _rowIndex = 1 To termTable.Rows.Count
                labels(_rowIndex) = CStr(termTable.Rows(_rowIndex - 1)(0))
            Next

            ReDim weights(termCount)
            groupCount = 0

            ' Each lock state has its own group query; both set groupCount from a record count and
            ' leave the cell query in ProbePath.
            If Not AppState._isLocked Then
                AppState.DropTable(StringTable2.GetString(858657163))
                AppState.ProbePath = StringTable2.GetString(858657180)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858657006)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858656942)
                AppState.ProbeSize = 0
                AppState.ReadRecordCount(AppState.ProbePath, AppState.ProbeSize)
                groupCount = AppState.ProbeSize
                AppState.ProbePath = StringTable2.GetString(858656916)
            Else
                AppState.ProbePath = StringTable2.GetString(858369628)
                AppState.ProbeSize = 0
                AppState.ReadRecordCount(AppState.ProbePath, AppState.ProbeSize)
                groupCount = AppState.ProbeSize
                AppState.ProbePath = StringTable2.GetString(858657334)
            End If

            cellTable = AppState.QueryTable(AppState.ProbePath)
            ' Each cell row holds a group index, a term index and a value; for example (2, 5, 1.5)
            ' sets matrix(2,5) to 1.5. Indices must fall between 0 and groupCount or termCount,
            ' and cells with no row stay 0.
            ReDim matrix(groupCount, termCount)
            For _rowIndex = 0 To cellTable.Rows.Count - 1
                matrix(CInt(cellTable.Rows(_rowIndex)(0)), CInt(cellTable.Rows(_rowIndex)(1))) = CSng(cellTable.Rows(_rowIndex)(2))
            Next

            AppState.DropTable(StringTable2.GetString(858657163))

            AppState.ProbePath = StringTable2.GetString(858658249)
            columnTable = AppState.QueryTable(AppState.ProbePath)
            ' Four columns are not counted as axes, and at least 2 are used: 5 columns would give
            ' 1, which is raised to 2.
            axisCount = columnTable.Columns.Count - 4
            ReDim weights(termCount)
            If axisCount < 2 Then
                axisCount = 2
            End If

            ' ComputeWeights receives the counts, matrix and axis count together with the weights
            ' array.
            ReportBuilder.ComputeWeights(termCount, groupCount, weights, matrix, axisCount)

            AppState.DropTable(StringTable2.GetString(858314236))
            AppState.DropTable(StringTable2.GetString(858314201))
        Else
            ReDim matrix(1, 1)
            ReDim labels(1)
            ReDim weights(1)
            AppState.ResultCount = 1
        End If

        ' When a progress form is shown it is closed and the wait cursor is set again; either way
        ' the combo text ends up empty.
        If AppState.ProgressShown Then
            FormHost.GetInstance().GetWaitForm().Close()
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Else
            CB_UPDATER_Situation.Text = AppState.Messages(266)
        End If
        CB_UPDATER_Situation.Text = String.Empty

        ' The result query depends on the lock state only.
        If Not AppState._isLocked Then
            AppState.ProbePath = StringTable2.GetString(858658231)
        Else
            AppState.ProbePath = StringTable2.GetString(858657870)
        End If
        resultTable = AppState.QueryTable(AppState.ProbePath)

        ' Uses the same two prefixes as the fallback naming in LoadData: one for single-character
        ' column names, one for longer ones; column 0 is not renamed.
        For _rowIndex = 1 To resultTable.Columns.Count - 1
            If Len(Trim(resultTable.Columns(_rowIndex).ColumnName)) = 1 Then
                resultTable.Columns(_rowIndex).ColumnName = StringTable2.GetString(858658021) & Trim(resultTable.Columns(_rowIndex).ColumnName)
            Else
                resultTable.Columns(_rowIndex).ColumnName = StringTable2.GetString(858391414) & Trim(resultTable.Columns(_rowIndex).ColumnName)
            End If
        Next

        ' In the short path termCount is still 0, and the placeholder arrays are passed.
        DataProcessor.Process(resultTable, matrix, labels, termCount, weights, StringTable2.GetString(858319324), True)
        AppState.AnalysisRunning = False
        resultTable.Dispose()

    End Sub

    ''' <summary>
    ''' Decides whether the second radio button may be used. The checks run in order and only the
    ''' first can enable it; the later ones can only disable it.
    ''' </summary>
    Private Sub UpdateControlState()

        Dim hasTable As Integer

        ' If this table does not exist, the button's Enabled state is left as it was.
        If AppState.TableExists(StringTable2.GetString(858425178)) Then
            AppState.ProbePath = StringTable2.GetString(858721257)
            AppState.ProbeLength = 0
            AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
            If AppState.ProbeLength > 0 Then
                GetSecondRadioButton.Enabled = True
            Else
                GetSecondRadioButton.Enabled = False
            End If
        End If

        ' This ekz(1) value disables the second mode regardless of the row count above;
        ' ToggleDataRefresh uses the same comparison for its extra situation entry.
        If AppState.ekz(1) = StringTable2.GetString(858377767) Then
            GetSecondRadioButton.Enabled = False
        End If

        hasTable = 0
        If AppState.TableExists(StringTable2.GetString(858491510)) Then
            hasTable = 1
        End If

        ' An existing but empty second table also disables the button; a missing one changes
        ' nothing.
        If hasTable = 1 Then
            AppState.ProbePath = StringTable2.GetString(858721192)
            AppState.ProbeLength = 0
            AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
            If AppState.ProbeLength = 0 Then
                GetSecondRadioButton.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Enlarges the toolbar and fills its text box with the upper-cased contents of a text file
    ''' read through AppState.ReadTextFile.
    ''' </summary>
    Private Sub ExpandPanel(sender As Object, e As EventArgs)

        GetFirstToolStripButton.Height = 60
        GetFirstToolStripButton.Visible = True
        WindowState = FormWindowState.Maximized
        ' Layout runs after maximizing so Me.Width reflects the new size; a 1600-pixel form gives
        ' a 1280-pixel text box, with CInt rounding any fraction.
        PerformLayout()
        GetToolStripTextBox.Width = CInt(Me.Width * 80 / 100)
        GetToolStripTextBox.TextBox.Multiline = True

        Dim filePath, content As String
        ' Only the vertical position changes; the box is moved to the top edge.
        GetToolStripTextBox.TextBox.Location = New Point(GetToolStripTextBox.TextBox.Location.X, 0)

        filePath = StringTable2.GetString(858383339)
        content = String.Empty
        AppState.ReadTextFile(filePath, content, AppState.CurrentLabel)
        GetToolStripTextBox.TextBox.Text = UCase(content)

    End Sub

    ''' <summary>
    ''' Returns the button to 20 pixels, hides it and clears the text; the form is not restored from
    ''' maximized.
    ''' </summary>
    Private Sub CollapsePanel(sender As Object, e As EventArgs)

        GetFirstToolStripButton.Height = 20
        GetToolStripTextBox.TextBox.Text = String.Empty
        GetFirstToolStripButton.Visible = False
        PerformLayout()

    End Sub

    Private Sub TogglePanel(sender As Object, e As EventArgs) Handles SecondToolStripButton.Click

        ' Height is the only state kept: 20 after a collapse and 60 after an expand, so 30 splits
        ' them and any height under 30 counts as collapsed.
        If GetFirstToolStripButton.Height < 30 Then
            ExpandPanel(Me, New EventArgs)
            GetSecondToolStripButton.Image = ImageResources.CollapseImage
        Else
            CollapsePanel(Me, New EventArgs)
            GetSecondToolStripButton.Image = ImageResources.ExpandImage
        End If

    End Sub

    ''' <summary>
    ''' A graph annotation hot spot leads to LoadGrid only when the title's first two characters
    ''' match and the combo shows the first situation entry set by ToggleDataRefresh.
    ''' </summary>
    Private Sub HandleGraphHotSpot(sender As Object, e As GraphAnnotHotSpotEventArgs) Handles GraphControl.PeGraphAnnotation

        If Strings.Left(GraphControl.PeString.MainTitle, 2) = StringTable2.GetString(858392175) And CB_UPDATER_Situation.Text = AppState.Messages(266) Then
            ' Nothing happens while the refresh timer runs; otherwise annotations are made fixed
            ' in place before the grid is loaded.
            If Not RefreshTimer.Enabled Then
                GraphControl.PeAnnotation.Graph.Moveable = False
                LoadGrid()
            End If
        End If

    End Sub

End Class
