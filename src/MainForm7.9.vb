' Builds a text report of keyword contexts when the report or help button is clicked. Two option
' flags are read first, records are counted through AppState, and a message is shown instead of a
' report when there are fewer than two. Otherwise a fixed series of DropTable and ExecuteSql calls
' rebuilds working tables, with the branch chosen by ekz(1), MultiCorpus, AnalysisType and
' ExportStyle, and the resulting rows are counted. When more than one row is found, the user picks
' a file, and a header followed by up to 100 contexts is written to it and mirrored into
' reportTextBox, with keywords in each context wrapped in markers. The file is then opened and the
' working tables are dropped.
Imports System.IO

Partial Friend NotInheritable Class MainForm7
    Inherits Form

    ''' <summary>
    ''' Every statement passes through the shared AppState.ProbePath, which is overwritten just
    ''' before each ExecuteSql, CountRecords, CountQueryRows or GetTable call, so each assignment
    ''' must stay directly ahead of the call that uses it.
    ''' </summary>
    Private Sub ExportReport() Handles ReportButton.Click, HelpButton.Click
        Dim recordCount As Integer
        Dim position As Integer
        Dim wordCount As Integer
        Dim profileName As String
        Dim rowCount As Integer
        Dim defaultName As String
        Dim keywordCount As Integer
        Dim baseName As String
        Dim labelCount As Integer
        Dim contextText As String
        Dim header As String
        Dim docId As Object
        Dim outputPath As String
        Dim saveDialog As SaveFileDialog
        Dim fileName As String
        Dim headerLine As String
        Dim variablesTable As DataTable
        Dim contextsTable As DataTable
        Dim i As Integer
        Dim j As Integer
        Dim reportFont As Font
        Dim labelsTable As DataTable
        Dim keywordsTable As DataTable
        ' Each flag becomes 1 only when IsOptionSelected returns True for its option. useWords
        ' later decides whether a header shows the document id when there are no labels.
        Dim useWords As Short = 0
        Dim selectedOption As String = StringTable2.GetString(858468364)
        If AppState.IsOptionSelected(selectedOption) = True Then
            useWords = 1
        End If
        Dim useContext As Short = 0
        selectedOption = StringTable2.GetString(858435247)
        If AppState.IsOptionSelected(selectedOption) = True Then
            useContext = 1
        End If
        ' Records are counted only when the context option is on. Otherwise recordCount keeps its
        ' default of 0, so the test below shows the first message in both cases.
        If useContext = 1 Then
            AppState.ProbePath = StringTable2.GetString(858780187)
            AppState.ProbeLength = 0
            ' ProbeLength is zeroed and then read back after CountRecords, so the count arrives
            ' through that shared field.
            AppState.CountRecords(AppState.ProbePath, AppState.ProbeLength)
            recordCount = CInt(AppState.ProbeLength)
        End If
        ' With the option off or a count of 0, the first message is shown and HelpButton is
        ' disabled. A count of exactly 1 passes this test and gets the second message instead.
        If recordCount < 1 Or useContext = 0 Then
            MsgBox(AppState.Messages(622) & StringTable2.GetString(858402043) & AppState.Messages(684), MsgBoxStyle.OkOnly)
            HelpButton.Enabled = False
        Else
            If recordCount < 2 Then
                MsgBox(AppState.Messages(812) & StringTable2.GetString(858402043) & AppState.Messages(353), MsgBoxStyle.OkOnly)
                HelpButton.Enabled = False
            Else
                ' actionPanel stays hidden while the work runs. It is shown again on each way out
                ' below: the cancelled dialog, the no-rows message and the common end.
                Cursor.Current = Cursors.WaitCursor
                actionPanel.Visible = False
                ' These four tables are dropped before any rebuilding. The same names are dropped
                ' again after a successful write.
                AppState.DropTable(StringTable2.GetString(858624714))
                AppState.DropTable(StringTable2.GetString(858434495))
                AppState.DropTable(StringTable2.GetString(858624457))
                AppState.DropTable(StringTable2.GetString(858624509))
                If AppState.ekz(1) = StringTable2.GetString(858647247) Then
                    If Not AppState.MultiCorpus Then
                        ' Single quotes in ekz(3) are doubled before it is spliced between the SQL
                        ' fragments, so a value containing ' is sent as ''. ekz(2) is spliced
                        ' unchanged.
                        AppState.ProbePath = StringTable2.GetString(858651734) & AppState.ekz(2) & StringTable2.GetString(858315267) & Replace(AppState.ekz(3), "'", "''") & StringTable2.GetString(858652458)
                        AppState.ExecuteSql(AppState.ProbePath)
                    Else
                        AppState.ProbePath = StringTable2.GetString(858652643) & AppState.ekz(2) & StringTable2.GetString(858315267) & Replace(AppState.ekz(3), "'", "''") & StringTable2.GetString(858652458)
                        AppState.ExecuteSql(AppState.ProbePath)
                    End If
                    ' AnalysisType 1 selects one statement, and every other value selects the
                    ' other.
                    If AppState.AnalysisType = 1 Then
                        AppState.ProbePath = StringTable2.GetString(858652395)
                        AppState.ExecuteSql(AppState.ProbePath)
                    Else
                        AppState.ProbePath = StringTable2.GetString(858649007)
                        AppState.ExecuteSql(AppState.ProbePath)
                    End If
                    AppState.ProbePath = StringTable2.GetString(858649459)
                    AppState.ExecuteSql(AppState.ProbePath)
                Else
                    If Not AppState.MultiCorpus Then
                        AppState.ProbePath = StringTable2.GetString(858649541)
                        AppState.ExecuteSql(AppState.ProbePath)
                    Else
                        AppState.ProbePath = StringTable2.GetString(858649293)
                        AppState.ExecuteSql(AppState.ProbePath)
                    End If
                    ' In this branch two of the tables dropped at the start are dropped again,
                    ' after the first statement has run and before the next one.
                    AppState.DropTable(StringTable2.GetString(858624714))
                    AppState.DropTable(StringTable2.GetString(858624457))
                    AppState.ProbePath = StringTable2.GetString(858650060)
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetString(858649459)
                    AppState.ExecuteSql(AppState.ProbePath)
                End If
                ' Whichever branch ran above, these two drops and the four statements after them
                ' follow.
                AppState.DropTable(StringTable2.GetString(858624487))
                AppState.DropTable(StringTable2.GetString(858649770))
                AppState.ProbePath = StringTable2.GetString(858649784)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858650617)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858650503)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858650321)
                AppState.ExecuteSql(AppState.ProbePath)
                ' Records are counted again after the rebuild. The new count is appended to the
                ' next statement as text, so a count of 250 is concatenated as 250.
                AppState.ProbePath = StringTable2.GetString(858780187)
                AppState.ProbeLength = 0
                AppState.CountRecords(AppState.ProbePath, AppState.ProbeLength)
                recordCount = CInt(AppState.ProbeLength)
                AppState.ProbePath = StringTable2.GetString(857868562) & recordCount & ""
                AppState.ExecuteSql(AppState.ProbePath)
                ' ExportStyle 1, 2 and 3 select different statements. Any other value falls back
                ' to the statement used for 1.
                Select Case AppState.ExportStyle
                    Case 1
                        AppState.ProbePath = StringTable2.GetString(857868744)
                    Case 2
                        AppState.ProbePath = StringTable2.GetString(857868323)
                    Case 3
                        AppState.ProbePath = StringTable2.GetString(857868466)
                    Case Else
                        AppState.ProbePath = StringTable2.GetString(857868744)
                End Select
                AppState.ExecuteSql(AppState.ProbePath)
                wordCount = 0
                AppState.ProbePath = StringTable2.GetString(857869058)
                AppState.ProbeLength = 0
                ' CountQueryRows hands its result back through ProbeLength in the same way. The
                ' report is written only for more than one row, and otherwise message 730 is
                ' shown.
                AppState.CountQueryRows(AppState.ProbePath, AppState.ProbeLength)
                wordCount = CInt(AppState.ProbeLength)
                If wordCount > 1 Then
                    If AppState.ekz(1) = StringTable2.GetString(858647247) Then
                        profileName = AppState.ProfileName
                        ' The profile name is the document name without its suffix (MainForm8.5,
                        ' .8 and .10 store it so), upper-cased whole as MainForm10.26 does.
                        baseName = UCase(profileName)
                        ' When ekz(1) matches, ekz(3) is added after a separator. The default file
                        ' name then adds the upper-cased ekz(9) and a suffix.
                        baseName = baseName & StringTable2.GetString(858392686) & AppState.ekz(3)
                    Else
                        profileName = AppState.ProfileName
                        baseName = UCase(profileName)
                    End If
                    defaultName = baseName & StringTable2.GetString(858392686) & UCase(AppState.ekz(9)) & StringTable2.GetString(857869257)
                    fileName = defaultName
                    saveDialog = New SaveFileDialog()
                    saveDialog.FileName = fileName
                    saveDialog.Filter = StringTable2.GetString(858468505)
                    saveDialog.Title = StringTable2.GetString(858469232)
                    ' Not applies before Or, so either a cancelled dialog or an empty file name
                    ' restores the panel and leaves. On this path the working tables built above
                    ' are not dropped.
                    If Not saveDialog.ShowDialog() = DialogResult.OK Or saveDialog.FileName = "" Then
                        actionPanel.Visible = True
                        Exit Sub
                    End If
                    Cursor.Current = Cursors.WaitCursor
                    outputPath = saveDialog.FileName
                    AppState.PrepareOutputFile(outputPath)
                    ' The writer appends, after PrepareOutputFile has removed an existing file.
                    Using writer As New StreamWriter(saveDialog.FileName, True)
                        writer.WriteLine(StringTable2.GetString(858472292))
                        writer.WriteLine(StringTable2.GetString(857869219))
                        writer.WriteLine("")
                        writer.WriteLine("")
                        ' Today and TimeOfDay are concatenated using their default string
                        ' conversion.
                        writer.WriteLine(StringTable2.GetString(858471939) & Today & StringTable2.GetString(858417031) & TimeOfDay)
                        writer.WriteLine(StringTable2.GetString(858472173))
                        ' The line naming ekz(9) appears only in single-corpus mode, and the
                        ' _authorName line appears only in multi-corpus mode.
                        If Not AppState.MultiCorpus Then
                            writer.WriteLine(StringTable2.GetString(858472173))
                            writer.WriteLine(StringTable2.GetString(857869212) & UCase(AppState.ekz(9)) & StringTable2.GetString(857868887))
                            writer.WriteLine(StringTable2.GetString(858472173))
                        End If
                        writer.WriteLine(StringTable2.GetString(858472173))
                        If AppState.MultiCorpus Then
                            writer.WriteLine(StringTable2.GetString(857868843))
                            writer.WriteLine(StringTable2.GetString(858332151) & _authorName & StringTable2.GetString(857869030))
                        End If
                        headerLine = StringTable2.GetString(857869052)
                        AppState.ProbePath = StringTable2.GetString(857868972)
                        variablesTable = AppState.GetTable(AppState.ProbePath)
                        ' Each row of variablesTable adds its first column, wrapped between
                        ' opening and closing fragments and followed by a separator, to the single
                        ' header line.
                        For i = 0 To variablesTable.Rows.Count - 1
                            headerLine = headerLine + StringTable2.GetString(858332151) + variablesTable.Rows(i)(0) + StringTable2.GetString(858468785) + StringTable2.GetString(858364016)
                        Next
                        writer.WriteLine(headerLine)
                        writer.WriteLine(StringTable2.GetString(858397869))
                        ' _authorName is cleared once it has been written, so a later run writes
                        ' it empty unless something sets it again.
                        _authorName = ""
                        writer.WriteLine(StringTable2.GetString(858472173))
                        writer.WriteLine(StringTable2.GetString(858472173))
                        writer.WriteLine(StringTable2.GetString(857868950))
                        writer.WriteLine(StringTable2.GetString(858472173))
                        writer.WriteLine(StringTable2.GetString(858472173))
                        ' An empty ekz(9) selects contexts without a keyword filter.
                        ' Otherwise a helper table is rebuilt and the option is spliced into the
                        ' query.
                        If AppState.ekz(9) = "" Then
                            AppState.ProbePath = StringTable2.GetString(857869608)
                        Else
                            AppState.DropTable(StringTable2.GetString(857869420))
                            AppState.ProbePath = StringTable2.GetString(857869438)
                            AppState.ExecuteSql(AppState.ProbePath)
                            AppState.ProbePath = StringTable2.GetString(857869529) & AppState.ekz(9) & StringTable2.GetString(857870316)
                        End If
                        ' contextsTable supplies the document id in column 0, a value formatted
                        ' into each entry in column 2, and the context text in column 3.
                        contextsTable = AppState.GetTable(AppState.ProbePath)
                        rowCount = contextsTable.Rows.Count
                        ' Only the first 100 rows are reported, so 340 rows give 100 entries and
                        ' 40 rows give 40.
                        If rowCount > 100 Then
                            rowCount = 100
                        End If
                        ' The text box is cleared once before the loop and then grows by one entry
                        ' per context, so it shows the same contexts as the file.
                        reportTextBox.Text = ""
                        For j = 0 To rowCount - 1
                            docId = contextsTable.Rows(j)(0)
                            ' The document id is appended to the label query, so labelsTable holds
                            ' the labels of this one document.
                            AppState.ProbePath = StringTable2.GetString(858468748) & docId & ""
                            labelsTable = AppState.GetTable(AppState.ProbePath)
                            labelCount = labelsTable.Rows.Count
                            If AppState.eqt.Count > 1 Then
                                ' eqt is indexed by docId - 1, so document ids are
                                ' taken to start at 1. Labels are used only when there is more
                                ' than one of them.
                                header = StringTable2.GetString(858479284) & Trim(AppState.eqt(CInt(docId - 1)).ToString())
                            Else
                                If useWords = 1 Then
                                    header = StringTable2.GetString(858479238) & Trim(CStr(docId))
                                Else
                                    header = ""
                                End If
                            End If
                            ' Each label row's named column is appended to the header after a
                            ' separator, in row order. With no label rows the header stays as
                            ' chosen above.
                            For _columnIndex = 0 To labelCount - 1
                                header = header & StringTable2.GetString(858515979) + labelsTable.Rows(_columnIndex)(StringTable2.GetString(858444171))
                            Next
                            contextText = CStr(contextsTable.Rows(j)(3))
                            writer.WriteLine(StringTable2.GetString(858479252) & header & StringTable2.GetString(858479994))
                            writer.WriteLine(StringTable2.GetString(858472173))
                            ' Column 2 is formatted with a format string, and one fragment is then
                            ' replaced by another. The same expression is repeated for the text
                            ' box two lines below.
                            writer.WriteLine(StringTable2.GetString(857870296) & Replace(Format(contextsTable.Rows(j)(2), StringTable2.GetString(858459066)), StringTable2.GetString(858393101), StringTable2.GetString(858393109)) & StringTable2.GetString(858447751))
                            ' A new Font is created for every entry and assigned to the text box.
                            reportFont = New Font(StringTable2.GetString(858400572), 9.0F, FontStyle.Regular)
                            reportTextBox.Font = reportFont
                            reportTextBox.Text = reportTextBox.Text & StringTable2.GetString(858282325) & header & StringTable2.GetString(858391109)
                            reportTextBox.Text = reportTextBox.Text & StringTable2.GetString(857870296) & Replace(Format(contextsTable.Rows(j)(2), StringTable2.GetString(858459066)), StringTable2.GetString(858393101), StringTable2.GetString(858393109)) & StringTable2.GetString(857870248)
                            reportTextBox.Text = reportTextBox.Text & contextText & StringTable2.GetString(858391109)
                            writer.WriteLine(StringTable2.GetString(858472173))
                            writer.WriteLine(StringTable2.GetString(858472173))
                            ' The keyword query does not depend on docId, so the same keyword list
                            ' is fetched again for every context.
                            AppState.ProbePath = StringTable2.GetString(857870263)
                            keywordsTable = AppState.GetTable(AppState.ProbePath)
                            keywordCount = keywordsTable.Rows.Count
                            For _rowIndex = 0 To keywordCount - 1
                                position = 0
                                Do
                                    ' Both the context and the keyword are upper-cased and padded
                                    ' with the same delimiter, so matching ignores case and only
                                    ' finds delimited occurrences. The padded text is rebuilt from
                                    ' the current contextText on each pass, so markers inserted
                                    ' earlier are part of the next search. The search resumes one
                                    ' character after the last hit and stops when InStr returns 0.
                                    position = InStr(position + 1, StringTable2.GetString(858397869) & UCase(contextText) & StringTable2.GetString(858397869), StringTable2.GetString(858397869) & UCase(keywordsTable.Rows(_rowIndex)(1)) & StringTable2.GetString(858397869))
                                    If position > 0 Then
                                        ' A keyword whose first column equals ekz(9)
                                        ' gets a different opening marker from the other keywords.
                                        ' Both share the same closing marker.
                                        If UCase(keywordsTable.Rows(_rowIndex)(0)) = UCase(AppState.ekz(9)) Then
                                            ' Left keeps the text before the hit, Mid takes the
                                            ' keyword-length span starting at the hit, and the
                                            ' rest follows the closing marker. For example, a hit
                                            ' at 5 with a keyword of length 3 wraps characters 5
                                            ' to 7.
                                            contextText = Strings.Left(contextText, position - 1) & StringTable2.GetString(858468817) & Mid(contextText, position, Len(keywordsTable.Rows(_rowIndex)(1))) & StringTable2.GetString(858468785) & Mid(contextText, position + Len(keywordsTable.Rows(_rowIndex)(1)))
                                        Else
                                            contextText = Strings.Left(contextText, position - 1) & StringTable2.GetString(858332151) & Mid(contextText, position, Len(keywordsTable.Rows(_rowIndex)(1))) & StringTable2.GetString(858468785) & Mid(contextText, position + Len(keywordsTable.Rows(_rowIndex)(1)))
                                        End If
                                    End If
                                Loop While position <> 0
                            Next
                            ' FormatContext is applied to the marked text before it is written
                            ' between an opening line and a closing line.
                            AppState.FormatContext(contextText)
                            writer.WriteLine(StringTable2.GetString(858479704))
                            writer.WriteLine(contextText)
                            writer.WriteLine(StringTable2.GetString(858468785))
                            writer.WriteLine(StringTable2.GetString(858472173))
                            writer.WriteLine(StringTable2.GetString(858472173))
                        Next
                        ' The closing line is written once after all entries. Disposal then closes
                        ' the writer before Process.Start opens the file.
                        writer.WriteLine(StringTable2.GetString(858473312))
                    End Using
                    Process.Start(saveDialog.FileName)
                    Cursor.Current = Cursors.Default
                    ' The working tables are dropped only after a report has been written.
                    AppState.DropTable(StringTable2.GetString(858624509))
                    AppState.DropTable(StringTable2.GetString(858624487))
                    AppState.DropTable(StringTable2.GetString(858624457))
                    AppState.DropTable(StringTable2.GetString(858624714))
                    AppState.DropTable(StringTable2.GetString(858434495))
                Else
                    actionPanel.Visible = True
                    Cursor.Current = Cursors.Default
                    MsgBox(AppState.Messages(730), MsgBoxStyle.OkOnly)
                End If
                ' Both the write path and the no-rows path reach here, restoring the panel and the
                ' cursor and enabling reportTextBox.
                actionPanel.Visible = True
                Cursor.Current = Cursors.Default
                Cursor.Current = Cursors.Default
                reportTextBox.Enabled = True
            End If
        End If
    End Sub
End Class
