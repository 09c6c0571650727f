' Two click handlers on the main form run a workflow chosen by AppState.FormNumber, from 1 to 6,
' each built around one or more modal dialogs. The dialogs and DataImportModule report back only
' through shared AppState fields such as ReadMode, ExitCode, ProceedOk, StatusCode and the ekz
' slots. That makes order matter: a flag is cleared or set before a dialog runs and read right
' after it closes. Both handlers first check that a result is open and the configuration is valid,
' then reset the session for most forms. The import paths pass a file name and its folder through
' ValidateFileSize and then RunImportPipeline.
#Region "Imports"
Imports System.IO
#End Region

Partial Friend NotInheritable Class MainForm8
    Inherits System.Windows.Forms.Form

#Region "Menu commands"

    ''' <summary>
    ''' Handles ToggleLabel clicks. Each case shows a dialog and decides whether to continue from
    ''' the AppState codes it leaves behind. Any Exit Sub skips the final line that turns keyboard
    ''' shortcuts back on, so allow_keyb_shortcut keeps whatever value it had on that path.
    ''' </summary>
    Private Sub OnStepSelected(ByVal sender As Object, ByVal e As EventArgs) Handles ToggleLabel.Click
        Dim found As Integer
        Dim builder As GalleFen.FormBuilder
        Dim fileName, folderPath, caption As String
        Dim chart As ChartForm
        Dim profile As ProfileDialog
        Dim viewer As MainForm9
        Dim addDialog As AddEntryDialog
        Dim form6 As MainForm6

        ' VB's And does not short-circuit, so all three tests are evaluated. Forms 2, 3, 4 and 6
        ' need a non-empty ResultText. Form 1 passes, and so do form 5 and any number below 2. For
        ' example, FormNumber 3 with no ResultText shows the message and stops.
        If AppState.FormNumber <> 5 And AppState.FormNumber > 1 And AppState.ResultText = String.Empty Then
            MsgBox(StringTable2.GetString(858362213))
            Exit Sub
        End If

        ' The validity check runs only once a configuration has been loaded, and it happens before
        ' the wait cursor or any dialog appears.
        If AppState._configLoaded And Not IsConfigValid() Then
            MsgBox(StringTable2.GetString(858361256))
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        ' Forms 1 and 5 keep the current session, and every other form number resets it before its
        ' case runs.
        If AppState.FormNumber <> 1 And AppState.FormNumber <> 5 Then DataImportModule.ResetSession()

        Select Case AppState.FormNumber

            Case 1
                ' ReadMode is cleared first so that only the builder setting 999 starts the import
                ' below.
                AppState.ReadMode = 0
                builder = New GalleFen.FormBuilder
                builder.ShowDialog(Me)
                WindowState = FormWindowState.Maximized
                AppState.PlzRefresh()

                ' A ReadMode of 999 after the builder closes means a file was picked and its name
                ' is in TlFname.
                If AppState.ReadMode = 999 Then
                    AppState.ReadMode = 0
                    fileName = AppState.TlFname
                    ' The last 4 characters of TlFname are dropped to name a subfolder under
                    ' ekz(20). "corpus.txt" gives "corpus". A name shorter than 4
                    ' characters makes Strings.Left throw on a negative length.
                    folderPath = AppState.ekz(20) & StringTable2.GetString(858364798) & Strings.Left(AppState.TlFname, Len(AppState.TlFname) - 4) & StringTable2.GetString(858364798)
                    ' FilePath is the subfolder path followed by the file name. For example,
                    ' "corpus.txt" ends up inside a "corpus" folder.
                    AppState.FilePath = folderPath & fileName

                    ' ReadMode was reset to 0 just above, so a 999 seen after this call can only
                    ' come from ValidateFileSize, which rejects the file that way.
                    ValidateFileSize(fileName, folderPath)

                    If AppState.ReadMode = 999 Then
                        AppState.ReadMode = 0
                        Exit Sub
                    End If

                    ' These values are set right before the pipeline, in the same way as the
                    ' form-1 path of OnActionClicked.
                    AppState.caller_module_name = 55
                    AppState.TlFname = fileName

                    RunImportPipeline(fileName, folderPath)
                    ' The pipeline can leave 999 or 3 in ReadMode. Resetting it keeps the next
                    ' command from seeing a stale code.
                    If AppState.ReadMode = 999 Or AppState.ReadMode = 3 Then AppState.ReadMode = 0
                End If

            Case 2
                AppState.ResetState()
                ' ProceedOk starts true, so the step stops only if ShowItemDialog or the loader
                ' clears it.
                AppState.ProceedOk = True
                caption = AppState.Messages(1061)
                ShowItemDialog(caption)
                If Not AppState.ProceedOk Then Exit Sub
                If AppState.ReadMode = 3 Then
                    AppState.ReadMode = 0
                    Exit Sub
                End If

                ' The two slots are cleared before loading, and the loader is called only when
                ' ekz(1) holds the marker checked below.
                AppState.ekz(2) = String.Empty
                AppState.ekz(3) = String.Empty
                ' This matches the value ShowItemDialog stores in ekz(1) when ReadMode is
                ' 2, which is the only path that runs ValidateAndLoadData.
                If AppState.ekz(1) = StringTable2.GetString(858424813) Then
                    DataImportModule.ValidateAndLoadData()
                Else
                    AppState.ekz(1) = String.Empty
                End If

                ' After loading, ExitCode 3 or a cleared ProceedOk ends the step. ExitCode is
                ' reset so the next run starts at 0.
                If AppState.ExitCode = 3 Or Not AppState.ProceedOk Then
                    AppState.ExitCode = 0
                    Exit Sub
                End If

                ' ProbeLength is zeroed and handed to ChooseMode, and the value that comes back
                ' becomes SelectedMode. CShort raises OverflowException for any value above
                ' 32,767.
                AppState.ProbeLength = 0
                AppState.ChooseMode(AppState.ProbeLength)
                AppState.SelectedMode = CShort(AppState.ProbeLength)
                AppState.caller_module_name = 2
                AppState.elj = 1
                ' ProbeLength is zeroed again before QueryCount fills it. If the query sets
                ' nothing, the count stays 0 and the tier below becomes 1.
                AppState.ProbeLength = 0
                AppState.ProbePath = StringTable2.GetString(858364927)
                AppState.QueryCount(AppState.ProbePath, AppState.ProbeLength)

                ' These are size tiers for elr(48): under 100,000 gives 1, 100,000 to 499,999
                ' gives 3, 500,000 to 999,999 gives 5, and 1,000,000 or more gives 7. For example,
                ' 250,000 gives 3.
                If AppState.ProbeLength < 100000 Then
                    AppState.elr(48) = 1
                ElseIf AppState.ProbeLength >= 100000 And AppState.ProbeLength < 500000 Then
                    AppState.elr(48) = 3
                ElseIf AppState.ProbeLength >= 500000 And AppState.ProbeLength < 1000000 Then
                    AppState.elr(48) = 5
                ElseIf AppState.ProbeLength >= 1000000 Then
                    AppState.elr(48) = 7
                End If

                ' Results are shown first and the form is then redrawn to match them.
                DataImportModule.ShowResults()
                RefreshForm()

            Case 3
                AppState.ResetState()
                AppState.ProceedOk = True
                ' The form is locked while setup runs. The cancel path and the ReadMode 69 path
                ' unlock it before leaving.
                AppState._isLocked = True
                DataImportModule.RunSetupFlow()
                If Not AppState.ProceedOk Or AppState.ReadMode = 3 Then
                    AppState._isLocked = False
                    Exit Sub
                End If

                ' Keyboard shortcuts stay off while the chart dialog is modal. The line after the
                ' Select turns them back on.
                AppState.allow_keyb_shortcut = False
                chart = New ChartForm
                chart.ShowDialog(Me)
                ' A ReadMode of 69 from the chart re-shows this form without maximizing it.
                If AppState.ReadMode = 69 Then
                    AppState._isLocked = False
                    Show()
                    AppState.PlzRefresh()
                    Exit Sub
                End If
                WindowState = FormWindowState.Maximized
                AppState.PlzRefresh()

            Case 4
                AppState.ResetState()
                ' CounterIndex is zeroed and a table is dropped before the profile dialog opens,
                ' so the import begins without earlier data.
                AppState.CounterIndex = 0
                AppState.DropTable(StringTable2.GetString(858434333))
                AppState.allow_keyb_shortcut = False
                profile = New ProfileDialog
                profile.ShowDialog(Me)
                AppState.allow_keyb_shortcut = False
                ' ExitCode 4 from the profile dialog ends the step, and ExitCode goes back to 0.
                If AppState.ExitCode = 4 Then
                    AppState.ExitCode = 0
                    Exit Sub
                End If

                AppState.TaskCode = 10
                Cursor.Current = Cursors.WaitCursor
                AppState.StatusCode = 0
                LegendPanel.Visible = True
                LegendPanel.Refresh()

                ' The shared MainForm2 is used as a progress window. Only the header, message and
                ' progress indicator are shown. Show() is modeless, so ImportDatasets runs while
                ' the window stays up, and Refresh paints it before the UI thread becomes busy.
                FormHost.Forms.MainForm2.Text = AppState.Messages(1064)
                FormHost.Forms.MainForm2.HeaderLabel.Text = AppState.Messages(407)
                FormHost.Forms.MainForm2.MessageLabel.Text = AppState.Messages(819)
                FormHost.Forms.MainForm2.HeaderLabel.Visible = True
                FormHost.Forms.MainForm2.MessageLabel.Visible = True
                FormHost.Forms.MainForm2.InfoLabel.Visible = False
                FormHost.Forms.MainForm2.FirstOption.Visible = False
                FormHost.Forms.MainForm2.SecondOption.Visible = False
                FormHost.Forms.MainForm2.ThirdOption.Visible = False
                FormHost.Forms.MainForm2.OkButton.Visible = False
                FormHost.Forms.MainForm2.ProgressIndicator.Visible = True
                FormHost.Forms.MainForm2.Show()
                FormHost.Forms.MainForm2.Refresh()

                DataImportModule.ImportDatasets()

                FormHost.Forms.MainForm2.Close()

                AppState.ProbePath = StringTable2.GetString(858332612)
                ' found receives the scalar result. Below 3, a message appears and ReadMode is set
                ' to 234. Because this assignment comes before the 134 test, a ReadMode of 134
                ' combined with found = 2 still ends up in the table-drop branch.
                AppState.QueryScalar(AppState.ProbePath, found)
                If found < 3 Then
                    MsgBox(StringTable2.GetString(858362179))
                    AppState.ReadMode = 234
                End If

                ' A ReadMode of 134 ends the step without dropping anything.
                If AppState.ReadMode = 134 Then
                    AppState.ReadMode = 0
                    Exit Sub
                End If

                ' Six tables are dropped, and TaskCode and ReadMode are cleared so no later step
                ' sees a partial import.
                If AppState.ReadMode = 234 Then
                    AppState.DropTable(StringTable2.GetString(858362119))
                    AppState.DropTable(StringTable2.GetString(858406747))
                    AppState.DropTable(StringTable2.GetString(858362141))
                    AppState.DropTable(StringTable2.GetString(858362359))
                    AppState.DropTable(StringTable2.GetString(858401780))
                    AppState.DropTable(StringTable2.GetString(858362318))
                    AppState.TaskCode = 0
                    AppState.ReadMode = 0
                    Exit Sub
                End If

                Cursor.Current = Cursors.Default
                AppState.IsRefreshing = False
                ' The viewer opens minimized as a modal dialog, with the default cursor back and
                ' IsRefreshing false.
                viewer = New MainForm9
                viewer.WindowState = FormWindowState.Minimized
                ' IsRefreshing is true only for the duration of the RefreshForm call.
                viewer.ShowDialog(Me)
                WindowState = FormWindowState.Maximized
                AppState.IsRefreshing = True
                RefreshForm()
                AppState.IsRefreshing = False
                ' This exit skips the final re-enable, so allow_keyb_shortcut stays false after
                ' this path.
                Exit Sub

            Case 5
                ' EntryMode 3 and the ekz(20) value are set for AddEntryDialog to read, and both
                ' are reset when it closes.
                AppState.EntryMode = 3
                AppState.ekz(20) = StringTable2.GetString(858362280)
                addDialog = New AddEntryDialog
                addDialog.ShowDialog(Me)
                ' ekz(20) is cleared after the dialog because the builder step builds its
                ' folder path from that slot.
                AppState.ekz(20) = String.Empty
                AppState.EntryMode = 0

            Case 6
                AppState.ResetState()
                AppState.allow_keyb_shortcut = False
                ' MainForm6 runs modally on a reset state, and the main form is maximized again
                ' afterward.
                form6 = New MainForm6
                form6.ShowDialog(Me)
                WindowState = FormWindowState.Maximized

        End Select

        ' Only cases that finish without Exit Sub reach this line.
        AppState.allow_keyb_shortcut = True

    End Sub

    ''' <summary>
    ''' Sets StartupState and then follows one of three branches. An unregistered copy gets ReadMode
    ''' 1 with no dialog. A registered copy with StartupState above 0 sees the three-option
    ''' MainForm2. When StartupState is 0 or less, ReadMode stays 0 and ekz(1) keeps its earlier
    ''' value. title is only read.
    ''' </summary>
    Private Sub ShowItemDialog(ByRef title As String)
        AppState.StartupState = DataImportModule.ResolveStartupState()
        ' ExitCode and ReadMode are cleared here so the ExitCode = 3 and ReadMode = 3 checks after
        ' this dialog see only this run's result.
        AppState.ExitCode = 0
        AppState.ReadMode = 0
        Dim dialog As MainForm2

        ' An unregistered copy never sees the choice dialog. It gets ReadMode 1 and an empty
        ' ekz(1), so data loading is skipped.
        If Not AppState.IsRegistered Then
            AppState.ReadMode = 1
            AppState.ekz(1) = String.Empty
        ElseIf AppState.StartupState > 0 Then
            ' The dialog offers three choices, and its result comes back through ReadMode. For
            ' example, ReadMode 2 selects loading and ReadMode 3 cancels.
            dialog = New MainForm2
            dialog.Text = title
            dialog.HeaderLabel.Visible = False
            dialog.MessageLabel.Text = AppState.Messages(841)
            dialog.MessageLabel.Visible = True
            dialog.InfoLabel.Visible = False
            dialog.FirstOption.Text = StringTable2.GetString(858402430)
            dialog.SecondOption.Text = AppState.Messages(982)
            dialog.ThirdOption.Text = AppState.Messages(1255)
            dialog.FirstOption.Visible = True
            dialog.SecondOption.Visible = True
            dialog.ThirdOption.Visible = True
            dialog.OkButton.Visible = True
            dialog.ProgressIndicator.Visible = False
            dialog.ShowDialog(Me)
            ' TlFname is overwritten after every choice the dialog returns, including the cancel
            ' case handled below.
            AppState.TlFname = StringTable2.GetString(858362295)

            ' A ReadMode of 3 leaves before LegendPanel is hidden. This closes the shared FormHost
            ' instance of MainForm2, not the local dialog.
            If AppState.ReadMode = 3 Then
                FormHost.Forms.MainForm2.Close()
                Exit Sub
            End If

            ' ReadMode 2 stores the marker that OnStepSelected compares ekz(1) against before it
            ' loads data.
            If AppState.ReadMode = 2 Then
                AppState.ekz(1) = StringTable2.GetString(858424813)
            End If
        End If

        ' Every branch except the ReadMode 3 exit hides LegendPanel.
        LegendPanel.Visible = False
    End Sub

    ''' <summary>
    ''' Handles LegendLabel clicks with the same guards as OnStepSelected. The first test uses
    ''' &lt;&gt; 1, so a FormNumber of 0 with no ResultText shows the message here. Nothing in this
    ''' handler sets allow_keyb_shortcut back to True.
    ''' </summary>
    Private Sub OnActionClicked(ByVal sender As Object, ByVal e As EventArgs) Handles LegendLabel.Click

        If AppState.FormNumber <> 1 And AppState.FormNumber <> 5 And AppState.ResultText = String.Empty Then
            MsgBox(StringTable2.GetString(858362213))
            Exit Sub
        End If

        If AppState._configLoaded And Not IsConfigValid() Then
            MsgBox(StringTable2.GetString(858361256))
            Exit Sub
        End If

        ' Form 5 with no open result goes straight to an empty ConfigForm, before the wait cursor
        ' and the session reset.
        If AppState.ResultText = String.Empty And AppState.FormNumber = 5 Then
            AppState.ResetState()
            AppState.allow_keyb_shortcut = False
            AppState.CsvBuffer = String.Empty
            AppState.IsEditing = True
            Dim config As New ConfigForm
            config.ShowDialog(Me)
            WindowState = FormWindowState.Maximized
            AppState.IsEditing = False
            AppState.PlzRefresh()
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        ' Every form except 1 resets the session here, which includes form 5, unlike in
        ' OnStepSelected.
        If AppState.FormNumber <> 1 Then DataImportModule.ResetSession()

        Select Case AppState.FormNumber

            Case 1
                ' HasError becomes true only when there is no pending check, no verification and
                ' no loaded config. In that case the label shows message 1177.
                If Not AppState.PendingCheck And Not AppState.IsVerified Then
                    If Not AppState._configLoaded Then
                        AppState.HasError = True
                        GetLabel21.Text = AppState.Messages(1177)
                        GetLabel21.Refresh()
                    Else
                        AppState.HasError = False
                    End If
                Else
                    AppState.HasError = False
                End If

                Cursor.Current = Cursors.WaitCursor
                AppState.ResetState()
                AppState.ReadMode = 0

                ' The working folder under the user's Documents must exist. If it does not, a
                ' message names the Documents path and the step stops.
                Dim folder As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & StringTable2.GetString(858362245)
                Dim folderExists As Boolean = Directory.Exists(folder)
                If Not folderExists Then
                    MsgBox(StringTable2.GetString(858361955) & Environment.GetFolderPath(Environment.SpecialFolder.Personal) & StringTable2.GetString(858361896))
                    Exit Sub
                End If

                AppState.FromDemo = False
                ' The demo dialog signals a choice with ReadMode 55. Any other value ends the
                ' step.
                Dim demo As New GalleFen.FormTabDemo
                demo.ShowDialog()
                If AppState.ReadMode <> 55 Then
                    AppState.ReadMode = 0
                    Exit Sub
                End If
                AppState.ReadMode = 0

                ' The upper-cased ekz(19) maps to LanguageChoice 1 to 6. Text that matches none of
                ' them leaves LanguageChoice unchanged.
                Select Case UCase(AppState.ekz(19))
                    Case StringTable2.GetString(858351330)
                        AppState.LanguageChoice = 1
                    Case StringTable2.GetString(858351305)
                        AppState.LanguageChoice = 2
                    Case StringTable2.GetString(858351358)
                        AppState.LanguageChoice = 3
                    Case StringTable2.GetString(858351340)
                        AppState.LanguageChoice = 4
                    Case StringTable2.GetString(858361886)
                        AppState.LanguageChoice = 5
                    Case StringTable2.GetString(858362094)
                        AppState.LanguageChoice = 6
                End Select

                ' FilePath is built from a per-language subpath plus the ekz(20) file name. A
                ' LanguageChoice outside 1 to 6 leaves FilePath as it was.
                folder = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & StringTable2.GetString(858362104)
                Select Case AppState.LanguageChoice
                    Case 1
                        AppState.FilePath = folder & StringTable2.GetString(858362062) & AppState.ekz(20)
                    Case 2
                        AppState.FilePath = folder & StringTable2.GetString(858362078) & AppState.ekz(20)
                    Case 3
                        AppState.FilePath = folder & StringTable2.GetString(858362030) & AppState.ekz(20)
                    Case 4
                        AppState.FilePath = folder & StringTable2.GetString(858362046) & AppState.ekz(20)
                    Case 5
                        AppState.FilePath = folder & StringTable2.GetString(858361998) & AppState.ekz(20)
                    Case 6
                        AppState.FilePath = folder & StringTable2.GetString(858362014) & AppState.ekz(20)
                End Select

                ' Both slots are cleared once they are used, so the builder step does not pick up
                ' this value.
                AppState.ekz(19) = String.Empty
                AppState.ekz(20) = String.Empty

                If Not File.Exists(AppState.FilePath) Then
                    MsgBox(StringTable2.GetString(858362734) & AppState.FilePath)
                    Exit Sub
                End If

                ' dbPath replaces the last 4 characters of FilePath with another suffix. For
                ' example, "notes.txt" becomes "notes" followed by that suffix.
                Dim dbPath As String = Strings.Left(AppState.FilePath, Len(AppState.FilePath) - 4) & StringTable2.GetString(858363910)
                If File.Exists(dbPath) Then
                    ' The database that is currently open as ResultText cannot be deleted.
                    If dbPath = AppState.ResultText Then
                        MsgBox(StringTable2.GetString(858369374) & dbPath & StringTable2.GetString(858369343))
                        Exit Sub
                    End If
                    Dim answer As Integer
                    ' DefaultButton2 makes No the default choice. Answering No keeps the existing
                    ' database and skips the import.
                    answer = MsgBox(StringTable2.GetString(858362709) & dbPath & StringTable2.GetString(858362665), MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2, StringTable2.GetString(858396743))
                    If answer = MsgBoxResult.No Then Exit Sub

                    ' The statement runs against dbPath before the database and its backup file,
                    ' which shares dbPath's stem, are removed.
                    AppState.ExecuteSqlStatement(dbPath)
                    Dim target As String = dbPath
                    AppState.RemoveFile(target)
                    Dim backupPath As String = Strings.Left(dbPath, Len(dbPath) - 4) & StringTable2.GetString(858362849)
                    target = backupPath
                    AppState.RemoveFile(target)

                    Dim listPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & StringTable2.GetString(858364742)
                    Dim line As String = String.Empty
                    ' The reader still holds the list file open, so it is closed before
                    ' File.ReadAllLines and File.WriteAllLines reopen the same path. If no line
                    ' starts with dbPath's file name, lineIndex stays 0 and the first line of the
                    ' list is the one removed.
                    Dim reader As New StreamReader(listPath)
                    Dim index As Integer = 0
                    Dim lineIndex As Integer = 0
                    Do While reader.Peek() <> -1
                        line = reader.ReadLine()
                        If Strings.Left(line, Len(Path.GetFileName(dbPath))) = Path.GetFileName(dbPath) Then
                            lineIndex = index
                            Exit Do
                        End If
                        index += 1
                    Loop
                    reader.Close()
                    reader.Dispose()

                    ' The matching line is removed and the list is written back. Then the grid row
                    ' is removed and the grid reloaded. This path ends without importing.
                    Dim lines As New List(Of String)(File.ReadAllLines(listPath))
                    lines.RemoveAt(lineIndex)
                    File.WriteAllLines(listPath, lines.ToArray())
                    ResultsGrid.Rows.Remove(ResultsGrid.CurrentRow)
                    ReloadRecordGrid()
                    Exit Sub
                End If

                ' The name without its last 4 characters is limited to 25 characters. For example,
                ' a 26-character name is refused.
                Dim nameOnly As String = Path.GetFileName(AppState.FilePath)
                nameOnly = Strings.Left(nameOnly, Len(nameOnly) - 4)
                If Len(nameOnly) > 25 Then
                    MsgBox(nameOnly & StringTable2.GetString(858362864))
                    Exit Sub
                End If

                ' FindInvalidChars sets HasInvalidChar through its argument, and the message lists
                ' InvalidChars.
                AppState.HasInvalidChar = False
                AppState.InvalidChars = StringTable2.GetString(858362785)
                AppState.FindInvalidChars(nameOnly, AppState.InvalidChars, AppState.HasInvalidChar)
                If AppState.HasInvalidChar Then
                    MsgBox(nameOnly & StringTable2.GetString(858362793) & AppState.InvalidChars & StringTable2.GetString(858405935))
                    Exit Sub
                End If

                ' Each test runs on its own, so when several markers appear in the path, the last
                ' match decides LanguageId. Every match clears LanguageChoice.
                If InStr(AppState.FilePath, StringTable2.GetString(858362762)) > 0 Then
                    AppState.LanguageId = 1
                    AppState.LanguageChoice = 0
                End If
                If InStr(AppState.FilePath, StringTable2.GetString(858362772)) > 0 Then
                    AppState.LanguageId = 2
                    AppState.LanguageChoice = 0
                End If
                If InStr(AppState.FilePath, StringTable2.GetString(858362470)) > 0 Then
                    AppState.LanguageId = 3
                    AppState.LanguageChoice = 0
                End If
                If InStr(AppState.FilePath, StringTable2.GetString(858362480)) > 0 Then
                    AppState.LanguageId = 4
                    AppState.LanguageChoice = 0
                End If
                If InStr(AppState.FilePath, StringTable2.GetString(858362434)) > 0 Then
                    AppState.LanguageId = 5
                    AppState.LanguageChoice = 0
                End If
                If InStr(AppState.FilePath, StringTable2.GetString(858362444)) > 0 Then
                    AppState.LanguageId = 6
                    AppState.LanguageChoice = 0
                End If

                ' When no marker set LanguageId, the demo's LanguageChoice decides it. A value
                ' outside 1 to 6 gives 7. LanguageChoice always ends at 0.
                If AppState.LanguageId = 0 Then
                    Select Case AppState.LanguageChoice
                        Case 1
                            AppState.LanguageId = 1
                            AppState.LanguageChoice = 0
                        Case 2
                            AppState.LanguageId = 2
                            AppState.LanguageChoice = 0
                        Case 3
                            AppState.LanguageId = 3
                            AppState.LanguageChoice = 0
                        Case 4
                            AppState.LanguageId = 4
                            AppState.LanguageChoice = 0
                        Case 5
                            AppState.LanguageId = 5
                            AppState.LanguageChoice = 0
                        Case 6
                            AppState.LanguageId = 6
                            AppState.LanguageChoice = 0
                        Case Else
                            AppState.LanguageId = 7
                            AppState.LanguageChoice = 0
                    End Select
                End If

                If AppState.FilePath = String.Empty Then Exit Sub

                ' DirectoryInfo.Name gives the last path segment, and folderPath keeps everything
                ' before it, including the trailing separator. For example, "C:\a\b.txt" (10
                ' characters) gives "b.txt" (5) and "C:\a\".
                Dim fileName As String = New DirectoryInfo(AppState.FilePath).Name
                Dim nameLength As Integer = Len(fileName)
                Dim fullLength As String = CStr(Len(AppState.FilePath))
                Dim folderPath As String = Strings.Left(AppState.FilePath, CInt(CDbl(fullLength) - nameLength))

                ' As in OnStepSelected, a ReadMode of 999 after this call means the file was
                ' rejected.
                ValidateFileSize(fileName, folderPath)

                If AppState.ReadMode = 999 Then
                    AppState.ReadMode = 0
                    Exit Sub
                End If

                AppState.caller_module_name = 55
                AppState.TlFname = fileName

                RunImportPipeline(fileName, folderPath)

                ' Codes 999 and 3 from the pipeline are cleared so the next command does not see
                ' them.
                If AppState.ReadMode = 999 Or AppState.ReadMode = 3 Then
                    AppState.ReadMode = 0
                    Exit Sub
                End If

            Case 2
                AppState.ResetState()
                AppState.ProceedOk = True
                ' ApplyTierBySize takes the place of the dialog and tier steps of OnStepSelected.
                ' A cleared ProceedOk stops the step, and the caller code here is 1 rather than 2.
                DataImportModule.ApplyTierBySize()
                If Not AppState.ProceedOk Then Exit Sub
                AppState.caller_module_name = 1
                DataImportModule.ShowResults()
                RefreshForm()

            Case 3
                AppState.ResetState()
                AppState.ProceedOk = True
                ' This path keeps _isLocked false during setup, while OnStepSelected sets it to
                ' true.
                AppState._isLocked = False
                DataImportModule.RunSetupFlow()

                ' RunSetupFlow leaves elj at 99 when its calculation or setup workflow fails.
                If AppState.elj = 99 Then
                    AppState._isLocked = False
                    AppState.elj = 0
                    Exit Sub
                End If

                If Not AppState.ProceedOk Or AppState.ReadMode = 3 Then
                    AppState.ReadMode = 0
                    AppState._isLocked = False
                    Exit Sub
                End If

                ' A ReadMode of 1532 from setup hands control to OnFormLoad instead of
                ' opening the chart.
                If AppState.ReadMode = 1532 Then
                    AppState._isLocked = False
                    OnFormLoad(Me, New EventArgs())
                    Exit Sub
                End If

                AppState.allow_keyb_shortcut = False
                ' ReadMode is cleared before the chart so that the 69 test reflects only the
                ' chart's result.
                AppState.ReadMode = 0
                Dim chart As New ChartForm
                chart.ShowDialog(Me)
                If AppState.ReadMode = 69 Then
                    AppState._isLocked = False
                    Show()
                    AppState.PlzRefresh()
                    Exit Sub
                End If
                WindowState = FormWindowState.Maximized
                AppState.PlzRefresh()

            Case 4
                AppState.ResetState()
                ' This counts the rows for CurrentId. With fewer than 1, the message uses
                ' Messages(641) with its first letter kept and the rest lowercased. For example,
                ' "RECORDS" becomes "Records".
                AppState.ProbePath = StringTable2.GetString(858362462) & CStr(AppState.CurrentId) & StringTable2.GetString(858362536)
                AppState.ProbeLength = 0
                AppState.QueryRowCount(AppState.ProbePath, AppState.ProbeLength)
                If AppState.ProbeLength < 1 Then
                    MsgBox(StringTable2.GetString(858362515) & Strings.Left(AppState.Messages(641), 1) & LCase(Strings.Right(AppState.Messages(641), Len(AppState.Messages(641)) - 1)) & StringTable2.GetString(858393109))
                    AppState.ImportState = 0
                    Exit Sub
                End If

                AppState.StatusCode = 0
                AppState.ImportState = 2
                AppState.allow_keyb_shortcut = False

                ' An unregistered copy skips the path dialog and continues with SkipFilter on and
                ' ReadMode 2.
                If Not AppState.IsRegistered Then
                    AppState.SkipFilter = True
                    AppState.ReadMode = 2
                Else
                    Dim pathForm As PathDialog
                    pathForm = New PathDialog
                    FormHost.Forms.PathDialog.ShowDialog(Me)
                End If

                AppState.allow_keyb_shortcut = False

                ' A StatusCode of 15 after the path step ends the command and resets StatusCode
                ' and ImportState.
                If AppState.StatusCode = 15 Then
                    AppState.StatusCode = 0
                    AppState.ImportState = 0
                    Exit Sub
                End If

                ' A non-empty ekz(1) opens the selection dialog. ExitCode is zeroed first so that
                ' a 3 can only come from that dialog.
                If AppState.ekz(1) <> String.Empty Then
                    AppState.ExitCode = 0
                    ' ekz(1) is overwritten before the selection dialog, so its earlier
                    ' value only decides whether the dialog appears.
                    AppState.ekz(1) = StringTable2.GetString(858307832)
                    FormHost.Forms.SelectionDialog.ShowDialog(Me)
                    LegendPanel.Visible = True
                    LegendPanel.Refresh()
                    If AppState.ExitCode = 3 Then
                        AppState.ExitCode = 0
                        AppState.ImportState = 0
                        Exit Sub
                    End If

                    ' Single quotes in ekz(3) are doubled before it is placed in the query. For
                    ' example, O'Brien becomes O''Brien. Fewer than 10 rows ends the step, and Str
                    ' adds a leading space to the count in the message.
                    AppState.ProbePath = StringTable2.GetString(858327320) & AppState.ekz(2) & StringTable2.GetString(858315267) & Replace(AppState.ekz(3), "'", "''") & StringTable2.GetString(858327051)
                    AppState.ProbeLength = 0
                    AppState.QueryRowCount(AppState.ProbePath, AppState.ProbeLength)
                    If AppState.ProbeLength < 10 Then
                        MsgBox(StringTable2.GetString(858464935) & UCase(AppState.ekz(3)) & StringTable2.GetString(858327284) & AppState.Messages(672) & StringTable2.GetString(858327232) & Str(AppState.ProbeLength) & StringTable2.GetString(858327246) & AppState.Messages(542), MsgBoxStyle.Exclamation, StringTable2.GetString(858396743))
                        AppState.ImportState = 0
                        Exit Sub
                    End If
                End If

                AppState.TaskCode = 0
                AppState.IsCancelled = False
                AppState.ProbePath = StringTable2.GetString(858363210)
                AppState.ProbeLength = 0
                ' A scalar of 10,000 or more turns SkipFilter off. Below that, SkipFilter keeps
                ' its value, which stays true for an unregistered copy.
                AppState.QueryScalar(AppState.ProbePath, AppState.ProbeLength)
                If AppState.ProbeLength >= 10000 Then
                    AppState.SkipFilter = False
                End If

                AppState.FromDemo = True
                AppState.ImportState = 2
                AppState.allow_keyb_shortcut = False
                AppState.ReadMode = 0
                AppState.IsDirty = False
                Cursor.Current = Cursors.WaitCursor
                ' The gallery opens minimized as a modal dialog. RefreshForm runs both before and
                ' after the form is maximized again, and ImportState returns to 0.
                Dim gallery As New GalleryForm
                gallery.WindowState = FormWindowState.Minimized
                gallery.ShowDialog(Me)
                RefreshForm()
                WindowState = FormWindowState.Maximized
                AppState.ImportState = 0
                AppState.PlzRefresh()
                RefreshForm()

            Case 5
                AppState.ResetState()
                ' A CSV file is read next to the open result only when its size is strictly
                ' between 100 and 10,500,000 bytes. Files outside that range give ConfigForm an
                ' empty buffer. The file is read as UTF-8, and the buffer is cleared once the form
                ' closes.
                If AppState.ResultText <> String.Empty Then
                    Dim csvPath As String = Strings.Left(AppState.ResultText, Len(AppState.ResultText) - 4) & StringTable2.GetString(858469974)
                    If File.Exists(csvPath) Then
                        Dim info As New FileInfo(csvPath)
                        Dim size As Long = info.Length
                        If size < 10500000 And size > 100 Then
                            Using csvReader As New StreamReader(csvPath, System.Text.Encoding.UTF8)
                                AppState.CsvBuffer = csvReader.ReadToEnd()
                            End Using
                        Else
                            AppState.CsvBuffer = String.Empty
                        End If
                        AppState.allow_keyb_shortcut = False
                        AppState.IsEditing = True
                        Dim config As New ConfigForm
                        config.ShowDialog(Me)
                        WindowState = FormWindowState.Maximized
                        AppState.IsEditing = False
                        AppState.CsvBuffer = String.Empty
                    Else
                        AppState.allow_keyb_shortcut = False
                        AppState.CsvBuffer = String.Empty
                        AppState.IsEditing = True
                        Dim config As New ConfigForm
                        config.ShowDialog(Me)
                        WindowState = FormWindowState.Maximized
                        AppState.IsEditing = False
                    End If
                Else
                    AppState.allow_keyb_shortcut = False
                    AppState.CsvBuffer = String.Empty
                    AppState.IsEditing = True
                    Dim config As New ConfigForm
                    config.ShowDialog(Me)
                    WindowState = FormWindowState.Maximized
                    AppState.IsEditing = False
                End If
                AppState.PlzRefresh()

            Case 6
                AppState.ResetState()
                AppState.allow_keyb_shortcut = False
                ' The export form runs modally on a reset state, and no flags are read after it
                ' closes.
                Dim exportForm As New ExportForm
                exportForm.ShowDialog(Me)

        End Select

    End Sub

#End Region

End Class
