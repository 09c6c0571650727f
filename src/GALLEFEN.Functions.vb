Partial Module ReportBuilder

    Public Sub LoadTopValues()

        'Si richiede l'alberatura con il fine di poter correttamente impostare la finestra "Estrai Tag" 

        If erh Then Exit Sub

        Dim maxCount As Integer = 20 '-----> maxNumbMark

        ' Slots 1..20 are used and slot 0 is left unused. Every slot is zeroed first, so slots
        ' past the table's row count stay 0.
        ReDim [end](maxCount)
        For I = 1 To maxCount : [end](I) = 0 : Next


        Try

            'a questo punto possiamo leggere l'alberatura
            ProbePath = StringTable2.awk(857972218)
            Dim tblC As DataTable = glf(ProbePath)

            ' Only as many rows as the table holds are read, up to 20.
            If tblC.Rows.Count < maxCount Then maxCount = tblC.Rows.Count

            'memorizziamo il numero di commenti che saranno visualizzati nella parte alta di 
            'ErrT, il cui massimo numero "storico" è memorizzato in "maxNumbMark"
            For I = 0 To maxCount - 1 : [end](I + 1) = tblC.Rows(I)(2).ToString : Next I

        Catch ex As Exception
            ' On failure the slots keep whatever was written before the exception.
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

#Region " Median "

    '------------------------------------------------------------------------------------
    'Verified: 06-08-2017
    ''' <summary>
    ''' To get the median value from a double data set.
    ''' </summary>
    ''' <param name="values">The Double Array As data set.</param>
    ''' <returns>Double</returns>
    ''' <remarks></remarks>
    Public Function Median(ByVal values As Double()) As Double
        '------------------------------------------------------------------------------------

        ' Sort a copy of the array:
        Dim arrData As Double() = DirectCast(values.Clone(), Double())

        ' A copy is sorted so the caller's array keeps its order. For example, {3,1,2,8} sorts to
        ' 1,2,3,8 and gives (2+3)/2 = 2.5.
        Array.Sort(arrData)


        ' Then Get Its Median:
        Dim dblMedianValue As Double
        Dim intDataLength As Integer = arrData.Length
        Dim adblMiddleData As Double

        ' An empty array takes the even branch and indexes -1, which throws.
        If intDataLength Mod 2 = 0 Then

            ' If the items count Is even number, then get the value of the two center items' average.
            adblMiddleData = (arrData(intDataLength \ 2 - 1) + arrData(intDataLength \ 2)) / 2

        Else

            ' If the items count is odd number, then get the value of the center item
            adblMiddleData = arrData(intDataLength \ 2)

        End If

        dblMedianValue = adblMiddleData


        Return dblMedianValue

    End Function

#End Region

#Region "Heights"

    '------------------------------------------------------------------------------------
    'Verified: skip
    Public Function GetTierScore(ByVal count As Integer) As Integer
        '------------------------------------------------------------------------------------
        Dim value = count

        ' Counts below 100 or above 5000 match no case and return 0.
        Select Case value
            Case 100 To 150
                GetTierScore = 50
            Case 151 To 200
                GetTierScore = 55
            Case 201 To 250
                GetTierScore = 60
            Case 251 To 300
                GetTierScore = 65
            Case 301 To 500
                GetTierScore = 70
            Case 501 To 750
                GetTierScore = 75
            Case 751 To 5000
                GetTierScore = 80
        End Select

    End Function

#End Region

#Region "Matrix functions"

    '------------------------------------------------------------------------------------
    'Verified: skip
    Public Sub NormalizeCorrelation(ByRef noRows As Integer, ByRef noCols As Integer, ByRef matrix As Single(,))
        '------------------------------------------------------------------------------------

        Dim G1% = 0
        Dim X%

        Dim n1% = noRows * noCols - 1
        Dim Ristr#(n1)
        X = 0
        For G1 = 0 To noRows - 1 '-----> totLines
            For J% = 0 To noCols - 1 '----------> totChapters
                ' The source is read 1-based, so matrix must extend to at least noRows and noCols
                ' in its two dimensions.
                Ristr(X) = matrix(G1 + 1, J + 1)
                X += 1
            Next
        Next

        ReDim matrix(noCols, noCols)

        G1 = 0
        For M% = 0 To noRows - 1
            For K% = 0 To noCols - 1
                matrix(M, K) = Ristr(G1)
                G1 += 1
            Next
        Next

        For rowIndex% = 0 To noRows - 1
            For colIndex% = 0 To noCols - 1
                matrix(rowIndex, colIndex) /= Math.Sqrt(Ristr(rowIndex * noCols + rowIndex)) * Math.Sqrt(Ristr(colIndex * noCols + colIndex))
            Next
        Next

    End Sub

    '------------------------------------------------------------------------------------
    'Verified: 31-05-2018
    ''' <summary>
    '''  Calculates the covariance matrix of a given matrix; if standardized, the correlation matrix [corr(i,j)]. 
    '''  - corr(i,i) =1, corr(i,j) =corr(j,i); 
    ''' </summary>
    ''' <param name="noRows">Number of rows of the matrix.</param>
    ''' <param name="noCols">Number of columns of the matrix.</param>
    ''' <param name="VTm">Given matrix.</param>
    ''' <param name="bBoolStandardized">If equals to True, the matrix is standardized.</param>
    ''' <remarks></remarks>
    Public Sub ComputeCovariance(ByRef noRows As Integer, ByRef noCols As Integer, ByRef VTm As Single(,), ByRef bBoolStandardized As Boolean)
        '-----------------------------------------------------------

        Dim r% = 0
        Dim ss#(noCols)

        Dim corr#(noCols, noCols)
        Dim i% = 0

        ' Both loops run to noRows and noCols inclusive, so the arguments are upper bounds, not
        ' counts. For example, noRows=2 means three observations.
        For i = 0 To noCols
            ss(i) = 0
            For r = 0 To noRows
                ss(i) += VTm(r, i)
            Next
            ' The mean divides by the number of observations (noRows + 1), but the covariance
            ' below divides by noRows, giving the n-1 sample form. With three rows, the means are
            ' over 3 and the products are over 2.
            ss(i) /= CSng(noRows + 1)
        Next

        ' VTm is centered in place, which changes the caller's array before it is replaced.
        For r = 0 To noRows
            For i = 0 To noCols
                VTm(r, i) = VTm(r, i) - ss(i)
            Next
        Next

        For i = 0 To noCols
            For j As Integer = i To noCols
                corr(i, j) = 0
                For r = 0 To noRows
                    corr(i, j) += VTm(r, i) * VTm(r, j)
                Next
                corr(j, i) = corr(i, j)
            Next
        Next

        ' ByRef lets this replace the caller's data matrix with the (noCols+1) by (noCols+1)
        ' result, so the input data is not kept.
        ReDim VTm(noCols, noCols)
        For i = 0 To noCols
            For j As Integer = 0 To noCols
                corr(i, j) /= noRows
                VTm(i, j) = corr(i, j)
            Next
        Next

        'Standardize
        If bBoolStandardized Then
            For i = 0 To noCols
                For j As Integer = 0 To noCols
                    VTm(i, j) /= Math.Sqrt(corr(i, i)) * Math.Sqrt(corr(j, j))
                Next
            Next
        End If

    End Sub

    '------------------------------------------------------------------------------------
    'Verified: skip
    Public Sub BuildReportTables(ByRef tableName As String, ByRef fieldName As String, ByRef sourceName As String, ByRef contiguity As Long(,),
                   ByRef matrixSize As Long, ByRef mode As String)
        '------------------------------------------------------------------------------------
        Dim i%, j%
        Dim sameID As Boolean
        Dim msg As String

        msg = StringTable2.awk(858434763) : erw(msg)

        If ekz(1) = StringTable2.awk(858431215) Then
            If Not tableName = StringTable2.awk(858392959) Then
                msg = StringTable2.awk(858429369) : erw(msg)
                ProbePath = StringTable2.awk(858307784) & tableName & StringTable2.awk(858602820) & tableName & StringTable2.awk(858315267) & Replace(fieldName, "'", "''") & StringTable2.awk(858392976)
                erv(ProbePath)
            Else
                msg = StringTable2.awk(858429369) : erw(msg)
                ProbePath = StringTable2.awk(857972148) & Replace(Trim(ekz(3)), "'", "''") & StringTable2.awk(858392976)
                erv(ProbePath)
            End If
        End If

        If ekz(2) = "" Then
            ProbePath = StringTable2.awk(857971729) & sourceName & StringTable2.awk(857972567) & sourceName & StringTable2.awk(857972533)
        ElseIf ekz(2) = StringTable2.awk(858392959) Then
            msg = StringTable2.awk(857972730) : erw(msg)
            ProbePath = StringTable2.awk(857972688) : erv(ProbePath)
            ProbePath = StringTable2.awk(857972281) & sourceName & StringTable2.awk(857972382)
        Else
            ProbePath = StringTable2.awk(857969145) & sourceName & StringTable2.awk(857969048) & sourceName & StringTable2.awk(857968833)
        End If
        erv(ProbePath)

        msg = StringTable2.awk(857972730) : erw(msg)
        msg = StringTable2.awk(858600724) : erw(msg)
        ProbePath = StringTable2.awk(857969463) : erv(ProbePath)
        msg = StringTable2.awk(858434705) : erw(msg)
        ProbePath = StringTable2.awk(858600836) : erv(ProbePath)

        'PREPARA INPUT: matrice dati dico
        Dim tiApp As DataTable

        'creiamo le colonne
        tiApp = New DataTable()
        tiApp.Columns.Add(StringTable2.awk(858600513))
        tiApp.Columns.Add(StringTable2.awk(858391540))
        ProbePath = StringTable2.awk(857969228)
        Dim ThDom As DataTable = glf(ProbePath)
        ' Rows get a group number that starts at 1 and rises each time the trimmed second column
        ' differs from the previous row. For example, A,A,B,A gives 1,1,2,3, so a value that
        ' reappears later gets a new number.
        Dim ccInt% = 0, iPreviousRecord As Boolean = False
        For i = 0 To ThDom.Rows.Count - 1
            Dim rowInt As DataRow = tiApp.NewRow

            rowInt(StringTable2.awk(858600513)) = ThDom.Rows(i)(0)
            If i = 0 Then

                rowInt(StringTable2.awk(858391540)) = ccInt + 1
                ccInt += 1

                tiApp.Rows.Add(rowInt)
            Else

                iPreviousRecord = (Trim(ThDom.Rows(i)(1)) = Trim(ThDom.Rows(i - 1)(1)))

                If Not iPreviousRecord Then
                    ccInt += 1
                    rowInt(StringTable2.awk(858391540)) = ccInt
                Else
                    rowInt(StringTable2.awk(858391540)) = ccInt
                End If

                tiApp.Rows.Add(rowInt)
            End If
        Next

        'ordiniamo la tabella
        msg = StringTable2.awk(858434705) : ern(tiApp, msg)

        'apriamo DATA1
        msg = StringTable2.awk(858600724) : erw(msg)
        '-----------------------------------------------------------------
        'creiamo la matrice quadrata con le tabelle di contiguità
        '-----------------------------------------------------------------

        ProbePath = StringTable2.awk(857969301) : ProbeLength = 0 : AppState.err(ProbePath, ProbeLength)
        matrixSize = ProbeLength
        ' Both dimensions are 0..matrixSize. The symmetry passes and the tables below use only
        ' indices 1..matrixSize.
        ReDim contiguity(matrixSize, matrixSize)
        ProbePath = StringTable2.awk(857970127)
        Dim tbContDom As DataTable = glf(ProbePath)
        Dim righeTC& = tbContDom.Rows.Count
        Dim rapporto As Short
        ' elg(49) is a one-shot override of the window size and is reset after use, so later calls
        ' fall back to 2000. Values above 32767 overflow CShort.
        If elg(49) > 0 Then
            rapporto = CShort(elg(49))
            elg(49) = 0
        Else
            rapporto = 2000
        End If

        Dim keyDad(righeTC - 1) As Long, keyDad1(righeTC - 1) As Long
        For u& = 0 To righeTC - 1
            keyDad(u) = CLng(tbContDom.Rows(u)(0))
            keyDad1(u) = CLng(tbContDom.Rows(u)(1))
        Next
        i = 0
        j = 0

        Try
            For q& = 0 To righeTC - 1

                i = CInt(keyDad(q))

                ' Pairs are counted only forward, up to rapporto rows ahead, and the scan stops at
                ' the first row whose second key differs. Rows sharing that key must be contiguous
                ' in tbContDom, or a group is cut short.
                For s% = 1 To rapporto
                    If q + s <= righeTC - 1 Then
                        sameID = keyDad1(q + s) = keyDad1(q)
                        If sameID Then
                            j = CInt(keyDad(q + s))
                            ' Keys from column 0 are used directly as indices, so they must lie in
                            ' 0..matrixSize. An out-of-range key throws, the Catch below reports
                            ' it, and all later rows are left uncounted.
                            contiguity(i, j) += 1
                        Else
                            Exit For
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        'creiamo la simmetrica
        For r& = 1 To matrixSize
            For c& = 1 To matrixSize
                ' After this pass and the next, each off-diagonal cell holds the sum of both
                ' directed counts, taken from the upper triangle, and each diagonal cell is
                ' doubled. For example, (1,2)=3 and (2,1)=1 both end at 4.
                contiguity(r, c) += contiguity(c, r)
            Next
        Next

        'creiamo la simmetrica
        For r& = 1 To matrixSize
            For c& = 1 To matrixSize
                ' With r outer, row r is copied down column r, so cells below the diagonal end up
                ' equal to the summed upper ones.
                contiguity(c, r) = contiguity(r, c)
            Next
        Next

        'APRE DATA2
        msg = StringTable2.awk(857969692) : erw(msg)
        ProbePath = StringTable2.awk(857969903) : erv(ProbePath)
        ' Both arrays are filled from index 1, so the source tables must have at most matrixSize
        ' rows or the fill loops throw outside any Try.
        Dim cod(CInt(matrixSize)) As Integer, chiavi(CInt(matrixSize)) As String

        'carichiamo il vettore "cod()" contenente i codici casuali
        'assegnati a ciascun capitoli non vuoto nei "conta" 
        ProbePath = StringTable2.awk(857970492)
        Dim tbCodChCas As DataTable = glf(ProbePath)

        For s = 0 To tbCodChCas.Rows.Count - 1 : cod(s + 1) = CInt(tbCodChCas.Rows(s)(1)) : Next s

        'apriamo DATA2
        msg = StringTable2.awk(857969692) : erw(msg)

        'carichiamo il vettore "chiavi()" contenente le chiavi
        'dei cp associate ai codici casuali 
        ProbePath = StringTable2.awk(857970646)
        Dim dtValori As DataTable = glf(ProbePath)

        For s = 0 To dtValori.Rows.Count - 1 : chiavi(s + 1) = CStr(dtValori.Rows(s)(0)) : Next s

        If mode = StringTable2.awk(858292892) Then

            'apriamo DATA1: non dobbiamo enfatizzare le scritture a video
            msg = StringTable2.awk(858434795) : erw(msg)
            ProbePath = StringTable2.awk(857970192) : erv(ProbePath)
            '-----------------------------------------------------------------
            'creiamo la matrice quadrata (temporanea, da ridurre al triangolo)
            '-----------------------------------------------------------------

            'creiamo il DT che conterrà la matrice monovettore di appoggio ai cp
            Dim tbCpTemp As DataTable = New DataTable()
            tbCpTemp.Columns.Add(StringTable2.awk(858412948))
            tbCpTemp.Columns.Add(StringTable2.awk(858456159))
            ' Row k takes chiavi and cod at k + 1 because those arrays are 1-based.
            For k& = 0 To matrixSize - 1
                Dim rowTbCpTemp As DataRow = tbCpTemp.NewRow
                rowTbCpTemp(StringTable2.awk(858412948)) = chiavi(k + 1)
                rowTbCpTemp(StringTable2.awk(858456159)) = cod(k + 1)
                tbCpTemp.Rows.Add(rowTbCpTemp)
            Next
            'ordiniamo la tabella
            msg = StringTable2.awk(858434795) : ern(tbCpTemp, msg)

            Try
                'leggiamo da DATA2 chiavi e relativi Code-chapt (sui codici creiamo il triangolo)
                ProbePath = StringTable2.awk(857970337)
                ' Every key except the last is followed by one separator, and the last key gets a
                ' different terminator, so chiavi(1..matrixSize) must all be loaded first.
                For n& = 1 To matrixSize - 1
                    ProbePath += StringTable2.awk(858416124) + Trim(chiavi(n)) + StringTable2.awk(858441995)
                Next

                ProbePath += StringTable2.awk(858416124) + Trim(chiavi(matrixSize)) + StringTable2.awk(858392449)

                'apriamo DATA1
                erv(ProbePath)
                Dim tbTriang As DataTable = New DataTable()

                'creiamo le colonne
                tbTriang.Columns.Add(StringTable2.awk(858494920))
                For s& = 1 To matrixSize
                    Dim dcTr As DataColumn = New DataColumn
                    dcTr.ColumnName = chiavi(s)
                    tbTriang.Columns.Add(dcTr)
                Next

                'creiamo tabella triangolare
                For r& = 1 To matrixSize
                    Dim rowTrang As DataRow = tbTriang.NewRow
                    rowTrang(StringTable2.awk(858494920)) = chiavi(r)
                    ' Column 0 is the label column, so s runs 1..matrixSize and lines up with the
                    ' chiavi indices. Duplicate keys make the column Add above throw, which the
                    ' Catch reports.
                    For s% = 1 To tbTriang.Columns.Count - 1
                        rowTrang(chiavi(s)) = contiguity(r, s)
                    Next s
                    tbTriang.Rows.Add(rowTrang)
                Next r
                'ordiniamo la tabella
                msg = StringTable2.awk(858434577) : ern(tbTriang, msg)

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

        Else

            'questo sarà il caso standard

            'apriamo un foglio dati transitorio
            msg = StringTable2.awk(858429133) : erw(msg)
            ProbePath = StringTable2.awk(857975136) : erv(ProbePath)

            'creiamo il DT che conterrà la matrice quadrata variabile
            Dim tbQuadr As DataTable = New DataTable()

            'creiamo le colonne
            tbQuadr.Columns.Add(StringTable2.awk(858444171))
            tbQuadr.Columns.Add(StringTable2.awk(857975091))

            For k& = 0 To matrixSize - 1

                Dim rowQuadr As DataRow = tbQuadr.NewRow
                rowQuadr(StringTable2.awk(858444171)) = chiavi(k + 1)
                rowQuadr(StringTable2.awk(857975091)) = cod(k + 1)
                tbQuadr.Rows.Add(rowQuadr)

            Next

            'ordiniamo la tabella
            msg = StringTable2.awk(858429133) : ern(tbQuadr, msg)

        End If

    End Sub

    '------------------------------------------------------------------------------------
    'Verified: 04-08-2017
    Public Sub PearsonCorrelation(ByVal X() As Double, ByVal Y() As Double, ByRef r As Double)
        '------------------------------------------------------------------------------------
        'Calcola il coefficente di correlazione lineare di Pearson

        Dim N As Integer = X.Length

        'Calcola le medie
        Dim sumXY As Double = 0.0
        Dim sumX As Double = 0.0
        Dim sumY As Double = 0.0
        Dim sqrSumX As Double = 0.0
        Dim sqrSumY As Double = 0.0
        Dim meanX As Double
        Dim meanY As Double

        Dim I As Integer
        While I < N
            sumX += X(I)
            sumY += Y(I)
            Math.Max(System.Threading.Interlocked.Increment(I), I - 1)
        End While
        ' Y must have at least X.Length items. An empty X gives 0/0, so the means and the result
        ' are NaN.
        meanX = sumX / N
        meanY = sumY / N

        ' A constant series makes the squared sums zero. The tiny term added in the final division
        ' then gives r = 0 instead of a division by zero.
        For KK As Integer = 0 To N - 1
            Dim VX = X(KK) - meanX
            Dim VY = Y(KK) - meanY
            sqrSumX += VX * VX
            sqrSumY += VY * VY
            sumXY += VX * VY
        Next

        ' Crea il risultato.
        r = sumXY / (Math.Sqrt(sqrSumX * sqrSumY) + 1.0E-20)

    End Sub

#End Region


End Module
