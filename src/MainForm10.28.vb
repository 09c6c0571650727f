' Produces a text report from tables that AppState loads, then offers two optional delimited
' exports of further tables. ExportReport4 probes a count through AppState.err and asks for a
' report path. It then writes a header and, for each counted variable, a summary line and up to 30
' item rows taken from the tables glf returns. When an option read through gle is on, it adds one
' section per cluster, with matching words wrapped in marker strings. AppState.ProbePath and
' AppState.ProbeLength are the shared in and out values for every err and glf call, so each call's
' inputs must be set just before it.
Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class MainForm10
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Once the report is written and opened, two save dialogs follow, each independent of the
    ''' other; cancelling the first report dialog skips the whole method, CSV exports included.
    ''' </summary>
    Private Sub ExportReport4()
        Dim pos As Integer
        Dim profileName As String
        Dim baseName As String
        Dim reportPath As String
        Dim rowCount As Integer
        Dim docName As String
        Dim clusterId As Integer
        Dim clusterCount As Integer
        Dim clusterRows As Integer
        Dim csvName As String
        Dim flagA As Short
        Dim flagB As Short
        Dim dlgReport As SaveFileDialog
        Dim dlgCsv1 As SaveFileDialog
        Dim dlgCsv2 As SaveFileDialog
        Dim contextText As String
        Dim cell As String
        Dim clusterLabel As String
        Dim totalCount As Integer
        Dim variableName As String
        Dim defaultName As String
        Dim indexValue As Object
        Dim itemCount As Integer
        Dim variableCount As Integer
        Dim variablesTable As DataTable
        Dim lastRow As Integer
        Dim summaryTable As DataTable
        Dim itemsTable As DataTable
        Dim clusterTable As DataTable
        Dim wordsTable As DataTable
        Dim csvPath1 As String
        Dim csvTable1 As DataTable
        Dim line1 As String
        Dim csvPath2 As String
        Dim csvTable2 As DataTable
        Dim line2 As String
        Dim optionKey As String
        Dim wordRow As DataRow
        Dim lateArgs As Object()
        Dim copyBack As Boolean()
        Dim normalizedWord As Object

        AppState.elm = 9
        AppState.ProbePath = StringTable2.awk(858476622)
        AppState.ProbeLength = 0L
        ' ProbeLength is zeroed first and read back into totalCount after the call, so if err
        ' leaves it untouched the report gets no variable sections; a value above Integer.MaxValue
        ' makes CInt throw.
        Call AppState.err(AppState.ProbePath, AppState.ProbeLength)

        totalCount = CInt(AppState.ProbeLength)
        profileName = AppState.ProfileName
        ' The profile name is the document name without its suffix, upper-cased whole as its
        ' twin ExportReport2 (MainForm10.26) uses it.
        docName = UCase(profileName)
        ' Str puts a leading space before a non-negative number and Trim removes it, so a
        ' totalCount of 12 adds "12" to the default file name, not " 12".
        baseName = docName & StringTable2.awk(858476575) & Trim(Str(totalCount))
        defaultName = baseName

        dlgReport = New SaveFileDialog()
        dlgReport.FileName = defaultName
        dlgReport.Filter = StringTable2.awk(858468505)
        dlgReport.Title = StringTable2.awk(858469232)

        ' A blank file name is rejected like Cancel; ers runs on the chosen path before the
        ' append-mode writer opens it.
        If dlgReport.ShowDialog() = DialogResult.OK And dlgReport.FileName <> String.Empty Then
            reportPath = dlgReport.FileName
            Call AppState.ers(reportPath)
            Cursor.Current = Cursors.WaitCursor

            ' The file is opened in append mode, after ers has removed an existing one.
            Using writer As New StreamWriter(dlgReport.FileName, True)
                writer.WriteLine(StringTable2.awk(858472292))
                ' Here Str keeps its leading space, so a count of 12 appears as " 12" between the
                ' two fixed strings.
                writer.WriteLine(StringTable2.awk(858476789) & Str(totalCount) & StringTable2.awk(858476704))
                writer.WriteLine(StringTable2.awk(858476674) & Today & StringTable2.awk(858417031) & TimeOfDay)
                writer.WriteLine(StringTable2.awk(858472173))
                writer.WriteLine(StringTable2.awk(858472173))
                writer.WriteLine(StringTable2.awk(858477416) & UCase(docName) & StringTable2.awk(858477358))
                writer.WriteLine(StringTable2.awk(858472173))
                writer.WriteLine(StringTable2.awk(858477314))
                writer.WriteLine(StringTable2.awk(858472173))
                writer.WriteLine(StringTable2.awk(858477554))
                writer.WriteLine(StringTable2.awk(858472173))
                writer.WriteLine(StringTable2.awk(858477453))
                writer.WriteLine(StringTable2.awk(858472173))
                writer.WriteLine(StringTable2.awk(858477060))
                writer.WriteLine(StringTable2.awk(858472173))

                AppState.ProbePath = StringTable2.awk(858477237)
                ' Rows 0 to totalCount-1 of this table are read below, so it needs at least
                ' totalCount rows or the row access throws.
                variablesTable = AppState.glf(AppState.ProbePath)
                variableCount = variablesTable.Rows.Count

                For _rowIndex = 1 To totalCount
                    variableName = CStr(variablesTable.Rows(_rowIndex - 1)(0))
                    ' indexValue is the 1-based position as a Double, and Str later prints it with
                    ' a leading space, e.g. 3 becomes " 3".
                    indexValue = Val(CStr(_rowIndex))

                    AppState.ProbePath = StringTable2.awk(858477863) & variableName & StringTable2.awk(858478003)
                    itemsTable = AppState.glf(AppState.ProbePath)
                    itemCount = itemsTable.Rows.Count

                    AppState.ProbePath = StringTable2.awk(858477797) & variableName & StringTable2.awk(858392976)
                    summaryTable = AppState.glf(AppState.ProbePath)
                    ' lastRow is the index of the summary table's final row; an empty summary
                    ' table gives -1 and the Rows(lastRow) access on the next lines throws.
                    lastRow = summaryTable.Rows.Count - 1

                    writer.WriteLine(StringTable2.awk(858479573))
                    writer.WriteLine(StringTable2.awk(858476168))
                    writer.WriteLine(StringTable2.awk(858477703))
                    ' The first column of the last summary row is formatted, parsed back by CDbl
                    ' in the current culture and re-rendered by Str, so the printed number carries
                    ' the format's rounding, Str's leading space and a '.' decimal point.
                    writer.WriteLine(StringTable2.awk(858477714) & Str(indexValue) & StringTable2.awk(858392945) & Trim(Str(totalCount)) & StringTable2.awk(858478422) & UCase(variableName) & StringTable2.awk(858478357) & Str(CDbl(Format(summaryTable.Rows(lastRow)(0), StringTable2.awk(858393088)))) & StringTable2.awk(858478502))
                    writer.WriteLine(StringTable2.awk(858472593))
                    writer.WriteLine(StringTable2.awk(858472173))
                    writer.WriteLine(StringTable2.awk(858476168))
                    writer.WriteLine(StringTable2.awk(858478475))
                    writer.WriteLine(StringTable2.awk(858477703))

                    ' Only the first 30 item rows are written: 45 items give 30 rows, 12 items
                    ' give all 12.
                    If itemCount > 30 Then
                        For _columnIndex = 1 To 30
                            ' Column 4 compared against a fixed string selects one of two row
                            ' openings, and column 0 is padded with 30 spaces then cut to 30, so
                            ' "AGE" fills 3 characters plus 27 spaces and longer names are
                            ' truncated.
                            If itemsTable.Rows(_columnIndex - 1)(4) = StringTable2.awk(858478321) Then
                                writer.WriteLine(StringTable2.awk(858478274) & Strings.Left(itemsTable.Rows(_columnIndex - 1)(0) + New String(" "c, 30), 30) & StringTable2.awk(858472632))
                            Else
                                writer.WriteLine(StringTable2.awk(858478270) & Strings.Left(itemsTable.Rows(_columnIndex - 1)(0) + New String(" "c, 30), 30) & StringTable2.awk(858472632))
                            End If
                            cell = Str(itemsTable.Rows(_columnIndex - 1)(1))
                            writer.WriteLine(StringTable2.awk(858483066) & cell & StringTable2.awk(858472557))
                            cell = Str(itemsTable.Rows(_columnIndex - 1)(2))
                            writer.WriteLine(StringTable2.awk(858483066) & cell & StringTable2.awk(858472557))
                            ' Column 3 is formatted, has one substring replaced, gets a fixed
                            ' prefix and is cut to its last 5 characters, so every value lands in
                            ' a cell of the same width.
                            cell = Strings.Right(StringTable2.awk(858483036) & Replace(Format(itemsTable.Rows(_columnIndex - 1)(3), StringTable2.awk(858393088)), StringTable2.awk(858393101), StringTable2.awk(858393109)), 5)
                            writer.WriteLine(StringTable2.awk(858483066) & cell & StringTable2.awk(858472557))
                            ' Val returns 0 for non-numeric text, so only a column 6 value that
                            ' reads as exactly 1 takes the other prefix and the 6-character width;
                            ' everything else keeps width 5.
                            If Val(itemsTable.Rows(_columnIndex - 1)(6)) = 1 Then
                                cell = Strings.Right(StringTable2.awk(858393140) & Replace(Format(itemsTable.Rows(_columnIndex - 1)(6), StringTable2.awk(858393088)), StringTable2.awk(858393101), StringTable2.awk(858393109)), 6)
                            Else
                                cell = Strings.Right(StringTable2.awk(858483036) & Replace(Format(itemsTable.Rows(_columnIndex - 1)(6), StringTable2.awk(858393088)), StringTable2.awk(858393101), StringTable2.awk(858393109)), 5)
                            End If
                            writer.WriteLine(StringTable2.awk(858483066) & cell & StringTable2.awk(858472557))
                            writer.WriteLine(StringTable2.awk(858482987))
                        Next
                    Else
                        ' Same layout as the capped branch, run over every item row; an item table
                        ' with no rows writes no item lines.
                        For _columnIndex = 1 To itemCount
                            If itemsTable.Rows(_columnIndex - 1)(4) = StringTable2.awk(858478321) Then
                                writer.WriteLine(StringTable2.awk(858478274) & Strings.Left(itemsTable.Rows(_columnIndex - 1)(0) + New String(" "c, 30), 30) & StringTable2.awk(858472632))
                            Else
                                writer.WriteLine(StringTable2.awk(858478270) & Strings.Left(itemsTable.Rows(_columnIndex - 1)(0) + New String(" "c, 30), 30) & StringTable2.awk(858472632))
                            End If
                            cell = Str(itemsTable.Rows(_columnIndex - 1)(1))
                            writer.WriteLine(StringTable2.awk(858483066) & cell & StringTable2.awk(858472557))
                            cell = Str(itemsTable.Rows(_columnIndex - 1)(2))
                            writer.WriteLine(StringTable2.awk(858483066) & cell & StringTable2.awk(858472557))
                            cell = Strings.Right(StringTable2.awk(858483036) & Replace(Format(itemsTable.Rows(_columnIndex - 1)(3), StringTable2.awk(858393088)), StringTable2.awk(858393101), StringTable2.awk(858393109)), 5)
                            writer.WriteLine(StringTable2.awk(858483066) & cell & StringTable2.awk(858472557))
                            If Val(itemsTable.Rows(_columnIndex - 1)(6)) = 1 Then
                                cell = Strings.Right(StringTable2.awk(858393140) & Replace(Format(itemsTable.Rows(_columnIndex - 1)(6), StringTable2.awk(858393088)), StringTable2.awk(858393101), StringTable2.awk(858393109)), 6)
                            Else
                                cell = Strings.Right(StringTable2.awk(858483036) & Replace(Format(itemsTable.Rows(_columnIndex - 1)(6), StringTable2.awk(858393088)), StringTable2.awk(858393101), StringTable2.awk(858393109)), 5)
                            End If
                            writer.WriteLine(StringTable2.awk(858483066) & cell & StringTable2.awk(858472557))
                            writer.WriteLine(StringTable2.awk(858482987))
                        Next
                    End If

                    writer.WriteLine(StringTable2.awk(858483003))
                    writer.WriteLine(StringTable2.awk(858472593))
                    flagA = 0
                    optionKey = StringTable2.awk(858401780)
                    If AppState.gle(optionKey) Then
                        flagA = 1
                    End If
                    flagA = 0
                Next

                writer.WriteLine(StringTable2.awk(858472173))
                writer.WriteLine(StringTable2.awk(858472173))

                ' The cluster section below is written only when gle returns true for this option
                ' key.
                flagB = 0
                optionKey = StringTable2.awk(858482952)
                If AppState.gle(optionKey) Then
                    flagB = 1
                End If

                If flagB = 1 Then
                    writer.WriteLine(StringTable2.awk(858479573))
                    writer.WriteLine(StringTable2.awk(858483170))
                    writer.WriteLine(StringTable2.awk(858472173))
                    writer.WriteLine(StringTable2.awk(858483122))
                    writer.WriteLine(StringTable2.awk(858472173))
                    writer.WriteLine(StringTable2.awk(858482804))
                    writer.WriteLine(StringTable2.awk(858472173))
                    writer.WriteLine(StringTable2.awk(858472173))

                    AppState.ProbePath = StringTable2.awk(858482751)
                    AppState.ProbeLength = 0L
                    ' The cluster count comes back through ProbeLength, the same way totalCount
                    ' did.
                    Call AppState.err(AppState.ProbePath, AppState.ProbeLength)
                    clusterCount = CInt(AppState.ProbeLength)

                    ' Any exception in the cluster section shows its message and abandons the
                    ' remaining clusters, but the writer stays open and the closing line is still
                    ' written.
                    Try
                        For _rowIndex = 1 To clusterCount
                            clusterId = _rowIndex
                            clusterRows = 0
                            AppState.ProbePath = StringTable2.awk(858482935) & clusterId & StringTable2.awk(858483683)
                            clusterTable = AppState.glf(AppState.ProbePath)
                            clusterRows = clusterTable.Rows.Count
                            ' Each cluster table must have at least one row; its second column in
                            ' row 0 becomes the section label, and an empty table throws into the
                            ' Catch.
                            clusterLabel = CStr(clusterTable.Rows(0)(1))

                            writer.WriteLine(StringTable2.awk(858472173))
                            writer.WriteLine(StringTable2.awk(858483675) & Str(_rowIndex) & StringTable2.awk(858392945) & Str(clusterCount) & StringTable2.awk(858483644) & clusterLabel & StringTable2.awk(858477358))
                            writer.WriteLine(StringTable2.awk(858472173))
                            writer.WriteLine(StringTable2.awk(858472173))

                            For _columnIndex = 1 To clusterRows
                                ' Column 2 of each cluster row is formatted with its own pattern
                                ' and the same replacement used for the item cells.
                                writer.WriteLine(StringTable2.awk(858479941) & Replace(Format(clusterTable.Rows(_columnIndex - 1)(2), StringTable2.awk(858459066)), StringTable2.awk(858393101), StringTable2.awk(858393109)) & StringTable2.awk(858447751))
                                writer.WriteLine(StringTable2.awk(858397869))
                                writer.WriteLine(StringTable2.awk(858472173))
                                contextText = CStr(clusterTable.Rows(_columnIndex - 1)(3))

                                AppState.ProbePath = StringTable2.awk(858483305) & clusterId & StringTable2.awk(858483340)
                                ' The word table for the cluster is reloaded for every context
                                ' row, so words normalized by earlier iterations come back in the
                                ' form glf returns them.
                                wordsTable = AppState.glf(AppState.ProbePath)
                                rowCount = wordsTable.Rows.Count

                                ' Each word is marked at every whole-token occurrence in
                                ' contextText before the next word is searched for.
                                For ReplaceIndex = 1 To rowCount
                                    pos = 0
                                    Do
                                        wordRow = wordsTable.Rows(ReplaceIndex - 1)
                                        lateArgs = New Object() {wordRow(0)}
                                        copyBack = New Boolean() {True}
                                        ' The word is passed to a Strings member by late binding;
                                        ' copyBack set to True lets a changed argument be written
                                        ' back into the row, so row column 0 may differ
                                        ' afterwards.
                                        normalizedWord = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.awk(858401983), lateArgs, Nothing, Nothing, copyBack)
                                        If copyBack(0) Then
                                            wordRow(0) = lateArgs(0)
                                        End If
                                        ' The context and the word are both wrapped in the same
                                        ' separator string, so only whole tokens match; the
                                        ' context is upper-cased but normalizedWord is not, so a
                                        ' match needs normalizedWord in upper case.
                                        pos = InStr(1, StringTable2.awk(858397869) & UCase(contextText) & StringTable2.awk(858397869), StringTable2.awk(858397869) & normalizedWord & StringTable2.awk(858397869))
                                        If pos > 0 Then
                                            ' A match at padded position p means the word begins
                                            ' at p in contextText itself, because the leading
                                            ' separator shifts the text by exactly its own length
                                            ' L: a word at context position 5 sits at padded 5+L,
                                            ' and its needle starts at 5. Mid takes the row's word
                                            ' length, and the word is wrapped between two marker
                                            ' strings.
                                            contextText = Strings.Left(contextText, pos - 1) & StringTable2.awk(858468817) & Mid(contextText, pos, Len(wordsTable.Rows(ReplaceIndex - 1)(0))) & StringTable2.awk(858468785) & Mid(contextText, pos + Len(wordsTable.Rows(ReplaceIndex - 1)(0)))

                                            wordRow = wordsTable.Rows(ReplaceIndex - 1)
                                            lateArgs = New Object() {wordRow(0)}
                                            copyBack = New Boolean() {True}
                                            normalizedWord = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.awk(858401983), lateArgs, Nothing, Nothing, copyBack)
                                            If copyBack(0) Then
                                                wordRow(0) = lateArgs(0)
                                            End If
                                            ' Searching resumes one past the last match in the
                                            ' re-padded, now marked text, so the match just
                                            ' handled is not found again; the loop ends when InStr
                                            ' returns 0.
                                            pos = InStr(pos + 1, StringTable2.awk(858397869) & UCase(contextText) & StringTable2.awk(858397869), StringTable2.awk(858397869) & normalizedWord & StringTable2.awk(858397869))
                                        End If
                                    Loop While pos <> 0
                                Next

                                ' FormatHtmlText runs only after all markers are placed, so it
                                ' receives the marked text.
                                Call AppState.FormatHtmlText(contextText)
                                writer.WriteLine(StringTable2.awk(858479704))
                                writer.WriteLine(contextText)
                                writer.WriteLine(StringTable2.awk(858468785))
                                writer.WriteLine(StringTable2.awk(858472173))
                                writer.WriteLine(StringTable2.awk(858472173))
                            Next
                        Next
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                End If

                ' This closing line is written in every case: with or without the cluster section,
                ' and after a caught error.
                writer.WriteLine(StringTable2.awk(858473312))
            End Using

            ' The Using block has already closed and flushed the report, so the file opened here
            ' is complete; Process.Start hands the path to the shell's associated application.
            Process.Start(dlgReport.FileName)
            FileClose(2)
            FormHost.glu().gnt().Close()
            Cursor.Current = Cursors.Default

            ' The first CSV export is offered only after a report was written, whatever the user
            ' chooses here.
            baseName = StringTable2.awk(858484081)
            csvName = baseName & StringTable2.awk(858451420)
            dlgCsv1 = New SaveFileDialog()
            dlgCsv1.FileName = csvName
            dlgCsv1.Filter = StringTable2.awk(858451330)
            dlgCsv1.Title = StringTable2.awk(858451351)

            If dlgCsv1.ShowDialog() = DialogResult.OK And Not (dlgCsv1.FileName = String.Empty) Then
                csvPath1 = dlgCsv1.FileName
                Call AppState.ers(csvPath1)
                ' With Encoding.UTF8 the writer puts a byte order mark at the start of a file that
                ' begins empty.
                Using csvWriter1 As New StreamWriter(dlgCsv1.FileName, True, Encoding.UTF8)
                    AppState.ProbePath = StringTable2.awk(858484036)
                    csvTable1 = AppState.glf(AppState.ProbePath)
                    rowCount = csvTable1.Rows.Count
                    ' A table with no rows writes nothing to the file, not even the header
                    ' line.
                    If rowCount > 0 Then
                        line1 = Nothing
                        For _rowIndex = 0 To csvTable1.Columns.Count - 1
                            line1 = line1 & csvTable1.Columns(_rowIndex).ColumnName.ToString() & StringTable2.awk(858451712)
                        Next
                        csvWriter1.WriteLine(line1)
                        For _rowIndex = 0 To csvTable1.Rows.Count - 1
                            line1 = Nothing
                            For _columnIndex = 0 To csvTable1.Columns.Count - 1
                                ' Only the column at index 2 goes through Format; the others are
                                ' written by plain string conversion.
                                If _columnIndex <> 2 Then
                                    line1 = line1 & csvTable1.Rows(_rowIndex)(_columnIndex) & StringTable2.awk(858451712)
                                Else
                                    line1 = line1 & Format(csvTable1.Rows(_rowIndex)(_columnIndex), StringTable2.awk(858393088)) & StringTable2.awk(858451712)
                                End If
                            Next
                            csvWriter1.WriteLine(line1)
                        Next
                    End If
                End Using
            End If

            FileClose(1)

            ' The second export works like the first, except that no column is formatted.
            baseName = StringTable2.awk(858484123)
            csvName = baseName & StringTable2.awk(858451420)
            dlgCsv2 = New SaveFileDialog()
            dlgCsv2.FileName = csvName
            dlgCsv2.Filter = StringTable2.awk(858451330)
            dlgCsv2.Title = StringTable2.awk(858451351)

            If dlgCsv2.ShowDialog() = DialogResult.OK And Not (dlgCsv2.FileName = String.Empty) Then
                csvPath2 = dlgCsv2.FileName
                Call AppState.ers(csvPath2)
                Using csvWriter2 As New StreamWriter(dlgCsv2.FileName, True, Encoding.UTF8)
                    AppState.ProbePath = StringTable2.awk(858483820)
                    csvTable2 = AppState.glf(AppState.ProbePath)
                    rowCount = csvTable2.Rows.Count
                    If rowCount > 0 Then
                        line2 = Nothing
                        For _rowIndex = 0 To csvTable2.Columns.Count - 1
                            line2 = line2 & csvTable2.Columns(_rowIndex).ColumnName.ToString() & StringTable2.awk(858451712)
                        Next
                        csvWriter2.WriteLine(line2)
                        For _rowIndex = 0 To csvTable2.Rows.Count - 1
                            line2 = Nothing
                            For _columnIndex = 0 To csvTable2.Columns.Count - 1
                                ' Every column is concatenated as stored, with the same trailing
                                ' delimiter per field.
                                line2 = line2 & csvTable2.Rows(_rowIndex)(_columnIndex) & StringTable2.awk(858451712)
                            Next
                            csvWriter2.WriteLine(line2)
                        Next
                    End If
                End Using
            End If
        End If
    End Sub
End Class
