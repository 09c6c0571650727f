' ImportFile reads a text file from the current folder in which lines starting with "####"
' separate documents, joins each document's lines and cuts the text into chunks at punctuation
' inside a length window chosen from AppState.elr(6). Each chunk becomes a row of the in-memory
' TESTI table, carrying its document number and a running chunk id. It then exports per-chunk
' regex match counts and the chunk table, and appends the chunks to a semicolon file. Next, for
' each block of 40000 chunk ids, it queries the chunks back through AppState.glf, writes one token
' per line with its key, and reads that file back into tables exported in batches of 100000 rows.
' Any abort during reading sets ReadMode to 991, calls ert and returns. ConvertFileToUtf8 runs at
' the start and again at the end.
#Region "Imports"
Imports System.IO
Imports System.Text.RegularExpressions

#End Region ' Imports

Partial Module DataBootstrap

    ''' <summary>
    ''' Takes no arguments and returns nothing; every input comes from AppState and the source file,
    ''' and every result is written through AppState exports and files.
    ''' </summary>
    Public Sub ImportFile()
        ' num_file_da_elab is the running chunk counter; it becomes each row's IDDOC, sets the
        ' block count and is capped at 300000.
        Dim num_file_da_elab As Int32 : Dim i, j As Int32 : Dim k As Int16

        Dim FileToReadS, lineS, str_LINE, fff As String
        Dim Testo_Elab As String
        Dim tabella_testi As DataTable
        Dim Testo_Elab_z As Object
        Dim cond_sinon As Int32 : Dim mm, num_blocchi As Int16
        Dim documento, numero_doc, id_doc As Object
        Dim start_INDEX, end_INDEX As Single

        ' The profile is converted before the source file is opened, so the reader can assume
        ' UTF-8.
        AppState.ConvertFileToUtf8(AppState.ProfileName)

        cond_sinon = 1

        ' numero_doc is the NUMDOC of the first document: 1 when eme is 1, otherwise 0.
        If AppState.eme = 1 Then
            numero_doc = 1 : num_file_da_elab = 0
        Else : numero_doc = 0 : num_file_da_elab = 0
        End If

        AppState.elv = 1

        ' Any other elr(6) value leaves k at 0, and then no window bounds are set.
        Select Case AppState.elr(6)
            Case 1 : k = 1
            Case 2 : k = 2
            Case 3 : k = 3
        End Select

        ' For k 1 and 3, start_INDEX is the position where a backward search for a break begins
        ' and end_INDEX is the lowest position searched, so chunks run from end_INDEX to
        ' start_INDEX characters.
        If k = 1 Then
            start_INDEX = 400 : end_INDEX = 200
        End If
        If k = 3 Then start_INDEX = 2000 : end_INDEX = 1600
        ' For k 2 the roles swap: the search runs forward from position 50 to 1000, so a chunk is
        ' cut at the first sentence mark at or after character 50.
        If k = 2 Then start_INDEX = 1000 : end_INDEX = 50

        ' mm marks a long-chunk mode: with elr(6) = 3 the window becomes 2300 down to 1840 (2300 *
        ' 80 / 100), early flushing of short text is turned off, and separators check for
        ' oversized text.
        If AppState.elr(2) <> 2 And AppState.elr(6) = 3 Then
            mm = 1 : start_INDEX = 2300 : end_INDEX = start_INDEX * 80 / 100
        End If

        ' The reader is disposed in the Finally below, so it is closed on every exit from the Try.
        FileToReadS = AppState.CurrentFolder & StringTable2.awk(858523328)
        Dim GiveCpu As New StreamReader(FileToReadS, System.Text.Encoding.UTF8)

        ' Testo_Elab is the carry-over buffer: text read but not yet cut into a chunk.
        tabella_testi = New DataTable("TESTI") : Testo_Elab = String.Empty
        tabella_testi.Columns.Add("NUMDOC")
        tabella_testi.Columns.Add("IDDOC")
        tabella_testi.Columns.Add("TESTO")

        Try
            ' Two cutting strategies follow: a backward search from a maximum length (k 1 or 3)
            ' and a forward search from a minimum length (k 2).
            If k <> 2 Then
                Do Until GiveCpu.EndOfStream
                    lineS = GiveCpu.ReadLine
                    ' A line beginning with "####" ends the current document; every other line is
                    ' text.
                    If Left(lineS, 4) <> "####" Then
                        ' Lines are trimmed and joined with one space, so a line break never glues
                        ' two words together.
                        Testo_Elab = Trim(Testo_Elab) & " " & Trim(lineS)
                        ' Cutting starts only once the buffer exceeds start_INDEX; shorter text
                        ' waits for more lines.
                        If Len(Testo_Elab) > start_INDEX Then
                            i = 0
                            ' Each pass cuts one chunk from the front of the buffer, repeating
                            ' until less than start_INDEX remains.
                            Do : i = 0
                                ' Scans from start_INDEX down to end_INDEX, so the break taken is
                                ' the one nearest the maximum length. Example with k = 1 and a
                                ' 450-character buffer holding ';' at 380 and 250: the cut is at
                                ' 380, the chunk is the first 380 characters and 70 remain, which
                                ' ends the loop.
                                For m As Int64 = start_INDEX To end_INDEX Step -1
                                    If Mid(Testo_Elab, m, 1) = ";" Then
                                        str_LINE = Left(Testo_Elab, m)
                                        Testo_Elab = Mid(Testo_Elab, m + 1)
                                        i = 1
                                        Exit For
                                    End If
                                Next
                                ' Each fallback character is tried only when every earlier one was
                                ' missing from the whole window, in the order ; . ! ? ) and then
                                ' space.
                                If i = 0 Then
                                    For m As Int64 = start_INDEX To end_INDEX Step -1
                                        If Mid(Testo_Elab, m, 1) = "." Then
                                            str_LINE = Left(Testo_Elab, m)
                                            Testo_Elab = Mid(Testo_Elab, m + 1)
                                            i = 1
                                            Exit For
                                        End If
                                    Next
                                End If
                                If i = 0 Then
                                    For m As Int64 = start_INDEX To end_INDEX Step -1
                                        If Mid(Testo_Elab, m, 1) = "!" Then
                                            str_LINE = Left(Testo_Elab, m)
                                            Testo_Elab = Mid(Testo_Elab, m + 1)
                                            i = 1
                                            Exit For
                                        End If
                                    Next
                                End If
                                If i = 0 Then
                                    For m As Int64 = start_INDEX To end_INDEX Step -1
                                        If Mid(Testo_Elab, m, 1) = "?" Then
                                            str_LINE = Left(Testo_Elab, m)
                                            Testo_Elab = Mid(Testo_Elab, m + 1)
                                            i = 1
                                            Exit For
                                        End If
                                    Next
                                End If
                                If i = 0 Then
                                    For m As Int64 = start_INDEX To end_INDEX Step -1
                                        If Mid(Testo_Elab, m, 1) = ")" Then
                                            str_LINE = Left(Testo_Elab, m)
                                            Testo_Elab = Mid(Testo_Elab, m + 1)
                                            i = 1 : Exit For
                                        End If
                                    Next
                                End If
                                ' A space break drops the space itself: the chunk ends before it
                                ' and the remainder starts after it.
                                If i = 0 Then
                                    For m As Int64 = start_INDEX To end_INDEX Step -1
                                        If Mid(Testo_Elab, m, 1) = " " Then
                                            str_LINE = Left(Testo_Elab, m - 1)
                                            Testo_Elab = Mid(Testo_Elab, m + 1)
                                            i = 1 : Exit For
                                        End If
                                    Next
                                End If

                                ' With no break character anywhere in the window, the import stops
                                ' and shows characters 150 to 449 of the buffer.
                                If i = 1 Then
                                    num_file_da_elab += 1
                                Else : MsgBox(StringTable2.awk(857756608) & Mid(Testo_Elab, 150, 300) & StringTable2.awk(858728025)) : AppState.ReadMode = 991
                                    AppState.ert(AppState.ProfileName) : Exit Sub
                                End If

                                ' The counter has already advanced, so a chunk that trims to empty
                                ' adds no row and leaves a gap in IDDOC.
                                documento = numero_doc : id_doc = num_file_da_elab : If Len(Trim(str_LINE)) > 0 Then
                                    Dim row As DataRow = tabella_testi.NewRow()
                                    row("NUMDOC") = documento : row("IDDOC") = id_doc : row("TESTO") = Trim(str_LINE) : tabella_testi.Rows.Add(row)
                                End If
                            Loop Until Len(Testo_Elab) < start_INDEX

                        Else
                            ' Text that fits in the window is stored early only if it ends with ;
                            ' . or ! and mm is not 1; otherwise it waits for more lines or the
                            ' next separator.
                            If mm <> 1 And Len(Trim(Testo_Elab)) > 1 Then
                                If Right(Testo_Elab, 1) = ";" Or
                                       Right(Testo_Elab, 1) = "." Or
                                       Right(Testo_Elab, 1) = "!" Then
                                    i = 1 : str_LINE = Testo_Elab : Testo_Elab = String.Empty : num_file_da_elab += 1

                                    documento = numero_doc : id_doc = num_file_da_elab : If Len(Trim(str_LINE)) > 0 Then
                                        Dim row As DataRow = tabella_testi.NewRow()
                                        row("NUMDOC") = documento : row("IDDOC") = id_doc : row("TESTO") = Trim(str_LINE) : tabella_testi.Rows.Add(row)
                                    End If

                                    cond_sinon = 1 : Testo_Elab_z = str_LINE : j = 0
                                End If
                            End If
                        End If
                    Else : If Len(Trim(Testo_Elab)) > 0 Then
                            ' At a separator, whatever is buffered becomes the document's last
                            ' chunk, whatever its length or final character.
                            str_LINE = Testo_Elab : Testo_Elab = String.Empty : num_file_da_elab += 1
                            ' In mm mode, a leftover longer than start_INDEX stops the import,
                            ' naming the document number.
                            documento = numero_doc : id_doc = num_file_da_elab : If mm = 1 And Len(Trim(str_LINE)) > start_INDEX Then MsgBox(AppState.Messages(690) & Str(documento) & vbCr & AppState.Messages(496) & Str(start_INDEX) & AppState.Messages(237) & vbCr & AppState.Messages(675), MsgBoxStyle.Critical) : AppState.ReadMode = 991 : AppState.ert(AppState.ProfileName) : Exit Sub
                            If Len(Trim(str_LINE)) > 0 Then
                                Dim row As DataRow = tabella_testi.NewRow()
                                row("NUMDOC") = documento : row("IDDOC") = id_doc : row("TESTO") = Trim(str_LINE) : tabella_testi.Rows.Add(row)
                            End If : cond_sinon = 1
                        End If
                        ' numero_doc advances at every separator, even when the buffer was empty,
                        ' so an empty document still uses up a number.
                        numero_doc = numero_doc + 1 : id_doc = num_file_da_elab : If num_file_da_elab > 300000 Then MsgBox("File too long at the number : " & Str(num_file_da_elab) & " : Try to clean the file or to split it..", MsgBoxStyle.Critical) : AppState.ReadMode = 991 : tabella_testi.Dispose() : AppState.ert(AppState.ProfileName) : Exit Sub
                        cond_sinon = 0
                    End If
                Loop
            Else
                ' The forward-search strategy for k = 2, with end_INDEX 50 as the minimum and
                ' start_INDEX 1000 as the maximum.
                Do Until GiveCpu.EndOfStream
                    lineS = GiveCpu.ReadLine
                    If Left(lineS, 4) <> "####" Then
                        Testo_Elab = Trim(Testo_Elab) & " " & Trim(lineS)
                        ' Cutting starts once the buffer exceeds 50 characters.
                        If Len(Testo_Elab) > end_INDEX Then
                            Do
                                ' Takes the first ; ! or . from position 50 on. Example: a
                                ' 120-character buffer with '.' at 30 and 70 and ';' at 110 is cut
                                ' at 70, so the chunk is 70 characters long and 50 remain.
                                i = 0 : For m As Int64 = end_INDEX To start_INDEX
                                    If Mid(Testo_Elab, m, 1) = ";" Or Mid(Testo_Elab, m, 1) = "!" Or Mid(Testo_Elab, m, 1) = "." Then
                                        str_LINE = Left(Testo_Elab, m) : Testo_Elab = Mid(Testo_Elab, m + 1) : i = 1 : Exit For
                                    End If
                                Next
                                ' No mark found while the trimmed buffer is under 1000 characters
                                ' means the sentence may continue on the next line, so cutting
                                ' stops and reading resumes.
                                If i = 0 And Len(Trim(Testo_Elab)) < 1000 Then Exit Do
                                ' Reached without a break only when the buffer holds 1000 or more
                                ' characters, in which case the import stops.
                                If i = 1 Then
                                    num_file_da_elab += 1
                                Else : MsgBox(AppState.Messages(480) & Str(start_INDEX) & AppState.Messages(238) & vbCr & AppState.Messages(949) & vbLf & Testo_Elab & StringTable2.awk(858771372), MsgBoxStyle.Critical) : AppState.ReadMode = 991 : AppState.ert(AppState.ProfileName) : Exit Sub
                                End If

                                documento = numero_doc : id_doc = num_file_da_elab : If Len(Trim(str_LINE)) > 0 Then
                                    Dim row As DataRow = tabella_testi.NewRow()
                                    row("NUMDOC") = documento : row("IDDOC") = id_doc : row("TESTO") = Trim(str_LINE) : tabella_testi.Rows.Add(row)

                                End If

                            Loop Until Len(Testo_Elab) < end_INDEX * 2

                        Else
                            ' This path also accepts ')' as a closing character, unlike the
                            ' backward-search path.
                            If mm <> 1 And Len(Trim(Testo_Elab)) > 1 Then
                                If Right(Testo_Elab, 1) = ";" Or
                                       Right(Testo_Elab, 1) = "." Or
                                       Right(Testo_Elab, 1) = "!" Or
                                       Right(Testo_Elab, 1) = ")" Then
                                    i = 1 : str_LINE = Testo_Elab : Testo_Elab = String.Empty : num_file_da_elab += 1

                                    documento = numero_doc : id_doc = num_file_da_elab : If Len(Trim(str_LINE)) > 0 Then
                                        Dim row As DataRow = tabella_testi.NewRow()
                                        row("NUMDOC") = documento : row("IDDOC") = id_doc : row("TESTO") = Trim(str_LINE) : tabella_testi.Rows.Add(row)
                                    End If : cond_sinon = 1
                                    Testo_Elab_z = str_LINE : j = 0
                                End If
                            End If
                        End If
                    Else
                        ' The separator handling here matches the other strategy; only the message
                        ' text differs.
                        If Len(Trim(Testo_Elab)) > 0 Then
                            str_LINE = Testo_Elab : Testo_Elab = String.Empty : num_file_da_elab += 1
                            documento = numero_doc : id_doc = num_file_da_elab : If mm = 1 And Len(Trim(str_LINE)) > start_INDEX Then MsgBox(AppState.Messages(690) & documento & StringTable2.awk(858391109) & StringTable2.awk(858391109) & AppState.Messages(496) & Str(start_INDEX) & AppState.Messages(237) & StringTable2.awk(858391109) & StringTable2.awk(858391109) & AppState.Messages(675), MsgBoxStyle.Critical) : AppState.ReadMode = 991 : AppState.ert(AppState.ProfileName) : Exit Sub
                            If Len(Trim(str_LINE)) > 0 Then
                                Dim row As DataRow = tabella_testi.NewRow()
                                row("NUMDOC") = documento : row("IDDOC") = id_doc
                                row("TESTO") = Trim(str_LINE) : tabella_testi.Rows.Add(row)

                            End If : cond_sinon = 1
                        End If
                        ' The same 300000-chunk limit is checked at each separator, and the table
                        ' is disposed before returning.
                        numero_doc = numero_doc + 1 : id_doc = num_file_da_elab : If num_file_da_elab > 300000 Then MsgBox("File too long at the number : " & Str(num_file_da_elab) & " : Try to clean the file or to split it..", MsgBoxStyle.Critical) : AppState.ReadMode = 991 : tabella_testi.Dispose() : AppState.ert(AppState.ProfileName) : Exit Sub
                        cond_sinon = 0
                    End If
                Loop
            End If
        Catch ex As Exception
            ' Any exception is shown and the import is aborted.
            MsgBox(ex.ToString) : AppState.ReadMode = 991 : tabella_testi.Dispose() : AppState.ert(AppState.ProfileName) : Exit Sub
        Finally
            ' Exit Sub inside the Try still runs this block, so each abort path closes the reader.
            GiveCpu.Dispose()
        End Try

        ' The counter advances once more to give the trailing buffer an id; e.g. 300000 chunks
        ' gives 300001 and the import stops.
        num_file_da_elab = num_file_da_elab + 1
        If num_file_da_elab > 300000 Then
            MsgBox("File too long at the number : " & Str(num_file_da_elab) & " : Try to clean the file or to split it..", MsgBoxStyle.Critical) : AppState.ReadMode = 991 : tabella_testi.Dispose() : AppState.ert(AppState.ProfileName)
        Else
            GiveCpu.Dispose()
            ' The text after the last separator is stored with the id reserved just above, if it
            ' is not blank.
            documento = numero_doc : id_doc = num_file_da_elab
            If Len(Trim(Testo_Elab)) > 0 Then
                Dim row As DataRow = tabella_testi.NewRow()
                row("NUMDOC") = documento : row("IDDOC") = id_doc : row("TESTO") = Trim(Testo_Elab) : tabella_testi.Rows.Add(row)

            End If

            AppState.erw(StringTable2.awk(857756226))
            AppState.ProbePath = StringTable2.awk(857756241)
            AppState.erv(AppState.ProbePath)

            ' A second table pairs each chunk's IDDOC with the number of regex matches in its
            ' TESTO.
            Dim tabella_conteggi As New DataTable(StringTable2.awk(858292892))
            tabella_conteggi.Columns.Add("IDDOC")
            tabella_conteggi.Columns.Add(StringTable2.awk(858456159))
            For q As Int64 = 0 To tabella_testi.Rows.Count - 1
                ' Column 2 is TESTO and column 1 is IDDOC, in the order the columns were added.
                Dim testo_riga As String = CStr(tabella_testi.Rows(q)(2))
                Dim corrispondenze As MatchCollection = Regex.Matches(testo_riga, StringTable2.awk(857756175))
                Dim riga_conteggio As DataRow = tabella_conteggi.NewRow()
                riga_conteggio("IDDOC") = tabella_testi.Rows(q)(1)
                ' The count is stored as text, matching the untyped columns.
                riga_conteggio(StringTable2.awk(858456159)) = corrispondenze.Count.ToString()
                tabella_conteggi.Rows.Add(riga_conteggio)
            Next
            AppState.ExportTableToFile(tabella_conteggi, StringTable2.awk(857756226))
            tabella_conteggi.Dispose()
            tabella_conteggi.Clear()

            AppState.erw(StringTable2.awk(858364156))
            AppState.ProbePath = StringTable2.awk(857756187)
            AppState.erv(AppState.ProbePath)
            AppState.ExportTableToFile(tabella_testi, StringTable2.awk(858364156))

            ' The file is opened in append mode, so chunks from earlier runs stay ahead of these
            ' rows.
            fff = AppState.CurrentFolder & AppState.ProfileName & StringTable2.awk(857756381)
            Using sw As New StreamWriter(fff, True)

                Dim sb As New System.Text.StringBuilder
                Dim i2 As Integer
                ' Each field is followed by ';' and nothing is quoted, e.g. NUMDOC 1, IDDOC 5,
                ' TESTO "a;b;" gives the line "1;5;a;b;;".
                For i1 As Integer = 0 To tabella_testi.Rows.Count - 1
                    ' A fresh builder per row keeps each written line limited to one row.
                    sb = New System.Text.StringBuilder
                    For i2 = 0 To tabella_testi.Columns.Count - 1
                        sb.Append(tabella_testi.Rows(i1)(i2).ToString() + ";")
                    Next
                    sw.WriteLine(sb.ToString())
                Next
            End Using

            tabella_testi.Dispose()
            tabella_testi.Clear()

            AppState.erw(StringTable2.awk(857756337))
            AppState.ProbePath = StringTable2.awk(857756349)
            AppState.erv(AppState.ProbePath)

            ' The count shown includes the id reserved for the trailing buffer.
            MainForm2.MessageLabel.Text = Str(num_file_da_elab) : MainForm2.MessageLabel.Refresh()

            ' The block count is the chunk count divided by 40000, rounded up; e.g. 95000 gives 3.
            ' Counts above 300000 have already stopped the import, so at most 8 blocks occur.
            If num_file_da_elab <= 40000 Then num_blocchi = 1
            If num_file_da_elab > 40000 And num_file_da_elab <= 80000 Then num_blocchi = 2
            If num_file_da_elab > 80000 And num_file_da_elab <= 120000 Then num_blocchi = 3
            If num_file_da_elab > 120000 And num_file_da_elab <= 160000 Then num_blocchi = 4
            If num_file_da_elab > 160000 And num_file_da_elab <= 200000 Then num_blocchi = 5
            If num_file_da_elab > 200000 And num_file_da_elab <= 240000 Then num_blocchi = 6
            If num_file_da_elab > 240000 And num_file_da_elab <= 280000 Then num_blocchi = 7
            If num_file_da_elab > 280000 And num_file_da_elab <= 320000 Then num_blocchi = 8

            ' Block n covers IDDOC values from (n - 1) * 40000 + 1 to n * 40000; e.g. block 3
            ' covers 80001 to 120000.
            For blocco As Int16 = 1 To num_blocchi : Dim start_LINE, end_LINE As Int64
                Select Case blocco
                    Case 1 : start_LINE = 1 : end_LINE = 40000
                    Case 2 : start_LINE = 40001 : end_LINE = 80000
                    Case 3 : start_LINE = 80001 : end_LINE = 120000
                    Case 4 : start_LINE = 120001 : end_LINE = 160000
                    Case 5 : start_LINE = 160001 : end_LINE = 200000
                    Case 6 : start_LINE = 200001 : end_LINE = 240000
                    Case 7 : start_LINE = 240001 : end_LINE = 280000
                    Case 8 : start_LINE = 280001 : end_LINE = 320000
                End Select

                Dim oh_reg1 As String = String.Empty

                ' The split character for the second token path is a tab when epq is False,
                ' otherwise a space.
                If AppState.epq = False Then oh_reg1 = vbTab Else oh_reg1 = " "

                Dim row_string As String = AppState.CurrentFolder & StringTable2.awk(857757022)
                ' ers is called on the token file's path before it is reopened for appending.
                AppState.ers(row_string)
                Using swz As StreamWriter = New StreamWriter(AppState.CurrentFolder & StringTable2.awk(857757022), True, System.Text.Encoding.UTF8)

                    Try

                        Dim dt_previewSW As DataTable : Dim ewq As String

                        ' The IDDOC bounds come from the block's numeric limits and are
                        ' concatenated into the query text.
                        AppState.ProbePath = "SELECT  * FROM TESTI WHERE IDDOC >= " & start_LINE & " AND IDDOC <= " & end_LINE & StringTable2.awk(857757160)

                        Dim TestoOriginale, TestoFinale As String

                        dt_previewSW = AppState.glf(AppState.ProbePath)

                        ' For each row, the second column is split into tokens and the first
                        ' column is appended to each token line as its key.
                        For q As Int64 = 0 To dt_previewSW.Rows.Count - 1 : ewq = CStr(dt_previewSW.Rows(q)(1))

                            ' The space-split path with a header line runs only when elr(1) is at
                            ' most 30000 and elr(5) is 1.
                            If AppState.elr(1) <= 30000 And AppState.elr(5) = 1 Then

                                TestoOriginale = CStr(ewq)
                                Dim splitterTesto As String() = TestoOriginale.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                                Dim ccd_strLine As String : ccd_strLine = Nothing

                                ' The header line is "q;key", where q is the zero-based row index
                                ' within this block's result, so it restarts at 0 for every block.
                                ccd_strLine = Trim(Str(q)) & ";" & dt_previewSW.Rows(q)(0)
                                swz.WriteLine(ccd_strLine)

                                Try

                                    For m As Int64 = 0 To splitterTesto.Length - 1

                                        ' Tokens longer than 50 characters are dropped.
                                        If splitterTesto(m) <> System.Environment.NewLine And Len(splitterTesto(m)) <= 50 Then

                                            Dim righe_csv As String : righe_csv = Nothing

                                            ' A token starting with ';' is reduced to ";" alone,
                                            ' e.g. ";abc" becomes ";".
                                            If Left(Trim(splitterTesto(m)), 1) = ";" Then
                                                splitterTesto(m) = ";"
                                            End If

                                            ' Each token line has the form token;key.
                                            righe_csv = Trim(splitterTesto(m)) &
                                            ";" & dt_previewSW.Rows(q)(0)

                                            swz.WriteLine(righe_csv)

                                        End If

                                    Next

                                Catch ex As Exception
                                    ' An error here skips the rest of this row's tokens and moves
                                    ' on to the next row.
                                    MsgBox(ex.ToString)
                                End Try

                            Else

                                ' This path writes no header line and splits on the tab-or-space
                                ' choice made above.
                                TestoFinale = CStr(ewq) : Dim splitterTesto1() As String = TestoFinale.Split(oh_reg1.ToCharArray(), StringSplitOptions.RemoveEmptyEntries)

                                For m As Int64 = 0 To splitterTesto1.Length - 1
                                    If splitterTesto1(m) <> System.Environment.NewLine And Len(splitterTesto1(m)) <= 50 Then
                                        Dim ccd_strLine200 As String : ccd_strLine200 = Nothing
                                        ccd_strLine200 = Trim(splitterTesto1(m)) & ";" & dt_previewSW.Rows(q)(0) : swz.WriteLine(ccd_strLine200)
                                    End If
                                Next
                            End If

                        Next

                    Catch ex As Exception
                        ' An error while reading rows ends this block's writing; the file written
                        ' so far is still read back below.
                        MsgBox(ex.ToString)
                    End Try

                End Using

                ' The token file just written is read back, and the tab-separated fields of its
                ' first line set how many columns the table has.
                Dim sr33 As New StreamReader(AppState.CurrentFolder & StringTable2.awk(857757022))
                Try

                    Dim readLine As String = sr33.ReadLine()
                    Dim linePiped As String() = readLine.Split(vbTab)

                    Dim dt_asc As New DataTable()

                    For Each str As String In linePiped
                        dt_asc.Columns.Add(New DataColumn())
                    Next

                    ' The first line is itself a data row, not a header.
                    dt_asc.Rows.Add(linePiped)

                    Dim z As Int32 = 0

                    While sr33.EndOfStream <> True
                        Dim line As String = sr33.ReadLine()
                        linePiped = line.Split(vbTab)

                        dt_asc.Rows.Add(linePiped)

                        z = z + 1

                        ' Rows are exported and cleared every 100000 lines after the first.
                        ' Example: 250001 lines give batches of 100001, 100000 and 50000 rows.
                        If z = 100000 Then
                            AppState.ExportTableToFile(dt_asc, StringTable2.awk(857756337))
                            dt_asc.Rows.Clear()
                            z = 0
                        End If

                    End While

                    ' The remainder is exported even when no rows are left.
                    AppState.ExportTableToFile(dt_asc, StringTable2.awk(857756337))
                    dt_asc.Dispose()
                    dt_asc.Clear()

                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try

                ' The reader is disposed after the Try, so it is also released when the Catch
                ' handled an error.
                sr33.Dispose()
            Next

            Dim fileAsc As String = AppState.CurrentFolder & StringTable2.awk(857757022)
            ' ers runs on the token file's path once all blocks are done.
            AppState.ers(fileAsc)

            ' The follow-up prompt is offered only when elr(1) is at most 30000 and elr(7) is 1.
            If AppState.elr(1) <= 30000 And AppState.elr(7) = 1 Then

                Dim risposta As Int32 = MsgBox(AppState.Messages(1214) & vbCr & AppState.Messages(717) & vbCr & AppState.Messages(409), MsgBoxStyle.Question + MsgBoxStyle.YesNo)

                If risposta = MsgBoxResult.Yes Then
                    RefreshDataTables()
                    AppState.ProbePath = "pm_characters" & "_"
                    AppState.ekl = 0
                    ' ekl is set to 0 before ern and tested after it, so the dialog opens only if
                    ' ekl is above 1 once ern returns.
                    AppState.ern(AppState.ProbePath, AppState.ekl)
                    If AppState.ekl > 1 Then
                        ' ekz(20) is blanked while the modal dialog is open and restored when it
                        ' closes.
                        Dim ekz_salvato As String = AppState.ekz(20)
                        AppState.ekz(20) = ""
                        Dim form_sottoste_nooooo As New AddEntryDialog : form_sottoste_nooooo.ShowDialog()
                        AppState.ekz(20) = ekz_salvato
                    End If
                End If
            End If

            ' ReadMode 564 skips this last erv call.
            If AppState.ReadMode <> 564 Then
                AppState.ProbePath = StringTable2.awk(857757092)
                AppState.erv(AppState.ProbePath)
            End If

            ' ReadMode 0 marks a completed import, unlike the 991 set on every abort.
            AppState.ReadMode = 0
            Dim ln As String = AppState.CurrentFolder & StringTable2.awk(858523328)
            ' ers then runs on the source file's path and on a second path in the same folder.
            AppState.ers(ln)
            ln = AppState.CurrentFolder & StringTable2.awk(857756747)
            AppState.ers(ln)
            ' The profile is converted again, as at the start of the import.
            AppState.ConvertFileToUtf8(AppState.ProfileName)
        End If
    End Sub
End Module
