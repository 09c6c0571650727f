' Turns tables of counts, always skipping column 0, into per-class scores, pairwise column
' similarities and an optimisation result table. ComputeKernelWeights treats every column but the
' last as a class and the last as the item to score, producing smoothed log-likelihood shares.
' ComputeDistanceMatrix scales each column to unit length and compares every pair of columns.
' ProcessDataset reads counts through AppState, builds per-category profiles, passes them to
' Optimizer.Optimize and exports the nonzero results. All three methods pass their counts through
' TransformCounts and index matrices from 1, leaving slot 0 unused.
Partial Module ReportBuilder

    ''' <summary>
    ''' Fills weights(1 To lastColumn - 1) with each class column's share of the likelihood of the
    ''' last column's counts, so the shares sum to 1.
    ''' </summary>
    Public Sub ComputeKernelWeights(ByRef table As System.Data.DataTable, ByRef weights() As Double, ByRef enabled As Boolean)
        Dim columnCount = table.Columns.Count

        Dim lastColumn As Integer = columnCount - 1

        Dim rowCount As Integer = table.Rows.Count
        Dim expWeights() As Double
        Dim profiles(,) As Single
        Dim columnMarginals() As Double
        ' Fixed at 251 slots, so column indexes from 1 to 250 fit.
        Dim columnTotals = New Integer(250) {}
        Dim applyTransform As Boolean

        ReDim profiles(lastColumn, rowCount), columnMarginals(rowCount)
        For rowIndex = 0 To rowCount - 1
            For column = 1 To lastColumn
                ' Adding 1 to every cell is the numerator half of the Laplace correction applied
                ' further down, and keeps every later Math.Log argument above zero.
                profiles(column, rowIndex + 1) = (table.Rows(rowIndex)(column) + 1)
                columnTotals(column) += table.Rows(rowIndex)(column)
            Next
        Next

        applyTransform = True
        ' ReadMode is set only around TransformCounts and put back to 0 straight after it.
        AppState.ReadMode = 1988
        TransformCounts(columnTotals, profiles, rowCount, lastColumn, applyTransform)
        AppState.ReadMode = 0

        ' row marginals
        Dim rowMarginals() As Double, grandTotal As Double
        ReDim rowMarginals(lastColumn)

        ' The grand total runs over class columns only, so the last column never counts towards
        ' the class shares.
        For column = 1 To lastColumn - 1
            grandTotal += columnTotals(column)
        Next

        For column = 1 To lastColumn - 1
            rowMarginals(column) = columnTotals(column) / grandTotal
        Next
        ' column marginals
        For rowIndex = 1 To rowCount
            ' Subtracting 1 takes back the +1 added above, so the last column's count becomes the
            ' exponent for each row.
            columnMarginals(rowIndex) = profiles(lastColumn, rowIndex) - 1
        Next
        ' column profiles with marginals
        Dim powered(,) As Double
        ReDim powered(lastColumn, rowCount)
        For rowIndex = 0 To rowCount - 1
            For column = 1 To lastColumn - 1
                ' (count + 1) / (class total + number of rows); for a class total of 3 over 2
                ' rows, a count of 2 becomes 3 / 5 = 0.6 and a count of 0 becomes 0.2.
                profiles(column, rowIndex + 1) = profiles(column, rowIndex + 1) / (columnTotals(column) + rowCount) ' Laplace correction
            Next
        Next

        Dim weighted(,) As Double
        ReDim weighted(lastColumn, rowCount)
        For rowIndex = 0 To rowCount - 1
            For column = 1 To lastColumn - 1
                ' count × log(share) is the log of share raised to that count, so a row whose
                ' count in the last column is 0 adds nothing.
                powered(column, rowIndex + 1) = columnMarginals(rowIndex + 1) * Math.Log(profiles(column, rowIndex + 1))
            Next
        Next

        For column = 1 To lastColumn - 1
            For position = 1 To rowCount
                If position = 1 Then
                    ' Position 1 starts the running sum with the log of the class share, so each
                    ' later position adds one row's term.
                    weighted(column, position) = powered(column, position) + Math.Log(rowMarginals(column))
                Else
                    weighted(column, position) = powered(column, position) + weighted(column, position - 1)
                End If
            Next
        Next

        ReDim weights(lastColumn - 1)

        ' The last position holds the log of the class share times every smoothed word share raised
        ' to the word's count in the last column; the largest is taken as 1 before Exp, so a long
        ' text does not underflow every class to 0.
        Dim maxLog As Double = Double.NegativeInfinity
        For index = 1 To lastColumn - 1
            If weighted(index, rowCount) > maxLog Then maxLog = weighted(index, rowCount)
        Next
        For index = 1 To lastColumn - 1
            ' Example: class shares 0.75 and 0.25 with smoothed shares 0.6 and 1/3 for a single
            ' counted row give -0.799 and -2.485; after subtracting -0.799 these become 1 and
            ' 0.185.
            weights(index) = Math.Exp(weighted(index, rowCount) - maxLog)
        Next

        Dim total As Double = 0

        For index = 1 To lastColumn - 1
            total += weights(index)
        Next

        For index = 1 To lastColumn - 1
            ' Dividing by the sum gives shares totalling 1, so the example above ends at 0.844 and
            ' 0.156.
            weights(index) = weights(index) / total
        Next

        ' Epositive=Exp(10*Xi)
        ReDim expWeights(lastColumn)

        Dim expTotal As Double = 0
        For index = 1 To lastColumn - 1
            ' Multiplying by 10 before Exp widens the gaps between shares; the values are then
            ' rescaled to sum to 1 and rounded through a format pattern from StringTable2.
            expWeights(index) = Math.Exp(weights(index) * 10)
            expTotal += expWeights(index)
        Next

        For index = 1 To lastColumn - 1
            expWeights(index) = expWeights(index) / expTotal
            expWeights(index) = Format(expWeights(index), StringTable2.GetString(858392567))
        Next

    End Sub

    ''' <summary>
    ''' Fills cosine and euclidean with the similarity and distance between every pair of value
    ''' columns after each column is scaled to unit length; both come back symmetric with a 0
    ''' diagonal.
    ''' </summary>
    Public Sub ComputeDistanceMatrix(ByRef table As System.Data.DataTable, ByRef cosine(,) As Double, ByRef euclidean(,) As Double, ByRef transform As Boolean)
        Dim columnCount = table.Columns.Count
        Dim applyTransform As Boolean
        Dim rowCount = table.Rows.Count

        Dim lastColumn As Integer = columnCount - 1

        Dim matrix(,) As Single
        Dim totals = New Integer(250) {}
        ReDim matrix(lastColumn, rowCount)
        For rowIndex = 0 To table.Rows.Count - 1

            For column = 1 To table.Columns.Count - 1
                totals(column) += table.Rows(rowIndex)(column)
                ' Raw values are stored here, with no +1 as in ComputeKernelWeights.
                matrix(column, rowIndex + 1) = table.Rows(rowIndex)(column)
            Next
        Next
        applyTransform = True
        ' TransformCounts runs only when the caller asks for it; ReadMode goes back to 0 either
        ' way.
        If transform = True Then
            AppState.ReadMode = 1988
            TransformCounts(totals, matrix, rowCount, lastColumn, applyTransform)
        End If
        AppState.ReadMode = 0
        Dim norms() As Single
        ReDim norms(lastColumn)
        Try
            For column = 1 To lastColumn
                For position = 1 To rowCount
                    ' Sum of squares per column, the squared length used for scaling below.
                    norms(column) = norms(column) + (matrix(column, position)) ^ 2
                Next
            Next
            For column = 1 To lastColumn
                For position = 1 To rowCount
                    ' Zero cells are skipped, so a column that is all zero, whose length is 0, is
                    ' left as it is instead of being filled by 0 / 0.
                    If Not (matrix(column, position) = 0) Then
                        matrix(column, position) = matrix(column, position) / (Math.Sqrt(norms(column)))
                    End If
                Next
            Next
        Catch ex As Exception
            ' A failure while scaling is shown to the user, and the comparisons still run on
            ' whatever the matrix holds.
            MessageBox.Show(ex.Message)
        End Try
        ReDim cosine(lastColumn, lastColumn)
        ReDim euclidean(lastColumn, lastColumn)
        ' cosine
        For first = 1 To lastColumn
            ' Only pairs with first < second are summed, so the diagonal stays 0 in both matrices.
            For second As Integer = first + 1 To lastColumn
                For position = 1 To rowCount
                    ' With unit-length columns the dot product is the cosine; columns (3,4) and
                    ' (4,3) scale to (0.6,0.8) and (0.8,0.6), giving 0.96.
                    cosine(first, second) = cosine(first, second) + (matrix(first, position) * matrix(second, position))
                Next
            Next
        Next
        ' Euclid
        For first = 1 To lastColumn
            For second As Integer = first + 1 To lastColumn
                For position = 1 To rowCount
                    ' For the same pair: (0.2² + 0.2²) = 0.08, whose root, about 0.283, matches
                    ' √(2 − 2 × 0.96).
                    euclidean(first, second) = euclidean(first, second) + (matrix(first, position) - matrix(second, position)) ^ 2
                Next
            Next
        Next
        For first = 1 To lastColumn
            For second As Integer = 1 To lastColumn
                ' The root is taken over every cell; cells below the diagonal are still 0 and stay
                ' 0.
                euclidean(first, second) = Math.Sqrt(euclidean(first, second))
            Next
        Next
        For first = 1 To lastColumn
            For second As Integer = 1 To lastColumn
                ' Because first rises in the outer loop, each lower cell is copied from its upper
                ' partner before the later mirrored pass writes that same value back.
                euclidean(second, first) = euclidean(first, second)
                cosine(second, first) = cosine(first, second)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Counts categories, units and classes through scalar queries, loads weighted values grouped
    ''' by class, rebuilds and exports a category table, turns unit counts into per-category shares,
    ''' runs Optimizer.Optimize on them and exports each nonzero class-category result.
    ''' </summary>
    Public Sub ProcessDataset()
        Dim results(,) As Double
        Dim rowCount As Integer
        Dim tableName As String
        Dim resultTable As System.Data.DataTable
        Dim columnIndex As Integer
        Dim index As Integer
        Dim unitLimit As Integer
        Dim rowTotals() As Double
        Dim profiles(,) As Double
        Dim applyTransform As Boolean
        Dim exportName As String
        Dim resultName As String
        Dim counts(,) As Single
        Dim classLimit As Integer
        Dim categoryCount As Short
        Dim unitCount As Integer
        Dim classCount As Integer
        Dim classTotals() As Integer
        Dim classWeights() As Single
        Dim pairValues() As Single
        Dim classStarts() As Single
        Dim pairWeights() As Single
        Dim columnList As String
        Dim columnTotals() As Integer
        Dim valueText As String
        Dim newRow As System.Data.DataRow

        Dim sql As String = StringTable2.GetString(858517867)
        ' ProbeLength is cleared before each scalar query, so a count never starts from the
        ' previous query's value.
        AppState.ProbeLength = 0
        AppState.QueryScalar(sql, AppState.ProbeLength)
        AppState.CategoryCount = AppState.ProbeLength
        categoryCount = AppState.CategoryCount
        sql = StringTable2.GetString(857741070)
        AppState.ProbeLength = 0
        AppState.QueryScalar(sql, AppState.ProbeLength)
        unitCount = AppState.ProbeLength
        AppState.RecordCounters(16) = 0
        sql = StringTable2.GetString(857741301)
        AppState.ProbeLength = 0
        AppState.QueryScalar(sql, AppState.ProbeLength)
        classCount = AppState.ProbeLength
        ReDim AppState.ClassLabels(classCount)
        sql = StringTable2.GetString(857741272)
        Dim pairTable As System.Data.DataTable = AppState.LoadTable(sql)
        rowCount = pairTable.Rows.Count

        ' The pair arrays are 1-based by row, and classTotals and classStarts are indexed directly
        ' by the class id in column 0.
        ReDim pairValues(rowCount), pairWeights(rowCount), classTotals(classCount + 1), classWeights(classCount), classStarts(classCount + 1)

        For position = 0 To rowCount - 1
            pairValues(position + 1) = pairTable.Rows(position)(1)
            pairWeights(position + 1) = pairTable.Rows(position)(2)
            ' Column 2 is summed per class id, so each class total is the sum of its pair weights.
            classTotals(pairTable.Rows(position)(0)) += pairTable.Rows(position)(2)
            If position = 0 Then
                classStarts(1) = 1
            ElseIf pairTable.Rows(position)(0) <> pairTable.Rows(position - 1)(0) Then
                ' A class's start is recorded only where the id changes from the previous row, so
                ' rows must arrive grouped by class; a class with no rows keeps start 0.
                classStarts(pairTable.Rows(position)(0)) = position + 1
            End If
        Next
        ' The sentinel lets class k span classStarts(k) to classStarts(k + 1) − 1, last class
        ' included.
        classStarts(classCount + 1) = rowCount + 1
        For position = 1 To classCount
            ' Every class starts with weight 1 before optimisation.
            classWeights(position) = 1
        Next
        AppState.ResetTable(StringTable2.GetString(858435051))
        sql = StringTable2.GetString(857740943)
        AppState.ExecuteSql(sql)
        AppState.ResetTable(AppState.QueryText, Nothing)
        AppState.LoadTable(AppState.QueryText)
        AppState.ResetTable(StringTable2.GetString(858431776))
        Dim categoryTable As System.Data.DataTable = AppState.LoadTable(AppState.QueryText)
        For position = 0 To categoryTable.Rows.Count - 1
            For index = 1 To categoryTable.Columns.Count - 1
                ' Convert.ToString turns DBNull into an empty string, so null cells as well as
                ' empty ones become 0.
                If Convert.ToString(categoryTable.Rows(position)(index)) = String.Empty Then
                    categoryTable.Rows(position)(index) = 0
                End If
            Next
        Next
        columnList = StringTable2.GetString(858490299)
        ' After this loop columnIndex is one past its end, Columns.Count − 1, so the line below
        ' appends the last column with a different closing piece.
        For columnIndex = 1 To categoryTable.Columns.Count - 2
            columnList = columnList + StringTable2.GetString(858416124) + Trim(categoryTable.Columns(columnIndex).ColumnName.ToString()) + StringTable2.GetString(858441995)
        Next
        columnList = columnList + StringTable2.GetString(858416124) + Trim(categoryTable.Columns(columnIndex).ColumnName.ToString()) + StringTable2.GetString(858392449)
        tableName = StringTable2.GetString(858431776)
        sql = StringTable2.GetString(858392466) + tableName + columnList
        AppState.ExecuteSql(sql)
        exportName = StringTable2.GetString(858431776)
        ' The zero-filled table is exported, not a copy reloaded from the database.
        AppState.ExportTableToFile(categoryTable, exportName)

        classLimit = classCount
        unitLimit = unitCount
        ReDim profiles(categoryCount, unitCount)
        sql = StringTable2.GetString(857982858)
        AppState.LoadTable(sql)
        Dim countTable As System.Data.DataTable = AppState.LoadTable(sql)
        rowCount = countTable.Rows.Count
        ReDim rowTotals(categoryCount), columnTotals(categoryCount)
        For column = 1 To categoryCount
            For index = 0 To unitCount - 1
                ' Rows are read up to unitCount, so countTable must have at least unitCount rows
                ' and columns 1 to categoryCount.
                columnTotals(column) += countTable.Rows(index)(column)
            Next
        Next
        applyTransform = False
        ReDim counts(categoryCount, unitCount)
        For column = 1 To categoryCount
            For index = 0 To unitCount - 1
                counts(column, index + 1) = countTable.Rows(index)(column)
            Next
        Next
        ' Here TransformCounts gets False, unlike the other two methods, and ReadMode is not set.
        Call TransformCounts(columnTotals, counts, unitCount, categoryCount, applyTransform)
        For column = 1 To categoryCount
            For index = 1 To unitCount
                If counts(column, index) > 0 Then
                    ' Only positive counts enter the category total, so a negative value cannot
                    ' shrink it.
                    rowTotals(column) = rowTotals(column) + counts(column, index)
                End If
            Next
        Next
        For column = 1 To categoryCount
            For index = 1 To unitCount
                If counts(column, index) > 0 Then
                    ' Each category's profile is its share per unit: counts 2, 0 and 6 give 0.25,
                    ' 0 and 0.75; units without a positive count stay 0.
                    profiles(column, index) = counts(column, index) / rowTotals(column)
                End If
            Next
        Next

        ReDim results(classLimit, categoryCount)
        ' results is sized classLimit × categoryCount before the call and read cell by cell
        ' afterwards.
        Call Optimizer.Optimize(categoryCount, classWeights, profiles, results, classLimit, unitLimit, classStarts, pairValues, pairWeights, classTotals)
        AppState.ResetTable(StringTable2.GetString(858520768))
        sql = StringTable2.GetString(857745694)
        AppState.ExecuteSql(sql)
        resultTable = New System.Data.DataTable
        ' Column types are resolved from names in StringTable2 through System.Type.GetType.
        resultTable.Columns.Add(StringTable2.GetString(858466982), System.Type.GetType(StringTable2.GetString(858415280)))
        resultTable.Columns.Add(StringTable2.GetString(858466994), System.Type.GetType(StringTable2.GetString(858415280)))
        resultTable.Columns.Add(StringTable2.GetString(858392315), System.Type.GetType(StringTable2.GetString(858440778)))
        For classIndex = 1 To classLimit
            For category = 1 To categoryCount
                valueText = Str(results(classIndex, category))
                ' The value's Str text is checked for a marker substring; when found the cell is
                ' treated as 0 and so gets no row.
                If valueText.Contains(StringTable2.GetString(857745839)) Then results(classIndex, category) = 0 ' Skip error for exponent problem
                ' Only nonzero cells become rows, so the exported table lists class and category
                ' only where a result exists.
                If Not results(classIndex, category) = 0 Then
                    newRow = resultTable.NewRow
                    newRow(StringTable2.GetString(858466982)) = classIndex
                    newRow(StringTable2.GetString(858466994)) = category
                    newRow(StringTable2.GetString(858392315)) = results(classIndex, category)
                    resultTable.Rows.Add(newRow)
                End If
            Next
        Next
        resultName = StringTable2.GetString(858520768)
        AppState.ExportTableToFile(resultTable, resultName)
        ' Both working tables are reset once the results are exported.
        AppState.ResetTable(StringTable2.GetString(858435051))
        AppState.ResetTable(StringTable2.GetString(858431776))
    End Sub

End Module
