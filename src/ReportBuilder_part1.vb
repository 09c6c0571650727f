' Computes standardized scores and derived tables for the report: z-scores of a vector or a square
' matrix (the matrix version also sorts each score into one of seven equal-width bands),
' row-by-row correlation, cosine or dot-product, and Euclidean matrices, a probability-like weight
' per row, and standardized residuals for a loaded contingency table. The matrix routines read
' rows of x from index 1 and fill only the upper triangle of r above the diagonal, adding into r,
' so r must start at zero. The residual routine loads its table through AppState and saves a
' long-format result under the name it first drops.
Imports System.Math
Imports System.Reflection
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Data.OleDb
Imports System.IO.StreamReader
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.Win32
Imports Nevron
Imports Nevron.Chart
Imports Nevron.Chart.WinForm
Imports Nevron.GraphicsCore
Partial Module ReportBuilder

#Region "Text"



    '''<summary>
    ''' SUB THAT STANDARDIZES A VECTOR X
    '''</summary>
    Public Function Standardize(ByRef x() As Double, ByRef n As Double, ByRef y() As Double, ByRef k As Integer)
        ' The loop below divides each x(j) by n in place, so the caller's array changes; the mean
        ' and the population standard deviation (dividing by n, not n - 1) are then taken on these
        ' scaled values.
        Dim z, m, a, b, v, h, E() As Double
        Dim j As Integer
        k = 1
        For j = 1 To n
            x(j) = x(j) / n
            m = m + x(j)
        Next j
        m = m / n
        z = 0
        ReDim E(n)
        For j = 1 To n
            E(j) = (x(j) - m) ^ 2
            z = z + E(j)
        Next j
        z = z / n
        z = Math.Sqrt(z)
        ' a and b track the largest and smallest z-scores.
        a = -999999
        b = +999999
        For j = 1 To n
            E(j) = (x(j) - m) / z
            If E(j) > a Then a = E(j)
            If E(j) < b Then b = E(j)
        Next j
        ' With k fixed at 1 just above, h equals v; the loop below copies the n standardized values into y.
        v = b + Math.Abs(a)
        h = v / k
        For j = 1 To n
            y(j) = E(j)
        Next j
    End Function
    Public Function StandardizeAndClassify(ByRef x(,) As Double, ByRef n As Double, ByRef y(,) As Double, ByRef k As Int16, ByRef max() As Double, ByRef min() As Double, ByRef Z(,) As Int16, ByRef m As Double)

        Dim sd, a, b, v, h As Double
        Dim i, j As Integer


        ' The row and column bounds both come from AppState.ItemCount, so x, y and Z are treated
        ' as ItemCount by ItemCount; m is added to, not reset, before the mean is taken.
        For i = 1 To AppState.ItemCount
            For j = 1 To AppState.ItemCount
                If n > 0 Then x(i, j) = x(i, j) / n
                m = m + x(i, j)
            Next j
        Next i


        m = m / (AppState.ItemCount * AppState.ItemCount)

        sd = 0

        For i = 1 To AppState.ItemCount
            For j = 1 To AppState.ItemCount
                y(i, j) = (x(i, j) - m) ^ 2
                sd = sd + y(i, j)
            Next j
        Next i


        sd = sd / (AppState.ItemCount * AppState.ItemCount)
        sd = Math.Sqrt(sd)

        ' If sd is zero, y keeps the squared deviations from the previous pass.
        a = -999999
        b = +999999
        For i = 1 To AppState.ItemCount
            For j = 1 To AppState.ItemCount
                If sd > 0 Then y(i, j) = (x(i, j) - m) / sd
                If y(i, j) > a Then a = y(i, j)
                If y(i, j) < b Then b = y(i, j)
            Next j
        Next i


        v = Math.Abs(b) + Math.Abs(a)
        ' Bands start at b and step by h; band 7 ends at a.
        h = v / k
        ' Example: with k = 7, b = -1.5 and a = 2, v = 3.5 and h = 0.5, so band 1 is -1.5 to -1
        ' and band 7 runs from 1.5 up to a.
        min(1) = b

        max(1) = b + h
        min(2) = min(1) + h
        max(2) = max(1) + h
        min(3) = min(2) + h
        max(3) = max(2) + h
        min(4) = min(3) + h
        max(4) = max(3) + h
        min(5) = min(4) + h
        max(5) = max(4) + h
        min(6) = min(5) + h
        max(6) = max(5) + h
        min(7) = min(6) + h
        max(7) = a
        'limiti di tutti e 7 gli intervalli

        For i = 1 To AppState.ItemCount
            For j = 1 To AppState.ItemCount
                If y(i, j) <= a And y(i, j) >= min(7) Then Z(i, j) = 1
                If y(i, j) <= max(6) And y(i, j) >= min(6) Then Z(i, j) = 2
                If y(i, j) <= max(5) And y(i, j) >= min(5) Then Z(i, j) = 3
                If y(i, j) <= max(4) And y(i, j) >= min(4) Then Z(i, j) = 4
                If y(i, j) <= max(3) And y(i, j) >= min(3) Then Z(i, j) = 5
                If y(i, j) <= max(2) And y(i, j) >= min(2) Then Z(i, j) = 6
                If y(i, j) <= max(1) And y(i, j) >= min(1) Then Z(i, j) = 7
            Next j
        Next i

    End Function
    Public Sub FillRowWeights(ByRef dt_temp As DataTable) 'INSERISCE SUBINDEXES
        Dim cl As DataColumn
        cl = New DataColumn
        cl.ColumnName = StringTable2.Text(858506930)
        dt_temp.Columns.Add(cl)
        Dim t1 As Single
        Dim t2 As Single
        Dim pos1 As Long
        Dim max As Long
        Dim c1 As Single
        Dim i As Long
        Dim med As Single
        Dim pi As Double
        pi = 3.14159265358979

        ' Both branches read a score from column 3 and write a string cut to its first five
        ' characters into column 4.
        If AppState.ekz(50) = StringTable2.Text(858315023) Then 'SUBINDEXES NEI TAB LABEL
            c1 = 0
            t2 = 0
            pos1 = dt_temp.Rows.Count
            For i = 0 To pos1 - 1
                c1 = CDbl(dt_temp.Rows(i)(3))
                t2 = 1
                c1 = Math.Abs(c1)
                ' The value from ChiSquareTail with t2 = 1 is stored as 1 - t1, unless it is 0.999
                ' or more, in which case 0.0001 is stored.
                t1 = Calculator2.ChiSquareTail(t2, c1)
                If t1 >= 0.999 Then t1 = 0.0001 Else t1 = 1 - t1
                dt_temp.Rows(i)(4) = Left(t1, 5)
            Next i
        Else
            med = 0
            max = dt_temp.Rows.Count

            For i = 0 To max - 1
                med = CDbl(dt_temp.Rows(i)(3))
                ' Exp(-z²/2) / (2π), scaled by 2.15 and floored at 0.0001; for z = 0 this is
                ' 0.342183, stored as "0.342".
                med = med * med * -1 / 2
                med = (1 / (2 * pi) * Math.Exp(med)) * 2.15
                If med <= 0.0001 Then med = 0.0001
                dt_temp.Rows(i)(4) = Left(med, 5)
            Next i

        End If
    End Sub
    ''' <summary>
    ''' Despite the name, each pair of rows gets the PearsonCorrelation of their off values, copied
    ''' from 1-based x into 0-based arrays.
    ''' </summary>
    Public Sub PairwiseDistances(ByRef num As Long, ByRef off As Short, ByRef x(,) As Double, ByRef r(,) As Double)
        For mar2 As Long = 1 To num

            For mar As Long = mar2 + 1 To num

                Dim corr As Double = 0
                Dim tmp(), res() As Double
                ReDim tmp(off - 1)
                ReDim res(off - 1)
                For s As Integer = 1 To off
                    tmp(s - 1) = x(mar2, s)
                    res(s - 1) = x(mar, s)
                Next
                PearsonCorrelation(tmp, res, corr)
                r(mar2, mar) = corr
            Next
        Next

    End Sub

    Public Sub ComputeCrossProducts(ByRef num As Long, ByRef off As Short, ByRef x(,) As Double, ByRef r(,) As Double)
        Dim norm(num) As Double
        ' With UseDotProduct, r holds plain dot products; otherwise each is divided by both row
        ' lengths, giving the cosine of the angle between rows.
        If AppState.UseDotProduct Then
            For mar2 As Long = 1 To num

                For mar As Long = mar2 + 1 To num

                    For s As Integer = 1 To off
                        r(mar2, mar) = r(mar2, mar) + x(mar2, s) * x(mar, s)
                    Next
                Next
            Next
        Else
            For k As Long = 1 To num
                For s As Integer = 1 To off
                    norm(k) = norm(k) + x(k, s) ^ 2
                Next
            Next
            For k As Long = 1 To num
                ' Sum of squares over its own square root is the Euclidean length: (3, 4) gives 25
                ' / 5 = 5. A row of all zeros gives 0/0, so its norm and every pair using it
                ' become NaN.
                norm(k) = norm(k) / Math.Sqrt(norm(k))
            Next
            For mar2 As Long = 1 To num

                For mar As Long = mar2 + 1 To num

                    For s As Integer = 1 To off
                        r(mar2, mar) = r(mar2, mar) + x(mar2, s) * x(mar, s) / (norm(mar2) * norm(mar))
                    Next
                Next
            Next
        End If

    End Sub

    Public Sub EuclideanDistanceMatrix(ByRef num As Long, ByRef off As Short, ByRef x(,) As Double, ByRef r(,) As Double)
        For mar2 As Long = 1 To num

            For mar As Long = mar2 + 1 To num

                For s As Integer = 1 To off
                    r(mar2, mar) = r(mar2, mar) + (x(mar2, s) - x(mar, s)) ^ 2
                Next
            Next
        Next

        ' The square root runs over the whole matrix, but only pairs above the diagonal were
        ' summed; for rows (0, 0) and (3, 4), 25 becomes 5.
        For i As Long = 1 To num
            For j As Long = 1 To num
                r(i, j) = Math.Sqrt(r(i, j))
            Next
        Next

    End Sub

    Public Sub BuildClassificationTable(ByRef kind As String, ByRef totals() As Integer)
        Dim colTot(,) As Single
        Dim cells(,,) As Single
        Dim observed(,), original(,) As Single
        Dim share As Single
        Dim result As DataTable
        Dim i, j, k, cols As Integer
        Dim fileName As String
        Dim rows As Integer
        Dim expected, variance As Single
        Dim rowTot() As Single
        Dim grandTot As Single
        Dim source As DataTable
        Dim total As Integer
        Dim row As DataRow

        ' The path is built from kind; column 0 of the loaded table holds row labels.
        AppState.ProbePath = StringTable2.Text(858474868) & kind & StringTable2.Text(857990767) & kind & StringTable2.Text(858416017)
        source = AppState.LoadTable(AppState.ProbePath)
        rows = source.Rows.Count

        ' For the matching kind every column after the label is counted; otherwise the last two
        ' are left out too.
        If kind = StringTable2.Text(858281429) Then
            cols = source.Columns.Count - 1
        Else
            cols = source.Columns.Count - 3
        End If

        ReDim observed(rows, cols)
        ReDim original(rows, cols)
        ReDim colTot(100, 100)
        ReDim cells(rows, cols, 4)
        ReDim rowTot(rows)
        share = 1 / cols
        grandTot = 0

        ' Column totals come from the caller's totals, 1-based, not from the table, and their sum
        ' is the grand total N.
        For i = 1 To cols
            colTot(1, i) = Val(CStr(totals(i)))
            grandTot = grandTot + colTot(1, i)
        Next i

        For i = 1 To rows
            For j = 1 To cols
                observed(i, j) = source.Rows(i - 1)(j)
                original(i, j) = observed(i, j)
            Next j
        Next i

        total = 0
        For i = 1 To rows
            rowTot(i) = 0
            For j = 1 To cols
                total = total + observed(i, j)
                rowTot(i) = rowTot(i) + observed(i, j)
            Next j
        Next i

        ' Each cell is split into a 2x2 table: the cell, the rest of its column, the rest of its
        ' row, and everything else.
        For i = 1 To rows
            For j = 1 To cols
                cells(i, j, 1) = observed(i, j)
                cells(i, j, 2) = colTot(1, j) - observed(i, j)
                cells(i, j, 3) = rowTot(i) - observed(i, j)
                cells(i, j, 4) = grandTot - colTot(1, j) - cells(i, j, 3)
            Next j
        Next i

        For i = 1 To rows
            For j = 1 To cols
                ' Expected count and hypergeometric variance give a z-score. Example: column total
                ' 10, row total 20, N = 50, cell 8: expected 4, variance 10 × 40/49 × 0.4 × 0.6 ≈
                ' 1.959, z ≈ 2.86. A zero variance leaves the raw difference.
                expected = colTot(1, j) * rowTot(i) / grandTot
                variance = colTot(1, j) * ((grandTot - colTot(1, j)) / (grandTot - 1)) * (rowTot(i) / grandTot) * (1 - rowTot(i) / grandTot)
                If variance > 0 Then
                    observed(i, j) = (cells(i, j, 1) - expected) / Math.Sqrt(variance)
                Else
                    observed(i, j) = cells(i, j, 1) - expected
                End If
            Next j
        Next i

        ' The old result table is dropped first, so the save below writes a fresh one under the
        ' same name.
        AppState.DropTable(StringTable2.Text(858280973))
        AppState.ProbePath = StringTable2.Text(857990781)
        AppState.Notify(AppState.ProbePath)

        result = New DataTable
        result.Columns.Add(StringTable2.Text(858274897))
        result.Columns.Add(StringTable2.Text(857990681))
        result.Columns.Add(StringTable2.Text(858415767))

        ' Output is long format, one row per cell: the source row label, the column number j, and
        ' the residual, grouped by column.
        For j = 1 To cols
            For k = 1 To rows
                row = result.NewRow
                row(StringTable2.Text(858274897)) = source.Rows(k - 1)(0)
                row(StringTable2.Text(857990681)) = j
                row(StringTable2.Text(858415767)) = observed(k, j)
                result.Rows.Add(row)
            Next k
        Next j

        fileName = StringTable2.Text(858280973)
        AppState.SaveTable(result, fileName)
    End Sub

#End Region

End Module
