' Runs one calculation step against the database and stores a table of per-case scores.
' RunCalculation runs a fixed sequence of SQL statements through AppState.ExecuteSql, copies a
' query result into a named table, and then reads the case and category counts. When there are
' enough cases, it builds per-case index arrays and a row-by-category frequency matrix, normalises
' each matrix row, passes everything to Optimizer.Solve, and saves the scores matrix as a
' three-column table. Settings pass between steps through AppState fields such as ReadMode,
' Tokens, Counters(16), TableName, UseAltSource and elj.
Partial Module ReportBuilder

    ''' <summary>
    ''' Runs the calculation step. elj 1 reads counts with QueryCount and can take relative
    ''' frequencies from an alternative source. Any other elj reads them with QueryValue. Both
    ''' paths stop below 50 cases; otherwise they build the frequency tables, run Optimizer.Solve
    ''' and save the per-case score table.
    ''' </summary>
    Public Sub RunCalculation()
        Dim scores(,) As Double
        Dim holder1 As Object
        Dim rowCount As Integer
        Dim tableName As String
        Dim j, lastCol, k, categoryCount As Integer
        Dim rowTotals() As Double
        Dim relFreq(,) As Double
        Dim weighted As Boolean
        Dim counterValue As Short
        Dim freqMatrix(,) As Single
        Dim caseCount As Integer
        Dim nRows As Short
        Dim nCategories, nCases As Integer
        Dim groupTotals() As Integer
        Dim groupWeights(), itemValues(), groupStarts(), itemFreqs() As Single
        Dim holder2 As Object
        Dim cad As String
        Dim dtMain As DataTable
        Dim colTotals() As Integer
        Dim dtOut, dtLabels, dtData, dtCases, dtTemp, dtExtra As DataTable
        Dim dtAlt As DataTable
        Dim newRow As DataRow
        Dim dtResult, dtSource, dtValues, dtPrep As DataTable
        Dim resultRow As DataRow
        ' The status texts shown through SetStatus between steps mark the progress of the run.
        Dim status As String = StringTable2.awk(858435303)
        AppState.SetStatus(status)

        ' ValidationCode 75 runs one statement and leaves ReadMode alone. Otherwise ReadMode is
        ' decided in order: ValidationCode 2 gives 2, then a matching Tokens(1) can override it,
        ' and the last matching test wins.
        If AppState.ValidationCode = 75 Then
            cad = StringTable2.awk(857984845)
            AppState.ExecuteSql(cad)
        Else
            If AppState.ValidationCode = 2 Then AppState.ReadMode = 2
            If AppState.Tokens(1) = StringTable2.awk(858390850) Then AppState.ReadMode = 2
            If AppState.Tokens(1) = StringTable2.awk(858746785) Then AppState.ReadMode = 1
            ' Tokens(1) is cleared once it has been read, so a token only affects the run that
            ' finds it.
            AppState.Tokens(1) = String.Empty
            ' ReadMode 1 picks one statement, and any other value, including one left over from an
            ' earlier run, picks the other.
            If AppState.ReadMode = 1 Then
                cad = StringTable2.awk(857984964)
            Else
                cad = StringTable2.awk(857984517)
            End If
            AppState.ExecuteSql(cad)
            nCategories = 0
            nCases = 0
            ' The wait cursor is set only on this branch, not when ValidationCode is 75.
            Cursor.Current = Cursors.WaitCursor
        End If

        cad = StringTable2.awk(857981256)
        AppState.ExecuteSql(cad)
        status = StringTable2.awk(858435273)
        AppState.SetStatus(status)
        ' elj 1 picks one statement, and every other elj value picks the alternative.
        If AppState.elj = 1 Then
            cad = StringTable2.awk(857981203)
        Else
            cad = StringTable2.awk(857981371)
        End If
        AppState.ExecuteSql(cad)
        cad = StringTable2.awk(857980969)
        AppState.ExecuteSql(cad)
        status = StringTable2.awk(858435051)
        AppState.SetStatus(status)
        cad = StringTable2.awk(857981166)
        AppState.ExecuteSql(cad)

        Dim whereClause As String = Nothing
        ' BuildQuery receives AppState.QueryText and a whereClause that starts as Nothing, and the
        ' following GetTable runs whatever AppState.QueryText holds after that call.
        AppState.BuildQuery(AppState.QueryText, whereClause)
        dtMain = AppState.GetTable(AppState.QueryText)
        status = StringTable2.awk(858435051)
        AppState.SetStatus(status)

        ' Builds a column list from dtMain. Columns 1 to Count-2 get a separator and a suffix, and
        ' the last column gets a closing suffix instead. Column 0 is never listed: with columns A,
        ' B, C, D, the loop adds B and C, then D closes the list. With exactly two columns the
        ' loop is skipped and only column 1 appears.
        cad = StringTable2.awk(858490299)
        For c As Integer = 1 To dtMain.Columns.Count - 2
            cad = cad & StringTable2.awk(858416124) & Trim(dtMain.Columns(c).ColumnName.ToString()) & StringTable2.awk(858441995)
        Next
        lastCol = dtMain.Columns.Count - 1
        cad = cad & StringTable2.awk(858416124) & Trim(dtMain.Columns(lastCol).ColumnName.ToString()) & StringTable2.awk(858392449)
        tableName = StringTable2.awk(857981774)
        ' The statement is the prefix, then tableName, then the column list, and it is executed
        ' before SaveTable writes dtMain under the same name.
        cad = StringTable2.awk(858392466) & tableName & cad
        AppState.ExecuteSql(cad)
        AppState.SaveTable(dtMain, tableName)

        status = StringTable2.awk(858431776)
        AppState.SetStatus(status)
        cad = StringTable2.awk(857981730)
        AppState.ExecuteSql(cad)
        status = StringTable2.awk(857981774)
        AppState.SetStatus(status)

        If AppState.elj = 1 Then
            cad = StringTable2.awk(858633509)
            AppState.ProbeLength = 0
            ' ProbeLength is set to 0 before each QueryCount, so a count is never carried over
            ' from the previous query. CShort throws OverflowException if ActiveRows exceeds
            ' 32767.
            AppState.QueryCount(cad, AppState.ProbeLength)
            AppState.ActiveRows = CInt(AppState.ProbeLength)
            nRows = CShort(AppState.ActiveRows)

            cad = StringTable2.awk(857981882)
            AppState.ProbeLength = 0
            AppState.QueryCount(cad, AppState.ProbeLength)
            nCategories = CInt(AppState.ProbeLength)

            status = StringTable2.awk(858406747)
            AppState.SetStatus(status)
            ' The value of Counters(16) is embedded in the SQL text and then reset to 0, so each
            ' counter value is used by one statement only.
            counterValue = CShort(AppState.Counters(16))
            cad = StringTable2.awk(857981543) & CStr(CInt(counterValue)) & StringTable2.awk(858440087)
            AppState.ExecuteSql(cad)
            AppState.Counters(16) = 0

            cad = StringTable2.awk(858429628)
            AppState.ProbeLength = 0
            AppState.QueryCount(cad, AppState.ProbeLength)
            nCases = CInt(AppState.ProbeLength)

            ' Fewer than 50 cases stops the step. The progress window is closed and a message is
            ' shown in the language chosen by UnitIndex 1 to 4; no message appears for any other
            ' value. elj is then set to 99.
            If nCases < 50 Then
                FormHost.GetMain().GetProgress().Close()
                Select Case AppState.UnitIndex
                    Case 1
                        MsgBox(StringTable2.awk(857974405) & Str(nCases) & StringTable2.awk(857974417), MsgBoxStyle.Critical)
                    Case 2
                        MsgBox(StringTable2.awk(857979192) & Str(nCases) & StringTable2.awk(857979140), MsgBoxStyle.Critical)
                    Case 3
                        MsgBox(StringTable2.awk(857979323) & Str(nCases) & StringTable2.awk(857982283), MsgBoxStyle.Critical)
                    Case 4
                        MsgBox(StringTable2.awk(857978929) & Str(nCases) & StringTable2.awk(857978941), MsgBoxStyle.Critical)
                End Select
                AppState.elj = 99
            Else
                cad = StringTable2.awk(858379640)
                AppState.ExecuteSql(cad)
                ' CaseLabels is filled from index 1, leaving index 0 unused. The label query must
                ' return at most nCases rows, or the assignment runs past the array.
                ReDim AppState.CaseLabels(nCases)
                cad = StringTable2.awk(857982439)
                dtLabels = AppState.GetTable(cad)
                For k = 1 To dtLabels.Rows.Count
                    AppState.CaseLabels(k) = Trim(CStr(dtLabels.Rows(k - 1)(0)))
                Next

                cad = StringTable2.awk(857982375)
                dtCases = AppState.GetTable(cad)
                rowCount = dtCases.Rows.Count
                holder1 = Nothing
                holder2 = Nothing
                ' The index arrays are 1-based. In dtCases, column 0 is the case number, column 1
                ' the item value and column 2 its frequency. groupTotals sums the frequencies per
                ' case. groupStarts records the position of each case's first row by spotting
                ' where the case number changes, so rows must arrive sorted by case number.
                ReDim itemValues(rowCount)
                ReDim itemFreqs(rowCount)
                ReDim groupTotals(nCases + 1)
                ReDim groupWeights(nCases)
                ReDim groupStarts(nCases + 1)
                For i As Integer = 0 To rowCount - 1
                    itemValues(i + 1) = CSng(dtCases.Rows(i)(1))
                    itemFreqs(i + 1) = CSng(dtCases.Rows(i)(2))
                    groupTotals(CInt(dtCases.Rows(i)(0))) = groupTotals(CInt(dtCases.Rows(i)(0))) + dtCases.Rows(i)(2)
                    If i = 0 Then
                        groupStarts(1) = 1
                    ElseIf dtCases.Rows(i)(0) <> dtCases.Rows(i - 1)(0) Then
                        groupStarts(CInt(dtCases.Rows(i)(0))) = i + 1
                    End If
                Next
                ' This sentinel lets case c span rows groupStarts(c) to groupStarts(c+1)-1. For
                ' case numbers 1, 1, 2, 3, 3, 3, the starts are 1, 3, 4 and the sentinel is 7, so
                ' case 3 covers rows 4 to 6. A case number with no rows keeps a start of 0.
                groupStarts(nCases + 1) = rowCount + 1

                cad = StringTable2.awk(857982837)
                dtExtra = AppState.GetTable(cad)
                ' Every case weight is 1, so the weight column written to the output table is
                ' always 1.
                For i As Integer = 1 To nCases
                    groupWeights(i) = 1
                Next

                caseCount = nCases
                categoryCount = nCategories
                ' relFreq uses indices from 1 up to nRows and nCategories. Cells that are never
                ' assigned stay 0.
                ReDim relFreq(nRows, nCategories)
                cad = StringTable2.awk(857982858)
                AppState.TableName = StringTable2.awk(858431776)
                ' The same query runs twice, once before and once after PrepareTable. Only the
                ' second result, dtData, is used below, and TableName is set before both calls.
                dtTemp = AppState.GetTable(cad)
                AppState.PrepareTable(dtTemp)
                dtData = AppState.GetTable(cad)
                rowCount = dtData.Rows.Count
                ReDim rowTotals(nRows)
                ReDim colTotals(nRows)
                ' Columns 1 to nRows of dtData are matrix rows, and its first nCategories rows are
                ' categories. colTotals(i) is therefore the sum of column i, and dtData needs at
                ' least nCategories rows and nRows+1 columns.
                For i As Integer = 1 To nRows
                    For j = 0 To nCategories - 1
                        colTotals(i) = colTotals(i) + dtData.Rows(j)(i)
                    Next
                Next

                weighted = False
                ' This transposes dtData so that category row j becomes column j+1. For example,
                ' dtData row 0, column 2 lands in freqMatrix(2, 1).
                ReDim freqMatrix(nRows, nCategories)
                For i As Integer = 1 To nRows
                    For j = 0 To nCategories - 1
                        freqMatrix(i, j + 1) = CSng(dtData.Rows(j)(i))
                    Next
                Next
                ' The row totals and relative frequencies below are computed from freqMatrix as it
                ' stands after this call.
                WeightMatrix(colTotals, freqMatrix, nCategories, nRows, weighted)

                ' Only positive cells count. A row holding 3, 0 and 1 totals 4 and gives 0.75, 0
                ' and 0.25. A row with no positive cell keeps a total of 0, and its relFreq row
                ' stays 0 because the division is skipped.
                If Not AppState.UseAltSource Then
                    For i As Integer = 1 To nRows
                        For j = 1 To nCategories
                            If freqMatrix(i, j) > 0 Then
                                rowTotals(i) = rowTotals(i) + freqMatrix(i, j)
                            End If
                        Next
                    Next
                    For i As Integer = 1 To nRows
                        For j = 1 To nCategories
                            If freqMatrix(i, j) > 0 Then
                                relFreq(i, j) = freqMatrix(i, j) / rowTotals(i)
                            End If
                        Next
                    Next
                Else
                    ' Each alternative row holds a matrix-row index, a category index and a value.
                    ' Positive values are summed per row index and then divided by that sum, so
                    ' both indices must fall within relFreq's bounds.
                    cad = StringTable2.awk(857982504)
                    dtAlt = AppState.GetTable(cad)
                    rowCount = dtAlt.Rows.Count
                    For j = 0 To rowCount - 1
                        If dtAlt.Rows(j)(2) > 0 Then
                            rowTotals(CInt(dtAlt.Rows(j)(0))) = rowTotals(CInt(dtAlt.Rows(j)(0))) + dtAlt.Rows(j)(2)
                        End If
                    Next
                    For j = 0 To rowCount - 1
                        If dtAlt.Rows(j)(2) > 0 Then
                            relFreq(CInt(dtAlt.Rows(j)(0)), CInt(dtAlt.Rows(j)(1))) = dtAlt.Rows(j)(2) / rowTotals(CInt(dtAlt.Rows(j)(0)))
                        End If
                    Next
                    ' UseAltSource is reset here, so the next run uses freqMatrix again unless the
                    ' flag is set anew.
                    AppState.UseAltSource = False
                End If

                ' scores is sized by case and matrix row, and Optimizer.Solve receives it together
                ' with all the arrays built above.
                ReDim scores(caseCount, nRows)
                Optimizer.Solve(nRows, groupWeights, relFreq, scores, caseCount, categoryCount, groupStarts, itemValues, itemFreqs, groupTotals)

                status = StringTable2.awk(858435081)
                AppState.SetStatus(status)
                cad = StringTable2.awk(857987399)
                AppState.ExecuteSql(cad)
                ' The columns are added without a type, so DataTable makes them String columns and
                ' stores the numbers as text.
                dtOut = New DataTable()
                dtOut.Columns.Add(StringTable2.awk(858481830))
                dtOut.Columns.Add(StringTable2.awk(857987355))
                dtOut.Columns.Add(StringTable2.awk(858491060))
                ' The table gets one row per case and matrix row, so 60 cases and 3 matrix rows
                ' give 180 rows. The matrix-row index j is not stored, and only the row order
                ' encodes it.
                For m As Integer = 1 To caseCount
                    For j = 1 To nRows
                        newRow = dtOut.NewRow()
                        newRow(StringTable2.awk(858481830)) = m
                        newRow(StringTable2.awk(857987355)) = groupWeights(m)
                        newRow(StringTable2.awk(858491060)) = scores(m, j)
                        dtOut.Rows.Add(newRow)
                    Next
                Next
                AppState.TableName = StringTable2.awk(858435081)
                AppState.SaveTable(dtOut, AppState.TableName)
            End If
        Else
            ' This path reads its counts with QueryValue into ScalarValue and has no alternative
            ' frequency source, so UseAltSource is neither read nor reset.
            status = StringTable2.awk(858406782)
            AppState.SetStatus(status)
            status = StringTable2.awk(858385407)
            AppState.SetStatus(status)
            cad = StringTable2.awk(857987556)
            AppState.ExecuteSql(cad)
            ' As in the elj 1 path, the value of Counters(16) goes into the SQL text once and the
            ' counter is then cleared.
            counterValue = CShort(AppState.Counters(16))
            cad = StringTable2.awk(858385079) & CStr(CInt(counterValue)) & StringTable2.awk(858385895)
            AppState.ExecuteSql(cad)
            AppState.Counters(16) = 0
            cad = StringTable2.awk(857987270)
            AppState.ExecuteSql(cad)

            cad = StringTable2.awk(858382650)
            dtSource = AppState.GetTable(cad)
            ' rowCount comes from dtSource before the case count is checked, and it sizes the item
            ' arrays below.
            rowCount = dtSource.Rows.Count
            status = StringTable2.awk(858385407)
            AppState.SetStatus(status)

            cad = StringTable2.awk(857987218)
            AppState.ScalarValue = 0
            AppState.QueryValue(cad, AppState.ScalarValue)
            nCategories = CInt(AppState.ScalarValue)
            cad = StringTable2.awk(857987967)
            AppState.ScalarValue = 0
            AppState.QueryValue(cad, AppState.ScalarValue)
            nCases = CInt(AppState.ScalarValue)

            ' The cut-off and the setting of elj to 99 match the elj 1 path. The messages share
            ' its leading texts but use different trailing texts.
            If nCases < 50 Then
                FormHost.GetMain().GetProgress().Close()
                Select Case AppState.UnitIndex
                    Case 1
                        MsgBox(StringTable2.awk(857974405) & Str(nCases) & StringTable2.awk(857987885), MsgBoxStyle.Critical)
                    Case 2
                        MsgBox(StringTable2.awk(857979192) & Str(nCases) & StringTable2.awk(857988046), MsgBoxStyle.Critical)
                    Case 3
                        MsgBox(StringTable2.awk(857979323) & Str(nCases) & StringTable2.awk(857987703), MsgBoxStyle.Critical)
                    Case 4
                        MsgBox(StringTable2.awk(857978929) & Str(nCases) & StringTable2.awk(857987603), MsgBoxStyle.Critical)
                End Select
                AppState.elj = 99
            Else
                ' The array layout matches the elj 1 path: 1-based arrays, rows sorted by case
                ' number, and a sentinel start at nCases+1 holding rowCount+1.
                ReDim itemValues(rowCount)
                ReDim itemFreqs(rowCount)
                ReDim groupTotals(nCases + 1)
                ReDim groupWeights(nCases)
                ReDim groupStarts(nCases + 1)
                For i As Integer = 0 To rowCount - 1
                    itemValues(i + 1) = CSng(dtSource.Rows(i)(1))
                    itemFreqs(i + 1) = CSng(dtSource.Rows(i)(2))
                    groupTotals(CInt(dtSource.Rows(i)(0))) = groupTotals(CInt(dtSource.Rows(i)(0))) + dtSource.Rows(i)(2)
                    If i = 0 Then
                        groupStarts(1) = 1
                    ElseIf dtSource.Rows(i)(0) <> dtSource.Rows(i - 1)(0) Then
                        groupStarts(CInt(dtSource.Rows(i)(0))) = i + 1
                    End If
                Next
                groupStarts(nCases + 1) = rowCount + 1

                cad = StringTable2.awk(857987765)
                For i As Integer = 1 To nCases
                    groupWeights(i) = 1
                Next

                cad = StringTable2.awk(857988550)
                AppState.ScalarValue = 0
                AppState.QueryValue(cad, AppState.ScalarValue)
                ' In this path the matrix-row count is fetched only after the case check and is
                ' also stored in AppState.SelectedRows. CShort throws OverflowException above
                ' 32767.
                AppState.ActiveRows = CInt(AppState.ScalarValue)
                nRows = CShort(AppState.ActiveRows)
                AppState.SelectedRows = nRows

                caseCount = nCases
                categoryCount = nCategories
                ReDim relFreq(nRows, nCategories)
                ' This uses the same query and TableName as the elj 1 path. The query runs before
                ' and after PrepareTable, and only dtValues is used.
                cad = StringTable2.awk(857982858)
                AppState.TableName = StringTable2.awk(858431776)
                dtPrep = AppState.GetTable(cad)
                AppState.PrepareTable(dtPrep)
                dtValues = AppState.GetTable(cad)
                rowCount = dtValues.Rows.Count
                ReDim rowTotals(nRows)
                ReDim colTotals(nRows)
                For i As Integer = 1 To nRows
                    For j = 0 To nCategories - 1
                        colTotals(i) = colTotals(i) + dtValues.Rows(j)(i)
                    Next
                Next

                weighted = False
                weighted = False
                ReDim freqMatrix(nRows, nCategories)
                For i As Integer = 1 To nRows
                    For j = 0 To nCategories - 1
                        freqMatrix(i, j + 1) = CSng(dtValues.Rows(j)(i))
                    Next
                Next
                WeightMatrix(colTotals, freqMatrix, nCategories, nRows, weighted)
                holder1 = Nothing
                holder2 = Nothing

                ' The relative frequencies always come from freqMatrix here, with the same rule:
                ' only positive cells count, and a row with no positive cell stays 0.
                For i As Integer = 1 To nRows
                    For j = 1 To nCategories
                        If freqMatrix(i, j) > 0 Then
                            rowTotals(i) = rowTotals(i) + freqMatrix(i, j)
                        End If
                    Next
                Next
                For i As Integer = 1 To nRows
                    For j = 1 To nCategories
                        If freqMatrix(i, j) > 0 Then
                            relFreq(i, j) = freqMatrix(i, j) / rowTotals(i)
                        End If
                    Next
                Next

                ' The output is built as in the elj 1 path, with one row per case and matrix row
                ' saved as untyped, and therefore String, columns.
                ReDim scores(caseCount, nRows)
                Optimizer.Solve(nRows, groupWeights, relFreq, scores, caseCount, categoryCount, groupStarts, itemValues, itemFreqs, groupTotals)

                status = StringTable2.awk(858435081)
                AppState.SetStatus(status)
                cad = StringTable2.awk(857987399)
                AppState.ExecuteSql(cad)
                dtResult = New DataTable()
                dtResult.Columns.Add(StringTable2.awk(858481830))
                dtResult.Columns.Add(StringTable2.awk(857987355))
                dtResult.Columns.Add(StringTable2.awk(858491060))
                For m As Integer = 1 To caseCount
                    For j = 1 To nRows
                        resultRow = dtResult.NewRow()
                        resultRow(StringTable2.awk(858481830)) = m
                        resultRow(StringTable2.awk(857987355)) = groupWeights(m)
                        resultRow(StringTable2.awk(858491060)) = scores(m, j)
                        dtResult.Rows.Add(resultRow)
                    Next
                Next
                AppState.TableName = StringTable2.awk(858435081)
                AppState.SaveTable(dtResult, AppState.TableName)
            End If
        End If
    End Sub

End Module
