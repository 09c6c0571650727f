' Turns a table of group, column and value triples into groups of unit length, passes them to
' Calculator.ayp, and writes the resulting vectors as labelled tables; also rotates a loading
' matrix by the varimax criterion, converts a vector to z-scores, and builds a two-dimensional map
' from a square matrix. The four procedures do not call one another. They share AppState, where
' ProbePath is always set just before the AppState.glf or AppState.erv call that follows it, and
' ComponentCount and eqg are set before they are read. TrainAndExportMap leaves its input rows,
' its AnalysisData object and the coordinates in module fields. Varimax and the matrix read by
' TrainAndExportMap are 1-based; the other arrays are 0-based.
Imports System.Math

Partial Module ReportBuilder

    '  esegue uno scaling  ***  SCALING  ***

    Public Sub ExportPcaTables(ByRef source As DataTable, ByRef pointCount As Integer, ByRef isCoordinates As Boolean)

        ' Each source row is a triple: column 0 is a group number, column 1 a 1-based column
        ' index, and column 2 a value. pointCount sets both the number of groups and
        ' dimensionCount. The groups are normalized and passed to Calculator.ayp, and the vectors
        ' that come back are written to one of two tables chosen by isCoordinates.
        Dim rowCount As Integer, singularValues(), vectors(,) As Double
        Dim i, j, lastGroup As Integer
        Dim newStr() As String
        Dim topCount, columnCount, dimensionLimit As Integer,
            groupSizes(), columnIndices(), offsets() As Integer
        Dim values() As Double
        Dim squareSums() As Single

        Dim groupCount As Integer = pointCount, dimensionCount As Integer = pointCount
        rowCount = source.Rows.Count
        ' offsets and groupSizes get pointCount+1 slots so that offsets(groupCount) can hold the
        ' end marker. The group number from column 0 is used directly as an index, so it must lie
        ' between 0 and pointCount.
        ReDim columnIndices(rowCount - 1), values(rowCount - 1), offsets(groupCount), groupSizes(groupCount)

        For i = 0 To source.Rows.Count - 1
            groupSizes(source.Rows(i)(0)) += 1
            ' Column numbers are stored zero-based, so a stored 1 becomes 0.
            columnIndices(i) = source.Rows(i)(1) - 1
            values(i) = source.Rows(i)(2)
        Next

        '''''''''''' 2nd part
        ReDim offsets(groupCount)
        ' offsets becomes a running total of group sizes starting at group 1, and group i is then
        ' read as the slice offsets(i) to offsets(i+1)-1 of values. The slices pick out whole
        ' groups only when the source rows arrive in group order. Example with pointCount 3, three
        ' rows, group 1 of size 2 and group 2 of size 1: offsets = 0, 2, 3, 3.
        offsets(0) = 0
        For i = 1 To groupCount - 1
            If i = 1 Then
                offsets(i) = groupSizes(i)
            Else
                offsets(i) = groupSizes(i) + offsets(i - 1)
            End If
        Next
        ' The last offset is the total row count rather than a running sum, so the final slice
        ' always ends at the last row.
        offsets(groupCount) = rowCount
        '''''''''''''''' (3rd part)

        ReDim squareSums(groupCount)
        lastGroup = groupCount
        dimensionLimit = dimensionCount
        Try
            ' Each group's slice is scaled to unit Euclidean length: values 3 and 4 give a square
            ' sum of 25 and become 0.6 and 0.8. squareSums is Single, so the sums carry single
            ' precision. A zero square sum yields 0/0 = NaN, which is replaced by 0.0005 so that
            ' no NaN is passed on to Calculator.ayp.
            For i = 0 To lastGroup - 1
                For j = offsets(i) To offsets(i + 1) - 1
                    squareSums(i) += (values(j) ^ 2)
                Next
            Next
            For i = 0 To lastGroup - 1
                For j = offsets(i) To offsets(i + 1) - 1
                    values(j) /= Math.Sqrt(squareSums(i))
                    If Double.IsNaN(values(j)) Then values(j) = 0.0005
                Next
            Next

        Catch vsError As Exception
            ' An exception here is only shown in a message box. The method then goes on to the
            ' decomposition with whatever values were scaled before the exception.
            MessageBox.Show(vsError.Message)
        Finally

        End Try

        '*** 4th part.
        topCount = 0
        ' Eleven components are requested. ComponentCount sizes singularValues and the first index of
        ' vectors, and the tables below read components 0..10 or 0..9.
        AppState.ComponentCount = 11
        topCount = AppState.ComponentCount
        columnCount = lastGroup
        ' vectors is sized (ComponentCount-1, columnCount) and is read below as vectors(component,
        ' column). singularValues gets ComponentCount+1 slots.
        ReDim singularValues(AppState.ComponentCount), vectors(AppState.ComponentCount - 1, columnCount)

        ' columnCount is passed for both dimensions, along with the row count and the three arrays
        ' built above. The tables below read vectors after this call, and nothing else in this
        ' method writes to it.
        Calculator.ayp(columnCount, columnCount, rowCount, columnIndices, offsets, values, singularValues, vectors)

        ' The source of the row labels depends on isCoordinates and, in the coordinates case, on
        ' whether AppState.enu is 1. The chosen path goes into AppState.ProbePath, which
        ' AppState.glf then reads.
        If isCoordinates = True Then
            If AppState.enu = 1 Then
                AppState.ProbePath = StringTable2.awk(857738220)
            Else
                AppState.ProbePath = StringTable2.awk(857738157)
            End If
        Else
            AppState.ProbePath = StringTable2.awk(858447495)
        End If
        Dim tbLoadings As DataTable = AppState.glf(AppState.ProbePath)
        ' newStr has lastGroup+1 slots and takes the first field of each loaded row in order, so
        ' output row i is labelled by loaded row i.
        ReDim newStr(lastGroup)
        For i = 0 To tbLoadings.Rows.Count - 1
            newStr(i) = tbLoadings.Rows(i)(0)
        Next i

        ' sn is the same string that is later passed as outputName to AppState.ern in both
        ' branches.
        Dim sn As String = StringTable2.awk(858431740)
        AppState.erw(sn)

        ' Without coordinates, the table has one string label column and eleven Double columns,
        ' one for each of components 0 to 10. The column types come from System.Type.GetType
        ' applied to strings from StringTable2.
        If isCoordinates = False Then
            AppState.ProbePath = StringTable2.awk(857994819)
            AppState.erv(AppState.ProbePath)
            Dim undtm As New DataTable
            undtm.Columns.Add(StringTable2.awk(858444171), System.Type.GetType(StringTable2.awk(858415303)))
            undtm.Columns.Add(StringTable2.awk(858444183), System.Type.GetType(StringTable2.awk(858440778)))
            undtm.Columns.Add(StringTable2.awk(858421684), System.Type.GetType(StringTable2.awk(858440778)))
            undtm.Columns.Add(StringTable2.awk(858421633), System.Type.GetType(StringTable2.awk(858440778)))
            undtm.Columns.Add(StringTable2.awk(858443875), System.Type.GetType(StringTable2.awk(858440778)))
            undtm.Columns.Add(StringTable2.awk(857994912), System.Type.GetType(StringTable2.awk(858440778)))
            undtm.Columns.Add(StringTable2.awk(857994925), System.Type.GetType(StringTable2.awk(858440778)))
            undtm.Columns.Add(StringTable2.awk(857994942), System.Type.GetType(StringTable2.awk(858440778)))
            undtm.Columns.Add(StringTable2.awk(857994891), System.Type.GetType(StringTable2.awk(858440778)))
            undtm.Columns.Add(StringTable2.awk(857994900), System.Type.GetType(StringTable2.awk(858440778)))
            undtm.Columns.Add(StringTable2.awk(857737569), System.Type.GetType(StringTable2.awk(858440778)))
            undtm.Columns.Add(StringTable2.awk(857737586), System.Type.GetType(StringTable2.awk(858440778)))

            ' Each output row stands for one column of the decomposition: newarr(i, j) takes
            ' vectors(j, i), which transposes it, rounded to 5 decimals, so 0.1234567 becomes
            ' 0.12346.
            Dim newarr(columnCount, topCount - 1) As Double
            For i = 0 To columnCount - 1
                For j = 0 To topCount - 1
                    newarr(i, j) = Math.Round(vectors(j, i), 5)
                Next
                Dim unrowm As DataRow
                unrowm = undtm.NewRow
                unrowm(StringTable2.awk(858444171)) = newStr(i)
                unrowm(StringTable2.awk(858444183)) = newarr(i, 0)
                unrowm(StringTable2.awk(858421684)) = newarr(i, 1)
                unrowm(StringTable2.awk(858421633)) = newarr(i, 2)
                unrowm(StringTable2.awk(858443875)) = newarr(i, 3)
                unrowm(StringTable2.awk(857994912)) = newarr(i, 4)
                unrowm(StringTable2.awk(857994925)) = newarr(i, 5)
                unrowm(StringTable2.awk(857994942)) = newarr(i, 6)
                unrowm(StringTable2.awk(857994891)) = newarr(i, 7)
                unrowm(StringTable2.awk(857994900)) = newarr(i, 8)
                unrowm(StringTable2.awk(857737569)) = newarr(i, 9)
                unrowm(StringTable2.awk(857737586)) = newarr(i, 10)
                undtm.Rows.Add(unrowm)
            Next i

            Dim outputName As String = StringTable2.awk(858431740)
            AppState.ern(undtm, outputName)

        Else

            ' The coordinates table drops the first numeric column of the other table, leaving a
            ' label and ten Double columns. Components 0 to 9 fill them in order, so component 0
            ' lands in the column that holds component 1 in the other table.
            AppState.ProbePath = StringTable2.awk(857737837)
            AppState.erv(AppState.ProbePath)

            ''  ------ Here follows the new table linked to coordinates (scores)
            Dim crdunndtm As New DataTable
            crdunndtm.Columns.Add(StringTable2.awk(858444171), System.Type.GetType(StringTable2.awk(858415303)))
            crdunndtm.Columns.Add(StringTable2.awk(858421684), System.Type.GetType(StringTable2.awk(858440778)))
            crdunndtm.Columns.Add(StringTable2.awk(858421633), System.Type.GetType(StringTable2.awk(858440778)))
            crdunndtm.Columns.Add(StringTable2.awk(858443875), System.Type.GetType(StringTable2.awk(858440778)))
            crdunndtm.Columns.Add(StringTable2.awk(857994912), System.Type.GetType(StringTable2.awk(858440778)))
            crdunndtm.Columns.Add(StringTable2.awk(857994925), System.Type.GetType(StringTable2.awk(858440778)))
            crdunndtm.Columns.Add(StringTable2.awk(857994942), System.Type.GetType(StringTable2.awk(858440778)))
            crdunndtm.Columns.Add(StringTable2.awk(857994891), System.Type.GetType(StringTable2.awk(858440778)))
            crdunndtm.Columns.Add(StringTable2.awk(857994900), System.Type.GetType(StringTable2.awk(858440778)))
            crdunndtm.Columns.Add(StringTable2.awk(857737569), System.Type.GetType(StringTable2.awk(858440778)))
            crdunndtm.Columns.Add(StringTable2.awk(857737586), System.Type.GetType(StringTable2.awk(858440778)))

            ' Rounding and transposing work as in the other branch, but component 10 is computed
            ' and not written here.
            Dim newarr(columnCount, topCount - 1) As Double
            For i = 0 To columnCount - 1
                For j = 0 To topCount - 1
                    newarr(i, j) = Math.Round(vectors(j, i), 5)
                Next
                Dim crunrowm As DataRow
                crunrowm = crdunndtm.NewRow
                crunrowm(StringTable2.awk(858444171)) = newStr(i)
                crunrowm(StringTable2.awk(858421684)) = newarr(i, 0)
                crunrowm(StringTable2.awk(858421633)) = newarr(i, 1)
                crunrowm(StringTable2.awk(858443875)) = newarr(i, 2)
                crunrowm(StringTable2.awk(857994912)) = newarr(i, 3)
                crunrowm(StringTable2.awk(857994925)) = newarr(i, 4)
                crunrowm(StringTable2.awk(857994942)) = newarr(i, 5)
                crunrowm(StringTable2.awk(857994891)) = newarr(i, 6)
                crunrowm(StringTable2.awk(857994900)) = newarr(i, 7)
                crunrowm(StringTable2.awk(857737569)) = newarr(i, 8)
                crunrowm(StringTable2.awk(857737586)) = newarr(i, 9)
                crdunndtm.Rows.Add(crunrowm)
            Next i

            Dim outputName As String = StringTable2.awk(858431740)
            AppState.ern(crdunndtm, outputName)
        End If

    End Sub

    ''' <summary>
    ''' Rotates the columns of matriceAnalizzata in place, using 1-based rows 1..numeroDiParole and
    ''' columns 1..volteDimensioni, so the array needs at least those upper bounds. Rows are first
    ''' scaled to unit length. Column pairs are then rotated until the criterion grows by less than
    ''' 0.01 percent or 40 sweeps are done, and finally each row is scaled back to its original
    ''' length.
    ''' </summary>
    Public Sub Varimax(ByRef volteDimensioni As Integer,
                       ByRef numeroDiParole As Integer,
                       ByRef matriceAnalizzata As Double(,))

        Dim sommaU As Double = 0, sommaV As Double = 0
        Dim aPiede, al_Angolo, ar, ar_radC, ar_radS As Double,
            sommaP, sommaQ, sommaQ2, nuovoNumero, aNumero As Double,
            al_Kappa(), matAppoggio1(), matAppoggio2(), matAppoggio3() As Double,
            iterazione, maxIterazioni, i, j As Integer
        ' jCol, parolaColonna and parola all equal volteDimensioni, so the pair loops below cover
        ' every pair of columns.
        Dim jCol As Integer = volteDimensioni, parolaColonna As Integer = volteDimensioni, parola As Integer = volteDimensioni
        Dim matAppoggio4(jCol, parolaColonna) As Double

        ReDim al_Kappa(numeroDiParole), matAppoggio1(numeroDiParole), matAppoggio3(numeroDiParole), matAppoggio2(jCol)
        maxIterazioni = 40

        '************************* Calcolo di AL_KAPPA
        For i = 1 To numeroDiParole
            ' al_Kappa(i) is the Euclidean length of row i; a row of 3 and 4 gets 5.
            sommaP = 0
            For j = 1 To parolaColonna
                sommaP = Math.Pow(matriceAnalizzata(i, j), 2) + sommaP
            Next j
            al_Kappa(i) = Math.Sqrt(sommaP)
        Next i

        '   Normalizzazione delle righe / AL_KAPPA
        For j = 1 To parolaColonna
            For i = 1 To numeroDiParole
                ' A zero length means the row is all zeros, so the row is left as it is instead of
                ' being divided by zero. Multiplying it by 0 at the end keeps it zero.
                If al_Kappa(i) = 0 Then
                Else
                    matriceAnalizzata(i, j) = matriceAnalizzata(i, j) / al_Kappa(i)
                End If
            Next i
        Next j

        ' The criterion is numeroDiParole times the sum of fourth powers, minus the sum over
        ' columns of each column's squared sum of squares. Example with rows (1, 0) and (0, 1):
        ' 2·2 − (1 + 1) = 2.
        sommaP = 0
        For i = 1 To numeroDiParole
            For j = 1 To parolaColonna
                sommaP = Math.Pow(matriceAnalizzata(i, j), 4) + sommaP
            Next j
        Next i
        sommaQ = 0
        sommaQ2 = 0
        For j = 1 To parolaColonna
            For i = 1 To numeroDiParole
                sommaQ = Math.Pow(matriceAnalizzata(i, j), 2) + sommaQ
            Next i
            sommaQ2 = Math.Pow(sommaQ, 2) + sommaQ2
            sommaQ = 0
        Next j
        aNumero = numeroDiParole * sommaP - sommaQ2

        For iterazione = 1 To maxIterazioni
            ' Each pair (i, j) with i > j is visited from the last column downward. For each row,
            ' matAppoggio1 holds x_i² − x_j² and matAppoggio3 holds 2·x_i·x_j.
            For i = parolaColonna To (parolaColonna - parola + 2) Step (-1)
                For j = (i - 1) To (parolaColonna - parola + 1) Step (-1)
                    For k As Integer = 1 To numeroDiParole
                        matAppoggio1(k) = Math.Pow(matriceAnalizzata(k, i), 2) - Math.Pow(matriceAnalizzata(k, j), 2)
                        matAppoggio3(k) = 2 * matriceAnalizzata(k, i) * matriceAnalizzata(k, j)
                    Next k
                    sommaU = 0
                    sommaV = 0
                    For k As Integer = 1 To numeroDiParole
                        sommaU = matAppoggio1(k) + sommaU
                        sommaV = matAppoggio3(k) + sommaV
                    Next k
                    sommaP = 0
                    sommaQ = 0
                    For k As Integer = 1 To numeroDiParole
                        sommaP = matAppoggio1(k) * matAppoggio1(k) - matAppoggio3(k) * matAppoggio3(k) + sommaP
                        sommaQ = matAppoggio1(k) * matAppoggio3(k) + sommaQ
                    Next k

                    '      AL_Angolo
                    aPiede = sommaP - ((sommaU * sommaU) - (sommaV * sommaV)) / numeroDiParole
                    al_Angolo = 2 * (sommaQ - ((sommaU * sommaV) / numeroDiParole))

                    ' The angle is a quarter of Atan2 of 2(Σuv − ΣuΣv/n) over Σ(u²−v²) − ((Σu)² −
                    ' (Σv)²)/n. Because Atan2 keeps the quadrant, ar lies between −π/4 and π/4.
                    ' When both arguments are 0, Atan2 returns 0 and the pair is left unrotated.
                    ar = 0.25 * Math.Atan2(al_Angolo, aPiede)

                    ar_radC = Math.Cos(ar)
                    ar_radS = Math.Sin(ar)

                    ' Columns i and j are rotated by ar in every row. matAppoggio1 holds the new
                    ' column i value because the new column j must still be computed from the old
                    ' column i.
                    For k As Integer = 1 To numeroDiParole
                        matAppoggio1(k) = (matriceAnalizzata(k, i) * ar_radC) + (matriceAnalizzata(k, j) * ar_radS)
                        matriceAnalizzata(k, j) = ((-matriceAnalizzata(k, i)) * ar_radS) + (matriceAnalizzata(k, j) * ar_radC)
                        matriceAnalizzata(k, i) = matAppoggio1(k)
                    Next k

                    For k As Integer = 1 To jCol
                        matAppoggio2(k) = (matAppoggio4(k, i) * ar_radC) + (matAppoggio4(k, j) * ar_radS)
                        matAppoggio4(k, j) = ((-matAppoggio4(k, i)) * ar_radS) + (matAppoggio4(k, j) * ar_radC)
                        matAppoggio4(k, i) = matAppoggio2(k)
                    Next k
                Next j
            Next i

            ' After each full sweep, the criterion is recomputed the same way as before the loop.
            sommaP = 0
            For i = 1 To numeroDiParole
                For j = 1 To parolaColonna
                    sommaP = Math.Pow(matriceAnalizzata(i, j), 4) + sommaP
                Next j
            Next i
            sommaQ = 0
            sommaQ2 = 0
            For j = 1 To parolaColonna
                For i = 1 To numeroDiParole
                    sommaQ = Math.Pow(matriceAnalizzata(i, j), 2) + sommaQ
                Next i
                sommaQ2 = Math.Pow(sommaQ, 2) + sommaQ2
                sommaQ = 0
            Next j
            nuovoNumero = numeroDiParole * sommaP - sommaQ2
            ' The loop stops when the relative gain (new − old)/new falls below 0.0001: going from
            ' 100 to 100.005 gives about 0.00005 and stops. A drop in the criterion gives a
            ' negative ratio and also stops.
            If (nuovoNumero - aNumero) / nuovoNumero < 0.0001 Then Exit For
            ' On this path the loop ends right after the message, and the rescaling by al_Kappa at
            ' the end still runs.
            If iterazione = maxIterazioni Then
                MsgBox(StringTable2.awk(857737928))
                Exit For
            End If
            'new iteration
            aNumero = nuovoNumero
            aNumero = numeroDiParole * sommaP - sommaQ2
        Next iterazione

        '''     Normaliz. restituita a AL_KAPPA
        For j = 1 To parolaColonna
            ' Each row is multiplied back by its original length. The rotations do not change a
            ' row's length, so this restores the row lengths removed before rotating.
            For i = 1 To numeroDiParole
                matriceAnalizzata(i, j) = matriceAnalizzata(i, j) * al_Kappa(i)
            Next i
        Next j
    End Sub

    ''' <summary>
    ''' numeroDiParole is the last index, so numeroDiParole+1 values are read, and their z-scores
    ''' are written to scalaScalata, which must be at least that long.
    ''' </summary>
    Public Sub StandardizeVector(ByRef numeroDiParole As Integer, ByRef parolarray As Double(), ByRef scalaScalata As Double())
        Dim sommaScarti, sourceMedia, zStandard As Double
        Dim aggregaDimensioni As Double = 0
        For j As Integer = 0 To numeroDiParole
            aggregaDimensioni += parolarray(j)
        Next j
        ' The mean divides by the count numeroDiParole+1, while the spread below divides by
        ' numeroDiParole, one less than the count. Example: 1, 2, 3 with numeroDiParole 2 gives
        ' mean 2, squared deviations summing to 2, spread √(2/2) = 1, and results −1, 0, 1.
        sourceMedia = aggregaDimensioni / (numeroDiParole + 1)
        sommaScarti = 0
        For j As Integer = 0 To numeroDiParole
            sommaScarti += (Math.Pow((parolarray(j) - sourceMedia), 2))
        Next j
        ' If all values are equal, or numeroDiParole is 0, the sum of squared deviations is 0.
        ' Each result then involves 0/0, which yields NaN for Double rather than raising an
        ' exception.
        zStandard = Math.Sqrt(sommaScarti / numeroDiParole)
        For j As Integer = 0 To numeroDiParole
            scalaScalata(j) = (parolarray(j) - sourceMedia) / zStandard
        Next j
    End Sub

    ''' <summary>
    ''' Copies the 1-based ncases×ncases matrix into the zero-based rex and scales it. It then runs
    ''' AnalysisData for 500 steps to get two coordinates per case and writes these, with labels,
    ''' into a three-column table.
    ''' </summary>
    Public Sub TrainAndExportMap(ByRef ncases As Integer, matrix As Double(,))
        '
        Dim d As Integer = ncases - 1
        Dim rex(d, d) As Double
        Dim mrex(d) As Double

        Dim j, i As Integer
        j = 0
        For j = 1 To ncases
            For i = 1 To ncases
                rex(j - 1, i - 1) = matrix(j, i)
                ' mrex(j) accumulates the whole sum of row j, including the diagonal.
                mrex(j - 1) += matrix(j, i)
            Next i
        Next j
        For j = 0 To ncases - 1
            For i = 0 To ncases - 1
                ' Off-diagonal entries are divided by the square root of their row sum, and the
                ' diagonal is kept as it is: with a row sum of 4, an entry of 2 becomes 1. A
                ' negative row sum makes Sqrt return NaN.
                If Not j = i Then
                    rex(j, i) = rex(j, i) / Sqrt(mrex(j))
                End If
            Next i
        Next j
        Dim lis As New List(Of Double())
        j = 0
        ' Each row of rex is copied into its own array to form a jagged array. ncases is reused as
        ' the column counter and ends equal to rex.GetLength(0), its value on entry, so the later
        ' row loop and the ByRef caller still see the case count. Interlocked.Increment serves
        ' only as an increment here, and the result of Math.Max is discarded.
        While j < rex.GetLength(0)
            Dim point As Double() = New Double(rex.GetLength(0) - 1) {}
            ncases = 0
            While ncases < rex.GetLength(0)
                point(ncases) = rex(j, ncases)
                Math.Max(System.Threading.Interlocked.Increment(ncases), ncases - 1)
            End While
            lis.Add(point)
            Math.Max(System.Threading.Interlocked.Increment(j), j - 1)
        End While
        ' The rows are kept in the module field _inputVectors, where they remain after the call.
        _inputVectors = New Double(lis.Count - 1)() {}
        For j = 0 To lis.Count - 1
            _inputVectors(j) = lis(j)
        Next j
        Dim maxIterations As Double = 10
        Dim dimensions As Integer = 2
        Dim lambda As Double = 10
        ' AnalysisData gets 10, 2 and 10 as maxIterations, dimensions and lambda. The two
        ' dimensions match the two coordinate columns written below. cio receives the input
        ' vectors before any call to gki.
        _reportCache = New AnalysisData(maxIterations, dimensions, lambda)
        _reportCache.cio(_inputVectors)
        '
        ' calcola le coordinate
        '
        AppState.eqg = 500
        ' AppState.eqg is set to 500 and used as the number of gki calls. The cio() call that
        ' follows returns the array read below as _mappedCoordinates(i)(0) and (1).
        For j = 0 To AppState.eqg - 1
            _reportCache.gki()
        Next j
        _mappedCoordinates = _reportCache.cio()
        AppState.UseMap = True
        AppState.ProbePath = StringTable2.awk(857737374)
        Dim tbWordAttributes As DataTable = AppState.glf(AppState.ProbePath)
        Dim pwr As Integer = tbWordAttributes.Rows.Count()
        Dim Risp(pwr) As String
        Dim numcluster As Integer = tbWordAttributes.Columns.Count - 1
        ' Risp(i) takes the first field of row i. The inner loop repeats that same assignment once
        ' for each remaining column, so the result does not depend on the column count.
        For i = 0 To tbWordAttributes.Rows.Count - 1
            For ptmat As Integer = 1 To tbWordAttributes.Columns.Count - 1
                Risp(i) = tbWordAttributes.Rows(i)(0)
            Next ptmat
        Next i

        AppState.erw(StringTable2.awk(858406051))
        AppState.erw(StringTable2.awk(858406051))

        AppState.ProbePath = StringTable2.awk(857737913)
        AppState.erv(AppState.ProbePath)
        ' The columns are added without a type, so they are String columns and the coordinates are
        ' stored as text.
        Dim undtm As New DataTable
        undtm.Columns.Add(StringTable2.awk(858395803))
        undtm.Columns.Add(StringTable2.awk(858421684))
        undtm.Columns.Add(StringTable2.awk(858421633))
        ' Each case gets one row, pairing label i, taken from loaded row i, with coordinates i.
        For i = 0 To ncases - 1
            Dim unrowm As DataRow
            unrowm = undtm.NewRow
            unrowm(StringTable2.awk(858395803)) = Risp(i)
            unrowm(StringTable2.awk(858421684)) = _mappedCoordinates(i)(0)
            unrowm(StringTable2.awk(858421633)) = _mappedCoordinates(i)(1)
            undtm.Rows.Add(unrowm)
        Next i

        ' al is the same string passed to AppState.erw just before and again at the end.
        Dim al As String = StringTable2.awk(858406051)
        AppState.ern(undtm, al)
        AppState.erw(StringTable2.awk(858426429))
        AppState.ProbePath = StringTable2.awk(857738572)
        AppState.erv(AppState.ProbePath)
        AppState.erw(StringTable2.awk(858406051))

    End Sub

End Module
