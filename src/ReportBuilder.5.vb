' Builds a word co-occurrence report. The mode string e decides how the list of selected words is
' assembled. For each word, database queries run through AppState, pairs of items that share a
' context unit are counted, and each pair's count and a normalized association value go into one
' DataTable that is saved under a fixed name. The user then picks an output file, which receives a
' text report made of StringTable2 fragments, per-word summaries and a lower-triangular similarity
' matrix between the selected words, and the file is opened. Every query or command text passes
' through the shared AppState.ProbePath, so each step sets it right before ExecuteCommand,
' QueryTable or QueryCount.
Imports System.IO
Imports System.Reflection

Partial Module ReportBuilder

    ''' <summary>
    ''' e is compared against StringTable2 entries throughout. Entry 858424489 selects one family of
    ''' queries, and entries 858707058 and 858707068 select the two other supported modes. Any other
    ''' value stops the export at the Select Case below.
    ''' </summary>
    Public Sub ExportReport(ByRef e As String)

        ' The progress form is closed first so it can be reconfigured from scratch: its title and
        ' texts are set, the option controls and OK button are hidden, and only the header,
        ' message and progress indicator are shown. Refresh forces it to paint before the long
        ' synchronous work that follows blocks the UI thread.
        FormHost.Forms().ProgressForm().Close()
        FormHost.Forms().ProgressForm().Text = StringTable2.GetText(857988530)
        FormHost.Forms().ProgressForm().HeaderLabel.Visible = True
        FormHost.Forms().ProgressForm().HeaderLabel.Text = StringTable2.GetText(857988499)
        FormHost.Forms().ProgressForm().MessageLabel.Text = StringTable2.GetText(857988197)
        FormHost.Forms().ProgressForm().MessageLabel.Visible = True
        FormHost.Forms().ProgressForm().InfoLabel.Visible = False
        FormHost.Forms().ProgressForm().FirstOption.Visible = False
        FormHost.Forms().ProgressForm().SecondOption.Visible = False
        FormHost.Forms().ProgressForm().ThirdOption.Visible = False
        FormHost.Forms().ProgressForm().OkButton.Visible = False
        FormHost.Forms().ProgressForm().ProgressIndicator.Visible = True
        FormHost.Forms().ProgressForm().Show()
        FormHost.Forms().ProgressForm().Refresh()

        Dim existsFlag As Short
        Dim rowCount As Integer
        Dim resultTable As DataTable
        Dim baseName, outputPath As String
        Dim i, j As Integer
        Dim k As Short
        Dim n As Integer
        Dim wordCount As Short
        Dim rowTotal As Integer
        Dim word As String
        Dim labels() As String
        Dim threshold As Double
        Dim frequencies() As Integer
        Dim currentWord As String
        Dim words() As String
        Dim cooccurrence(,) As Integer
        Dim resultName As String
        Dim windowSize As Short
        Dim saveDialog As SaveFileDialog
        Dim defaultFileName, suffix As String
        Dim wordTable1, wordTable2, wordTable3 As DataTable
        Dim rowIndex, colIndex As Integer
        Dim copyTable As DataTable
        Dim itemCodes(), contextCodes() As Long
        Dim copyName As String
        Dim occurrenceTable, wordList, frequencyTable As DataTable
        Dim tableName As String
        Dim wordRows As DataTable
        Dim column As DataColumn
        Dim newRow As DataRow
        Dim resultRow As DataRow
        Dim similarity(,) As Double
        Dim maxDistance As Single
        Dim size As Integer
        Dim lastRow As Long
        Dim thresholdTable, summaryTable, headerTable, listTable, detailTable, distanceTable As DataTable
        Dim suffix2 As String
        Dim wordTable4, wordTable5, pairTable As DataTable

        ' Both tables are dropped up front so rows from an earlier export cannot mix with this
        ' one. Table 858429326 is the same name under which resultTable is saved at the end.
        AppState.DropTable(StringTable2.GetText(858429046))
        AppState.DropTable(StringTable2.GetText(858429326))

        ' The preparation command run here depends only on whether e matches entry 858424489.
        If e <> StringTable2.GetText(858424489) Then
            AppState.ProbePath = StringTable2.GetText(857988222)
            AppState.ExecuteCommand(AppState.ProbePath)
        Else
            AppState.ProbePath = StringTable2.GetText(857988971)
            AppState.ExecuteCommand(AppState.ProbePath)
        End If

        ' list of the selected words
        ''''''''''''''''''''''''''''''
        existsFlag = 0
        ' For modes other than 858424489, the number of words comes from
        ' AppState.SelectedWordCount. The words come from a stored table when one exists for the
        ' current mode; otherwise they are generated names.
        If e <> StringTable2.GetText(858424489) Then
            wordCount = AppState.SelectedWordCount
            ' words is used from index 1 to wordCount, and index 0 is left empty.
            ReDim words(wordCount)
            If e = StringTable2.GetText(858707058) Then
                existsFlag = 0
                If AppState.TableExists(StringTable2.GetText(858492177)) Then
                    existsFlag = 1
                End If
            Else
                existsFlag = 0
                If AppState.TableExists(StringTable2.GetText(858380373)) Then
                    existsFlag = 1
                End If
            End If
            If existsFlag <> 1 Then
                For k = 1 To wordCount
                    suffix = Nothing
                    ' Str puts a leading space before a positive number, and Trim removes it.
                    ' Positions 1 to 9 get an extra StringTable2 prefix before the digit, while 10
                    ' and up use the bare number, so k = 3 and k = 12 are built differently.
                    If k < 10 Then
                        suffix = StringTable2.GetText(858418117) & Format(Trim(Str(k)))
                    Else
                        suffix = Format(Trim(Str(k)))
                    End If
                    words(k) = StringTable2.GetText(858482030) & suffix
                Next
            Else
                If e = StringTable2.GetText(858707058) Then
                    AppState.ProbePath = StringTable2.GetText(858666504)
                    wordTable1 = AppState.QueryTable(AppState.ProbePath)
                    For k = 1 To wordCount
                        ' Row k-1, column 1 of the stored table gives word k, so the query must
                        ' return at least wordCount rows or the indexing throws.
                        words(k) = CStr(wordTable1.Rows(k - 1)(1))
                    Next
                Else
                    AppState.ProbePath = StringTable2.GetText(858666668)
                    wordTable2 = AppState.QueryTable(AppState.ProbePath)
                    For k = 1 To wordCount
                        words(k) = CStr(wordTable2.Rows(k - 1)(1))
                    Next
                End If
            End If
        Else
            ' In mode 858424489 the word count is not taken from AppState.SelectedWordCount.
            ' ProbeLength is reset to 0 before QueryCount, and whatever it holds afterward becomes
            ' wordCount. CShort throws if that value exceeds the Short range.
            AppState.ProbePath = StringTable2.GetText(858425990)
            AppState.ProbeLength = 0
            AppState.QueryCount(AppState.ProbePath, AppState.ProbeLength)
            wordCount = CShort(AppState.ProbeLength)
            existsFlag = 0
            If AppState.TableExists(StringTable2.GetText(858429168)) Then
                existsFlag = 1
            End If
            If existsFlag = 1 Then
                AppState.ProbePath = StringTable2.GetText(857988883)
                AppState.ExecuteCommand(AppState.ProbePath)
            End If
            ' Table 857989073 is rebuilt by the next command, and the word list is then read from
            ' its query's column 0 in row order.
            AppState.DropTable(StringTable2.GetText(857989073))
            AppState.ProbePath = StringTable2.GetText(857989028)
            AppState.ExecuteCommand(AppState.ProbePath)
            ReDim words(wordCount)
            AppState.ProbePath = StringTable2.GetText(857988620)
            wordTable3 = AppState.QueryTable(AppState.ProbePath)
            For k = 1 To wordCount
                words(k) = CStr(wordTable3.Rows(k - 1)(0))
            Next
        End If

        ' co-occurrences of each selected word
        ''''''''''''''''''''''''''''''''''''''''
        resultTable = New DataTable()
        ' Each pass handles one selected word. Temporary table 857974829 is dropped and recreated
        ' per word, while resultTable keeps collecting rows across all passes.
        For k = 1 To wordCount
            AppState.DropTable(StringTable2.GetText(857974829))
            If e <> StringTable2.GetText(858424489) Then
                word = words(k)
                AppState.ProbePath = StringTable2.GetText(857988758)
                AppState.ExecuteCommand(AppState.ProbePath)
                ' The query text embeds the word position k twice, so each pass reads the rows
                ' belonging to word k.
                AppState.ProbePath = StringTable2.GetText(857985335) & Trim(Str(k)) & StringTable2.GetText(857985476) & Trim(Str(k)) & StringTable2.GetText(857985149)
                wordRows = AppState.QueryTable(AppState.ProbePath)
                ' Inserting a column at ordinal 0 shifts every returned column one place to the
                ' right. Column 0 then holds the upper-cased word, and column 2 (the former column
                ' 1) is overwritten with 1-based row numbers.
                wordRows.Columns.Add(StringTable2.GetText(858424489)).SetOrdinal(0)
                For i = 0 To wordRows.Rows.Count - 1
                    wordRows.Rows(i)(0) = UCase(word)
                    wordRows.Rows(i)(2) = i + 1
                Next
                tableName = StringTable2.GetText(857974829)
                AppState.SaveTable(wordRows, tableName)
            Else
                word = words(k)
                AppState.ProbePath = StringTable2.GetText(857985056) & UCase(word) & StringTable2.GetText(857985913)
                AppState.ExecuteCommand(AppState.ProbePath)
            End If

            ' wordList drives the size of the per-word arrays. An empty result ends the whole
            ' export with a message, and rows gathered for earlier words are discarded because
            ' SaveTable at the end is never reached.
            AppState.ProbePath = StringTable2.GetText(857985838)
            wordList = AppState.QueryTable(AppState.ProbePath)
            n = wordList.Rows.Count
            If n < 1 Then
                MsgBox(StringTable2.GetText(857986034))
                AppState.DropTable(StringTable2.GetText(858429046))
                AppState.DropTable(StringTable2.GetText(857974829))
                FormHost.Forms().ProgressForm().Close()
                Exit Sub
            End If

            ' copyTable gets the same column names as wordList. A new DataColumn defaults to the
            ' String type, so every copied value and the numbering written below are stored as
            ' strings.
            copyTable = New DataTable()
            For i = 0 To wordList.Columns.Count - 1
                column = New DataColumn()
                column.ColumnName = wordList.Columns(i).ColumnName.ToString()
                copyTable.Columns.Add(column)
            Next
            For i = 0 To wordList.Rows.Count - 1
                newRow = copyTable.NewRow()
                For j = 0 To wordList.Columns.Count - 1
                    newRow(copyTable.Columns(j).ColumnName.ToString()) = wordList.Rows(i)(j)
                Next
                copyTable.Rows.Add(newRow)
            Next

            ' labels and frequencies are 1-based like words. labels(i) is column 1 of row i-1 in
            ' wordList, and frequencies is filled from a separate query below.
            ReDim labels(n)
            ReDim frequencies(n)
            For i = 1 To n
                ' Column 858420900 is renumbered 1..n so that row position i matches the index
                ' used for labels, frequencies and the co-occurrence matrix.
                copyTable.Rows(i - 1)(StringTable2.GetText(858420900)) = i
                labels(i) = CStr(wordList.Rows(i - 1)(1))
            Next
            AppState.ProbePath = StringTable2.GetText(857985954)
            AppState.ExecuteCommand(AppState.ProbePath)
            copyName = StringTable2.GetText(857974829)
            AppState.SaveTable(copyTable, copyName)

            AppState.ProbePath = StringTable2.GetText(857985982)
            frequencyTable = AppState.QueryTable(AppState.ProbePath)
            ' n is re-read from the frequency query, and this value sizes the co-occurrence
            ' matrix. The frequency column is 4 in the non-858424489 modes and 3 in mode
            ' 858424489.
            n = frequencyTable.Rows.Count
            For i = 1 To n
                If e <> StringTable2.GetText(858424489) Then
                    frequencies(i) = CInt(frequencyTable.Rows(i - 1)(4))
                Else
                    frequencies(i) = CInt(frequencyTable.Rows(i - 1)(3))
                End If
            Next

            ' Item codes index this matrix directly, so they must lie between 0 and n. A code
            ' outside that range raises an exception that the handler below shows, and the export
            ' stops without saving any results. Code 0 is counted but never
            ' reaches the report, since the loops below start at 1.
            ReDim cooccurrence(n, n)
            ' windowSize caps how many following rows are examined for each occurrence, so at most
            ' 2000 pairs start from any single row.
            windowSize = 2000
            existsFlag = 0
            ' The existence of table 858468364 picks between two query shapes in the two numbered
            ' modes, and the word count and position k are spliced into the text.
            If AppState.TableExists(StringTable2.GetText(858468364)) Then
                existsFlag = 1
            End If

            Select Case e
                Case StringTable2.GetText(858424489)
                    currentWord = words(k)
                    If existsFlag = 1 Then
                        AppState.DropTable(StringTable2.GetText(857985559))
                        AppState.ProbePath = StringTable2.GetText(857985768)
                        AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetText(857986529) & currentWord & StringTable2.GetText(857986096)
                    Else
                        AppState.DropTable(StringTable2.GetText(857985559))
                        AppState.ProbePath = StringTable2.GetText(857985768)
                        AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetText(857986529) & currentWord & StringTable2.GetText(857986096)
                    End If
                Case StringTable2.GetText(858707058)
                    If existsFlag = 1 Then
                        AppState.ProbePath = StringTable2.GetText(857986224) & Trim(Str(AppState.SelectedWordCount)) & StringTable2.GetText(858374746) & Trim(Str(k)) & StringTable2.GetText(857986983)
                    Else
                        AppState.ProbePath = StringTable2.GetText(857986642) & Trim(Str(AppState.SelectedWordCount)) & StringTable2.GetText(857991458) & Trim(Str(AppState.SelectedWordCount)) & StringTable2.GetText(858374746) & Trim(Str(k)) & StringTable2.GetText(857991654)
                    End If
                Case StringTable2.GetText(858707068)
                    If existsFlag = 1 Then
                        AppState.ProbePath = StringTable2.GetText(857991629) & Trim(Str(AppState.SelectedWordCount)) & StringTable2.GetText(858282970) & Trim(Str(k)) & StringTable2.GetText(857991389)
                    Else
                        AppState.ProbePath = StringTable2.GetText(857992011) & Trim(Str(AppState.SelectedWordCount)) & StringTable2.GetText(858431201) & Trim(Str(k)) & StringTable2.GetText(857991770)
                    End If
                Case Else
                    MsgBox(StringTable2.GetText(858390607))
                    FormHost.Forms().ProgressForm().Close()
                    Exit Sub
            End Select

            ' Each row of occurrenceTable gives an item code in column 0 and a context-unit code
            ' in column 1. The pair scan below relies on rows of one context unit being adjacent.
            occurrenceTable = AppState.QueryTable(AppState.ProbePath)
            AppState.DropTable(StringTable2.GetText(857985559))
            rowCount = occurrenceTable.Rows.Count
            ' When the query returns no rows, ReDim with an upper bound of -1 creates empty arrays
            ' and the counting loop does nothing, so only the symmetry passes and an empty report
            ' section follow.
            ReDim itemCodes(rowCount - 1)
            ReDim contextCodes(rowCount - 1)
            For i = 0 To rowCount - 1
                itemCodes(i) = CLng(occurrenceTable.Rows(i)(0))
                contextCodes(i) = CLng(occurrenceTable.Rows(i)(1))
            Next

            ' count pairs of words that share the same context unit
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            rowIndex = 0
            colIndex = 0
            Try
                ' For each row i, the following rows are counted as long as they share row i's
                ' context code, and the scan stops at the first row with a different context. For
                ' example, contexts [7,7,7,9] with items [1,2,3,1] count (1,2), (1,3) and (2,3),
                ' and nothing pairs with the last row. Counts are directional: (a,b) is stored at
                ' rowIndex a, colIndex b, in order of appearance.
                For i = 0 To rowCount - 1
                    rowIndex = CInt(itemCodes(i))
                    For j = 1 To windowSize
                        If i + j <= rowCount - 1 Then
                            If contextCodes(i + j) = contextCodes(i) Then
                                colIndex = CInt(itemCodes(i + j))
                                cooccurrence(rowIndex, colIndex) = cooccurrence(rowIndex, colIndex) + 1
                            Else
                                Exit For
                            End If
                        End If
                    Next
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                AppState.DropTable(StringTable2.GetText(858429046))
                AppState.DropTable(StringTable2.GetText(857974829))
                FormHost.Forms().ProgressForm().Close()
                Exit Sub
            End Try

            ' symmetric matrix
            ''''''''''''''''''''
            For i = 1 To n
                For j = 1 To n
                    cooccurrence(i, j) = cooccurrence(i, j) + cooccurrence(j, i)
                Next
            Next
            For i = 1 To n
                For j = 1 To n
                    cooccurrence(j, i) = cooccurrence(i, j)
                Next
            Next

            If Not AppState.TableExists(StringTable2.GetText(858429326)) Then
                AppState.DropTable(StringTable2.GetText(858429326))
                AppState.ProbePath = StringTable2.GetText(857991710)
                AppState.ExecuteCommand(AppState.ProbePath)
                resultTable.Columns.Add(StringTable2.GetText(857992571))
                resultTable.Columns.Add(StringTable2.GetText(858466982))
                resultTable.Columns.Add(StringTable2.GetText(857992519))
                resultTable.Columns.Add(StringTable2.GetText(858466994))
                resultTable.Columns.Add(StringTable2.GetText(857992534))
                resultTable.Columns.Add(StringTable2.GetText(857992487))
                resultTable.Columns.Add(StringTable2.GetText(857992496))
            End If

            ' Because the matrix is symmetric, each unordered pair with a nonzero count produces
            ' two rows, (i,j) and (j,i). The diagonal is skipped by i <> j.
            For i = 1 To n
                For j = 1 To n
                    If i <> j And cooccurrence(i, j) > 0 Then
                        resultRow = resultTable.NewRow()
                        resultRow(StringTable2.GetText(857992571)) = words(k)
                        resultRow(StringTable2.GetText(858466982)) = labels(i)
                        resultRow(StringTable2.GetText(857992519)) = Trim(Str(frequencies(i)))
                        resultRow(StringTable2.GetText(858466994)) = labels(j)
                        resultRow(StringTable2.GetText(857992534)) = Trim(Str(frequencies(j)))
                        resultRow(StringTable2.GetText(857992487)) = cooccurrence(i, j)
                        ' The association value divides the count by the geometric mean of the two
                        ' frequencies. For example, count 4 with frequencies 16 and 4 gives 4 / (4
                        ' * 2) = 0.5, which is then formatted with StringTable2 entry 858392567.
                        resultRow(StringTable2.GetText(857992496)) = Format(cooccurrence(i, j) / (Math.Sqrt(frequencies(i)) * Math.Sqrt(frequencies(j))), StringTable2.GetText(858392567))
                        resultTable.Rows.Add(resultRow)
                    End If
                Next
            Next
        Next k

        ' The collected rows for all words are saved once, after the loop, and only then are the
        ' temporary tables dropped. An early exit above therefore leaves no saved results.
        resultName = StringTable2.GetText(858429326)
        AppState.SaveTable(resultTable, resultName)
        AppState.DropTable(StringTable2.GetText(857989073))
        AppState.DropTable(StringTable2.GetText(858429023))
        AppState.ProbePath = StringTable2.GetText(857992509)
        AppState.ExecuteCommand(AppState.ProbePath)
        AppState.DropTable(StringTable2.GetText(858429046))
        AppState.DropTable(StringTable2.GetText(857974829))

        ' choose the output file name
        '''''''''''''''''''''''''''''''
        baseName = StringTable2.GetText(857992311)
        defaultFileName = baseName & StringTable2.GetText(858471576)
        saveDialog = New SaveFileDialog()
        saveDialog.FileName = defaultFileName
        saveDialog.Filter = StringTable2.GetText(858468505)
        saveDialog.Title = StringTable2.GetText(858469232)
        saveDialog.InitialDirectory = AppState.DefaultExportFolder

        ' The progress form is closed before the modal save dialog so that the dialog is not
        ' covered.
        FormHost.Forms().ProgressForm().Close()

        ' A cancelled dialog or an empty file name skips writing entirely. The saved results table
        ' remains in the database either way.
        If saveDialog.ShowDialog() <> DialogResult.OK Or saveDialog.FileName = "" Then
        Else
            outputPath = saveDialog.FileName
            AppState.PrepareOutputFile(outputPath)

            ' The writer opens in append mode after PrepareOutputFile has removed an existing file.
            Using writer As New StreamWriter(saveDialog.FileName, True)
                writer.WriteLine(StringTable2.GetText(858472292))
                writer.WriteLine(StringTable2.GetText(858485242))
                writer.WriteLine(StringTable2.GetText(857992275))
                writer.WriteLine(StringTable2.GetText(858329716))
                writer.WriteLine(StringTable2.GetText(858479573))
                ' The header line carries the current date and time through Today and TimeOfDay.
                writer.WriteLine(StringTable2.GetText(858471939) & Today & StringTable2.GetText(858417031) & TimeOfDay)
                writer.WriteLine(StringTable2.GetText(858472173))
                writer.WriteLine(StringTable2.GetText(858472173))

                existsFlag = 0
                ' This optional section is written only when table 858392180 exists. It lists one
                ' line group per row of a query that embeds wordCount, and the closing text
                ' depends on whether more than three rows came back.
                If AppState.TableExists(StringTable2.GetText(858392180)) Then
                    existsFlag = 1
                End If
                If existsFlag = 1 Then
                    writer.WriteLine(StringTable2.GetText(857992201))
                    writer.WriteLine(StringTable2.GetText(858472173))
                    writer.WriteLine(StringTable2.GetText(858472173))
                    AppState.ProbePath = StringTable2.GetText(857992393) & wordCount & StringTable2.GetText(858440087)
                    headerTable = AppState.QueryTable(AppState.ProbePath)
                    rowTotal = headerTable.Rows.Count
                    writer.WriteLine(StringTable2.GetText(858476168))
                    writer.WriteLine(StringTable2.GetText(858510537))
                    writer.WriteLine(StringTable2.GetText(857993070))
                    For i = 0 To rowTotal - 1
                        writer.WriteLine(headerTable.Rows(i)(0))
                        writer.WriteLine(StringTable2.GetText(858682557))
                        writer.WriteLine(Str(Format(headerTable.Rows(i)(1), StringTable2.GetText(858392567))) & StringTable2.GetText(857993014))
                    Next
                    writer.WriteLine(StringTable2.GetText(858483003))
                    writer.WriteLine(StringTable2.GetText(858472593))
                    If rowTotal > 3 Then
                        writer.WriteLine(StringTable2.GetText(858472173))
                        writer.WriteLine(StringTable2.GetText(857992977))
                        writer.WriteLine(StringTable2.GetText(857993156))
                        writer.WriteLine(StringTable2.GetText(857992816))
                        writer.WriteLine(StringTable2.GetText(858472173))
                        writer.WriteLine(StringTable2.GetText(858472173))
                    Else
                        writer.WriteLine(StringTable2.GetText(858472173))
                        writer.WriteLine(StringTable2.GetText(857992977))
                        writer.WriteLine(StringTable2.GetText(857992729))
                        writer.WriteLine(StringTable2.GetText(857992889))
                        writer.WriteLine(StringTable2.GetText(858472173))
                        writer.WriteLine(StringTable2.GetText(858472173))
                    End If
                End If

                writer.WriteLine(StringTable2.GetText(857989456))
                writer.WriteLine(StringTable2.GetText(858472173))
                writer.WriteLine(StringTable2.GetText(857989397))
                writer.WriteLine(StringTable2.GetText(858472173))
                writer.WriteLine(StringTable2.GetText(857989562))
                writer.WriteLine(StringTable2.GetText(858479573))

                ' summary of the selected words
                '''''''''''''''''''''''''''''''''
                AppState.ProbePath = StringTable2.GetText(857989232)
                summaryTable = AppState.QueryTable(AppState.ProbePath)
                rowTotal = summaryTable.Rows.Count
                ' After the co-occurrence loop finishes, k equals wordCount + 1, so k - 1 is
                ' wordCount. The extra notice appears whenever the summary returns a different
                ' number of rows than there are selected words.
                If rowTotal <> k - 1 Then
                    writer.WriteLine(StringTable2.GetText(857989176))
                    writer.WriteLine(StringTable2.GetText(858479573))
                End If
                writer.WriteLine(StringTable2.GetText(858476168))
                writer.WriteLine(StringTable2.GetText(858510537))
                writer.WriteLine(StringTable2.GetText(857989292))
                For i = 1 To rowTotal
                    words(i) = CStr(summaryTable.Rows(i - 1)(0))
                    writer.WriteLine(summaryTable.Rows(i - 1)(0))
                    writer.WriteLine(StringTable2.GetText(858682557))
                    writer.WriteLine(Str(Format(summaryTable.Rows(i - 1)(1), StringTable2.GetText(858392567))))
                    writer.WriteLine(StringTable2.GetText(858683239))
                    writer.WriteLine(Str(Format(summaryTable.Rows(i - 1)(2), StringTable2.GetText(858392567))) & StringTable2.GetText(858683239) & Str(Format(summaryTable.Rows(i - 1)(3), StringTable2.GetText(858392567))) & StringTable2.GetText(857993014))
                Next
                writer.WriteLine(StringTable2.GetText(858483003))
                writer.WriteLine(StringTable2.GetText(858472593))
                writer.WriteLine(StringTable2.GetText(858479573))
                writer.WriteLine(StringTable2.GetText(857989976))
                writer.WriteLine(StringTable2.GetText(858479573))

                AppState.ProbePath = StringTable2.GetText(857989919)
                thresholdTable = AppState.QueryTable(AppState.ProbePath)
                lastRow = thresholdTable.Rows.Count
                ' threshold is twice column 0 of the last row of thresholdTable. A last value of
                ' 0.3 gives 0.6, and matrix cells at or above it are written with a different
                ' prefix. An empty thresholdTable makes the row index -1 and throws.
                threshold = CDbl(thresholdTable.Rows(CInt(lastRow - 1))(0) * 2)
                writer.WriteLine(StringTable2.GetText(858779211) & Format(thresholdTable.Rows(CInt(lastRow - 1))(0), StringTable2.GetText(858392567)) & StringTable2.GetText(858472173))
                writer.WriteLine(StringTable2.GetText(858479573))
                writer.WriteLine(StringTable2.GetText(857990048))
                writer.WriteLine(StringTable2.GetText(858479573))
                writer.WriteLine(StringTable2.GetText(858476168))
                writer.WriteLine(StringTable2.GetText(858510537))
                writer.WriteLine(StringTable2.GetText(857989740))
                ' Only the first row of each word's query is used, and words with no rows are left
                ' out. The line is assembled through reflection: a public static method of the
                ' Strings module, whose name comes from StringTable2, is invoked with the word and
                ' the formatted values. The next loop upper-cases the word directly instead.
                For k = 1 To wordCount
                    word = words(k)
                    AppState.ProbePath = StringTable2.GetText(857989652) & UCase(word) & StringTable2.GetText(857990504)
                    listTable = AppState.QueryTable(AppState.ProbePath)
                    If listTable.Rows.Count > 0 Then
                        writer.WriteLine(GetType(Strings).InvokeMember(StringTable2.GetText(858401983), BindingFlags.InvokeMethod Or BindingFlags.Public Or BindingFlags.Static, Nothing, Nothing, New Object() {words(k) & (StringTable2.GetText(858330994) + listTable.Rows(0)(1) + StringTable2.GetText(858392945) + listTable.Rows(0)(2) + StringTable2.GetText(858473616) + Str(Format(listTable.Rows(0)(3), StringTable2.GetText(858392567))) + StringTable2.GetText(857993014))}))
                    End If
                Next
                writer.WriteLine(StringTable2.GetText(858483003))
                writer.WriteLine(StringTable2.GetText(858472593))
                writer.WriteLine(StringTable2.GetText(858479573))
                writer.WriteLine(StringTable2.GetText(857990495))
                writer.WriteLine(StringTable2.GetText(858479573))
                writer.WriteLine(StringTable2.GetText(858476168))
                writer.WriteLine(StringTable2.GetText(858510537))
                writer.WriteLine(StringTable2.GetText(857989740))
                For k = 1 To wordCount
                    word = words(k)
                    AppState.ProbePath = StringTable2.GetText(857990629) & UCase(word) & StringTable2.GetText(857990265)
                    detailTable = AppState.QueryTable(AppState.ProbePath)
                    If detailTable.Rows.Count > 0 Then
                        writer.WriteLine(UCase(words(k)) & (StringTable2.GetText(858330994) + detailTable.Rows(0)(1) + StringTable2.GetText(858392945) + detailTable.Rows(0)(2) + StringTable2.GetText(858473616) + Str(Format(detailTable.Rows(0)(3), StringTable2.GetText(858392567))) + StringTable2.GetText(857993014)))
                    End If
                Next
                writer.WriteLine(StringTable2.GetText(858483003))
                writer.WriteLine(StringTable2.GetText(858472593))

                ' similarity matrix between the selected words
                ''''''''''''''''''''''''''''''''''''''''''''''''
                If e <> StringTable2.GetText(858424489) Then
                    If e = StringTable2.GetText(858707058) Then
                        existsFlag = 0
                        If AppState.TableExists(StringTable2.GetText(858492177)) Then
                            existsFlag = 1
                        End If
                    Else
                        existsFlag = 0
                        If AppState.TableExists(StringTable2.GetText(858380373)) Then
                            existsFlag = 1
                        End If
                    End If
                    If existsFlag <> 1 Then
                        suffix2 = Nothing
                        For k = 1 To wordCount
                            If k < 10 Then
                                suffix2 = StringTable2.GetText(858418117) & Format(Trim(Str(k)))
                            Else
                                suffix2 = Format(Trim(Str(k)))
                            End If
                            words(k) = StringTable2.GetText(858482030) & suffix2
                        Next
                    Else
                        If e = StringTable2.GetText(858707058) Then
                            AppState.ProbePath = StringTable2.GetText(858666504)
                            wordTable4 = AppState.QueryTable(AppState.ProbePath)
                            For k = 1 To wordCount
                                words(k) = CStr(wordTable4.Rows(k - 1)(1))
                            Next
                        Else
                            AppState.ProbePath = StringTable2.GetText(858666668)
                            wordTable5 = AppState.QueryTable(AppState.ProbePath)
                            For k = 1 To wordCount
                                words(k) = CStr(wordTable5.Rows(k - 1)(1))
                            Next
                        End If
                    End If

                    ' In the non-858424489 modes, similarity is derived from distances. Each row
                    ' of distanceTable is a point whose coordinates are columns 2 to n+1, with n =
                    ' size - 1 capped at 10. For example, 4 rows use columns 2, 3 and 4.
                    maxDistance = -99999.0F
                    AppState.ProbePath = StringTable2.GetText(857990187)
                    distanceTable = AppState.QueryTable(AppState.ProbePath)
                    rowCount = distanceTable.Rows.Count
                    size = rowCount
                    n = size - 1
                    If n > 10 Then
                        n = 10
                    End If
                    ReDim similarity(size, size)
                    ' Only the upper triangle (i < j) gets a Euclidean distance. maxDistance keeps
                    ' the largest one and starts at -99999, so with fewer than two rows it stays
                    ' negative and every cell later becomes 1.
                    For i = 1 To size - 1
                        For j = i + 1 To size
                            similarity(i, j) = 0
                            For k = 2 To n + 1
                                similarity(i, j) = similarity(i, j) + (distanceTable.Rows(i - 1)(k) - distanceTable.Rows(j - 1)(k)) ^ 2
                            Next
                            similarity(i, j) = Math.Sqrt(similarity(i, j))
                            If similarity(i, j) > maxDistance Then
                                maxDistance = CSng(similarity(i, j))
                            End If
                        Next
                    Next
                    ' Each cell becomes 1 - distance / maxDistance. A distance of 2 against a
                    ' maximum of 5 gives 0.6, the farthest pair gives 0, and the diagonal and the
                    ' untouched lower triangle (still 0) give 1. If every distance is 0, the
                    ' Double division 0/0 yields NaN for every cell.
                    For i = 1 To size
                        For j = 1 To size
                            similarity(i, j) = 1 - similarity(i, j) / maxDistance
                        Next
                    Next
                    ' Mirroring visits (i,j) before (j,i) for i < j, so the upper-triangle values
                    ' overwrite the lower triangle.
                    For i = 1 To size
                        For j = 1 To size
                            similarity(j, i) = similarity(i, j)
                        Next
                    Next
                Else
                    ' In mode 858424489, each pairTable row supplies a row index, a column index
                    ' and a value. Cells with equal indices are set to 0, and only pairs present
                    ' in the query are filled. The indices must lie between 0 and wordCount.
                    AppState.ProbePath = StringTable2.GetText(857990360)
                    pairTable = AppState.QueryTable(AppState.ProbePath)
                    rowCount = pairTable.Rows.Count
                    size = rowCount + 1
                    ReDim similarity(wordCount, wordCount)
                    For i = 1 To size - 1
                        If pairTable.Rows(i - 1)(0) <> pairTable.Rows(i - 1)(1) Then
                            similarity(CInt(pairTable.Rows(i - 1)(0)), CInt(pairTable.Rows(i - 1)(1))) = CDbl(pairTable.Rows(i - 1)(2))
                        Else
                            similarity(CInt(pairTable.Rows(i - 1)(0)), CInt(pairTable.Rows(i - 1)(1))) = 0
                        End If
                    Next
                End If

                writer.WriteLine(StringTable2.GetText(858479573))
                If e <> StringTable2.GetText(858424489) Then
                    writer.WriteLine(StringTable2.GetText(857990959))
                    writer.WriteLine(StringTable2.GetText(858472173))
                    writer.WriteLine(StringTable2.GetText(857991164))
                Else
                    writer.WriteLine(StringTable2.GetText(858329641) & Str(wordCount) & StringTable2.GetText(857991066))
                    writer.WriteLine(StringTable2.GetText(858472173))
                    writer.WriteLine(StringTable2.GetText(858329788))
                End If
                writer.WriteLine(StringTable2.GetText(858472173))
                writer.WriteLine(StringTable2.GetText(858476168))
                writer.WriteLine(StringTable2.GetText(858510537))
                ' A header cell is written for every word, then each matrix row k lists cells for
                ' i = 1 to k, which forms the lower triangle including the diagonal.
                For k = 1 To wordCount
                    writer.WriteLine(StringTable2.GetText(858330994) & UCase(words(k)) & StringTable2.GetText(858472557))
                Next
                writer.WriteLine(StringTable2.GetText(858330958))
                For k = 1 To wordCount
                    writer.WriteLine(UCase(words(k)))
                    For i = 1 To k
                        ' A cell exactly equal to 1 is written as a fixed text and reset to 0, and
                        ' the others are written formatted, with one prefix when they reach
                        ' threshold and another when below. In the distance-based modes, this
                        ' catches the diagonal.
                        If similarity(k, i) <> 1 Then
                            If similarity(k, i) >= threshold Then
                                writer.WriteLine(StringTable2.GetText(858330904) & Format(similarity(k, i), StringTable2.GetText(858392567)) & StringTable2.GetText(858472557))
                            Else
                                writer.WriteLine(StringTable2.GetText(858330994) & Format(similarity(k, i), StringTable2.GetText(858392567)) & StringTable2.GetText(858472557))
                            End If
                        Else
                            similarity(k, i) = 0
                            writer.WriteLine(StringTable2.GetText(858714724))
                        End If
                    Next
                    writer.WriteLine(StringTable2.GetText(858330958))
                Next
                writer.WriteLine(StringTable2.GetText(858483003))
                writer.WriteLine(StringTable2.GetText(858472593))

                writer.WriteLine(StringTable2.GetText(858479672))
                FileClose(3)
                FormHost.Forms().ProgressForm().Close()
            End Using

            ' The Using block has already flushed and closed the writer, so the finished file is
            ' complete when the shell opens it with the program associated with its extension.
            Process.Start(saveDialog.FileName)
        End If

    End Sub

End Module
