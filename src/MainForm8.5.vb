' Runs one of six commands, chosen by AppState.FormNumber, when the label is clicked: opening and
' registering a data file, building a dictionary and running the import behind a progress window,
' opening MainForm7, running a clustering analysis and showing its results, adding an entry, or
' showing the configuration form. The branches communicate with this form's dialogs and with
' DataImportModule only through shared AppState fields, and dialogs report their outcome by
' setting fields such as ReportOR, StopRecursion or ClusteringChoice before they return. Size
' checks call AppState.MeasureLines, MeasureWords or MeasureEntries, whose second argument the
' code reads back afterwards as a count.
Imports System.IO
Imports System.Data.SqlClient

Partial Friend NotInheritable Class MainForm8
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' The parameter named e receives the sender and eg the event arguments; neither is read.
  ''' </summary>
  Private Sub HandleMainMenuClick(e As Object, eg As EventArgs) Handles SelectLabel.Click

    ' And does not short-circuit, so IsConfigValid is called even when _configLoaded is False. The
    ' check comes before the session reset, so an invalid configuration leaves the current session
    ' untouched.
    If AppState._configLoaded And Not IsConfigValid() Then MsgBox(StringTable2.GetString(858361256), MsgBoxStyle.OkOnly) : Exit Sub
    ' Every command except 1 resets the previous session, and only when ResultText holds
    ' something. Command 1 replaces ResultText itself further down.
    If (AppState.FormNumber <> 1) And (AppState.ResultText <> String.Empty) Then DataImportModule.ResetSession()
    Cursor.Current = Cursors.WaitCursor
    Select Case AppState.FormNumber
      Case 1
        Dim initial As String = StringTable2.GetString(858363976), extension As String = StringTable2.GetString(858363936)
        ' An empty return is treated as a cancel: a message is shown and the handler exits,
        ' leaving ResultText as it was.
        Dim selected As String = AppState.OpenFile(initial, extension)

        If selected = String.Empty Then : MsgBox(StringTable2.GetString(858339925)) : Exit Sub : End If
        AppState.ResultText = selected
        ' The base name is joined with the same suffix string that the extension test below
        ' compares with the last four characters of the path.
        Dim WorksheetOnly As String = Path.GetFileNameWithoutExtension(selected) + StringTable2.GetString(858363910)

        ' A file that is missing or fails the suffix test reaches the Exit Sub after the outer End
        ' If without any message, with ResultText already set to the selection.
        If File.Exists(AppState.ResultText) Then
          If Strings.Right(AppState.ResultText, 4) = StringTable2.GetString(858363910) Then
            ' titles is emptied before Change_Titles refills it, so no titles from a previously
            ' opened file remain.
            AppState.titles.Clear()
            DataImportModule.Write_MDB_Connection_String()
            AppState.ConnectionProvider = StringTable2.GetString(858350899)
            AppState.ConnectionOptions = StringTable2.GetString(858350861)
            ' The connection string is the concatenation of provider, options and source, and the
            ' source ends with the selected file's path.
            AppState.ConnectionSource = StringTable2.GetString(858363917) + AppState.ResultText
            AppState.Connection = New SqlConnection(AppState.ConnectionProvider + AppState.ConnectionOptions + AppState.ConnectionSource)

            ' With HasError set, the run continues only if the named file exists. Otherwise
            ' ResultText is cleared, and commands 2 and 3 then refuse to run until a file is
            ' opened again.
            If AppState.HasError Then
              If Not AppState.File_Exists(StringTable2.GetString(858364133)) Then
                AppState.Progression()
                AppState.ResultText = String.Empty
                MsgBox(AppState.Messages(516)) : Exit Sub
              End If
            End If
            ' ekz(20) holds this text only while the titles are built and is cleared after the
            ' labels update.
            AppState.ekz(20) = StringTable2.GetString(858364145)

            ' Change_Titles is called twice: this call takes the path, the edit target and the
            ' worksheet name, and the second one fills the two counters shown in the labels.
            AppState.Change_Titles(AppState.ResultText, AppState.currEdit, WorksheetOnly)
            ' A StopRecursion of 999 stops the branch, and Progression is still called before
            ' leaving.
            If AppState.StopRecursion = 999 Then AppState.Progression() : Exit Sub

            ' An ekw above 1 enables ActionLabel and disables HelpLabel. Values of 1 or less do
            ' the reverse.
            If AppState.ekw > 1 Then
              HelpLabel.Enabled = False : ActionLabel.Enabled = True
            Else
              HelpLabel.Enabled = True : ActionLabel.Enabled = False
            End If
            Dim Rows_Columns As Integer = 0 : Dim Rows_Only As Integer = 0
            AppState.Change_Titles(Rows_Columns, Rows_Only)
            ' Both labels share the same tail and differ only in their prefix. Str puts a leading
            ' space before non-negative numbers, so a count of 12 appears as " 12".
            VersionLabel.Text = UCase(AppState.Messages(1462)) + StringTable2.GetString(858364007) + Str(Rows_Columns) + StringTable2.GetString(858364016) + _countSuffix + StringTable2.GetString(858424601) + Str(Rows_Only) + StringTable2.GetString(858397353)
            GetLabel41().Text = _titleText + StringTable2.GetString(858364007) + Str(Rows_Columns) + StringTable2.GetString(858364016) + _countSuffix + StringTable2.GetString(858424601) + Str(Rows_Only) + StringTable2.GetString(858397353)
            VersionLabel.Refresh() : GetLabel41().Enabled = True : AppState.ekz(20) = String.Empty
            ' StopRecursion is checked again after the labels update, so a stop flagged during the
            ' second Change_Titles call still ends the branch before any files are probed.
            If AppState.StopRecursion = 999 Then AppState.Progression() : Exit Sub
            Dim UCWC As Integer = 0
            ' UCWC is set to 1 or 2 and then straight back to 0 before MeasureLines, so 0 is
            ' always what is passed in. The check below depends only on what MeasureLines leaves
            ' in UCWC, and when both files exist the second probe's result overwrites the first.
            If AppState.File_Exists(StringTable2.GetString(858364156)) Then UCWC = 1 : AppState.ProbePath = StringTable2.GetString(858506473) : UCWC = 0 : AppState.MeasureLines(AppState.ProbePath, UCWC)
            If AppState.File_Exists(StringTable2.GetString(858364111)) Then UCWC = 2 : AppState.ProbePath = StringTable2.GetString(858364071) : UCWC = 0 : AppState.MeasureLines(AppState.ProbePath, UCWC)
            ' When neither file exists UCWC stays 0, so the branch shows a message and stops. For
            ' example, a first probe leaving 5 and a missing second file give UCWC = 5, and the
            ' branch goes on.
            If UCWC < 1 Then MsgBox(StringTable2.GetString(858364048)) : AppState.Progression() : Exit Sub
            ' ProfileName is set before Initialize_Globals runs, and the corpus label right after
            ' shows it uppercased.
            AppState.CurrentFolder = AppState.ResultText : AppState.ProfileName = Path.GetFileNameWithoutExtension(selected)
            AppState.Initialize_Globals() : GetProvvCorpusLabel().Text = StringTable2.GetString(858364025) + UCase(AppState.ProfileName) + AppState.TitleSuffix
            ' CurrentFolder has just been set to the selected file's path, and
            ' DirectoryInfo.Exists is False for a path that names a file, so the fallback below
            ' replaces it whenever a file was selected.
            Dim ForStatistics As DirectoryInfo = New DirectoryInfo(AppState.CurrentFolder)
            ' When CurrentFolder is not an existing folder, the statistics folder becomes the selected
            ' file's parent folder plus a fixed suffix.
            If Not ForStatistics.Exists Then AppState.CurrentFolder = ForStatistics.Parent.FullName + StringTable2.GetString(858364798)
            Dim A1 As String = WorksheetOnly
            ' SS is a register file under My Documents. It is created empty when missing, so the
            ' StreamReader below can open it.
            Dim SS As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + StringTable2.GetString(858364742)

            If Not File.Exists(SS) Then File.Create(SS).Close()
            Dim ck As String = String.Empty

            Dim R As StreamReader = New StreamReader(SS)
            Dim index As Integer = 1, WhereInFile As Integer = 0
            ' WhereInFile keeps the one-based number of the first line starting with A1, and stays
            ' 0 when nothing matches.
            Do While R.Peek() <> -1
              ck = R.ReadLine()
              ' Only a prefix is compared, so a line that starts with A1 and continues with more
              ' characters also counts as a match.
              If Strings.Left(ck, Len(A1)) = A1 Then WhereInFile = index : Exit Do
              index += 1
            Loop
            ' The reader is closed before AppendAllText so the file is no longer held open when it
            ' is appended to.
            R.Close() : R.Dispose()

            ' An entry is appended only when WhereInFile is 0, that is when no line matches.
            If WhereInFile = 0 Then
              ' String.Format receives Environment.NewLine as its only argument, so the {0} of the
              ' closing piece becomes a line break; braces in the name and path are doubled to stay text.
              File.AppendAllText(SS, String.Format(WorksheetOnly.Replace("{", "{{").Replace("}", "}}") + StringTable2.GetString(858451712) + AppState.ResultText.Replace("{", "{{").Replace("}", "}}") + StringTable2.GetString(858364708), Environment.NewLine))
            End If

            ' Progression runs before the completion message, so whatever it updates is done
            ' before the user is told.
            AppState.Progression()

            MsgBox(StringTable2.GetString(858364722), MsgBoxStyle.OkOnly)

          End If
        End If : Exit Sub


      Case 2
        ' This command needs a file opened by command 1, which sets ResultText.
        If AppState.ResultText = String.Empty Then MsgBox(StringTable2.GetString(858362213)) : Exit Sub
        ' ReportOR is reset here, so a value of 15 further down can only come from the path
        ' dialog.
        AppState.EmptyGraphFolder() : AppState.ReportOR = 0
        AppState.Continuous_Variable_Thresholds = 3
        AppState.UsingDictionaryWin = False

        ' Outside advanced mode the dictionary choice is fixed at 1. In advanced mode the
        ' PathInput dialog is expected to set BestDictionary and ReportOR.
        If Not AppState.AdvancedMode Then
          AppState.BestDictionary = 1
        Else
          Dim BDIi As PathDialog = New PathDialog()
          FormHost.Forms.PathInput.ShowDialog(Me)
        End If

        AppState.UsingDictionaryWin = False

        ' A ReportOR of 15 is treated as a cancel, and the three fields are cleared so the next
        ' run starts from 0.
        If AppState.ReportOR = 15 Then AppState.ReportOR = 0 : AppState.Continuous_Variable_Thresholds = 0 : AppState.BestDictionary = 0 : Exit Sub
        ' These fields are reset before the dispatch, so a value of 1 or 881 seen later can only
        ' come from the steps run below.
        AppState.ForeignTermsLocation = 0 : AppState.ReportSA = 0 : AppState.ReadMode = 0

        Select Case AppState.BestDictionary

          ' Three limits are checked in order: a line count of at most 5000, a line count of at
          ' least ProgrammingMemory, and a word count of at most 3,000,000. For example, 6000
          ' lines fails the first check and the branch exits. Passing all three changes the choice
          ' to 3.
          Case 1
            AppState.ProbePath = StringTable2.GetString(858313944)
            AppState.ProbeLength = 0
            AppState.MeasureLines(AppState.ProbePath, AppState.ProbeLength)
            Dim TotalAvailableMemory As Long = AppState.ProbeLength
            Dim MaxSize As Integer = 5000

            If TotalAvailableMemory > MaxSize Then
              MsgBox(AppState.Messages(699) + CStr(MaxSize) + AppState.Messages(76), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title:=AppState.Messages(772) + Str(TotalAvailableMemory) + StringTable2.GetString(858447751))
              Exit Sub
            End If

            If TotalAvailableMemory < AppState.ProgrammingMemory Then
              MsgBox(AppState.Messages(706) + CStr(AppState.ProgrammingMemory) + AppState.Messages(76), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title:=StringTable2.GetString(858396743))
              Exit Sub
            End If

            AppState.ProbePath = StringTable2.GetString(858364927)
            AppState.ProbeLength = 0
            AppState.MeasureWords(AppState.ProbePath, AppState.ProbeLength)
            Dim MaxWords As Integer = 3000000
            TotalAvailableMemory = AppState.ProbeLength

            If TotalAvailableMemory > MaxWords Then
              MsgBox(AppState.Messages(644) + StringTable2.GetString(858364816) + Str(TotalAvailableMemory) + AppState.Messages(137) + StringTable2.GetString(858487285) + AppState.Messages(751) + StringTable2.GetString(858364830) + Str(3000000L) + StringTable2.GetString(858397869) + AppState.Messages(785), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title:=StringTable2.GetString(858396743))
              Exit Sub
            End If

            AppState.BestDictionary = 3

          Case 2
            ' Setting 0 here is later turned into 3 by the fallback after the Select.
            AppState.BestDictionary = 0
            DataImportModule.BuildLabelTable()

          ' Choice 3 is recorded as 5 and runs the data import straight away. If ImportDataFile
          ' sets ForeignTermsLocation to 1, which was reset to 0 just before, the progress window
          ' is closed and the handler exits without RunWithProgress.
          Case 3
            AppState.BestDictionary = 5
            AppState.ReportSA = 1
            AppState.ForeignTermsLocation = 0
            AppState.RecordStep(StringTable2.GetString(858435387))
            AppState.ProbePath = StringTable2.GetString(858364520)
            AppState.Introduce_Text(AppState.ProbePath)
            AppState.RecordStep(StringTable2.GetString(858435355))
            DataImportModule.ImportDataFile()

            If AppState.ForeignTermsLocation = 1 Then
              AppState.ProbePath = StringTable2.GetString(858364650)
              AppState.Introduce_Text(AppState.ProbePath)
              AppState.RecordStep(StringTable2.GetString(858435387))
              AppState.RecordStep(StringTable2.GetString(858434926))
              FormHost.Forms.Progress.Close()
              Cursor.Current = Cursors.Default
              Exit Sub
            End If

          Case 4
            ' StopRecursion is cleared first so that a value of 3 after the dialog can only mean
            ' the dialog was cancelled.
            AppState.StopRecursion = 0

            ' ekz(1) is preset so that the code after the dialog can tell whether the dialog
            ' changed it.
            AppState.ekz(1) = StringTable2.GetString(858428922)
            FormHost.Forms.TextBuilder.ShowDialog(Me)

            TextBuilderTitle.Visible = True : TextBuilderTitle.Refresh()
            If AppState.StopRecursion = 3 Then AppState.StopRecursion = 0 : AppState.Continuous_Variable_Thresholds = 0 : AppState.BestDictionary = 0 : Exit Sub
            ' The size limits apply only when ekz(2) differs from this string. Otherwise
            ' processing goes on without them.
            If AppState.ekz(2) <> StringTable2.GetString(858392959) Then
              ' While ekz(1) still holds the value written before the dialog, the probed path is
              ' built from ekz(2) and ekz(3). Otherwise a fixed path is probed.
              If AppState.ekz(1) = StringTable2.GetString(858428922) Then
                ' Single quotes in ekz(3) are doubled so the value stays one quoted literal inside
                ' the probe text: O'Neil becomes O''Neil.
                AppState.ProbePath = StringTable2.GetString(858364555) + AppState.ekz(2) + StringTable2.GetString(858365267) + _
                                     AppState.ekz(2) + StringTable2.GetString(858365385) + _
                                     AppState.ekz(2) + StringTable2.GetString(858315267) + Replace(AppState.ekz(3), "'", "''") + StringTable2.GetString(858392976)
              Else
                AppState.ProbePath = StringTable2.GetString(858364927)
              End If
              AppState.ProbeLength = 0
              AppState.MeasureWords(AppState.ProbePath, AppState.ProbeLength)
              Dim MaxWords As Integer = 3000000
              Dim TotalAvailableMemory As Long = AppState.ProbeLength

              ' Here the word limit is checked before the entry limits, the reverse of choice 1's
              ' order, and the entry count is taken from a probe built from ekz(2) and ekz(3).
              If TotalAvailableMemory > MaxWords Then
                MsgBox(AppState.Messages(644) + StringTable2.GetString(858364816) + Str(TotalAvailableMemory) + AppState.Messages(137) + StringTable2.GetString(858487285) + AppState.Messages(751), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title:=StringTable2.GetString(858396743))
                Exit Sub
              End If

              AppState.ProbePath = StringTable2.GetString(858365355) + AppState.ekz(2) + StringTable2.GetString(858315267) + Replace(AppState.ekz(3), "'", "''") + StringTable2.GetString(858327051)
              AppState.ProbeLength = 0
              AppState.MeasureEntries(AppState.ProbePath, AppState.ProbeLength)
              TotalAvailableMemory = AppState.ProbeLength
              Dim MaxSize As Integer = 5000

              If TotalAvailableMemory > MaxSize Then
                MsgBox(AppState.Messages(699) + CStr(MaxSize) + AppState.Messages(76), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title:=AppState.Messages(772) + Str(TotalAvailableMemory) + StringTable2.GetString(858447751))
                Exit Sub
              End If

              If TotalAvailableMemory < AppState.ProgrammingMemory Then
                MsgBox(AppState.Messages(706) + CStr(AppState.ProgrammingMemory) + AppState.Messages(76), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Title:=StringTable2.GetString(858396743))
                Exit Sub
              End If
            End If

        End Select 'BestDictionary

        ' Any choice below 1, such as the 0 from choice 2 or a value the dialog left at 0, becomes
        ' 3. Values of 3 and 5 are kept.
        If AppState.BestDictionary < 1 Then AppState.BestDictionary = 3
        TextBuilderTitle.Visible = True : TextBuilderTitle.Refresh()
        Cursor.Current = Cursors.WaitCursor
        ' The progress window is set up to show only the message and the progress indicator, with
        ' every option and the OK button hidden.
        FormHost.Forms.Progress.Text = AppState.Messages(1030)
        FormHost.Forms.Progress.HeaderLabel.Visible = False
        FormHost.Forms.Progress.MessageLabel.Text = UCase(AppState.Messages(219))
        FormHost.Forms.Progress.MessageLabel.Visible = True
        FormHost.Forms.Progress.InfoLabel.Visible = False
        FormHost.Forms.Progress.FirstOption.Visible = False
        FormHost.Forms.Progress.SecondOption.Visible = False
        FormHost.Forms.Progress.ThirdOption.Visible = False
        FormHost.Forms.Progress.OkButton.Visible = False
        FormHost.Forms.Progress.ProgressIndicator.Visible = True
        FormHost.Forms.Progress.Show()
        FormHost.Forms.Progress.Refresh()

        ' CurrentCommand is set to 3 before RunWithProgress is called.
        AppState.CurrentCommand = 3
        DataImportModule.RunWithProgress()
        FormHost.Forms.Progress.Close()
        ' ReadMode was reset to 0 before the dispatch, so 881 here can only come from the run. It
        ' skips RefreshForm and is cleared for the next time.
        If AppState.ReadMode = 881 Then Cursor.Current = Cursors.Default : AppState.ReadMode = 0 : Exit Sub
        RefreshForm()

      Case 3
        If AppState.ResultText = String.Empty Then MsgBox(StringTable2.GetString(858362213)) : Exit Sub
        AppState.UsingDictionaryWin = False
        AppState.AutomaticFileStoring = False

        ' MainForm7 opens minimized and modal. After it closes, this form is refreshed and
        ' maximized and CurrentCommand goes back to 0.
        Dim Form7 As MainForm7 = New MainForm7()
        Form7.WindowState = FormWindowState.Minimized
        Form7.ShowDialog(Me)
        RefreshForm()
        WindowState = FormWindowState.Maximized
        AppState.CurrentCommand = 0
        AppState.Progression()

      Case 4
        ' Only UnitIndex values 1 to 4 set a prefix. Any other value leaves Messaggio as Nothing,
        ' which + treats as an empty string, so the message starts with the shared text.
        Dim Messaggio As String
        Select Case AppState.UnitIndex
          Case 1
            Messaggio = StringTable2.GetString(858365094) + UCase(StringTable2.GetString(858365823))
          Case 2
            Messaggio = StringTable2.GetString(858365791) + UCase(StringTable2.GetString(858365899))
          Case 3
            Messaggio = StringTable2.GetString(858365865) + UCase(StringTable2.GetString(858365516))
          Case 4
            Messaggio = StringTable2.GetString(858365488) + UCase(StringTable2.GetString(858365661))
        End Select 'UnitIndex
        Messaggio = Messaggio + StringTable2.GetString(858365569) + Trim(AppState.Messages(166)) + StringTable2.GetString(858391109) + AppState.Messages(36) + StringTable2.GetString(858365581) + AppState.Messages(1579)
        Messaggio = Messaggio + StringTable2.GetString(858365569) + Trim(AppState.Messages(3)) + StringTable2.GetString(858391109) + AppState.Messages(24) + StringTable2.GetString(858391109) + AppState.Messages(30)

        ' The same message is shown whether no analysis type is chosen or the analysis is not
        ' ready.
        If AppState.AnalysisType < 1 Then MsgBox(Messaggio, MsgBoxStyle.OkOnly) : Exit Sub
        If Not AppState.AnalysisReady Then MsgBox(Messaggio, MsgBoxStyle.OkOnly) : Exit Sub

        ' Types 1 to 4 need at least 20 entries, and types 1 and 2 probe the same path. For
        ' example, 19 entries gives a message containing " 19" and the branch exits. Types of 5
        ' and above skip this check.
        If AppState.AnalysisType < 5 Then
          Select Case AppState.AnalysisType
            Case 1
              AppState.ProbePath = StringTable2.GetString(858411850)
            Case 2
              AppState.ProbePath = StringTable2.GetString(858411850)
            Case 3
              If AppState.ekz(11) <> StringTable2.GetString(858391274) Then
                AppState.ProbePath = StringTable2.GetString(858412031)
              Else
                AppState.ProbePath = StringTable2.GetString(858406822)
              End If
            Case 4
              AppState.ProbePath = StringTable2.GetString(858411937)
          End Select 'AnalysisType
          AppState.ProbeLength = 0
          AppState.MeasureEntries(AppState.ProbePath, AppState.ProbeLength)
          Dim ItemCount As Integer = CInt(AppState.ProbeLength)
          If ItemCount < 20 Then MsgBox(StringTable2.GetString(858411929) + Str(ItemCount) + StringTable2.GetString(858411639), MsgBoxStyle.OkOnly) : Exit Sub
        End If

        ' Outside advanced mode, types below 10 use method 2 with 3 levels when the probe finds at
        ' least 3 lines and 2 levels otherwise, while types of 10 and above use method 1 with 3
        ' levels. In advanced mode ConfirmDialog sets the choice, and a value below 1 cancels.
        If Not AppState.AdvancedMode Then
          If AppState.AnalysisType < 10 Then
            AppState.ClusteringChoice = 1
            AppState.ClusterMethod = 2
            AppState.ProbePath = StringTable2.GetString(858332612)
            AppState.ProbeLength = 0
            AppState.MeasureLines(AppState.ProbePath, AppState.ProbeLength)
            If AppState.ProbeLength >= 3 Then
              AppState.ClusterLevels = 3
            Else
              AppState.ClusterLevels = 2
            End If
          Else
            AppState.ClusteringChoice = 1 : AppState.ClusterMethod = 1 : AppState.ClusterLevels = 3
          End If
        Else
          AppState.UsingDictionaryWin = False
          Dim Confirm As ConfirmDialog = New ConfirmDialog()
          Confirm.ShowDialog(Me)
          AppState.UsingDictionaryWin = False
          If AppState.ClusteringChoice < 1 Then Exit Sub
        End If

        AppState.StopRecursion = 0
        If AppState.ClusteringChoice <> 0 Then
          AppState.StopRequested = False
          FormHost.Forms.Progress.Text = AppState.Messages(1082)
          FormHost.Forms.Progress.HeaderLabel.Visible = False
          FormHost.Forms.Progress.MessageLabel.Text = AppState.Messages(424)
          FormHost.Forms.Progress.MessageLabel.Visible = True
          FormHost.Forms.Progress.InfoLabel.Visible = False
          FormHost.Forms.Progress.FirstOption.Visible = False
          FormHost.Forms.Progress.SecondOption.Visible = False
          FormHost.Forms.Progress.ThirdOption.Visible = False
          FormHost.Forms.Progress.OkButton.Visible = False
          FormHost.Forms.Progress.ProgressIndicator.Visible = True
          FormHost.Forms.Progress.Show()
          FormHost.Forms.Progress.Refresh()
          Cursor.Current = Cursors.WaitCursor

          AppState.RecordStep(StringTable2.GetString(858411594))
          ' For types other than 1, 2, 3, 4 and 10, ProbePath keeps whatever value it had before
          ' and is passed on unchanged to Introduce_Text.
          If AppState.AnalysisType = 1 Then AppState.ProbePath = StringTable2.GetString(858411613)
          If AppState.AnalysisType = 2 Then AppState.ProbePath = StringTable2.GetString(858411711)
          If AppState.AnalysisType = 3 Then AppState.ProbePath = StringTable2.GetString(858332589)
          If AppState.AnalysisType = 4 Then AppState.ProbePath = StringTable2.GetString(858412151)
          If AppState.AnalysisType = 10 Then AppState.ProbePath = StringTable2.GetString(858332407)
          AppState.Introduce_Text(AppState.ProbePath)

          ' New String(50) {} makes 51 slots, indexed 0 through 50.
          AppState.ClusterLabels = New String(50) {}
          ' ele starts as True so only RunClusterAnalysis can clear it. The progress
          ' window is closed on both outcomes.
          AppState.ele = True
          DataImportModule.RunClusterAnalysis()
          If Not AppState.ele Then FormHost.Forms.Progress.Close() : Exit Sub
          FormHost.Forms.Progress.Close()

          AppState.UsingDictionaryWin = False
          ' The results form is modal. Show and the maximized state restore this form after it
          ' closes.
          Dim Results As MainForm = New MainForm()
          Results.ShowDialog(Me)
          Show()
          WindowState = FormWindowState.Maximized
          AppState.UsingDictionaryWin = False
          AppState.Progression()
        End If

      Case 5
        ' EditMode 3 and ekz(20) hold only while AddEntryDialog is open and are reset right
        ' after.
        AppState.EditMode = 3
        AppState.ekz(20) = StringTable2.GetString(858365592)
        Dim AddEntry As AddEntryDialog = New AddEntryDialog()
        AddEntry.ShowDialog(Me)
        AppState.ekz(20) = String.Empty
        AppState.EditMode = 0

      Case 6
        AppState.EmptyGraphFolder()
        AppState.UsingDictionaryWin = False
        AppState.CsvBuffer = String.Empty
        ' ConfigOpen is True only while ConfigForm is open, and CsvBuffer is emptied beforehand so
        ' the form starts with no buffered text.
        AppState.ConfigOpen = True
        Dim Config As ConfigForm = New ConfigForm()
        Config.ShowDialog(Me)
        WindowState = FormWindowState.Maximized
        AppState.ConfigOpen = False
        AppState.Progression()

    End Select 'FormNumber
  End Sub
End Class
