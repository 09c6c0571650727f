Partial Module ReportBuilder

    ''' <summary>
    ''' Weight of each column of a count matrix (rows 1..nRows, columns 1..nCols): its inertia on
    ''' the first nAxes axes of the correspondence analysis of the matrix, in weights(column).
    ''' </summary>
    Public Sub ComputeWeights(ByVal nCols As Integer, ByVal nRows As Integer, ByVal weights As Array, ByVal matrix As Array, ByVal nAxes As Integer)
        Dim total As Double = 0
        Dim n(nRows, nCols) As Double
        For r As Integer = 1 To Math.Min(nRows, matrix.GetLength(0) - 1)
            For c As Integer = 1 To Math.Min(nCols, matrix.GetLength(1) - 1)
                n(r, c) = Num(matrix.GetValue(r, c)) : total += n(r, c)
            Next
        Next
        If total <= 0 OrElse nAxes < 1 Then Exit Sub
        Dim rm(nRows) As Double, cm(nCols) As Double
        For r As Integer = 1 To nRows
            For c As Integer = 1 To nCols
                rm(r) += n(r, c) / total : cm(c) += n(r, c) / total
            Next
        Next
        ' Standardized residuals, transposed so that the decomposition's row coordinates are
        ' the column coordinates: entries grouped by matrix row, indexed by matrix column.
        Dim idx As New List(Of Integer), vals As New List(Of Double), ptr(nRows) As Integer
        For r As Integer = 1 To nRows
            ptr(r - 1) = idx.Count
            For c As Integer = 1 To nCols
                If rm(r) > 0 AndAlso cm(c) > 0 Then
                    idx.Add(c - 1) : vals.Add((n(r, c) / total - rm(r) * cm(c)) / Math.Sqrt(rm(r) * cm(c)))
                End If
            Next
        Next
        ptr(nRows) = idx.Count
        Dim s(nAxes) As Double, u(nAxes - 1, nCols) As Double
        Calculator.SparseSvd(nRows, nCols, idx.Count, idx.ToArray(), ptr, vals.ToArray(), s, u)
        For c As Integer = 1 To Math.Min(nCols, weights.Length - 1)
            Dim inertia As Double = 0
            For a As Integer = 0 To nAxes - 1
                inertia += (s(a) * u(a, c - 1)) ^ 2
            Next
            Put(weights, inertia, c)
        Next
    End Sub

    Public Sub ComputeColumnWeights(ByVal nCols As Integer, ByVal nRows As Integer, ByVal weights As Array, ByVal matrix As Array, ByVal nAxes As Integer)
        ComputeWeights(nCols, nRows, weights, matrix, nAxes)
    End Sub

    Public Sub ComputeWordFrequencies(ByVal nCols As Integer, ByVal nRows As Integer, ByVal weights As Array, ByVal matrix As Array, ByVal nAxes As Integer)
        ComputeWeights(nCols, nRows, weights, matrix, nAxes)
    End Sub

    Public Sub fdw(ByVal nCols As Integer, ByVal nRows As Integer, ByVal weights As Array, ByVal matrix As Array, ByVal nAxes As Integer)
        ComputeWeights(nCols, nRows, weights, matrix, nAxes)
    End Sub

    ''' <summary>
    ''' Row normalisation of a count matrix held as matrix(row 1..rows, column 1..columns). With
    ''' the flag set each row becomes its share profile (cell / row total); under ReadMode 1911 the
    ''' rows are then standardized (mean 0, standard deviation 1); under ReadMode 1988 the caller
    ''' smooths the counts itself and the matrix is left as it is. AppState.emr gets the index of the
    ''' last row with a positive total (ChartForm.5 lists its classes 1 to emr).
    ''' </summary>
    Public Sub NormalizePercentage_MEANS_FREQ_ITEMS_STDEV(ByVal totals As Object, ByVal matrix As Array, ByVal columns As Integer, ByVal rows As Integer, ByVal flag As Object)
        Dim used As Integer = 0
        rows = Math.Min(rows, matrix.GetLength(0) - 1)
        columns = Math.Min(columns, matrix.GetLength(1) - 1)
        For r As Integer = 1 To rows
            Dim sum As Double = 0
            For c As Integer = 1 To columns : sum += Num(matrix.GetValue(r, c)) : Next
            If sum > 0 Then used = r
            If AppState.ReadMode = 1988 Then Continue For
            If CBool(flag) AndAlso sum <> 0 Then
                For c As Integer = 1 To columns : Put(matrix, Num(matrix.GetValue(r, c)) / sum, r, c) : Next
            End If
            If AppState.ReadMode = 1911 AndAlso columns > 1 Then
                Dim mean As Double = 0, sd As Double = 0
                For c As Integer = 1 To columns : mean += Num(matrix.GetValue(r, c)) / columns : Next
                For c As Integer = 1 To columns : sd += (Num(matrix.GetValue(r, c)) - mean) ^ 2 : Next
                sd = Math.Sqrt(sd / (columns - 1))
                For c As Integer = 1 To columns
                    Put(matrix, If(sd > 0, (Num(matrix.GetValue(r, c)) - mean) / sd, 0), r, c)
                Next
            End If
        Next
        AppState.emr = used
    End Sub

    Public Sub TransformCounts(ByVal totals As Object, ByVal matrix As Array, ByVal columns As Integer, ByVal rows As Integer, ByVal flag As Object)
        NormalizePercentage_MEANS_FREQ_ITEMS_STDEV(totals, matrix, columns, rows, flag)
    End Sub
    Public Sub WeightMatrix(ByVal totals As Object, ByVal matrix As Array, ByVal columns As Integer, ByVal rows As Integer, ByVal flag As Object)
        NormalizePercentage_MEANS_FREQ_ITEMS_STDEV(totals, matrix, columns, rows, flag)
    End Sub
    Public Sub ComputeProfiles(ByVal totals As Object, ByVal matrix As Array, ByVal columns As Integer, ByVal rows As Integer, ByVal flag As Object)
        NormalizePercentage_MEANS_FREQ_ITEMS_STDEV(totals, matrix, columns, rows, flag)
    End Sub
    Public Sub ReduceMatrix(ByVal totals As Object, ByVal matrix As Array, ByVal columns As Integer, ByVal rows As Integer, ByVal flag As Object)
        NormalizePercentage_MEANS_FREQ_ITEMS_STDEV(totals, matrix, columns, rows, flag)
    End Sub
    Public Sub fstat02(ByVal totals As Object, ByVal matrix As Array, ByVal columns As Integer, ByVal rows As Integer, ByVal flag As Object)
        NormalizePercentage_MEANS_FREQ_ITEMS_STDEV(totals, matrix, columns, rows, flag)
    End Sub
    Public Sub fdw(ByVal totals As Array, ByVal matrix As Array, ByVal columns As Integer, ByVal rows As Integer, ByVal flag As Boolean)
        NormalizePercentage_MEANS_FREQ_ITEMS_STDEV(totals, matrix, columns, rows, flag)
    End Sub

    ''' <summary>Sample standard deviation; 0 for fewer than two values.</summary>
    Public Function StandardDeviation(ByVal values As IEnumerable(Of Double)) As Double
        Dim n As Integer = values.Count()
        If n < 2 Then Return 0
        Dim mean As Double = values.Average()
        Return Math.Sqrt(values.Sum(Function(v) (v - mean) ^ 2) / (n - 1))
    End Function

    ''' <summary>The smaller of two counts: the denominator of the overlap (Simpson) coefficient.</summary>
    Public Function MinOf(ByVal a As Double, ByVal b As Double) As Double
        Return Math.Min(a, b)
    End Function

    Public Function SimilarityDenominator(ByVal a As Double, ByVal b As Double) As Double
        Return MinOf(a, b)
    End Function

    ''' <summary>
    ''' Reads the co-occurrence list of the table named by key (row, column, value): matrix(row,
    ''' column) gets the value, pairs(0, k) and pairs(1, k) the row and column of entry k, count
    ''' the number of entries.
    ''' </summary>
    Public Sub LoadCooccurrences(ByVal key As String, ByRef count As Single, ByRef pairs As Object, ByVal matrix As Array)
        Dim table As DataTable = AppState.QueryTable("SELECT * FROM [" & key.Replace("]", "]]") & "]")
        Dim list(1, Math.Max(table.Rows.Count, 1) - 1) As Double
        Dim k As Integer = 0
        For Each row As DataRow In table.Rows
            Dim r As Integer = CInt(row(0)), c As Integer = CInt(row(1))
            If r < matrix.GetLength(0) AndAlso c < matrix.GetLength(1) Then
                Put(matrix, Num(row(2)), r, c)
                list(0, k) = r : list(1, k) = c : k += 1
            End If
        Next
        count = k
        pairs = list
    End Sub

    Public Sub BuildCooccurrenceMatrix(ByVal key As String, ByRef count As Single, ByRef pairs As Object, ByVal matrix As Array)
        LoadCooccurrences(key, count, pairs, matrix)
    End Sub

    Public Sub call_ji(ByVal key As String, ByRef count As Single, ByRef pairs As Object, ByVal matrix As Array)
        LoadCooccurrences(key, count, pairs, matrix)
    End Sub

    ''' <summary>The short-index SQL fragments GalleryForm.6 assembles; hidden like StringTable2.</summary>
    Public Function QueryParts(ByVal n As Integer) As String
        Return n.ToString()
    End Function

    ''' <summary>Clears the session: "resets all variables and elements" (MainForm10.32).</summary>
    Public Sub ResetAll()
        DataImportModule.ResetSession()
    End Sub

    ''' <summary>Same step as ResetAll at the end of MainForm10.42.</summary>
    Public Sub FinishAnalysis()
        ResetAll()
    End Sub

    ' The bodies of the steps below are not in the repository; they are kept so that their
    ' callers run.
    Public Sub ResetResults()
    End Sub
    Public Sub ResetReport()
    End Sub

    ''' <summary>ChartForm.5's name for ResetResults: both follow DataProcessor.Process of the same table.</summary>
    Public Sub gps()
        ResetResults()
    End Sub
    Public Sub fill_lbstats()
    End Sub
    Public Sub fill_lbstatsAtt()
    End Sub
    Public Sub fill_lbstatsEnt()
    End Sub

End Module
