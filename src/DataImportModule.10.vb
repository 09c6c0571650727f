' Imports a semicolon-separated text file into the work files that later analysis steps read, and
' validates it before and after writing. The file comes from an open-file dialog, or from the
' preset path in FilePaths(60). It is converted to UTF-8 if needed, and every line is scanned for
' format errors. The file is then read a second time into a DataTable, and its first two fields
' plus an optional third value are exported as a three-column data file. A fixed sequence of
' AppState analysis steps follows, with a numbered codes table built from one of their results and
' checks on item frequencies and result row counts. Every failure exit sets
' AppState.ValidationCode to 99 and returns, in the later stages after deleting the work files
' already written, so callers learn the outcome only through that code.
Imports System.IO
Imports System.Text

Partial Module DataImportModule

    ''' <summary>
    ''' Reports nothing through a return value. UnitIndex chooses which of four message texts is
    ''' shown, and ValidationCode, SkipAnalysis and the module-level nMax are both read and written
    ''' here.
    ''' </summary>
    Public Sub ImportCsvFile()

        Dim myResponse As Object = Nothing
        Dim mdbUTF8 As Object
        Dim myWord, myFilter, myFileUTF8, myFoldername, myFilename, myFilenameUTF8 As String
        Dim myLine, myType1, myDataLine, myLowItem, myDataFile, myCodesFile As String
        ' Starts as the name of the main data work file, then is reused as a scratch variable for
        ' each file name handed to DeleteWorkFile.
        Dim myWorkFile As String = StringTable2.GetString(858431865)
        Dim Ndocum As Int32
        Dim A As Int32
        Dim q, myNVP, Ncase As Short
        Dim q1, q2, p, p2, e As Short
        ' Used twice: first to record that the data work file already exists, later to record that
        ' some item has a frequency below 5.
        Dim myFlag As Short = 0
        Dim mySearch As OpenFileDialog
        Dim myFileStreamReader As StreamReader
        Dim objStreamReader As StreamReader = Nothing
        Dim dataArray As String()
        Dim DATA As DataTable
        Dim DATAcases As DataTable
        Dim myVariables, myCodes, myFrequencies As DataTable
        Dim myNewRow2, myNewRow, rawDatabaseRow, myCodeRow As DataRow

        If AppState.WorkFileExists(myWorkFile) Then
            myFlag = 1
        End If

        ' Only asks for confirmation when an earlier data file exists and ValidationCode is 1.
        ' With a UnitIndex outside 1–4, no question is asked and myResponse stays Nothing, which
        ' never equals No, so the import goes on.
        If myFlag = 1 And AppState.ValidationCode = 1 Then
            Select Case AppState.UnitIndex
                Case 1
                    myResponse = MsgBox(StringTable2.GetString(858632183) & AppState.Messages(1210), MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                Case 2
                    myResponse = MsgBox(StringTable2.GetString(858632122) & AppState.Messages(1210), MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                Case 3
                    myResponse = MsgBox(StringTable2.GetString(858631802) & AppState.Messages(1210), MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                Case 4
                    myResponse = MsgBox(StringTable2.GetString(858631741) & AppState.Messages(1210), MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            End Select
            If myResponse = MsgBoxResult.No Then
                AppState.ValidationCode = 99
                Exit Sub
            End If
        Else
            ' Without that confirmation path, any old data work file is removed before the new
            ' import starts.
            myWorkFile = StringTable2.GetString(858431865)
            AppState.DeleteWorkFile(myWorkFile)
        End If

        myWord = UCase(AppState.Messages(1516))
        myFilter = AppState.Messages(1515)
        mySearch = New OpenFileDialog

        ' When the last seven characters of FilePaths(60) match a fixed suffix, that path is used
        ' directly and no dialog appears. Otherwise the user picks a file, and Cancel or an empty
        ' name aborts with 99.
        If (Right(AppState.FilePaths(60), 7) <> StringTable2.GetString(858396807)) Then

            mySearch.Filter = myFilter
            mySearch.Title = myWord

            If (mySearch.ShowDialog() <> Windows.Forms.DialogResult.OK Or mySearch.FileName = String.Empty) Then
                AppState.ValidationCode = 99
                Exit Sub
            End If

            mdbUTF8 = mySearch.FileName
            myFileUTF8 = mySearch.FileName

        Else
            mdbUTF8 = AppState.FilePaths(60)
            myFileUTF8 = AppState.FilePaths(60)
        End If

        '-----------------------------------------------------------------------
        ' Check database file encoding
        If Not AppState.HasUnicodeBom(CStr(mdbUTF8)) Then
            ' A file without a Unicode byte-order mark is converted to UTF-8 first, because both
            ' later passes read it with a UTF-8 StreamReader; a failed conversion aborts.
            If Not AppState.ConvertFileToUtf8(CStr(mdbUTF8)) Then
                Ncase = 0
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                AppState.ValidationCode = 99
                Exit Sub
            End If
        End If

        'Carica nome file
        '-----------------------------------------------------------------------
        q = 0
        ' Scans backwards for the last occurrence of a separator string to split folder from file
        ' name. For a 20-character path with the separator at position 10, the folder is the first
        ' 9 characters and the upper-cased name is the last 20-9-1 = 10.
        For A = Len(mdbUTF8) To 1 Step -1
            If Mid(CStr(mdbUTF8), A, 1) = StringTable2.GetString(858364798) Then
                q = A
                Exit For
            End If
        Next
        myFoldername = Left(CStr(mdbUTF8), q - 1)
        myFilename = UCase(Right(CStr(mdbUTF8), Len(mdbUTF8) - Len(myFoldername) - 1))
        myFilenameUTF8 = myFilename

        ' The user must confirm the chosen file name; No aborts before any file content is read.
        myResponse = MsgBox(AppState.Messages(296) & StringTable2.GetString(858474969) & myFilenameUTF8 & StringTable2.GetString(858607792), MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        If myResponse = MsgBoxResult.No Then
            AppState.ValidationCode = 99
            Exit Sub
        End If

        '-----------------------------------------------------------------------
        ' If the textfile is empty...
        If System.IO.File.ReadAllText(CStr(mdbUTF8)).Length = 0 Then
            ' Only a file of zero length is rejected here; a file holding only blank lines passes
            ' this check.
            Select Case AppState.UnitIndex
                Case 1
                    MsgBox(StringTable2.GetString(858367033) & myFilenameUTF8 & StringTable2.GetString(858367002), MsgBoxStyle.OkOnly)
                Case 2
                    MsgBox(StringTable2.GetString(857830005) & myFilenameUTF8 & StringTable2.GetString(857829961), MsgBoxStyle.OkOnly)
                Case 3
                    MsgBox(StringTable2.GetString(857829982) & myFilenameUTF8 & StringTable2.GetString(857829936), MsgBoxStyle.OkOnly)
                Case 4
                    MsgBox(StringTable2.GetString(857829895) & myFilenameUTF8 & StringTable2.GetString(857829914), MsgBoxStyle.OkOnly)
            End Select
            AppState.ValidationCode = 99
            Exit Sub
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' First pass, validation only; nothing is stored. Ndocum counts non-empty lines, and Ncase
        ' stays 1 while the file is valid and becomes 0 on the first error.
        myFileStreamReader = New StreamReader(myFileUTF8, System.Text.Encoding.UTF8)
        myNVP = 1
        Ncase = 1
        Ndocum = 0

        Do

            myLine = myFileStreamReader.ReadLine
            myLine = Trim(myLine)

            ' A trimmed line longer than 150 characters aborts at once, and the message quotes up
            ' to its first 200 characters.
            If Len(myLine) > 150 Then
                Ncase = 0
                MsgBox(StringTable2.GetString(857830126) & Left(myLine, 200), MsgBoxStyle.Critical, StringTable2.GetString(858396743))
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                AppState.ValidationCode = 99
                myFileStreamReader.Close()
                Exit Sub
            End If

            If myLine <> String.Empty Then

                Ndocum += 1

                ' q2, p and e are positions of three strings that must not appear in a line. q1
                ' and p2 are the first and second positions of the separator string; p2 is
                ' searched from just after q1.
                q2 = InStr(1, myLine, StringTable2.GetString(858397869))
                p = InStr(1, myLine, StringTable2.GetString(858437401))

                q1 = InStr(1, myLine, StringTable2.GetString(858451712))
                p2 = InStr(q1 + 1, myLine, StringTable2.GetString(858451712))

                e = InStr(1, myLine, StringTable2.GetString(858460403))

                ' The error description is chosen by later rules overriding earlier ones, so the
                ' last matching rule wins. For example, a line with no separator at all (q1 = 0)
                ' always reports Messages(1277), whatever else matched.
                If q1 = 1 Then myType1 = AppState.Messages(1271)
                ' Once any line contains a second separator, myNVP becomes 2 and stays 2.
                If p2 <> 0 Then myNVP = 2
                If Right(myLine, 1) = StringTable2.GetString(858451712) Then myType1 = AppState.Messages(1273)
                If q2 <> 0 Then myType1 = AppState.Messages(1274)
                If p <> 0 Then myType1 = StringTable2.GetString(858437401)
                If e <> 0 Then myType1 = AppState.Messages(1275)
                ' q1 > 51 means more than 50 characters come before the separator, and Len - q1 >
                ' 50 bounds the part after it. A 120-character line with the separator at 40 gives
                ' 120 - 40 = 80 > 50 and reports Messages(1276).
                If q1 > 51 Or Len(myLine) - q1 > 50 Then myType1 = AppState.Messages(1276)
                If q1 = 0 Then myType1 = AppState.Messages(1277)

                ' Repeats every condition used to pick myType1. The first bad line is reported
                ' with its 1-based count among non-empty lines, and scanning stops.
                If q1 = 1 Or Right(myLine, 1) = StringTable2.GetString(858451712) Or q2 <> 0 Or p <> 0 Or e <> 0 Or q1 > 51 Or Len(myLine) - q1 > 50 Or q1 = 0 Then
                    MsgBox(AppState.Messages(618) & Trim(Str(Ndocum)) & AppState.Messages(45) & myType1 & StringTable2.GetString(858397353), MsgBoxStyle.Critical, StringTable2.GetString(858396743))
                    Ncase = 0
                    Exit Do
                End If

            End If
        Loop Until myLine = String.Empty
        myFileStreamReader.Close()

        '-----------------------------------------------------------------------

        'If error, close database file and terminate subroutine
        If Ncase = 0 Then
            ' On failure, file number 1 is closed, the cursor restored and the import abandoned
            ' with 99.
            Dim nFileNum As Integer() = {1}   '  => File number
            FileClose(nFileNum)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            AppState.ValidationCode = 99
            Exit Sub
        End If

        'Verify DATAcases format
        '-----------------------------------------------------------------------
        If Right(AppState.FilePaths(60), 7) <> StringTable2.GetString(858396807) Then
            ' A file picked through the dialog must have at least 30 non-empty lines; the preset
            ' path skips this minimum.
            If Ndocum < 30 Then
                Ncase = 0
                Select Case AppState.UnitIndex
                    Case 1
                        MsgBox(StringTable2.GetString(858631877), MsgBoxStyle.OkOnly)
                    Case 2
                        MsgBox(StringTable2.GetString(858631853), MsgBoxStyle.OkOnly)
                    Case 3
                        MsgBox(StringTable2.GetString(858631829), MsgBoxStyle.OkOnly)
                    Case 4
                        MsgBox(StringTable2.GetString(858628476), MsgBoxStyle.OkOnly)
                End Select
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                AppState.ValidationCode = 99
                Exit Sub
            End If
        End If
        '-----------------------------------------------------------------------

        ' Remove the results of a previous analysis
        If Not AppState.SkipAnalysis Then
            myWorkFile = StringTable2.GetString(858435081)
            AppState.DeleteWorkFile(myWorkFile)
            myWorkFile = StringTable2.GetString(858435303)
            AppState.DeleteWorkFile(myWorkFile)
            myWorkFile = StringTable2.GetString(858435327)
            AppState.DeleteWorkFile(myWorkFile)
            myWorkFile = StringTable2.GetString(858435273)
            AppState.DeleteWorkFile(myWorkFile)
            myWorkFile = StringTable2.GetString(858435292)
            AppState.DeleteWorkFile(myWorkFile)
            myWorkFile = StringTable2.GetString(858435247)
            AppState.DeleteWorkFile(myWorkFile)
            myWorkFile = StringTable2.GetString(858435256)
            AppState.DeleteWorkFile(myWorkFile)
            myWorkFile = StringTable2.GetString(858406747)
            AppState.DeleteWorkFile(myWorkFile)
            myWorkFile = StringTable2.GetString(858435212)
            AppState.DeleteWorkFile(myWorkFile)
            myWorkFile = StringTable2.GetString(858431841)
            AppState.DeleteWorkFile(myWorkFile)
            myWorkFile = StringTable2.GetString(858431865)
            AppState.DeleteWorkFile(myWorkFile)
            myWorkFile = StringTable2.GetString(858431817)
            AppState.DeleteWorkFile(myWorkFile)
            myWorkFile = StringTable2.GetString(858431776)
            AppState.DeleteWorkFile(myWorkFile)
            myWorkFile = StringTable2.GetString(858431807)
            AppState.DeleteWorkFile(myWorkFile)
        End If

        ' Runs the first analysis step before the data file is rebuilt below.
        AppState.ProbePath = StringTable2.GetString(857830102)
        AppState.RunAnalysisStep(AppState.ProbePath)

        ' DATA is the export table: two text fields per line plus a third numeric value.
        DATA = New DataTable
        DATA.Columns.Add(StringTable2.GetString(858513094))
        DATA.Columns.Add(StringTable2.GetString(858475724))
        DATA.Columns.Add(StringTable2.GetString(858456159))

        Try

            ' Second pass. The first line fixes how many columns DATAcases has, one per
            ' ';'-separated field. A later line with more fields makes the ItemArray assignment
            ' throw, which the Catch turns into an abort; a line with fewer fields leaves the
            ' trailing columns DBNull.
            objStreamReader = New StreamReader(myFileUTF8, System.Text.Encoding.UTF8)
            myDataLine = Trim(objStreamReader.ReadLine())

            dataArray = myDataLine.Split(";"c)
            DATAcases = New DataTable
            For Each myCOLUMN As String In dataArray
                DATAcases.Columns.Add(New DataColumn())
            Next
            myNewRow2 = DATAcases.NewRow
            ' The first line is stored as an ordinary data row, not as column names.
            myNewRow2 = DATAcases.NewRow
            myNewRow2.ItemArray = myDataLine.Split(";"c)
            DATAcases.Rows.Add(myNewRow2)

            ' Uses the same stop rule as the validation pass, so both passes see the same set of
            ' lines.
            Do
                myNewRow = DATAcases.NewRow()

                myDataLine = Trim(objStreamReader.ReadLine())
                If myDataLine <> String.Empty Then
                    myNewRow = DATAcases.NewRow()
                    myNewRow.ItemArray = myDataLine.Split(";"c)
                    DATAcases.Rows.Add(myNewRow)

                End If
            Loop Until myDataLine = String.Empty
            objStreamReader.Close()

            ' loads from matrix of strings to DATA
            For A = 0 To DATAcases.Rows.Count - 1

                rawDatabaseRow = DATA.NewRow()
                rawDatabaseRow(StringTable2.GetString(858513094)) = DATAcases.Rows(A)(0)
                rawDatabaseRow(StringTable2.GetString(858475724)) = DATAcases.Rows(A)(1)
                If DATAcases.Columns.Count = 2 Then
                    rawDatabaseRow(StringTable2.GetString(858456159)) = 1
                Else
                    'For empty values substitute 0.01
                    If IsDBNull(DATAcases.Rows(A)(2)) OrElse Trim(CStr(DATAcases.Rows(A)(2))) = String.Empty OrElse DATAcases.Rows(A)(2) = 0 Then
                        DATAcases.Rows(A)(2) = 0.01
                    End If
                    rawDatabaseRow(StringTable2.GetString(858456159)) = DATAcases.Rows(A)(2)
                End If
                DATA.Rows.Add(rawDatabaseRow)

            Next

            myDataFile = StringTable2.GetString(858431865)
            ' Writes the rebuilt table over the main data work file that the analysis steps below
            ' read.
            AppState.ExportTableToFile(DATA, myDataFile)
        Catch objException As Exception

            ' Any exception while parsing or exporting shows its full text and aborts. The Finally
            ' block still closes the reader.
            MsgBox(objException.ToString())
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            AppState.ValidationCode = 99
            Exit Sub

        Finally
            If objStreamReader IsNot Nothing Then objStreamReader.Close()
        End Try

        ' With SkipAnalysis set, the import ends after writing the data file and leaves
        ' ValidationCode unchanged.
        If AppState.SkipAnalysis Then Exit Sub

        ' Intermediate files are cleared, five analysis steps run in this fixed order, and the
        ' intermediates are cleared again together with the codes file, which is rebuilt below.
        myWorkFile = StringTable2.GetString(858632203)
        AppState.DeleteWorkFile(myWorkFile)
        myWorkFile = StringTable2.GetString(858632213)
        AppState.DeleteWorkFile(myWorkFile)
        myWorkFile = StringTable2.GetString(858632421)
        AppState.DeleteWorkFile(myWorkFile)
        myWorkFile = StringTable2.GetString(858435292)
        AppState.DeleteWorkFile(myWorkFile)

        AppState.ProbePath = StringTable2.GetString(857830760)
        AppState.RunAnalysisStep(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857830827)
        AppState.RunAnalysisStep(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(858632808)
        AppState.RunAnalysisStep(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(858632740)
        AppState.RunAnalysisStep(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857830633)
        AppState.RunAnalysisStep(AppState.ProbePath)

        myWorkFile = StringTable2.GetString(858632203)
        AppState.DeleteWorkFile(myWorkFile)
        myWorkFile = StringTable2.GetString(858632213)
        AppState.DeleteWorkFile(myWorkFile)
        myWorkFile = StringTable2.GetString(858632421)
        AppState.DeleteWorkFile(myWorkFile)
        myWorkFile = StringTable2.GetString(858431817)
        AppState.DeleteWorkFile(myWorkFile)

        ShowRangeWarning()

        ' The module-level nMax is tested right after ShowRangeWarning. The value 99999 is treated
        ' as rejection: nMax is reset to 0, the data files are deleted and the import aborts.
        If nMax = 99999 Then
            nMax = 0
            myWorkFile = StringTable2.GetString(858435292)
            AppState.DeleteWorkFile(myWorkFile)
            myWorkFile = StringTable2.GetString(858431865)
            AppState.DeleteWorkFile(myWorkFile)
            myWorkFile = StringTable2.GetString(858491510)
            AppState.DeleteWorkFile(myWorkFile)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            AppState.ValidationCode = 99
            Exit Sub
        End If

        ' Runs one more step and reads its result table; column 0 of each row supplies the name
        ' for one code.
        AppState.ProbePath = StringTable2.GetString(858544530)
        AppState.RunAnalysisStep(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(858307234)
        myVariables = AppState.ReadResultTable(AppState.ProbePath)

        myCodes = New DataTable
        myCodes.Columns.Add(StringTable2.GetString(858444171))
        myCodes.Columns.Add(StringTable2.GetString(858392344))
        myCodes.Columns.Add(StringTable2.GetString(858509676))

        For A = 0 To myVariables.Rows.Count - 1
            Dim myNumber As String = Nothing
            ' Builds the 1-based number with a fixed prefix for the first nine rows. A = 0 gives
            ' prefix & "1", while A = 9 gives "10" unprefixed. Trim removes the leading space Str
            ' adds for positive numbers.
            If A < 9 Then
                myNumber = StringTable2.GetString(858418117) & Format(Trim(Str(A + 1)))
            Else
                myNumber = Format(Trim(Str(A + 1)))
            End If
            myCodeRow = myCodes.NewRow()
            myCodeRow(StringTable2.GetString(858444171)) = StringTable2.GetString(858482030) & myNumber
            myCodeRow(StringTable2.GetString(858392344)) = myVariables.Rows(A)(0)
            ' The third column keeps the plain 1-based index next to the formatted code.
            myCodeRow(StringTable2.GetString(858509676)) = A + 1
            myCodes.Rows.Add(myCodeRow)
        Next

        myCodesFile = StringTable2.GetString(858431817)
        ' The codes table is exported before the frequency checks, and is deleted again if those
        ' checks fail.
        AppState.ExportTableToFile(myCodes, myCodesFile)

        myFlag = 0
        AppState.ProbePath = StringTable2.GetString(857831222)
        myFrequencies = AppState.ReadResultTable(AppState.ProbePath)

        ' Column 1 of the frequency result is compared with 5, and only the first item below it is
        ' reported. With counts 12, 4, 3, the second row's item is named.
        For A = 0 To myFrequencies.Rows.Count - 1
            If myFrequencies.Rows(A)(1) < 5 Then
                myFlag = 1
                myLowItem = CStr(myFrequencies.Rows(A)(0))
                Exit For
            End If
        Next

        If myFlag = 1 Then
            Select Case AppState.UnitIndex
                Case 1
                    MsgBox(StringTable2.GetString(857831023) & UCase(myLowItem) & StringTable2.GetString(857830984) & AppState.Messages(686), MsgBoxStyle.OkOnly)
                Case 2
                    MsgBox(StringTable2.GetString(857830961) & UCase(myLowItem) & StringTable2.GetString(857830924) & AppState.Messages(686), MsgBoxStyle.OkOnly)
                Case 3
                    MsgBox(StringTable2.GetString(857831157) & UCase(myLowItem) & StringTable2.GetString(857831125) & AppState.Messages(686), MsgBoxStyle.OkOnly)
                Case 4
                    MsgBox(StringTable2.GetString(857831042) & UCase(myLowItem) & StringTable2.GetString(857831065) & AppState.Messages(686), MsgBoxStyle.OkOnly)
            End Select
            ' A low-frequency item aborts the import after removing the data, codes and one result
            ' file.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            myWorkFile = StringTable2.GetString(858435292)
            AppState.DeleteWorkFile(myWorkFile)
            myWorkFile = StringTable2.GetString(858431817)
            AppState.DeleteWorkFile(myWorkFile)
            myWorkFile = StringTable2.GetString(858431865)
            AppState.DeleteWorkFile(myWorkFile)
            AppState.ValidationCode = 99
            Exit Sub
        End If

        AppState.ProbePath = StringTable2.GetString(858636046)
        ' ProbeLength is zeroed before CountProbeRows so the check below uses the count from this
        ' result file. More than 50 rows aborts with the same cleanup.
        AppState.ProbeLength = 0
        AppState.CountProbeRows(AppState.ProbePath, AppState.ProbeLength)

        If AppState.ProbeLength > 50 Then
            Select Case AppState.UnitIndex
                Case 1
                    MsgBox(StringTable2.GetString(858628398) & AppState.Messages(686), MsgBoxStyle.OkOnly)
                Case 2
                    MsgBox(StringTable2.GetString(858628588) & AppState.Messages(686), MsgBoxStyle.OkOnly)
                Case 3
                    MsgBox(StringTable2.GetString(858628521) & AppState.Messages(686), MsgBoxStyle.OkOnly)
                Case 4
                    MsgBox(StringTable2.GetString(858628211) & AppState.Messages(686), MsgBoxStyle.OkOnly)
            End Select
            myWorkFile = StringTable2.GetString(858435292)
            AppState.DeleteWorkFile(myWorkFile)
            myWorkFile = StringTable2.GetString(858431817)
            AppState.DeleteWorkFile(myWorkFile)
            myWorkFile = StringTable2.GetString(858431865)
            AppState.DeleteWorkFile(myWorkFile)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            AppState.ValidationCode = 99
            Exit Sub
        End If

        AppState.ProbePath = StringTable2.GetString(857835851)
        AppState.ProbeLength = 0
        AppState.CountProbeRows(AppState.ProbePath, AppState.ProbeLength)

        ' The required minimum row count of the second result depends on ValidationCode: at least
        ' 2 when it is 1, otherwise at least 3. A count of 2 passes in the first case and aborts
        ' in the second.
        If AppState.ValidationCode = 1 Then
            If AppState.ProbeLength < 2 Then
                Select Case AppState.UnitIndex
                    Case 1
                        MsgBox(StringTable2.GetString(858628936) & AppState.Messages(686), MsgBoxStyle.OkOnly)
                    Case 2
                        MsgBox(StringTable2.GetString(858628886) & AppState.Messages(686), MsgBoxStyle.OkOnly)
                    Case 3
                        MsgBox(StringTable2.GetString(858629086) & AppState.Messages(686), MsgBoxStyle.OkOnly)
                    Case 4
                        MsgBox(StringTable2.GetString(858628712) & AppState.Messages(686), MsgBoxStyle.OkOnly)
                End Select
                myWorkFile = StringTable2.GetString(858435292)
                AppState.DeleteWorkFile(myWorkFile)
                myWorkFile = StringTable2.GetString(858431817)
                AppState.DeleteWorkFile(myWorkFile)
                myWorkFile = StringTable2.GetString(858431865)
                AppState.DeleteWorkFile(myWorkFile)
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                AppState.ValidationCode = 99
                Exit Sub
            End If
        Else
            If AppState.ProbeLength < 3 Then
                Select Case AppState.UnitIndex
                    Case 1
                        MsgBox(StringTable2.GetString(857835835) & AppState.Messages(686), MsgBoxStyle.OkOnly)
                    Case 2
                        MsgBox(StringTable2.GetString(857835975) & AppState.Messages(686), MsgBoxStyle.OkOnly)
                    Case 3
                        MsgBox(StringTable2.GetString(857835919) & AppState.Messages(686), MsgBoxStyle.OkOnly)
                    Case 4
                        MsgBox(StringTable2.GetString(857835614) & AppState.Messages(686), MsgBoxStyle.OkOnly)
                End Select
                myWorkFile = StringTable2.GetString(858435292)
                AppState.DeleteWorkFile(myWorkFile)
                myWorkFile = StringTable2.GetString(858431817)
                AppState.DeleteWorkFile(myWorkFile)
                myWorkFile = StringTable2.GetString(858431865)
                AppState.DeleteWorkFile(myWorkFile)
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                AppState.ValidationCode = 99
                Exit Sub
            End If
        End If

        ' On success, the completion message is shown only when ValidationCode is 1, and
        ' ValidationCode is left unchanged.
        If AppState.ValidationCode = 1 Then
            Select Case AppState.UnitIndex
                Case 1
                    MsgBox(StringTable2.GetString(858628145), MsgBoxStyle.OkOnly)
                Case 2
                    MsgBox(StringTable2.GetString(858628324), MsgBoxStyle.OkOnly)
                Case 3
                    MsgBox(StringTable2.GetString(858628317), MsgBoxStyle.OkOnly)
                Case 4
                    MsgBox(StringTable2.GetString(858628246), MsgBoxStyle.OkOnly)
            End Select
        End If

    End Sub
End Module
