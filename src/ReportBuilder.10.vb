' Turns association and co-occurrence matrices into a centred 2-D layout, an eigen-problem input
' and a clustering input, and also holds small statistics and geometry helpers.
' ExportCenteredCoordinates copies a 1-based matrix, reads back two layout dimensions from
' MatrixAnalysis.OptimizeLayout, recentres them and writes a node/dim1/dim2 table.
' PrepareClusterInput turns row profiles into a symmetric distance matrix, packs it in compressed
' sparse row form and passes a zero-based copy to Calculator.SparseEigen. RunSimilarityAnalysis
' turns pair counts and item frequencies into a packed distance list for Clusterer.Cluster. The
' remaining functions work only on their parameters.
Partial Module ReportBuilder

    ''' <summary>
    ''' Attuale is read 1-based over rows and columns 1..n_words, and n_words is overwritten with
    ''' the loaded table's row count, so the caller learns how many nodes were laid out.
    ''' </summary>
    Public Sub ExportCenteredCoordinates(ByRef n_words As Integer, Attuale(,) As Double)
        AppState.ProbePath = StringTable2.GetString(857737374)
        Dim my_table As System.Data.DataTable
        my_table = AppState.LoadDataTable(AppState.ProbePath)
        Dim n_nodes As Integer = my_table.Rows.Count
        Dim words(n_nodes) As String
        Dim n_edges As Integer = my_table.Columns.Count - 1
        ' words is filled 0-based from column 0, so word j pairs with matrix row j+1 further down.
        For j = 0 To my_table.Rows.Count - 1
            For col = 1 To my_table.Columns.Count - 1
                words(j) = my_table.Rows(j)(0)
            Next
        Next
        Dim ncl As Integer
        Dim temp(,) As Single
        n_words = n_nodes
        ncl = 2
        ' temp holds one 1-based row per node and ncl = 2 columns, one per layout dimension; index
        ' 0 slots are not read.
        ReDim temp(n_words, ncl)
        '   ecco la matrice
        Dim B(,) As Single
        ReDim B(n_words, n_words)
        Dim p As Integer
        p = 100
        Dim variables(120) As Double
        AppState.entropy = 0
        '   Matrice delle associazioni 
        Dim ni As Integer = n_words
        ' The copy narrows Double to Single, because B is the Single matrix handed to the layout
        ' call.
        For i = 1 To ni
            For j = 1 To n_words
                B(i, j) = Attuale(i, j)
            Next
        Next
        Dim tipoOut As String = "viewclu"
        MatrixAnalysis.OptimizeLayout(n_words, ncl, B, temp, tipoOut)
        Dim nc As Integer = ncl
        ' Extremes start from node 1 rather than zero, so ranges that lie entirely above or below
        ' zero are measured correctly.
        Dim max1 As Single = temp(1, 1)
        Dim max1n As Single = temp(1, 1)
        Dim max2 As Single = temp(1, 2)
        Dim max2n As Single = temp(1, 2)
        For i = 1 To n_words
            For k = 1 To nc
                If temp(i, 1) > max1 Then max1 = temp(i, 1)
                If temp(i, 1) < max1n Then max1n = temp(i, 1)
                If temp(i, 2) > max2 Then max2 = temp(i, 2)
                If temp(i, 2) < max2n Then max2n = temp(i, 2)
            Next
        Next
        Dim media1, media2 As Single
        media1 = 0
        media2 = 0
        ' Each axis is shifted by the midpoint of its range, which centres the layout on the
        ' origin: dim1 running from -2 to 6 gives 6 - 4 = 2, so coordinates become -4..4.
        media1 = max1 - ((max1 - max1n) / 2)
        media2 = max2 - ((max2 - max2n) / 2)
        For i = 1 To n_words
            For j = 1 To 1
                temp(i, j) = temp(i, j) - media1
            Next
            For j = 2 To 2
                temp(i, j) = temp(i, j) - media2
            Next
        Next
        AppState.LogWrite(StringTable2.GetString(858406051))
        AppState.LogWrite(StringTable2.GetString(858406051))
        AppState.ProbePath = "dataTable_Coord"
        AppState.writetable(AppState.ProbePath)
        Dim dataTable_Coord As New DataTable
        dataTable_Coord.Columns.Add("node")
        dataTable_Coord.Columns.Add("dim1")
        dataTable_Coord.Columns.Add("dim2")
        Dim cont As Byte = 0
        Dim newRow As DataRow
        ' Table row i takes words(i) and temp(i + 1, ·), which aligns the 0-based word list with
        ' the 1-based layout.
        For i = 0 To n_words - 1
            newRow = dataTable_Coord.NewRow()
            newRow.Item("node") = words(i)
            newRow.Item("dim1") = temp(i + 1, 1)
            newRow.Item("dim2") = temp(i + 1, 2)
            ' After centring, any axis with a non-zero range puts some node above zero, so cont
            ' stays 0 only when every node sits at the same point.
            If temp(i + 1, 1) > 0 Or temp(i + 1, 2) > 0 Then cont = 1
            dataTable_Coord.Rows.Add(newRow)
        Next
        If cont = 0 Then
            MsgBox("ERROR: no coordinates (see analysis options plus)")
        Else
            Dim exportName As String = StringTable2.GetString(858406051)
            AppState.ExportTableToFile(dataTable_Coord, exportName)
            AppState.LogWrite(StringTable2.GetString(858426429))
            AppState.ProbePath = StringTable2.GetString(857738572)
            AppState.writetable(AppState.ProbePath)
            AppState.LogWrite(StringTable2.GetString(858406051))
        End If
    End Sub

    ''' <summary>
    ''' Each row of counts is divided by rowTotals of that row to form a profile; rows whose total
    ''' is not positive stay all zero and add no entries.
    ''' </summary>
    Public Sub PrepareClusterInput(ByRef n As Integer, ByRef rowTotals() As Integer, ByRef counts(,) As Double)
        Dim col As Integer
        Dim nonZero As Integer = 0
        Dim nLinks As Integer
        Dim ratios(n, n) As Double
        Dim eigenValues() As Double
        Dim eigenVectors(,) As Double
        Dim nEigen, nCols As Integer
        Dim rowPointers(), colIndices() As Integer
        Dim linkValues() As Double
        Dim colOf(), values(), rowStart() As Single
        Dim row, pos As Integer
        Dim a, b As Single
        For i = 1 To n
            For j = 1 To n
                If rowTotals(i) > 0 Then
                    ratios(i, j) = counts(i, j) / rowTotals(i)
                    If ratios(i, j) > 0 Then
                        nonZero = nonZero + 1
                    End If
                End If
            Next
        Next
        ' Entries are stored 1-based in row order; rowStart(row) is the first position of that row
        ' and, for a row with no entries, equals the start of the next row.
        colOf = New Single(nonZero) {}
        values = New Single(nonZero) {}
        rowStart = New Single(n + 1) {}
        FileClose(2)
        row = 0
        col = 0
        pos = 0
        ' rowOf maps each stored position back to its row, so the pair loop below can tell which
        ' row an entry from a later row belongs to.
        Dim rowOf(nonZero) As Integer
        For row = 1 To n
            For col = 1 To n
                If ratios(row, col) > 0 Then
                    pos = pos + 1
                    If rowStart(row) = 0 Then rowStart(row) = pos
                    colOf(pos) = col
                    values(pos) = CSng(ratios(row, col))
                    rowOf(pos) = row
                End If
            Next
        Next
        ' This sentinel makes rowStart(r + 1) - 1 the last position of row r, including the last
        ' row.
        rowStart(n + 1) = pos + 1
        For row = n To 1 Step -1
            If rowStart(row) = 0 Then rowStart(row) = rowStart(row + 1)
        Next
        ' ratios is reused to accumulate pairwise distances between rows.
        ratios = New Double(n, n) {}
        nLinks = 0
        ' Every entry of row r is compared with every entry of the later rows, and entries sharing
        ' a column add (√a − √b)² to ratios(r, row of b). For example, 0.25 and 0.09 add (0.5 −
        ' 0.3)² = 0.04. Only the upper triangle is filled, and only columns where both rows are
        ' non-zero contribute.
        For r = 1 To n - 1
            For a = rowStart(r) To rowStart(r + 1) - 1
                For b = rowStart(r + 1) To nonZero
                    If colOf(CInt(a)) = colOf(CInt(b)) Then
                        ratios(r, rowOf(CInt(b))) = ratios(r, rowOf(CInt(b))) + (Math.Sqrt(values(CInt(a))) - Math.Sqrt(values(CInt(b)))) ^ 2
                    End If
                Next
            Next
        Next
        nLinks = 0
        For row = 1 To n
            For col = 1 To n
                ' Upper-triangle sums are scaled by 1/√2 (0.04 becomes about 0.0283) and mirrored.
                ' Visiting row before col means each scaled value is copied down before its mirror
                ' is revisited, so the matrix ends symmetric.
                If row < col Then ratios(row, col) = 1 / Math.Sqrt(2) * ratios(row, col)
                ratios(col, row) = ratios(row, col)
                If ratios(row, col) > 0 Or CLng(ratios(col, row)) Then
                    nLinks = nLinks + 1
                End If
            Next
        Next
        ' The symmetric matrix is packed again in the same 1-based layout; rowOf is not needed
        ' this time.
        pos = 0
        colOf = New Single(nLinks) {}
        values = New Single(nLinks) {}
        rowStart = New Single(n + 1) {}
        row = 0
        col = 0
        For row = 1 To n
            For col = 1 To n
                If ratios(row, col) > 0 Then
                    pos = pos + 1
                    If rowStart(row) = 0 Then rowStart(row) = pos
                    colOf(pos) = col
                    values(pos) = CSng(ratios(row, col))
                End If
            Next
        Next
        rowStart(n + 1) = pos + 1
        For row = n To 1 Step -1
            If rowStart(row) = 0 Then rowStart(row) = rowStart(row + 1)
        Next
        ' Eight eigenpairs are requested, and AppState.EigenCount also sizes the output arrays
        ' below.
        nEigen = 8
        AppState.EigenCount = nEigen
        rowPointers = New Integer(n) {}
        colIndices = New Integer(nLinks - 1) {}
        linkValues = New Double(nLinks - 1) {}
        ' The 1-based layout is converted to zero-based CSR. Column indices and value slots shift
        ' down by one, and rowPointers(k) = rowStart(k + 1) − 1, so rowStart 1,3,3,4 becomes
        ' 0,2,2,3 and row k spans rowPointers(k) to rowPointers(k + 1) − 1.
        For k = 0 To nLinks - 1
            colIndices(k) = CInt(colOf(k + 1) - 1)
            linkValues(k) = values(k + 1)
        Next
        For k = 0 To n
            rowPointers(k) = CInt(rowStart(k + 1) - 1)
        Next
        nCols = n
        eigenValues = New Double(AppState.EigenCount) {}
        eigenVectors = New Double(AppState.EigenCount - 1, nCols) {}
        Calculator.SparseEigen(nCols, nCols, nLinks, colIndices, rowPointers, linkValues, eigenValues, eigenVectors)
    End Sub

    ''' <summary>
    ''' Works on a clone, so the caller's data is never changed. Each column is centred on its mean,
    ''' and any column whose every value equals its first-row value is forced to zero. result is
    ''' allocated as cols by cols and zero-filled explicitly when rows ≤ 1.
    ''' </summary>
    Public Sub StandardiseMatrix(data(,) As Double, rows As Integer, cols As Integer, ByRef result(,) As Double)
        Dim i As Integer = 0
        Dim k As Integer
        Dim j As Integer = 0
        Dim isConstant() As Boolean
        Dim means() As Double
        Dim weight As Double = 0
        means = New Double(-1) {}
        Dim firstRow() As Double = New Double(-1) {}
        isConstant = New Boolean(-1) {}
        k = 0
        data = CType(data.Clone(), Double(,))
        result = New Double(-1, -1) {}
        If rows <= 1 Then
            result = New Double(cols - 1, cols - 1) {}
            For i = 0 To cols - 1
                For j = 0 To cols - 1
                    result(i, j) = 0
                Next
            Next
        Else
            means = New Double(cols - 1) {}
            firstRow = New Double(cols - 1) {}
            isConstant = New Boolean(cols - 1) {}
            result = New Double(cols - 1, cols - 1) {}
            For i = 0 To cols - 1
                means(i) = 0
                isConstant(i) = True
            Next
            For k = 0 To cols - 1
                firstRow(k) = data(0, k)
            Next
            ' weight = 1/rows turns the running sum into an average: for a column holding 2, 4 and
            ' 9 over three rows, the mean is 5.
            weight = Convert.ToDouble(1) / Convert.ToDouble(rows)
            For i = 0 To rows - 1
                For k = 0 To cols - 1
                    means(k) = means(k) + weight * data(i, k)
                Next
                For j = 0 To cols - 1
                    ' isConstant stays True only while every row exactly matches the first row in
                    ' that column.
                    isConstant(j) = isConstant(j) AndAlso Convert.ToDouble(data(i, j)) = Convert.ToDouble(firstRow(j))
                Next
            Next
            For i = 0 To rows - 1
                For k = 0 To cols - 1
                    data(i, k) = data(i, k) - means(k)
                Next
                For j = 0 To cols - 1
                    If isConstant(j) Then
                        data(i, j) = 0
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only the first min(length) elements of each list are used. For (1, 0) and (1, 1) the result
    ''' is 1 / (1 · √2) ≈ 0.707. A zero norm or empty lists give NaN or infinity under Double
    ''' division.
    ''' </summary>
    Public Function CosineSimilarity(vectorA As List(Of Double), vectorB As List(Of Double)) As Double
        Dim dot, similarity, normA, normB As Double
        Dim count As Integer = 0
        count = If(vectorB.Count < vectorA.Count, vectorB.Count, vectorA.Count)
        dot = 0
        normA = 0
        normB = 0
        For i = 0 To count - 1
            dot += vectorA(i) * vectorB(i)
            normA += Math.Pow(vectorA(i), 2)
            normB += Math.Pow(vectorB(i), 2)
        Next
        similarity = dot / (Math.Sqrt(normA) * Math.Sqrt(normB))
        Return similarity
    End Function

    ''' <summary>
    ''' Returns the percentage of items below value, with ties counted as half. For 1, 2, 2, 3 and
    ''' value 2: (1 + 0.5 · 2) · 100 / 4 = 50. With no items, total is 0 and the Decimal division
    ''' throws DivideByZeroException.
    ''' </summary>
    Public Function PercentileRank(Of T As IComparable(Of T))(values As IEnumerable(Of T), value As T) As Decimal
        Dim below As Integer = 0
        Dim equal As Integer = 0
        Dim total As Integer = 0
        Dim rank As Decimal
        For Each item As T In values
            If item.CompareTo(value) < 0 Then
                below += 1
            End If
            If item.CompareTo(value) = 0 Then
                equal += 1
            End If
            total += 1
        Next
        rank = (below + 0.5D * equal) * 100 / total
        Return rank
    End Function

    ''' <summary>
    ''' Interpolates linearly between neighbouring sorted values at position p·(length − 1). For 10,
    ''' 20, 30, 40 with p = 0.5, position 1.5 gives 20 · 0.5 + 30 · 0.5 = 25. With p = 1 there is no
    ''' next value, so the last value, 40, is returned.
    ''' </summary>
    Public Function Quantile(values As IEnumerable(Of Double), p As Double) As Double
        Dim sorted() As Double = values.ToArray()
        Array.Sort(sorted)
        Dim fraction As Double
        Dim index As Integer
        Dim result As Double
        Dim position As Double = p * (sorted.Length - 1)
        index = CInt(Fix(position))
        fraction = position - index
        If index + 1 < sorted.Length Then
            result = sorted(index) * (1 - fraction) + sorted(index + 1) * fraction
        Else
            result = sorted(index)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Places count points evenly on a circle at angles 2πi/count for i = 1..count, so the last
    ''' point lands at angle 2π. Both coordinates of the centre are radius/20 (5 for radius 100). xs
    ''' and ys must accept indices up to count.
    ''' </summary>
    Public Sub ComputeCirclePoints(ByRef count As Integer, ByRef radius As Integer, ByRef xs() As Double, ByRef ys() As Double)
        Dim n As Integer = count
        Dim center As Single
        Dim r As Single = radius
        center = CSng(radius / 20)
        For i = 1 To n
            xs(i) = center + r * Math.Cos(2 * Math.PI * i / n)
            ys(i) = center + r * Math.Sin(2 * Math.PI * i / n)
        Next
    End Sub

    ''' <summary>
    ''' Same spacing as the circle, but on an ellipse with fixed semi-axes 200 and 100 centred at
    ''' (10, 10).
    ''' </summary>
    Public Sub ComputeEllipsePoints(ByRef count As Integer, ByRef xs() As Double, ByRef ys() As Double)
        Dim n As Integer = count
        Dim radiusX As Single = 200
        Dim radiusY As Single = 100
        For i = 1 To n
            xs(i) = 10 + radiusX * Math.Cos(2 * Math.PI * i / n)
            ys(i) = 10 + radiusY * Math.Sin(2 * Math.PI * i / n)
        Next
    End Sub

    Public Sub RunSimilarityAnalysis()
        AppState.ProbePath = StringTable2.GetString(858426660)
        AppState.ProbeLength = 0
        AppState.CountRecords(AppState.ProbePath, AppState.ProbeLength)
        Dim similarity(,) As Double
        Dim distances() As Double
        Dim method As Integer
        Dim pairCounts(,) As Long
        Dim nPairs, startRow, pos As Single
        Dim n As Integer = CInt(AppState.ProbeLength)
        similarity = New Double(n, n) {}
        Dim frequencies(n) As Integer
        pairCounts = New Long(n, n) {}
        AppState.ProbePath = StringTable2.GetString(857738694)
        Dim pairTable As DataTable = AppState.LoadDataTable(AppState.ProbePath)
        Dim freqTable As DataTable
        For i = 0 To pairTable.Rows.Count - 1
            ' Columns 0 and 1 are 1-based item indices and column 2 holds the count; a repeated
            ' pair keeps the last count read.
            pairCounts(CInt(pairTable.Rows(i)(0)), CInt(pairTable.Rows(i)(1))) = CLng(pairTable.Rows(i)(2))
        Next
        ' Because (i, j) is visited before (j, i), each upper-triangle value overwrites its
        ' mirror, so the symmetric matrix takes its values from the upper triangle.
        For i = 1 To n
            For j = 1 To n
                pairCounts(j, i) = pairCounts(i, j)
            Next
        Next
        AppState.ProbePath = StringTable2.GetString(857738627)
        freqTable = AppState.LoadDataTable(AppState.ProbePath)
        For i = 0 To freqTable.Rows.Count - 1
            ' Row i of the frequency table supplies item i+1, read from column 1.
            frequencies(i + 1) = CInt(freqTable.Rows(i)(1))
        Next
        similarity = New Double(n, n) {}
        ' The pair (i, j) with j < i is stored one row up, at (i − 1, j). For example, count 6
        ' with frequencies 4 and 9 gives 6 / (2 · 3) = 1.
        For i = 2 To n
            For j = 1 To i - 1
                If i = j Then
                    similarity(i - 1, j) = 0
                Else
                    similarity(i - 1, j) = pairCounts(i, j) / (Math.Sqrt(frequencies(i)) * Math.Sqrt(frequencies(j)))
                End If
            Next
        Next
        ' n(n − 1)/2 is the number of distinct pairs; distances is filled from index 1.
        nPairs = n * (n - 1) / 2
        startRow = 0
        pos = 1
        distances = New Double(CInt(nPairs)) {}
        ' Because startRow equals i, similarity(r, i) for r = i..n−1 holds pair (r + 1, i).
        ' Distances therefore list the lower triangle column by column: for n = 3 the positions
        ' hold pairs (2,1), (3,1) and (3,2).
        For i = 1 To n - 1
            startRow += 1
            For r As Single = startRow To n - 1
                distances(CInt(pos)) = 1 - similarity(CInt(r), i)
                pos += 1
                If r = n Then Exit For
            Next
            If i = n Then Exit For
        Next
        method = 9
        AppState.elr(15) = 2
        AppState.AnalysisFlag = True
        Clusterer.Cluster(n, n, method, distances)
    End Sub

End Module
