' Runs a weighted matrix decomposition over a sparse matrix and publishes the results as tables.
' AppState._isLocked selects one of two setups. Each setup passes built text to erv and erw,
' bounds-checks a count, and copies result tables into the 1-based arrays AppState.emw and
' AppState.emy. The method then builds column-compressed arrays (ColBeg, RowCnt, WVet). With
' AppState.eqr set these hold a symmetric co-occurrence matrix; otherwise they hold a
' row-by-column matrix weighted by log(rows/column length). After Calculator.ayp fills CTF, wa and
' AppState.epu, axis shares, row coordinates, column coordinates and per-column sums are stored
' through AppState.ern.
Imports System.Math

Partial Module ReportBuilder
    Public Sub BuildAnalysisReport()
        ' Ufound ends up as the column count (Imax), and uklett as the row count used for
        ' weighting when eqr is off.
        Dim RowsNum, Imax, Fminimum, icm, uklett As Integer
        Cursor.Current = Cursors.WaitCursor
        Dim dstaksieto, Ufound, CfrominputFile, hm As Integer
        Dim D1 As New System.Data.DataTable
        Dim D2, D3, D4, D7, D10, D11, D12 As System.Data.DataTable
        Dim D5 As Object
        Dim INFILE As Boolean
        Dim tableKey, temporaryData, longd, rowsKey, wordsKey, sumKey As String
        Dim ads, XSUM As Double
        Dim ilp As Integer
        Dim rx, rx1, rx2, rw As DataRow

        ' .........................................................
        ' CALCULATE MINIMUM FREQUENCY LET
        If Not AppState._isLocked Then
            ' Whatever erq leaves in ProbeLength becomes the first Ufound. The line below that
            ' checks dstaksieto replaces it when the loaded label table is not empty.
            AppState.ProbePath = StringTable2.awk(858313944)
            AppState.ProbeLength = 0
            AppState.erq(AppState.ProbePath, AppState.ProbeLength)
            Ufound = CInt(AppState.ProbeLength)
        Else
            ' ProbePath and ProbeLength are shared slots, so ProbeLength is zeroed before each
            ' call and read straight after it. The second path is also the one glf loads into D4,
            ' so emw gets Ufound entries, provided D4 has at least that many rows.
            AppState.ProbePath = StringTable2.awk(858369551) ' count words
            AppState.ProbeLength = 0
            AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
            uklett = CInt(AppState.ProbeLength)
            AppState.ProbePath = StringTable2.awk(858381930) ' count letters
            AppState.ProbeLength = 0
            AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
            Ufound = CInt(AppState.ProbeLength)
            AppState.emw = New String(Ufound) {}
            D4 = AppState.glf(AppState.ProbePath)
            For i As Integer = 1 To Ufound
                AppState.emw(i) = CStr(D4.Rows(i - 1).Item(0))
            Next i
        End If

        If Not AppState._isLocked Then
            dstaksieto = 0
            ' Values 1 to 5 of elr(16) are used unchanged. Any other value leaves Fminimum at 0,
            ' which then falls back to 2.
            Select Case AppState.elr(16)
                Case 1 : Fminimum = 1
                Case 2 : Fminimum = 2
                Case 3 : Fminimum = 3
                Case 4 : Fminimum = 4
                Case 5 : Fminimum = 5
            End Select
            If Fminimum = 0 Then Fminimum = 2

            AppState.erw(StringTable2.awk(858406757))
            AppState.ProbePath = StringTable2.awk(858381877)
            AppState.erv(AppState.ProbePath)
            AppState.erw(StringTable2.awk(858406747))

            ' The ekw flag and the comparison of ekz(1) with a fixed string choose one of four
            ' prefixes. Fminimum is inserted between that prefix and a shared suffix.
            If AppState.ekw = 1 Then
                If AppState.ekz(1) <> StringTable2.awk(858377767) Then
                    AppState.ProbePath = StringTable2.awk(858382066) + CStr(Fminimum) + StringTable2.awk(858440087)
                Else
                    AppState.ProbePath = StringTable2.awk(858383355) + CStr(Fminimum) + StringTable2.awk(858440087)
                End If
            Else
                If AppState.ekz(1) <> StringTable2.awk(858377767) Then
                    AppState.ProbePath = StringTable2.awk(858378418) + CStr(Fminimum) + StringTable2.awk(858440087)
                Else
                    AppState.ProbePath = StringTable2.awk(858382981) + CStr(Fminimum) + StringTable2.awk(858440087)
                End If
            End If

            AppState.erv(AppState.ProbePath)

            AppState.ProbePath = StringTable2.awk(858429628)
            AppState.ProbeLength = 0
            AppState.erq(AppState.ProbePath, AppState.ProbeLength)
            uklett = CInt(AppState.ProbeLength)

            ' A row count outside 50..300000 ends the method. It restores the cursor, closes the
            ' form from FormHost.glu().gnt(), shows the count in a message and sets ReadMode to
            ' 69. For example, 40 stops here and 50 goes on.
            If uklett < 50 Or uklett > 300000 Then
                Cursor.Current = Cursors.Default
                FormHost.glu().gnt().Close()
                MsgBox(AppState.Messages(541) & StringTable2.awk(858405921) & Str(uklett) & StringTable2.awk(858379634) & AppState.Messages(750), MsgBoxStyle.Exclamation, StringTable2.awk(858396743))
                AppState.ReadMode = 69
                Exit Sub
            End If

            AppState.ProbePath = StringTable2.awk(858379640)
            AppState.erv(AppState.ProbePath)
            ' emw is rebuilt with uklett strings at indexes 1..uklett; index 0 stays empty.
            AppState.emw = New String(uklett) {}
            AppState.ProbePath = StringTable2.awk(858379581)
            D2 = AppState.glf(AppState.ProbePath)

            For i As Integer = 1 To uklett
                AppState.emw(i) = CStr(D2.Rows(i - 1).Item(0))
            Next i

            AppState.emx = uklett
            INFILE = False

            ' ero runs twice on the same path, first into ProbeLength and then into
            ' CfrominputFile. Equal results set INFILE, which together with ekw selects one of
            ' four paths for D7.
            AppState.ProbePath = StringTable2.awk(858379716)
            AppState.ProbeLength = 0
            AppState.ero(AppState.ProbePath, AppState.ProbeLength)
            AppState.ProbePath = StringTable2.awk(858379716)
            CfrominputFile = 0
            AppState.ero(AppState.ProbePath, CfrominputFile)

            If AppState.ProbeLength = CfrominputFile Then INFILE = True
            If INFILE = False Then
                If AppState.ekw = 1 Then AppState.ProbePath = StringTable2.awk(858379705) Else AppState.ProbePath = StringTable2.awk(858379425)
            Else
                If AppState.ekw = 1 Then AppState.ProbePath = StringTable2.awk(858380233) Else AppState.ProbePath = StringTable2.awk(858379795)
            End If

            D7 = AppState.glf(AppState.ProbePath)
            tableKey = StringTable2.awk(858406757)
            ' The table goes to ern through the Object variable D5 and is taken back from it, so
            ' whatever ern leaves in D5 replaces the local reference.
            D5 = D7
            AppState.ern(D5, tableKey)
            D7 = D5
            AppState.ProbePath = StringTable2.awk(858384725)
            AppState.erv(AppState.ProbePath)
            dstaksieto = D7.Rows.Count
            ' Labels are 1-based, matching column numbers in D1. If copying fails, the error is
            ' shown and the entries not yet copied stay Nothing.
            ReDim AppState.emy(dstaksieto)

            Try
                For j As Integer = 0 To D7.Rows.Count - 1
                    AppState.emy(j + 1) = CStr(D7.Rows(j).Item(0))
                Next j
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
            End Try

            If dstaksieto <> 0 Then Ufound = dstaksieto
            If Ufound > 250 Then Ufound = dstaksieto

            ' D1 rows hold a 1-based column number in item 0 and a 1-based row number in item 1.
            ' Item 2 holds the weight read when eqr is off.
            If AppState.eqr Then
                AppState.ProbePath = StringTable2.awk(857739564)
                D1 = AppState.glf(AppState.ProbePath)
            Else
                AppState.ProbePath = StringTable2.awk(858383447)
                D1 = AppState.glf(AppState.ProbePath)
            End If

            RowsNum = D1.Rows.Count
        Else ' FILE _txw.MAT (full)
            AppState.erw(StringTable2.awk(858406782))

            ' This branch doubles the setting (1 gives 2, up to 5 gives 10) and writes it back to
            ' elr(16) before the default applies. An unmatched value therefore stores 0 there,
            ' while the local Fminimum becomes 2.
            Select Case AppState.elr(16)
                Case 1 : Fminimum = 2
                Case 2 : Fminimum = 4
                Case 3 : Fminimum = 6
                Case 4 : Fminimum = 8
                Case 5 : Fminimum = 10
            End Select

            AppState.elr(16) = Fminimum
            If Fminimum = 0 Then Fminimum = 2

            AppState.erw(StringTable2.awk(858385407))
            AppState.ProbePath = StringTable2.awk(858385358)
            AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(858385079) + CStr(Fminimum) + StringTable2.awk(858385895)
            AppState.erv(AppState.ProbePath)

            AppState.ProbePath = StringTable2.awk(858385857)
            AppState.ProbeLength = 0
            AppState.erq(AppState.ProbePath, AppState.ProbeLength)

            ' The accepted range here is 100..300000. On failure the form is closed, ReadMode is
            ' set to 69 and the method returns.
            If AppState.ProbeLength < 100 Or AppState.ProbeLength > 300000 Then
                FormHost.glu().gnt().Close()
                MsgBox(AppState.Messages(1387) & StringTable2.awk(858405921) & Str(AppState.ProbeLength) & StringTable2.awk(857739302) & Str(300000) & StringTable2.awk(858385804) & AppState.Messages(750), MsgBoxStyle.Exclamation, StringTable2.awk(858396743))
                AppState.ReadMode = 69
                Exit Sub
            End If

            AppState.erw(StringTable2.awk(858434248))
            AppState.ProbePath = StringTable2.awk(858385813)
            AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(858385496)
            AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(858385416)
            AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(858385654)
            AppState.glf(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(858385538)
            D3 = AppState.glf(AppState.ProbePath)
            ' Each D3 row gets its 1-based position in the added column before ern stores the
            ' table.
            D3.Columns.Add(StringTable2.awk(858420900))

            For j As Integer = 0 To D3.Rows.Count - 1
                D3.Rows(j).Item(StringTable2.awk(858420900)) = j + 1
            Next

            temporaryData = StringTable2.awk(858434248)
            D5 = D3
            AppState.ern(D5, temporaryData)
            D3 = D5
            AppState.erw(StringTable2.awk(858406782))
            AppState.ProbePath = StringTable2.awk(858386256)
            AppState.erv(AppState.ProbePath)
            AppState.erw(StringTable2.awk(858434248))
        End If

        ' In this setup Ufound keeps the CountRows result. D1, the row count in uklett and the
        ' trimmed labels in emy are loaded afresh.
        If AppState._isLocked Then
            AppState.ProbePath = StringTable2.awk(858384152)
            D1 = AppState.glf(AppState.ProbePath)
            RowsNum = D1.Rows.Count
            AppState.erw(StringTable2.awk(858385407))
            AppState.ProbePath = StringTable2.awk(858385857)
            AppState.ProbeLength = 0
            AppState.erq(AppState.ProbePath, AppState.ProbeLength)
            uklett = CInt(AppState.ProbeLength)
            AppState.ProbePath = StringTable2.awk(857739324)
            D10 = AppState.glf(AppState.ProbePath)
            dstaksieto = D10.Rows.Count
            ReDim AppState.emy(dstaksieto)

            For j As Integer = 1 To dstaksieto
                AppState.emy(j) = Trim(CStr(D10.Rows(j - 1).Item(0)))
            Next j
        End If

        ' ---------------------------------------------------
        Dim RowCnt(RowsNum - 1) As Integer, WVet(RowsNum - 1) As Double, ColBeg(Ufound), ColCnt(Ufound), ColLen(Ufound) As Integer

        ' RowCnt and WVet hold one entry per nonzero cell. ColBeg, ColCnt and ColLen have Ufound+1
        ' slots, indexed by column number.
        If AppState.eqr Then
            Imax = Ufound
            Dim Sij(Imax, Imax) As Integer

            ' A row is paired only with the next 2000 rows, and pairing stops at the first row
            ' with a different item 1, so D1 must be grouped by item 1. For example, rows
            ' (5,7),(9,7),(5,8) add one to Sij(5,9), and the scan from row 0 stops at row 2.
            Dim WMAX As Short = 2000
            Dim cutoff(Imax) As Integer
            RowsNum = D1.Rows.Count
            Dim It(RowsNum - 1), JVet(RowsNum - 1) As Long

            For i As Integer = 0 To RowsNum - 1
                It(i) = CLng(D1.Rows(i).Item(0)) : JVet(i) = CLng(D1.Rows(i).Item(1))
            Next i

            Dim Ii As Integer = 0, Ij As Integer = 0
            Try
                For i As Integer = 0 To RowsNum - 1
                    Ii = CInt(It(i)) : cutoff(Ii) = cutoff(Ii) + 1

                    For j As Integer = 1 To WMAX
                        If i + j <= RowsNum - 1 Then
                            If JVet(i + j) = JVet(i) Then
                                Ij = CInt(It(i + j)) : Sij(Ii, Ij) = Sij(Ii, Ij) + 1
                            Else
                                Exit For
                            End If
                        End If
                    Next j
                Next i
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            ' This in-place pass and the copy below leave each off-diagonal pair at the sum of
            ' both directions. For example, a(1,2)=3 and a(2,1)=1 end as 4 in both cells. Diagonal
            ' cells end doubled.
            For i As Integer = 1 To Imax
                For j As Integer = 1 To Imax
                    Sij(i, j) = Sij(i, j) + Sij(j, i)
                Next j
            Next i

            RowsNum = 0

            ' The count includes diagonal cells, but the fill below skips them. The arrays can
            ' therefore be longer than needed, and RowsNum is reset afterwards to the number
            ' actually written.
            For i As Integer = 1 To Imax
                For j As Integer = 1 To Imax
                    If Sij(i, j) <> 0 Then
                        RowsNum = RowsNum + 1
                    End If

                    Sij(j, i) = Sij(i, j)
                Next j
            Next i

            ReDim It(RowsNum - 1), JVet(RowsNum - 1)
            Dim TempW(RowsNum - 1) As Object
            Dim vj3 As Long = 0

            ' Cells are written in order of the first index, so each column's entries are
            ' contiguous, as the ColBeg offsets require.
            For i As Integer = 1 To Imax
                For j As Integer = 1 To Imax
                    If i <> j And Sij(i, j) >= 1 Then
                        It(vj3) = i
                        JVet(vj3) = j
                        TempW(vj3) = Sij(i, j)
                        vj3 = vj3 + 1
                    End If
                Next j
            Next i

            RowsNum = CInt(vj3)
            ' Shrinking Sij and dropping D1 release the dense matrix and source table before the
            ' decomposition.
            ReDim Sij(1, 1)
            D1 = Nothing

            ReDim RowCnt(RowsNum - 1)
            ReDim WVet(RowsNum - 1)
            Dim LogW(Ufound) As Double

            AppState.ProbePath = StringTable2.awk(857739512) ' LOG_wrdA
            D11 = AppState.glf(AppState.ProbePath)

            ' LogW is 1-based by column number and is read from item 1 of each D11 row.
            For i As Integer = 0 To D11.Rows.Count - 1
                LogW(i + 1) = CDbl(D11.Rows(i).Item(1))
            Next i

            For i As Integer = 0 To RowsNum - 1
                ColCnt(It(i)) += 1
                RowCnt(i) = CInt(JVet(i) - 1)
                ' Each count is divided by the geometric mean of the two LogW values. For example,
                ' a count of 4 with LogW values 4 and 9 gives 4/(2*3)=0.667.
                WVet(i) = TempW(i) / (Sqrt(LogW(It(i))) * Sqrt(LogW(JVet(i))))
            Next i

            ' ColBeg(j) is the running total of ColCnt(1..j), so column j (0-based) covers entries
            ' ColBeg(j) to ColBeg(j+1)-1. For example, ColCnt(1)=2 and ColCnt(2)=3 give ColBeg 0,
            ' 2, 5.
            ColBeg = New Integer(Ufound) {}
            ColBeg(0) = 0

            For j As Integer = 1 To Ufound - 1
                If j = 1 Then
                    ColBeg(j) = ColCnt(j)
                Else
                    ColBeg(j) = ColCnt(j) + ColBeg(j - 1)
                End If
            Next j

            ColBeg(Ufound) = RowsNum
            Dim TempLetSq(Ufound) As Single
            Imax = Ufound
            icm = Ufound
            AppState.erw(StringTable2.awk(858434276))

            ' Each column is scaled to unit length. A NaN result, as from 0/0 when a column's
            ' squares sum to zero, becomes 0.0005.
            Try
                For j As Integer = 0 To Imax - 1
                    For i As Integer = ColBeg(j) To ColBeg(j + 1) - 1
                        TempLetSq(j) = TempLetSq(j) + WVet(i) ^ 2
                    Next i
                Next j

                For j As Integer = 0 To Imax - 1
                    For i As Integer = ColBeg(j) To ColBeg(j + 1) - 1
                        WVet(i) = WVet(i) / Sqrt(TempLetSq(j))
                        If Double.IsNaN(WVet(i)) Then WVet(i) = 0.0005
                    Next i
                Next j
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
            End Try
        End If

        ' When eqr is off, D1 is already in column order and supplies the triplets directly.
        If Not AppState.eqr Then
            If AppState._isLocked Then
                For j As Integer = 0 To D1.Rows.Count - 1
                    ColCnt(CInt(D1.Rows(j).Item(0))) += 1
                    RowCnt(j) = CInt(D1.Rows(j).Item(1) - 1)
                    WVet(j) = CDbl(D1.Rows(j).Item(2))
                Next j
            Else
                For j As Integer = 0 To D1.Rows.Count - 1
                    ColCnt(CInt(D1.Rows(j).Item(0))) += 1
                    ' Without the lock every cell starts at weight 1, so only the log factor and
                    ' the normalisation shape the weights.
                    RowCnt(j) = CInt(D1.Rows(j).Item(1) - 1) : WVet(j) = 1
                Next j
            End If

            ColBeg = New Integer(Ufound) {}
            ColBeg(0) = 0

            For j As Integer = 1 To Ufound - 1
                If j = 1 Then
                    ColBeg(j) = ColCnt(j)
                Else
                    ColBeg(j) = ColCnt(j) + ColBeg(j - 1)
                End If
            Next j

            ColBeg(Ufound) = RowsNum
            Dim cf(Ufound) As Single
            Imax = Ufound

            For j As Integer = 0 To Imax - 1
                ColLen(j) = ColBeg(j + 1) - ColBeg(j)
            Next j

            ' Each weight is scaled by ln(rows/entries in its column) and then normalised per
            ' column. For example, 1000 rows and a column with 10 entries give ln(100), about
            ' 4.605.
            icm = uklett
            Try
                For j As Integer = 0 To Imax - 1
                    For i As Integer = ColBeg(j) To ColBeg(j + 1) - 1
                        WVet(i) = WVet(i) * Log(icm / ColLen(j))
                        cf(j) = cf(j) + WVet(i) ^ 2
                    Next i
                Next j

                For j As Integer = 0 To Imax - 1
                    For i As Integer = ColBeg(j) To ColBeg(j + 1) - 1
                        WVet(i) = WVet(i) / Sqrt(cf(j))
                        If Double.IsNaN(WVet(i)) Then WVet(i) = 0.0005
                    Next i
                Next j
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
            End Try

            ' The normalised weights are written back into item 2 of D1 in the same row order.
            For i As Integer = 0 To D1.Rows.Count - 1
                D1.Rows(i).Item(2) = WVet(i)
            Next i
        End If

        ' CTF has 22 slots, and wa has one row per axis and icm+1 columns. epu is resized to axes
        ' by Imax+1 before the call.
        AppState.ComponentCount = 21
        Dim CTF(AppState.ComponentCount) As Double
        Dim wa(AppState.ComponentCount - 1, icm) As Double
        AppState.elp = 222
        ReDim AppState.epu(AppState.ComponentCount - 1, Imax)

        ' ayp receives Imax columns, icm rows and RowsNum nonzero entries. The code below reads
        ' CTF(0..20) as per-axis values, wa(axis, row) for rows 0..icm-1, and epu(axis, column)
        ' for columns 0..Imax-1. elp holds 222 only while ayp runs.
        Calculator.ayp(Imax, icm, RowsNum, RowCnt, ColBeg, WVet, CTF, wa)
        AppState.elp = 0

        ' CREATE row (text unit) Coordinates on Principal Axes
        ' At least 21 slots, one for each computed eigenvalue, also for a vocabulary of fewer words.
        Dim Jdecide(Max(Ufound, AppState.ComponentCount) - 1) As Double
        ' The eigenvalues past axis 21 are extrapolated as a straight line that falls from the
        ' last computed one to zero at index Ufound-1. For example, CTF(20)=0.5 and Ufound=121
        ' give ads=0.5/100=0.005. Only Ufound above 21, where the divisor is positive, uses ads.
        ads = CTF(AppState.ComponentCount - 1) / (Ufound - 1 - (AppState.ComponentCount - 1))
        ilp = AppState.ComponentCount - 1
        XSUM = 0.0
        For i As Integer = 0 To ilp
            Jdecide(i) = CTF(i) : XSUM += Jdecide(i)
        Next i

        ' This loop runs only when Ufound is above 21.
        For j As Integer = ilp + 1 To Ufound - 1
            Jdecide(j) = Jdecide(j - 1) - ads : XSUM += Jdecide(j)
        Next j

        ' Percentages are taken over the sum of computed plus extrapolated values, so with more
        ' than 20 words the 20 listed shares add up to less than 100.
        For i As Integer = 0 To Ufound - 1
            Jdecide(i) = (Jdecide(i) / XSUM) * 100.0
        Next i

        AppState.erw(StringTable2.awk(858393557))
        AppState.ProbePath = StringTable2.awk(858393513)
        AppState.erv(AppState.ProbePath)

        ' Table of Eigenvalue, Eigen%, cumulative Eigen%
        Dim D9 As New System.Data.DataTable

        With D9
            .Columns.Add(StringTable2.awk(858393204))
            .Columns.Add(StringTable2.awk(858393155))
            .Columns.Add(StringTable2.awk(858393167))
        End With

        ' Only axes 1 to 20 get rows, so CTF(20) enters only the extrapolation and the sum.
        For i As Integer = 1 To AppState.ComponentCount - 1
            rx = D9.NewRow
            rx.Item(StringTable2.awk(858393204)) = i
            rx.Item(StringTable2.awk(858393155)) = CTF(i - 1)
            rx.Item(StringTable2.awk(858393167)) = Format(Jdecide(i - 1), StringTable2.awk(858392567))
            D9.Rows.Add(rx)
        Next i

        longd = StringTable2.awk(858393557) : D5 = D9 : AppState.ern(D5, longd) : D9 = D5

        Dim D6 As New System.Data.DataTable
        hm = AppState.ComponentCount
        ' The rows below fill two named columns plus one column per axis, named by a fixed prefix
        ' and the axis number from 1 to 21.
        AppState.AddNumberedColumns(D6, hm, StringTable2.awk(858406022))

        Dim VIDD(icm) As String

        ' When eqr is set it overrides the lock-based choice of label table.
        If AppState._isLocked Then
            AppState.ProbePath = StringTable2.awk(857740068)
        Else
            AppState.ProbePath = StringTable2.awk(857740262)
        End If

        If AppState.eqr Then AppState.ProbePath = StringTable2.awk(857740249)
        D12 = AppState.glf(AppState.ProbePath)

        For i As Integer = 0 To D12.Rows.Count - 1
            ' Str puts a leading space before non-negative numbers. VIDD has icm+1 slots, and
            ' slots past D12's rows stay Nothing.
            VIDD(i) = Str(D12.Rows(i).Item(0))
        Next i

        For i As Integer = 0 To icm - 1
            rx1 = D6.NewRow
            rx1.Item(StringTable2.awk(858394088)) = VIDD(i)
            rx1.Item(StringTable2.awk(858394103)) = StringTable2.awk(858394050)

            For jj As Integer = 0 To AppState.ComponentCount - 1
                ' Coordinates are rounded to 5 decimals, then formatted with an empty format
                ' string.
                rx1.Item(StringTable2.awk(858394056) + CStr(jj + 1)) = Format(Round(wa(jj, i), 5), String.Empty)
            Next jj
            D6.Rows.Add(rx1)
        Next i

        rowsKey = StringTable2.awk(858406022) : D5 = D6 : AppState.ern(D5, rowsKey) : D6 = D5

        Dim D8 As New System.Data.DataTable
        hm = AppState.ComponentCount
        AppState.AddNumberedColumns(D8, hm, StringTable2.awk(858393876))

        AppState.erw(StringTable2.awk(858406037))
        AppState.ProbePath = StringTable2.awk(857740181)
        AppState.erv(AppState.ProbePath)

        Dim dt2 As New System.Data.DataTable
        dt2.Columns.Add(StringTable2.awk(858395803))
        dt2.Columns.Add(StringTable2.awk(858394493))
        ' bos(j) sums |coordinate| times CTF over all 21 axes. Each term is formatted with a fixed
        ' format before being added. For example, coordinates 0.2 and -0.1 with CTF 0.5 and 0.3
        ' contribute 0.1+0.03=0.13.
        Dim bos(Imax) As Double
        For j As Integer = 0 To Imax - 1
            rx2 = D8.NewRow
            rx2.Item(StringTable2.awk(858394088)) = Trim(AppState.emy(j + 1))
            rx2.Item(StringTable2.awk(858394103)) = StringTable2.awk(858390850)

            For i As Integer = 0 To AppState.ComponentCount - 1
                rx2.Item(StringTable2.awk(858394056) + CStr(i + 1)) = Format(Round(AppState.epu(i, j), 5), String.Empty)
                bos(j) += Format(Abs(AppState.epu(i, j)) * CTF(i), StringTable2.awk(858393088))
            Next i

            D8.Rows.Add(rx2)
        Next j

        wordsKey = StringTable2.awk(858393876) : D5 = D8 : AppState.ern(D5, wordsKey) : D8 = D5

        ' Each dt2 row pairs a trimmed column label from emy with its sum from bos, in column
        ' order.
        For j As Integer = 0 To Imax - 1
            rw = dt2.NewRow
            rw.Item(StringTable2.awk(858395803)) = Trim(AppState.emy(j + 1))
            rw.Item(StringTable2.awk(858394493)) = bos(j)
            dt2.Rows.Add(rw)
        Next j

        sumKey = StringTable2.awk(858406037) : D5 = dt2 : AppState.ern(D5, sumKey) : dt2 = D5

        ' .........................................................
    End Sub

End Module
