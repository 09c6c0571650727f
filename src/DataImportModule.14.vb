' Runs a fixed sequence of steps that reads several tables through AppState, builds in-memory
' summary and value tables from the columns of the first result, and then either aborts or gathers
' the arrays handed to Analyzer.ey. Every string it sends comes from StringTable2.awk, through the
' local sql variable or the shared AppState.ProbePath. Each glf or erv call uses whatever
' ProbePath was set just before it, so these assignments and calls must stay paired in this order.
' A length above 150000 in AppState.ProbeLength leads to a branch that closes a form, shows a
' message and resets state. Otherwise matrix, label, term and pair arrays, all filled from index
' 1, are built before the analysis call.
Imports System.Data.OleDb
Imports Syncfusion.XlsIO
Imports System.Data.Sql
Imports System.Windows.Forms
Imports System.Math

Partial Module DataImportModule


    Public Sub ImportDatasets()
        Dim rowLabels() As String
        Dim valueCount As Long
        Dim pairTotal As Single
        Dim matrix(,) As Single
        Dim summaryTable, valueTable As DataTable
        Dim rowCount, pairCount As Long
        Dim terms() As String
        Dim columnName As String
        Dim lastRow As Integer
        Dim summaryTableName, valueTableName As String
        Dim columnCount, lastTermValue As Long
        Dim pairFirst(), pairSecond(), pairIds() As Single
        Dim variablesTable, categoriesTable, unitsTable, matrixTable, lastTermTable, termCountTable, termsTable, pairsTable As DataTable
        Dim unitCount, termCount, sourceRowCount, sourceColumnCount As Long
        Dim labelsTable As DataTable
        Dim columnLabels() As String
        Dim hasData, colIndex, rowIndex As Integer
        Dim newRow As DataRow
        Dim innerColIndex, valueColIndex As Integer
        Dim valuesTable As DataTable
        Dim valueIndex As Long
        Dim valueRow As DataRow
        Dim updateColIndex, categoryIndex, matrixColIndex As Integer
        Dim matrixRow As Long
        Dim matrixCol As Integer
        Dim labelIndex, termIndex As Long
        Dim pairIndex As Single

        Dim sql As String = StringTable2.awk(858405888)
        AppState.erw(sql)
        sql = StringTable2.awk(858405910)
        AppState.erw(sql)
        sql = StringTable2.awk(858406122)
        AppState.erw(sql)

        AppState.ProbePath = StringTable2.awk(858406822)
        ' variablesTable drives the three per-column loops that follow, and sourceColumnCount and
        ' sourceRowCount are taken from it here.
        variablesTable = AppState.glf(AppState.ProbePath)
        sourceColumnCount = variablesTable.Columns.Count
        sourceRowCount = variablesTable.Rows.Count

        sql = StringTable2.awk(858362119)
        AppState.erw(sql)
        AppState.ProbePath = StringTable2.awk(857842577)
        AppState.erv(AppState.ProbePath)

        summaryTable = New DataTable()
        summaryTable.Columns.Add(StringTable2.awk(857753264))
        ' Only columns 1 through Count-4 are treated as data columns: column 0 holds the key
        ' copied into each row below, and the last three columns are skipped. With 7 columns the
        ' loop visits columns 1, 2 and 3; with 4 or fewer it does not run at all.
        For colIndex = 1 To variablesTable.Columns.Count - 4
            columnName = variablesTable.Columns(colIndex).ColumnName.ToString()
            AppState.ProbePath = StringTable2.awk(857842251) & columnName & StringTable2.awk(857837619)
            AppState.erv(AppState.ProbePath)
            summaryTable.Columns.Add(StringTable2.awk(858416124) & columnName & StringTable2.awk(858416017))
        Next

        ' One summary row is made per source row, keyed by the source's value in the same-named
        ' column, with every per-column field starting at 0.
        For rowIndex = 0 To variablesTable.Rows.Count - 1
            newRow = summaryTable.NewRow()
            newRow(StringTable2.awk(857753264)) = variablesTable.Rows(rowIndex)(StringTable2.awk(857753264))
            For innerColIndex = 1 To variablesTable.Columns.Count - 4
                columnName = variablesTable.Columns(innerColIndex).ColumnName.ToString()
                newRow(StringTable2.awk(858416124) & columnName & StringTable2.awk(858416017)) = 0
            Next
            summaryTable.Rows.Add(newRow)
        Next

        ' The table name uses the same string key as the statement sent through erw before this
        ' table was built.
        summaryTableName = StringTable2.awk(858362119)
        AppState.ern(summaryTable, summaryTableName)

        sql = StringTable2.awk(858362318)
        AppState.erw(sql)
        AppState.ProbePath = StringTable2.awk(857842231)
        AppState.erv(AppState.ProbePath)

        valueTable = New DataTable()
        valueTable.Columns.Add(StringTable2.awk(857842392))
        valueTable.Columns.Add(StringTable2.awk(857842343))
        valueTable.Columns.Add(StringTable2.awk(857842352))
        ' For each data column, a string is built with the column name inserted four times, and
        ' every row of its result becomes one value row.
        For valueColIndex = 1 To variablesTable.Columns.Count - 4
            columnName = variablesTable.Columns(valueColIndex).ColumnName.ToString()
            AppState.ProbePath = StringTable2.awk(858284942) & columnName & StringTable2.awk(857842365) & columnName & StringTable2.awk(857842332) & columnName & StringTable2.awk(857843022) & columnName & StringTable2.awk(857842979)
            valuesTable = AppState.glf(AppState.ProbePath)
            valueCount = valuesTable.Rows.Count
            For valueIndex = 0 To valueCount - 1
                valueRow = valueTable.NewRow()
                ' The index restarts at 1 for each column, so a value row is identified by its
                ' index together with the column name stored beside it.
                valueRow(StringTable2.awk(857842392)) = valueIndex + 1
                valueRow(StringTable2.awk(857842343)) = columnName
                ' CInt is needed because the Rows collection is indexed by Integer while the loop
                ' counter is a Long.
                valueRow(StringTable2.awk(857842352)) = valuesTable.Rows(CInt(valueIndex))(StringTable2.awk(857983988))
                valueTable.Rows.Add(valueRow)
            Next
        Next

        valueTableName = StringTable2.awk(858362318)
        AppState.ern(valueTable, valueTableName)

        ' This runs only after ern has received valueTable, once per data column, with the name
        ' inserted twice.
        For updateColIndex = 1 To variablesTable.Columns.Count - 4
            columnName = variablesTable.Columns(updateColIndex).ColumnName.ToString()
            AppState.ProbePath = StringTable2.awk(857843005) & columnName & StringTable2.awk(857843172) & columnName & StringTable2.awk(857842780)
            AppState.erv(AppState.ProbePath)
        Next

        sql = StringTable2.awk(858362141)
        AppState.erw(sql)

        ' hasData ends as 1 only when gle returns True and the later err call leaves ProbeLength
        ' non-zero. If either condition fails, the else string below is chosen.
        hasData = 0
        sql = StringTable2.awk(858401371)
        If AppState.gle(sql) Then
            hasData = 1
        End If
        AppState.ProbePath = StringTable2.awk(857842693)
        ' ProbeLength is cleared first, so a zero after err cannot be left over from an earlier
        ' call; the same reset comes before erq further down.
        AppState.ProbeLength = 0
        AppState.err(AppState.ProbePath, AppState.ProbeLength)
        If AppState.ProbeLength = 0 Then
            hasData = 0
        End If
        If hasData = 1 Then
            AppState.ProbePath = StringTable2.awk(857842870)
        Else
            AppState.ProbePath = StringTable2.awk(857843673)
        End If
        AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(857843207)
        AppState.erv(AppState.ProbePath)

        sql = StringTable2.awk(858362359)
        AppState.erw(sql)
        AppState.ProbePath = StringTable2.awk(857843448)
        AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(857848167)
        categoriesTable = AppState.glf(AppState.ProbePath)
        sourceColumnCount = categoriesTable.Rows.Count
        AppState.ProbePath = StringTable2.awk(857848304)
        AppState.erv(AppState.ProbePath)

        sql = StringTable2.awk(858406747)
        AppState.erw(sql)
        AppState.ProbePath = StringTable2.awk(857848247)
        AppState.erv(AppState.ProbePath)

        AppState.ProbePath = StringTable2.awk(858429628)
        AppState.ProbeLength = 0
        AppState.erq(AppState.ProbePath, AppState.ProbeLength)
        ' The limit is exclusive: a length of 150000 continues to the else branch, while 150001
        ' aborts.
        If AppState.ProbeLength > 150000 Then
            FormHost.glu().gnt().Close()
            ' Str puts a leading space before a non-negative number, so the count appears as "
            ' 150001" between the two message strings.
            MsgBox(StringTable2.awk(857847851) & Str(AppState.ProbeLength) & StringTable2.awk(857847809), MsgBoxStyle.OkOnly)
            ' Several of these keys repeat the statements sent earlier in the summary, value and
            ' category steps. None of the arrays below are built, and Analyzer.ey is not reached.
            sql = StringTable2.awk(858393557)
            AppState.erw(sql)
            sql = StringTable2.awk(858393630)
            AppState.erw(sql)
            sql = StringTable2.awk(858393876)
            AppState.erw(sql)
            sql = StringTable2.awk(858394068)
            AppState.erw(sql)
            sql = StringTable2.awk(858394165)
            AppState.erw(sql)
            sql = StringTable2.awk(858362119)
            AppState.erw(sql)
            sql = StringTable2.awk(858406747)
            AppState.erw(sql)
            sql = StringTable2.awk(858362141)
            AppState.erw(sql)
            sql = StringTable2.awk(858362359)
            AppState.erw(sql)
            sql = StringTable2.awk(858401780)
            AppState.erw(sql)
            sql = StringTable2.awk(858362318)
            AppState.erw(sql)
            AppState.emu = 0
            AppState.ReadMode = 134
        Else
            For categoryIndex = 0 To categoriesTable.Rows.Count - 1
                ' Column 1 of each category row is inserted into two strings, the second using it
                ' twice.
                columnName = CStr(categoriesTable.Rows(categoryIndex)(1))
                AppState.ProbePath = StringTable2.awk(857847838) & columnName & StringTable2.awk(857837619)
                AppState.erv(AppState.ProbePath)
                AppState.ProbePath = StringTable2.awk(857848007) & columnName & StringTable2.awk(857847992) & columnName & StringTable2.awk(857847962)
                AppState.erv(AppState.ProbePath)
            Next

            AppState.ProbePath = StringTable2.awk(857848579)
            unitsTable = AppState.glf(AppState.ProbePath)
            unitCount = unitsTable.Rows.Count

            sql = StringTable2.awk(858362119)
            AppState.erw(sql)
            sql = StringTable2.awk(858362141)
            AppState.erw(sql)
            sql = StringTable2.awk(858401780)
            AppState.erw(sql)

            AppState.ProbePath = StringTable2.awk(857848726)
            matrixTable = AppState.glf(AppState.ProbePath)
            rowCount = matrixTable.Rows.Count
            ' The first two columns of matrixTable are not data, so with 5 columns columnCount is
            ' 3.
            columnCount = matrixTable.Columns.Count - 2
            ' ReDim takes upper bounds, so each array gets an unused slot 0 and is filled from
            ' index 1.
            ReDim columnLabels(CInt(columnCount))
            ReDim rowLabels(CInt(rowCount))
            ReDim matrix(CInt(rowCount), CInt(columnCount))
            ' Source column 2 maps to label 1, and the last column, Count-1, maps to label
            ' columnCount.
            For matrixColIndex = 2 To matrixTable.Columns.Count - 1
                columnLabels(matrixColIndex - 1) = matrixTable.Columns(matrixColIndex).ColumnName.ToString()
            Next
            For matrixRow = 1 To rowCount
                For matrixCol = 2 To matrixTable.Columns.Count - 1
                    ' Matrix row matrixRow is read from data row matrixRow-1. CSng raises
                    ' InvalidCastException on a DBNull cell or on any value that does not convert.
                    matrix(CInt(matrixRow), matrixCol - 1) = CSng(matrixTable.Rows(CInt(matrixRow - 1))(matrixCol))
                Next
            Next

            AppState.ProbePath = StringTable2.awk(857848392)
            labelsTable = AppState.glf(AppState.ProbePath)
            For labelIndex = 1 To rowCount
                ' Each label joins the first two fields of the matching labelsTable row, both
                ' formatted with the same format string. labelsTable therefore needs at least
                ' rowCount rows.
                rowLabels(CInt(labelIndex)) = Format(labelsTable.Rows(CInt(labelIndex - 1))(0), StringTable2.awk(858468547)) & Format(labelsTable.Rows(CInt(labelIndex - 1))(1), StringTable2.awk(858468547))
            Next

            ReDim terms(100)
            AppState.ProbePath = StringTable2.awk(857848498)
            lastTermTable = AppState.glf(AppState.ProbePath)
            ' Only the last row of each of these two tables is read, from column 0. An empty table
            ' gives Rows(-1), which throws.
            lastRow = lastTermTable.Rows.Count - 1
            lastTermValue = CLng(lastTermTable.Rows(lastRow)(0))
            AppState.ProbePath = StringTable2.awk(857849157)
            termCountTable = AppState.glf(AppState.ProbePath)
            lastRow = termCountTable.Rows.Count - 1
            termCount = CLng(termCountTable.Rows(lastRow)(0))
            ' This second ReDim sizes terms by termCount, discarding the earlier 100-slot array.
            ' terms(1..termCount) are then filled from column 0 of the first termCount rows.
            ReDim terms(CInt(termCount))
            AppState.ProbePath = StringTable2.awk(857824656)
            termsTable = AppState.glf(AppState.ProbePath)
            For termIndex = 1 To termCount
                terms(CInt(termIndex)) = CStr(termsTable.Rows(CInt(termIndex - 1))(0))
            Next

            AppState.ProbePath = StringTable2.awk(857849314)
            AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(857849298)
            AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(857849218)
            AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(857848850)
            AppState.erv(AppState.ProbePath)

            AppState.ProbePath = StringTable2.awk(857849698)
            pairsTable = AppState.glf(AppState.ProbePath)
            ' The row count is held in a Single. Single represents whole numbers exactly only up
            ' to 16,777,216, and the loop counter and CInt conversions below depend on that.
            pairTotal = pairsTable.Rows.Count
            pairCount = CLng(pairTotal)
            ReDim pairFirst(CInt(pairTotal))
            ReDim pairSecond(CInt(pairTotal))
            ReDim pairIds(CInt(pairTotal))
            ' Row pairIndex fills slot pairIndex+1: with 3 rows, slots 1 to 3 receive the id,
            ' first and second values from columns 0, 1 and 2.
            For pairIndex = 0 To pairTotal - 1
                pairIds(CInt(pairIndex + 1)) = CSng(pairsTable.Rows(CInt(pairIndex))(0))
                pairFirst(CInt(pairIndex + 1)) = CSng(pairsTable.Rows(CInt(pairIndex))(1))
                pairSecond(CInt(pairIndex + 1)) = CSng(pairsTable.Rows(CInt(pairIndex))(2))
            Next

            AppState.ProbePath = StringTable2.awk(857849416)
            AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(857849406)
            AppState.erv(AppState.ProbePath)
            sql = StringTable2.awk(858406757)
            AppState.erw(sql)
            AppState.ProbePath = StringTable2.awk(857849580)
            AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(857846185)
            AppState.erv(AppState.ProbePath)

            ' The dimensions are passed first, then the label and matrix arrays, the term array
            ' with its count, and the three pair arrays with their count.
            Analyzer.ey(columnCount, rowCount, unitCount, columnLabels, rowLabels, matrix, terms, termCount, pairIds, pairFirst, pairSecond, pairCount)

            ' The bound is inclusive: 10000 matrix rows set enz to True, while 10001 sets it to
            ' False.
            If rowCount <= 10000 Then
                AppState.enz = True
            Else
                AppState.enz = False
            End If

            ' These two keys are the same ones sent at the start of the category and value steps.
            sql = StringTable2.awk(858362359)
            AppState.erw(sql)
            sql = StringTable2.awk(858362318)
            AppState.erw(sql)
        End If

    End Sub
End Module
