' Checks how many distinct words the items table holds and writes plain-text reports of context
' units or selected items, with dictionary terms bracketed and each unit's variable values listed.
' Both report writers follow the same path: load the terms from the project's cases_ table, ask
' for a file name, let LogCreate prepare the target, then append a header, one block per row and a
' closing line before opening the file. Queries pass through the module-level ProbePath string,
' and counts come back through ProbeLength after CountRows, which is reset to 0 before each call.
Imports System.IO

Partial Module DataImportModule


    ''' <summary>
    ''' Counts the distinct words and leaves the result in nMax; a count above 30000 or below 30
    ''' shows a warning and sets nMax to 99999 instead.
    ''' </summary>
    Public Sub ShowRangeWarning()
        ProbePath = "select distinct Words from items"
        ProbeLength = 0
        CountRows(ProbePath, ProbeLength)
        ' For example, 500 distinct words leave nMax at 500 with no message, while 45000 or 12
        ' produce a warning and nMax ends as 99999.
        nMax = CInt(ProbeLength)

        ' Exactly 30000 or exactly 30 matches neither case, so nMax keeps the real count.
        Select Case nMax
            Case Is > 30000
                ' Only case 1's wording differs ("analyzed"); a UnitIndex outside 1 to 4 shows no
                ' message, but nMax is still replaced below.
                Select Case UnitIndex
                    Case 1
                        MsgBox("The maximum number of words to be correctly analyzed has to be minor of 30000. " & vbLf & "This " & LCase(Messages(630)) & Str(nMax) & " different words " & LCase(Messages(1380)) & "." & vbLf)
                    Case 2
                        MsgBox("The maximum number of words to be correctly processed has to be minor of 30000. " & vbLf & "This " & LCase(Messages(630)) & Str(nMax) & " different words " & LCase(Messages(1380)) & "." & vbLf)
                    Case 3
                        MsgBox("The maximum number of words to be correctly processed has to be minor of 30000. " & vbLf & "This " & LCase(Messages(630)) & Str(nMax) & " different words " & LCase(Messages(1380)) & "." & vbLf)
                    Case 4
                        MsgBox("The maximum number of words to be correctly processed has to be minor of 30000. " & vbLf & "This " & LCase(Messages(630)) & Str(nMax) & " different words " & LCase(Messages(1380)) & "." & vbLf)
                End Select
                ' 99999 takes the place of the count whenever the count is out of range.
                nMax = 99999
            Case Is < 30
                ' Unlike the upper-limit warning, this message also names the current profile in
                ' upper case.
                Select Case UnitIndex
                    Case 1
                        MsgBox("The minimum number of words to be correctly processed has to be major of 30. " & vbLf & "For analysing temporal sequences (" & UCase(ProfileName) & "), this " & LCase(Messages(630)) & Str(nMax) & " different words " & LCase(Messages(1380)) & "." & vbLf)
                    Case 2
                        MsgBox("The minimum number of words to be correctly processed has to be major of 30. " & vbLf & "For analysing temporal sequences (" & UCase(ProfileName) & "), this " & LCase(Messages(630)) & Str(nMax) & " different words " & LCase(Messages(1380)) & "." & vbLf)
                    Case 3
                        MsgBox("The minimum number of words to be correctly processed has to be major of 30. " & vbLf & "For analysing temporal sequences (" & UCase(ProfileName) & "), this " & LCase(Messages(630)) & Str(nMax) & " different words " & LCase(Messages(1380)) & "." & vbLf)
                    Case 4
                        MsgBox("The minimum number of words to be correctly processed has to be major of 30. " & vbLf & "For analysing temporal sequences (" & UCase(ProfileName) & "), this " & LCase(Messages(630)) & Str(nMax) & " different words " & LCase(Messages(1380)) & "." & vbLf)
                End Select
                nMax = 99999
        End Select

    End Sub


    ''' <summary>
    ''' Writes the context units, with the dictionary words marked and their variable values, to a TXT file.
    ''' </summary>
    Public Sub ExportTextReport(ByRef cmds As String, ByRef addcoc As String, ByRef intNV As Integer)

        ' The project name is kept upper-cased for the default file name and unchanged for the
        ' query.
        Dim agg1__ As String = UCase(ProjectInfo(4))
        Dim iddoc As String
        Dim agg4__ As String = ProjectInfo(4)
        ProbePath = "Select * from cases_" & ProjectInfo(4) & " order by caseID"
        Dim intCases As Integer
        Dim contafiles As Integer
        Dim strLex As String
        Dim forte As String
        ' Column 0 of each case row is the term that gets bracketed in every context text.
        Dim dt8b As DataTable = DT_DataSelect(ProbePath)
        intCases = dt8b.Rows.Count
        ' With addcoc "Dict" and project "news", the suggested name becomes "Dict - analysis of
        ' NEWS - report.txt".
        agg1__ = addcoc & " - analysis of " & agg1__ & " - report"

        Dim filetoWrite As String = agg1__ & ".txt"

        Dim saT As New SaveFileDialog With {
            .FileName = filetoWrite,
            .Filter = "TXT files (*.txt)|*.txt",
            .Title = "Save in TXT format",
            .InitialDirectory = DefaultExportFolder
        }
        ' Or evaluates both tests; a cancelled dialog leaves without touching any file.
        If saT.ShowDialog <> DialogResult.OK Or saT.FileName = String.Empty Then
            Exit Sub
        End If
        ' The warning does not stop the export; writing continues after the message.
        If Not OkOpenDocument("WORD", "WINWORD") Then
            ProbePath = "Warning! Please close the file. "
            Call MsgCustom(ProbePath)
        End If

        Call TVPFileWriter("$ClevelandResponses")
        ProbePath = "this work has been opened in write mode by the user" & vbLf & addcoc & vbLf & "file name: " & ProjectInfo(4) & ".rtf"
        Call MsgCustom(ProbePath)
        iddoc = saT.FileName

        Call LogCreate(iddoc)

        ' Append mode, after LogCreate has removed an existing file.
        Using sW As New StreamWriter(saT.FileName, True)
            Cursor.Current = Cursors.Default
            sW.WriteLine(ChrW(8) & ChrW(7))
            sW.WriteLine("Report: '" & filetoWrite & "'")
            sW.WriteLine(String.Empty)
            sW.WriteLine(String.Empty)
            sW.WriteLine("Date: " & CDate(Today) & " " & TimeOfDay)
            sW.WriteLine(ChrW(8) & ChrW(7))
            sW.WriteLine("dictionary: [" & addcoc & "]")
            sW.WriteLine(ChrW(8) & ChrW(7))
            sW.WriteLine("analysis of " & UCase(ProjectInfo(4)) & ":")
            sW.WriteLine(ChrW(8) & ChrW(7))
            sW.WriteLine(ChrW(8) & ChrW(7))
            sW.WriteLine("Context units:")
            sW.WriteLine(ChrW(8) & ChrW(7))

            ProbePath = "select * from contexts order by ID"
            Dim dt1 As DataTable = DT_DataSelect(ProbePath)
            contafiles = dt1.Rows.Count
            strLex = String.Empty
            ' VB evaluates a For limit once, so reassigning contafiles inside the loop does not
            ' change how many contexts are written.
            For intL As Integer = 0 To contafiles - 1
                forte = dt1.Rows(intL).Item(1)
                sW.WriteLine(ChrW(8) & ChrW(7))
                For nrrow As Integer = 0 To intCases - 1
                    Dim nry As Integer
                    Do
                        ' Both the text and the term are upper-cased and wrapped in apostrophes,
                        ' so a term matches only when bounded by apostrophes or by the ends of the
                        ' text. The extra leading apostrophe makes nry the term's start position
                        ' in the unwrapped text.
                        nry = InStr(1, "'" & UCase(forte) & "'", "'" + UCase(dt8b.Rows(nrrow).Item(0)) + "'", CompareMethod.Binary)
                        If nry > 0 Then
                            ' The original casing is kept and the term is bracketed. For forte
                            ' "red" and term "RED", nry is 1 and forte becomes "[red]". The next
                            ' search then fails because "[" now follows the apostrophe, which ends
                            ' the Do loop.
                            forte = Left(forte, nry - 1) & "[" & Mid(forte, nry, Len(dt8b.Rows(nrrow).Item(0))) & "]" & Mid(forte, nry + Len(dt8b.Rows(nrrow).Item(0)))
                        End If
                    Loop While nry <> 0
                Next
                Call FormatMarkedText(forte)
                Dim contextId As Integer = CInt(dt1.Rows(intL).Item(0))
                ProbePath = "select * from contexts_words where contextID=" & CStr(contextId) & ""
                Dim dtVars As DataTable = DT_DataSelect(ProbePath)
                ' contafiles now holds the variable-row count for this context and bounds the loop
                ' below.
                contafiles = dtVars.Rows.Count
                ProbePath = "select distinct categoryID from cases_variables"
                ProbeLength = 0
                Call CountRows(ProbePath, ProbeLength)
                ' The number of distinct categories is queried again for each context, even though
                ' the query does not depend on it.
                Dim groupCount As Integer = CInt(ProbeLength)
                Dim varLine As String = Nothing
                Dim grouped As Integer = 0
                If OkGroupByDone("categories") Then
                    grouped = 1
                End If
                ' With one category or none, varLine stays Nothing and WriteLine puts an empty
                ' line in its place.
                If groupCount > 1 Then
                    varLine = "Variables: "
                    If grouped = 1 Then
                        ' For context 5 with words a and b this builds "Variables:  (group 5) 'a',
                        ' 'b',", with a double space and a trailing comma.
                        varLine = varLine & " (group " & Trim(CStr(contextId)) & ")"
                    End If
                    For iVar As Integer = 0 To contafiles - 1
                        varLine = varLine + " " + "'" + dtVars.Rows(iVar).Item(0) + "'" + ","
                    Next
                End If
                sW.WriteLine(varLine)
                sW.WriteLine(ChrW(8) & ChrW(7))
                sW.WriteLine(forte)
                sW.WriteLine(ChrW(8) & ChrW(7))
            Next

            sW.WriteLine(ChrW(8) & ChrW(7))
            Call TVPFileWriter("$Done")
            sW.WriteLine("End of report")
            Cursor.Current = Cursors.Default
        End Using
        ' The Using block has already closed the writer, so the finished file is handed to its
        ' default program.
        Process.Start(saT.FileName)


    End Sub


    ''' <summary>
    ''' Writes the selected items, with the dictionary words marked and their variable values, to a TXT file.
    ''' </summary>
    Public Sub ExportFilteredTextReport(ByRef analysis As String, ByRef dimWork As String, ByRef itemMembership As Integer)

        Dim iddoc As String
        Dim theBase As String
        Dim currentFolder As String
        Dim agg1__ As String
        Dim selectedItems As Integer

        ' The two TVPFileWriter calls precede the messages; every exit path below makes a later
        ' "$Done" call.
        Call TVPFileWriter("$Done")
        Call TVPFileWriter("printReportAnalysis")
        theBase = ProjectInfo(4)
        selectedItems = 0

        If OkGroupByDone("categories") Then
            selectedItems = 1
        End If

        ' "Selection" describes the current selection, while any other value except "None"
        ' describes the whole project, worded by its source type.
        Select Case analysis
            Case "Selection"
                ProbePath = "Selected items: " & Trim(Str(SelectionCount)) & ", category: " & itemMembership & ", base: " & ProjectInfo(4) & "."

            ' This branch assigns nothing, so MsgCustom below receives whatever ProbePath held
            ' before.
            Case "None"

            Case Else
                If ProjectInfo(1) = "TXT" Or ProjectInfo(1) = "CSV" Then
                    ProbePath = "Analysis of " & ProjectInfo(4) & " (" & ProjectInfo(2) & ", " & ProjectInfo(2) & ") - " & dimWork & "."
                Else
                    ProbePath = "Report of " & ProjectInfo(4) & " (" & ProjectInfo(2) & ", " & ProjectInfo(2) & ") - " & dimWork & "."
                End If

        End Select

        Call MsgCustom(ProbePath)
        ProbePath = "Please choose the file name."
        Call MsgCustom(ProbePath)
        Call TVPFileWriter("printReportAnalysis")

        agg1__ = UCase(ProjectInfo(4))
        currentFolder = ProjectInfo(4)
        ProbePath = "Select * from cases_" & ProjectInfo(4) & " order by caseID"
        Dim dt8b As DataTable = DT_DataSelect(ProbePath)
        ' Unlike ExportTextReport, this method counts with Long, but the marking loop is the same.
        Dim intCases As Long = dt8b.Rows.Count
        agg1__ = dimWork & " - analysis of " & agg1__ & " - report"
        Dim filetoWrite As String = agg1__ & ".txt"

        Dim saT As New SaveFileDialog With {
            .FileName = filetoWrite,
            .Filter = "TXT files (*.txt)|*.txt",
            .Title = "Save in TXT format",
            .InitialDirectory = DefaultExportFolder
        }
        ' The "$Done" call before Exit Sub matches the one at the end of a completed export.
        If saT.ShowDialog <> DialogResult.OK Or saT.FileName = String.Empty Then
            Call TVPFileWriter("$Done")
            Exit Sub
        End If

        iddoc = saT.FileName
        Call LogCreate(iddoc)

        Using sW As New StreamWriter(saT.FileName, True)
            Cursor.Current = Cursors.Default
            sW.WriteLine(ChrW(8) & ChrW(7))
            sW.WriteLine("Report: '" & filetoWrite & "'")
            sW.WriteLine(String.Empty)
            sW.WriteLine(String.Empty)
            sW.WriteLine("Date: " & CDate(Today) & " " & TimeOfDay)
            sW.WriteLine(ChrW(8) & ChrW(7))
            sW.WriteLine("dictionary: [" & dimWork & "]")
            sW.WriteLine(ChrW(8) & ChrW(7))
            sW.WriteLine("analysis of " & UCase(ProjectInfo(4)) & ":")
            sW.WriteLine(ChrW(8) & ChrW(7))
            sW.WriteLine(ChrW(8) & ChrW(7))
            sW.WriteLine("Context units:")
            sW.WriteLine(ChrW(8) & ChrW(7))

            ' Only items whose selection column is the text 'true' are written, in ID order.
            ProbePath = "select * from items where selection='true' order by ID"
            Dim dt5 As DataTable = DT_DataSelect(ProbePath)
            Dim iCases As Long = dt5.Rows.Count
            Dim strLex As String = String.Empty
            ' iCases is reassigned inside the loop, but the For limit was fixed when the loop
            ' started.
            For iw As Long = 0 To iCases - 1
                Dim itemForm As String = dt5.Rows(iw).Item(1)
                sW.WriteLine(ChrW(8) & ChrW(7))
                For oo As Long = 0 To intCases - 1
                    Dim nry As Long
                    Do
                        nry = InStr(1, "'" & UCase(itemForm) & "'", "'" + UCase(dt8b.Rows(oo).Item(0)) + "'", CompareMethod.Binary)
                        If nry > 0 Then
                            itemForm = Left(itemForm, nry - 1) & "[" & Mid(itemForm, nry, Len(dt8b.Rows(oo).Item(0))) & "]" & Mid(itemForm, nry + Len(dt8b.Rows(oo).Item(0)))
                        End If
                    Loop While nry <> 0
                Next
                Call FormatMarkedText(itemForm)
                Dim itemId As Integer = CInt(dt5.Rows(iw).Item(0))
                ProbePath = "select * from contexts_words where contextID=" & CStr(itemId) & ""
                Dim dtVars As DataTable = DT_DataSelect(ProbePath)
                ' From here iCases counts the variable rows of this item, not the selected items.
                iCases = dtVars.Rows.Count
                ProbePath = "select distinct categoryID from cases_variables"
                ProbeLength = 0
                Call CountRows(ProbePath, ProbeLength)
                Dim groupCount As Long = ProbeLength
                Dim varLine As String = Nothing
                ' The category count is read as Long straight from ProbeLength, with no CInt as in
                ' the other report.
                If groupCount > 1 Then
                    varLine = "Variables: "
                    ' Labels from eqt take precedence over "(group n)". They are looked up
                    ' at itemId - 1, so item IDs must start at 1 and stay below eqt.Count
                    ' + 1.
                    If eqt.Count > 1 Then
                        varLine = varLine & " (" & Trim(eqt(itemId - 1).ToString()) & ")"
                    ElseIf selectedItems = 1 Then
                        varLine = varLine & " (group " & Trim(CStr(itemId)) & ")"
                    End If
                    For iVar As Long = 0 To iCases - 1
                        ' Each variable value is quoted and followed by a comma, including the
                        ' last one.
                        varLine = varLine + " " + "'" + dtVars.Rows(iVar).Item(0) + "'" + ","
                    Next
                End If
                sW.WriteLine(varLine)
                sW.WriteLine(ChrW(8) & ChrW(7))
                sW.WriteLine(itemForm)
                sW.WriteLine(ChrW(8) & ChrW(7))
            Next

            sW.WriteLine(ChrW(8) & ChrW(7))
            Call TVPFileWriter("$Done")
            sW.WriteLine("End of report")
            Cursor.Current = Cursors.Default
        End Using
        ' The file is opened only after the writer has been flushed and closed at End Using.
        Process.Start(saT.FileName)


    End Sub

End Module
