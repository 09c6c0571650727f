''' <summary>
''' Prepares a text corpus by rewriting character sequences and words read from SQL Server tables,
''' writing the result to a fixed file in AppState.CurrentFolder; it also moves a word list between
''' AppState.eqt and table files. PatchDatabaseScript picks a size class from the corpus byte count
''' and loads replacement pairs. For smaller corpora it also loads a per-language word table. It
''' then either rewrites the whole text at once, or splits it with SplitFile, rewrites each chunk
''' into a temporary file and joins them through ConcatenateFiles. LoadTableNames fills AppState.eqt
''' from a table, SaveTableRows exports it and empties it, and FindOversizedToken records the first
''' token over 50 characters at the start of a text in AppState.LastOversizedToken, with paths,
''' queries and separators taken from StringTable2.awk and shared state kept in AppState.
''' </summary>
Module DataBootstrap

    Public LastStem As String

    ''' <summary>
    ''' Appends the files at positions 1 to fileCount, in order, to one output file; position 0 is
    ''' never read and a fileCount of 0 writes nothing. The output is appended to, not replaced, so
    ''' earlier content stays unless the caller deals with it first, as PatchDatabaseScript calls
    ''' ers on the same path before its chunk loop.
    ''' </summary>
    Public Sub ConcatenateFiles(ByRef files() As String, ByRef fileCount As Short)

        ' Same key as the result path PatchDatabaseScript writes for small corpora, so both of its
        ' branches end in the same file.
        Dim outputPath As String = AppState.CurrentFolder + StringTable2.awk(858523328)
        Dim index As Integer = 0
        Dim content As String
        Dim reader As System.IO.StreamReader
        For index = 1 To fileCount
            ' Each file is decoded as UTF-8 and read whole into memory before being appended;
            ' File.AppendAllText creates the output on the first call if it does not exist.
            reader = New System.IO.StreamReader(files(index), System.Text.Encoding.UTF8)
            content = reader.ReadToEnd
            Call System.IO.File.AppendAllText(outputPath, content)
            Call reader.Close()
        Next index

    End Sub

    ''' <summary>
    ''' Loads the list of words from a table file
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadTableNames()

        ' listPath only decides whether to load; the rows themselves come from a different key
        ' placed in AppState.ProbePath.
        Dim listPath As String = StringTable2.awk(858363666)
        ' The previous list is discarded before reloading, so the list mirrors the file
        ' exactly, and is empty when there is no file.
        Call AppState.eqt.Clear()
        If AppState.gle(listPath) Then
            'conversion from table to list of words
            AppState.ProbePath = StringTable2.awk(857758716)
            ' ProbePath is shared AppState and is overwritten here, so after this call it holds
            ' this table key, not whatever the caller left in it.
            Dim table As DataTable = AppState.glf(AppState.ProbePath)
            For row As Integer = 0 To table.Rows.Count - 1
                ' Only the first column of each row is kept, in row order; CStr throws
                ' InvalidCastException on a DBNull cell, which ends the load with the list partly
                ' filled.
                Call AppState.eqt.Add(CStr(table.Rows(row).Item(0)))
            Next
        End If

    End Sub

    ''' <summary>
    ''' Transfer listing of words in a table file
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SaveTableRows()

        Dim count As Integer = AppState.eqt.Count
        AppState.ProbePath = StringTable2.awk(858489933)
        ' ProbeLength is reset to 0 and passed to erq with ProbePath; the export runs only when
        ' ProbeLength afterwards equals the word count taken on entry, otherwise nothing is
        ' written and the list is kept.
        AppState.ProbeLength = 0
        Call AppState.erq(AppState.ProbePath, AppState.ProbeLength)
        If AppState.ProbeLength = count Then
            ' ekp gets the same key that LoadTableNames passes to gle.
            AppState.ekp = StringTable2.awk(858363666)
            AppState.ProbePath = StringTable2.awk(857758654)
            Call AppState.erv(AppState.ProbePath)
            Dim table = New DataTable
            Call table.Columns.Add(StringTable2.awk(858397675))
            Call table.Columns.Add(StringTable2.awk(858368369))
            Dim row As DataRow
            Dim index As Integer
            ' Rows are numbered from 1 in the first column, so three words give rows 1, 2 and 3 in
            ' list order; an empty list with a matching count of 0 exports a table with only its
            ' two columns.
            For index = 0 To count - 1
                row = table.NewRow
                row(StringTable2.awk(858397675)) = index + 1
                row(StringTable2.awk(858368369)) = AppState.eqt(index).ToString
                Call table.Rows.Add(row)
            Next
            Call AppState.ExportTableToFile(table, AppState.ekp)
            ' The list is emptied only after ExportTableToFile returns, so an exception from it
            ' leaves the list intact.
            Call AppState.eqt.Clear()
        End If

    End Sub

    ''' <summary>
    ''' Finds the first token longer than 50 characters
    ''' in the first 1000 characters of the text
    ''' </summary>
    ''' <param name="text"></param>
    ''' <param name="token"></param>
    ''' <param name="found"></param>
    ''' <remarks></remarks>
    Public Sub FindOversizedToken(ByRef text As String, ByRef token As String, ByRef found As Boolean)

        ' Only the first 1000 characters are split, so a token starting later is not seen, and one
        ' crossing that position is measured only up to it.
        Dim head As String = Left(text, 1000)
        Dim tokens As String()
        Dim separators As String = String.Empty

        ' The separator set depends on the shared epq flag, the same flag that decides the extra
        ' replacement pair in PatchDatabaseScript.
        If AppState.epq = False Then
            separators = StringTable2.awk(857882667)
        Else
            separators = StringTable2.awk(857758281)
        End If

        ' RemoveEmptyEntries drops the empty strings left between adjacent separators, so runs of
        ' separators yield no tokens.
        tokens = head.Split(separators.ToCharArray(), StringSplitOptions.RemoveEmptyEntries)

        Try
            Dim index As Integer
            For index = 0 To tokens.Length - 1
                ' The test is strictly greater than 50: a 50-character token is skipped, a
                ' 51-character one is taken. The first match wins and the method returns at once;
                ' a 200-character token leaves its first 150 characters in LastOversizedToken.
                If Len(tokens(index)) > 50 Then
                    token = tokens(index)
                    ' LastOversizedToken keeps at most 150 characters of the token.
                    AppState.LastOversizedToken = Left(token, 150)
                    ' found is only ever set to True, never reset, so the caller must pass it in
                    ' as False; token stays as passed when nothing matches.
                    found = True
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            ' Any exception in the loop is shown to the user and swallowed, leaving found and
            ' token as they were.
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' All queries run over one SQL connection held for the whole rewrite. The progress bar
    ''' advances once at the start, once after the fixed pairs are added, and once per text pass:
    ''' one pass for a small corpus, one per chunk otherwise.
    ''' </summary>
    Public Sub PatchDatabaseScript()

        FormHost.glu().gny().WaitProgressBar().Enabled = True

        Call AppState.AdvanceProgressBar()

        ' get corpus size
        Dim corpusPath As String = AppState.FilePath
        Dim corpusInfo As New System.IO.FileInfo(corpusPath)
        ' FileInfo.Length is the size in bytes, so the thresholds below count bytes, not
        ' characters.
        Dim corpusSize As Long = corpusInfo.Length

        ' size class of the corpus
        Dim sizeClass As String
        ' Examples: 4,999,999 bytes takes the first class, 5,000,000 or 12,000,000 the second, and
        ' 30,000,000 or more the third. Later branches compare sizeClass with these same keys.
        If corpusSize < 5000000 Then
            sizeClass = StringTable2.awk(857758236)
        ElseIf corpusSize >= 5000000 And corpusSize < 30000000 Then
            sizeClass = StringTable2.awk(857758441)
        Else
            sizeClass = StringTable2.awk(857758457)
        End If

        ' Set SQLSERVER parameters:
        Dim prefix, middle, serverPart, connectionString As String
        If AppState.DataSourcePath.Contains(StringTable2.awk(858350940)) Then
            ' AppState.DataSourcePath is rewritten in place, so the change outlasts this call.
            AppState.DataSourcePath = AppState.DataSourcePath.Replace(StringTable2.awk(858350940), StringTable2.awk(858350890))
        End If
        prefix = StringTable2.awk(858350899)
        middle = StringTable2.awk(858350861)
        ' The connection string is three fixed pieces, then the data source path as it stands
        ' after the substitution above, then a fixed tail.
        serverPart = StringTable2.awk(858351085) & AppState.DataSourcePath
        serverPart &= StringTable2.awk(857758408)
        connectionString = prefix & middle & serverPart
        Using connection As New SqlClient.SqlConnection(connectionString)
        ' The connection is newly created here; the Using block closes it on every exit, including
        ' exceptions, after all queries and file writes are done.
        If connection.State <> ConnectionState.Open Then connection.Open()

        If System.IO.File.Exists(corpusPath) = True Then
            '
            Dim text As String
            Dim oldText As String = String.Empty
            Dim newText As String = String.Empty
            ' Any LanguageId outside 1 to 6 falls back to the default query.
            Select Case AppState.LanguageId
                Case 1
                    AppState.ProbePath = StringTable2.awk(857758339)
                Case 2
                    AppState.ProbePath = StringTable2.awk(857759059)
                Case 3
                    AppState.ProbePath = StringTable2.awk(857759203)
                Case 4
                    AppState.ProbePath = StringTable2.awk(857759155)
                Case 5
                    AppState.ProbePath = StringTable2.awk(857758787)
                Case 6
                    AppState.ProbePath = StringTable2.awk(857758739)
                Case Else
                    AppState.ProbePath = StringTable2.awk(857758883)
            End Select
            ' The replacement rows are loaded first; only columns 0 and 1 are read later, as old
            ' and new text.
            Dim replacementAdapter As New SqlClient.SqlDataAdapter(AppState.ProbePath, connection)
            Dim replacements As New DataTable()
            Call replacementAdapter.Fill(replacements)
            '
            Dim fromValues(24) As String
            Dim toValues(24) As String

            fromValues(1) = StringTable2.awk(857759610)
            toValues(1) = StringTable2.awk(857759552)

            fromValues(2) = StringTable2.awk(857759564)
            toValues(2) = StringTable2.awk(857759578)

            fromValues(3) = StringTable2.awk(857759526)
            toValues(3) = StringTable2.awk(857759532)

            fromValues(4) = StringTable2.awk(857759544)
            toValues(4) = StringTable2.awk(857759494)

            fromValues(5) = StringTable2.awk(857759506)
            toValues(5) = StringTable2.awk(857759512)

            fromValues(6) = StringTable2.awk(857759716)
            toValues(6) = StringTable2.awk(857759730)

            fromValues(7) = StringTable2.awk(857759742)
            toValues(7) = StringTable2.awk(857759684)

            fromValues(8) = StringTable2.awk(857759696)
            toValues(8) = StringTable2.awk(857759710)

            fromValues(9) = StringTable2.awk(857759658)
            toValues(9) = StringTable2.awk(857759664)

            fromValues(10) = StringTable2.awk(857759676)
            toValues(10) = StringTable2.awk(857759626)

            fromValues(11) = StringTable2.awk(857759638)
            toValues(11) = StringTable2.awk(857759644)

            fromValues(12) = StringTable2.awk(857759336)
            toValues(12) = StringTable2.awk(857759350)

            fromValues(13) = StringTable2.awk(857759298)
            toValues(13) = StringTable2.awk(857759304)

            fromValues(14) = StringTable2.awk(857759316)
            toValues(14) = StringTable2.awk(857759266)

            fromValues(15) = StringTable2.awk(857759278)
            toValues(15) = StringTable2.awk(857759285)

            fromValues(16) = StringTable2.awk(857759233)
            toValues(16) = StringTable2.awk(857759285)

            fromValues(17) = StringTable2.awk(857759244)
            toValues(17) = StringTable2.awk(857759258)

            fromValues(18) = StringTable2.awk(857759457)
            toValues(18) = StringTable2.awk(857759471)

            fromValues(19) = StringTable2.awk(857759477)
            toValues(19) = StringTable2.awk(857759471)

            fromValues(20) = StringTable2.awk(857759427)
            toValues(20) = StringTable2.awk(857759471)

            fromValues(21) = StringTable2.awk(857759433)
            toValues(21) = StringTable2.awk(857759450)

            ' MAI INSERIRE "' : LASCIARE GLI SPAZI !!!!
            fromValues(22) = StringTable2.awk(858299677) & Chr(147) & StringTable2.awk(858299677)
            toValues(22) = StringTable2.awk(857759403) & Chr(147) & StringTable2.awk(858457869)

            ' Pairs 23 and 24 are set only for the smallest size class; for larger classes they
            ' stay Nothing, and rowCount stops at 22, so they are never added.
            If sizeClass = StringTable2.awk(857758236) Then
                fromValues(23) = StringTable2.awk(857759408)
                toValues(23) = StringTable2.awk(857759422)
                fromValues(24) = StringTable2.awk(857759365)
                toValues(24) = StringTable2.awk(857759383)
            End If

            Dim rowCount As Short
            If sizeClass = StringTable2.awk(857758236) Then
                rowCount = 24
            Else
                rowCount = 22
            End If

            ' The fixed pairs are appended after the database rows, so the replacement loop
            ' applies them last; NewRow relies on the query result having at least two columns.
            For rowIndex As Integer = 1 To rowCount
                Dim newRow As DataRow = replacements.NewRow()
                newRow(0) = fromValues(rowIndex)
                newRow(1) = toValues(rowIndex)
                Call replacements.Rows.Add(newRow)
            Next

            Dim useWordTable As Boolean = False
            Call AppState.AdvanceProgressBar()
            ' The word table is used only when elr(7) is not 3, LanguageId is below 7 and the corpus is
            ' under 30,000,000 bytes. Otherwise ProbePath keeps the replacement query and the
            ' adapter below is never filled.
            If AppState.elr(7) <> 3 And AppState.LanguageId < 7 And sizeClass <> StringTable2.awk(857758457) Then
                useWordTable = True
                AppState.eno = 2
                Call AppState.CheckLengthLimit(AppState.eno)
                Select Case AppState.LanguageId
                    Case 1
                        AppState.ProbePath = StringTable2.awk(857756000)
                    Case 2
                        AppState.ProbePath = StringTable2.awk(857755911)
                    Case 3
                        AppState.ProbePath = StringTable2.awk(857756074)
                    Case 4
                        AppState.ProbePath = StringTable2.awk(857755721)
                    Case 5
                        AppState.ProbePath = StringTable2.awk(857755884)
                    Case 6
                        AppState.ProbePath = StringTable2.awk(857755795)
                End Select
            End If
            Dim wordAdapter As New SqlClient.SqlDataAdapter(AppState.ProbePath, connection)
            Dim wordTable As New DataTable
            If useWordTable Then Call wordAdapter.Fill(wordTable)

            ' Same output path ConcatenateFiles appends to; ers is called on it before either
            ' branch writes.
            Dim outputPath As String = AppState.CurrentFolder & StringTable2.awk(858523328)
            Call AppState.ers(outputPath)

            ' Normalization of some chars
            If sizeClass = StringTable2.awk(857758236) Then
                ' files under 5,000,000 bytes: whole text at once
                '
                Dim reader As New System.IO.StreamReader(corpusPath, System.Text.Encoding.GetEncoding(1252))
                text = Nothing
                text = reader.ReadToEnd
                Call reader.Dispose()
                Try
                    Dim row As Integer
                    For row = 0 To replacements.Rows.Count - 1
                        ' Each stored value loses its first and last character, so a
                        ' five-character value yields its middle three; the fixed pairs pass
                        ' through this too. A value shorter than two characters makes the Mid
                        ' length negative, so Mid throws ArgumentException, which the SqlException
                        ' handler does not catch.
                        oldText = Mid(replacements.Rows(row).Item(0).ToString, 2, Len(replacements.Rows(row).Item(0).ToString) - 2)
                        newText = Mid(replacements.Rows(row).Item(1).ToString, 2, Len(replacements.Rows(row).Item(1).ToString) - 2)
                        ' Pairs run in row order, each on the previous result, so an earlier pair
                        ' can create or remove text that a later pair matches. String.Replace
                        ' compares ordinally and is case-sensitive, and it throws on an empty old
                        ' value.
                        text = text.Replace(oldText, newText)
                    Next
                    ' When epq is False, one more fixed pair is applied after all the table rows.
                    If AppState.epq = False Then
                        oldText = StringTable2.awk(857756470)
                        newText = StringTable2.awk(857756478)
                        text = text.Replace(oldText, newText)
                    End If
                    Call AppState.AdvanceProgressBar()
                    If useWordTable Then
                        For row = 0 To wordTable.Rows.Count - 1
                            ' Each word is framed by the same separator string on both sides and
                            ' escaped, so it matches literally and only where that framing
                            ' surrounds it. Matching ignores case, while the inserted text keeps
                            ' the table's spelling.
                            oldText = StringTable2.awk(858397869) & wordTable.Rows(row).Item(0).ToString & StringTable2.awk(858397869)
                            newText = StringTable2.awk(858397869) & wordTable.Rows(row).Item(1).ToString & StringTable2.awk(858397869)
                            text = System.Text.RegularExpressions.Regex.Replace(text, _
                            System.Text.RegularExpressions.Regex.Escape(oldText), newText, _
                            System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                        Next
                    End If
                Catch sqlError As SqlClient.SqlException
                    ' Display error message.
                    MessageBox.Show(sqlError.Message)
                End Try
            Else
                ' files with 5,000,000 bytes or more: processed in chunks
                '

                ' size of chunks
                Dim chunkSize As Integer = 5000000

                ' number of chunks
                Dim chunkCount As Short
                ' SplitFile returns the number of chunks in chunkCount. Each chunk is read back by
                ' a name built from the corpus path, a suffix and the chunk number, formatted the
                ' same way here and in the clean-up loop.
                Call SplitFile(corpusPath, AppState.CurrentFolder, chunkSize, chunkCount)

                ' names of temporary files
                Dim tempFiles(chunkCount) As String

                ' main loop file by file
                For chunk As Short = 1 To chunkCount

                    Dim chunkPath As String = corpusPath & StringTable2.awk(858393109) & Format(chunk, StringTable2.awk(858265709))
                    '
                    Dim reader As New System.IO.StreamReader(chunkPath, System.Text.Encoding.UTF8)
                    text = Nothing
                    text = reader.ReadToEnd
                    Call reader.Dispose()
                    Try
                        Dim row As Integer
                        For row = 0 To replacements.Rows.Count - 1
                            oldText = Mid(replacements.Rows(row).Item(0).ToString, 2, Len(replacements.Rows(row).Item(0).ToString) - 2)
                            newText = Mid(replacements.Rows(row).Item(1).ToString, 2, Len(replacements.Rows(row).Item(1).ToString) - 2)
                            text = text.Replace(oldText, newText)
                        Next
                        If AppState.epq = False Then
                            oldText = StringTable2.awk(857756470)
                            newText = StringTable2.awk(857756478)
                            text = text.Replace(oldText, newText)
                        End If
                        Call AppState.AdvanceProgressBar()
                        ' The size-class test admits only the middle class; useWordTable is
                        ' already False for the largest class, so corpora of 30,000,000 bytes or
                        ' more get only the character pairs.
                        If useWordTable And sizeClass = StringTable2.awk(857758441) Then
                            For row = 0 To wordTable.Rows.Count - 1
                                oldText = StringTable2.awk(858397869) & wordTable.Rows(row).Item(0).ToString & StringTable2.awk(858397869)
                                newText = StringTable2.awk(858397869) & wordTable.Rows(row).Item(1).ToString & StringTable2.awk(858397869)
                                text = System.Text.RegularExpressions.Regex.Replace(text, _
                                System.Text.RegularExpressions.Regex.Escape(oldText), newText, _
                                System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                            Next
                        End If
                    Catch sqlError As SqlClient.SqlException
                        ' Display error message.
                        MessageBox.Show(sqlError.Message)
                    End Try

                    ' write temporary file 
                    tempFiles(chunk) = AppState.CurrentFolder & StringTable2.awk(857756420) & Format(chunk, StringTable2.awk(858265709))
                    ' The same temporary name is stored in tempFiles before ers is called on it
                    ' and the chunk text is written, so the concatenation and clean-up loops find
                    ' every chunk under that name.
                    Dim tempPath As String = AppState.CurrentFolder & StringTable2.awk(857756420) & Format(chunk, StringTable2.awk(858265709))
                    Call AppState.ers(tempPath)

                    System.IO.File.WriteAllText(AppState.CurrentFolder & StringTable2.awk(857756420) & Format(chunk, StringTable2.awk(858265709)), text)

                Next

                ' merge results
                'loop on temporary files
                Call ConcatenateFiles(tempFiles, chunkCount)

                ' Temporary and chunk files are deleted only after all of them have been
                ' concatenated; the Exists checks let the loop pass over any file that is already
                ' gone.
                For chunk As Short = 1 To chunkCount
                    If System.IO.File.Exists(tempFiles(chunk)) Then
                        System.IO.File.Delete(tempFiles(chunk))
                    End If
                    Dim chunkPath As String = corpusPath & StringTable2.awk(858393109) & Format(chunk, StringTable2.awk(858265709))
                    If System.IO.File.Exists(chunkPath) Then
                        System.IO.File.Delete(chunkPath)
                    End If
                Next
            End If

            ' Only the small class writes here; the chunked branch has already built its output
            ' through ConcatenateFiles, and at this point text holds just the last chunk.
            If sizeClass = StringTable2.awk(857758236) Then
                ' write  file 
                Dim resultPath As String = AppState.CurrentFolder & StringTable2.awk(858523328)
                Call AppState.ers(resultPath)
                System.IO.File.WriteAllText(AppState.CurrentFolder & StringTable2.awk(858523328), text)
            End If
        Else
            ' Shown when the corpus file does not exist at this point; no output is written, and
            ' the connection still closes at End Using.
            MsgBox(StringTable2.awk(857756443))
        End If
        End Using

    End Sub

End Module
