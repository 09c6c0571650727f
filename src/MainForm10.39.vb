' Rebuilds a set of working tables through AppState calls and then shows a result table in the
' records grid, marking the first row of each group. RebuildGrid does the full rebuild only when
' AppState.gle rejects its first table name: it builds three DataTables (nodes, words and pairs)
' from rows loaded with glf, hands each to ern, and runs ReportBuilder.RunCalculation between the
' words and pairs steps. In every case it then loads the result table and formats the grid.
' ScaleAmounts turns blank cells of a loaded table into zeros, hands that table back, and fills
' column 3 of another table with each row's share of a total.
Option Strict Off
Option Explicit On
Partial Friend NotInheritable Class MainForm10
	Inherits System.Windows.Forms.Form

    '''''''''''''''''''''''''''''''''''''
    '			RICOSTRUISCE LE TABELLE E LA GRIGLIA
    '''''''''''''''''''''''''''''''''''''
    Private Sub RebuildGrid()
        '
        Cursor.Current = Cursors.WaitCursor
        '
        Dim resultTable, nodesTable, wordsTable, pairsTable As DataTable
        Dim previousMode, nodeValue As Integer
        Dim nodesName, wordsName, pairsName As String
        Dim sourceNodes, sourceWords, sourceGroups As DataTable
        Dim nodeRow As DataRow
        Dim code As String
        Dim wordRow As DataRow
        Dim groupKey As String
        Dim groupRows As DataTable
        Dim pairRow As DataRow
        ' This name is checked by gle before the rebuild and is passed to erw again near the end
        ' of the rebuild.
        Dim tableName As String = StringTable2.awk(858431556)
        '
        If Not AppState.gle(tableName) Then
            '
            AppState.ProbePath = StringTable2.awk(858513288)
            AppState.ProbeLength = 0
            ' ProbeLength is read after this call and compared with a limit, so its value after
            ' ern decides whether the rebuild continues.
            AppState.ern(AppState.ProbePath, AppState.ProbeLength)
            ' Above 50 the user gets a message, ProbeLength goes back to 0 and nothing is rebuilt
            ' or displayed.
            If AppState.ProbeLength > 50 Then
                MsgBox(StringTable2.awk(858513010))
                AppState.ProbeLength = 0
                Exit Sub
            End If
            '
            tableName = StringTable2.awk(858435292)
            AppState.erw(tableName)
            AppState.ProbePath = StringTable2.awk(858512947)
            AppState.erv(AppState.ProbePath)
            '
            nodesTable = New DataTable()
            nodesTable.Columns.Add(StringTable2.awk(858513094))
            nodesTable.Columns.Add(StringTable2.awk(858475724))
            nodesTable.Columns.Add(StringTable2.awk(858456159))
            '
            AppState.ProbePath = StringTable2.awk(858513359)
            sourceNodes = AppState.glf(AppState.ProbePath)
            '
            For _rowIndex = 0 To sourceNodes.Rows.Count - 1
                nodeRow = nodesTable.NewRow()
                ' The node key is column 1 trimmed and upper-cased, and the second column is
                ' column 0 of the source trimmed.
                nodeRow(StringTable2.awk(858513094)) = UCase(Trim(CStr(sourceNodes.Rows(_rowIndex)(1))))
                nodeRow(StringTable2.awk(858475724)) = Trim(CStr(sourceNodes.Rows(_rowIndex)(0)))
                ' Column 2 is read with Val, so non-numeric text becomes 0, then rounded with
                ' Math.Round (banker's rounding). Only an upper cap applies: 1234.6 becomes 1235
                ' and is stored as 999, 12.5 becomes 12, and a negative value is kept as it is.
                If Int(Math.Round(Val(sourceNodes.Rows(_rowIndex)(2)))) > 999 Then
                    nodeValue = 999
                Else
                    nodeValue = CInt(Int(Math.Round(Val(sourceNodes.Rows(_rowIndex)(2)))))
                End If
                nodeRow(StringTable2.awk(858456159)) = nodeValue
                nodesTable.Rows.Add(nodeRow)
            Next
            '
            nodesName = StringTable2.awk(858435292)
            AppState.ern(nodesTable, nodesName)
            '
            tableName = StringTable2.awk(858431817)
            AppState.erw(tableName)
            AppState.ProbePath = StringTable2.awk(858513106)
            AppState.erv(AppState.ProbePath)
            '
            wordsTable = New DataTable()
            wordsTable.Columns.Add(StringTable2.awk(858444171))
            wordsTable.Columns.Add(StringTable2.awk(858392344))
            wordsTable.Columns.Add(StringTable2.awk(858509676))
            '
            AppState.ProbePath = StringTable2.awk(858509689)
            sourceWords = AppState.glf(AppState.ProbePath)
            '
            For _rowIndex = 0 To sourceWords.Rows.Count - 1
                code = ""
                ' Numbers 1 to 9 get the prefix from awk(858418117) in front of them, so row index
                ' 0 gives that prefix followed by 1, while row index 9 gives 10 with no prefix.
                ' The code is then prefixed again when stored.
                If _rowIndex + 1 < 10 Then
                    code = StringTable2.awk(858418117) & Format(Trim(Str(_rowIndex + 1)))
                Else
                    code = Format(Trim(Str(Str(_rowIndex + 1))))
                End If
                wordRow = wordsTable.NewRow()
                wordRow(StringTable2.awk(858444171)) = StringTable2.awk(858482030) & Trim(code)
                wordRow(StringTable2.awk(858392344)) = Trim(CStr(sourceWords.Rows(_rowIndex)(0)))
                ' The third column holds the 1-based position of the word in the order glf
                ' returned the rows.
                wordRow(StringTable2.awk(858509676)) = _rowIndex + 1
                wordsTable.Rows.Add(wordRow)
            Next
            '
            wordsName = StringTable2.awk(858431817)
            AppState.ern(wordsTable, wordsName)
            '
            AppState.ela = CInt(AppState.ProbeLength)
            previousMode = AppState.elj
            AppState.elj = 1
            AppState.emd = True
            ReportBuilder.RunCalculation()
            AppState.emd = False
            AppState.ValidationCode = 0
            '
            tableName = StringTable2.awk(858435212)
            AppState.erw(tableName)
            AppState.elj = CShort(previousMode)
            AppState.ProbePath = StringTable2.awk(858509625)
            AppState.erv(AppState.ProbePath)
            AppState.ValidationCode = 0
            '
            tableName = StringTable2.awk(858509515)
            AppState.erw(tableName)
            AppState.ProbePath = StringTable2.awk(858509530)
            AppState.erv(AppState.ProbePath)
            '
            pairsTable = New DataTable()
            pairsTable.Columns.Add(StringTable2.awk(858405189))
            pairsTable.Columns.Add(StringTable2.awk(858509463))
            '
            AppState.ProbePath = StringTable2.awk(858509468)
            sourceGroups = AppState.glf(AppState.ProbePath)
            '
            For _rowIndex = 0 To sourceGroups.Rows.Count - 1
                groupKey = CStr(sourceGroups.Rows(_rowIndex)(0))
                ' Each group key is put between two fixed strings to form the query for that
                ' group's rows, so the pairs table keeps the group order and, within a group, the
                ' row order of each query.
                AppState.ProbePath = StringTable2.awk(858510168) & groupKey & StringTable2.awk(858510305)
                groupRows = AppState.glf(AppState.ProbePath)
                For _columnIndex = 0 To groupRows.Rows.Count - 1
                    pairRow = pairsTable.NewRow()
                    pairRow(StringTable2.awk(858405189)) = Trim(CStr(groupRows.Rows(_columnIndex)(0)))
                    ' Column 0 is trimmed but column 1 is copied unchanged, keeping whatever type
                    ' glf returned.
                    pairRow(StringTable2.awk(858509463)) = groupRows.Rows(_columnIndex)(1)
                    pairsTable.Rows.Add(pairRow)
                Next
            Next
            '
            pairsName = StringTable2.awk(858509515)
            AppState.ern(pairsTable, pairsName)
            '
            tableName = StringTable2.awk(858431556)
            AppState.erw(tableName)
            AppState.ProbePath = StringTable2.awk(858510272)
            AppState.erv(AppState.ProbePath)
            '
            tableName = StringTable2.awk(858509515)
            ' Twelve names are passed to erw in a row, among them the names used above for the
            ' pairs, words and calculation steps.
            AppState.erw(tableName)
            tableName = StringTable2.awk(858435256)
            AppState.erw(tableName)
            tableName = StringTable2.awk(858406747)
            AppState.erw(tableName)
            tableName = StringTable2.awk(858435212)
            AppState.erw(tableName)
            tableName = StringTable2.awk(858431841)
            AppState.erw(tableName)
            tableName = StringTable2.awk(858431865)
            AppState.erw(tableName)
            tableName = StringTable2.awk(858431817)
            AppState.erw(tableName)
            tableName = StringTable2.awk(858431776)
            AppState.erw(tableName)
            tableName = StringTable2.awk(858431807)
            AppState.erw(tableName)
            tableName = StringTable2.awk(858431775)
            AppState.erw(tableName)
            tableName = StringTable2.awk(858406782)
            AppState.erw(tableName)
            tableName = StringTable2.awk(858431994)
            AppState.erw(tableName)
        End If
        '
        AppState.ProbePath = StringTable2.awk(858509855)
        resultTable = AppState.glf(AppState.ProbePath)
        '
        ' DISPLAY THE RESULTS
        '
        RecordsGrid().DataSource = Nothing
        RecordsGrid().Rows.Clear()
        RecordsGrid().DataSource = resultTable
        ' Column formats and widths assume the result table has at least four columns.
        RecordsGrid().Columns(2).DefaultCellStyle.Format = StringTable2.awk(858393088)
        RecordsGrid().Columns(0).Width = 150
        RecordsGrid().Columns(1).Width = 50
        RecordsGrid().Columns(2).Width = 50
        RecordsGrid().Columns(3).Width = 1500
        RecordsGrid().Refresh()
        ' Row 0 always starts a group. An empty result has no row 0 and is left as it is.
        If resultTable.Rows.Count > 0 Then
            RecordsGrid().Rows(0).Cells(0).Style.BackColor = Color.Yellow
            RecordsGrid().Rows(0).Cells(3).Style.BackColor = Color.Yellow
            RecordsGrid().Rows(0).Cells(3).Value = RecordsGrid().Rows(0).Cells(3).Value.ToString().ToUpper()
        End If
        '
        For _rowIndex = 1 To RecordsGrid().Rows.Count - 1
            ' Group starts are found by comparing column 0 with the previous row under late
            ' binding, so a row is highlighted and its column 3 upper-cased whenever that value
            ' changes; rows that repeat the previous key stay unmarked.
            If RecordsGrid().Rows(_rowIndex).Cells(0).Value <> RecordsGrid().Rows(_rowIndex - 1).Cells(0).Value Then
                RecordsGrid().Rows(_rowIndex).Cells(0).Style.BackColor = Color.Yellow
                RecordsGrid().Rows(_rowIndex).Cells(3).Style.BackColor = Color.Yellow
                RecordsGrid().Rows(_rowIndex).Cells(3).Value = RecordsGrid().Rows(_rowIndex).Cells(3).Value.ToString().ToUpper()
            End If
        Next
        '
        Cursor.Current = Cursors.Default
    End Sub
    '
    '''''''''''''''''''''''''''''''''''''
    '			VALORI VUOTI E QUOTE
    '''''''''''''''''''''''''''''''''''''
    Private Sub ScaleAmounts()
        '
        AppState.ProbePath = StringTable2.awk(858458049)
        ' ClusterCount is reset to 0 before err receives it.
        AppState.ClusterCount = 0
        '
        Dim total, rowCount As Integer
        Dim shareName As String
        Dim amountsTable, shareTable As DataTable
        Dim filterText As String
        '
        AppState.err(AppState.ProbePath, AppState.ClusterCount)
        ' Slot 20 of ekz is cleared before the table steps below run.
        AppState.ekz(20) = ""
        '
        Dim tableName As String = StringTable2.awk(858516791)
        AppState.erw(tableName)
        AppState.ProbePath = StringTable2.awk(858516739)
        AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(858516605)
        AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(858516530)
        AppState.erv(AppState.ProbePath)
        tableName = StringTable2.awk(858516663)
        AppState.erw(tableName)
        AppState.ProbePath = StringTable2.awk(858516609)
        AppState.erv(AppState.ProbePath)
        tableName = StringTable2.awk(858516791)
        AppState.erw(tableName)
        tableName = StringTable2.awk(858426018)
        AppState.erw(tableName)
        AppState.ProbePath = StringTable2.awk(858517297)
        AppState.erv(AppState.ProbePath)
        '
        filterText = Nothing
        ' filterText is set to Nothing and passed to erw with QueryText, and the same QueryText is
        ' then used to load the amounts table.
        AppState.erw(AppState.QueryText, filterText)
        amountsTable = AppState.glf(AppState.QueryText)
        '
        ' celle vuote a zero
        '
        For _rowIndex = 0 To amountsTable.Rows.Count - 1
            ' Column 0 is skipped, so only the value columns are filled. Convert.ToString gives an
            ' empty string for DBNull as well as for an empty value, so both become 0.
            For _columnIndex = 1 To amountsTable.Columns.Count - 1
                If Convert.ToString(amountsTable.Rows(_rowIndex)(_columnIndex)) = "" Then
                    amountsTable.Rows(_rowIndex)(_columnIndex) = 0
                End If
            Next
        Next
        ' The zero-filled table is passed to ern under the same name that erw received just
        ' before.
        AppState.erw(StringTable2.awk(858435051))
        AppState.ern(amountsTable, StringTable2.awk(858435051))
        '
        AppState.ProbePath = StringTable2.awk(858517424)
        AppState.erv(AppState.ProbePath)
        '
        AppState.ProbePath = StringTable2.awk(858517405)
        AppState.ProbeLength = 0
        AppState.ero(AppState.ProbePath, AppState.ProbeLength)
        ' The total is ProbeLength as left by ero, converted to Integer.
        total = CInt(AppState.ProbeLength)
        '
        AppState.ProbePath = StringTable2.awk(858517084)
        shareTable = AppState.glf(AppState.ProbePath)
        ' The row count is taken once, before the loop runs.
        rowCount = shareTable.Rows.Count
        '
        For _rowIndex = 0 To rowCount - 1
            ' Column 3 gets column 2 divided by the total as a fractional share, for example 30
            ' against a total of 120 gives 0.25.
            shareTable.Rows(_rowIndex)(3) = shareTable.Rows(_rowIndex)(2) / total
        Next
        '
        AppState.ProbePath = StringTable2.awk(858517013)
        AppState.erv(AppState.ProbePath)
        '
        shareName = StringTable2.awk(858426018)
        ' The table with the shares is passed to ern under the name that was passed to erw earlier
        ' in this method.
        AppState.ern(shareTable, shareName)
    End Sub
    '
End Class
