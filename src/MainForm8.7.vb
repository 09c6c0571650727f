' Runs the checks that come before a file is opened or imported, and dispatches the form's main
' menu command. ValidateAndOpenFile checks the chosen file's name, that its derived data file does
' not exist yet, its size and its first lines. It then settles the language id and passes the file
' name and folder to ValidateFileSize and RunImportPipeline. HandleMenuCommand branches on
' AppState.FormNumber to dialogs, reports, segmentation or variables handling, and its
' segmentation branch can re-enter ValidateAndOpenFile. All three methods coordinate through
' shared AppState fields, above all ReadMode, which they read after each called form or routine to
' decide whether to stop.
Imports System.IO

Partial Friend NotInheritable Class MainForm8
    Inherits Form

    ''' <summary>
    ''' Expects AppState.FilePath to hold the full path of a file whose extension, dot included, is
    ''' four characters long, because the data-file name and the folder split both cut from that
    ''' path. Each failed check shows a message and returns before ValidateFileSize or
    ''' RunImportPipeline is reached.
    ''' </summary>
    Private Sub ValidateAndOpenFile()

        Cursor.Current = Cursors.WaitCursor
        AppState.PrepareOperation()

        Dim sWb As String
        Dim sPath As String
        Dim sFileB As String
        Dim sFile As String
        Dim sInputLine As String
        Dim sDataFile As String

        ' The base name must be 3 to 25 characters long, both limits included. For example,
        ' "ab.txt" gives "ab", which is 2 characters and is rejected, while a 25-character name
        ' passes.
        sFile = Path.GetFileNameWithoutExtension(AppState.FilePath)
        If Len(sFile) < 3 Then MsgBox(StringTable2.GetString(858363188)) : Exit Sub
        If Len(sFile) > 25 Then MsgBox(StringTable2.GetString(858282521)) : Exit Sub
        Dim MyDocument As String = sFile
        AppState.ForbiddenChars = StringTable2.GetString(858282590)
        AppState.HasForbiddenChars = False
        ' HasForbiddenChars is reset just before the call, so the value tested on the next line
        ' reflects only this name.
        AppState.CheckNameChars(MyDocument, AppState.ForbiddenChars, AppState.HasForbiddenChars)
        Dim sError As String = Nothing
        ' The message shows the whole forbidden set in upper case, not the particular character
        ' found in the name.
        If AppState.HasForbiddenChars = True Then sError = UCase(AppState.ForbiddenChars) : MsgBox(StringTable2.GetString(858282534) & sError) : Exit Sub

        'verifica se il file dati è già stato creato
        sDataFile = Strings.Left(AppState.FilePath, Len(AppState.FilePath) - 4) & StringTable2.GetString(858363910)
        ' The data-file path is FilePath with its last four characters replaced by a fixed suffix,
        ' so "C:\a\corpus.txt" becomes "C:\a\corpus" plus that suffix. If that file already
        ' exists, the open stops.
        If File.Exists(sDataFile) = True Then MsgBox(StringTable2.GetString(858362709) & sDataFile & StringTable2.GetString(858363367)) : Exit Sub

        'verifica la validità del file di input
        If Not AppState.CheckFileSize(AppState.FilePath) Then Exit Sub

        'verifica che non sia un file DICTIONARY
        Dim objReader As New StreamReader(AppState.FilePath)
        ' Only the first three lines are inspected. Strings.Left returns an empty string for
        ' Nothing, so a file with fewer than three lines passes this loop instead of failing.
        For i = 0 To 2
            ' Compares just the first five characters of each line against a fixed marker.
            sInputLine = Strings.Left(objReader.ReadLine(), 5)
            If sInputLine = StringTable2.GetString(858282325) Then
                ' On the rejecting path the reader is released here. Otherwise it is released
                ' after the loop.
                objReader.Dispose()
                MsgBox(StringTable2.GetString(858363321))
                Exit Sub
            End If
        Next

        sWb = AppState.FilePath
        sWb = Strings.Left(sWb, Len(sWb) - 4)


        objReader.Dispose()


        ' The language is settled at each open (this route has no path markers to defer to, as the
        ' demo route's twin block does). Choices 1 to 6 are copied as they are, and anything else,
        ' including 0, becomes 7. The choice is always cleared afterwards.
        Select Case AppState.LanguageChoice
            Case 1 : AppState.LanguageId = 1 : AppState.LanguageChoice = 0
            Case 2 : AppState.LanguageId = 2 : AppState.LanguageChoice = 0
            Case 3 : AppState.LanguageId = 3 : AppState.LanguageChoice = 0
            Case 4 : AppState.LanguageId = 4 : AppState.LanguageChoice = 0
            Case 5 : AppState.LanguageId = 5 : AppState.LanguageChoice = 0
            Case 6 : AppState.LanguageId = 6 : AppState.LanguageChoice = 0
            Case Else : AppState.LanguageId = 7 : AppState.LanguageChoice = 0
        End Select

        If AppState.FilePath = String.Empty Then Exit Sub

        ' DirectoryInfo is used only for Name, which is the last path segment, so a file path
        ' yields the file name with its extension.
        Dim dir As New System.IO.DirectoryInfo(AppState.FilePath)

        sFileB = dir.Name
        Dim nLen As Integer = Len(sFileB)

        ' The folder is what remains after cutting the name off the end, and it keeps its trailing
        ' separator. Example: "C:\a\corpus.txt" has 15 characters and "corpus.txt" has 10, which
        ' gives "C:\a\".
        Dim nLen1 As String = Len(AppState.FilePath)
        sPath = Microsoft.VisualBasic.Left(AppState.FilePath, nLen1 - nLen)
        ValidateFileSize(sFileB, sPath)

        ' ReadMode 999 after ValidateFileSize means the file was refused. It is cleared here so it
        ' does not affect the next command.
        If AppState.ReadMode = 999 Then AppState.ReadMode = 0 : Exit Sub

        ' ViewCode 55 and the current file name are set before the pipeline runs.
        AppState.ViewCode = 55
        AppState.CurrentFileName = sFileB
        Call RunImportPipeline(sFileB, sPath)

        ' Clears the 999 or 3 the pipeline may leave, so the next command starts from ReadMode 0.
        If AppState.ReadMode = 999 Or AppState.ReadMode = 3 Then AppState.ReadMode = 0

    End Sub
    ''' <summary>
    ''' Click handler for HoverLabel. Cases 1 to 4 end at the shared RefreshState and IsIdle = True
    ''' unless they exit early. Case 5 always returns on its own. Case 6 reaches the end only when
    ''' its choice dialog leaves ReadMode at a value other than 1, 2 or 3.
    ''' </summary>
    Private Sub HandleMenuCommand(ByVal e As System.Object, ByVal as1 As System.EventArgs) Handles HoverLabel.Click
        ' When a configuration is loaded but fails IsConfigValid, no command runs.
        If AppState._configLoaded = True And IsConfigValid() = False Then MsgBox(StringTable2.GetString(858361256)) : Exit Sub

        Cursor.Current = Cursors.WaitCursor

        ' Every command except 1 resets the session first if a result is already present.
        If AppState.FormNumber <> 1 And AppState.ResultText <> String.Empty Then DataImportModule.ResetSession()

        Select Case AppState.FormNumber

            Case 1

                Dim fTF As New GalleFen.FormSelGrid
                fTF.ShowDialog(Me)
                ' ReadMode 7115 from the grid selection form cancels the command. It skips the
                ' final refresh and leaves IsIdle unchanged.
                If AppState.ReadMode = 7115 Then
                    AppState.ReadMode = 0
                    Exit Sub
                End If

            Case 2
                ' Cases 2, 3, 4 and 6 need a non-empty ResultText.
                If AppState.ResultText = String.Empty Then
                    MsgBox(StringTable2.GetString(858362213))
                    Exit Sub
                End If
                AppState.PrepareOperation()
                AppState.IsIdle = False
                ' ReadMode 4 and ekz(12) are set before ConfigForm opens. ConfigChanged is cleared
                ' so that any True seen afterwards comes from this dialog.
                AppState.ReadMode = 4
                AppState.ekz(12) = StringTable2.GetString(858299859)
                AppState.ConfigChanged = False
                Dim oFE As New ConfigForm
                ' The dialog opens minimized, and the main form is maximized again once it closes.
                oFE.WindowState = FormWindowState.Minimized
                oFE.ShowDialog(Me)
                Me.WindowState = FormWindowState.Maximized
                AppState.RefreshState()


            Case 3
                If AppState.ResultText = String.Empty Then
                    MsgBox(StringTable2.GetString(858362213))
                    Exit Sub
                End If

                AppState.PrepareOperation()
                AppState.ele = True

                ' Two probe files are measured in turn. The first must report a length from 100 to
                ' 30000 and the second from 100 to 5000, limits included. For example, 30000
                ' passes the first check while 30001 is refused.
                AppState.ProbePath = StringTable2.GetString(858506473)
                AppState.ProbeLength = Nothing
                AppState.GetFileLength(AppState.ProbePath, AppState.ProbeLength)
                If AppState.ProbeLength < 100 Then MsgBox(StringTable2.GetString(858362947)) : Exit Sub
                If AppState.ProbeLength > 30000 Then MsgBox(StringTable2.GetString(858362902)) : Exit Sub

                AppState.ProbePath = StringTable2.GetString(858313944)
                AppState.ProbeLength = Nothing
                AppState.GetFileLength(AppState.ProbePath, AppState.ProbeLength)
                If AppState.ProbeLength < 100 Then MsgBox(StringTable2.GetString(858363048)) : Exit Sub
                If AppState.ProbeLength > 5000 Then MsgBox(StringTable2.GetString(858363774)) : Exit Sub

                ' DictionaryActive is set before GenerateReport, so the report runs with the
                ' dictionary marked active.
                AppState.DictionaryActive = True
                DataImportModule.GenerateReport()
                ' ReadMode 122 from the report switches to MainForm7. After that dialog the form
                ' is refreshed, ViewCode goes back to 0 and the command ends without showing the
                ' summary.
                If AppState.ReadMode = 122 Then AppState.ReadMode = Nothing : AppState.IsIdle = False : AppState.DictionaryLoaded = False : Dim oFUD As New MainForm7 : oFUD.WindowState = FormWindowState.Minimized : oFUD.ShowDialog(Me) : RefreshForm() : Me.WindowState = FormWindowState.Maximized : AppState.ViewCode = 0 : AppState.RefreshState() : Exit Sub
                ' ele is set to True before the report, which clears it on every early exit. If it is False afterwards,
                ' the command stops and the dictionary is made inactive again.
                If AppState.ele = False Then AppState.DictionaryActive = False : Exit Sub ' if not selected any dictionary
                ' On success ViewCode 5 is set and the summary view is shown directly.
                AppState.ekz(35) = StringTable2.GetString(858424489)
                AppState.ViewCode = 5
                AppState.IsIdle = False
                AppState.DictionaryActive = True
                ShowSummaryView(Me, New System.EventArgs)
            Case 4

                If AppState.ResultText = String.Empty Then MsgBox(StringTable2.GetString(858362213)) : Exit Sub
                AppState.PrepareOperation()

                'opens Type of file to analyze
                If AppState.FileTypeChosen = False Then
                    ' If no file type is chosen yet, only MainForm6 opens. The analysis is built
                    ' on a later run of this command.
                    AppState.IsIdle = False
                    Dim oTFA As New MainForm6()
                    oTFA.ShowDialog(Me)
                    Me.WindowState = FormWindowState.Maximized
                Else

                    ' DialogCode is cleared so that a 15 seen after the path dialog can only come
                    ' from that dialog.
                    AppState.DialogCode = Nothing
                    AppState.LoadStep = 1
                    AppState.IsIdle = False
                    AppState.VariablesLoading = True

                    If AppState.VariablesFileExists = True Then 'checks the existence of the variables file
                        Dim oLV As New PathDialog
                        PathDialog.ShowDialog(Me)
                        AppState.IsIdle = False
                        ' DialogCode 15 cancels, and LoadStep and VariablesLoading are undone
                        ' before returning.
                        If AppState.DialogCode = 15 Then
                            AppState.DialogCode = Nothing
                            AppState.LoadStep = Nothing
                            AppState.VariablesLoading = False
                            Exit Sub
                        Else : AppState.ekz(1) = AppState.ekz(1)
                            AppState.Refreshing = False
                        End If

                        Cursor.Current = Cursors.WaitCursor

                        ' The shared MainForm2 instance becomes a progress window: header and
                        ' message are shown, the options and OK button are hidden. It is shown
                        ' modelessly so it stays visible while BuildAnalysisReport runs, and it is
                        ' closed right after the report.
                        MainForm2.Text = StringTable2.GetString(858405572)
                        MainForm2.HeaderLabel.Text = AppState.Messages(407)
                        MainForm2.MessageLabel.Text = UCase(AppState.Messages(219))

                        MainForm2.HeaderLabel.Visible = True
                        MainForm2.MessageLabel.Visible = True
                        MainForm2.InfoLabel.Visible = False
                        MainForm2.FirstOption.Visible = False
                        MainForm2.SecondOption.Visible = False
                        MainForm2.ThirdOption.Visible = False
                        MainForm2.OkButton.Visible = False
                        MainForm2.ProgressIndicator.Visible = True

                        MainForm2.Show()
                        MainForm2.Refresh()
                        ' The lock is released only when ekz(11) matches the expected value.
                        If AppState.ekz(11) = StringTable2.GetString(858417037) Then AppState._isLocked = False Else AppState._isLocked = True
                    Else
                        ' Without a variables file, ekz(11) gets a fixed value and NoVariables is
                        ' set, which leads the next line to release the lock.
                        AppState.ekz(11) = StringTable2.GetString(858416738) : AppState.NoVariables = True
                    End If

                    ' Whenever NoVariables is True, the lock is released whatever ekz(11) holds.
                    If AppState.NoVariables = True Then AppState._isLocked = False

                    ReportBuilder.BuildAnalysisReport()
                    MainForm2.Close()

                    ' ReadMode 69, which BuildAnalysisReport leaves on its range stops, ends the command
                    ' before the introduction form opens.
                    If AppState.ReadMode = 69 Then AppState.ReadMode = 0 : Exit Sub
                    AppState.VariablesLoading = True

                    'calls the introduction form
                    Dim oFI As New MainForm9 : oFI.WindowState = FormWindowState.Minimized : oFI.ShowDialog(Me)


                    ' The main form is maximized again after the minimized introduction dialog
                    ' closes.
                    Me.WindowState = FormWindowState.Maximized
                    ' Refreshing is True only while RefreshForm runs.
                    AppState.Refreshing = True
                    RefreshForm()
                    AppState.Refreshing = False
                    AppState.RefreshState()
                End If

            Case 5

                ' Segment results are cleared before the segmenter opens, so the count checked
                ' afterwards reflects only this session. SegmenterOpen is True only while that
                ' dialog is shown.
                AppState.SegmentsReady = False
                AppState.SegmentList.Clear()
                AppState.SegmentCount = 0
                AppState.SegmenterOpen = True
                Dim oSG As New GalleFen.FormSegmenter()
                oSG.ShowDialog()
                AppState.SegmenterOpen = False
                ' Opening continues only when a file path is set and at least one segment was
                ' produced.
                If AppState.FilePath <> String.Empty And AppState.SegmentCount > 0 Then
                    ' LanguageChoice 7 (no language named) is the language ValidateAndOpenFile settles.
                    AppState.LanguageChoice = 7
                    ' SegmentMode 1 takes the full validation route. Otherwise the name and
                    ' content checks are skipped, and the folder comes from Path.GetDirectoryName
                    ' without a trailing separator.
                    If AppState.SegmentMode = 1 Then ValidateAndOpenFile() : Exit Sub
                    AppState.ReadMode = Nothing
                    Dim sWb As String = Path.GetFileName(AppState.FilePath)
                    Dim sPath As String = Path.GetDirectoryName(AppState.FilePath)
                    ValidateFileSize(sWb, sPath)
                    ' ReadMode 999 again means ValidateFileSize refused the file.
                    If AppState.ReadMode = 999 Then AppState.ReadMode = Nothing : Exit Sub
                    AppState.ViewCode = 55 : AppState.CurrentFileName = sWb
                    RunImportPipeline(sWb, sPath)

                End If
                Exit Sub

            Case 6

                If AppState.ResultText = String.Empty Then MsgBox(StringTable2.GetString(858362213)) : Exit Sub
                Dim s1, s2 As String
                ' The two option labels depend on UnitIndex, from 1 to 4.
                Select Case AppState.UnitIndex
                    Case 1
                        s1 = StringTable2.GetString(858521183) : s2 = StringTable2.GetString(858521128)
                    Case 2
                        s1 = StringTable2.GetString(858521141) : s2 = StringTable2.GetString(858521093)
                    Case 3
                        s1 = StringTable2.GetString(858521109) : s2 = StringTable2.GetString(858521316)
                    Case 4
                        s1 = StringTable2.GetString(858521335) : s2 = StringTable2.GetString(858521286)
                End Select

                ' A fresh MainForm2 is used as a three-way choice dialog. Its answer comes back
                ' through ReadMode: 3 cancels, 1 opens variables and 2 verifies them.
                Dim oFU As New MainForm2

                oFU.Text = UCase(GetMenuItem46.Text)
                oFU.HeaderLabel.Visible = False
                oFU.MessageLabel.Text = AppState.Messages(274)
                oFU.MessageLabel.Visible = True
                oFU.InfoLabel.Visible = False
                oFU.FirstOption.Text = UCase(s1)
                oFU.SecondOption.Text = UCase(s2)
                oFU.ThirdOption.Text = AppState.Messages(1255)
                oFU.FirstOption.Visible = True
                oFU.SecondOption.Visible = True
                oFU.ThirdOption.Visible = True
                oFU.OkButton.Visible = True
                oFU.ProgressIndicator.Visible = False
                oFU.ShowDialog(Me)

                If AppState.ReadMode = 3 Then AppState.ReadMode = 0 : MainForm2.Close() : Exit Sub

                If AppState.ReadMode = 1 Then 'open variables 
                    Dim sWb As String = StringTable2.GetString(858363666)
                    ' When variables data already exists, the user must confirm. Yes drops the
                    ' existing table and then imports. No leaves everything unchanged.
                    If AppState.DataFileExists(sWb) Then
                        Dim str As String = StringTable2.GetString(858363877)
                        Dim r As New DialogResult
                        r = MessageBox.Show(str, StringTable2.GetString(858284003), MessageBoxButtons.YesNo)
                        If r = DialogResult.Yes Then
                            Dim sDB As String = StringTable2.GetString(858363666)
                            AppState.DropTable(sDB)
                            ImportTableFile()
                        End If
                    Else
                        AppState.ProbePath = StringTable2.GetString(858489933)
                        AppState.ProbeLength = 0
                        AppState.GetFileLength(AppState.ProbePath, AppState.ProbeLength)
                        ' Below a probe length of 20 the import is refused.
                        If AppState.ProbeLength < 20 Then
                            MsgBox(StringTable2.GetString(858363782))
                            Exit Sub
                        Else
                            ImportTableFile()

                        End If
                    End If
                    Exit Sub
                End If

                If AppState.ReadMode = 2 Then 'verify variables 
                    Dim sWb As String = StringTable2.GetString(858363666)
                    If AppState.DataFileExists(sWb) Then
                        ' Existing variables data is exported as JSON. ExportMode 155 is set only
                        ' around that one call.
                        AppState.ProbePath = StringTable2.GetString(858363477)
                        Dim dt As DataTable = AppState.LoadDataTable(AppState.ProbePath)
                        AppState.ExportMode = 155
                        AppState.DataTableToJson(dt)
                        AppState.ExportMode = 0

                    Else
                        AppState.ProbePath = StringTable2.GetString(858489933)
                        AppState.ProbeLength = 0
                        AppState.GetFileLength(AppState.ProbePath, AppState.ProbeLength)
                        If AppState.ProbeLength < 20 Then
                            MsgBox(StringTable2.GetString(858363782))
                            Exit Sub
                        Else
                            ' With no variables data, the user is offered a generated table. It
                            ' has one row per row of the loaded table, numbered from 1, and its
                            ' second column is a fixed prefix plus the formatted row number. A
                            ' 3-row source, for example, gives ids 1, 2 and 3.
                            Dim sFileN As String = Path.GetFileNameWithoutExtension(AppState.ResultText)
                            sFileN = UCase(sFileN)
                            Dim str As String = StringTable2.GetString(858363417) & sFileN & StringTable2.GetString(858363629)
                            Dim r As New DialogResult
                            r = MessageBox.Show(str, StringTable2.GetString(858351966), MessageBoxButtons.YesNo)
                            If r = DialogResult.Yes Then
                                AppState.ProbePath = StringTable2.GetString(858363522)
                                Dim dt As DataTable = AppState.LoadDataTable(AppState.ProbePath)
                                Dim dR As DataTable = New DataTable
                                dR.Columns.Add(StringTable2.GetString(858397675))
                                dR.Columns.Add(StringTable2.GetString(858368369), GetType(String))
                                For i = 0 To dt.Rows().Count - 1
                                    Dim sFmt As String = StringTable2.GetString(858368324)
                                    Dim cLine As String = String.Format(sFmt, i + 1)
                                    Dim nLine As DataRow = dR.NewRow()
                                    nLine(StringTable2.GetString(858397675)) = i + 1
                                    nLine(StringTable2.GetString(858368369)) = StringTable2.GetString(858368340) & Trim(cLine)
                                    dR.Rows.Add(nLine)
                                Next

                                ' The generated table is dropped if present, written out, read
                                ' back through another path for the JSON export, and then dropped
                                ' again, so no copy remains afterwards.
                                Dim si As String = StringTable2.GetString(858368299)
                                AppState.DropTable(si)

                                AppState.ProbePath = StringTable2.GetString(858368259)
                                AppState.PrepareOutput(AppState.ProbePath)

                                Dim sFileName As String = StringTable2.GetString(858368299)
                                AppState.ExportTableToFile(dR, sFileName)

                                AppState.ProbePath = StringTable2.GetString(858368461)
                                Dim dt0 As DataTable = AppState.LoadDataTable(AppState.ProbePath)
                                AppState.ExportMode = 155
                                AppState.DataTableToJson(dt0)
                                AppState.ExportMode = 0

                                Dim sDB1 As String = StringTable2.GetString(858368299)
                                AppState.DropTable(sDB1)

                            End If

                        End If

                    End If
                    Exit Sub
                End If

        End Select

        ' Reached by cases 1 to 4, and by case 6 when its dialog returns none of the handled
        ' codes.
        AppState.RefreshState()
        AppState.IsIdle = True

    End Sub

    ''' <summary>
    ''' Imports a user-chosen two-column table as the variables data. Every check shows a message
    ''' and returns before anything is written. The existing variables table is replaced only after
    ''' all checks pass.
    ''' </summary>
    Private Sub ImportTableFile()

        Dim sWb1 As String = Nothing
        Dim sWb As String = StringTable2.GetString(858368407)
        ' SelectFile returns the chosen path, and an empty result means nothing was chosen.
        sWb1 = AppState.SelectFile(sWb1, sWb)
        If sWb1 = String.Empty Then MsgBox(StringTable2.GetString(858339925)) : Exit Sub
        ' The last 18 characters of the path must equal a fixed ending, and the comparison is
        ' case-sensitive.
        If Strings.Right(sWb1, 18) <> StringTable2.GetString(858368126) Then MsgBox(StringTable2.GetString(858368087)) : Exit Sub

        Dim FILE_INFO As New System.IO.FileInfo(sWb1)
        Dim FileSize As Long = FILE_INFO.Length
        If FileSize.ToString = 0 Then MsgBox(StringTable2.GetString(858368001), MsgBoxStyle.Critical) : Cursor.Current = Cursors.Default : Exit Sub

        ' A file without a Unicode byte-order mark is converted to UTF-8 before loading. A failed
        ' conversion stops the import.
        If AppState.HasUnicodeBom(sWb1) = False Then
            If AppState.ConvertFileToUtf8(sWb1) = False Then MsgBox(StringTable2.GetString(858368031)) : Exit Sub
        End If

        Dim dt As DataTable = AppState.LoadTextTable(sWb1, StringTable2.GetString(858451712))

        AppState.ProbePath = StringTable2.GetString(858489933)
        AppState.ProbeLength = 0
        AppState.GetFileLength(AppState.ProbePath, AppState.ProbeLength)
        ' The table's row count must equal the probe length exactly. For example, a probe length
        ' of 120 requires 120 rows.
        If AppState.ProbeLength <> dt.Rows.Count Then MsgBox(StringTable2.GetString(858368133)) : dt.Dispose() : Exit Sub


        'verifica che siano presenti i codici corretti per le categorie
        Dim x As System.Int16 = Nothing
        ' x counts columns. The first column must carry the id name and every later one the value
        ' name. Because a DataTable cannot hold two columns with the same name, a table passes
        ' only with those two columns, or with the id column alone.
        For Each column As DataColumn In dt.Columns
            If x = 0 Then
                If column.ColumnName <> StringTable2.GetString(858397675) Then
                    MsgBox(StringTable2.GetString(858368808))
                    dt.Dispose()
                    Return
                End If
            Else
                If column.ColumnName <> StringTable2.GetString(858368369) Then
                    MsgBox(StringTable2.GetString(858368994))
                    dt.Dispose()
                    Return
                End If
            End If
            x = x + 1
        Next

        'controlla eventuali interruzioni nella sequenza dei numeri nella prima colonna (a partire da uno)
        'verifica che non ci siano valori con una lunghezza maggiore di 50 caratteri
        For j As Integer = 0 To dt.Rows.Count - 1
            ' Ids must run 1, 2, 3 and so on in row order, so row index 4 must hold 5. Any gap or
            ' reordering stops the import.
            If dt.Rows.Item(j).Item(0) <> j + 1 Then MsgBox(StringTable2.GetString(858368988)) : Exit Sub

            ' Each value is trimmed, a fixed substring is removed, and the result is written back,
            ' so the export uses the cleaned text. The length limit of 50 applies after cleaning,
            ' and 50 characters still pass.
            Dim x1 As String = dt.Rows.Item(j).Item(1)
            x1 = Trim(x1)
            x1 = x1.Replace(StringTable2.GetString(858397869), String.Empty)

            dt.Rows.Item(j).Item(1) = x1
            If Len(x1) > 50 Then MsgBox(StringTable2.GetString(858368623) & x1 & StringTable2.GetString(858368583)) : Exit Sub
        Next


        ' Duplicates are counted on the cleaned values with ordinary case-sensitive equality. For
        ' example, 10 values with 8 distinct report 2.
        Dim list As List(Of String) = (From row As DataRow In dt Select CStr(row.Item(1))).ToList()
        If list.Count <> list.Distinct.Count Then
            Dim nDup As Integer = list.Count - list.Distinct.Count()
            MsgBox(StringTable2.GetString(858368524) & Str(nDup) & StringTable2.GetString(858368736)) : dt.Dispose() : Exit Sub
        End If

        AppState.DatabasePath = StringTable2.GetString(858363666)
        ' Any existing variables table is dropped before the new one is written.
        If AppState.DataFileExists(AppState.DatabasePath) Then AppState.DropTable(AppState.DatabasePath)

        AppState.ProbePath = StringTable2.GetString(858368672)
        AppState.PrepareOutput(AppState.ProbePath)
        Dim sWb2 As String = StringTable2.GetString(858363666)
        AppState.ExportTableToFile(dt, sWb2)

        MsgBox(StringTable2.GetString(858369389))

    End Sub

End Class
