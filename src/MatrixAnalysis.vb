' Turns a square word co-occurrence table into a two-dimensional map. RunAnalysis loads the counts
' and converts them into a chosen similarity measure, with its complement as a dissimilarity. It
' exports edge, matrix and mean-association tables, then row-standardizes the dissimilarities and
' takes Euclidean distances between rows. OptimizeLayout fits 2-D coordinates to those distances
' by iteratively lowering a Sammon-type stress, and WriteMatrixTable centers them on each axis and
' writes them out. The text report lives in the shared AppState.CsvBuffer: OptimizeLayout replaces
' it, WriteMatrixTable appends to it, and RunAnalysis saves and clears it, so this call order is
' required.
Imports System.IO
Imports System.Text

Module MatrixAnalysis
    ''' <summary>
    ''' Loop counters and working values are module-level and shared by all three methods, so a
    ''' method called inside another's loop over i, j or k would overwrite that loop's counter;
    ''' every call here is made outside such loops.
    ''' </summary>
    Dim i, j, k, Total, RowCount, ColumnCount, NumDimensioni As Integer
    Dim MaxIterazioni, Iterazione As Long
    Dim Stress, Tolleranza, Gradiente, Hessiano, Delta As Double
    ''' <summary>
    ''' These are Single, unlike the Double gradient sums, so each per-pair term in OptimizeLayout
    ''' is computed at single precision.
    ''' </summary>
    Dim ProdottoDist, DiffCoord, ErroreDist, DiffQuadrato As Single
    Dim CellText As String

    ''' <summary>
    ''' nome is used only in the output file name. The co-occurrence table must be square: each row
    ''' holds a word in column 0 and its counts against every word in columns 1 to Total.
    ''' </summary>
    Public Sub RunAnalysis(ByRef nome As String)
        Dim dbt As Integer
        AppState.ProbePath = StringTable2.getLabel(858451667)
        Dim nomeFile, percorso, tipoMatrice, NomeGrafico As String
        Dim MatriceIniziale(,), matriceDiss(,), matriceDistanze(,), Coordinate(,) As Single
        Dim nomiVariabili() As String
        Dim SommaRiga(), ConteggioParoleRiga() As Single
        Dim sommaDiss() As Double
        Dim table2 As DataTable

        '************ Select Case Tipo matrice
        'matrice di co-occorrenze, matrici di associazione: 
        'Jaccard, Ochiai, Kulczyński, Mutual Information, Phi
        'matrice di dissimilarità: 1 - matrice di similarità
        Dim tableParole As DataTable = AppState.GF_SQLtable(AppState.ProbePath)
        Total = tableParole.Rows.Count
        RowCount = Total
        ColumnCount = Total
        ' Sized 0..Total in both dimensions, so word r of the table sits at index r+1 and row and
        ' column 0 stay unused; the diagonal is never filled and stays 0.
        ReDim MatriceIniziale(RowCount, ColumnCount)
        ReDim nomiVariabili(RowCount)
        ReDim matriceDiss(RowCount, ColumnCount)

        Try
            For i = 0 To Total - 1
                nomiVariabili(i + 1) = tableParole.Rows(i).Item(0)
                For j = 1 To Total
                    ' An exception here, such as a missing column, shows a message and leaves
                    ' every cell not yet read at 0.
                    If Not i + 1 = j Then MatriceIniziale(i + 1, j) = tableParole.Rows(i).Item(j)
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ReDim ConteggioParoleRiga(Total)
        table2 = New DataTable
        If AppState.USER_Tipo_Caratteristiche = 0 Then
            AppState.ProbePath = StringTable2.getLabel(857960653)
        Else
            AppState.ProbePath = StringTable2.getLabel(857961342)
        End If

        table2 = AppState.GF_SQLtable(AppState.ProbePath)

        ' Row i of this second table must be the same word as row i of the co-occurrence table,
        ' because its column 1 becomes the total n for word i+1 used by every measure below; dbt
        ' accumulates the grand total for the Mutual Information case.
        For i = 0 To Total - 1
            ConteggioParoleRiga(i + 1) = table2.Rows(i).Item(1)  ' Documenti TOTALI in cui compare ogni parola
            dbt += ConteggioParoleRiga(i + 1)  'somma frequenza totale
        Next

        '**************************************************************************
        For i = 1 To Total
            For j = 1 To Total
                If Not i = j Then
                    ' Each off-diagonal count c becomes a similarity of c and the two word totals
                    ' ni and nj. With c=5, ni=20, nj=5: Ochiai 5/(√20·√5)=0.5, Dice 10/25=0.4,
                    ' Jaccard 5/(20+5−5)=0.25, Phi 25/100=0.25. A zero total yields a NaN or
                    ' infinite Single rather than an error.
                    Select Case AppState.USER_MatriceSimilarità
                        Case 1 'cosinus Ochiai
                            MatriceIniziale(i, j) = MatriceIniziale(i, j) / (Math.Sqrt(ConteggioParoleRiga(i)) * Math.Sqrt(ConteggioParoleRiga(j)))
                        Case 2 ' Dice
                            ' The two subtracted terms cancel the extra c's, so this equals
                            ' 2c/(ni+nj).
                            MatriceIniziale(i, j) = (2 * MatriceIniziale(i, j)) / (2 * MatriceIniziale(i, j) + ((ConteggioParoleRiga(j) - MatriceIniziale(i, j)) + (ConteggioParoleRiga(i) - MatriceIniziale(i, j))))
                        Case 3 ' Jaccard
                            MatriceIniziale(i, j) = MatriceIniziale(i, j) / (ConteggioParoleRiga(i) + (ConteggioParoleRiga(j) - MatriceIniziale(i, j)))
                        Case 4 ' Kulczynski
                            ' The mean of c/ni and c/nj, so the example values give (0.25+1)/2=0.625.
                            MatriceIniziale(i, j) = (MatriceIniziale(i, j) / ConteggioParoleRiga(i) + MatriceIniziale(i, j) / ConteggioParoleRiga(j)) / 2
                        Case 5
                            MatriceIniziale(i, j) = MatriceIniziale(i, j) / ReportBuilder.SimilarityDenominator(ConteggioParoleRiga(i), ConteggioParoleRiga(j))
                        Case 6 ' Mutual Information
                            If MatriceIniziale(i, j) > 0 Then
                                ' Normalized pointwise mutual information in base 2:
                                ' log2(p_ij/(p_i·p_j)) divided by −log2(p_ij), each p being a
                                ' count over dbt. With dbt=100, c=10, ni=20, nj=25 the ratio
                                ' 0.1/0.05=2 gives 1, divided by 3.32 gives about 0.30. Negative
                                ' results are clamped to 0, and zero counts stay 0, giving
                                ' dissimilarity 1.
                                MatriceIniziale(i, j) = Math.Log((MatriceIniziale(i, j) / dbt) / (ConteggioParoleRiga(i) / dbt * ConteggioParoleRiga(j) / dbt)) / Math.Log(2) / (-(Math.Log(MatriceIniziale(i, j) / dbt) / Math.Log(2)))
                                If MatriceIniziale(i, j) < 0 Then MatriceIniziale(i, j) = 0
                            End If
                        Case Else ' Phi
                            MatriceIniziale(i, j) = (MatriceIniziale(i, j) ^ 2) / (ConteggioParoleRiga(i) * ConteggioParoleRiga(j))
                    End Select
                    ' matriceDiss is not touched by the later NaN and symmetry pass on
                    ' MatriceIniziale.
                    matriceDiss(i, j) = 1 - MatriceIniziale(i, j)
                End If
            Next
        Next
        ' Calcola il coefficiente di correlazione
        If AppState.USER_MatriceSimilarità = 7 Then
            ' Option 7 also fell into Case Else above, so this measure starts from those values.
            ' The nested loop mirrors each upper-triangle cell into the lower one, and tot(i) is
            ' the sum of squares of the now symmetric row i.
            Dim tot() As Double
            ReDim tot(Total)
            For i = 1 To Total
                For j = 1 To Total
                    MatriceIniziale(j, i) = MatriceIniziale(i, j)
                    tot(i) = tot(i) + (MatriceIniziale(i, j)) ^ 2
                Next
            Next
            Dim matriceSommaQuadrati(,) As Double
            ReDim matriceSommaQuadrati(Total, Total)
            For i = 1 To Total
                For j = 1 To Total
                    ' Each row is scaled to unit length, so the dot products below are cosines
                    ' between rows; a row with tot(i)=0 gives NaN here.
                    matriceSommaQuadrati(i, j) = MatriceIniziale(i, j) / Math.Sqrt(tot(i))
                Next
            Next
            Dim matrice_01(,)
            ReDim matrice_01(Total, Total)
            For j = 1 To Total
                If j = Total Then Exit For
                ' Only pairs with k>j are filled, each a dot product of two unit rows, e.g. rows
                ' (0.6, 0.8) and (0.8, 0.6) give 0.96. matrice_01 has no declared type, so its
                ' untouched lower cells are Nothing and become 0 in the Single matrix; the later
                ' mirror pass restores the lower triangle.
                For k = j + 1 To Total
                    For i = 1 To Total
                        matrice_01(j, k) = matrice_01(j, k) + (matriceSommaQuadrati(j, i) * matriceSommaQuadrati(k, i))
                    Next
                Next
            Next
            For i = 1 To Total
                For j = 1 To Total
                    If i <> j Then
                        MatriceIniziale(i, j) = matrice_01(i, j)
                        matriceDiss(i, j) = 1 - MatriceIniziale(i, j)
                    End If
                Next
            Next
        End If
        '**************************************************************************
        NomeGrafico = StringTable2.getLabel(858434690)
        AppState.MessaggioTask(NomeGrafico)
        NomeGrafico = StringTable2.getLabel(858434219)
        AppState.MessaggioTask(NomeGrafico)
        ' The optional edge list covers each unordered pair once and keeps only similarities above
        ' 0.15; the diagonal is 0 and NaN compares false, so neither is listed. The file is
        ' exported only when more than three pairs pass.
        If AppState.OutputOptions(16) = 1 Then
            Try
                AppState.ProbePath = StringTable2.getLabel(857961220)
                AppState.GF_eseguiQuery(AppState.ProbePath)
                Dim tablenode As DataTable
                tablenode = New DataTable
                tablenode.Columns.Add(StringTable2.getLabel(858392332))
                tablenode.Columns.Add(StringTable2.getLabel(858392344))
                tablenode.Columns.Add(StringTable2.getLabel(857961362))
                tablenode.Columns.Add(StringTable2.getLabel(857961369))
                tablenode.Columns.Add(StringTable2.getLabel(858415271))
                tablenode.Columns.Add(StringTable2.getLabel(858508248))

                Dim FA As Single = 0
                Dim FA2 As Single = 0
                For i = 1 To Total
                    FA += 1
                    ' FA equals i at this point, so j starts on the diagonal.
                    For j = FA To Total
                        If MatriceIniziale(i, j) > 0.15 Then
                            Dim Rigatable31 As DataRow = tablenode.NewRow()
                            Rigatable31.Item(StringTable2.getLabel(858392332)) = nomiVariabili(i)
                            Rigatable31.Item(StringTable2.getLabel(858392344)) = nomiVariabili(j)
                            Rigatable31.Item(StringTable2.getLabel(857961362)) = i
                            Rigatable31.Item(StringTable2.getLabel(857961369)) = j
                            Rigatable31.Item(StringTable2.getLabel(858415271)) = MatriceIniziale(i, j)
                            Rigatable31.Item(StringTable2.getLabel(858508248)) = StringTable2.getLabel(858401974)
                            tablenode.Rows.Add(Rigatable31)
                            FA2 += 1
                        End If
                    Next
                Next
                If FA2 > 3 Then
                    AppState.ExportTableToFile(tablenode, StringTable2.getLabel(858434219))
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

        ' sostituisce i valori NaN con 0
        For i = 1 To Total
            ' Besides zeroing NaN, the assignment mirrors each cell into its transpose as i
            ' advances, so the matrix ends symmetric with upper-triangle values winning: if
            ' (1,2)=0.4 and (2,1)=0.3, both end as 0.4.
            For j = 1 To Total
                If Double.IsNaN(MatriceIniziale(i, j)) = True Then MatriceIniziale(i, j) = 0
                MatriceIniziale(j, i) = MatriceIniziale(i, j)
            Next
        Next
        '*************************************************************************
        ' (multidendrograms)
        Try
            AppState.ProbePath = StringTable2.getLabel(857961060)
            For i = 1 To Total - 1
                ' Every trimmed name is wrapped in the same two labels, with a different closing
                ' label after the last name, and the query runs before the matrix table is filled.
                AppState.ProbePath += StringTable2.getLabel(858416124) & Trim(nomiVariabili(i)) & StringTable2.getLabel(858481863)
            Next i
            AppState.ProbePath += StringTable2.getLabel(858416124) & Trim(nomiVariabili(Total)) & StringTable2.getLabel(858481879)
            AppState.GF_eseguiQuery(AppState.ProbePath)

            Dim tablenode As DataTable
            tablenode = New DataTable
            tablenode.Columns.Add(StringTable2.getLabel(858494920)) ' colheader
            ' One column per word name; a repeated name, or one equal to the header column's name,
            ' makes Columns.Add throw and the catch below skips the export.
            For i = 1 To Total
                Dim dati21 As DataColumn = New DataColumn()
                dati21.ColumnName = nomiVariabili(i)
                tablenode.Columns.Add(dati21)
            Next
            For i = 1 To Total
                Dim Rigadatagrid20 As DataRow = tablenode.NewRow()
                Rigadatagrid20.Item(StringTable2.getLabel(858494920)) = nomiVariabili(i)
                For j = 1 To Total
                    ' The diagonal cell is left empty rather than set to 0.
                    If Not i = j Then
                        Rigadatagrid20.Item(nomiVariabili(j)) = MatriceIniziale(i, j)
                    End If
                Next
                tablenode.Rows.Add(Rigadatagrid20)
            Next
            AppState.ExportTableToFile(tablenode, StringTable2.getLabel(858434690))

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        '-----------------------------------------------------------------
        If AppState.USER_Tipo_Caratteristiche = 1 Then
            ' For option 1, every nonzero cell becomes a (row word, column name, count) record;
            ' null cells are first written back into tableCooc as 0 so they drop out of the test.
            AppState.ProbePath = StringTable2.getLabel(858448342)
            Dim tableCooc As DataTable
            tableCooc = AppState.GF_SQLtable(AppState.ProbePath)
            Dim tableCoppie As DataTable
            tableCoppie = New DataTable
            tableCoppie.Columns.Add(StringTable2.getLabel(858417453))
            tableCoppie.Columns.Add(StringTable2.getLabel(858417465))
            tableCoppie.Columns.Add(StringTable2.getLabel(857960992))
            For i = 0 To tableCooc.Rows.Count - 1
                For j = 1 To tableCooc.Columns.Count - 1
                    If IsDBNull(tableCooc.Rows(i).Item(j)) Then tableCooc.Rows(i).Item(j) = 0
                    If Not i = j And tableCooc.Rows(i).Item(j) <> 0 Then
                        Dim rigaCoppia As DataRow = tableCoppie.NewRow()
                        rigaCoppia.Item(StringTable2.getLabel(858417453)) = tableCooc.Rows(i).Item(0)
                        rigaCoppia.Item(StringTable2.getLabel(858417465)) = tableCooc.Columns(j).ColumnName.ToString()
                        rigaCoppia.Item(StringTable2.getLabel(857960992)) = tableCooc.Rows(i).Item(j)
                        tableCoppie.Rows.Add(rigaCoppia)
                    End If
                Next
            Next
        End If

        NomeGrafico = StringTable2.getLabel(858434954)
        AppState.MessaggioTask(NomeGrafico)

        ' Matrice delle possibili associazioni
        ReDim SommaRiga(Total)
        ' SommaRiga(i) totals word i's similarity to all other words; the mean below divides by
        ' Total, so with Total=4 and a sum of 1.0 the value is 0.25.
        For i = 1 To Total
            For j = 1 To Total
                If Not i = j Then
                    SommaRiga(i) = SommaRiga(i) + MatriceIniziale(i, j)
                End If
            Next
        Next

        Try
            AppState.ProbePath = StringTable2.getLabel(857961004)
            AppState.GF_eseguiQuery(AppState.ProbePath)
            Dim tablePW As DataTable
            tablePW = New DataTable
            tablePW.Columns.Add(StringTable2.getLabel(858405189))
            tablePW.Columns.Add(StringTable2.getLabel(858475988))
            tablePW.Columns.Add(StringTable2.getLabel(858475941))
            ' Only the first two columns are filled; the third stays empty.
            For i = 1 To Total
                Dim rigaPW As DataRow = tablePW.NewRow()
                rigaPW.Item(StringTable2.getLabel(858405189)) = nomiVariabili(i)
                rigaPW.Item(StringTable2.getLabel(858475988)) = SommaRiga(i) / Total
                tablePW.Rows.Add(rigaPW)
            Next
            AppState.ExportTableToFile(tablePW, StringTable2.getLabel(858434954))
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ' stadardizzazione della matrice di dissimilarità per riga
        ReDim sommaDiss(Total)
        ' Each row of dissimilarities is scaled to sum to 1, e.g. 0, 0.5, 0.8, 0.7 becomes 0,
        ' 0.25, 0.4, 0.35; the zero diagonal adds nothing to the sum.
        For i = 1 To Total
            For j = 1 To Total
                sommaDiss(i) = sommaDiss(i) + matriceDiss(i, j)
            Next
        Next
        For i = 1 To Total
            For j = 1 To Total
                matriceDiss(i, j) = matriceDiss(i, j) / sommaDiss(i)
            Next
        Next

        ' distanze euclidee tra le righe
        NumDimensioni = 2
        ReDim Coordinate(Total, NumDimensioni)
        ReDim matriceDistanze(Total, Total)
        ' Two words end up close when their standardized rows are alike, that is, when they relate
        ' to all other words in the same way, even if they rarely co-occur; the result is
        ' symmetric with a zero diagonal.
        For i = 1 To Total
            For j = 1 To Total
                matriceDistanze(i, j) = 0
                For k = 1 To Total
                    matriceDistanze(i, j) = matriceDistanze(i, j) + (matriceDiss(i, k) - matriceDiss(j, k)) ^ 2
                Next
                matriceDistanze(i, j) = Math.Sqrt(matriceDistanze(i, j))
            Next
        Next

        tipoMatrice = StringTable2.getLabel(857961171)
        ' OptimizeLayout replaces CsvBuffer and fills Coordinate in place; WriteMatrixTable then
        ' appends to that buffer, so these two calls must stay in this order.
        OptimizeLayout(Total, NumDimensioni, matriceDistanze, Coordinate, tipoMatrice)
        WriteMatrixTable(Total, NumDimensioni, Coordinate, nomiVariabili)
        nomeFile = StringTable2.getLabel(858392686) & nome & StringTable2.getLabel(858391064)
        percorso = AppState.DirSav & AppState.ProfileName & nomeFile
        AppState.PrepareOutputFile(percorso)
        ' The buffer now holds both reports; it is written as UTF-8 and then cleared.
        File.WriteAllText(AppState.DirSav & AppState.ProfileName & nomeFile, AppState.CsvBuffer, Encoding.UTF8)
        AppState.LastOutputFile = AppState.DirSav & AppState.ProfileName & nomeFile
        AppState.CsvBuffer = Nothing
    End Sub

    ''' <summary>
    ''' Appends a header and one line per word to CsvBuffer and exports the same coordinates as a
    ''' table. coords is changed in place, so the caller's array ends centered. Only axes 1 and 2
    ''' are centered and exported, while the text loop writes numDim columns.
    ''' </summary>
    Public Sub WriteMatrixTable(ByRef n As Integer, ByRef dims As Integer, ByRef coords As Single(,), ByRef nomi As String())
        Dim tableCoord As DataTable
        Dim h As Integer
        Dim asse1(), asse2() As Double
        Dim numDim As Integer = dims
        AppState.CsvBuffer += StringTable2.getLabel(858391109)
        AppState.CsvBuffer += StringTable2.getLabel(858391109)
        AppState.CsvBuffer += StringTable2.getLabel(858391109)
        AppState.CsvBuffer += StringTable2.getLabel(857961183)
        AppState.CsvBuffer += StringTable2.getLabel(858391109)
        AppState.CsvBuffer += StringTable2.getLabel(858391109)
        AppState.CsvBuffer += StringTable2.getLabel(857961144)
        Dim media1, media2 As Single
        Dim riga As DataRow
        For h = 1 To numDim
            AppState.CsvBuffer = AppState.CsvBuffer & StringTable2.getLabel(858393217) & Trim(Str(h)) & StringTable2.getLabel(858393229)
        Next
        AppState.CsvBuffer += StringTable2.getLabel(858391109)
        AppState.CsvBuffer += StringTable2.getLabel(858393243)
        For h = 1 To numDim
            AppState.CsvBuffer += StringTable2.getLabel(858393968)
        Next
        AppState.CsvBuffer += StringTable2.getLabel(858391109)

        ReDim asse1(n - 1)
        ReDim asse2(n - 1)
        ' Copying into 0-based arrays keeps the unused row 0 of coords out of the values passed to
        ' ReportBuilder.Median.
        For i = 0 To n - 1
            asse1(i) = coords(i + 1, 1)
            asse2(i) = coords(i + 1, 2)
        Next
        media1 = ReportBuilder.Median(asse1)
        media2 = ReportBuilder.Median(asse2)

        ' centra le coordinate sulla mediana
        i = 0
        j = 0
        ' Each inner loop runs once; the value returned for each axis is subtracted from every
        ' point on that axis.
        For i = 1 To n
            For j = 1 To 1
                coords(i, 1) = coords(i, 1) - media1
            Next
        Next
        For i = 1 To n
            For j = 2 To 2
                coords(i, 2) = coords(i, 2) - media2
            Next
        Next

        AppState.MessaggioTask(StringTable2.getLabel(858434659))
        AppState.ProbePath = StringTable2.getLabel(857961105)
        AppState.GF_eseguiQuery(AppState.ProbePath)
        tableCoord = New DataTable
        tableCoord.Columns.Add(StringTable2.getLabel(858394103))
        tableCoord.Columns.Add(StringTable2.getLabel(858395803))
        tableCoord.Columns.Add(StringTable2.getLabel(858421684))
        tableCoord.Columns.Add(StringTable2.getLabel(858421633))
        For k = 1 To n
            riga = tableCoord.NewRow()
            riga.Item(StringTable2.getLabel(858394103)) = StringTable2.getLabel(858390850)
            riga.Item(StringTable2.getLabel(858395803)) = UCase(nomi(k))
            ' The name is padded with spaces and cut to 15 characters: "cat" gives 3 letters plus
            ' 12 spaces, and longer names are truncated.
            AppState.CsvBuffer += Left(nomi(k) & New String(" "c, 15), 15)
            For j = 1 To numDim
                ' Right(...,9) keeps the last nine characters of the prefix plus the formatted
                ' value, giving a fixed width when that text is long enough; characters beyond
                ' nine on the left are dropped.
                CellText = Right(StringTable2.getLabel(858393920) & Replace(Format(coords(k, j), StringTable2.getLabel(858393088)), StringTable2.getLabel(858393101), StringTable2.getLabel(858393109)), 9)
                AppState.CsvBuffer += CellText
            Next
            riga.Item(StringTable2.getLabel(858421684)) = coords(k, 1)
            riga.Item(StringTable2.getLabel(858421633)) = coords(k, 2)
            tableCoord.Rows.Add(riga)
            AppState.CsvBuffer += StringTable2.getLabel(858391109)
        Next
        AppState.ExportTableToFile(tableCoord, StringTable2.getLabel(858434659))
        AppState.CsvBuffer += StringTable2.getLabel(858391109)
        AppState.CsvBuffer += StringTable2.getLabel(858391109)
    End Sub

    ''' <summary>
    ''' Fits coords (1-based, n by dims) to target distances with a per-coordinate Newton-style step
    ''' on a Sammon-type stress. It writes the stress history into CsvBuffer and leaves the final
    ''' stress in AppState.LayoutStress.
    ''' </summary>
    Public Sub OptimizeLayout(ByRef n As Integer, ByRef dims As Integer, ByRef distanze As Single(,), ByRef coords As Single(,), ByRef tipo As String)
        Dim passo, sommaDist As Double
        Dim distCorrenti(,) As Single
        Dim distTarget(n, n) As Single
        ReDim distCorrenti(n, n)
        Dim stressStoria(120) As Double
        AppState.LayoutStress = 0
        MaxIterazioni = 100

        ' When tipo matches this label the input is used as the target distances directly;
        ' otherwise the targets are Euclidean distances between rows of the input.
        If tipo = StringTable2.getLabel(858424489) Then
            For i = 1 To n
                For j = 1 To n
                    distTarget(i, j) = distanze(i, j)
                Next
            Next
        Else
            For i = 1 To n
                For j = 1 To n
                    distTarget(i, j) = 0
                    For k = 1 To n
                        distTarget(i, j) = distTarget(i, j) + (distanze(i, k) - distanze(j, k)) ^ 2
                    Next
                    distTarget(i, j) = Math.Sqrt(distTarget(i, j))
                Next
            Next
        End If

        ' coordinate iniziali
        For k = 1 To dims
            ' Start points lie on a diagonal line: with dims=2, point 3 starts at (3.33, 3.67), so
            ' neighbouring points start about 1.41 apart and no two coincide.
            For i = 1 To n
                coords(i, k) = i + k / (dims + 1)
            Next
        Next

        For i = 1 To n
            For j = 1 To n
                distCorrenti(i, j) = 0
                For k = 1 To dims
                    distCorrenti(i, j) = distCorrenti(i, j) + (coords(i, k) - coords(j, k)) * (coords(i, k) - coords(j, k))
                Next
                distCorrenti(i, j) = Math.Sqrt(distCorrenti(i, j))
            Next
        Next

        Tolleranza = 0.002
        Iterazione = 0
        passo = 0.5
        sommaDist = 0
        ' sommaDist, the sum of target distances over pairs i<j, normalizes the stress and stays
        ' fixed for the run.
        For i = 1 To n - 1
            For j = i + 1 To n
                sommaDist += distTarget(i, j)
            Next
        Next

        Do
            Iterazione += 1
            ' Coordinates are updated in place one at a time, but current distances are refreshed
            ' only after the whole sweep, so later points in a sweep pair new coordinates with old
            ' distances.
            For i = 1 To n
                For k = 1 To dims
                    Gradiente = 0
                    Hessiano = 0
                    For j = 1 To n
                        If j <> i Then
                            ' Pairs whose target or current distance is at most 0.001 are skipped,
                            ' keeping the division by their product away from zero.
                            If distTarget(i, j) <= 0.001 Then Continue For
                            If distCorrenti(i, j) <= 0.001 Then Continue For
                            DiffCoord = coords(i, k) - coords(j, k)
                            DiffQuadrato = DiffCoord * DiffCoord
                            ErroreDist = distTarget(i, j) - distCorrenti(i, j)
                            ProdottoDist = distTarget(i, j) * distCorrenti(i, j)
                            Gradiente += DiffCoord * ErroreDist / ProdottoDist
                            ' Only the magnitude of this sum is used, so the net move is
                            ' +0.5·Σ(diff·err/prod)/|H|: a pair whose target exceeds its current
                            ' distance pushes point i away from j, and one that is too far apart
                            ' pulls it closer.
                            Hessiano += 1.0 / ProdottoDist * (ErroreDist - DiffQuadrato / distCorrenti(i, j) * (1.0 + ErroreDist / distCorrenti(i, j)))
                        End If
                    Next
                    Gradiente = -Gradiente
                    Hessiano = Math.Abs(-Hessiano)
                    Delta = Gradiente / Hessiano
                    coords(i, k) = coords(i, k) - passo * Delta
                Next
            Next

            ' Both halves of the symmetric distance matrix are refreshed from the new coordinates
            ' before the stress is measured.
            For i = 1 To n - 1
                For j = i + 1 To n
                    distCorrenti(i, j) = 0
                    For k = 1 To dims
                        distCorrenti(i, j) = distCorrenti(i, j) + (coords(i, k) - coords(j, k)) * (coords(i, k) - coords(j, k))
                    Next
                    distCorrenti(i, j) = Math.Sqrt(distCorrenti(i, j))
                    distCorrenti(j, i) = distCorrenti(i, j)
                Next
            Next

            ' Stress is the sum of (target−current)²/target over pairs whose target exceeds 0.001,
            ' divided by sommaDist; targets 2 and 1 against currents 1.5 and 1 give (0.125+0)/3 ≈
            ' 0.042.
            Stress = 0
            For i = 1 To n - 1
                For j = i + 1 To n
                    If distTarget(i, j) > 0.001 Then
                        Stress += (distTarget(i, j) - distCorrenti(i, j)) * (distTarget(i, j) - distCorrenti(i, j)) / distTarget(i, j)
                    End If
                Next
            Next
            Stress /= sommaDist
            ' The loop stops at stress 0.002 or below, or after 100 iterations, so the iteration
            ' index always fits stressStoria, whose highest index is 120.
            stressStoria(Iterazione) = Stress
        Loop Until Stress <= Tolleranza Or Iterazione >= MaxIterazioni

        ' CsvBuffer is reset here, dropping any earlier content, then gets the first iteration's
        ' stress and those of iterations 10, 20 … 100; if the loop ended early, entries after the
        ' last iteration hold 0.
        AppState.CsvBuffer = StringTable2.getLabel(858391109)
        AppState.CsvBuffer = AppState.CsvBuffer & StringTable2.getLabel(857961784) & Replace(Format(stressStoria(1), StringTable2.getLabel(858393088)), StringTable2.getLabel(858393101), StringTable2.getLabel(858393109)) & StringTable2.getLabel(858391109)
        AppState.CsvBuffer += StringTable2.getLabel(858391109)
        For i = 10 To 100 Step 10
            AppState.CsvBuffer = AppState.CsvBuffer & StringTable2.getLabel(857961744) & Str(i) & StringTable2.getLabel(857961956) & Replace(Format(stressStoria(i), StringTable2.getLabel(858393088)), StringTable2.getLabel(858393101), StringTable2.getLabel(858393109)) & StringTable2.getLabel(858391109)
        Next
        ' The last computed stress is kept, not the lowest one seen.
        AppState.LayoutStress = stressStoria(Iterazione)
    End Sub

End Module
