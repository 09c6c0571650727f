' Writes a text report for a table key to a file the user picks, and follows one of three paths
' set by shared AppState values. With emn equal to 1 and elj equal to 2, it pairs the stored key
' ekz(4) with the current key, fills a three-column table from the term rows and writes a summary
' of it. With emn equal to 1 and any other elj, it marks the terms of both keys inside each text
' row and writes the rows under group headers. Otherwise a selection dialog sets ReadMode, and the
' key's terms plus those of one or both options in ekz(1) and ekz(2) are marked in the same way.
' The paths share one protocol: set ProbePath (and reset ProbeLength) before each CountRows, glf
' or erv call, build _reportKey and _caption for the proposed file name, write through a
' StreamWriter, then show a message and open the file.
Imports System.IO

Partial Public Class FormTabTables
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' tableKey is only read here, although it is passed ByRef. Only counts(3) is read, so counts
    ''' needs at least four elements when the dialog returns ReadMode 3. The method returns early
    ''' when the key has no rows, on a No answer, on a cancelled save dialog or when the dialog
    ''' returns ReadMode 4.
    ''' </summary>
    Private Sub ExportTables(ByRef tableKey As String, ByRef counts As Long())
        ' A Short starts at 0. In the pair path the two mapping checks may set only one of these
        ' columns, and the other then stays 0 when it is passed to elh.
        Dim sourceColumn As Short
        Dim targetColumn As Short
        ' This holds the MsgBox result. The value 6 is MsgBoxResult.Yes, which is why each
        ' confirmation is compared with 6.
        Dim answer As Short
        Dim index As Integer
        ' This is the 1-based InStr result inside the padded text. A value of 0 means the term was
        ' not found, and the text is then left unchanged.
        Dim position As Integer
        Dim tableName As String = StringLookup.awk(858468364)
        ' This flag is set once from gle. It only matters when eqt has at most one entry, and then
        ' it decides whether a formatted group number goes into the header.
        Dim titleFlag As Short = 0

        If AppState.gle(tableName) Then
            titleFlag = 1
        End If

        ' The upper-cased key goes into messages, probe paths and report names. Only the else
        ' branch stores tableKey itself, unchanged, in ekz(4).
        Dim upperKey As String = UCase(tableKey)

        ' When emn is 1, the key is checked for rows and then paired or exported directly. Any
        ' other value opens the option selection dialog instead.
        If AppState.emn = 1 Then
            ' A count of 0 (no row for the key) means the key counts as empty.
            AppState.ProbePath = StringLookup.awk(858610180) + upperKey + StringLookup.awk(858392976)
            AppState.ProbeLength = 0
            ' CountRows receives the shared ProbePath and ProbeLength. ProbeLength is reset to 0
            ' first, so the count read back starts from zero.
            AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
            index = AppState.ProbeLength

            ' The And needs both parts to hold. With elj equal to 2 the pair path runs even when
            ' the count is 0. For example, a count of 0 with elj 2 goes to the Else, while a count
            ' of 0 with elj 1 shows the message.
            If index < 1 And AppState.elj <> 2 Then
                MsgBox(StringLookup.awk(858610314) + upperKey + StringLookup.awk(858611045))
            Else
                ' ekz(4) holds the first key of a pair. It is filled only when empty, so a later
                ' call with elj equal to 2 pairs that stored key with the current one.
                If AppState.ekz(4) = String.Empty Then
                    AppState.ekz(4) = tableKey
                End If

                If AppState.elj = 2 Then
                    ' The question names the stored key first and the current key second, in the
                    ' same order used for _reportKey and the probe paths.
                    answer = MsgBox(StringLookup.awk(858611058) + UCase(AppState.ekz(4)) + StringLookup.awk(858611001) + upperKey + StringLookup.awk(858540863), MsgBoxStyle.YesNo + MsgBoxStyle.Question)

                    If answer = 6 Then 'si

                        ' The report key joins the stored key and the current key with lookup
                        ' separators. It flows into _caption and from there into the proposed file
                        ' name.
                        _reportKey = UCase(AppState.ekz(4)) + StringLookup.awk(858392686) + upperKey + StringLookup.awk(858610952)
                        Dim firstKey As String = UCase(AppState.ekz(4))
                        Dim secondKey As String = UCase(upperKey)

                        ' Both tables are built from firstKey and secondKey in that order. These
                        ' queries run before the save dialog and outside the Try, so an error here
                        ' is not caught by the Catch below.
                        AppState.ProbePath = StringLookup.awk(858611171) + firstKey + StringLookup.awk(858610697) + secondKey + StringLookup.awk(858610924)

                        Dim termTable As DataTable = AppState.glf(AppState.ProbePath)

                        AppState.ProbePath = StringLookup.awk(858610840) + firstKey + StringLookup.awk(858611457) + secondKey + StringLookup.awk(858611685)

                        Dim columnTable As DataTable = AppState.glf(AppState.ProbePath)

                        '----------------------------------
                        Dim termCount As Integer = termTable.Rows.Count
                        ' termCount bounds the row loop that fills resultTable, while columnCount
                        ' is used to reach the last column row.
                        Dim columnCount As Integer = columnTable.Rows.Count

                        ' An empty columnTable stops here, because Rows(0) and
                        ' Rows(columnCount - 1) are read outside the Try.
                        ' Both sides of each comparison are upper-cased, so the match ignores
                        ' case.
                        If columnCount < 1 Then
                            MsgBox(StringLookup.awk(858610314) + upperKey + StringLookup.awk(858611045))
                            Exit Sub
                        End If
                        ' The first row picks a side by its key. For rows (3, FIRST) and (7,
                        ' SECOND), the source column is 3 and the target column is 7. In the
                        ' reverse order, the first row's key is not firstKey, so target becomes 7,
                        ' and the last row's key is not secondKey, so source becomes 3.
                        If UCase(columnTable.Rows(0).Item(1)) = firstKey Then
                            sourceColumn = columnTable.Rows(0).Item(0)
                        Else
                            targetColumn = columnTable.Rows(0).Item(0)
                        End If

                        ' With a single row this check reads the same row again. Whichever side
                        ' that row's key does not match keeps its earlier value, or 0.
                        If UCase(columnTable.Rows(columnCount - 1).Item(1)) = UCase(secondKey) Then
                            targetColumn = columnTable.Rows(columnCount - 1).Item(0)
                        Else
                            sourceColumn = columnTable.Rows(columnCount - 1).Item(0)
                        End If

                        '-----------------------------------------

                        _caption = _reportKey + StringLookup.awk(858471576)

                        ' The dialog proposes _caption as the file name and opens in
                        ' DefaultExportFolder. The same setup repeats in the other two paths.
                        Dim saveDialog As New SaveFileDialog
                        saveDialog.FileName = _caption 'proposta
                        saveDialog.Filter = StringLookup.awk(858468505)
                        saveDialog.Title = StringLookup.awk(858469232)
                        saveDialog.InitialDirectory = AppState.DefaultExportFolder

                        ' Or evaluates both operands. Either a cancel or an empty file name ends
                        ' the method before ers or the writer touch any file.
                        If saveDialog.ShowDialog() <> DialogResult.OK Or saveDialog.FileName = String.Empty Then
                            Exit Sub
                        End If

                        Try
                            Dim fileNameOUT As String = saveDialog.FileName
                            ' ers gets the chosen path before the writer opens that same path.
                            AppState.ers(fileNameOUT)

                            ' The second argument True opens the file for appending, after
                            ' ers has removed an existing one.
                            Using writer As New StreamWriter(saveDialog.FileName, True)
                                'intestazione file
                                writer.WriteLine(StringLookup.awk(858472292))
                                ' The header block is made of lookup strings, the current date and
                                ' time, and the two upper-cased keys in pair order.
                                writer.WriteLine((StringLookup.awk(858611623)))
                                ' CStr of Today and TimeOfDay formats the date and the time by the
                                ' current culture, so the text varies with regional settings.
                                writer.WriteLine(StringLookup.awk(858471939) & CStr(Today) & StringLookup.awk(858417031) & CStr(TimeOfDay()))
                                writer.WriteLine(StringLookup.awk(858472173))
                                writer.WriteLine(StringLookup.awk(858479573))
                                writer.WriteLine(StringLookup.awk(858611304) & firstKey & StringLookup.awk(858611253) & secondKey & StringLookup.awk(858395654))
                                writer.WriteLine(StringLookup.awk(858479573))
                                writer.WriteLine((StringLookup.awk(858611228)))
                                writer.WriteLine(StringLookup.awk(858479573))
                                writer.WriteLine(StringLookup.awk(858476168))
                                writer.WriteLine(StringLookup.awk(858510537))
                                writer.WriteLine(StringLookup.awk(858611378) & firstKey & StringLookup.awk(858611333) & secondKey & StringLookup.awk(858714523))
                                writer.WriteLine(StringLookup.awk(858714233))

                                ' The same name goes to erw here, serves as outputName for ern,
                                ' and goes to erw again after the summary has been read.
                                tableName = StringLookup.awk(858611349)
                                AppState.erw(tableName)

                                AppState.ProbePath = StringLookup.awk(858607977)
                                ' A fixed statement is passed to erv before any result rows are
                                ' built or handed to ern.
                                AppState.erv(AppState.ProbePath)

                                ' The three column names come from lookups. The same lookups index
                                ' newRow below, so the two sets of names must stay equal or the
                                ' assignments fail.
                                Dim resultTable As New DataTable
                                resultTable.Columns.Add(StringLookup.awk(858444171))
                                resultTable.Columns.Add(StringLookup.awk(858315047))
                                resultTable.Columns.Add(StringLookup.awk(858315057))

                                ' Each term row adds one result row: its text from Item(1), and
                                ' two elh values for its id in Item(0) with the source column and
                                ' then the target column. Three term rows give three result rows.
                                For _rowIndex = 0 To termCount - 1

                                    Dim newRow As DataRow
                                    newRow = resultTable.NewRow()

                                    newRow(StringLookup.awk(858444171)) = termTable.Rows(_rowIndex).Item(1)
                                    newRow(StringLookup.awk(858315047)) = AppState.elh(termTable.Rows(_rowIndex).Item(0), sourceColumn)
                                    newRow(StringLookup.awk(858315057)) = AppState.elh(termTable.Rows(_rowIndex).Item(0), targetColumn)
                                    resultTable.Rows.Add(newRow)

                                Next

                                Dim outputName As String = StringLookup.awk(858611349)
                                ' resultTable and the name go to ern, and only then is the summary
                                ' query read, so that query sees what ern received.
                                AppState.ern(resultTable, outputName)

                                AppState.ProbePath = StringLookup.awk(858607882)
                                Dim summaryTable As DataTable = AppState.glf(AppState.ProbePath)
                                ' Each summary row writes four lines: the first item, the second
                                ' and third items with the same Format pattern, then a closing
                                ' line.
                                Dim summaryCount As Integer = summaryTable.Rows.Count

                                For _rowIndex = 0 To summaryCount - 1
                                    writer.WriteLine(StringLookup.awk(858714508) + summaryTable.Rows(_rowIndex).Item(0) + StringLookup.awk(858714523))
                                    writer.WriteLine(StringLookup.awk(858714508) + Format((summaryTable.Rows(_rowIndex).Item(1)), StringLookup.awk(858392567)) + StringLookup.awk(858714523))
                                    writer.WriteLine(StringLookup.awk(858714508) + Format((summaryTable.Rows(_rowIndex).Item(2)), StringLookup.awk(858392567)) + StringLookup.awk(858714523))
                                    writer.WriteLine(StringLookup.awk(858714233))
                                Next
                                tableName = StringLookup.awk(858611349)
                                AppState.erw(tableName)

                                writer.WriteLine(StringLookup.awk(858472593))
                                writer.WriteLine(StringLookup.awk(858479573))
                                FileClose(3)

                            End Using
                            ' The completion message appears and the chosen file is opened
                            ' with its associated program only after writing succeeds.
                            MessageBox.Show(AppState.Messages(1709))
                            Process.Start(saveDialog.FileName)
                        Catch ex As Exception
                            ' Errors are only shown, not rethrown.
                            MessageBox.Show(ex.Message)
                        End Try 'fine streamwriter
                        ' The cursor goes back to default after the Try, whether writing succeeded
                        ' or raised an error.
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    End If

                Else

                    ' This path runs with elj other than 2. The confirmation joins Messages
                    ' entries with the stored key and the current key.
                    answer = MsgBox(AppState.Messages(1207) & StringLookup.awk(858391109) & AppState.Messages(507) & StringLookup.awk(858468877) & UCase(AppState.ekz(4)) & StringLookup.awk(858468889) & AppState.Messages(1254) & StringLookup.awk(858468877) & upperKey & StringLookup.awk(858468889) & AppState.Messages(969), MsgBoxStyle.YesNo + MsgBoxStyle.Question)

                    If answer = 6 Then 'si

                        ' The wait cursor covers the query and writing work, and it is set back
                        ' after the last text row.
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                        ' trimmedKey is used only in the erv statement below, while the other
                        ' probes here use upperKey or ekz(4).
                        Dim trimmedKey As String = UCase(Trim(upperKey))

                        ' Four names go to erw before the erv statements, and the last two get erw
                        ' again after them.
                        tableName = StringLookup.awk(858434315)
                        AppState.erw(tableName)
                        tableName = StringLookup.awk(858433730)
                        AppState.erw(tableName)
                        tableName = StringLookup.awk(858465507)
                        AppState.erw(tableName)
                        tableName = StringLookup.awk(858465521)
                        AppState.erw(tableName)

                        AppState.ProbePath = StringLookup.awk(858465476) + trimmedKey + StringLookup.awk(858466156)
                        AppState.erv(AppState.ProbePath)

                        Dim sourceKey As String = AppState.ekz(4)

                        ' ekz(1) and ekz(2) choose one pair of erv statements. Each pair runs a
                        ' fixed statement and then one built around sourceKey.
                        If AppState.ekz(1) = StringLookup.awk(858425651) Then
                            If AppState.ekz(2) = StringLookup.awk(858392959) Then
                                AppState.ProbePath = StringLookup.awk(858466135)
                                AppState.erv(AppState.ProbePath)
                                AppState.ProbePath = StringLookup.awk(858465909) + sourceKey + StringLookup.awk(858470743)
                                AppState.erv(AppState.ProbePath)
                            Else
                                AppState.ProbePath = StringLookup.awk(858470904)
                                AppState.erv(AppState.ProbePath)
                                AppState.ProbePath = StringLookup.awk(858470425) + sourceKey + StringLookup.awk(858470743)
                                AppState.erv(AppState.ProbePath)
                            End If
                        Else
                            AppState.ProbePath = StringLookup.awk(858471405)
                            AppState.erv(AppState.ProbePath)
                            AppState.ProbePath = StringLookup.awk(858470949) + sourceKey + StringLookup.awk(858471799)
                            AppState.erv(AppState.ProbePath)
                        End If

                        ' This fixed statement runs after whichever branch was taken above.
                        AppState.ProbePath = StringLookup.awk(858471732)
                        AppState.erv(AppState.ProbePath)

                        tableName = StringLookup.awk(858465507)
                        AppState.erw(tableName)
                        tableName = StringLookup.awk(858465521)
                        AppState.erw(tableName)

                        ' Unlike the pair path, this report key has no trailing suffix after the
                        ' current key.
                        _reportKey = UCase(AppState.ekz(4)) + StringLookup.awk(858392686) + upperKey

                        ' The first term list uses ekz(4) in its stored case, while the second
                        ' uses upperKey. Both counts come from Rows.Count, not from CountRows.
                        AppState.ProbePath = StringLookup.awk(858471548) + AppState.ekz(4) + StringLookup.awk(858471587)
                        Dim firstTerms As DataTable = AppState.glf(AppState.ProbePath)

                        AppState.ProbePath = StringLookup.awk(858471548) + upperKey + StringLookup.awk(858471587)
                        Dim secondTerms As DataTable = AppState.glf(AppState.ProbePath)

                        Dim firstCount As Integer = firstTerms.Rows.Count
                        Dim secondCount As Integer = secondTerms.Rows.Count

                        _caption = _reportKey + StringLookup.awk(858471576)

                        Dim saveDialog As New SaveFileDialog
                        saveDialog.FileName = _caption 'proposta
                        saveDialog.Filter = StringLookup.awk(858468505)
                        saveDialog.Title = StringLookup.awk(858469232)
                        saveDialog.InitialDirectory = AppState.DefaultExportFolder

                        If saveDialog.ShowDialog() <> DialogResult.OK Or saveDialog.FileName = String.Empty Then
                            Exit Sub
                        End If

                        Try
                            Dim fileNameOUT As String = saveDialog.FileName
                            AppState.ers(fileNameOUT)

                            Using writer As New StreamWriter(saveDialog.FileName, True)
                                'intestazione file
                                writer.WriteLine(StringLookup.awk(858472292))
                                ' The title line embeds _caption, so it repeats the proposed file
                                ' name text.
                                writer.WriteLine(StringLookup.awk(858472060) + _caption + StringLookup.awk(858469192))
                                writer.WriteLine(String.Empty)
                                writer.WriteLine(String.Empty)
                                writer.WriteLine(StringLookup.awk(858471939) & CStr(Today) & StringLookup.awk(858417031) & CStr(TimeOfDay()))
                                writer.WriteLine(StringLookup.awk(858472173))
                                writer.WriteLine(StringLookup.awk(858472184) + UCase(AppState.ekz(4)) + StringLookup.awk(858468705) + UCase(upperKey) + StringLookup.awk(858468721))
                                writer.WriteLine(StringLookup.awk(858472173))
                                writer.WriteLine(StringLookup.awk(858472173))
                                ' An 80-dash rule separates the header from the text rows.
                                writer.WriteLine(New String("-", 80))
                                writer.WriteLine(StringLookup.awk(858472173))

                                ' Each row of textTable supplies a text column and a group column,
                                ' both read by lookup name.
                                AppState.ProbePath = StringLookup.awk(858468682)
                                Dim textTable As DataTable = AppState.glf(AppState.ProbePath)
                                Dim rowCount As Integer = textTable.Rows.Count

                                ' VB evaluates a For bound once. Reassigning rowCount inside the
                                ' loop therefore does not change how many text rows are visited.
                                For _currentRow = 0 To rowCount - 1

                                    ' _currentText is a form field, and it holds the row's text
                                    ' while term markers are inserted into it.
                                    _currentText = CStr(textTable.Rows(_currentRow).Item(StringLookup.awk(858468806)))

                                    writer.WriteLine(StringLookup.awk(858472173))

                                    For _currentRecord = 0 To firstCount - 1
                                        ' The same delimiter pads both the text and the term, so a
                                        ' term only matches between delimiters or at the text
                                        ' ends. With delimiter length L, a term at character 5
                                        ' sits at padded position 5 + L, and its padded form
                                        ' matches at 5, so InStr returns 5, the term's position in
                                        ' the unpadded text.
                                        position = InStr(1, StringLookup.awk(858397869) + UCase(_currentText) + StringLookup.awk(858397869), StringLookup.awk(858397869) & UCase(firstTerms.Rows(_currentRecord).Item(0)) & StringLookup.awk(858397869))

                                        If position > 0 Then
                                            ' The text is cut around the match and markers are
                                            ' inserted on both sides. Mid copies the matched slice
                                            ' from the original text, so its case survives even
                                            ' though the search was upper-cased. Only the first
                                            ' occurrence of each term is marked.
                                            _currentText = Strings.Left(_currentText, position - 1) + StringLookup.awk(858468817) + Mid(_currentText, position, Len(firstTerms.Rows(_currentRecord).Item(0))) + StringLookup.awk(858468785) + Mid(_currentText, position + Len(firstTerms.Rows(_currentRecord).Item(0)))
                                        End If
                                    Next

                                    ' Terms of the current key are searched in text that already
                                    ' carries the first key's markers.
                                    For index = 0 To secondCount - 1
                                        position = InStr(1, StringLookup.awk(858397869) + UCase(_currentText) + StringLookup.awk(858397869), StringLookup.awk(858397869) & UCase(secondTerms.Rows(index).Item(0)) & StringLookup.awk(858397869))

                                        If position > 0 Then
                                            _currentText = Strings.Left(_currentText, position - 1) + StringLookup.awk(858468817) + Mid(_currentText, position, Len(secondTerms.Rows(index).Item(0))) + StringLookup.awk(858468785) + Mid(_currentText, position + Len(secondTerms.Rows(index).Item(0)))
                                        End If
                                    Next

                                    ' erx gets the fully marked text before the header for the row
                                    ' is built.
                                    AppState.erx(_currentText)

                                    ' The group value selects the header query. When eqt has more
                                    ' than one entry, it also picks the eqt entry.
                                    Dim groupValue As Object = textTable.Rows(_currentRow).Item(StringLookup.awk(858468743))

                                    ' Concatenating with & turns the Object into text. The
                                    ' trailing String.Empty adds nothing.
                                    AppState.ProbePath = StringLookup.awk(858468748) & groupValue & String.Empty

                                    Dim headerTable As DataTable = AppState.glf(AppState.ProbePath)

                                    ' rowCount now holds the header row count and bounds the
                                    ' header loop. The outer For has already fixed its own bound.
                                    rowCount = headerTable.Rows.Count

                                    'inserisco headers-------------------------------------

                                    AppState.ProbePath = StringLookup.awk(858468479)
                                    AppState.ekl = 0
                                    ' ekl is reset to 0 and passed with the header statement, and
                                    ' headerCount is read back from it.
                                    AppState.ern(AppState.ProbePath, AppState.ekl)
                                    Dim headerCount As Integer = AppState.ekl

                                    Dim header As String = String.Empty

                                    ' Headers appear only when headerCount is above 1. Otherwise
                                    ' header stays empty, and an empty line is written in its
                                    ' place.
                                    If headerCount > 1 Then

                                        header = StringLookup.awk(858468391)
                                        If AppState.eqt.Count > 1 Then
                                            ' The group value is 1-based here, so group 1 reads
                                            ' eqt(0). Subtracting from an Object relies on late
                                            ' binding.
                                            header = header & StringLookup.awk(858607731) & Trim(AppState.eqt(groupValue - 1).ToString) & StringLookup.awk(858468556)
                                        Else
                                            If titleFlag = 1 Then
                                                ' This branch runs only when gle gave true at the
                                                ' start. It adds the group value formatted with a
                                                ' lookup pattern.
                                                header = header & StringLookup.awk(858468376) & Trim(Format(groupValue, StringLookup.awk(858468547))) & StringLookup.awk(858468556)
                                            End If

                                        End If

                                        For index = 0 To rowCount - 1

                                            ' Each header row adds its trimmed value between
                                            ' lookup separators, and the whole header becomes a
                                            ' single line.
                                            header = header + StringLookup.awk(858468575) & Trim(headerTable.Rows(index).Item(StringLookup.awk(858444171))) & StringLookup.awk(858468556)

                                        Next

                                    End If

                                    ' The header line comes before the marked text of its row.
                                    writer.WriteLine(header) 'scrivo intestazioni
                                    writer.WriteLine(StringLookup.awk(858472173))
                                    writer.WriteLine(_currentText)
                                    writer.WriteLine(StringLookup.awk(858472173))

                                Next '-----------------------------------------------------
                                writer.WriteLine(StringLookup.awk(858472173))
                                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                                ' elm is set to 711 after every text row is written, while the
                                ' file is still open.
                                AppState.elm = 711

                            End Using
                            MessageBox.Show(AppState.Messages(1709))
                            Process.Start(saveDialog.FileName)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try 'fine streamwriter

                    End If

                End If

            End If

        Else

            ' This branch always overwrites the stored key with tableKey in its original case.
            AppState.ekz(4) = tableKey

            'Creo il dialogo
            Dim firstOption As String = AppState.ekz(1)
            ' The options are copied before the dialog, so the captions, prompts and term probes
            ' all use these copies.
            Dim secondOption As String = AppState.ekz(2)

            ' ReadMode is reset before the dialog, and its value afterwards decides the flow: 4
            ' ends the method, 3 needs counts(3), 1 or 2 use a single option, and any other value
            ' uses both options.
            AppState.ReadMode = 0

            ' The captions of the three options show the key with the first option, the second
            ' option, and both options.
            Dim selectionForm As New MainForm2

            selectionForm.Text = UCase(AppState.Messages(1412)) + StringLookup.awk(858397869) & AppState.Messages(795) & StringLookup.awk(858405921) + UCase(AppState.ekz(4)) + StringLookup.awk(858463844)
            selectionForm.FirstOption.Text = StringLookup.awk(858607702) + UCase(AppState.ekz(4)) + StringLookup.awk(858607653) + firstOption + StringLookup.awk(858447982)
            selectionForm.SecondOption.Text = StringLookup.awk(858607668) + UCase(AppState.ekz(4)) + StringLookup.awk(858607653) + secondOption + StringLookup.awk(858447982)
            selectionForm.ThirdOption.Text = StringLookup.awk(858607627) + UCase(AppState.ekz(4)) + StringLookup.awk(858607653) + firstOption + StringLookup.awk(858607647) + secondOption + StringLookup.awk(858447806)

            selectionForm.HeaderLabel.Text = StringLookup.awk(858607855)
            selectionForm.MessageLabel.Text = StringLookup.awk(858607865)
            selectionForm.InfoLabel.Text = StringLookup.awk(858607819)

            selectionForm.FirstOption.Visible = True
            selectionForm.SecondOption.Visible = True
            selectionForm.ThirdOption.Visible = True


            selectionForm.HeaderLabel.Visible = True
            selectionForm.MessageLabel.Visible = True
            selectionForm.InfoLabel.Visible = True


            ' The progress indicator is hidden for the choice step.
            selectionForm.ProgressIndicator.Visible = False
            selectionForm.ProgressIndicator.Visible = False


            selectionForm.OkButton.Visible = True

            ' ShowDialog blocks until the form closes. ReadMode is read only after that.
            selectionForm.ShowDialog()
            selectionForm.Close()

            ' ReadMode 4 ends the method and puts ReadMode back to 0 for the next call.
            If AppState.ReadMode = 4 Then
                AppState.ReadMode = 0
                Exit Sub
            End If
            If AppState.ReadMode = 3 Then
                ' Mode 3 is refused with a message when counts(3) is below 1.
                If counts(3) < 1 Then
                    MsgBox(AppState.Messages(728))
                    Exit Sub
                End If
            End If


            ' The user is asked to confirm only when ReadMode is still 0 after the dialog.
            If AppState.ReadMode = 0 Then
                Select Case AppState.ReadMode
                    Case 1

                        answer = MsgBox(AppState.Messages(1207) & StringLookup.awk(858391109) & AppState.Messages(507) + StringLookup.awk(858607834) + UCase(AppState.ekz(4)) + StringLookup.awk(858607780) + firstOption + StringLookup.awk(858607792) & AppState.Messages(969), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                    Case 2

                        answer = MsgBox(AppState.Messages(1207) & StringLookup.awk(858391109) & AppState.Messages(507) + StringLookup.awk(858607834) + UCase(AppState.ekz(4)) + StringLookup.awk(858607780) + secondOption + StringLookup.awk(858607792) & AppState.Messages(969), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                    Case Else

                        answer = MsgBox(AppState.Messages(1207) & StringLookup.awk(858391109) & AppState.Messages(507) + StringLookup.awk(858607834) + UCase(AppState.ekz(4)) + StringLookup.awk(858607780) + firstOption + StringLookup.awk(858607805) + secondOption + StringLookup.awk(858607792) & AppState.Messages(969), MsgBoxStyle.YesNo + MsgBoxStyle.Question)

                End Select
            Else
                ' A nonzero ReadMode counts as a Yes, so the export goes ahead without a question.
                answer = 6
            End If

            If answer = 6 Then 'si

                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                ' The stored key is paired with the first option as secondKey and the second
                ' option as thirdKey.
                Dim firstKey As String = AppState.ekz(4)
                Dim secondKey As String = firstOption
                Dim thirdKey As String = secondOption

                ' With key K and options A and B, mode 1 gives K, separator, A, mode 2 gives K,
                ' separator, B, and any other mode gives K, separator, A, separator, B, all
                ' upper-cased.
                Select Case AppState.ReadMode
                    Case 1

                        _reportKey = UCase(firstKey) + StringLookup.awk(858392686) + UCase(secondKey)
                    Case 2

                        _reportKey = UCase(firstKey) + StringLookup.awk(858392686) & UCase(thirdKey)

                    Case Else

                        _reportKey = UCase(firstKey) + StringLookup.awk(858392686) & UCase(secondKey) + StringLookup.awk(858392686) + UCase(thirdKey)

                End Select



                ' Each term list is counted and then fetched with the same ProbePath. The lists
                ' for the key and for both options load whatever the mode.
                AppState.ProbePath = StringLookup.awk(858471548) & AppState.ekz(4) + StringLookup.awk(858471587)
                AppState.ProbeLength = 0
                AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)

                ' The marking loops below are bounded by these counts, not by Rows.Count,
                ' so each table from glf must hold at least as many rows as its count.
                Dim firstCount As Integer = AppState.ProbeLength


                Dim firstTerms As DataTable = AppState.glf(AppState.ProbePath)

                ' secondKey and thirdKey go into the probe in the case they had in ekz(1) and
                ' ekz(2).
                AppState.ProbePath = StringLookup.awk(858471548) & secondKey + StringLookup.awk(858471587)
                AppState.ProbeLength = 0
                AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)

                Dim secondCount As Integer = AppState.ProbeLength

                Dim secondTerms As DataTable = AppState.glf(AppState.ProbePath)

                AppState.ProbePath = StringLookup.awk(858471548) & thirdKey + StringLookup.awk(858471587)
                AppState.ProbeLength = 0
                AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)

                Dim thirdCount As Integer = AppState.ProbeLength

                Dim thirdTerms As DataTable = AppState.glf(AppState.ProbePath)

                _caption = _reportKey + StringLookup.awk(858471576)

                Dim saveDialog As New SaveFileDialog
                saveDialog.FileName = _caption 'proposta
                saveDialog.Filter = StringLookup.awk(858468505)
                saveDialog.Title = StringLookup.awk(858469232)
                saveDialog.InitialDirectory = AppState.DefaultExportFolder

                If saveDialog.ShowDialog() <> DialogResult.OK Or saveDialog.FileName = String.Empty Then
                    Exit Sub
                End If


                Try
                    Dim fileNameOUT As String = saveDialog.FileName
                    AppState.ers(fileNameOUT)

                    Using writer As New StreamWriter(saveDialog.FileName, True)
                        'intestazione file
                        writer.WriteLine(StringLookup.awk(858472292))
                        ' This title line uses a different lookup prefix from the one in the other
                        ' text path.
                        writer.WriteLine(StringLookup.awk(858605331) + _caption + StringLookup.awk(858469192))
                        writer.WriteLine(String.Empty)
                        writer.WriteLine(String.Empty)
                        writer.WriteLine(StringLookup.awk(858472173))

                        ' The key line lists the same keys as _reportKey for the chosen mode.
                        Select Case AppState.ReadMode
                            Case 1

                                writer.WriteLine(StringLookup.awk(858605559) + UCase(firstKey) + StringLookup.awk(858468705) + UCase(secondKey) + StringLookup.awk(858477358))
                            Case 2

                                writer.WriteLine(StringLookup.awk(858605559) + UCase(firstKey) + StringLookup.awk(858468705) + UCase(thirdKey) + StringLookup.awk(858477358))

                            Case Else

                                writer.WriteLine(StringLookup.awk(858605559) + UCase(firstKey) + StringLookup.awk(858468705) + UCase(secondKey) + StringLookup.awk(858468705) + UCase(thirdKey) + StringLookup.awk(858477358))

                        End Select

                        writer.WriteLine(StringLookup.awk(858472173))
                        writer.WriteLine(StringLookup.awk(858472173))
                        writer.WriteLine(New String("-", 80))
                        writer.WriteLine(StringLookup.awk(858472173))


                        '--------------CUORE------------------------------


                        If AppState.ekz(1) <> StringLookup.awk(858424813) Then

                            Select Case AppState.ReadMode
                                Case 1
                                    AppState.ProbePath = StringLookup.awk(858607753) + secondKey + StringLookup.awk(858608535) + firstKey + StringLookup.awk(858426831)

                                Case 2

                                    AppState.ProbePath = StringLookup.awk(858607753) + thirdKey + StringLookup.awk(858608535) + firstKey + StringLookup.awk(858426831)

                                Case Else


                                    AppState.ProbePath = StringLookup.awk(858608249) + firstKey + StringLookup.awk(858426831)

                            End Select


                        Else

                            Select Case AppState.ReadMode
                                Case 1
                                    AppState.ProbePath = StringLookup.awk(858608988) + secondKey + StringLookup.awk(858608535) + firstKey + StringLookup.awk(858426831)

                                Case 2

                                    AppState.ProbePath = StringLookup.awk(858608988) + thirdKey + StringLookup.awk(858608535) + firstKey + StringLookup.awk(858426831)

                                Case Else


                                    AppState.ProbePath = StringLookup.awk(858608641) + firstKey + StringLookup.awk(858426831)

                            End Select

                        End If

                        ' The row count and the text table come from the same ProbePath, and the
                        ' loop is bounded by that count.
                        AppState.ProbeLength = 0
                        AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)

                        Dim rowCount As Integer = AppState.ProbeLength

                        Dim textTable As DataTable = AppState.glf(AppState.ProbePath)

                        For _currentRow = 0 To rowCount - 1

                            _currentText = CStr(textTable.Rows(_currentRow).Item(StringLookup.awk(858468806)))

                            writer.WriteLine(StringLookup.awk(858472173))

                            ' The key's own terms are always marked first. The option terms that
                            ' follow depend on ReadMode.
                            For _currentRecord = 0 To firstCount - 1
                                position = InStr(1, StringLookup.awk(858397869) + UCase(_currentText) + StringLookup.awk(858397869), StringLookup.awk(858397869) & UCase(firstTerms.Rows(_currentRecord).Item(0)) & StringLookup.awk(858397869))

                                If position > 0 Then
                                    _currentText = Strings.Left(_currentText, position - 1) + StringLookup.awk(858468817) + Mid(_currentText, position, Len(firstTerms.Rows(_currentRecord).Item(0))) + StringLookup.awk(858468785) + Mid(_currentText, position + Len(firstTerms.Rows(_currentRecord).Item(0)))
                                End If
                            Next

                            ' Mode 1 marks the first option's terms, mode 2 the second option's
                            ' terms, and other modes mark both, first option before second.
                            Select Case AppState.ReadMode
                                Case 1

                                    For index = 0 To secondCount - 1
                                        position = InStr(1, StringLookup.awk(858397869) + UCase(_currentText) + StringLookup.awk(858397869), StringLookup.awk(858397869) & UCase(secondTerms.Rows(index).Item(0)) & StringLookup.awk(858397869))

                                        If position > 0 Then
                                            _currentText = Strings.Left(_currentText, position - 1) + StringLookup.awk(858468817) + Mid(_currentText, position, Len(secondTerms.Rows(index).Item(0))) + StringLookup.awk(858468785) + Mid(_currentText, position + Len(secondTerms.Rows(index).Item(0)))
                                        End If
                                    Next

                                Case 2

                                    For _currentRecord = 0 To thirdCount - 1
                                        position = InStr(1, StringLookup.awk(858397869) + UCase(_currentText) + StringLookup.awk(858397869), StringLookup.awk(858397869) & UCase(thirdTerms.Rows(_currentRecord).Item(0)) & StringLookup.awk(858397869))

                                        If position > 0 Then
                                            _currentText = Strings.Left(_currentText, position - 1) + StringLookup.awk(858468817) + Mid(_currentText, position, Len(thirdTerms.Rows(_currentRecord).Item(0))) + StringLookup.awk(858468785) + Mid(_currentText, position + Len(thirdTerms.Rows(_currentRecord).Item(0)))
                                        End If
                                    Next

                                Case Else

                                    For index = 0 To secondCount - 1
                                        position = InStr(1, StringLookup.awk(858397869) + UCase(_currentText) + StringLookup.awk(858397869), StringLookup.awk(858397869) & UCase(secondTerms.Rows(index).Item(0)) & StringLookup.awk(858397869))

                                        If position > 0 Then
                                            _currentText = Strings.Left(_currentText, position - 1) + StringLookup.awk(858468817) + Mid(_currentText, position, Len(secondTerms.Rows(index).Item(0))) + StringLookup.awk(858468785) + Mid(_currentText, position + Len(secondTerms.Rows(index).Item(0)))
                                        End If
                                    Next

                                    For _currentRecord = 0 To thirdCount - 1
                                        position = InStr(1, StringLookup.awk(858397869) + UCase(_currentText) + StringLookup.awk(858397869), StringLookup.awk(858397869) & UCase(thirdTerms.Rows(_currentRecord).Item(0)) & StringLookup.awk(858397869))

                                        If position > 0 Then
                                            _currentText = Strings.Left(_currentText, position - 1) + StringLookup.awk(858468817) + Mid(_currentText, position, Len(thirdTerms.Rows(_currentRecord).Item(0))) + StringLookup.awk(858468785) + Mid(_currentText, position + Len(thirdTerms.Rows(_currentRecord).Item(0)))
                                        End If
                                    Next
                            End Select

                            ' The group value drives the header queries, and the eqt lookup when
                            ' eqt has more than one entry.
                            Dim groupValue As Object = textTable.Rows(_currentRow).Item(StringLookup.awk(858468743))

                            AppState.ProbePath = StringLookup.awk(858468748) & groupValue & String.Empty
                            AppState.ProbeLength = 0
                            AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                            ' rowCount now holds the count of the first header query. The
                            ' header loop below is bounded by headerCount, the count of the
                            ' query headerTable comes from.
                            rowCount = AppState.ProbeLength

                            If AppState.ekz(1) <> StringLookup.awk(858424813) Then
                                AppState.ProbePath = StringLookup.awk(858468748) & groupValue & String.Empty
                            Else
                                AppState.ProbePath = StringLookup.awk(858609613) & groupValue & String.Empty
                            End If

                            AppState.ProbeLength = 0
                            AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                            Dim headerCount As Integer = AppState.ProbeLength

                            Dim headerTable As DataTable = AppState.glf(AppState.ProbePath)

                            ' Here each header part is written on its own line, unlike the
                            ' single-line header in the other text path.
                            If headerCount > 1 Then

                                writer.WriteLine(StringLookup.awk(858468391))
                                If AppState.eqt.Count > 1 Then
                                    ' As in the other path, group 1 reads eqt(0).
                                    writer.WriteLine(StringLookup.awk(858607731) + Trim(AppState.eqt(groupValue - 1).ToString) + StringLookup.awk(858468556))
                                Else
                                    If titleFlag = 1 Then
                                        writer.WriteLine(StringLookup.awk(858468376) + Trim(Format(groupValue, StringLookup.awk(858279894))) + StringLookup.awk(858468556))
                                    End If
                                End If

                                ' headerCount bounds this loop because it was counted on the same
                                ' ProbePath that headerTable was fetched from.
                                For index = 0 To headerCount - 1
                                    writer.WriteLine(StringLookup.awk(858468575) + Trim(headerTable.Rows(index).Item(StringLookup.awk(858444171))) + StringLookup.awk(858468556))
                                Next

                            End If

                            ' Here erx runs after the header lines and before the marked text is
                            ' written.
                            AppState.erx(_currentText)

                            writer.WriteLine(StringLookup.awk(858472173))
                            writer.WriteLine(_currentText)
                            writer.WriteLine(StringLookup.awk(858472173))

                        Next '-----------------------------------------------------
                        writer.WriteLine(StringLookup.awk(858472173))
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

                    End Using
                    ' The message and the opened file follow the end of the Using block, when the
                    ' writer has been disposed and its contents written out.
                    MessageBox.Show(AppState.Messages(1709))
                    Process.Start(saveDialog.FileName)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try 'fine streamwriter
                ' The cursor is reset after the Try, so it returns to default even when writing
                ' failed.
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            End If


        End If

    End Sub

End Class
