' Builds analysis structures from pair tables. ComputeMatrixStatistics loads index-index-value
' triplets into a symmetric matrix and thresholds its lower triangle into empty and filled cells.
' It then measures runs of empty cells, producing run histograms, means, an entropy, a density and
' a slope. BuildIndexTables, BuildSparseIndex and BuildCorrelationIndex each pack entries into a
' compressed row layout: a row-start array plus parallel column (Causali) and value (Valore)
' arrays, returned ByRef. BuildSparseIndex and BuildCorrelationIndex end by shifting these arrays
' to 0-based indexing. ShowResults drives a progress form while it builds a table and runs a fixed
' sequence of commands.
Partial Module DataImportModule

    ''' <summary>
    ''' Divisor used by Normalize; ComputeMatrixStatistics sets it to 50 before its threshold pass,
    ''' so a raw value of 5 normalizes to 0.1.
    ''' </summary>
    Private FirstValue As Single

    Private SecondValue As Single

    Public Sub ComputeMatrixStatistics()
        Dim TDM As Double(,)
        Dim valore As Double
        Dim min_seq_diagonali As Integer
        Dim thres As Double
        Dim TDM_a_Uni As Double(,)
        Dim ultime_diagonali, min_seq_colonne As Integer
        Dim media_seq_diagonali, densita_finale, media_seq_colonne As Single
        Dim colors, seq_per_coppia, inverso_max_seq, entropia_log2, entropia_nat As Double
        Dim i As Integer
        Dim denominatore As Single
        Dim k, d, cx, rx As Integer
        Dim media_diagonali_finale, lunghezza_colonne As Double
        Dim max_seq_diag_finale, max_seq_diagonali As Integer
        Dim Differenza As Double
        Dim centro As Single
        Dim n_seq_diagonali, n_seq_colonne, dimensione_max_righe As Integer
        Dim distribuzione_diagonali As Integer()
        Dim Coppie_Vuote As Integer
        Dim distribuzione_colonne As Integer()
        ' VB array bounds are inclusive, so arrays built from 522 have slots 0 to 522, while the
        ' scans below stop at index 521.
        Dim dimensione_max_tdm As Integer = 522
        dimensione_max_righe = 522
        TDM = New Double(dimensione_max_tdm, dimensione_max_tdm) {}
        AppState.ProbePath = StringTable2.GetString(857811144)
        Dim rapporto_ricorrenza, densita_vuoti As Double
        Dim densita_diagonali As Single()
        Dim totale_diagonali As Integer
        Dim entropia2, entropiaN As Double
        Dim totale_colonne As Integer
        ' Each row is a triplet: two 1-based indices in columns 0 and 1 and a value in column 2.
        Dim triplette As DataTable = AppState.LoadTable(AppState.ProbePath)
        Dim Nrighe_Col_Trov As Integer
        Dim pendenza As Single
        Dim pendenza_finale, media_colonne_finale As Double
        Dim max_seq_colonne, max_seq_col_finale, valore_cella, diag, seq_diag As Integer
        Dim vuoti_diag As Single
        Dim seq_col As Integer
        Dim prob As Double

        For i = 0 To triplette.Rows.Count - 1
            ' The value is stored at both (a,b) and (b,a) after the shift to 0-based, keeping TDM
            ' symmetric; a later triplet for the same pair overwrites an earlier one, and unnamed
            ' cells stay 0.
            TDM(triplette.Rows(i)(0) - 1, triplette.Rows(i)(1) - 1) = triplette.Rows(i)(2)
            TDM(triplette.Rows(i)(1) - 1, triplette.Rows(i)(0) - 1) = triplette.Rows(i)(2)
        Next

        Coppie_Vuote = 0
        min_seq_diagonali = 2
        min_seq_colonne = 2
        TDM_a_Uni = New Double(dimensione_max_tdm, dimensione_max_tdm) {}

        Differenza = 1
        FirstValue = 50
        SecondValue = 0.013F

        colors = 255

        ' Count of strictly lower-triangle cells among the 522 scanned indices: 522*521/2 =
        ' 135981.
        Nrighe_Col_Trov = CInt(dimensione_max_tdm * (dimensione_max_tdm - 1) / 2)

        rx = 0
        cx = 0

        thres = 0.1
        valore = 0

        ' Only cells with cx >= rx are written; both run scans below read only strictly lower
        ' cells.
        While rx < dimensione_max_tdm
            cx = rx
            While cx < dimensione_max_tdm
                ' With thres at 0.1 the binary branch applies: a value of 4 normalizes to 0.08 and
                ' becomes 0 (empty), while 7 gives 0.14 and becomes 255.
                valore_cella = If(thres < 0, CInt(Normalize(CSng(TDM(cx, rx))) * colors / Differenza), If(Normalize(CSng(TDM(cx, rx))) <= thres, 0, 255))
                TDM_a_Uni(cx, rx) = valore_cella

                ' Main-diagonal cells are excluded, so Coppie_Vuote counts only empty pairs of
                ' distinct indices.
                If cx <> rx AndAlso valore_cella = 0 Then
                    Threading.Interlocked.Increment(Coppie_Vuote)
                End If

                Threading.Interlocked.Increment(cx)
            End While
            Threading.Interlocked.Increment(rx)
        End While

        ' Each histogram has 520 bins, and bin k counts runs of length k + 2, so the longest
        ' possible run (521 cells) lands in bin 519.
        distribuzione_diagonali = New Integer(Math.Min(dimensione_max_tdm, dimensione_max_righe) - min_seq_diagonali - 1) {}
        distribuzione_colonne = New Integer(dimensione_max_tdm - min_seq_colonne - 1) {}
        densita_diagonali = New Single(dimensione_max_tdm - 2) {}

        totale_diagonali = 0
        n_seq_diagonali = 0
        totale_colonne = 0
        n_seq_colonne = 0
        max_seq_diagonali = 0
        max_seq_colonne = 0
        entropia2 = 0
        entropiaN = 0
        media_seq_diagonali = 0
        media_seq_colonne = 0
        densita_finale = 0
        pendenza = 0

        If thres >= 0 Then
            diag = 0
            ' For a given diag, every cell (521 - i, diag - i) has first index minus second index
            ' equal to 521 - diag. Diag 0 is therefore the single corner cell, and diag 520 is the
            ' 521-cell line just below the main diagonal.
            While diag < dimensione_max_tdm - 1
                seq_diag = 0
                seq_col = 0
                vuoti_diag = 0
                i = 0
                While i <= diag
                    ' An empty cell extends the current run; a filled cell closes it, and the run
                    ' is recorded only if it reached min_seq_diagonali, so isolated empty cells
                    ' never enter the histogram.
                    If TDM_a_Uni(dimensione_max_tdm - 1 - i, diag - i) = 0 Then
                        Threading.Interlocked.Increment(seq_diag)
                        vuoti_diag += 1
                    Else
                        If seq_diag >= min_seq_diagonali Then
                            Threading.Interlocked.Increment(distribuzione_diagonali(seq_diag - min_seq_diagonali))
                            Threading.Interlocked.Increment(n_seq_diagonali)
                        End If
                        seq_diag = 0
                    End If

                    ' The same pass scans the cells with first index diag + 1 and second index 0
                    ' to diag, using the same run rules.
                    If TDM_a_Uni(diag + 1, i) = 0 Then
                        Threading.Interlocked.Increment(seq_col)
                    Else
                        If seq_col >= min_seq_colonne Then
                            Threading.Interlocked.Increment(distribuzione_colonne(seq_col - min_seq_colonne))
                            Threading.Interlocked.Increment(n_seq_colonne)
                        End If
                        seq_col = 0
                    End If

                    Threading.Interlocked.Increment(i)
                End While

                ' Share of empty cells on this diagonal, e.g. 3 empty cells out of the 5 on diag 4
                ' gives 0.6.
                densita_diagonali(diag) = vuoti_diag / (diag + 1)

                ' A run still open at the end of the line was never closed by a filled cell; it is
                ' flushed here so that it is still counted.
                If seq_diag >= min_seq_diagonali Then
                    Threading.Interlocked.Increment(distribuzione_diagonali(seq_diag - min_seq_diagonali))
                    Threading.Interlocked.Increment(n_seq_diagonali)
                End If
                If seq_col >= min_seq_colonne Then
                    Threading.Interlocked.Increment(distribuzione_colonne(seq_col - min_seq_colonne))
                    Threading.Interlocked.Increment(n_seq_colonne)
                End If

                Threading.Interlocked.Increment(diag)
            End While
        End If

        k = 0
        ' Bins are scanned upward, so max_seq_diagonali ends at the longest observed run, and
        ' totale_diagonali counts the empty cells lying inside counted runs.
        While k < distribuzione_diagonali.Length
            totale_diagonali = totale_diagonali + (k + min_seq_diagonali) * distribuzione_diagonali(k)
            If distribuzione_diagonali(k) > 0 Then
                media_seq_diagonali += CDbl(k + min_seq_diagonali) * distribuzione_diagonali(k)
                ' Each prob is a bin's share of all runs, e.g. 3 runs of length 2 and 1 of length
                ' 5 give 0.75 and 0.25. Only nonzero bins are visited, so Log never receives 0.
                prob = distribuzione_diagonali(k) / n_seq_diagonali
                entropia2 += prob * Math.Log(prob, 2)
                entropiaN += prob * Math.Log(prob)
            End If
            If distribuzione_diagonali(k) > 0 Then
                max_seq_diagonali = k + min_seq_diagonali
            End If
            Threading.Interlocked.Increment(k)
        End While

        k = 0
        While k < distribuzione_colonne.Length
            totale_colonne = totale_colonne + (k + min_seq_colonne) * distribuzione_colonne(k)
            If distribuzione_colonne(k) > 0 Then
                media_seq_colonne += CDbl(k + min_seq_colonne) * distribuzione_colonne(k)
            End If
            If distribuzione_colonne(k) > 0 Then
                max_seq_colonne = k + min_seq_colonne
            End If
            Threading.Interlocked.Increment(k)
        End While

        ' Negating the sums gives a non-negative entropy; the 0.75/0.25 example yields about 0.811
        ' bits.
        entropia2 = -entropia2
        entropiaN = -entropiaN

        ' With no runs the weighted sums stay 0, so skipping the division leaves the means at 0.
        If Not n_seq_diagonali = 0 Then
            media_seq_diagonali = media_seq_diagonali / n_seq_diagonali
        End If
        If Not n_seq_colonne = 0 Then
            media_seq_colonne = media_seq_colonne / n_seq_colonne
        End If

        ultime_diagonali = 10
        ' Indices 511 to 520 are the ten diagonals nearest the main diagonal, and densita_finale
        ' becomes their mean density.
        d = densita_diagonali.Length - ultime_diagonali
        While d < densita_diagonali.Length
            densita_finale += densita_diagonali(d)
            Threading.Interlocked.Increment(d)
        End While
        densita_finale = densita_finale / ultime_diagonali

        denominatore = 0
        ' Offsets (i+1) - 5 run from -4 to 5, so denominatore ends at 85. This is a least-squares
        ' slope over the last ten entries against densita_finale, scaled by 1000.
        centro = ultime_diagonali / 2
        i = 0
        While i < ultime_diagonali
            pendenza += ((i + 1) - centro) * (densita_diagonali(densita_diagonali.Length - ultime_diagonali + i) - densita_finale)
            denominatore += ((i + 1) - centro) * ((i + 1) - centro)
            Threading.Interlocked.Increment(i)
        End While
        ' If all ten densities are equal, every term is 0 and pendenza stays 0; densities that
        ' rise steadily toward the main diagonal give a positive value.
        pendenza *= 1000
        pendenza /= denominatore

        ' With 1000 run cells, 135981 cells and 2000 empty pairs, rapporto_ricorrenza is
        ' 1000*135981/(2000*2000), about 34.0.
        densita_vuoti = Coppie_Vuote / Nrighe_Col_Trov
        seq_per_coppia = totale_diagonali / Coppie_Vuote
        rapporto_ricorrenza = CDbl(totale_diagonali) * Nrighe_Col_Trov / (CDbl(Coppie_Vuote) * Coppie_Vuote)
        media_diagonali_finale = media_seq_diagonali
        max_seq_diag_finale = max_seq_diagonali
        ' NaN marks the reciprocal as undefined when no diagonal run was found.
        inverso_max_seq = If(max_seq_diagonali > 0, 1 / max_seq_diagonali, Double.NaN)
        entropia_log2 = entropia2
        entropia_nat = entropiaN
        pendenza_finale = pendenza
        lunghezza_colonne = totale_colonne / Coppie_Vuote
        max_seq_col_finale = max_seq_colonne
        media_colonne_finale = media_seq_colonne
    End Sub

    Private Function Normalize(e As Single) As Single
        Dim tn = e / FirstValue
        Return tn
    End Function

    ''' <summary>
    ''' WordFile rows hold (row number, column id, weight), must be sorted by row number, and the
    ''' first record must belong to row 1. Output is 1-based: entry j+1 holds the column id and
    ''' value, and ParoleInRiga(r) is the first entry of row r.
    ''' </summary>
    Public Sub BuildIndexTables(nRigaDoc As Integer, nParole As Integer, WordFile As DataTable, ByRef ParoleInRiga As Integer(), ByRef Causali As Integer(), ByRef Valore As Double())
        Dim fotoDoc As Integer = WordFile.Rows.Count
        Causali = New Integer(fotoDoc) {}
        Valore = New Double(fotoDoc) {}
        Dim nDocumenti_Parola As Integer()
        Dim nParole_Documento As Integer() = New Integer(nRigaDoc + 1) {}
        nDocumenti_Parola = New Integer(nParole + 1) {}
        Dim somma_quadrati As Single()
        Dim nNum_Parole_Vicine As Integer() = New Integer(nRigaDoc) {}
        ParoleInRiga = New Integer(nRigaDoc + 1) {}
        Try
            For j As Integer = 0 To fotoDoc - 1
                Causali(j + 1) = WordFile.Rows(j)(1)

                ' When AppState._isLocked is False, every weight becomes 1, so rows are normalized
                ' from presence alone.
                If Not AppState._isLocked Then
                    Valore(j + 1) = 1
                Else
                    Valore(j + 1) = WordFile.Rows(j)(2)
                End If

                nDocumenti_Parola(WordFile.Rows(j)(1)) += 1
                nParole_Documento(WordFile.Rows(j)(0)) += 1
                If j = 0 Then
                    ParoleInRiga(1) = 1
                Else
                    ' A row start is recorded only when the row number changes, e.g. row numbers
                    ' 1,1,2 give ParoleInRiga(1) = 1 and ParoleInRiga(2) = 3.
                    If WordFile.Rows(j)(0) <> WordFile.Rows(j - 1)(0) Then
                        ParoleInRiga(WordFile.Rows(j)(0)) = j + 1
                    End If
                End If
            Next

        Catch ex As Exception
            ' Errors are shown and then execution continues with whatever has been filled in.
            MessageBox.Show(ex.Message)
        End Try

        ' This end sentinel lets row r span ParoleInRiga(r) to ParoleInRiga(r + 1) - 1; in the
        ' 1,1,2 example with nRigaDoc 2 it is 4, so row 2 covers entry 3 only.
        ParoleInRiga(nRigaDoc + 1) = fotoDoc + 1

        ' Each row is scaled to unit Euclidean length, so two entries of 1 each become about
        ' 0.707.
        somma_quadrati = New Single(nRigaDoc) {}
        Try
            For r As Integer = 1 To nRigaDoc
                For c As Integer = ParoleInRiga(r) To ParoleInRiga(r + 1) - 1
                    somma_quadrati(r) += Valore(c) ^ 2
                Next
            Next

            For r As Integer = 1 To nRigaDoc
                For c As Integer = ParoleInRiga(r) To ParoleInRiga(r + 1) - 1
                    Valore(c) = Valore(c) / Math.Sqrt(somma_quadrati(r))
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Packs the positive cells of the 1-based square matrix csi into the compressed layout, then
    ''' shifts the layout to 0-based and scales each row to unit length.
    ''' </summary>
    Public Sub BuildSparseIndex(nRigaDoc As Integer, ByRef nDoc As Integer, ByRef csi As Long(,), ByRef Nriga As Integer(), ByRef Causali As Integer(), ByRef Valore As Double())
        nDoc = 0
        Dim i As Integer, j As Integer, actual As Integer
        Dim sumsq() As Single
        ' This first pass only counts nonzero cells, so Causali and Valore can be sized before
        ' they are filled.
        For i = 1 To nRigaDoc
            For j = 1 To nRigaDoc
                If Not csi(i, j) = 0 Then
                    nDoc += 1
                End If
            Next
        Next
        ReDim Causali(nDoc)
        ReDim Valore(nDoc)
        ReDim Nriga(nRigaDoc + 1)

        FileClose(2)
        i = 0
        j = 0
        actual = 0
        For i = 1 To nRigaDoc
            For j = 1 To nRigaDoc
                If csi(i, j) > 0 Then
                    actual += 1
                    ' A row holding a positive cell starts at its first such cell.
                    If Nriga(i) = 0 Then
                        Nriga(i) = actual
                    End If
                    Causali(actual) = j
                    Valore(actual) = csi(i, j)
                End If
            Next
            ' A row with no positive cell starts at the next free position, which gives it an
            ' empty range.
            If Nriga(i) = 0 Then
                Nriga(i) = actual + 1
            End If
        Next

        Nriga(nRigaDoc + 1) = actual + 1

        ' Moving every entry down one slot makes the arrays 0-based, and column ids are reduced by
        ' 1. The loop must run upward so that each source slot is read before it is overwritten.
        For i = 0 To nDoc - 1
            Causali(i) = Causali(i + 1) - 1
            Valore(i) = Valore(i + 1)
        Next

        ' E.g. csi(1,2)=3 and csi(2,1)=4 end as Causali 1,0 and Nriga 0,1,2, where Nriga(nRigaDoc)
        ' is the end sentinel.
        For i = 0 To nRigaDoc
            Nriga(i) = Nriga(i + 1) - 1
        Next

        ReDim sumsq(nRigaDoc)
        Try
            ' Row c now spans Nriga(c) to Nriga(c + 1) - 1, and each of its values is divided by
            ' the row's Euclidean norm.
            For c As Integer = 0 To nRigaDoc - 1
                For j = Nriga(c) To Nriga(c + 1) - 1
                    sumsq(c) += Valore(j) ^ 2
                Next
            Next

            For c As Integer = 0 To nRigaDoc - 1
                For j = Nriga(c) To Nriga(c + 1) - 1
                    Valore(j) = Valore(j) / Math.Sqrt(sumsq(c))
                    ' A zero norm gives 0/0 = NaN, which is replaced by 0.0005.
                    If Double.IsNaN(Valore(j)) Then
                        Valore(j) = 0.0005
                    End If
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Works like BuildSparseIndex, but each nonzero csi cell is first divided by the geometric
    ''' mean of two per-row totals read from a table, and the rows are not normalized afterwards.
    ''' </summary>
    Public Sub BuildCorrelationIndex(nRigaDoc As Integer, ByRef nDoc As Integer, ByRef csi As Long(,), ByRef Nriga As Integer(), ByRef Causali As Integer(), ByRef Valore As Double())
        AppState.ProbePath = StringTable2.GetString(857811075)
        Dim fileread As DataTable = AppState.LoadTable(AppState.ProbePath)
        Dim rownums() As Integer = New Integer(nRigaDoc) {}

        For FotoDoc As Integer = 0 To fileread.Rows.Count - 1
            ' The first column of record k becomes the total for 1-based row k + 1, so the table
            ' can hold at most nRigaDoc records, in row order.
            rownums(FotoDoc + 1) = fileread.Rows(FotoDoc)(0)
        Next

        Dim md(,) As Single
        nDoc = 0

        ReDim md(nRigaDoc, nRigaDoc)
        Dim i As Integer, j As Integer
        For i = 1 To nRigaDoc
            For j = 1 To nRigaDoc
                If Not csi(i, j) = 0 Then
                    nDoc += 1
                    ' E.g. a csi value of 6 with row totals 4 and 9 gives 6 / (2 * 3) = 1.
                    md(i, j) = csi(i, j) / (Math.Sqrt(rownums(i)) * Math.Sqrt(rownums(j)))
                End If
            Next
        Next

        ReDim Causali(nDoc)
        ReDim Valore(nDoc)
        ReDim Nriga(nRigaDoc + 1)

        FileClose(2)
        Dim nr As Integer = 0
        Dim nc As Integer = 0
        Dim ParoleDoc As Integer = 0

        For nr = 1 To nRigaDoc
            For nc = 1 To nRigaDoc
                ' The fill reads the scaled md matrix; the row starts, the sentinel and the
                ' 0-based shift follow the same steps as in BuildSparseIndex.
                If Not md(nr, nc) = 0 Then
                    ParoleDoc += 1
                    If Nriga(nr) = 0 Then
                        Nriga(nr) = ParoleDoc
                    End If
                    Causali(ParoleDoc) = nc
                    Valore(ParoleDoc) = md(nr, nc)
                End If
            Next
            If Nriga(nr) = 0 Then
                Nriga(nr) = ParoleDoc + 1
            End If
        Next

        Nriga(nRigaDoc + 1) = ParoleDoc + 1

        For i = 0 To nDoc - 1
            Causali(i) = Causali(i + 1) - 1
            Valore(i) = Valore(i + 1)
        Next
        For i = 0 To nRigaDoc
            Nriga(i) = Nriga(i + 1) - 1
        Next
    End Sub

    Public Sub ShowResults()
        Dim nRecord As Integer
        Dim titolo As String = UCase(AppState.Messages(1552))
        Dim intestazione As String = AppState.Messages(1553) & StringTable2.GetString(858282970)
        FormHost.Forms.ProgressForm.Text = AppState.Messages(1068)
        FormHost.Forms.ProgressForm.HeaderLabel.Text = titolo
        FormHost.Forms.ProgressForm.HeaderLabel.Visible = True
        FormHost.Forms.ProgressForm.MessageLabel.Text = intestazione & Str(AppState.elr(48)) & StringTable2.GetString(858361251) & UCase(AppState.Messages(219))
        FormHost.Forms.ProgressForm.MessageLabel.Visible = True
        FormHost.Forms.ProgressForm.InfoLabel.Visible = False
        FormHost.Forms.ProgressForm.FirstOption.Visible = False
        FormHost.Forms.ProgressForm.SecondOption.Visible = False
        FormHost.Forms.ProgressForm.ThirdOption.Visible = False
        FormHost.Forms.ProgressForm.OkButton.Visible = False
        FormHost.Forms.ProgressForm.ProgressIndicator.Visible = True
        FormHost.Forms.ProgressForm.Show()
        ' Refresh paints the form before the build steps below start.
        FormHost.Forms.ProgressForm.Refresh()
        AppState.VerifyInstallation()
        AppState.WriteStep(StringTable2.GetString(858434110))
        AppState.WriteStep(StringTable2.GetString(858424148))
        ' Modes below 3 build the co-occurrence table, and higher modes build the transition
        ' table. The mode is then reset to 1, so a later call takes the co-occurrence branch
        ' unless the mode is set again.
        If AppState.AnalysisMode < 3 Then
            ReportBuilder.BuildCoOccurrenceTable()
        Else
            ReportBuilder.BuildTransitionTable()
        End If
        AppState.AnalysisMode = 1
        FormHost.Forms.ProgressForm.Hide()
        AppState.ProbePath = StringTable2.GetString(858426761)
        AppState.RecordCount = 0
        ' RecordCount is cleared before CountRecords receives it, and is read back afterward.
        AppState.CountRecords(AppState.ProbePath, AppState.RecordCount)
        nRecord = CInt(AppState.RecordCount)
        AppState.WriteStep(StringTable2.GetString(858397675))
        ' The first command embeds AppState.elr(48) between two string-table parts. The four
        ' commands run in this order, and each is placed in AppState.ProbePath before ExecuteSql.
        AppState.ProbePath = StringTable2.GetString(857811838) & CStr(AppState.elr(48)) & StringTable2.GetString(857811892)
        AppState.ExecuteSql(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857811495)
        AppState.ExecuteSql(AppState.ProbePath)
        AppState.WriteStep(StringTable2.GetString(858429046))
        AppState.ProbePath = StringTable2.GetString(857811485)
        AppState.ExecuteSql(AppState.ProbePath)
        AppState.WriteStep(StringTable2.GetString(858397675))
        AppState.WriteStep(StringTable2.GetString(858434067))
        AppState.ProbePath = StringTable2.GetString(857811620)
        AppState.ExecuteSql(AppState.ProbePath)
    End Sub

End Module
