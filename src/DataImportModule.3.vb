' Builds three lists of item pairs with a similarity score, reading inputs through AppState and
' saving each list as a three-column table of first name, second name and formatted score. The two
' sparse routines take rows of item id, term id and optionally a weight, grouped by item. They lay
' those rows out as flat 1-based arrays with a start offset per item and scale each item's vector
' to unit length. They then sum weight products over the terms an item shares with every later
' item. The dense routine zeroes each matrix row's values at or below a per-row threshold and
' takes its scores from the products matrix that ReportBuilder.ComputeCrossProducts fills. All
' three name items by position in the same label table and keep only pairs above a small cut-off.
Option Strict Off

Partial Module DataImportModule

    ' Pair similarity of items with tf-idf weights (each term weight = 1 * log(N / df))
    Public Sub ComputePairSimilarity()
        Dim rowCount As Long
        Dim spare() As Integer
        Dim sim(,) As Double
        Dim result As DataTable
        Dim idx As Integer
        Dim docCount As Integer
        Dim pairTable As DataTable
        Dim names() As String
        Dim fileName As String
        Dim itemCount As Integer = 0
        ' itemRows counts table rows per item id, indexed 1 to itemCount.
        Dim itemRows() As Integer

        AppState.ProbePath = StringTable2.GetString(858429628)
        AppState.ReadNumber(AppState.ProbePath, itemCount)
        docCount = 0
        AppState.ProbePath = StringTable2.GetString(858425990)
        AppState.ReadNumber(AppState.ProbePath, docCount)
        Dim termCount As Integer = 0
        AppState.ProbePath = StringTable2.GetString(857741070)
        AppState.ReadNumber(AppState.ProbePath, termCount)
        ReDim itemRows(itemCount + 1)

        AppState.ProbePath = StringTable2.GetString(857806362)
        pairTable = AppState.LoadTable(AppState.ProbePath)
        Dim lastRow As Integer = pairTable.Rows.Count - 1
        rowCount = pairTable.Rows.Count
        Dim n As Integer = itemCount
        ' termIds and weights are 1-based: table row r lands at position r + 1, so index 0 stays
        ' unused.
        Dim termIds(CInt(rowCount)) As Integer
        Dim weights(CInt(rowCount)) As Double
        ReDim itemRows(n + 1)
        ' termFreq counts table rows per term id, so every term id must lie between 0 and
        ' termCount + 1.
        Dim termFreq(termCount + 1) As Integer
        Dim cumRows(n) As Integer
        Dim flags(n) As Integer
        ' itemStart(i) is the position of item i's first row. itemStart(n + 1) closes the last
        ' item, so each item spans itemStart(i) to itemStart(i + 1) - 1.
        Dim itemStart(n + 1) As Integer

        ' rows of the table: item id, term id
        Try
            For row As Long = 0 To rowCount - 1
                termIds(row + 1) = CInt(pairTable.Rows(row)(1))
                ' Every term present in an item starts at weight 1 before the log scaling below.
                weights(row + 1) = 1
                termFreq(CInt(pairTable.Rows(row)(1))) = termFreq(CInt(pairTable.Rows(row)(1))) + 1
                itemRows(CInt(pairTable.Rows(row)(0))) = itemRows(CInt(pairTable.Rows(row)(0))) + 1
                If row = 0 Then
                    itemStart(1) = 1
                ElseIf pairTable.Rows(row)(0) <> pairTable.Rows(row - 1)(0) Then
                    ' A start is recorded only when the item id changes from the previous row, so
                    ' an id from 1 to n with no rows keeps start 0.
                    itemStart(CInt(pairTable.Rows(row)(0))) = CInt(row + 1)
                End If
            Next
        Catch ex As Exception
            ' The error is only shown, and the method carries on with whatever the arrays hold so
            ' far.
            MessageBox.Show(ex.Message)
        End Try
        itemStart(n + 1) = CInt(rowCount + 1)

        Dim maxRows As Integer = 0
        For i As Integer = 1 To n
            flags(i) = 1
            If i = 1 Then
                cumRows(1) = itemRows(1)
            Else
                cumRows(i) = cumRows(i - 1) + itemRows(i)
            End If
            If itemRows(i) > maxRows Then
                maxRows = itemRows(i)
            End If
        Next

        ' weighting and normalisation of each item
        Dim norms(itemCount) As Single
        Try
            For i As Integer = 1 To itemCount
                For k As Integer = itemStart(i) To itemStart(i + 1) - 1
                    ' Natural log of itemCount over the term's row count: with 4 items and a term
                    ' in 2 rows the weight is log(2) ≈ 0.693. A term counted once per item in
                    ' every item gets log(1) = 0 and drops out.
                    weights(k) = weights(k) * Math.Log(itemCount / Val(CStr(termFreq(termIds(k)))))
                    ' The sum of squares accumulates in Single precision, since norms is declared
                    ' Single.
                    norms(i) = norms(i) + weights(k) ^ 2
                Next
            Next
            For i As Integer = 1 To itemCount
                For k As Integer = itemStart(i) To itemStart(i + 1) - 1
                    ' Scales each item to unit length: weights 3 and 4 have norm 25, square root
                    ' 5, giving 0.6 and 0.8. A zero norm gives 0/0, which is NaN in Double
                    ' arithmetic and does not raise.
                    weights(k) = weights(k) / Math.Sqrt(norms(i))
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        AppState.ShowStatus(StringTable2.GetString(858520971))

        ReDim sim(itemCount, itemCount)
        ' rowItem maps each row position back to its item. Row counts 2, 1, 2 give positions 1 to
        ' 5 the items 1, 1, 2, 3, 3. This holds only because rows are grouped in item order.
        Dim rowItem(lastRow + 1) As Integer
        idx = 0
        For i As Integer = 1 To itemCount
            For j As Integer = 1 To itemRows(i)
                idx = idx + 1
                rowItem(idx) = i
            Next
        Next

        ' Each row of item i is matched against every row of the later items. Because the vectors
        ' are unit length, the summed products are cosine similarities, filled only where the
        ' column item is greater than i. The last item has no later items, so the loop stops
        ' before it.
        For i As Integer = 1 To itemCount - 1
            For k As Integer = itemStart(i) To itemStart(i + 1) - 1
                For idx = itemStart(i + 1) To CInt(rowCount)
                    If termIds(k) = termIds(idx) Then
                        ' If one item holds the same term in two rows, the products are added once
                        ' for each matching pair of rows.
                        sim(i, rowItem(idx)) = sim(i, rowItem(idx)) + weights(k) * weights(idx)
                    End If
                Next
            Next
        Next

        ReDim spare(itemCount)
        ' Copies the filled upper triangle into the lower one so sim is symmetric.
        For i As Integer = 1 To itemCount
            For j As Integer = 1 To itemCount
                sim(j, i) = sim(i, j)
            Next
        Next

        ReDim names(itemCount)
        AppState.ProbePath = StringTable2.GetString(857806471)
        Dim labels As DataTable = AppState.LoadTable(AppState.ProbePath)
        For i As Integer = 1 To itemCount
            ' Label row i - 1 names item i, so the label table needs at least itemCount rows in
            ' item order.
            names(i) = CStr(labels.Rows(i - 1)(0))
        Next
        labels.Dispose()
        AppState.ShowStatus(StringTable2.GetString(857811266))
        AppState.ShowStatus(StringTable2.GetString(858391798))
        AppState.ProbePath = StringTable2.GetString(857811286)
        AppState.PrepareOutput(AppState.ProbePath)

        result = New DataTable
        result.Columns.Add(StringTable2.GetString(858392332))
        result.Columns.Add(StringTable2.GetString(858392344))
        result.Columns.Add(StringTable2.GetString(858392554))
        Try
            For i As Integer = 1 To itemCount
                For j As Integer = i + 1 To itemCount
                    ' Only pairs with j > i are written, each pair once. A NaN score fails this
                    ' test and is dropped.
                    If sim(i, j) > 0.0001 Then
                        Dim newRow As DataRow = result.NewRow
                        newRow(StringTable2.GetString(858392332)) = names(i)
                        newRow(StringTable2.GetString(858392344)) = names(j)
                        ' Columns added by name alone hold strings, so the score is stored as
                        ' formatted text.
                        newRow(StringTable2.GetString(858392554)) = Format(sim(i, j), StringTable2.GetString(858393088))
                        result.Rows.Add(newRow)
                    End If
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        fileName = StringTable2.GetString(858520971)
        AppState.SaveTable(result, fileName)
    End Sub

    ' Pair similarity from the cross products of the values above each row's threshold
    Public Sub ComputeWeightedPairSimilarity()
        AppState.ProbePath = StringTable2.GetString(858425253)
        Dim result As DataTable
        Dim columnCount As Integer
        Dim thresholds() As Single
        Dim data(,) As Double
        Dim products(,) As Double
        Dim matrixTable As DataTable
        Dim names() As String
        Dim fileName As String
        Dim rowTotal As Integer
        Dim labels As DataTable
        Dim nodes As DataTable = AppState.LoadTable(AppState.ProbePath)

        rowTotal = 0
        ' The nodes table's row count sets the number of value columns. The matrix table must hold
        ' that many columns after its first two.
        columnCount = nodes.Rows.Count
        AppState.ProbePath = StringTable2.GetString(857811230)
        matrixTable = AppState.LoadTable(AppState.ProbePath)
        rowTotal = matrixTable.Rows.Count
        ReDim data(rowTotal, columnCount)
        ReDim products(rowTotal, rowTotal)
        ' thresholds is indexed 0-based by table row, while data and products use 1-based rows.
        ReDim thresholds(rowTotal)

        Dim values As List(Of Double)
        Dim spread As Double
        For r As Integer = 0 To matrixTable.Rows.Count - 1
            values = New List(Of Double)
            For c As Integer = 2 To columnCount + 1
                values.Add(CDbl(matrixTable.Rows(r)(c)))
            Next
            spread = ReportBuilder.StandardDeviation(values)
            ' Threshold is the uniform share plus the row's spread: with 4 columns and a standard
            ' deviation of 0.1 it is 0.25 + 0.1 = 0.35, so only values above 0.35 survive.
            thresholds(r) = 1 / columnCount + spread
        Next

        For r As Integer = 0 To matrixTable.Rows.Count - 1
            For c As Integer = 2 To columnCount + 1
                ' Under Option Strict Off this compares the cell object with the Single threshold
                ' through late binding.
                If matrixTable.Rows(r)(c) > thresholds(r) Then
                    ' data rows are 1-based, matching the label index, and so are its columns,
                    ' which ComputeCrossProducts reads from 1 to columnCount.
                    data(r + 1, c - 1) = CDbl(matrixTable.Rows(r)(c))
                Else
                    data(r + 1, c - 1) = 0
                End If
            Next
        Next

        ' products is read afterwards at rows and columns 1 to rowTotal, matching the 1-based
        ' layout of data.
        ReportBuilder.ComputeCrossProducts(rowTotal, columnCount, data, products)

        ReDim names(rowTotal)
        AppState.ProbePath = StringTable2.GetString(857806471)
        labels = AppState.LoadTable(AppState.ProbePath)
        For i As Integer = 1 To rowTotal
            names(i) = CStr(labels.Rows(i - 1)(0))
        Next
        labels.Dispose()
        AppState.ShowStatus(StringTable2.GetString(858391798))
        AppState.ProbePath = StringTable2.GetString(858392389)
        AppState.PrepareOutput(AppState.ProbePath)

        result = New DataTable
        result.Columns.Add(StringTable2.GetString(858392332))
        result.Columns.Add(StringTable2.GetString(858392344))
        result.Columns.Add(StringTable2.GetString(858392554))
        Try
            For i As Integer = 1 To rowTotal
                For j As Integer = i + 1 To rowTotal
                    ' This cut-off, 0.005, is stricter than the 0.0001 used for the cosine scores.
                    If products(i, j) > 0.005 Then
                        Dim newRow As DataRow = result.NewRow
                        newRow(StringTable2.GetString(858392332)) = names(i)
                        newRow(StringTable2.GetString(858392344)) = names(j)
                        newRow(StringTable2.GetString(858392554)) = Format(products(i, j), StringTable2.GetString(858393088))
                        result.Rows.Add(newRow)
                    End If
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        fileName = StringTable2.GetString(858391798)
        AppState.SaveTable(result, fileName)
    End Sub

    ' Cosine similarity of items with the weights read from the table
    Public Sub ComputeCosinePairSimilarity()
        Dim rowCount As Long
        Dim spare() As Integer
        Dim sim(,) As Double
        Dim result As DataTable
        Dim idx As Integer
        Dim docCount As Integer
        Dim pairTable As DataTable
        Dim names() As String
        Dim fileName As String
        Dim itemCount As Integer = 0

        AppState.ProbePath = StringTable2.GetString(858429628)
        AppState.ReadNumber(AppState.ProbePath, itemCount)
        docCount = 0
        AppState.ProbePath = StringTable2.GetString(858425990)
        AppState.ReadNumber(AppState.ProbePath, docCount)
        ' Counts rows per item id, as in the tf-idf routine, sized for ids 1 to itemCount.
        Dim itemRows(itemCount + 1) As Integer

        AppState.ProbePath = StringTable2.GetString(857811408)
        pairTable = AppState.LoadTable(AppState.ProbePath)
        Dim lastRow As Integer = pairTable.Rows.Count - 1
        rowCount = pairTable.Rows.Count
        Dim termIds(CInt(rowCount)) As Integer
        Dim weights(CInt(rowCount)) As Double
        Dim n As Integer = itemCount
        Dim itemStart(n + 1) As Integer

        ' rows of the table: item id, term id, weight
        Try
            For row As Long = 0 To rowCount - 1
                termIds(row + 1) = CInt(pairTable.Rows(row)(1))
                ' The weight comes as-is from the third column. No log scaling is applied, so the
                ' result is plain cosine similarity of the given weights.
                weights(row + 1) = CDbl(pairTable.Rows(row)(2))
                itemRows(CInt(pairTable.Rows(row)(0))) = itemRows(CInt(pairTable.Rows(row)(0))) + 1
                If row = 0 Then
                    itemStart(1) = 1
                ElseIf pairTable.Rows(row)(0) <> pairTable.Rows(row - 1)(0) Then
                    itemStart(CInt(pairTable.Rows(row)(0))) = CInt(row + 1)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        itemStart(n + 1) = CInt(rowCount + 1)

        ' normalisation of each item
        Dim norms(itemCount) As Single
        Try
            For i As Integer = 1 To itemCount
                For k As Integer = itemStart(i) To itemStart(i + 1) - 1
                    ' Squares are summed in Single precision before the square root below.
                    norms(i) = norms(i) + weights(k) ^ 2
                Next
            Next
            For i As Integer = 1 To itemCount
                For k As Integer = itemStart(i) To itemStart(i + 1) - 1
                    ' After this, each item's weights have unit length. A zero-weight item yields
                    ' NaN weights and its pairs fail the cut-off.
                    weights(k) = weights(k) / Math.Sqrt(norms(i))
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        AppState.ShowStatus(StringTable2.GetString(858391798))

        ReDim sim(itemCount, itemCount)
        Dim rowItem(lastRow + 1) As Integer
        idx = 0
        For i As Integer = 1 To itemCount
            For j As Integer = 1 To itemRows(i)
                idx = idx + 1
                rowItem(idx) = i
            Next
        Next

        ' Same pairing as above: each item's rows are scanned against the rows of every later
        ' item.
        For i As Integer = 1 To itemCount - 1
            For k As Integer = itemStart(i) To itemStart(i + 1) - 1
                For idx = itemStart(i + 1) To CInt(rowCount)
                    If termIds(k) = termIds(idx) Then
                        sim(i, rowItem(idx)) = sim(i, rowItem(idx)) + weights(k) * weights(idx)
                    End If
                Next
            Next
        Next

        ReDim spare(itemCount)
        For i As Integer = 1 To itemCount
            For j As Integer = 1 To itemCount
                sim(j, i) = sim(i, j)
            Next
        Next

        ReDim names(itemCount)
        AppState.ProbePath = StringTable2.GetString(857806471)
        Dim labels As DataTable = AppState.LoadTable(AppState.ProbePath)
        For i As Integer = 1 To itemCount
            names(i) = CStr(labels.Rows(i - 1)(0))
        Next
        labels.Dispose()
        AppState.ShowStatus(StringTable2.GetString(857811266))
        AppState.ShowStatus(StringTable2.GetString(858391798))
        AppState.ProbePath = StringTable2.GetString(858392389)
        AppState.PrepareOutput(AppState.ProbePath)

        result = New DataTable
        result.Columns.Add(StringTable2.GetString(858392332))
        result.Columns.Add(StringTable2.GetString(858392344))
        result.Columns.Add(StringTable2.GetString(858392554))
        Try
            For i As Integer = 1 To itemCount
                For j As Integer = i + 1 To itemCount
                    ' Same 0.0001 cut-off as the tf-idf routine.
                    If sim(i, j) > 0.0001 Then
                        Dim newRow As DataRow = result.NewRow
                        newRow(StringTable2.GetString(858392332)) = names(i)
                        newRow(StringTable2.GetString(858392344)) = names(j)
                        newRow(StringTable2.GetString(858392554)) = Format(sim(i, j), StringTable2.GetString(858393088))
                        result.Rows.Add(newRow)
                    End If
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        fileName = StringTable2.GetString(858391798)
        ' The saved file name comes from the same string key as the weighted routine's status
        ' message and output file.
        AppState.SaveTable(result, fileName)
    End Sub

End Module
