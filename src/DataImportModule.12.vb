' Loads a numeric matrix of records by variables, either from a fixed-width text export or from a
' DataTable, and writes it to a text file in the data folder. It then clusters the matrix by one
' of three methods chosen by AppState.use_multiple_columns. Mode 1 hands the matrix to
' CategoryCalculator and saves membership values in columns numbered 2 to 20, plus a table of
' Categorie values for each number. Mode 2 calls DataProcessor2. Mode 3 runs HDBSCAN, saves labels
' and outlier scores, and then switches the flag to 2, so the rest of the routine treats it as
' mode 2. Results move through AppState fields and named tables rather than return values, an
' early stop leaves AppState.ele False, and the routine ends by passing the matrix to
' WriteAnalysisReport.
Partial Module DataImportModule

    Public Sub RunClusterAnalysis()
        '-----------------------------------------------------
        Dim id(10000, 50) As Double
        Dim Profili(1000) As Object
        Dim generi As String
        Dim RecordCount, c, v, numero_record, nr As Integer
        Dim numero_riga As Long
        Dim Numero_di_cluster As Integer
        Dim NumberOfCategories As String
        Dim Categorie() As Double
        Dim membership(,) As Integer
        Dim scrivitab As String

        '--------------------------------
        ' for topic modeling
        '--------------------------------
        If AppState.topicmodeling_export = 1 Then
            FileClose(2)
            ' FileClose(2) releases anything still open on file number 2 first, because FileOpen
            ' throws if that number is already in use.
            FileOpen(2, AppState.fullpath_tm, Microsoft.VisualBasic.OpenMode.Input)

            Dim riga As String
            Dim testatab As String

            testatab = StringTable2.GetString(858287342)
            ' Lines are read until one starts with testatab; if no such line exists, LineInput
            ' throws at end of file.
            Do
                riga = LineInput(2)
            Loop While Left(riga, Len(testatab)) <> testatab

            ' elimina 3 righe
            riga = LineInput(2)
            riga = LineInput(2)
            riga = LineInput(2)

            ' Calcola Posizioni
            Dim pos, pos1 As Integer
            pos1 = InStr(1, riga, StringTable2.GetString(858287300))
            Do
                pos = InStr((pos1 + 1), riga, StringTable2.GetString(858287300))
                pos1 = pos
            Loop While pos <> 0

            ' riprende lettura
            riga = LineInput(2)

            ' nr counts data lines and numero_riga is the next id row, starting at 1; both advance
            ' together, so at exit nr equals numero_riga - 1.
            nr = 0
            numero_riga = 1
            Do
                riga = LineInput(2)
                ' A line shorter than 2 characters ends the data block; reaching end of file first
                ' makes LineInput throw instead.
                If Len(riga) < 2 Then Exit Do
                For c = 1 To AppState.total_variables
                    ' Each variable is a 9-character field starting at 7 + 9c, so c = 1 reads
                    ' characters 16 to 24 and c = 2 reads 25 to 33; Val yields 0 for a blank or
                    ' non-numeric field.
                    id(numero_riga, c) = Val(Mid(riga, 7 + c * 9, 9))
                Next
                nr = nr + 1
                numero_riga = numero_riga + 1
            Loop
            FileClose(2)
        Else
            Dim Variables_table As DataTable
            AppState.ProbePath = StringTable2.GetString(858287315)
            Variables_table = AppState.Frasi_e_Forme(AppState.ProbePath)

            nr = Variables_table.Rows.Count
            ' The flag decides which columns are copied. With 10 columns and False, columns 2 to 9
            ' become id columns 1 to 8. With True, columns 3 to 7 become id columns 1 to 5. Cells
            ' convert implicitly to Double, so a DBNull cell throws.
            If AppState.muovi_tabella_excel = False Then
                For c = 0 To Variables_table.Rows.Count - 1
                    For v = 2 To Variables_table.Columns.Count - 1
                        id(c + 1, v - 1) = Variables_table.Rows(c)(v)
                    Next
                Next
            Else
                For c = 0 To Variables_table.Rows.Count - 1
                    For v = 3 To Variables_table.Columns.Count - 3
                        id(c + 1, v - 2) = Variables_table.Rows(c)(v)
                    Next
                Next
            End If
        End If

        '%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%
        generi = AppState.DataFolder + StringTable2.GetString(858415475)
        ' The file is removed here and again inside the Try, and the writer opens in append mode,
        ' so the file holds only this run's lines when the removal succeeds.
        AppState.RemoveFile(generi)
        Dim iu As Integer
        Dim rrr As String

        Try
            Dim nome_file As String = AppState.DataFolder + StringTable2.GetString(858415475)
            Dim nome_da_rimuovere As String = nome_file
            AppState.RemoveFile(nome_da_rimuovere)
            Using generi_stream As New System.IO.StreamWriter(nome_file, True)
                iu = AppState.total_variables
                ' iu is the number of values written per record: total_variables, less 2 when
                ' muovi_tabella_excel is set.
                If AppState.muovi_tabella_excel Then iu = iu - 2

                ' The first line is the record count and iu joined by the separator. Each
                ' following line is one record, with every formatted value passed through a
                ' substring replacement and followed by the separator, so each line ends with a
                ' trailing separator.
                generi_stream.WriteLine(nr & StringTable2.GetString(858397869) & iu)
                For c = 1 To nr
                    rrr = String.Empty

                    For v = 1 To iu
                        rrr = rrr & Replace(Format(id(c, v), StringTable2.GetString(858393088)), StringTable2.GetString(858393101), StringTable2.GetString(858393109)) & StringTable2.GetString(858397869)
                    Next
                    generi_stream.WriteLine(rrr)
                Next
                generi_stream.Close()
            End Using

        Catch ex As Exception
            ' A write failure only shows its message; the run goes on with the matrix already in
            ' memory.
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
        '--------------------------------------------------------
        numero_record = nr
        RecordCount = AppState.total_variables              ' nr. variabili
        '---------------------------------------------
        Dim add(,) As Double

        Select Case AppState.use_multiple_columns
            Case Is = 1
                ' The code below reads Numero_di_cluster, membership and Categorie after this
                ' call, so the call is expected to fill them. Categorie is then divided by 10 for
                ' indices 1 to numero_record.
                Call CategoryCalculator.calcola_categorie(numero_record, RecordCount, id, Numero_di_cluster, membership, Categorie)
                For c = 1 To numero_record
                    Categorie(c) = Categorie(c) / 10
                Next
            Case Is = 2
                ' add is sized codici_cluster by total_variables before it is passed on; the ReDim
                ' after the Select allocates it again.
                ReDim add(AppState.codici_cluster, AppState.total_variables)

                Call DataProcessor2.esempio_semplificato(AppState.codici_cluster, add)
            Case Is = 3
                ' The flag is switched to 2 before HDBSCAN runs, so every later check of
                ' use_multiple_columns treats this run as mode 2, and so does the next call, since
                ' the value stays in AppState.
                AppState.use_multiple_columns = 2
                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                Dim IDH As List(Of Double())
                IDH = New List(Of Double())()
                Dim h = 0
                While h < numero_record
                    ' Rows 1 to numero_record and columns 1 to RecordCount of id are copied into
                    ' zero-based arrays, one new array per record. The Math.Max result is
                    ' discarded, so each such line only increments its counter.
                    Dim IDriga(0 To RecordCount - 1) As Double
                    Dim id07 = 0
                    While id07 < RecordCount
                        IDriga(id07) = id(h + 1, id07 + 1)
                        Math.Max(Threading.Interlocked.Increment(id07), id07 - 1)
                    End While
                    IDH.Add(IDriga)
                    Math.Max(Threading.Interlocked.Increment(h), h - 1)
                End While
                Dim d3 As Double()()
                d3 = IDH.ToArray()
                Dim newsample, minip As Integer
                newsample = AppState.codici_cluster
                minip = AppState.codici_cluster
                ' MinPoints and MinClusterSize both take codici_cluster, and cosine similarity
                ' serves as the distance function.
                Dim params As New HdbscanSharp.Runner.HdbscanParameters() With {.DataSet = d3, .MinPoints = minip, .MinClusterSize = newsample, .DistanceFunction = New HdbscanSharp.Distance.CosineSimilarity()}

                Dim resc As Object = HdbscanSharp.Runner.HdbscanRunner.Run(params)
                Dim CLR As New HdbscanSharp.Runner.HdbscanResult
                CLR = resc

                ' Records are counted per label, keyed by Str of the label, which puts a leading
                ' space before non-negative numbers. The number of keys, crows, is the number of
                ' distinct labels.
                Dim cdict = New Dictionary(Of String, Integer)(StringComparer.Ordinal)

                Dim crows As Long
                Try
                    ' An index past the end of Labels is caught and its message shown, and the
                    ' counts gathered up to that point are kept.
                    For crows = 0 To numero_record - 1
                        Dim clusteri As String
                        clusteri = Str(CLR.Labels(crows))
                        Dim count As Integer
                        count = 0
                        cdict.TryGetValue(clusteri, count)
                        cdict(clusteri) = count + 1
                    Next
                Catch ex As Exception
                    System.Windows.Forms.MessageBox.Show(ex.Message)
                End Try

                crows = cdict.Count

                ' Fewer than 3 or more than 50 distinct labels ends the run with ele False.
                ' From 21 to 50 labels, the user decides whether to go on.
                If crows < 3 Then
                    FormHost.GetEditor().GetProgressForm().Close()
                    MsgBox(StringTable2.GetString(857834585) & Str(crows) & StringTable2.GetString(857834536) & Str(minip) & StringTable2.GetString(857834689))
                    AppState.ele = False
                    Exit Sub
                End If
                If crows > 50 Then
                    FormHost.GetEditor().GetProgressForm().Close()
                    MsgBox(StringTable2.GetString(857834632) & Str(50) & StringTable2.GetString(857834652) & Str(minip) & StringTable2.GetString(857835322))
                    AppState.ele = False
                    Exit Sub
                End If
                ' Example: 25 distinct labels reach this dialog, while 2 or 60 labels have already
                ' ended the run above.
                If crows > 20 Then
                    If MessageBox.Show(StringTable2.GetString(858531301) & Str(crows) & StringTable2.GetString(857835458), StringTable2.GetString(857835394), MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then
                        FormHost.GetEditor().GetProgressForm().Close()
                        AppState.ele = False
                        Exit Sub
                    End If
                End If
                AppState.DropTable(StringTable2.GetString(857835107))
                AppState.ProbePath = StringTable2.GetString(857835121)
                AppState.CreateTable(AppState.ProbePath)

                Dim grp4persona_stream As DataTable, nrow As DataRow
                grp4persona_stream = New DataTable
                grp4persona_stream.Columns.Add(StringTable2.GetString(858420900))
                grp4persona_stream.Columns.Add(StringTable2.GetString(857835060))

                For c = 0 To numero_record - 1
                    nrow = grp4persona_stream.NewRow
                    ' Entries are read in list position c, but each row takes its record number
                    ' from the entry's own Id plus 1, so rows are numbered from 1 like the labels
                    ' table below.
                    nrow(StringTable2.GetString(858420900)) = CLR.OutliersScore(c).Id + 1
                    nrow(StringTable2.GetString(857835060)) = CLR.OutliersScore(c).Score
                    grp4persona_stream.Rows.Add(nrow)
                Next

                scrivitab = StringTable2.GetString(857835107)
                AppState.SaveTable(grp4persona_stream, scrivitab)

                AppState.DropTable(StringTable2.GetString(858415223))
                AppState.ProbePath = StringTable2.GetString(857957638)
                AppState.CreateTable(AppState.ProbePath)

                Dim hc_stream As DataTable, nrowc As DataRow
                hc_stream = New DataTable
                hc_stream.Columns.Add(StringTable2.GetString(858420900))
                hc_stream.Columns.Add(StringTable2.GetString(858405189))
                c = 0
                For c = 1 To numero_record

                    nrowc = hc_stream.NewRow
                    nrowc(StringTable2.GetString(858420900)) = c
                    ' Record c, counted from 1, gets Labels(c - 1); Trim removes the leading space
                    ' Str adds, so a label of 3 is stored as "3".
                    nrowc(StringTable2.GetString(858405189)) = Trim(Str(CLR.Labels(c - 1)))
                    hc_stream.Rows.Add(nrowc)
                Next

                scrivitab = StringTable2.GetString(858415223)
                AppState.SaveTable(hc_stream, scrivitab)

                AppState.ProbePath = StringTable2.GetString(857835014)
                Dim VT As DataTable
                VT = AppState.Frasi_e_Forme(AppState.ProbePath)
                ' codici_cluster becomes the row count of the table returned for ProbePath; CShort
                ' throws OverflowException above 32767 rows.
                AppState.codici_cluster = CShort(VT.Rows.Count)

                AppState.DropTable(StringTable2.GetString(857835219))

                AppState.ProbePath = StringTable2.GetString(857835230)
                AppState.CreateTable(AppState.ProbePath)

                Dim variablestream As DataTable
                variablestream = New DataTable
                variablestream.Columns.Add(StringTable2.GetString(857839975))
                variablestream.Columns.Add(StringTable2.GetString(857839991))
                ' Each row of VT yields one row holding its first column and a sequential text
                ' code from "1" upward.
                For c = 0 To VT.Rows.Count - 1
                    nrow = variablestream.NewRow
                    nrow(StringTable2.GetString(857839975)) = VT.Rows(c)(0)
                    nrow(StringTable2.GetString(857839991)) = Trim(Str(c + 1))
                    variablestream.Rows.Add(nrow)
                Next
                scrivitab = StringTable2.GetString(857835219)
                AppState.SaveTable(variablestream, scrivitab)

                AppState.ProbePath = StringTable2.GetString(857839937)
                AppState.CreateTable(AppState.ProbePath)

                ' The table saved above is dropped right after the CreateTable call, so it is gone
                ' once this branch ends.
                AppState.DropTable(StringTable2.GetString(857835219))
                AppState.total_active_selected_variables = AppState.codici_cluster
                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        End Select


        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        AppState.DropTable(StringTable2.GetString(858281453))

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim XXX, CLU As DataTable, rowXXX As DataRow
        If AppState.use_multiple_columns = 1 Then
            ' In mode 1 the table definition in ProbePath and the DataTable columns are built in
            ' step. The numbers 2 to 19 come from the loop, and 20 is appended afterwards with a
            ' different trailing string.
            XXX = New DataTable
            AppState.ProbePath = StringTable2.GetString(857840076)
            XXX.Columns.Add(StringTable2.GetString(858392166))
            For c = 2 To 20 - 1
                AppState.ProbePath = AppState.ProbePath & StringTable2.GetString(858392488) & Trim(Str(c)) & StringTable2.GetString(857840057)
                XXX.Columns.Add(StringTable2.GetString(858392488) & Trim(Str(c)) & StringTable2.GetString(858416017))
            Next
            AppState.ProbePath = AppState.ProbePath & StringTable2.GetString(858392488) & Trim(Str(20)) & StringTable2.GetString(857840019)
            AppState.CreateTable(AppState.ProbePath)
            XXX.Columns.Add(StringTable2.GetString(858392488) & Trim(Str(20)) & StringTable2.GetString(858416017))

            membership(2, 3) = membership(2, 3)
            ' membership(c, v) lands in the column numbered v + 1, so membership(c, 1) goes to
            ' column 2 and membership(c, 19) to column 20; membership needs at least numero_record
            ' rows and 19 columns.
            For c = 1 To numero_record
                rowXXX = XXX.NewRow
                rowXXX(StringTable2.GetString(858392166)) = c
                For v = 1 To 20 - 1
                    rowXXX(StringTable2.GetString(858392488) & Trim(Str(v + 1)) & StringTable2.GetString(858416017)) = membership(c, v)
                Next
                XXX.Rows.Add(rowXXX)
            Next

            scrivitab = StringTable2.GetString(858281453)
            AppState.SaveTable(XXX, scrivitab)

            '-----flusso di dati in "Categorie"-----------------------------
            NumberOfCategories = Str(Numero_di_cluster)
            AppState.DropTable(StringTable2.GetString(858392192))

            ''''''''''''''''''''''''''''''''''''''''''''''''''
            'CLUSTER######################################################################################################
            CLU = New DataTable
            AppState.ProbePath = StringTable2.GetString(857839716)
            AppState.CreateTable(AppState.ProbePath)
            CLU.Columns.Add(StringTable2.GetString(858396946), Type.GetType(StringTable2.GetString(858440778)))
            CLU.Columns.Add(StringTable2.GetString(858396958))
            CLU.Columns.Add(StringTable2.GetString(858397160))
            Dim rowCLU As DataRow
            ' There is one CLU row for each number 2 to 20. Row c holds Categorie(c) and the
            ' number c + 1, and only the row whose number equals Numero_di_cluster gets the marker
            ' string: for 5 that is c = 4. A Numero_di_cluster outside 2 to 20 marks no row.
            For c = 1 To 20 - 1
                rowCLU = CLU.NewRow
                rowCLU(StringTable2.GetString(858396946)) = Categorie(c)
                rowCLU(StringTable2.GetString(858396958)) = c + 1
                If c + 1 = Numero_di_cluster Then
                    rowCLU(StringTable2.GetString(858397160)) = StringTable2.GetString(858584205)
                Else
                    rowCLU(StringTable2.GetString(858397160)) = String.Empty
                End If
                CLU.Rows.Add(rowCLU)
            Next

            scrivitab = StringTable2.GetString(858392192)
            AppState.SaveTable(CLU, scrivitab)

        End If


        ' HDBSCAN runs also take this branch, since the flag was switched to 2, and codici_cluster
        ' by then holds the row count set after clustering.
        If AppState.use_multiple_columns = 2 Then
            AppState.total_active_selected_variables = AppState.codici_cluster
        Else
            AppState.total_active_selected_variables = CShort(Numero_di_cluster)
        End If
        AppState.total_categories = AppState.total_variables
        ' ReDim without Preserve allocates a fresh zeroed array, so nothing written into add
        ' earlier is kept.
        ReDim add(AppState.total_active_selected_variables, AppState.total_categories)
        '****************************************
        '------Creazione tabella variabili attive
        Dim barStr As String
        If AppState.use_multiple_columns = 1 Then
            ' In mode 1, barStr ends with the cluster count, trimmed of the leading space that Str
            ' adds.
            barStr = StringTable2.GetString(858392175) & Trim(Str(Numero_di_cluster))
        Else
            barStr = StringTable2.GetString(858405189)
        End If

        ' barStr is compared with a fixed string, so in mode 1 the outcome depends on
        ' Numero_di_cluster, while in the other modes it is the same on every run.
        If barStr = StringTable2.GetString(858287892) Then
            ' Stopping here closes the progress form and restores the cursor, leaving ele
            ' False.
            FormHost.GetEditor().GetProgressForm().Close()
            Cursor.Current = Cursors.Default
            AppState.ele = False
            Exit Sub
        End If

        AppState.DropTable(StringTable2.GetString(858281409))
        AppState.DropTable(StringTable2.GetString(858281429))
        AppState.DropTable(StringTable2.GetString(858281389))
        Dim ContFreqOT As Short
        If AppState.use_multiple_columns = 1 Then
            ContFreqOT = 0
            ' ContFreqOT becomes 1 only in mode 1, and only when the table saved from XXX above
            ' exists.
            If AppState.TableExists(StringTable2.GetString(858281453)) Then
                ContFreqOT = 1
            End If
        End If

        AppState.DropTable(StringTable2.GetString(858281409))

        If AppState.topicmodeling_export = 1 Then
            If AppState.use_multiple_columns = 1 Then
                AppState.ProbePath = StringTable2.GetString(858288099) & barStr & StringTable2.GetString(858288052)
            Else
                AppState.ProbePath = StringTable2.GetString(858287674)
            End If
            AppState.CreateTable(AppState.ProbePath)
        Else
            If AppState.use_multiple_columns = 1 Then
                ' All the table_type branches assign the same ProbePath. A table_type outside 1 to
                ' 4 leaves ProbePath at its last value from above before CreateTable runs.
                If AppState.table_type = 1 Or AppState.table_type = 3 Then
                    AppState.ProbePath = StringTable2.GetString(858284401) & barStr & StringTable2.GetString(858284288)
                End If
                If AppState.table_type = 2 Then
                    AppState.ProbePath = StringTable2.GetString(858284401) & barStr & StringTable2.GetString(858284288)
                End If
                If AppState.table_type = 4 Then
                    AppState.ProbePath = StringTable2.GetString(858284401) & barStr & StringTable2.GetString(858284288)
                End If
            Else
                If AppState.table_type = 1 Or AppState.table_type = 3 Then
                    AppState.ProbePath = StringTable2.GetString(857839671)
                End If
                If AppState.table_type = 2 Then
                    AppState.ProbePath = StringTable2.GetString(857839671)
                End If
                If AppState.table_type = 4 Then
                    AppState.ProbePath = StringTable2.GetString(857839671)
                End If
            End If
            AppState.CreateTable(AppState.ProbePath)
        End If


        Dim title As String
        title = StringTable2.GetString(857840483)
        ' NumberOfCategories is assigned only in mode 1, so other modes pass it unset. id goes out
        ' with every row loaded above, and rows past nr are zero.
        WriteAnalysisReport(title, barStr, NumberOfCategories, id)
    End Sub

End Module
