Namespace GalleFen.Tests

    ''' <summary>
    ''' MainForm8, the main window: its start-up rules, its modes and the windows its options open.
    ''' </summary>
    Public Class MainForm8Tests

        Private Shared Function NewMainForm(unit As Short) As MainForm8
            AppState.Messages = Enumerable.Repeat("text", 2000).ToArray()
            AppState.UnitIndex = unit
            AppState.ResultText = String.Empty
            AppState._configLoaded = False
            Return New MainForm8()
        End Function

        Private Shared Sub ClickOn(target As Control)
            GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {EventArgs.Empty})
        End Sub

        ' Runs the action, closing each modal window it opens (after answer, when given, has acted on
        ' it); gives the class names of those windows.
        Private Shared Function OpenedBy(action As Action, Optional answer As Action(Of Form) = Nothing) As List(Of String)
            Dim opened As New List(Of String)
            Using closer As New Timer With {.Interval = 200}
                AddHandler closer.Tick, Sub()
                                            For Each f As Form In Application.OpenForms
                                                If f.Modal Then
                                                    opened.Add(f.GetType().Name)
                                                    If answer IsNot Nothing Then answer(f)
                                                    If Not f.IsDisposed AndAlso f.Visible Then f.Close()
                                                    Exit For
                                                End If
                                            Next
                                        End Sub
                closer.Start()
                action()
            End Using
            Return opened
        End Function

        ' As OpenedBy, answering the window through the button picked, which must close it.
        Private Shared Function ClosedThrough(action As Action, button As Func(Of Form, Button)) As List(Of String)
            Dim closed As Boolean
            Dim opened As List(Of String) = OpenedBy(action, Sub(f)
                                                                 button(f).PerformClick()
                                                                 closed = Not f.Visible
                                                             End Sub)
            Assert.True(closed)
            Return opened
        End Function

        ''' <summary>The analysis entry (FormNumber 4) counts the rows of the query of the chosen analysis
        ''' type before it goes on (fewer than 20 stop it), as the chart window's OK counts the same four
        ''' queries (MainForm9.7); with no server here the reader that counts is seen in the failure.</summary>
        <Fact>
        Public Sub AnalysisEntryCountsTheRowsOfTheTypeQuery()
            Try
                Using form As MainForm8 = NewMainForm(1)
                    AppState.FormNumber = 4 : AppState.AnalysisType = 4 : AppState.AnalysisReady = True
                    Dim handler As MethodInfo = GetType(MainForm8).GetMethod("HandleMainMenuClick", BindingFlags.NonPublic Or BindingFlags.Instance)
                    Assert.Contains("CountRows", FailureWithoutServer(Sub() handler.Invoke(form, New Object() {form, EventArgs.Empty})).StackTrace)
                    ' Type 5 skips that count and goes on to the clustering settings, whose line count is seen in the failure.
                    AppState.AnalysisType = 5
                    Assert.Contains("MeasureLines", FailureWithoutServer(Sub() handler.Invoke(form, New Object() {form, EventArgs.Empty})).StackTrace)
                    ' With no type chosen it only tells how to choose one.
                    AppState.AnalysisType = 0
                    Assert.Single(ShownBy(Sub() handler.Invoke(form, New Object() {form, EventArgs.Empty})))
                End Using
            Finally
                AppState.FormNumber = 0 : AppState.AnalysisType = 0 : AppState.AnalysisReady = False : AppState.ClusteringChoice = 0 : AppState.ClusterMethod = 0
            End Try
        End Sub

        <Fact>
        Public Sub StartUpOnFirstRunCreatesTheSoftwareKeyAndHoldsTheSingleInstanceLock()
            Dim keyName As String = StringTable2.GetString(858351714)
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(keyName, False)
            AppState.LanguageChanged = False
            Dim lockField As FieldInfo = GetType(MainForm8).GetField("_singleInstanceMutex", BindingFlags.NonPublic Or BindingFlags.Static)
            ' The load cannot run to its end here: the hidden registry root and culture names are
            ' ids in this repository. The rules before them have run by then; the failure's stack says where it stopped.
            Dim showStopped = Function(shown As MainForm8) As String
                                  Dim where As String = Nothing
                                  Dim stopped As Threading.ThreadExceptionEventHandler = Sub(s, e) where = If(where, e.Exception.StackTrace)
                                  AddHandler Application.ThreadException, stopped
                                  Try
                                      shown.Show()
                                  Catch ex As Exception
                                      where = If(where, ex.ToString())
                                  Finally
                                      RemoveHandler Application.ThreadException, stopped
                                  End Try
                                  Return where
                              End Function
            Using form As MainForm8 = NewMainForm(1)
                showStopped(form)
                Dim held As Threading.Mutex = CType(lockField.GetValue(Nothing), Threading.Mutex)
                Try
                    Assert.NotNull(Microsoft.Win32.Registry.CurrentUser.OpenSubKey(keyName))
                    Dim createdNew As Boolean
                    Using second As New Threading.Mutex(False, StringTable2.GetString(858352032), createdNew)
                        Assert.False(createdNew)
                    End Using
                Finally
                    held.ReleaseMutex() : held.Dispose() : lockField.SetValue(Nothing, Nothing)
                End Try
            End Using
            ' The language switch (MainForm8.4) sets LanguageChanged and runs the load again: the load takes
            ' no second lock, whose createdNew False in the same process would show the message and End.
            AppState.LanguageChanged = True
            Try
                Using form As MainForm8 = NewMainForm(1)
                    ' With the software key there now, the start goes through the trial check.
                    Assert.Contains("CheckTrialRegistry", showStopped(form))
                    Assert.Null(lockField.GetValue(Nothing))
                End Using
            Finally
                AppState.LanguageChanged = False
                Dim taken As Threading.Mutex = CType(lockField.GetValue(Nothing), Threading.Mutex)
                If taken IsNot Nothing Then taken.ReleaseMutex() : taken.Dispose() : lockField.SetValue(Nothing, Nothing)
            End Try
        End Sub

        <Fact>
        Public Sub ModeOneSetsItsCaptionsByUnitIndexAndMarksItsButton()
            Using form As MainForm8 = NewMainForm(2)
                ClickOn(form.GetButton15)   ' mode five marks its own button first; mode one puts it back
                ClickOn(form.GetLabMenu1Button)
                Assert.Equal(1, CInt(AppState.FormNumber))
                Assert.Equal(StringTable2.GetString(858354873), form.LegendLabel.Text)
                Assert.Equal(ContentAlignment.MiddleRight, form.GetLabMenu1Button.TextAlign)
                Assert.Equal(ContentAlignment.MiddleLeft, form.GetButton15.TextAlign)
                Assert.Equal(ContentAlignment.MiddleLeft, form.GetButton15.ImageAlign)   ' its image goes back too
                ' The help menu's first item starts at mode one too.
                ClickOn(form.GetButton14)
                form.TopMenu1Item1.PerformClick()
                Assert.Equal(1, CInt(AppState.FormNumber))
                Assert.Equal(ContentAlignment.MiddleRight, form.GetLabMenu1Button.TextAlign)
            End Using
        End Sub

        <Fact>
        Public Sub ModeFiveWithoutACorpusDisablesOnlyTheExportOption()
            Using form As MainForm8 = NewMainForm(1)
                ClickOn(form.GetButton15)
                Assert.Equal(5, CInt(AppState.FormNumber))
                Assert.False(form.ResetLabel.Enabled)
                Assert.True(form.LegendLabel.Enabled And form.ToggleLabel.Enabled And form.SelectLabel.Enabled And form.HoverLabel.Enabled)
                Assert.Equal(ContentAlignment.MiddleRight, form.GetButton15.TextAlign)
            End Using
        End Sub

        <Fact>
        Public Sub ModeSixWithoutACorpusLeavesOnlyTheFourthOption()
            Using form As MainForm8 = NewMainForm(1)
                ClickOn(form.GetButton14)
                Assert.Equal(6, CInt(AppState.FormNumber))
                Assert.Equal(ContentAlignment.MiddleRight, form.GetButton14.TextAlign)
                Assert.True(form.SelectLabel.Enabled)
                Assert.False(form.LegendLabel.Enabled Or form.ResetLabel.Enabled Or form.ToggleLabel.Enabled Or form.HoverLabel.Enabled)
                ' The fourth option opens the configuration window, without the text an earlier window left for it.
                AppState.CsvBuffer = "earlier text"
                Assert.Contains("ConfigForm", OpenedBy(Sub() ClickOn(form.SelectLabel)))
                Assert.Equal(String.Empty, AppState.CsvBuffer)
            End Using
        End Sub

        <Fact>
        Public Sub ModesTwoToFourWithoutACorpusWarnAndDisableEveryOption()
            Using form As MainForm8 = NewMainForm(1)
                Dim number As Integer = 2
                For Each mode As Control In {form.GetLabMenu2Button, form.GetLabMenu3Button(), form.GetLabMenu4Button}
                    ClickOn(form.GetLabMenu1Button)
                    Assert.Equal({"MessageBoxForm"}, OpenedBy(Sub() ClickOn(mode)).ToArray())
                    Assert.False(form.LegendLabel.Enabled Or form.ResetLabel.Enabled Or form.ToggleLabel.Enabled Or form.SelectLabel.Enabled Or form.HoverLabel.Enabled)
                    ' The mode is taken all the same: the options read it.
                    Assert.Equal(number, CInt(AppState.FormNumber)) : number += 1
                Next
                ' A fourth option left on by a corpus that a refused document pick then cleared only warns, as the other options do.
                For Each mode As Short In {2S, 3S}
                    AppState.FormNumber = mode : AppState.ResultText = String.Empty
                    form.SelectLabel.Enabled = True
                    Assert.Equal({StringTable2.GetString(858362213)}, ShownBy(Sub() ClickOn(form.SelectLabel)))
                    ' So does the option that runs the mode's step (ResetLabel), before it resets the session.
                    form.ResetLabel.Enabled = True
                    Assert.Equal({StringTable2.GetString(858362213)}, ShownBy(Sub() ClickOn(form.ResetLabel)))
                Next
                ' So do the first and fifth options of modes two to four, and their step option (ToggleLabel).
                For Each mode As Short In {2S, 3S, 4S}
                    AppState.FormNumber = mode : AppState.ResultText = String.Empty
                    form.HoverLabel.Enabled = True
                    Assert.Equal({StringTable2.GetString(858362213)}, ShownBy(Sub() ClickOn(form.HoverLabel)))
                    Assert.Equal({StringTable2.GetString(858362213)}, ShownBy(Sub() ClickOn(form.LegendLabel)))
                    Assert.Equal({StringTable2.GetString(858362213)}, ShownBy(Sub() ClickOn(form.ToggleLabel)))
                Next
                ' A licence configuration once loaded whose file is gone (none here) blocks the option before anything else.
                AppState._configLoaded = True
                Try
                    Assert.Equal({StringTable2.GetString(858361256)}, ShownBy(Sub() ClickOn(form.HoverLabel)))
                Finally
                    AppState._configLoaded = False
                End Try
            End Using
        End Sub

        <Fact>
        Public Sub KeyButtonWithoutAPendingCheckOnlyWarns()
            Using form As MainForm8 = NewMainForm(1)
                Dim saved As Boolean = AppState.HasError
                AppState.HasError = False : AppState.PendingCheck = False : AppState.IsVerified = False
                Try
                    Assert.Equal({StringTable2.GetText(858366619)}, ShownBy(Sub() form.KeyButton.PerformClick()))
                    Assert.Equal({StringTable2.GetText(858366619)}, ShownBy(Sub() form.GetMenuItem48.PerformClick()))
                Finally
                    AppState.HasError = saved
                End Try
            End Using
        End Sub

        ''' <summary>With neither key file (their names are ids here, so neither exists), the start-up licence check shows
        ''' the setup notice (SetupForm, which has no control box): its OK closes it, and the copy stays unregistered.</summary>
        <Fact>
        Public Sub LicenceCheckWithoutKeyFilesShowsTheSetupNoticeThatOkCloses()
            Dim saved As Boolean = AppState.HasError, completed As Boolean = AppState._setupCompleted
            Dim closedByOk As Boolean = False
            Try
                AppState.HasError = False   ' the export tests leave it set
                Dim opened = OpenedBy(Sub() AppState.CheckLicenseOnStartup(Nothing),
                                      Sub(f)
                                          Dim notice = TryCast(f, SetupForm)
                                          If notice Is Nothing Then Return
                                          notice.OkButton.PerformClick()
                                          closedByOk = Not notice.Visible
                                      End Sub)
                Assert.Equal({"SetupForm"}, opened.ToArray())
                Assert.True(closedByOk)
                Assert.True(AppState.HasError)
            Finally
                AppState.HasError = saved : AppState._setupCompleted = completed
            End Try
        End Sub

        ''' <summary>A theme button sets the theme it stands for, then saves it (the registry key name
        ''' is a hidden string Mono refuses, so the save is seen in the failure). The caption the
        ''' handler reads is set as the load sets it (MainForm8.2's unit block). A resize at the dark scheme keeps the
        ''' labels' own colours on the window's light background.</summary>
        <Fact>
        Public Sub ThemeButtonSetsItsThemeThenSavesIt()
            Using form As MainForm8 = NewMainForm(1)
                Dim savedDark As Boolean = AppState.DarkModeEnabled, savedTheme As Short = AppState.ThemeIndex
                AppState.EventsEnabled = True : AppState.ThemeIndex = 0
                form.Label3.Text = UCase(StringTable2.GetString(858352249))
                Try
                    AppState.EventsEnabled = False
                    ClickOn(form.GetRadioButton33)   ' with events off (as while the load sets the buttons) nothing is applied or saved
                    Assert.Equal(0S, AppState.ThemeIndex)
                    AppState.EventsEnabled = True
                    AppState.DarkModeEnabled = False
                    Dim failure = Assert.Throws(Of TargetInvocationException)(Sub() ClickOn(form.GetRadioButton33))
                    Assert.Contains("SetValue", failure.InnerException.StackTrace)
                    Assert.Equal(1S, AppState.ThemeIndex)
                    Assert.True(AppState.DarkModeEnabled)
                    AppState.DarkModeEnabled = False
                    Assert.Contains("SetValue", Assert.Throws(Of TargetInvocationException)(Sub() ClickOn(form.GetRadioButton34)).InnerException.StackTrace)
                    Assert.Equal(0S, AppState.ThemeIndex)
                    Assert.True(AppState.DarkModeEnabled)
                    Dim designed As Color = form.HoverLabel.ForeColor
                    AppState.ThemeIndex = 2 : form.Width += 40
                    Assert.Equal(designed, form.HoverLabel.ForeColor)
                Finally
                    AppState.EventsEnabled = False : AppState.DarkModeEnabled = savedDark : AppState.ThemeIndex = savedTheme
                End Try
            End Using
        End Sub

        <Fact>
        Public Sub LicenceTimerWithoutTheKeyFileLeavesTheCopyUnregistered()
            Using form As MainForm8 = NewMainForm(1)
                AppState.IsLicensed = True
                GetType(Timer).GetMethod("OnTick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.RefreshTimer, New Object() {EventArgs.Empty})
                Assert.False(AppState.IsLicensed)
                Assert.Equal(StringTable2.GetString(858367762), form.GetLabel21.Text)
                Assert.False(form.RefreshTimer.Enabled)
            End Using
        End Sub

        ''' <summary>The about item opens the about window, whose OK closes it.</summary>
        <Fact>
        Public Sub AboutItemOpensTheAboutWindow()
            Using form As MainForm8 = NewMainForm(1)
                Assert.Contains("AboutForm", ClosedThrough(Sub() form.SetMenuItem09.PerformClick(), Function(f) DirectCast(f, AboutForm).OkButton))
            End Using
        End Sub

        ''' <summary>The projects item opens the project grid, whose OK closes it; its back answer
        ''' (ReadMode 7115) is taken back once the grid closes.</summary>
        <Fact>
        Public Sub ProjectsItemOpensTheProjectGrid()
            Using form As MainForm8 = NewMainForm(1)
                Assert.Contains("FormSelGrid", ClosedThrough(Sub() form.TopMenu1Item2.PerformClick(), Function(f) DirectCast(f, FormSelGrid).OkButton))
                Assert.Contains("FormSelGrid", ClosedThrough(Sub() form.TopMenu1Item2.PerformClick(), Function(f) DirectCast(f, FormSelGrid).BackButton))
                Assert.Equal(0, CInt(AppState.ReadMode))
            End Using
        End Sub

        <Fact>
        Public Sub SegmenterOfModeFiveAndOwnCorpusAndBuilderOfModeOneOpenTheFirstLoadWindowForTheChosenFile()
            Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
            IO.Directory.CreateDirectory(folder)
            Dim corpus As String = IO.Path.Combine(folder, "corpus.txt")
            IO.File.WriteAllText(corpus, String.Join(Environment.NewLine, Enumerable.Repeat("some words of a text.", 400)))
            AppState.elr(1) = 40000 : AppState.elr(4) = 7 : AppState.CurrentFolder = Nothing : AppState.LanguageId = 0 : AppState.AnalysisMode = 0
            Try
                Using form As MainForm8 = NewMainForm(1)
                    ClickOn(form.GetButton15)
                    ' A demo pick refused after its language was read (MainForm8.6: the working document's dataset)
                    ' leaves that language's choice behind; the segmenter names its own.
                    AppState.LanguageChoice = 1
                    Dim shown As String = Nothing, afterMissing As String = Nothing, count As String = Nothing
                    Dim opened As List(Of String) = OpenedBy(Sub() ClickOn(form.HoverLabel),
                                                             Sub(f)
                                                                 Dim segmenter As FormSegmenter = TryCast(f, FormSegmenter)
                                                                 If segmenter IsNot Nothing Then
                                                                     ' A file that is not there is not taken: the window waits for another.
                                                                     AppState.FilePath = String.Empty
                                                                     segmenter.FileBox.Text = corpus & ".missing" : segmenter.OkButton.PerformClick()
                                                                     afterMissing = AppState.FilePath
                                                                     segmenter.FileBox.Text = corpus : segmenter.OkButton.PerformClick()
                                                                 End If
                                                                 If TypeOf f Is MainForm3 Then shown = DirectCast(f, MainForm3).NoteLabel.Text : count = DirectCast(f, MainForm3).StatusLabel.Text
                                                             End Sub)
                    Assert.Equal({"FormSegmenter", "MainForm3"}, opened.ToArray())
                    Assert.Equal(String.Empty, afterMissing)
                    ' The first-load window shows the corpus size in KB that MainForm8.10 measured
                    ' (Counters(1), its elr(1)): 400 lines of 21 characters and 399 line ends, 8.8 KB taken down to 8 whole KB.
                    Assert.Equal(" 8" & StringTable2.GetString(858769070), shown)
                    ' The other counts an earlier corpus left (elr(2) to elr(10)) are cleared by that measure: it shows none.
                    Assert.Equal(" 0", count)
                    ' The corpus folder, not the file, is left where the import reads it.
                    Assert.StartsWith(folder, AppState.CurrentFolder) : Assert.DoesNotContain("corpus.txt", AppState.CurrentFolder)
                    Assert.Equal("CORPUS.TXT", AppState.Tokens(3))
                    ' Closing the first-load window ends the import before its first step.
                    Assert.Null(form.ThumbnailPictureBox.Image)
                    Assert.Equal(0, CInt(AppState.ReadMode))
                    Assert.Equal(0, AppState.Counters(10))   ' the window's stop mark is taken back, so a later import does not stop on it
                    ' The segmenter's choice 7 settles the corpus language the import reads (LanguageId), as the
                    ' demo corpus option does (MainForm8.6), and leaves the analysis mode step 2 reads.
                    Assert.Equal(7, CInt(AppState.LanguageId))
                    Assert.Equal(0, CInt(AppState.AnalysisMode))
                    ' The segmenter closed with no answer (Alt+F4; it has no close box) opens nothing: the
                    ' earlier choice's segments are discarded with their count.
                    Assert.Equal({"FormSegmenter"}, OpenedBy(Sub() ClickOn(form.HoverLabel)).ToArray())
                    ' Its back button closes it the same way.
                    Assert.Equal({"FormSegmenter"}, ClosedThrough(Sub() ClickOn(form.HoverLabel), Function(f) DirectCast(f, FormSegmenter).BackButton).ToArray())
                    ' Mode one's own-corpus option asks for the file and its language in FormTabDemo and goes on the
                    ' same way; this later open in the session settles the language again from the new choice.
                    ClickOn(form.GetLabMenu1Button)
                    AppState.FilePath = String.Empty   ' the file is the one the dialog names, not one an earlier route left
                    opened = OpenedBy(Sub() ClickOn(form.ResetLabel),
                                      Sub(f)
                                          Dim demo As FormTabDemo = TryCast(f, FormTabDemo)
                                          If demo IsNot Nothing Then demo.FileBox.Text = corpus : demo.DemoCombo.SelectedIndex = 2 : demo.OkButton.PerformClick()
                                      End Sub)
                    Assert.Equal({"FormTabDemo", "MainForm3"}, opened.ToArray())
                    Assert.Equal(3, CInt(AppState.LanguageId))
                    ' The build option opens the corpus builder, whose corpus goes on to the first-load window; its
                    ' cancel leaves no stop code behind for the next step, as on the two routes above. The corpus's folder
                    ' becomes the current one, as its size is measured.
                    AppState.CurrentFolder = String.Empty
                    opened = OpenedBy(Sub() ClickOn(form.ToggleLabel),
                                      Sub(f)
                                          If TypeOf f Is FormBuilder Then AppState.FilePaths(19) = corpus : GetType(FormBuilder).GetMethod("ProcessFollowUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing)
                                          If TypeOf f Is MainForm3 Then ClickOn(DirectCast(f, MainForm3).ResetButton)
                                      End Sub)
                    Assert.Equal({"FormBuilder", "MainForm3"}, opened.ToArray())
                    Assert.StartsWith(AppState.ekz(20) & "858364798" & IO.Path.GetFileNameWithoutExtension(corpus), AppState.CurrentFolder)
                    Assert.Equal(0, CInt(AppState.ReadMode))
                    ' An empty corpus from the builder is refused by its size check: the import stops there, with no stop code left.
                    Dim empty As String = IO.Path.Combine(folder, "empty.txt")
                    IO.File.WriteAllText(empty, String.Empty)
                    opened = OpenedBy(Sub() ClickOn(form.ToggleLabel),
                                      Sub(f)
                                          If TypeOf f Is FormBuilder Then AppState.FilePaths(19) = empty : GetType(FormBuilder).GetMethod("ProcessFollowUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing)
                                      End Sub)
                    Assert.Equal({"FormBuilder", "MessageBoxForm"}, opened.ToArray())
                    Assert.Equal("CORPUS.TXT", AppState.Tokens(3))
                    Assert.Equal(0, CInt(AppState.ReadMode))
                    ' Mode one's own-corpus option refuses it at the same size check (MainForm8.7), with no stop code left either.
                    opened = OpenedBy(Sub() ClickOn(form.ResetLabel),
                                      Sub(f)
                                          If TypeOf f Is FormTabDemo Then DirectCast(f, FormTabDemo).FileBox.Text = empty : DirectCast(f, FormTabDemo).OkButton.PerformClick()
                                      End Sub)
                    Assert.Equal({"FormTabDemo", "MessageBoxForm"}, opened.ToArray())
                    Assert.Equal(0, CInt(AppState.ReadMode))
                End Using
            Finally
                AppState.LanguageId = 0 : AppState.ReadMode = 0
                IO.Directory.Delete(folder, True)
            End Try
        End Sub

        ''' <summary>Mode one's demo option asks before deleting the demo's existing dataset, but refuses it while
        ''' it is the working document, as the document list's delete does (MainForm8.8), with the same message.</summary>
        <Fact>
        Public Sub DemoOptionRefusesToDeleteTheWorkingDocument()
            Dim personal As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            Dim workFolder As String = personal & StringTable2.GetString(858362245)
            Dim made As Boolean = Not IO.Directory.Exists(workFolder)
            Dim corpus As String = personal & StringTable2.GetString(858362104) & StringTable2.GetString(858362062) & "demo.txt"
            Dim dataset As String = Strings.Left(corpus, Len(corpus) - 4) & StringTable2.GetString(858363910)
            IO.Directory.CreateDirectory(workFolder)
            IO.File.WriteAllText(corpus, "text") : IO.File.WriteAllText(dataset, "data")
            Try
                Using form As MainForm8 = NewMainForm(1)
                    AppState.FormNumber = 1 : AppState.ResultText = dataset   ' the demo's dataset is the working document
                    Dim shown As String = Nothing
                    OpenedBy(Sub() ClickOn(form.LegendLabel),
                             Sub(f)
                                 Dim demo As FormTabDemo = TryCast(f, FormTabDemo)
                                 If demo IsNot Nothing Then demo.FileBox.Text = "demo.txt" : demo.OkButton.PerformClick() : Return
                                 shown = CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                                 f.DialogResult = DialogResult.No
                             End Sub)
                    Assert.Equal(StringTable2.GetString(858369374) & dataset & StringTable2.GetString(858369343), shown)
                    Assert.True(IO.File.Exists(dataset))
                End Using
            Finally
                AppState.ResultText = String.Empty : AppState.FormNumber = 0
                IO.File.Delete(dataset) : IO.File.Delete(corpus)
                If made Then IO.Directory.Delete(workFolder)
            End Try
        End Sub

        ''' <summary>Mode one's demo option looks for the named corpus in the folder of the language picked in the demo
        ''' dialog, and names the path it did not find.</summary>
        <Fact>
        Public Sub DemoOptionLooksForTheCorpusInTheFolderOfThePickedLanguage()
            Dim personal As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            Dim workFolder As String = personal & StringTable2.GetString(858362245)
            Dim made As Boolean = Not IO.Directory.Exists(workFolder)
            IO.Directory.CreateDirectory(workFolder)
            Try
                Using form As MainForm8 = NewMainForm(1)
                    ClickOn(form.GetLabMenu1Button)
                    Dim folders As Integer() = {858362062, 858362078, 858362030, 858362046, 858361998, 858362014}
                    ' The first language's folder: CallerReadsTests.DemoCorpusChosenInMainFormEightIsLookedForInItsLanguageFolder.
                    For pick As Integer = 1 To 5
                        Dim shown As String = Nothing
                        OpenedBy(Sub() ClickOn(form.LegendLabel),
                                 Sub(f)
                                     Dim demo As FormTabDemo = TryCast(f, FormTabDemo)
                                     If demo IsNot Nothing Then demo.FileBox.Text = "missing.txt" : demo.DemoCombo.SelectedIndex = pick : demo.OkButton.PerformClick() : Return
                                     shown = CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                                 End Sub)
                        Assert.Equal(StringTable2.GetString(858362734) & personal & StringTable2.GetString(858362104) & StringTable2.GetString(folders(pick)) & "missing.txt", shown)
                        Assert.Equal(0, CInt(AppState.ReadMode))   ' the dialog's answer (55) is not left behind
                        Assert.Equal(String.Empty, AppState.ekz(19))   ' nor its language, which ExportForm and the map title read from ekz(19)
                    Next
                End Using
            Finally
                AppState.FormNumber = 0 : AppState.LanguageChoice = 0 : AppState.FilePath = String.Empty
                If made Then IO.Directory.Delete(workFolder)
            End Try
        End Sub

        ''' <summary>Mode one's demo option needs the work folder under the user's Personal folder: without it, it
        ''' names that Personal folder and stops before the demo dialog, leaving no earlier answer code behind.</summary>
        <Fact>
        Public Sub DemoOptionWithoutTheWorkFolderNamesThePersonalFolderAndStops()
            Dim personal As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            Assert.False(IO.Directory.Exists(personal & StringTable2.GetString(858362245)))
            Using form As MainForm8 = NewMainForm(1)
                ClickOn(form.GetLabMenu1Button)
                AppState.ReadMode = 55   ' an earlier demo dialog's answer
                Try
                    Assert.Equal({StringTable2.GetString(858361955) & personal & StringTable2.GetString(858361896)}, ShownBy(Sub() ClickOn(form.LegendLabel)))
                    Assert.Equal(0, CInt(AppState.ReadMode))
                Finally
                    AppState.ReadMode = 0 : AppState.FormNumber = 0
                End Try
            End Using
        End Sub

        ''' <summary>Mode one's data option asks for the dataset to open (its file filter is a hidden string Mono
        ''' refuses when the dialog's Filter is set, so the ask is seen in the failure).</summary>
        <Fact>
        Public Sub ModeOneDataOptionAsksForTheDatasetFile()
            Using form As MainForm8 = NewMainForm(1)
                ClickOn(form.GetLabMenu1Button)
                Dim failure = Assert.Throws(Of TargetInvocationException)(Sub() ClickOn(form.SelectLabel))
                Assert.Contains("OpenFile", failure.InnerException.StackTrace)
            End Using
        End Sub

        ''' <summary>Mode one's own-corpus dialog closed with no answer (Alt+F4; it has no close box) opens nothing, also
        ''' after an open refused past the dialog (the corpus's dataset was there) left its answer behind; its back button
        ''' closes it the same way.</summary>
        <Fact>
        Public Sub OwnCorpusDialogClosedWithoutAnswerOpensNothingAfterARefusedOpen()
            Dim corpus As String = IO.Path.Combine(IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName, "corpus.txt")
            Dim dataset As String = Strings.Left(corpus, Len(corpus) - 4) & StringTable2.GetString(858363910)
            IO.File.WriteAllText(corpus, String.Join(Environment.NewLine, Enumerable.Repeat("some words of a text", 400)))
            IO.File.WriteAllText(dataset, "data")
            Try
                Using form As MainForm8 = NewMainForm(1)
                    ClickOn(form.GetLabMenu1Button)
                    Assert.Equal({"FormTabDemo", "MessageBoxForm"}, OpenedBy(Sub() ClickOn(form.ResetLabel),
                                                                             Sub(f)
                                                                                 Dim demo As FormTabDemo = TryCast(f, FormTabDemo)
                                                                                 If demo IsNot Nothing Then demo.FileBox.Text = corpus : demo.OkButton.PerformClick()
                                                                             End Sub).ToArray())
                    IO.File.Delete(dataset)
                    Assert.Equal({"FormTabDemo"}, OpenedBy(Sub() ClickOn(form.ResetLabel)).ToArray())
                    ' The refused file is not kept to be opened later, nor the dialog's answer code.
                    Assert.Equal(String.Empty, AppState.FilePath)
                    Assert.Equal(0, CInt(AppState.ReadMode))
                    Assert.Equal({"FormTabDemo"}, ClosedThrough(Sub() ClickOn(form.ResetLabel), Function(f) DirectCast(f, FormTabDemo).BackButton).ToArray())
                End Using
            Finally
                AppState.ReadMode = 0 : AppState.FormNumber = 0 : AppState.LanguageId = 0
                IO.Directory.Delete(IO.Path.GetDirectoryName(corpus), True)
            End Try
        End Sub

        ''' <summary>The import's size check refuses a corpus over the 93.5 MB limit with ReadMode 999, as it
        ''' refuses an empty one, so the caller stops before the import; one of 5,000 bytes passes unasked.</summary>
        <Fact>
        Public Sub SizeCheckStopsTheImportOfACorpusOverTheLimit()
            Dim corpus As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
            Try
                Using file As New IO.FileStream(corpus, IO.FileMode.Create) : file.SetLength(93500001L) : End Using
                Using form As MainForm8 = NewMainForm(1)
                    AppState.FilePath = corpus : AppState.ReadMode = 0
                    Dim check As MethodInfo = GetType(MainForm8).GetMethod("ValidateFileSize", BindingFlags.NonPublic Or BindingFlags.Instance)
                    Assert.Single(ShownBy(Sub() check.Invoke(form, New Object() {IO.Path.GetFileName(corpus), IO.Path.GetTempPath()})))
                    Assert.Equal(999, CInt(AppState.ReadMode))
                    Using file As New IO.FileStream(corpus, IO.FileMode.Create) : file.SetLength(0L) : End Using
                    AppState.ReadMode = 0
                    Assert.Equal({StringTable2.GetString(858367033) & IO.Path.GetFileName(corpus) & StringTable2.GetString(858367002)}, ShownBy(Sub() check.Invoke(form, New Object() {IO.Path.GetFileName(corpus), IO.Path.GetTempPath()})))
                    Assert.Equal(999, CInt(AppState.ReadMode))
                    Using file As New IO.FileStream(corpus, IO.FileMode.Create) : file.SetLength(5000L) : End Using
                    AppState.ReadMode = 0
                    Assert.Empty(ShownBy(Sub() check.Invoke(form, New Object() {IO.Path.GetFileName(corpus), IO.Path.GetTempPath()})))
                    Assert.Equal(0, CInt(AppState.ReadMode))
                End Using
            Finally
                AppState.ReadMode = 0 : AppState.FilePath = String.Empty
                IO.File.Delete(corpus)
            End Try
        End Sub

        ''' <summary>The corpus opened needs a name of 3 to 25 characters: a shorter or a longer one is refused with its
        ''' own message before the other checks; 3 and 25 go on to them (here to the size of a file that is not there).
        ''' A name holding a forbidden character (the list is a hidden string, here its id's digits), even as its first,
        ''' is refused with the character named.</summary>
        <Fact>
        Public Sub CorpusNameOfThreeToTwentyFiveCharactersWithNoForbiddenOneGoesOn()
            Dim open As MethodInfo = GetType(MainForm8).GetMethod("ValidateAndOpenFile", BindingFlags.NonPublic Or BindingFlags.Instance)
            Using form As MainForm8 = NewMainForm(1)
                Try
                    For Each name In {"ab", "abc", New String("a"c, 25), New String("a"c, 26), "0bc"}
                        AppState.FilePath = IO.Path.Combine(IO.Path.GetTempPath(), name & ".txt")
                        Dim failure As Exception = Nothing
                        Dim shown As String() = ShownBy(Sub() failure = Record.Exception(Sub() open.Invoke(form, Nothing)))
                        If name.Length = 2 Then Assert.Equal({StringTable2.GetString(858363188)}, shown)
                        If name.Length = 26 Then Assert.Equal({StringTable2.GetString(858282521)}, shown)
                        If name = "0bc" Then Assert.Equal({StringTable2.GetString(858282534) & "0"}, shown) : Continue For
                        If name.Length = 3 OrElse name.Length = 25 Then Assert.Contains("CheckFileSize", failure.InnerException.StackTrace)
                    Next
                Finally
                    AppState.FilePath = String.Empty
                End Try
            End Using
        End Sub

        ''' <summary>The graph menu's steps and command items and the concordance menu's configuration item open the
        ''' entry dialog, the segmenter (mode five's options) and the configuration window (mode six's fourth option),
        ''' each through its own handler, and the mode is put back.</summary>
        <Fact>
        Public Sub GraphAndConcordanceItemsOpenTheirWindowsAndPutTheModeBack()
            Using form As MainForm8 = NewMainForm(1)
                ClickOn(form.GetLabMenu1Button)
                Dim titles As New List(Of String)
                For Each pair In {Tuple.Create(form.TopMenu2Item4, "AddEntryDialog"), Tuple.Create(form.TopMenu2Item6, "FormSegmenter"), Tuple.Create(form.GetMenuItem05, "ConfigForm")}
                    Assert.Contains(pair.Item2, OpenedBy(Sub() pair.Item1.PerformClick(), Sub(f) If TypeOf f Is AddEntryDialog Then titles.Add(AppState.ekz(20))))
                    Assert.Equal(1, CInt(AppState.FormNumber))
                Next
                ' The entry dialog is asked with its mode in ekz(20) while it is open.
                Assert.Equal({StringTable2.GetString(858362280)}, titles)
                Assert.Equal(String.Empty, AppState.ekz(20))   ' and cleared once it is closed
            End Using
        End Sub

        ''' <summary>The language list's second entry sets unit 4 (the culture that follows is a hidden id here and stops the switch).</summary>
        <Fact>
        Public Sub LanguageListSecondEntryChoosesUnitFour()
            Dim culture As String = AppState.CultureName
            Using form As MainForm8 = NewMainForm(1)
                AppState.IsReady = False : AppState.EventsEnabled = True
                Try
                    form.SetComboBox29.Items.AddRange({858351330, 858351340, 858351358, 858351305}.Select(Function(id) CObj(StringTable2.GetString(id))).ToArray())
                    form.SetComboBox29.SelectedIndex = 1
                    Record.Exception(Sub() ShownBy(Sub() GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.SetComboBox29, {EventArgs.Empty})))
                    Assert.Equal(4, CInt(AppState.UnitIndex))
                Finally
                    AppState.UnitIndex = 1 : AppState.CultureName = culture
                End Try
            End Using
        End Sub

        ' The first-load window's trimming tool rewrites the corpus its caller is importing.
        <Fact>
        Public Sub FirstLoadWindowTrimsTheLinesOfTheCorpusBeingImported()
            Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
            IO.Directory.CreateDirectory(folder)
            AppState.FilePath = IO.Path.Combine(folder, "corpus.txt")
            IO.File.WriteAllLines(AppState.FilePath, {"some words   ", "more words "})
            AppState.Messages = Enumerable.Repeat("text", 2000).ToArray()
            AppState.ReadMode = 0 : AppState.CategoriesEdited = True
            Try
                Using form As New MainForm3()
                    form.Show()
                    OpenedBy(Sub() ClickOn(form.GetHyperlinkButton))
                    Dim trimmed As String = IO.Path.Combine(folder, "corpus" & StringTable2.GetString(858469974))
                    Assert.Equal({"some words", "more words"}, IO.File.ReadAllLines(trimmed))
                    form.Close()
                End Using
            Finally
                IO.Directory.Delete(folder, True)
            End Try
        End Sub

        ' The third item of the document menu carries the caption MainForm8.2 puts on it
        ' (TextFileCaption); choosing it asks where to copy the document's corpus, but refuses the working document.
        <Fact>
        Public Sub CopyItemOfTheDocumentMenuAsksForTheDestinationFolder()
            Using form As MainForm8 = NewMainForm(1)
                AppState.TextFileCaption = "copy"
                form.ItemContextMenu.Items(2).Text = AppState.TextFileCaption
                form.ResultsGrid.Columns.Add("name", "name") : form.ResultsGrid.Columns.Add("path", "path")
                form.ResultsGrid.Rows.Add("doc", IO.Path.Combine(IO.Path.GetTempPath(), "doc.txt"))
                form.ResultsGrid.CurrentCell = form.ResultsGrid.Rows(0).Cells(0)
                Dim chosen As New ToolStripItemClickedEventArgs(form.ItemContextMenu.Items(2))
                Dim onItemClicked As MethodInfo = GetType(ToolStrip).GetMethod("OnItemClicked", BindingFlags.NonPublic Or BindingFlags.Instance)
                AppState.ResultText = CStr(form.ResultsGrid.Rows(0).Cells(1).Value)
                Try
                    Assert.Equal({StringTable2.awk(858369635) & AppState.ResultText}, ShownBy(Sub() onItemClicked.Invoke(form.ItemContextMenu, New Object() {chosen})))
                Finally
                    AppState.ResultText = String.Empty
                End Try
                Assert.Equal({"DialogForm", "MessageBoxForm"}, OpenedBy(Sub() onItemClicked.Invoke(form.ItemContextMenu, New Object() {chosen})).ToArray())
                ' A subfolder whose copy fails stops the copy with its error, so no success is reported after it.
                Dim source As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
                IO.Directory.CreateDirectory(IO.Path.Combine(source, "sub"))
                IO.File.WriteAllText(source & "-copy" & StringTable2.awk(858364798), "in the way")   ' where the subfolder's copy is made
                Try
                    Dim copyAll As MethodInfo = GetType(MainForm8).GetMethod("copyAll", BindingFlags.NonPublic Or BindingFlags.Instance)
                    Assert.IsAssignableFrom(Of IO.IOException)(Assert.Throws(Of TargetInvocationException)(Sub() copyAll.Invoke(form, New Object() {source, source & "-copy"})).InnerException)
                Finally
                    IO.Directory.Delete(source, True) : IO.Directory.Delete(source & "-copy", True) : IO.File.Delete(source & "-copy" & StringTable2.awk(858364798))
                End Try
            End Using
        End Sub

        ' The corpus builder names the over-long word its scan found (DataBootstrap.FindOversizedToken):
        ' a word over 50 characters, not one of 50, cut to its first 150 characters. (The separators
        ' are a hidden id here, so the space stays inside the word.)
        <Fact>
        Public Sub CorpusBuilderNamesTheOverLongWordItFound()
            Dim token As String = New String("w"c, 150)
            AppState.Messages = Enumerable.Repeat("text", 2000).ToArray()
            AppState.MaxModalities = 50 : AppState._setupCompleted = False
            Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".csv")
            ' The first text's word of 51 letters starts at its 951st character: the scan reads the first 1000 only, where it has 50.
            Dim separators As String = StringTable2.awk(857882667)
            Dim cut As String = Strings.Left(String.Concat(Enumerable.Repeat(New String("v"c, 40) & separators, 25)), 945 - separators.Length) & separators & New String("w"c, 51)
            IO.File.WriteAllLines(path, {"Sex,Text"}.Concat(Enumerable.Range(1, 6).Select(Function(i) If(i Mod 2 = 0, "M", "F") & ",text " & If(i = 3, token, If(i = 1, cut, New String("v"c, 45))))))
            Using builder As New FormBuilder()
                builder.Show()
                builder.OpenDialogTemplate.FileName = path
                GetType(FormBuilder).GetMethod("LoadFile", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(builder, New Object() {path})
                builder.BtnSixth.Enabled = True
                builder.BtnSixth.PerformClick()
                builder.gvSelCols.Rows(0).Cells(2).Value = "858274848"
                builder.gvSelCols.Rows(0).Cells(1).Value = "858274867"
                ' The word's question is the only message: the offer to go on (ProcessFollowUp) waits for the word too.
                Assert.Equal({"MessageBoxForm"}, OpenedBy(Sub() builder.btnExportExcel.PerformClick()).ToArray())
                Assert.StartsWith("858276012text " & New String("w"c, 145) & StringTable2.GetString(858276681), builder.txtOutput.Text)
                Assert.False(builder.SplitContainerSlot6.Panel2Collapsed)   ' in the output panel, opened for it
                Assert.False(builder.BtnEleventh.Enabled)   ' screening waits until the word is accepted
                Assert.Equal(path & StringTable2.GetString(858279705), AppState.FilePaths(19))   ' the corpus screening will read is named after the table
                ' A word of 51 letters is over the limit too.
                Dim found As Boolean = False
                DataBootstrap.FindOversizedToken(New String("u"c, 51), token, found)
                Assert.True(found)
                builder.Close()
            End Using
        End Sub

        ''' <summary>The window shown as the user sees it, without its Load (the hidden registry root
        ''' stops it here).</summary>
        Private Shared Function ShownWithoutLoad(unit As Short) As MainForm8
            Dim form As MainForm8 = NewMainForm(unit)
            RemoveHandler form.Load, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), form, "OnFormLoad"), EventHandler)
            form.Show()
            Return form
        End Function

        ''' <summary>A click on a row of the document grid opens the document menu there.</summary>
        <Fact>
        Public Sub DocumentGridClickOpensTheDocumentMenu()
            Using form As MainForm8 = ShownWithoutLoad(1)
                form.ResultsGrid.Columns.Add("name", "name")
                form.ResultsGrid.Rows.Add("doc")
                GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.ResultsGrid, {New DataGridViewCellEventArgs(0, 0)})
                Assert.True(form.ItemContextMenu.Visible)
                form.ItemContextMenu.Close()
                form.Hide()
            End Using
        End Sub

        ''' <summary>The author and run-information items of the help menu show the panels the designer hides.</summary>
        <Fact>
        Public Sub HelpMenuItemsShowTheAuthorAndRunPanels()
            Using form As MainForm8 = ShownWithoutLoad(1)
                Assert.False(form.GetGroupBox18.Visible)
                form.TopMenu4Item2.PerformClick()
                Assert.True(form.GetGroupBox18.Visible)
                Assert.False(form.RunInfoGroupBox.Visible)
                form.GetRenewMenuItem.PerformClick()
                Assert.True(form.RunInfoGroupBox.Visible)
                form.Hide()
            End Using
        End Sub

        ''' <summary>The concordance steps item, the concordance item of the graph menu, the concordance
        ''' histogram item (mode six's step), its graph twin (mode five's) and its command item need a corpus:
        ''' without one each only warns.</summary>
        <Fact>
        Public Sub ConcordanceItemsWithoutACorpusOnlyWarn()
            Using form As MainForm8 = NewMainForm(1)
                Dim mode As Integer = AppState.FormNumber
                Assert.Equal({StringTable2.GetString(858362213)}, ShownBy(Sub() form.SetMenuItem02.PerformClick()))
                Assert.Equal({StringTable2.GetString(858362213)}, ShownBy(Sub() form.GetMenuItem03.PerformClick()))
                Assert.Equal({StringTable2.GetString(858362213)}, ShownBy(Sub() form.TopMenu2Item3.PerformClick()))
                Assert.Equal({"MessageBoxForm"}, OpenedBy(Sub() form.SetMenuItem04.PerformClick()).ToArray())
                Assert.Equal({StringTable2.GetString(858362213)}, ShownBy(Sub() form.GetMenuItem46.PerformClick()))
                ' Each runs in its own mode (five or six) and puts the window's mode back.
                Assert.Equal(mode, CInt(AppState.FormNumber))
                ' With a corpus the histogram item's step fails at its session reset (no server here) while still in mode five.
                AppState.ResultText = "corpus"
                Assert.Contains("ResetSession", FailureWithoutServer(Sub() form.TopMenu2Item3.PerformClick()).StackTrace)
                Assert.Equal(5, CInt(AppState.FormNumber))
                AppState.ResultText = String.Empty : AppState.FormNumber = mode
            End Using
        End Sub

        ''' <summary>The exit item asks first; answering anything but Yes keeps the window open.</summary>
        <Fact>
        Public Sub ExitItemAsksAndStaysOpenUnlessConfirmed()
            Using form As MainForm8 = ShownWithoutLoad(1)
                Assert.Equal({"MessageBoxForm"}, OpenedBy(Sub() form.TopMenu1Item3.PerformClick()).ToArray())
                Assert.True(AppState.CloseCancelled)
                Assert.False(form.IsDisposed)
                AppState.CloseCancelled = False
                form.Hide()
            End Using
        End Sub

        ''' <summary>Without a corpus, the graph menu's text item opens the concordance window on an
        ''' empty text to edit (mode five's first option), and the mode is put back.</summary>
        <Fact>
        Public Sub GraphTextItemWithoutACorpusOpensTheConcordanceWindowToEdit()
            Using form As MainForm8 = NewMainForm(1)
                ClickOn(form.GetLabMenu1Button)
                Dim editing As Boolean
                Assert.Equal({"ConfigForm"}, OpenedBy(Sub() form.TopMenu2Item2.PerformClick(), Sub(f) editing = AppState.IsEditing).ToArray())
                Assert.True(editing)
                Assert.False(AppState.IsEditing)
                Assert.Equal(1, CInt(AppState.FormNumber))
            End Using
        End Sub

        ''' <summary>The graph menu's entry item opens the entry dialog in edit mode 3 (mode five's
        ''' fourth option), and the mode is put back. The dialog's OK closes it; its back closes it
        ''' answering ReadMode 564, with which the corpus set-up skips its step (DataBootstrap.2).</summary>
        <Fact>
        Public Sub GraphEntryItemOpensTheEntryDialogInEditModeThree()
            Using form As MainForm8 = NewMainForm(1)
                ClickOn(form.GetLabMenu1Button)
                Dim mode As Integer = -1
                Assert.Equal({"AddEntryDialog"}, ClosedThrough(Sub() form.TopMenu2Item5.PerformClick(),
                                                               Function(f)
                                                                   mode = AppState.EditMode
                                                                   Return DirectCast(f, AddEntryDialog).OkButton
                                                               End Function).ToArray())
                Assert.Equal(3, mode)
                Assert.Equal(0, CInt(AppState.EditMode))
                Assert.Equal(String.Empty, AppState.ekz(20))   ' the entry's title holds only while the dialog is open
                Assert.Equal(1, CInt(AppState.FormNumber))
                AppState.ReadMode = 0
                Try
                    ClosedThrough(Sub() form.TopMenu2Item5.PerformClick(), Function(f) DirectCast(f, AddEntryDialog).BackButton)
                    Assert.Equal(564, CInt(AppState.ReadMode))
                Finally
                    AppState.ReadMode = 0
                End Try
            End Using
        End Sub

        ''' <summary>Mode two (its button, and the document pick of MainForm8.8) reloads the item labels
        ''' of the working document: the list is emptied before the labels table is looked for, so a
        ''' document without one keeps none of the document picked before (with no server here, the
        ''' look fails).</summary>
        <Fact>
        Public Sub ModeTwoKeepsNoLabelsOfThePreviousDocument()
            Using form As MainForm8 = NewMainForm(1)
                AppState.ResultText = "bravo"
                AppState.eqt.Clear() : AppState.eqt.AddRange({"alpha-one", "alpha-two", "alpha-three"})
                Try
                    Assert.Contains("LoadTableNames", FailureWithoutServer(Sub() ClickOn(form.GetLabMenu2Button)).StackTrace)
                    Assert.Empty(AppState.eqt)
                Finally
                    AppState.eqt.Clear() : AppState.ResultText = String.Empty
                End Try
            End Using
        End Sub

        ''' <summary>Mode one's project option opens the project grid; its back answer ends the
        ''' command before its last step (IsIdle) and leaves no answer code behind. With a result loaded it keeps
        ''' the session, which any other mode's option resets first (here stopping at the missing server).</summary>
        <Fact>
        Public Sub ModeOneProjectOptionOpensTheProjectGridAndItsBackLeavesNoCode()
            Using form As MainForm8 = NewMainForm(1)
                ClickOn(form.GetLabMenu1Button)
                AppState.ReadMode = 0 : AppState.IsIdle = False
                AppState.ResultText = "result" : AppState.ekz(1) = "session"
                Try
                    Dim opened As List(Of String) = OpenedBy(Sub() ClickOn(form.HoverLabel), Sub(f) DirectCast(f, FormSelGrid).BackButton.PerformClick())
                    Assert.Equal({"FormSelGrid"}, opened.ToArray())
                    Assert.Equal(0, CInt(AppState.ReadMode))
                    Assert.False(AppState.IsIdle)
                    Assert.Equal("session", AppState.ekz(1))
                    AppState.FormNumber = 2
                    Assert.Contains("ResetSession", FailureWithoutServer(Sub() ClickOn(form.HoverLabel)).StackTrace)
                    Assert.Equal(String.Empty, AppState.ekz(1))
                    AppState.ekz(1) = "session"
                    Assert.Contains("ResetSession", FailureWithoutServer(Sub() ClickOn(form.SelectLabel)).StackTrace)
                    Assert.Equal(String.Empty, AppState.ekz(1))
                    AppState.ekz(1) = "session"
                    Assert.Contains("ResetSession", FailureWithoutServer(Sub() ClickOn(form.ToggleLabel)).StackTrace)
                    Assert.Equal(String.Empty, AppState.ekz(1))
                    AppState.ekz(1) = "session"
                    Assert.Contains("ResetSession", FailureWithoutServer(Sub() ClickOn(form.ResetLabel)).StackTrace)
                    Assert.Equal(String.Empty, AppState.ekz(1))
                Finally
                    AppState.ResultText = String.Empty : AppState.ekz(1) = String.Empty : AppState.FormNumber = 1
                End Try
            End Using
        End Sub

        ''' <summary>The two language items of the settings menu each show their own message.</summary>
        <Fact>
        Public Sub LanguageItemsShowTheirMessages()
            Using form As MainForm8 = NewMainForm(1)
                Assert.Equal({StringTable2.GetString(858370346)}, ShownBy(Sub() form.GetMenuItem07.PerformClick()))
                Assert.Equal({StringTable2.GetString(858370359)}, ShownBy(Sub() form.GetMenuItem08.PerformClick()))
            End Using
        End Sub

        ''' <summary>The document menu's delete item refuses the working document; for another it asks
        ''' first, and No keeps the document.</summary>
        <Fact>
        Public Sub DeleteItemOfTheDocumentMenuRefusesTheWorkingDocumentAndAsksForAnother()
            Dim working As String = IO.Path.Combine(IO.Path.GetTempPath(), "working.txt")
            Dim other As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
            IO.File.WriteAllText(other, "data")
            Try
                Using form As MainForm8 = NewMainForm(1)
                    AppState.ResultText = working
                    form.ItemContextMenu.Items(0).Text = AppState.Messages(1715)
                    form.ResultsGrid.Columns.Add("name", "name") : form.ResultsGrid.Columns.Add("path", "path")
                    form.ResultsGrid.Rows.Add("working", working) : form.ResultsGrid.Rows.Add("other", other)
                    Dim onItemClicked As MethodInfo = GetType(ToolStrip).GetMethod("OnItemClicked", BindingFlags.NonPublic Or BindingFlags.Instance)
                    Dim chosen As New ToolStripItemClickedEventArgs(form.ItemContextMenu.Items(0))
                    form.ResultsGrid.CurrentCell = form.ResultsGrid.Rows(0).Cells(0)
                    Assert.Equal({StringTable2.GetString(858369374) & working & StringTable2.GetString(858369343)}, ShownBy(Sub() onItemClicked.Invoke(form.ItemContextMenu, New Object() {chosen})))
                    form.ResultsGrid.CurrentCell = form.ResultsGrid.Rows(1).Cells(0)
                    Dim asked As String = Nothing
                    OpenedBy(Sub() onItemClicked.Invoke(form.ItemContextMenu, New Object() {chosen}),
                             Sub(f)
                                 asked = CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                                 f.DialogResult = DialogResult.No
                             End Sub)
                    Assert.Equal(StringTable2.GetString(858369488), asked)
                    Assert.True(IO.File.Exists(other))
                    Assert.Equal(2, form.ResultsGrid.Rows.Count - If(form.ResultsGrid.AllowUserToAddRows, 1, 0))
                End Using
            Finally
                AppState.ResultText = String.Empty
                IO.File.Delete(other)
            End Try
        End Sub

        ''' <summary>The document menu's working-document item refuses a document whose file is gone,
        ''' before it opens any connection.</summary>
        <Fact>
        Public Sub WorkingDocumentItemOfTheDocumentMenuRefusesADocumentWhoseFileIsGone()
            Dim gone As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName()) & StringTable2.GetString(858363910)
            Dim folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
            Using form As MainForm8 = NewMainForm(1)
                Dim saved As String = AppState.Messages(1721)
                AppState.Messages(1721) = "working"
                Dim connection = AppState.Connection
                Try
                    form.ItemContextMenu.Items(1).Text = AppState.Messages(1721)
                    form.ResultsGrid.Columns.Add("name", "name") : form.ResultsGrid.Columns.Add("path", "path")
                    form.ResultsGrid.Rows.Add("gone", gone)
                    form.ResultsGrid.CurrentCell = form.ResultsGrid.Rows(0).Cells(0)
                    Dim chosen As New ToolStripItemClickedEventArgs(form.ItemContextMenu.Items(1))
                    Dim onItemClicked As MethodInfo = GetType(ToolStrip).GetMethod("OnItemClicked", BindingFlags.NonPublic Or BindingFlags.Instance)
                    Assert.Equal({StringTable2.GetString(858369976)}, ShownBy(Sub() onItemClicked.Invoke(form.ItemContextMenu, New Object() {chosen})))
                    Assert.Same(connection, AppState.Connection)
                    ' The refused document is not left as the working one: mode two still finds no corpus.
                    Assert.Equal({StringTable2.GetString(858360849)}, ShownBy(Sub() ClickOn(form.GetLabMenu2Button)))
                    ' A row whose path is a folder names the document by the row's name (the first column): that
                    ' file is there, so it is not refused and its path is kept as the working document's.
                    Dim document As String = IO.Path.Combine(folder, "doc" & StringTable2.GetString(858363910))
                    IO.File.WriteAllText(document, "data")
                    form.ResultsGrid.Rows.Add("doc", folder & IO.Path.DirectorySeparatorChar)
                    form.ResultsGrid.CurrentCell = form.ResultsGrid.Rows(1).Cells(0)
                    Assert.Empty(ShownBy(Sub() onItemClicked.Invoke(form.ItemContextMenu, New Object() {chosen})))
                    Assert.Equal(document, AppState.ResultText)
                Finally
                    AppState.Messages(1721) = saved
                    AppState.ResultText = String.Empty
                    IO.Directory.Delete(folder, True)
                End Try
            End Using
        End Sub

    End Class

End Namespace
