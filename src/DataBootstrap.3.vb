Partial Module DataBootstrap

    ''' <summary>
    ''' Each stage after the connection setup sits in its own Try whose Catch only shows the
    ''' exception, so a failing stage leaves the stages after it to run. Some code has no such
    ''' guard: the two statements right after the stem stage, the ProbeLength and frequency checks,
    ''' and everything from the last Try to the final conversion. An exception in any of that code
    ''' leaves RunSetup.
    ''' </summary>
    Public Sub RunSetup()

        Dim skipDefaults As Short
        Dim tailRows As Integer
        Dim dataPath As String = Nothing

        ' The profile file is converted before any other step and again as the very last one. The
        ' second conversion happens only on the path where ProbeLength reaches 5 and the frequency
        ' scan finds its gap.
        AppState.ConvertFileToUtf8(AppState.ProfileName)

        Dim adapter As System.Data.SqlClient.SqlDataAdapter
        Dim stemsLoaded As Boolean
        ' catalogName and resultFile are read from AppState once here, so every text built below
        ' joins the values current at entry. resultFile is also the file whose length is measured
        ' near the end.
        Dim catalogName As String = AppState.DataSourcePath
        Dim resultFile As String = AppState.ResultText
        stemsLoaded = False
        Dim takeRows, thresholdValue, index, startRow As Integer
        Dim resultInfo As System.IO.FileInfo
        Dim measuredLength, rowCount, documentCount, percentage As Integer
        Dim answer As Short
        Dim resultLength As Long
        Dim sqlText As String
        Dim frequencyTable As System.Data.DataTable
        Dim termCount, probeCount As Integer
        Dim reportTitle, databaseFile, connectionStart, connectionMiddle, connectionEnd As String
        Dim connection As System.Data.SqlClient.SqlConnection
        Dim titleText, keyText As String
        Dim deleteFile As String
        Dim command As System.Data.SqlClient.SqlCommand
        Dim words(), stems() As String
        Dim lastIndex As Long
        Dim wordTable, stemTable As System.Data.DataTable
        Dim newRow As System.Data.DataRow
        Dim openForm As System.Windows.Forms.Form

        ' VB And evaluates both operands. Under VB string comparison a Nothing in ekz(20) compares
        ' equal to String.Empty, so LoadRegistrationData does not run in that case either.
        If AppState.emn = 10 And AppState.ekz(20) <> String.Empty Then
            LoadRegistrationData()
        End If

        '''' gestione errori
        If AppState.elr(5) = 1 Then
            ' dataPath starts as Nothing, so ResolveDataPath has to fill it through its argument
            ' before Contains is called. This part lies outside any Try, so a Nothing here would
            ' end RunSetup with an exception. The same replacement of one awk substring by another
            ' is applied to databaseFile further down.
            ResolveDataPath(dataPath)
            If dataPath.Contains(StringTable2.awk(858350940)) Then
                dataPath = dataPath.Replace(StringTable2.awk(858350940), StringTable2.awk(858350890))
            End If
            ' titleText starts as dataPath and goes to glh together with keyText.
            ' ExecuteSqlStatement gets whatever titleText holds after that call, and runs only
            ' when glh returns True.
            keyText = StringTable2.awk(857756761)
            titleText = dataPath
            If AppState.glh(keyText, titleText) Then
                AppState.ExecuteSqlStatement(titleText)
            End If

            ' The connection string is made of three awk pieces, with dataPath placed inside the
            ' middle one. Open is not called here but in the retry loop that follows.
            connectionStart = StringTable2.awk(858350899)
            connectionMiddle = StringTable2.awk(858363917) & dataPath & StringTable2.awk(858451712)
            connectionEnd = StringTable2.awk(857752902)
            connection = New System.Data.SqlClient.SqlConnection(connectionStart & connectionMiddle & connectionEnd)
            ' Keeps trying until Open succeeds, closing the connection after each failure. Each
            ' failure shows its message and asks whether to try again. Cancel stops trying, and the
            ' setup goes on with the connection closed.
            Do
                Try
                    If connection.State <> ConnectionState.Open Then
                        connection.Open()
                    End If
                Catch ex As Exception
                    connection.Close()
                    If MsgBox(ex.Message, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Critical) = MsgBoxResult.Cancel Then
                        Exit Do
                    End If
                End Try
            Loop While connection.State <> ConnectionState.Open

            ' databaseFile starts as the CommonApplicationData folder plus an awk suffix. Each
            ' LanguageId case below appends its own further suffix before the command and the ers
            ' calls use the path.
            databaseFile = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & StringTable2.awk(858397829)
            If databaseFile.Contains(StringTable2.awk(858350940)) Then
                databaseFile = databaseFile.Replace(StringTable2.awk(858350940), StringTable2.awk(858350890))
            End If

            ' For LanguageId values outside 1..6, nothing is appended and no erv runs. The command below
            ' still runs with the bare databaseFile path.
            Select Case AppState.LanguageId
                Case 1
                    databaseFile &= StringTable2.awk(857756720)
                    ' Every text in this routine that starts with awk(857756678) has the same
                    ' shape: that shared prefix, resultFile, a per-language piece, a second path
                    ' (databaseFile here, catalogName later) and a per-language closing piece.
                    ' Changing one language's pieces leaves the other languages untouched.
                    sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857756696) & databaseFile & StringTable2.awk(857756926)
                    AppState.erv(sqlText)
                Case 2
                    databaseFile &= StringTable2.awk(857756885)
                    sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857756843) & databaseFile & StringTable2.awk(857756809)
                    AppState.erv(sqlText)
                Case 3
                    databaseFile &= StringTable2.awk(857757540)
                    sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857757562) & databaseFile & StringTable2.awk(857757528)
                    AppState.erv(sqlText)
                Case 4
                    databaseFile &= StringTable2.awk(857757495)
                    sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857757445) & databaseFile & StringTable2.awk(857757675)
                    AppState.erv(sqlText)
                Case 5
                    databaseFile &= StringTable2.awk(857757638)
                    sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857757652) & databaseFile & StringTable2.awk(857757626)
                    AppState.erv(sqlText)
                Case 6
                    databaseFile &= StringTable2.awk(857757585)
                    sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857757287) & databaseFile & StringTable2.awk(857757253)
                    AppState.erv(sqlText)
            End Select

            ' The retry loop above can end with the connection still closed after Cancel, so Open
            ' is tried again here. If it fails, the Catch at the end of this block shows the
            ' exception and both ers calls are skipped.
            Try
                If connection.State <> ConnectionState.Open Then
                    connection.Open()
                End If
                Try
                    sqlText = StringTable2.awk(857757216) & databaseFile & StringTable2.awk(858416017)
                    command = New System.Data.SqlClient.SqlCommand(sqlText, connection)
                    ' A CommandTimeout of 0 means SqlCommand waits with no time limit, so a
                    ' long-running command keeps the setup blocked instead of failing with a
                    ' timeout.
                    command.CommandTimeout = 0
                    command.ExecuteNonQuery()
                    connection.Close()
                    ' ekk is set True only when ExecuteNonQuery returns without an exception. A
                    ' SqlException leaves ekk at whatever value it had before.
                    AppState.ekk = True
                Catch ex As System.Data.SqlClient.SqlException
                    ' Only SqlException is handled here, and after the message control goes on to
                    ' the ers calls. Any other exception runs the Finally and then reaches the
                    ' outer Catch, which skips both ers calls.
                    MessageBox.Show(ex.Message)
                    connection.Close()
                Finally
                    connection.Close()
                End Try
                deleteFile = databaseFile
                AppState.ers(deleteFile)
                ' Left with Len - 4 drops the last four characters of the path, such as a dot and
                ' a three-letter extension, and the awk suffix takes their place. The result is
                ' the second path handed to ers; for example, a path ending in name.abc becomes
                ' name followed by the suffix.
                databaseFile = Left(databaseFile, Len(databaseFile) - 4) & StringTable2.awk(858362849)
                deleteFile = databaseFile
                AppState.ers(deleteFile)
            Catch ex As Exception
                MessageBox.Show(ex.ToString())
            End Try

            Try
                ' Each LanguageId hands one text to erv here. Values outside 1 to 6 match no case,
                ' so nothing reaches erv.
                Select Case AppState.LanguageId
                    Case 1
                        sqlText = StringTable2.awk(857757185)
                        AppState.erv(sqlText)
                    Case 2
                        sqlText = StringTable2.awk(857757364)
                        AppState.erv(sqlText)
                    Case 3
                        sqlText = StringTable2.awk(857762091)
                        AppState.erv(sqlText)
                    Case 4
                        sqlText = StringTable2.awk(857762270)
                        AppState.erv(sqlText)
                    Case 5
                        sqlText = StringTable2.awk(857761869)
                        AppState.erv(sqlText)
                    Case 6
                        sqlText = StringTable2.awk(857761984)
                        AppState.erv(sqlText)
                End Select
            Catch ex As Exception
                MessageBox.Show(ex.ToString())
            End Try
        End If

        ' eno is set to 4 here, to 5 after the size-dependent stages and to 6 just before
        ' ValidateSetup or BuildIdfTable. Each change is followed by CheckLengthLimit with the new
        ' value.
        AppState.eno = 4
        AppState.CheckLengthLimit(AppState.eno)

        Try
            If AppState.elr(5) = 1 Then
                Select Case AppState.LanguageId
                    Case 1
                        ' Cases 1 to 5 each hand three texts to erv and case 6 hands four. A
                        ' LanguageId outside 1 to 6 hands none in this mode.
                        sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857762679) & catalogName & StringTable2.awk(857762643)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857762596) & catalogName & StringTable2.awk(857762570)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857762785) & catalogName & StringTable2.awk(857762753)
                        AppState.erv(sqlText)
                    Case 2
                        sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857762782) & catalogName & StringTable2.awk(857762746)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857762703) & catalogName & StringTable2.awk(857762413)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857762376) & catalogName & StringTable2.awk(857762344)
                        AppState.erv(sqlText)
                    Case 3
                        sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857762305) & catalogName & StringTable2.awk(857762333)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857762550) & catalogName & StringTable2.awk(857762516)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857762483) & catalogName & StringTable2.awk(857762451)
                        AppState.erv(sqlText)
                    Case 4
                        sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857763176) & catalogName & StringTable2.awk(857763140)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857763161) & catalogName & StringTable2.awk(857763135)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857763098) & catalogName & StringTable2.awk(857763322)
                        AppState.erv(sqlText)
                    Case 5
                        sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857763283) & catalogName & StringTable2.awk(857763247)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857763200) & catalogName & StringTable2.awk(857762918)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857762941) & catalogName & StringTable2.awk(857762909)
                        AppState.erv(sqlText)
                    Case 6
                        sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857762874) & catalogName & StringTable2.awk(857762838)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857763051) & catalogName & StringTable2.awk(857763017)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857762980) & catalogName & StringTable2.awk(857762948)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857762973) & catalogName & StringTable2.awk(857763659)
                        AppState.erv(sqlText)
                End Select
            Else
                ' Outside elr(5) = 1, a single statement runs, and only when gle returns False.
                ' Unlike the branch above, Case Else here also covers LanguageId values outside 1..6.
                If Not AppState.gle(StringTable2.awk(858522438)) Then
                    Select Case AppState.LanguageId
                        Case 1
                            ' Every case here uses the same middle piece, awk(857763630). Each of
                            ' cases 1 to 6 closes with the same piece as its first text in the
                            ' elr(5) = 1 branch above, so only the middle piece differs between
                            ' the two modes.
                            sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857763630) & catalogName & StringTable2.awk(857762643)
                            AppState.erv(sqlText)
                        Case 2
                            sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857763630) & catalogName & StringTable2.awk(857762746)
                            AppState.erv(sqlText)
                        Case 3
                            sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857763630) & catalogName & StringTable2.awk(857762333)
                            AppState.erv(sqlText)
                        Case 4
                            sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857763630) & catalogName & StringTable2.awk(857763140)
                            AppState.erv(sqlText)
                        Case 5
                            sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857763630) & catalogName & StringTable2.awk(857763247)
                            AppState.erv(sqlText)
                        Case 6
                            sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857763630) & catalogName & StringTable2.awk(857762838)
                            AppState.erv(sqlText)
                        Case Else
                            sqlText = StringTable2.awk(857756678) & resultFile & StringTable2.awk(857763630) & catalogName & StringTable2.awk(857763591)
                            AppState.erv(sqlText)
                    End Select
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try

        Try
            ' This stage and the next split on elr(1), taking at most 30000 here and above 30000
            ' there, so in mode elr(5) = 1 exactly one of them runs. LanguageId 6 goes to
            ' WriteSummary in both.
            If AppState.elr(5) = 1 And AppState.elr(1) <= 30000 Then
                Select Case AppState.LanguageId
                    Case 1
                        sqlText = StringTable2.awk(857763609)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857763386)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857760102)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857760214)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857759746)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857759899)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857760754)
                        AppState.erv(sqlText)
                    Case 2
                        sqlText = StringTable2.awk(857760319)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857761112)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857761166)
                        ' In case 2 the erw call comes after the third text is built but before
                        ' that text is handed to erv. The same awk key is handed to erw again,
                        ' unconditionally, right after eno becomes 5.
                        AppState.erw(StringTable2.awk(857760962))
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857760980)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857761628)
                        AppState.erv(sqlText)
                    Case 3
                        sqlText = StringTable2.awk(857761385)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857761418)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857766394)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857765928)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857766066)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857766664)
                        AppState.erv(sqlText)
                    Case 4
                        sqlText = StringTable2.awk(857766485)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857767286)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857767332)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857766934)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857767061)
                        AppState.erv(sqlText)
                    Case 5
                        sqlText = StringTable2.awk(857767846)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857767618)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857764140)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857764254)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857763869)
                        AppState.erv(sqlText)
                    Case 6
                        WriteSummary()
                End Select
            End If
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try

        Try
            ' LanguageId 6 does not use the shared sequence at all and goes to WriteSummary instead, as
            ' it does in the branch above.
            If AppState.elr(5) = 1 And AppState.elr(1) > 30000 Then
                If AppState.LanguageId <> 6 Then
                    ' The same three erw calls open and close this sequence. In between, epq
                    ' chooses between one text and a group of four, three shared texts follow,
                    ' then five per language and six shared closing texts. Because the inner
                    ' Select has no Case Else, a LanguageId outside 1 to 6 gets only the shared
                    ' parts.
                    AppState.erw(StringTable2.awk(857764652))
                    AppState.erw(StringTable2.awk(857764669))
                    AppState.erw(StringTable2.awk(857764626))
                    sqlText = StringTable2.awk(857764838)
                    AppState.erv(sqlText)
                    If Not AppState.epq Then
                        sqlText = StringTable2.awk(857764438)
                        AppState.erv(sqlText)
                    Else
                        sqlText = StringTable2.awk(857764591)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857764542)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857765206)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857765149)
                        AppState.erv(sqlText)
                    End If
                    sqlText = StringTable2.awk(857765326)
                    AppState.erv(sqlText)
                    sqlText = StringTable2.awk(857765304)
                    AppState.erv(sqlText)
                    sqlText = StringTable2.awk(857764909)
                    AppState.erv(sqlText)
                    Select Case AppState.LanguageId
                        Case 1
                            sqlText = StringTable2.awk(857765030)
                            AppState.erv(sqlText)
                            sqlText = StringTable2.awk(857765849)
                            AppState.erv(sqlText)
                            sqlText = StringTable2.awk(857765631)
                            AppState.erv(sqlText)
                            sqlText = StringTable2.awk(857770469)
                            AppState.erv(sqlText)
                            sqlText = StringTable2.awk(857770011)
                            AppState.erv(sqlText)
                        Case 2
                            sqlText = StringTable2.awk(857770757)
                            AppState.erv(sqlText)
                            sqlText = StringTable2.awk(857770559)
                            AppState.erv(sqlText)
                            sqlText = StringTable2.awk(857771357)
                            AppState.erv(sqlText)
                            sqlText = StringTable2.awk(857771083)
                            AppState.erv(sqlText)
                            sqlText = StringTable2.awk(857771897)
                            AppState.erv(sqlText)
                        Case 3
                            sqlText = StringTable2.awk(857771627)
                            AppState.erv(sqlText)
                            sqlText = StringTable2.awk(857771677)
                            AppState.erv(sqlText)
                            sqlText = StringTable2.awk(857768323)
                            AppState.erv(sqlText)
                            sqlText = StringTable2.awk(857768105)
                            AppState.erv(sqlText)
                            sqlText = StringTable2.awk(857768927)
                            AppState.erv(sqlText)
                        Case 4
                            sqlText = StringTable2.awk(857768649)
                            AppState.erv(sqlText)
                            sqlText = StringTable2.awk(857769408)
                            AppState.erv(sqlText)
                            sqlText = StringTable2.awk(857769190)
                            AppState.erv(sqlText)
                            sqlText = StringTable2.awk(857769740)
                            AppState.erv(sqlText)
                            sqlText = StringTable2.awk(857769478)
                            AppState.erv(sqlText)
                        Case 5
                            sqlText = StringTable2.awk(857774384)
                            AppState.erv(sqlText)
                            sqlText = StringTable2.awk(857774123)
                            AppState.erv(sqlText)
                            sqlText = StringTable2.awk(857774923)
                            AppState.erv(sqlText)
                            sqlText = StringTable2.awk(857774705)
                            AppState.erv(sqlText)
                            sqlText = StringTable2.awk(857775463)
                            AppState.erv(sqlText)
                    End Select
                    ' These closing keys come back for LanguageId 6. Its elr(5) = 1 stage below
                    ' hands the same six keys to erv, taking the last one only when epq is False.
                    ' The elr(5) = 2 branch reuses awk(857775724) and, when epq is False,
                    ' awk(857775832).
                    sqlText = StringTable2.awk(857775505)
                    AppState.erv(sqlText)
                    sqlText = StringTable2.awk(857775337)
                    AppState.erv(sqlText)
                    sqlText = StringTable2.awk(857775970)
                    AppState.erv(sqlText)
                    sqlText = StringTable2.awk(857775895)
                    AppState.erv(sqlText)
                    sqlText = StringTable2.awk(857775724)
                    AppState.erv(sqlText)
                    sqlText = StringTable2.awk(857775832)
                    AppState.erv(sqlText)
                    AppState.erw(StringTable2.awk(857764652))
                    AppState.erw(StringTable2.awk(857764669))
                    AppState.erw(StringTable2.awk(857764626))
                Else
                    WriteSummary()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try

        ' eno becomes 5 here whatever mode and LanguageId applied above. The two erw calls that
        ' follow also run unconditionally.
        AppState.eno = 5
        AppState.CheckLengthLimit(AppState.eno)
        AppState.erw(StringTable2.awk(858554410))
        AppState.erw(StringTable2.awk(857760962))

        Try
            ' For any LanguageId other than 6 this stage runs in every mode. gle on awk(857772535)
            ' decides whether one epq-chosen text runs; the same key is handed to erw after the
            ' long run of texts further down.
            If AppState.LanguageId <> 6 Then
                If Not AppState.gle(StringTable2.awk(857772535)) Then
                    If Not AppState.epq Then
                        sqlText = StringTable2.awk(857772488)
                    Else
                        sqlText = StringTable2.awk(857772087)
                    End If
                    AppState.erv(sqlText)
                End If
                If AppState.epq Then
                    sqlText = StringTable2.awk(857772171)
                    AppState.erv(sqlText)
                    sqlText = StringTable2.awk(857772883)
                    AppState.erv(sqlText)
                    sqlText = StringTable2.awk(857773027)
                    AppState.erv(sqlText)
                    sqlText = StringTable2.awk(857772972)
                    AppState.erv(sqlText)
                End If
                ' glo receives awk(857772535) together with a second awk key. Only a False result
                ' adds the text here, while the text after it always runs for these LanguageId
                ' values.
                If Not AppState.glo(StringTable2.awk(857772535), StringTable2.awk(857772640)) Then
                    sqlText = StringTable2.awk(857772659)
                    AppState.erv(sqlText)
                End If
                sqlText = StringTable2.awk(857772588)
                AppState.erv(sqlText)
            ElseIf AppState.LanguageId = 6 Then
                ' For LanguageId 6 in the elr(5) = 2 mode, this repeats the opening and closing of the
                ' elr(1) > 30000 sequence. Only the statements in the middle differ.
                If AppState.elr(5) = 2 Then
                    AppState.erw(StringTable2.awk(857764652))
                    AppState.erw(StringTable2.awk(857764669))
                    AppState.erw(StringTable2.awk(857764626))
                    sqlText = StringTable2.awk(857764838)
                    AppState.erv(sqlText)
                    If Not AppState.epq Then
                        sqlText = StringTable2.awk(857764438)
                        AppState.erv(sqlText)
                    Else
                        sqlText = StringTable2.awk(857764591)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857764542)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857765206)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857765149)
                        AppState.erv(sqlText)
                    End If
                    sqlText = StringTable2.awk(857765326)
                    AppState.erv(sqlText)
                    sqlText = StringTable2.awk(857765304)
                    AppState.erv(sqlText)
                    sqlText = StringTable2.awk(857764909)
                    AppState.erv(sqlText)
                    sqlText = StringTable2.awk(857772788)
                    AppState.erv(sqlText)
                    sqlText = StringTable2.awk(857772673)
                    AppState.erv(sqlText)
                    sqlText = StringTable2.awk(857775724)
                    AppState.erv(sqlText)
                    sqlText = StringTable2.awk(857773324)
                    AppState.erv(sqlText)
                    ' epq picks the last text of this sequence: awk(857775832) when False and
                    ' awk(857773168) when True. This is the same pair the LanguageId 6 stage of
                    ' mode elr(5) = 1 chooses from.
                    If Not AppState.epq Then
                        sqlText = StringTable2.awk(857775832)
                        AppState.erv(sqlText)
                    Else
                        sqlText = StringTable2.awk(857773168)
                        AppState.erv(sqlText)
                    End If
                    AppState.erw(StringTable2.awk(857764652))
                    AppState.erw(StringTable2.awk(857764669))
                    AppState.erw(StringTable2.awk(857764626))
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try

        Try
            If AppState.elr(5) = 1 Then
                ' LanguageId 1 to 5 each hand one text to erv here. Case 6 hands ten texts with
                ' six AdvanceProgressBar calls between groups, and ends with the three erw calls
                ' that also bracket the elr(1) > 30000 sequence.
                Select Case AppState.LanguageId
                    Case 1
                        sqlText = StringTable2.awk(857773216)
                        AppState.erv(sqlText)
                    Case 2
                        sqlText = StringTable2.awk(857773985)
                        AppState.erv(sqlText)
                    Case 3
                        sqlText = StringTable2.awk(857773732)
                        AppState.erv(sqlText)
                    Case 4
                        sqlText = StringTable2.awk(857778597)
                        AppState.erv(sqlText)
                    Case 5
                        sqlText = StringTable2.awk(857778304)
                        AppState.erv(sqlText)
                    Case 6
                        AppState.AdvanceProgressBar()
                        sqlText = StringTable2.awk(857779097)
                        AppState.erv(sqlText)
                        AppState.AdvanceProgressBar()
                        sqlText = StringTable2.awk(857778827)
                        AppState.erv(sqlText)
                        AppState.AdvanceProgressBar()
                        sqlText = StringTable2.awk(857779641)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857775505)
                        AppState.erv(sqlText)
                        AppState.AdvanceProgressBar()
                        sqlText = StringTable2.awk(857775337)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857775970)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857775895)
                        AppState.erv(sqlText)
                        AppState.AdvanceProgressBar()
                        sqlText = StringTable2.awk(857775724)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857779371)
                        AppState.erv(sqlText)
                        If Not AppState.epq Then
                            sqlText = StringTable2.awk(857775832)
                        Else
                            sqlText = StringTable2.awk(857773168)
                        End If
                        AppState.erv(sqlText)
                        AppState.AdvanceProgressBar()
                        AppState.erw(StringTable2.awk(857764652))
                        AppState.erw(StringTable2.awk(857764669))
                        AppState.erw(StringTable2.awk(857764626))
                End Select
            End If
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try

        Try
            ' This stage and the one guarded by elr(8) <> 3 further down complement each other. In
            ' mode elr(5) = 1 each LanguageId gets exactly one of its two pairs of texts, and this
            ' one when elr(8) = 3.
            If AppState.elr(8) = 3 And AppState.elr(5) = 1 Then
                Select Case AppState.LanguageId
                    Case 1
                        sqlText = StringTable2.awk(857779987)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857779777)
                        AppState.erv(sqlText)
                    Case 2
                        sqlText = StringTable2.awk(857779889)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857776615)
                        AppState.erv(sqlText)
                    Case 3
                        sqlText = StringTable2.awk(857776215)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857776261)
                        AppState.erv(sqlText)
                    Case 4
                        sqlText = StringTable2.awk(857777141)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857776683)
                        AppState.erv(sqlText)
                    Case 5
                        sqlText = StringTable2.awk(857776795)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857777609)
                        AppState.erv(sqlText)
                    Case 6
                        sqlText = StringTable2.awk(857777209)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857778031)
                        AppState.erv(sqlText)
                End Select
            End If
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try

        Try
            ' Cases 1 to 5 each hand four texts to erv, with awk(857782769) third in every case.
            ' Case 1 advances the progress bar once and cases 2 to 5 three times each.
            If AppState.elr(5) = 1 And AppState.LanguageId <> 6 Then
                Select Case AppState.LanguageId
                    Case 1
                        sqlText = StringTable2.awk(857778143)
                        AppState.erv(sqlText)
                        AppState.AdvanceProgressBar()
                        sqlText = StringTable2.awk(857777866)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857782769)
                        AppState.erv(sqlText)
                        sqlText = StringTable2.awk(857782349)
                        AppState.erv(sqlText)
                    Case 2
                        sqlText = StringTable2.awk(857782424)
                        AppState.erv(sqlText)
                        AppState.AdvanceProgressBar()
                        sqlText = StringTable2.awk(857783175)
                        AppState.erv(sqlText)
                        AppState.AdvanceProgressBar()
                        sqlText = StringTable2.awk(857782769)
                        AppState.erv(sqlText)
                        AppState.AdvanceProgressBar()
                        sqlText = StringTable2.awk(857782962)
                        AppState.erv(sqlText)
                    Case 3
                        sqlText = StringTable2.awk(857783801)
                        AppState.erv(sqlText)
                        AppState.AdvanceProgressBar()
                        sqlText = StringTable2.awk(857783524)
                        AppState.erv(sqlText)
                        AppState.AdvanceProgressBar()
                        sqlText = StringTable2.awk(857782769)
                        AppState.erv(sqlText)
                        AppState.AdvanceProgressBar()
                        sqlText = StringTable2.awk(857784083)
                        AppState.erv(sqlText)
                    Case 4
                        sqlText = StringTable2.awk(857783902)
                        AppState.erv(sqlText)
                        AppState.AdvanceProgressBar()
                        sqlText = StringTable2.awk(857780549)
                        AppState.erv(sqlText)
                        AppState.AdvanceProgressBar()
                        sqlText = StringTable2.awk(857782769)
                        AppState.erv(sqlText)
                        AppState.AdvanceProgressBar()
                        sqlText = StringTable2.awk(857780336)
                        AppState.erv(sqlText)
                    Case 5
                        sqlText = StringTable2.awk(857780415)
                        AppState.erv(sqlText)
                        AppState.AdvanceProgressBar()
                        sqlText = StringTable2.awk(857781162)
                        AppState.erv(sqlText)
                        AppState.AdvanceProgressBar()
                        sqlText = StringTable2.awk(857782769)
                        AppState.erv(sqlText)
                        AppState.AdvanceProgressBar()
                        sqlText = StringTable2.awk(857780945)
                        AppState.erv(sqlText)
                End Select
            End If
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try

        ' When ely is 10, one text runs and ely is reset to 0 right after, so the text runs again
        ' only if ely is set to 10 again.
        AppState.AdvanceProgressBar()
        If AppState.ely = 10 Then
            sqlText = StringTable2.awk(857781532)
            AppState.erv(sqlText)
            AppState.ely = 0
        End If

        Try
            ' Outside mode elr(5) = 1 the same two texts run for every LanguageId. Inside that
            ' mode each LanguageId 1 to 6 has its own pair, and other values run none.
            If AppState.elr(8) <> 3 Then
                If AppState.elr(5) = 1 Then
                    Select Case AppState.LanguageId
                        Case 1
                            sqlText = StringTable2.awk(857781686)
                            AppState.erv(sqlText)
                            sqlText = StringTable2.awk(857781481)
                            AppState.erv(sqlText)
                        Case 2
                            sqlText = StringTable2.awk(857782048)
                            AppState.erv(sqlText)
                            sqlText = StringTable2.awk(857782171)
                            AppState.erv(sqlText)
                        Case 3
                            sqlText = StringTable2.awk(857781970)
                            AppState.erv(sqlText)
                            sqlText = StringTable2.awk(857786629)
                            AppState.erv(sqlText)
                        Case 4
                            sqlText = StringTable2.awk(857786492)
                            AppState.erv(sqlText)
                            sqlText = StringTable2.awk(857786551)
                            AppState.erv(sqlText)
                        Case 5
                            sqlText = StringTable2.awk(857787374)
                            AppState.erv(sqlText)
                            sqlText = StringTable2.awk(857786913)
                            AppState.erv(sqlText)
                        Case 6
                            sqlText = StringTable2.awk(857787032)
                            AppState.erv(sqlText)
                            sqlText = StringTable2.awk(857787859)
                            AppState.erv(sqlText)
                    End Select
                Else
                    sqlText = StringTable2.awk(857787402)
                    AppState.erv(sqlText)
                    sqlText = StringTable2.awk(857788283)
                    AppState.erv(sqlText)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try

        ' Runs for every LanguageId except 6, including values outside 1 to 6.
        If AppState.LanguageId <> 6 Then
            sqlText = StringTable2.awk(857788328)
            AppState.erv(sqlText)
        End If

        If AppState.elr(8) = 1 Then
            ' DefaultButton2 makes No the default button, so pressing Enter skips the entry
            ' dialog. The MsgBox result is narrowed to Short and then compared with
            ' MsgBoxResult.Yes.
            answer = CShort(MsgBox(AppState.Messages(1198), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2))
            If answer = MsgBoxResult.Yes Then
                If AppState.elr(5) = 2 Then
                    Dim savedSetting As String
                    Dim entryDialog As AddEntryDialog
                    AppState.elv = 1
                    ' In mode elr(5) = 2 the first text goes to err, with ProbeLength reset to 0
                    ' first, and a second text goes to erv. Other modes hand one different text to
                    ' erv. Both paths set elv to 1 before AddEntryDialog is shown.
                    sqlText = StringTable2.awk(857787917)
                    AppState.ProbeLength = 0
                    AppState.err(sqlText, AppState.ProbeLength)
                    sqlText = StringTable2.awk(857788040)
                    AppState.erv(sqlText)
                    savedSetting = AppState.ekz(20)
                    ' ekz(20) holds a temporary awk value only while the dialog is open.
                    ' ShowDialog blocks until the dialog closes, and then the saved value is put
                    ' back.
                    AppState.ekz(20) = StringTable2.awk(858779929)
                    entryDialog = New AddEntryDialog()
                    entryDialog.ShowDialog()
                    AppState.ekz(20) = savedSetting
                Else
                    Dim savedSetting As String
                    Dim entryDialog As AddEntryDialog
                    AppState.elv = 1
                    sqlText = StringTable2.awk(857784753)
                    AppState.erv(sqlText)
                    savedSetting = AppState.ekz(20)
                    AppState.ekz(20) = StringTable2.awk(858779929)
                    entryDialog = New AddEntryDialog()
                    entryDialog.ShowDialog()
                    AppState.ekz(20) = savedSetting
                End If
            End If
        End If

        If AppState.eph Then
            ' Four texts run first, then glf returns the table whose first column supplies the
            ' words. lastIndex is the last row index, so an empty table gives -1, zero-length
            ' arrays and no passes through either loop.
            sqlText = StringTable2.awk(857784547)
            AppState.erv(sqlText)
            sqlText = StringTable2.awk(857785186)
            AppState.erv(sqlText)
            sqlText = StringTable2.awk(857785119)
            AppState.erv(sqlText)
            sqlText = StringTable2.awk(857784932)
            AppState.erv(sqlText)
            sqlText = StringTable2.awk(857785056)
            wordTable = AppState.glf(sqlText)
            lastIndex = wordTable.Rows.Count - 1
            ReDim words(CInt(lastIndex))
            ReDim stems(CInt(lastIndex))
            For index = 0 To CInt(lastIndex)
                ' CStr throws on a DBNull cell, so the first column of every row needs a value
                ' here.
                words(index) = CStr(wordTable.Rows(index)(0))
            Next
            ' words and stems have the same bounds. StemWords receives lastIndex and both arrays,
            ' and stems is read by index in the table-building loop below.
            StemWords(lastIndex, words, stems)

            ' When gle on awk(857785008) returns True, eph, epi and stemsLoaded are set and a long
            ' run of texts follows. stemsLoaded then keeps the elr(5) = 2 stage after this block
            ' from running, and awk(857785008) is handed to erw once the run ends.
            If AppState.gle(StringTable2.awk(857785008)) Then
                AppState.eph = True
                AppState.epi = True
                stemsLoaded = True
                sqlText = StringTable2.awk(857784966)
                AppState.erv(sqlText)
                ' The extra text is skipped for two specific ekz(20) values. Because this is And,
                ' both comparisons are always evaluated.
                If AppState.ekz(20) <> StringTable2.awk(858774032) And AppState.ekz(20) <> StringTable2.awk(858774486) Then
                    sqlText = StringTable2.awk(857785603)
                    AppState.erv(sqlText)
                End If
                sqlText = StringTable2.awk(857785458)
                AppState.erv(sqlText)
                ' awk(857785529) goes to erw twice in this branch, each time between two texts.
                AppState.erw(StringTable2.awk(857785529))
                sqlText = StringTable2.awk(857785481)
                AppState.erv(sqlText)
                sqlText = StringTable2.awk(857786143)
                AppState.erv(sqlText)
                AppState.erw(StringTable2.awk(857785529))
                sqlText = StringTable2.awk(857785860)
                AppState.erv(sqlText)
                sqlText = StringTable2.awk(857790774)
                AppState.erv(sqlText)
                sqlText = StringTable2.awk(857790914)
                AppState.erv(sqlText)
                sqlText = StringTable2.awk(857790856)
                AppState.erv(sqlText)
                sqlText = StringTable2.awk(857790548)
                AppState.erv(sqlText)
                sqlText = StringTable2.awk(857790690)
                AppState.erv(sqlText)
                sqlText = StringTable2.awk(857790625)
                AppState.erv(sqlText)
                sqlText = StringTable2.awk(857791342)
                AppState.erv(sqlText)
                sqlText = StringTable2.awk(857791285)
                AppState.erv(sqlText)
                sqlText = StringTable2.awk(857791425)
                AppState.erv(sqlText)
                AppState.erw(StringTable2.awk(857785008))
            Else
                ' erw receives the export name before ExportTableToFile writes under it, and again
                ' after the text that follows the export.
                AppState.erw(StringTable2.awk(857791378))
                sqlText = StringTable2.awk(857791072)
                AppState.erv(sqlText)
                stemTable = New System.Data.DataTable()
                ' stemTable has two columns whose names come from awk. The first holds each word
                ' as read and the second its upper-cased key.
                stemTable.Columns.Add(StringTable2.awk(858299871))
                stemTable.Columns.Add(StringTable2.awk(857791020))
                For index = 0 To CInt(lastIndex)
                    newRow = stemTable.NewRow()
                    newRow(StringTable2.awk(858299871)) = words(index)
                    ' A stem shorter than three characters falls back to the whole word. For
                    ' example, a two-character stem gives UCase of the word, while the stem run
                    ' gives RUN. Len of Nothing is 0 in VB, so a missing stem also falls back to
                    ' the word.
                    If Len(stems(index)) >= 3 Then
                        newRow(StringTable2.awk(857791020)) = UCase(stems(index))
                    Else
                        newRow(StringTable2.awk(857791020)) = UCase(words(index))
                    End If
                    stemTable.Rows.Add(newRow)
                Next
                AppState.ExportTableToFile(stemTable, StringTable2.awk(857791378))
                sqlText = StringTable2.awk(857791032)
                AppState.erv(sqlText)
                AppState.erw(StringTable2.awk(857791378))
                ' fgq runs, followed by one text and an erw call, only when ekz(20) equals one
                ' specific awk value.
                If AppState.ekz(20) = StringTable2.awk(858774191) Then
                    fgq()
                    sqlText = StringTable2.awk(857791113)
                    AppState.erv(sqlText)
                    AppState.erw(StringTable2.awk(857791767))
                End If
            End If
        End If

        Try
            ' Runs in mode elr(5) = 2 unless the stem branch above set stemsLoaded. eph chooses
            ' the first text, and the same two texts follow in both cases.
            If AppState.elr(5) = 2 And Not stemsLoaded Then
                If Not AppState.eph Then
                    sqlText = StringTable2.awk(857791975)
                    AppState.erv(sqlText)
                Else
                    sqlText = StringTable2.awk(857791888)
                    AppState.erv(sqlText)
                End If
                sqlText = StringTable2.awk(857791665)
                AppState.erv(sqlText)
                sqlText = StringTable2.awk(857792345)
                AppState.erv(sqlText)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try

        ' These two texts run in every mode and for every LanguageId, outside any Try.
        sqlText = StringTable2.awk(857792499)
        AppState.erv(sqlText)
        sqlText = StringTable2.awk(857792067)
        AppState.erv(sqlText)

        Try
            ' The elr(5) = 2 texts come first inside the same Try. An exception in one of them
            ' therefore also skips the three shared texts and the progress step below.
            If AppState.elr(5) = 2 Then
                sqlText = StringTable2.awk(857792187)
                AppState.erv(sqlText)
                sqlText = StringTable2.awk(857788897)
                AppState.erv(sqlText)
                sqlText = StringTable2.awk(857788491)
                AppState.erv(sqlText)
                sqlText = StringTable2.awk(857788668)
                AppState.erv(sqlText)
                sqlText = StringTable2.awk(857789293)
                AppState.erv(sqlText)
            End If
            sqlText = StringTable2.awk(857789409)
            AppState.erv(sqlText)
            sqlText = StringTable2.awk(857789006)
            AppState.erv(sqlText)
            sqlText = StringTable2.awk(857789821)
            AppState.erv(sqlText)
            AppState.AdvanceProgressBar()
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try

        sqlText = StringTable2.awk(857789876)
        ' ProbeLength is reset to 0 before each call that reports into it, so a call that leaves
        ' it untouched shows 0 instead of an earlier count.
        AppState.ProbeLength = 0
        AppState.erq(sqlText, AppState.ProbeLength)
        ' Str puts a leading space before a non-negative number, so a count of 42 shows as " 42".
        ' Refresh repaints the box at once, while the setup is still running on this thread.
        FormHost.glu().gny().SearchTextBox().Text = Str(AppState.ProbeLength)
        FormHost.glu().gny().SearchTextBox().Refresh()
        sqlText = StringTable2.awk(857789537)
        AppState.ProbeLength = 0
        AppState.erq(sqlText, AppState.ProbeLength)
        FormHost.glu().gny().InputTextBox().Text = Str(AppState.ProbeLength)
        FormHost.glu().gny().InputTextBox().Refresh()
        ' The same text goes first to erv and then to err. The ProbeLength filled by err is the
        ' value the check below compares with 5.
        sqlText = StringTable2.awk(857789522)
        AppState.erv(sqlText)
        AppState.ProbeLength = 0
        AppState.err(sqlText, AppState.ProbeLength)

        ' A ProbeLength below 5 stops the setup here. The message joins an awk prefix with
        ' Messages(674), ReadMode becomes 991 and ert is called with ProfileName. Everything in
        ' the Else, including the closing conversion, is skipped.
        If AppState.ProbeLength < 5 Then
            MsgBox(StringTable2.awk(857789654) & AppState.Messages(674), MsgBoxStyle.Critical)
            AppState.ReadMode = 991
            AppState.ert(AppState.ProfileName)
        Else
            sqlText = StringTable2.awk(857789609)
            AppState.erv(sqlText)
            sqlText = StringTable2.awk(857790307)
            AppState.erv(sqlText)
            sqlText = StringTable2.awk(857790301)
            AppState.erv(sqlText)
            sqlText = StringTable2.awk(857790235)
            AppState.erv(sqlText)
            sqlText = StringTable2.awk(857790413)
            AppState.erv(sqlText)
            sqlText = StringTable2.awk(857790351)
            AppState.erv(sqlText)
            sqlText = StringTable2.awk(857790027)
            AppState.erv(sqlText)
            sqlText = StringTable2.awk(857790013)
            AppState.erv(sqlText)
            sqlText = StringTable2.awk(857790199)
            AppState.erv(sqlText)
            sqlText = StringTable2.awk(857790129)
            AppState.erv(sqlText)
            sqlText = StringTable2.awk(857794925)
            AppState.erv(sqlText)
            sqlText = StringTable2.awk(857794841)
            ' ekl is reset to 0 before each ern call and copied out at once, because the next ern
            ' call reuses it. documentCount and termCount receive the two results.
            AppState.ekl = 0
            AppState.ern(sqlText, AppState.ekl)
            documentCount = CInt(AppState.ekl)
            sqlText = StringTable2.awk(857795018)
            AppState.ekl = 0
            AppState.ern(sqlText, AppState.ekl)
            termCount = CInt(AppState.ekl)
            sqlText = StringTable2.awk(857794999)
            ' The ero result stays in ProbeLength through the Fill below and becomes probeCount,
            ' which picks the percentage further down.
            AppState.ProbeLength = 0
            AppState.ero(sqlText, AppState.ProbeLength)
            FormHost.glu().gny().FilterTextBox().Text = Str(AppState.ProbeLength)
            FormHost.glu().gny().FilterTextBox().Refresh()

            sqlText = StringTable2.awk(857794636)
            ' Fill opens the connection in Connection when it is closed and closes it again afterwards.
            ' An already open connection is left open.
            adapter = New System.Data.SqlClient.SqlDataAdapter(sqlText, AppState.Connection)
            frequencyTable = New System.Data.DataTable()
            adapter.Fill(frequencyTable)
            probeCount = CInt(AppState.ProbeLength)
            rowCount = frequencyTable.Rows.Count

            ' A table with more than 10000 rows skips the scan and takes eld = 10, the same value
            ' as the upper bound applied to scanned results.
            If rowCount <= 10000 Then
                ' The scan starts at the second-to-last row, moves toward the top, and stops at
                ' the first row that is at least 2 below the row before it. Example with
                ' first-column values 9, 7, 6, 5, 5, 4: index 4 gives 0, index 3 gives 1, index 2
                ' gives 1, and index 1 gives 9 - 7 = 2, so tailRows = 6 - 1 = 5. With 0 or 1 rows
                ' the loop body never runs and tailRows stays 0.
                For index = rowCount - 2 To 0 Step -1
                    ' Reaching index 0 means no gap was found above row 1. This exit shows the
                    ' same message as the ProbeLength check and sets ReadMode to 991, but it does
                    ' not call ert, and the closing steps do not run.
                    If index < 1 Then
                        MsgBox(StringTable2.awk(857789654) & AppState.Messages(674), MsgBoxStyle.Critical)
                        AppState.ReadMode = 991
                        Exit Sub
                    End If
                    If frequencyTable.Rows(index - 1)(0) - frequencyTable.Rows(index)(0) >= 2 Then
                        thresholdValue = CInt(frequencyTable.Rows(index - 1)(0))
                        tailRows = rowCount - index
                        Exit For
                    End If
                Next

                ' A probeCount above 20000 selects 10 percent of tailRows; any other value selects
                ' 20 percent.
                If probeCount > 20000 Then
                    percentage = 10
                Else
                    percentage = 20
                End If
                ' Int truncates. Continuing the example with probeCount at most 20000, takeRows =
                ' Int(5 * 20 / 100) = 1. A tailRows below 5 at 20 percent, or below 10 at 10
                ' percent, gives 0.
                takeRows = CInt(Int(tailRows * percentage / 100))
                startRow = index
                For index = 1 To takeRows
                    ' Each pass overwrites eld, so eld ends as the value in row startRow +
                    ' takeRows. In the example startRow = 1 and the single pass reads row 2,
                    ' giving eld = 6. With takeRows = 0 no row is read, and eld keeps the value it
                    ' had before this point.
                    AppState.eld = CShort(frequencyTable.Rows(startRow + index)(0))
                Next
                ' The clamp keeps eld between 4 and 10, so the example value 6 passes through
                ' unchanged.
                If AppState.eld < 4 Then
                    AppState.eld = 4
                End If
                If AppState.eld > 10 Then
                    AppState.eld = 10
                End If
            Else
                AppState.eld = 10
            End If

            ' eld is shown in PathTextBox and then joined into the second text below as a whole
            ' number, between two awk pieces.
            FormHost.glu().gny().PathTextBox().Text = Str(AppState.eld)
            FormHost.glu().gny().PathTextBox().Refresh()
            sqlText = StringTable2.awk(857794810)
            AppState.erv(sqlText)
            sqlText = StringTable2.awk(857794730) & CStr(CInt(AppState.eld)) & StringTable2.awk(857794705)
            AppState.erv(sqlText)

            Try
                ' awk(857794719) is handed to erw before the first pair of texts and after each of
                ' the three groups, four times in all.
                AppState.erw(StringTable2.awk(858555472))
                AppState.erw(StringTable2.awk(857794719))
                sqlText = StringTable2.awk(857795447)
                AppState.erv(sqlText)
                sqlText = StringTable2.awk(857795550)
                AppState.erv(sqlText)
                AppState.erw(StringTable2.awk(857794719))
                sqlText = StringTable2.awk(857795082)
                AppState.erv(sqlText)
                sqlText = StringTable2.awk(857795323)
                AppState.erv(sqlText)
                sqlText = StringTable2.awk(857795249)
                AppState.erv(sqlText)
                sqlText = StringTable2.awk(857795894)
                AppState.erv(sqlText)
                sqlText = StringTable2.awk(857796072)
                AppState.erv(sqlText)
                sqlText = StringTable2.awk(857796015)
                AppState.erv(sqlText)
                AppState.erw(StringTable2.awk(857794719))
                sqlText = StringTable2.awk(857795615)
                AppState.erv(sqlText)
                sqlText = StringTable2.awk(857796420)
                AppState.erv(sqlText)
                sqlText = StringTable2.awk(857796414)
                AppState.erv(sqlText)
                sqlText = StringTable2.awk(857796546)
                AppState.erv(sqlText)
                AppState.erw(StringTable2.awk(857794719))
            Catch ex As Exception
                MsgBox(ex.ToString())
            End Try

            ' From here to the end there is no Try, so an exception leaves RunSetup.
            ' awk(857873804), awk(857792606) and awk(857792687) each go to erw before their texts
            ' and again once those texts finish. LanguageId 6 starts with a different first text
            ' from the other values.
            AppState.erw(StringTable2.awk(857873804))
            If AppState.LanguageId = 6 Then
                sqlText = StringTable2.awk(857796158)
            Else
                sqlText = StringTable2.awk(857792815)
            End If
            AppState.erv(sqlText)
            AppState.erw(StringTable2.awk(857792606))
            sqlText = StringTable2.awk(857792553)
            AppState.erv(sqlText)
            AppState.erw(StringTable2.awk(857792687))
            sqlText = StringTable2.awk(857792700)
            AppState.erv(sqlText)
            sqlText = StringTable2.awk(857793454)
            AppState.erv(sqlText)
            sqlText = StringTable2.awk(857793043)
            AppState.erv(sqlText)
            AppState.erw(StringTable2.awk(857792606))
            AppState.erw(StringTable2.awk(857792687))
            AppState.erw(StringTable2.awk(858364111))
            sqlText = StringTable2.awk(857793219)
            AppState.erv(sqlText)
            sqlText = StringTable2.awk(857794021)
            AppState.erv(sqlText)
            sqlText = StringTable2.awk(857794005)
            AppState.erv(sqlText)
            sqlText = StringTable2.awk(857793925)
            AppState.erv(sqlText)
            AppState.erw(StringTable2.awk(857873804))
            ' awk(857772535) is handed to erw here; it is the key that gle and glo checked in the
            ' stage after eno became 5.
            AppState.erw(StringTable2.awk(857756337))
            AppState.erw(StringTable2.awk(857793711))
            AppState.erw(StringTable2.awk(857772535))
            If skipDefaults = 0 Then
                sqlText = StringTable2.awk(857793726)
                AppState.erv(sqlText)
            End If
            sqlText = StringTable2.awk(858556226)
            AppState.erv(sqlText)
            sqlText = StringTable2.awk(858556215)
            AppState.erv(sqlText)
            ' measuredLength receives the ero result, with ProbeLength reset to 0 first as for the
            ' other probes.
            sqlText = StringTable2.awk(858548446)
            AppState.ProbeLength = 0
            AppState.ero(sqlText, AppState.ProbeLength)
            measuredLength = CInt(AppState.ProbeLength)

            ' eno reaches 6 just before the final table stage. elr(11) = 2 runs ValidateSetup, and
            ' any other value runs BuildIdfTable.
            AppState.eno = 6
            AppState.CheckLengthLimit(AppState.eno)
            If AppState.elr(11) = 2 Then
                ValidateSetup()
            Else
                BuildIdfTable()
            End If

            ' The cursor is set back to Default once the long stages are done.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            AppState.erw(StringTable2.awk(857794420))
            sqlText = StringTable2.awk(857794379)
            AppState.erv(sqlText)

            ' Closing a form removes it from OpenForms and shifts the entries after it, so the
            ' loop walks down from the last index. It stops at index 1, so the form at index 0 is
            ' never closed; forms with either of the two awk names are kept as well.
            For index = System.Windows.Forms.Application.OpenForms.Count - 1 To 1 Step -1
                openForm = System.Windows.Forms.Application.OpenForms(index)
                If openForm.Name <> StringTable2.awk(857794547) And openForm.Name <> StringTable2.awk(857794504) Then
                    openForm.Close()
                End If
            Next

            ' In mode elr(5) = 1, reportTitle joins the upper-cased Messages(662) with a
            ' per-language suffix. Any other mode, or a LanguageId outside 1 to 6, uses the Case
            ' Else suffix.
            If AppState.elr(5) = 1 Then
                Select Case AppState.LanguageId
                    Case 1
                        reportTitle = UCase(AppState.Messages(662)) & StringTable2.awk(858367208)
                    Case 2
                        reportTitle = UCase(AppState.Messages(662)) & StringTable2.awk(858367228)
                    Case 3
                        reportTitle = UCase(AppState.Messages(662)) & StringTable2.awk(858367184)
                    Case 4
                        reportTitle = UCase(AppState.Messages(662)) & StringTable2.awk(858367140)
                    Case 5
                        reportTitle = UCase(AppState.Messages(662)) & StringTable2.awk(858367163)
                    Case 6
                        reportTitle = UCase(AppState.Messages(662)) & StringTable2.awk(858367116)
                    Case Else
                        reportTitle = UCase(AppState.Messages(662)) & StringTable2.awk(858367843)
                End Select
            Else
                reportTitle = UCase(AppState.Messages(662)) & StringTable2.awk(858367843)
            End If

            ' FileInfo.Length throws FileNotFoundException when resultFile does not exist, and
            ' nothing here catches it. The byte count is joined into the second text below as a
            ' decimal string.
            resultInfo = New System.IO.FileInfo(resultFile)
            resultLength = resultInfo.Length
            sqlText = StringTable2.awk(857794470)
            AppState.erv(sqlText)
            sqlText = StringTable2.awk(857794456) & CStr(resultLength) & StringTable2.awk(858397353)
            AppState.erv(sqlText)
            AppState.AdvanceProgressBar()

            ' Cleanup depends on the mode and LanguageId. LanguageId 6 removes five names, every other LanguageId four.
            ' Outside elr(5) = 1, only a single erw call runs.
            If AppState.elr(5) = 1 Then
                Select Case AppState.LanguageId
                    Case 1
                        AppState.erw(StringTable2.awk(858522395))
                        AppState.erw(StringTable2.awk(857794125))
                        AppState.erw(StringTable2.awk(857794086))
                        AppState.erw(StringTable2.awk(857794101))
                    Case 2
                        AppState.erw(StringTable2.awk(858522550))
                        AppState.erw(StringTable2.awk(857794062))
                        AppState.erw(StringTable2.awk(857794275))
                        AppState.erw(StringTable2.awk(857794294))
                    Case 3
                        AppState.erw(StringTable2.awk(858522344))
                        AppState.erw(StringTable2.awk(857794251))
                        AppState.erw(StringTable2.awk(857794268))
                        AppState.erw(StringTable2.awk(857794227))
                    Case 4
                        AppState.erw(StringTable2.awk(858522189))
                        AppState.erw(StringTable2.awk(857794180))
                        AppState.erw(StringTable2.awk(857794201))
                        AppState.erw(StringTable2.awk(857799020))
                    Case 5
                        AppState.erw(StringTable2.awk(858522247))
                        AppState.erw(StringTable2.awk(857798977))
                        AppState.erw(StringTable2.awk(857799002))
                        AppState.erw(StringTable2.awk(857798953))
                    Case 6
                        AppState.erw(StringTable2.awk(858522914))
                        AppState.erw(StringTable2.awk(857798914))
                        AppState.erw(StringTable2.awk(857798935))
                        AppState.erw(StringTable2.awk(857799146))
                        AppState.erw(StringTable2.awk(857799111))
                End Select
            Else
                ' This erw key is the same one gle checked before the single catalog text in the
                ' non-elr(5) = 1 branch earlier in the run.
                AppState.erw(StringTable2.awk(858522438))
            End If

            ' The profile file is converted again as the last step, only on this path. The early
            ' exits above end without this conversion.
            AppState.ConvertFileToUtf8(AppState.ProfileName)
        End If

    End Sub

End Module
