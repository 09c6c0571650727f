' Loads a line-per-record text file into database tables and then builds a filtered selection of
' documents from them. All four procedures share state through AppState fields rather than
' parameters. ImportDataFile checks the file, counts and validates its lines, copies every line
' into a one-column DataTable, uploads it and runs follow-up SQL, setting AppState.Import_Aborted
' to 1 on each rejection. ApplyTierBySize sets a tier in AppState.elr(48), either from a row count
' or from a dialog, and may then call ValidateAndLoadData. ValidateAndLoadData rebuilds work
' tables from the filter values in AppState.ekz(2) and ekz(3), clearing AppState.ele on each early
' exit, and ResolveStartupState reports 0, 1 or 2 from which tables exist. AppState.ProbePath
' holds the text of each SQL statement, so it must be set right before every call that reads it.
Imports System.Data.SqlClient
Imports System.Text

Partial Module DataImportModule
    ''' <summary>
    ''' The steps run in a fixed order: path checks, encoding check, empty-file check, a validating
    ''' read pass, the line-count range check, a loading read pass, then SQL steps. The Sub returns
    ''' nothing, so callers must test AppState.Import_Aborted, which each validation rejection sets
    ''' to 1.
    ''' </summary>
    Public Sub ImportDataFile()

        Dim TKeysDatatable As DataTable
        Dim TKeysDataRow As DataRow
        Dim TKeys_Counter As Integer
        Dim FileInformation As System.IO.FileInfo
        Dim FileSizeX As Long
        ' Pass/fail flag for the import: it is set to 1 once the file is accepted for reading and
        ' to 0 when a check fails, and the later branches test it to decide whether to abort.
        Dim SET_TKEYS_TABLE As Short
        Dim SQL_Text_Command As String
        Dim TableName As String

        Dim Path_Section As String = StringTable2.GetString(857829338)
        ' An empty path returned here is treated as no file chosen, and the import aborts with a
        ' message.
        Dim InFilePath As String = AppState.Get_Analysis_File_Path(Path_Section, StringTable2.GetString(857829289))

        'SECTION 1.
        'Check VALIDITY of $GAnalysis_File_Path for Analyzing Texts

        If InFilePath = String.Empty Then
            MsgBox(StringTable2.GetString(858339925), vbOKOnly)
            AppState.Import_Aborted = 1
            Exit Sub
        End If

        ' Right takes the last 13 characters, so a path shorter than 13 characters is compared
        ' whole and passes only if it equals the expected ending exactly.
        If Right(InFilePath, 13) <> StringTable2.GetString(857829265) Then
            MsgBox(StringTable2.GetString(857828965), vbOKOnly)
            AppState.Import_Aborted = 1
            Exit Sub
        End If

        Dim Comparison As Integer
        Dim FilePath As String = InFilePath

        ' A file without a Unicode byte-order mark is converted to UTF-8 first; if the conversion
        ' fails, the import aborts with no message from this Sub, and only the cursor is reset.
        If Not AppState.HasUnicodeBom(FilePath) Then

            If Not AppState.ConvertFileToUtf8(FilePath) Then
                SET_TKEYS_TABLE = 0
                Windows.Forms.Cursor.Current = Cursors.Default
                AppState.Import_Aborted = 1
                Exit Sub
            End If
        End If

        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        SET_TKEYS_TABLE = 1     'file is OK, next step is to verify paragraph lengths.
        Comparison = 0

        Dim UCase_TKey_Label As String

        'SECTION 3.
        'If analysis file is OK read again: FIRST CHECK PARAGRAPH LENGTHS
        FileInformation = New System.IO.FileInfo(InFilePath)         'Verify that it is not a void file
        ' A zero-length file is rejected before any reading starts.
        FileSizeX = FileInformation.Length
        If FileSizeX.ToString = 0 Then
            MsgBox(StringTable2.GetString(858757101), vbCritical)
            Windows.Forms.Cursor.Current = Cursors.Default
            AppState.Import_Aborted = 1
            Exit Sub
        End If

        ' First pass with Windows code page 1252: each line is read only to validate it and to
        ' count it in Comparison, and the file is opened again later to load it.
        Dim TextStreamReader As System.IO.StreamReader = New System.IO.StreamReader(InFilePath, System.Text.Encoding.GetEncoding(1252))
        Try
            Do
                Dim TextString As String = TextStreamReader.ReadLine
                If TextString Is Nothing Then Exit Do
                TextString = Trim(TextString)
                Comparison = Comparison + 1
                ' The found flag and the label are reset before each call, so a key found on an
                ' earlier line cannot be reported for this line.
                AppState.DIM_KEY_FOUND = False
                AppState.DIM_Key_Label = StringTable2.GetString(858282590)
                AppState.Find_DIM_Key(TextString, AppState.DIM_Key_Label, AppState.DIM_KEY_FOUND)
                If AppState.DIM_KEY_FOUND Then
                    UCase_TKey_Label = UCase(AppState.DIM_Key_Label)
                End If
                ' A trimmed line longer than 50 characters is rejected even when no key is found;
                ' for example, a 51-character line sets the label to message 698.
                If Len(TextString) > 50 Then
                    UCase_TKey_Label = AppState.Messages(698)
                End If
                ' The loop stops at the first offending line and reports its 1-based number
                ' (Comparison), the label and at most the first 55 characters of the line.
                If UCase_TKey_Label <> String.Empty Or UCase_TKey_Label = AppState.Messages(698) Then
                    MsgBox(AppState.Messages(618) & Trim(Str(Comparison)) & AppState.Messages(764) & StringTable2.GetString(858396798) & UCase_TKey_Label & StringTable2.GetString(858340696) & Left(TextString, 55) & StringTable2.GetString(858405935), vbCritical, StringTable2.GetString(858396743))
                    SET_TKEYS_TABLE = 0
                    Exit Do
                End If
            Loop
        Catch ex As Exception
            ' A read error is only displayed; SET_TKEYS_TABLE keeps its value, so processing goes
            ' on with the lines counted so far.
            MessageBox.Show(ex.ToString())
        End Try
        TextStreamReader.Close()
        If SET_TKEYS_TABLE = 0 Then
            AppState.Import_Aborted = 1
        Else
            'SECTION 4
            'STORE FILE TO TKEYS TABLE
            If Comparison < 50 Or Comparison > 50000 Then
                ' Reached when the line count is outside 50 to 50000 inclusive; for example, 49 or
                ' 50001 lines abort, and the count is shown in the message.
                SET_TKEYS_TABLE = 0
                MsgBox(StringTable2.GetString(858340647) & Str(Comparison) & StringTable2.GetString(857828946), vbCritical, StringTable2.GetString(858396743))
                FileClose(1)
                AppState.Import_Aborted = 1
            Else
                FileClose(1)

                ' The single column receives each raw line, so one row stands for one line of the
                ' file.
                TKeysDatatable = New DataTable
                TKeysDatatable.Columns.Add(StringTable2.GetString(858444171))

                Dim InFilePathY As String = InFilePath
                ' Second pass: every line is stored exactly as read, untrimmed and including blank
                ' lines, so after a clean first pass the row count equals Comparison.
                Dim TextStreamReaderY As System.IO.StreamReader = New System.IO.StreamReader(InFilePathY, System.Text.Encoding.GetEncoding(1252))
                Dim TextString As String
                Dim LineNumber As Long = 0

                Do
                    TextString = TextStreamReaderY.ReadLine 'Eachline  IS one record
                    If TextString Is Nothing Then Exit Do
                    TKeysDataRow = TKeysDatatable.NewRow
                    TKeysDataRow.Item(0) = TextString
                    TKeysDatatable.Rows.Add(TKeysDataRow)
                    LineNumber = LineNumber + 1
                Loop
                TextStreamReaderY.Close()

                If SET_TKEYS_TABLE = 0 Then
                    FileClose(1)
                    AppState.Import_Aborted = 1
                Else
                    If Comparison < 50 Or Comparison > 50000 Then
                        SET_TKEYS_TABLE = 0
                        MsgBox(StringTable2.GetString(858340647) & Str(Comparison) & StringTable2.GetString(857828946), vbCritical, StringTable2.GetString(858396743))
                        AppState.Import_Aborted = 1
                    Else
                        ' The upload target uses the same string key as the table passed to
                        ' SQL_TBL_DROP here, so the order drop, execute, upload must be kept.
                        SQL_Text_Command = StringTable2.GetString(858434926)
                        AppState.SQL_TBL_DROP(SQL_Text_Command)
                        AppState.ProbePath = StringTable2.GetString(857828238)
                        AppState.SQL_TBL_EXECUTE(AppState.ProbePath)
                        TableName = StringTable2.GetString(858434926)
                        AppState.SQL_Update_Data_Table(TKeysDatatable, TableName)
                        SQL_Text_Command = StringTable2.GetString(858435355)
                        AppState.SQL_TBL_DROP(SQL_Text_Command)
                        AppState.ProbePath = StringTable2.GetString(857828912)
                        AppState.SQL_TBL_EXECUTE(AppState.ProbePath)

                        AppState.ProbePath = StringTable2.GetString(858369628)
                        ' Rows_Counter is zeroed before the counting call, and the call reports
                        ' the count back through it.
                        AppState.Rows_Counter = 0
                        AppState.SQL_TBL_ROWSCOUNTER_2(AppState.ProbePath, AppState.Rows_Counter)
                        TKeys_Counter = CInt(AppState.Rows_Counter)

                        ' The limit is inclusive: 5000 rows pass, while 5001 rows abort with two
                        ' messages.
                        If TKeys_Counter > 5000L Then
                            SET_TKEYS_TABLE = 0
                            MsgBox(AppState.Messages(510), vbCritical, StringTable2.GetString(858396743))
                            MsgBox(StringTable2.GetString(857829075) & Str(TKeys_Counter) & StringTable2.GetString(857829042) & Str(5000L) & StringTable2.GetString(858447751), vbCritical, StringTable2.GetString(858396743))
                            AppState.Import_Aborted = 1
                        Else
                            ' These three follow-up statements run only when every earlier check
                            ' has passed.
                            AppState.ProbePath = StringTable2.GetString(857828992)
                            AppState.SQL_TBL_EXECUTE(AppState.ProbePath)
                            AppState.ProbePath = StringTable2.GetString(857825614)
                            AppState.SQL_TBL_EXECUTE(AppState.ProbePath)
                            AppState.ProbePath = StringTable2.GetString(857825542)
                            AppState.SQL_TBL_EXECUTE(AppState.ProbePath)
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The tier comes either from a row count (automatic mode) or from Tier_Selection_Form.
    ''' Afterwards the analysis type is fetched, and ValidateAndLoadData is called only when
    ''' AppState.ekz(1) holds the marker string.
    ''' </summary>
    Public Sub ApplyTierBySize()
        ' Resetting these values first keeps results from an earlier run from leaking into this
        ' one.
        AppState.ReadMode = 0
        AppState.elr(49) = 0
        AppState.elr(47) = 0
        AppState.Dialog_Choice = 0
        Dim FileLength As Long
        If Not AppState.Manual_Tier_Choice Then
            AppState.Selection_Mode = 1
            AppState.elr(35) = 0
            AppState.ele = True
            AppState.ProbeLength = 0
            AppState.ProbePath = StringTable2.GetString(858364927)
            AppState.SQL_TBL_ROWSCOUNTER(AppState.ProbePath, AppState.ProbeLength)
            FileLength = AppState.ProbeLength
            ' Row-count tiers: up to 100000 gives 1, 100001 to 200000 gives 3, 200001 to 500000
            ' gives 5, and anything larger gives 10; for example, 150000 rows gives 3. The count
            ' is a whole number, so the ranges leave no gaps.
            If FileLength <= 100000 Then
                AppState.elr(48) = 1
            ElseIf FileLength >= 100001 AndAlso FileLength <= 200000 Then
                AppState.elr(48) = 3
            ElseIf FileLength >= 200001 AndAlso FileLength <= 500000 Then
                AppState.elr(48) = 5
            Else
                AppState.elr(48) = 10
            End If
        Else
            FormHost.Forms().Tier_Selection_Form().ShowDialog()
            ' When the form leaves Dialog_Choice at 15, the Sub ends with elr(49) cleared, and the
            ' analysis-type step and any data loading are skipped.
            If AppState.Dialog_Choice = 15 Then
                AppState.Dialog_Choice = 0
                AppState.elr(49) = 0
                Exit Sub
            End If
        End If
        ' In the automatic branch Selection_Mode was just set to 1, so ekz(1) is cleared there;
        ' only modes 2 and 4 store the marker string.
        If AppState.Selection_Mode = 4 Or AppState.Selection_Mode = 2 Then
            AppState.ekz(1) = StringTable2.GetString(858425651)
        Else
            AppState.ekz(1) = String.Empty
        End If
        AppState.ProbeLength = 0
        ' Get_Analysis_Type reports back through ProbeLength, which is zeroed first and then
        ' narrowed to Short.
        AppState.Get_Analysis_Type(AppState.ProbeLength)
        AppState.Analysis_Type = CShort(AppState.ProbeLength)
        If AppState.ekz(1) = StringTable2.GetString(858425651) Then
            ValidateAndLoadData()
        End If
    End Sub

    ''' <summary>
    ''' Returns 2 whenever the second table exists, regardless of the first check. Otherwise it
    ''' returns 1 if the first table exists with at least 2 rows, and 0 if it has fewer rows or is
    ''' missing; for example, 1 row and no second table gives 0. AppState.FileType is left holding
    ''' the second table key.
    ''' </summary>
    Public Function ResolveStartupState() As Short
        AppState.FileType = StringTable2.GetString(858425178)
        ResolveStartupState = 0
        If AppState.CHECK_DB_TABLE_EXISTENCE(AppState.FileType) = True Then
            AppState.ProbePath = StringTable2.GetString(857825384)
            AppState.ProbeLength = 0
            AppState.SQL_TBL_ROWSCOUNTER(AppState.ProbePath, AppState.ProbeLength)
            If AppState.ProbeLength < 2 Then
                ResolveStartupState = 0
            Else
                ResolveStartupState = 1
            End If
        End If
        AppState.FileType = StringTable2.GetString(858401371)
        If AppState.CHECK_DB_TABLE_EXISTENCE(AppState.FileType) = True Then
            ResolveStartupState = 2
        End If
        Return ResolveStartupState
    End Function

    Public Sub ValidateAndLoadData()

        ' Copies taken before the dialog let the check below notice when the dialog left both
        ' filter values unchanged.
        AppState.ekz(9) = AppState.ekz(2)
        AppState.ekz(10) = AppState.ekz(3)
        AppState.Choosing_Repetitions = 0
        FormHost.Forms().DB_Document_Filter_Form().ShowDialog()

        Dim Documents_Counter As Integer
        Dim SQL_Text_Command As String

        ' Each early exit clears AppState.ele and leaves the existing work tables untouched.
        If AppState.ekz(19) = StringTable2.GetString(858395886) Then
            AppState.ele = False
            Exit Sub
        End If
        If AppState.ekz(2) = AppState.ekz(9) And AppState.ekz(3) = AppState.ekz(10) Then
            AppState.ele = False
            Exit Sub
        End If
        If AppState.Choosing_Repetitions = 3 Then
            AppState.Choosing_Repetitions = 0
            AppState.ele = False
            Exit Sub
        End If
        If AppState.ekz(3) = String.Empty Then
            AppState.Choosing_Repetitions = 0
            AppState.ele = False
            Exit Sub
        End If
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' The two work tables are dropped before rebuilding, so the new selection does not mix
        ' with rows from an earlier one.
        SQL_Text_Command = StringTable2.GetString(858434333)
        AppState.SQL_TBL_DROP(SQL_Text_Command)
        SQL_Text_Command = StringTable2.GetString(858429369)
        AppState.SQL_TBL_DROP(SQL_Text_Command)
        AppState.ProbePath = StringTable2.GetString(858293976)
        AppState.ProbeLength = 0
        AppState.SQL_TBL_ROWSCOUNTER(AppState.ProbePath, AppState.ProbeLength)
        ' CShort throws if the count exceeds 32767. Limiter3 is the count capped at 8; for
        ' example, 12 rows give 8 and 5 rows give 5.
        AppState.Choices_Counter = CShort(AppState.ProbeLength)
        If AppState.Choices_Counter > 8 Then
            AppState.Limiter3 = 8
        Else
            AppState.Limiter3 = AppState.Choices_Counter
        End If
        AppState.ProbePath = StringTable2.GetString(857825373)
        AppState.SQL_TBL_EXECUTE(AppState.ProbePath)
        ' With the marker value in ekz(2), statements built from the left-trimmed ekz(3) are run
        ' directly. Otherwise ProbePath ends up holding query text that the adapter below runs.
        If AppState.ekz(2) = StringTable2.GetString(858392959) Then
            SQL_Text_Command = StringTable2.GetString(858434333)
            AppState.SQL_TBL_DROP(SQL_Text_Command)
            AppState.ProbePath = StringTable2.GetString(857825516) & LTrim(AppState.ekz(3)) & StringTable2.GetString(857825466) & LTrim(AppState.ekz(3)) & StringTable2.GetString(857826296) & LTrim(AppState.ekz(3)) & StringTable2.GetString(857826205) & CStr(AppState.Limiter3) & StringTable2.GetString(858440087)
            AppState.SQL_TBL_EXECUTE(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(857825897) & AppState.ekz(3) & StringTable2.GetString(857825808)
            AppState.SQL_TBL_EXECUTE(AppState.ProbePath)
        Else
            ' Replace doubles each single quote in ekz(3), so a value such as O'Neil is written as
            ' O''Neil inside the quoted SQL literal.
            AppState.ProbePath = StringTable2.GetString(858307784) & AppState.ekz(2) & StringTable2.GetString(858602820) & AppState.ekz(2) & StringTable2.GetString(858315267) & Replace(AppState.ekz(3), "'", "''") & StringTable2.GetString(858392976)
            AppState.SQL_TBL_EXECUTE(AppState.ProbePath)
            ' Both branches drop and re-run the same two statements; they differ only in the
            ' prefix of the query left in ProbePath, which is assembled here but not executed.
            If AppState.Analysis_Type = 1 Then
                SQL_Text_Command = StringTable2.GetString(857826030)
                AppState.SQL_TBL_DROP(SQL_Text_Command)
                AppState.ProbePath = StringTable2.GetString(857826037)
                AppState.SQL_TBL_EXECUTE(AppState.ProbePath)
                SQL_Text_Command = StringTable2.GetString(857826628)
                AppState.SQL_TBL_DROP(SQL_Text_Command)
                AppState.ProbePath = StringTable2.GetString(857826641)
                AppState.SQL_TBL_EXECUTE(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(857826713) & CStr(AppState.Limiter3) & StringTable2.GetString(858397353)
            Else
                SQL_Text_Command = StringTable2.GetString(857826030)
                AppState.SQL_TBL_DROP(SQL_Text_Command)
                AppState.ProbePath = StringTable2.GetString(857826037)
                AppState.SQL_TBL_EXECUTE(AppState.ProbePath)
                SQL_Text_Command = StringTable2.GetString(857826628)
                AppState.SQL_TBL_DROP(SQL_Text_Command)
                AppState.ProbePath = StringTable2.GetString(857826641)
                AppState.SQL_TBL_EXECUTE(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(857826491) & CStr(AppState.Limiter3) & StringTable2.GetString(858397353)
            End If
        End If

        ' The condition is the opposite of the branch above, so the adapter runs only the query
        ' assembled in the non-marker branch. A failure shows the message, clears ele and exits.
        If AppState.ekz(2) <> StringTable2.GetString(858392959) Then
            Try
                Dim Selection_Adapter As SqlDataAdapter = New SqlDataAdapter(AppState.ProbePath, AppState.Connection)
                Dim Selection_Table As DataTable = New DataTable
                Selection_Adapter.Fill(Selection_Table)
                Dim Selection_Table_Name As String = StringTable2.GetString(858434333)
                AppState.SQL_Update_Data_Table(Selection_Table, Selection_Table_Name)
                SQL_Text_Command = StringTable2.GetString(857826030)
                AppState.SQL_TBL_DROP(SQL_Text_Command)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                AppState.ele = False
                Exit Sub
            End Try
        End If

        SQL_Text_Command = StringTable2.GetString(857826628)
        AppState.SQL_TBL_DROP(SQL_Text_Command)

        Dim Table_Name_1 As String = StringTable2.GetString(858434333)
        Dim Column_Name_1 As String = StringTable2.GetString(858551580)
        ' Each column check has an empty Then branch, so its statement runs only when
        ' CHECK_COLUMN_EXISTENCE reports the column missing.
        If AppState.CHECK_COLUMN_EXISTENCE(Table_Name_1, Column_Name_1) Then
        Else
            AppState.ProbePath = StringTable2.GetString(858318970)
            AppState.SQL_TBL_EXECUTE(AppState.ProbePath)
        End If

        Dim Table_Name_2 As String = StringTable2.GetString(858434333)
        Dim Column_Name_2 As String = StringTable2.GetString(857772640)
        If AppState.CHECK_COLUMN_EXISTENCE(Table_Name_2, Column_Name_2) Then
        Else
            AppState.ProbePath = StringTable2.GetString(857827285)
            AppState.SQL_TBL_EXECUTE(AppState.ProbePath)
        End If

        Dim Table_Name_3 As String = StringTable2.GetString(858434333)
        Dim Column_Name_3 As String = StringTable2.GetString(858597980)
        If AppState.CHECK_COLUMN_EXISTENCE(Table_Name_3, Column_Name_3) Then
        Else
            AppState.ProbePath = StringTable2.GetString(857827225)
            AppState.SQL_TBL_EXECUTE(AppState.ProbePath)
        End If

        Dim Table_Name_4 As String = StringTable2.GetString(858435355)
        Dim Column_Name_4 As String = StringTable2.GetString(857772640)
        ' For this table the first column takes priority; the second column's statement runs only
        ' when the first column is missing, and nothing runs when both are missing.
        If AppState.CHECK_COLUMN_EXISTENCE(Table_Name_4, Column_Name_4) Then
            AppState.ProbePath = StringTable2.GetString(857826905)
            AppState.SQL_TBL_EXECUTE(AppState.ProbePath)
        Else
            Column_Name_4 = StringTable2.GetString(858597980)
            If AppState.CHECK_COLUMN_EXISTENCE(Table_Name_4, Column_Name_4) Then
                AppState.ProbePath = StringTable2.GetString(857826954)
                AppState.SQL_TBL_EXECUTE(AppState.ProbePath)
            End If
        End If

        Dim Table_Name_5 As String = StringTable2.GetString(858434333)
        Dim Column_Name_5 As String = StringTable2.GetString(858420900)
        ' This check runs after the three column checks above, so it sees any column their
        ' statements created.
        If AppState.CHECK_COLUMN_EXISTENCE(Table_Name_5, Column_Name_5) Then
            AppState.ProbePath = StringTable2.GetString(857831908)
            AppState.SQL_TBL_EXECUTE(AppState.ProbePath)
        End If

        AppState.ProbePath = StringTable2.GetString(857831845)
        AppState.SQL_TBL_EXECUTE(AppState.ProbePath)
        SQL_Text_Command = StringTable2.GetString(858434248)
        AppState.SQL_TBL_DROP(SQL_Text_Command)
        AppState.ProbePath = StringTable2.GetString(857831521)
        AppState.SQL_TBL_EXECUTE(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(858385496)
        AppState.SQL_TBL_EXECUTE(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857831461)
        AppState.SQL_TBL_EXECUTE(AppState.ProbePath)

        AppState.ProbePath = StringTable2.GetString(857831446)
        Dim Documents_Table As DataTable = AppState.SQL_Get_Data_Table(AppState.ProbePath)
        ' Adds 1-based sequence numbers to the fetched rows: row index 0 gets 1 and row index 4
        ' gets 5. The table is then written under a name that was dropped earlier in this Sub.
        Documents_Table.Columns.Add(StringTable2.GetString(858420900))
        For Row_Index As Integer = 0 To Documents_Table.Rows.Count - 1
            Documents_Table.Rows(Row_Index)(StringTable2.GetString(858420900)) = Row_Index + 1
        Next
        Dim Documents_Table_Name As String = StringTable2.GetString(858434248)
        AppState.SQL_Update_Data_Table(Documents_Table, Documents_Table_Name)

        SQL_Text_Command = StringTable2.GetString(858434333)
        AppState.SQL_TBL_DROP(SQL_Text_Command)
        AppState.ProbePath = StringTable2.GetString(857831593)
        AppState.SQL_TBL_EXECUTE(AppState.ProbePath)

        AppState.ProbePath = StringTable2.GetString(858474986)
        AppState.Rows_Counter = 0
        AppState.SQL_TBL_ROWSCOUNTER_2(AppState.ProbePath, AppState.Rows_Counter)
        ' Rows_Counter is zeroed before the call, and the count is read back through it.
        Documents_Counter = CInt(AppState.Rows_Counter)

        ' Above 5000 documents only a warning is shown and the tables are kept. Below 10, the work
        ' tables are dropped and the filter is cleared. From 10 to 5000 inclusive, ele keeps the
        ' value it already had.
        If Documents_Counter > 5000L Then
            MsgBox(AppState.Messages(699) & Str(5000L) & AppState.Messages(76), vbExclamation)
            AppState.ele = False
        ElseIf Documents_Counter < 10 Then
            MsgBox(AppState.Messages(548) & AppState.ekz(3) & StringTable2.GetString(858445477) & AppState.Messages(320) & Str(Documents_Counter) & AppState.Messages(666) & StringTable2.GetString(858402043) & AppState.Messages(640), vbExclamation)
            SQL_Text_Command = StringTable2.GetString(858434333)
            AppState.SQL_TBL_DROP(SQL_Text_Command)
            SQL_Text_Command = StringTable2.GetString(858429369)
            AppState.SQL_TBL_DROP(SQL_Text_Command)
            ' Clearing both filter values means the next run starts from an empty filter rather
            ' than repeating the rejected one.
            AppState.ekz(2) = String.Empty
            AppState.ekz(3) = String.Empty
            AppState.Selection_Active = False
            AppState.ele = False
        End If
    End Sub
End Module
