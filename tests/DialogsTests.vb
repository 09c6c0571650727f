Namespace GalleFen.Tests

    ''' <summary>
    ''' The dialogs: the concordance and n-gram tool (ConfigForm), the co-occurrence tool
    ''' (MainForm6), the analysis window (AnalysisForm), the language choice and the output-mode
    ''' choice.
    ''' </summary>
    Public Class DialogsTests

        Private Shared Sub ClickOn(target As Object)
            Dim onClick As MethodInfo = target.GetType().GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance)
            onClick.Invoke(target, New Object() {EventArgs.Empty})
        End Sub

        Private Shared Function AllControls(parent As Control) As IEnumerable(Of Control)
            Dim found As New List(Of Control)
            For Each c As Control In parent.Controls
                found.Add(c)
                found.AddRange(AllControls(c))
            Next
            Return found
        End Function

        Private Shared Function NewConfigForm(text As String) As ConfigForm
            AppState.Messages = Enumerable.Repeat("text", 2000).ToArray()
            AppState.CsvBuffer = text
            Dim form As New ConfigForm()
            form.Show()
            Return form
        End Function

        ''' <summary>Pairs are counted ignoring case, as the word list counts words, under the spelling seen first; pairs
        ''' that differ only in their first or only in their last word are counted apart (fhlf and jpwu have the same
        ''' case-blind hash under Mono, so only the word-by-word comparison tells them apart). The counts cannot be edited.</summary>
        <Fact>
        Public Sub NGramListShowsThePairsSeenThreeTimes()
            Using form As ConfigForm = NewConfigForm("The red car and the red car, or the red car? A blue car. Red fhlf red jpwu red fhlf red.")
                form.RadioButton5.Checked = True
                form.NumericUpDown3.Value = form.NumericUpDown3.Minimum
                ClickOn(form.Button16)
                Dim rows = form.DataGrid2.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value) & "=" & CStr(r.Cells(1).Value)).ToArray()
                Assert.Equal(New String() {"The red=3", "red car=3"}, rows)
                Assert.True(form.DataGrid2.Columns(0).ReadOnly)
                Assert.True(form.DataGrid2.Columns(1).ReadOnly)
            End Using
        End Sub

        ''' <summary>Phrase counting works at the top of its size control: the largest size lists the
        ''' five-word phrases seen three times (the pair list above is its smallest size).</summary>
        <Fact>
        Public Sub PhraseCountingListsPhrasesAtTheLargestSize()
            Using form As ConfigForm = NewConfigForm("a b c d e a b c d e a b c d e")
                form.RadioButton5.Checked = True
                form.NumericUpDown3.Value = form.NumericUpDown3.Maximum
                ClickOn(form.Button16)
                Dim rows = form.DataGrid2.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value) & "=" & CStr(r.Cells(1).Value)).ToArray()
                Assert.Equal(New String() {"a b c d e=3"}, rows)
            End Using
        End Sub

        ''' <summary>The word list counts every word once, ignoring case; neither its words nor its counts can be edited.</summary>
        <Fact>
        Public Sub WordListCountsEveryWordOnceIgnoringCase()
            Using form As ConfigForm = NewConfigForm("Kwic kwic KWIC, other.")
                ClickOn(form.Button16)
                Dim rows = form.DataGrid2.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value) & "=" & CStr(r.Cells(1).Value)).ToArray()
                Assert.Equal(New String() {"Kwic=3", "other=1"}, rows)
                Assert.Equal(UCase(form.RadioButton6.Text), form.DataGrid2.Columns(0).HeaderText)   ' the words column is headed by the word option's caption
                Assert.True(form.DataGrid2.Columns(0).ReadOnly)
                Assert.True(form.DataGrid2.Columns(1).ReadOnly)
            End Using
        End Sub

        ''' <summary>The toolbar's toggle folds the logo away and back, and stays on the toolbar to
        ''' be clicked again; folding and unfolding clear the text view.</summary>
        <Fact>
        Public Sub ToolbarToggleFoldsTheLogoAndStaysToUnfoldIt()
            Using form As ConfigForm = NewConfigForm("a b")
                form.RichTextBox2.Text = "shown text"
                ClickOn(form.ToolStripButton2)
                Assert.Equal(String.Empty, form.RichTextBox2.Text)
                Assert.True(form.ToolStripButton2.Visible)
                Assert.False(form.ToolStripButton1.Visible)
                form.RichTextBox2.Text = "shown text"
                ClickOn(form.ToolStripButton2)
                Assert.True(form.ToolStripButton1.Visible)
                Assert.Equal(String.Empty, form.RichTextBox2.Text)
            End Using
        End Sub

        <Fact>
        Public Sub ConcordanceOfAPhraseIsRefused()
            Using form As ConfigForm = NewConfigForm("the red car and the red car, or the red car.")
                form.RadioButton5.Checked = True
                form.NumericUpDown3.Value = 2
                ClickOn(form.Button16)
                Dim shown As String() = ShownBy(Sub() ClickOn(form.Button19))
                Assert.Single(shown)
            End Using
        End Sub

        ''' <summary>The concordance of a word of the word list goes on to its save dialog (Mono rejects the
        ''' dialog's hidden filter, so going on shows as that failure), where a phrase is refused.</summary>
        <Fact>
        Public Sub ConcordanceOfAListedWordGoesOnToTheSaveDialog()
            Using form As ConfigForm = NewConfigForm("the red car and the red car.")
                ClickOn(form.Button16)
                form.DataGrid2.CurrentCell = form.DataGrid2.Rows(1).Cells(0)
                Dim failure As Exception = Record.Exception(Sub() ShownBy(Sub() ClickOn(form.Button19)))?.InnerException
                Assert.IsType(Of ArgumentException)(failure)
                Assert.Contains("set_Filter", failure.StackTrace)
                ' The file name offered is the current row's word, not its count.
                Assert.Equal(CStr(form.DataGrid2.Rows(1).Cells(0).Value) & StringTable2.GetString(858303115),
                             CStr(GetType(ConfigForm).GetField("_saveName", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)))
            End Using
        End Sub

        ''' <summary>The close button (Button2: the close slot's name and image of ChartForm's ResizeButton) closes the tool.
        ''' With no text given, the concordance button does nothing.</summary>
        <Fact>
        Public Sub CloseButtonClosesTheConcordanceTool()
            Dim form As ConfigForm = NewConfigForm(String.Empty)
            ' No text: the concordance button neither reads the empty list nor shows anything.
            Assert.Empty(ShownBy(Sub() ClickOn(form.Button19)))
            Assert.True(form.Button2.Visible)
            ClickOn(form.Button2)
            Assert.True(form.IsDisposed)
        End Sub

        ''' <summary>The concordance report is refused without RadioButton4 or over 500 rows; 500 rows go on to the save dialog.</summary>
        <Fact>
        Public Sub ReportIsRefusedWithoutRadioButtonFourAndOverFiveHundredRows()
            Using form As ConfigForm = NewConfigForm("a b")
                form.RadioButton4.Checked = False
                Assert.Equal({StringTable2.GetString(858300676)}, ShownBy(Sub() ClickOn(form.Button15)))
                form.RadioButton4.Checked = True
                form.DataGrid1.ColumnCount = 3 : form.DataGrid1.RowCount = 501
                Assert.Equal({StringTable2.GetString(858300891)}, ShownBy(Sub() ClickOn(form.Button15)))
                ' Mono rejects the dialog's hidden filter, so going on shows as that failure.
                form.DataGrid1.RowCount = 500
                Dim failure As Exception = Record.Exception(Sub() ShownBy(Sub() ClickOn(form.Button15)))?.InnerException
                Assert.IsType(Of ArgumentException)(failure)
                Assert.Contains("set_Filter", failure.StackTrace)
            End Using
        End Sub

        ''' <summary>The matrix format's search with no word and the word-pair format's with no target are refused
        ''' alike: one message and no query; so is the first scope's whole matrix with a word list on. With all given it goes on.</summary>
        <Fact>
        Public Sub CoOccurrenceSearchWithoutAWordOrATargetStopsBeforeTheQuery()
            AppState.Messages = Enumerable.Repeat("text", 2000).ToArray()
            AppState.FormReady = False
            Using form As New MainForm6()
                ' The designer's choice: association table (second scope) of the second format.
                Assert.True(form.ScopeRadioTwo.Checked And form.FormatRadioTwo.Checked)
                form.StemPanel.Enabled = True
                Dim run As Control = AllControls(form).OfType(Of Nevron.UI.WinForm.Controls.NButton)().Single()
                Dim shown As String() = ShownBy(Sub() ClickOn(run))
                Assert.Single(shown)
                Assert.False(form.StemPanel.Enabled)
                Assert.Null(form.ResultsGrid.DataSource)
                form.ScopeRadioOne.Checked = True : form.FormatRadioOne.Checked = True
                Dim word As ComboBox = CType(GetType(MainForm6).GetProperty("term1_GW", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form), ComboBox)
                word.Items.Add("alpha") : word.SelectedIndex = 0
                AppState.ekz(1) = String.Empty : AppState.ekz(2) = String.Empty : AppState.ekz(3) = String.Empty
                Dim failure As Exception = Nothing
                shown = ShownBy(Sub() failure = Record.Exception(Sub() ClickOn(run)))
                Assert.Null(failure)
                Assert.Single(shown)
                Assert.Equal(String.Empty, AppState.ekz(2))
                Assert.Null(form.ResultsGrid.DataSource)
                ' The whole matrix (the second format of the first scope) is refused while a word list is on.
                form.FormatRadioTwo.Checked = True
                Assert.Single(ShownBy(Sub() failure = Record.Exception(Sub() ClickOn(run))))
                Assert.Null(failure)
                form.FormatRadioOne.Checked = True
                ' The same refusals with the target list off, and in the first format of the second scope
                ' (ValidationCode 3): the lists off, or on with nothing chosen.
                form.TargetCombo.Enabled = False
                form.StemPanel.Enabled = True : form.StemmingCBtn.Enabled = False
                Assert.Single(ShownBy(Sub() failure = Record.Exception(Sub() ClickOn(run))))
                Assert.Null(failure)
                Assert.False(form.StemPanel.Enabled)   ' the stemming panel is turned off, as at every refusal
                form.ScopeRadioTwo.Checked = True
                form.SourceCombo.Enabled = False
                Assert.Single(ShownBy(Sub() failure = Record.Exception(Sub() ClickOn(run))))
                Assert.Null(failure)
                form.TargetCombo.Enabled = True : form.SourceCombo.Enabled = True
                Assert.Single(ShownBy(Sub() failure = Record.Exception(Sub() ClickOn(run))))
                Assert.Null(failure)
                Assert.Equal(String.Empty, AppState.ekz(2))
                ' With the target and the source chosen too it goes on to its query (no server here); the first scope
                ' refuses it while the target list is off, and its whole matrix while the word list alone is on.
                ' The target alone, or the target and the source without the word, are refused as well.
                form.TargetCombo.Items.Add("word") : form.TargetCombo.SelectedIndex = 0
                Assert.Single(ShownBy(Sub() failure = Record.Exception(Sub() ClickOn(run))))
                form.SourceCombo.Items.Add("word") : form.SourceCombo.SelectedIndex = 0
                word.SelectedIndex = -1
                Assert.Single(ShownBy(Sub() failure = Record.Exception(Sub() ClickOn(run))))
                Assert.Null(failure)
                word.SelectedIndex = 0
                Assert.Contains("LoadTable", FailureWithoutServer(Sub() ClickOn(run)).StackTrace)
                ' The word it goes on with is kept for the later steps, and the word-pair search is marked in ekz(1).
                Assert.Equal("alpha", AppState.ekz(2))
                Assert.Equal("word", AppState.ekz(3))
                Assert.Equal(StringTable2.GetString(858601475), AppState.ekz(1))
                ' The second format needs the word alone, and clears the word-pair mark.
                form.FormatRadioTwo.Checked = True
                Assert.Contains("LoadTable", FailureWithoutServer(Sub() ClickOn(run)).StackTrace)
                Assert.Equal(String.Empty, AppState.ekz(1))
                form.FormatRadioOne.Checked = True
                form.ScopeRadioOne.Checked = True : form.TargetCombo.Enabled = False
                Assert.Single(ShownBy(Sub() failure = Record.Exception(Sub() ClickOn(run))))
                Assert.Null(failure)
                form.SourceCombo.Enabled = False : form.FormatRadioTwo.Checked = True
                Assert.Single(ShownBy(Sub() failure = Record.Exception(Sub() ClickOn(run))))
                Assert.Null(failure)
            End Using
        End Sub

        ''' <summary>The row menu warns on an empty grid before any export; the cell menu switches the cell display and its caption.</summary>
        <Fact>
        Public Sub CoOccurrenceMenusWarnOnAnEmptyGridAndSwitchTheCellDisplay()
            AppState.Messages = Enumerable.Repeat("text", 2000).ToArray()
            AppState.Messages(744) = "normal" : AppState.Messages(953) = "expanded"
            Dim caption = Function(choice As String) StringTable2.GetString(858307564) & choice & StringTable2.GetString(858397353)
            Dim choose = Sub(menu As ToolStrip, item As ToolStripItem) GetType(ToolStrip).GetMethod("OnItemClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(menu, New Object() {New ToolStripItemClickedEventArgs(item)})
            Using form As New MainForm6()
                form.RowMenu.Items(0).Text = AppState.Messages(1735)
                Assert.Equal({StringTable2.GetString(858605662)}, ShownBy(Sub() choose(form.RowMenu, form.RowMenu.Items(0))))
                form.ResultsGrid.Columns.Add("word", "word") : form.ResultsGrid.Rows.Add("alpha")
                form.CellMenu.Items(1).Text = caption("expanded")
                AppState.CellMenuOption = False
                ShownBy(Sub() choose(form.CellMenu, form.CellMenu.Items(1)))
                Assert.True(AppState.CellMenuOption)
                Assert.Equal(caption("normal"), form.CellMenu.Items(1).Text)
                Dim cellText = Function() CType(GetType(MainForm6).GetMethod("GetToolStripTextBox", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, Nothing), ToolStripTextBox).Text
                Assert.Equal("ALPHA - WORD: ALPHA", cellText())
                ' A click on another column's cell names that column; the normal display clears the text.
                form.ResultsGrid.Columns.Add("n", "n") : form.ResultsGrid.Rows(0).Cells(1).Value = 3
                GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.ResultsGrid, New Object() {New DataGridViewCellEventArgs(1, 0)})
                Assert.Equal("ALPHA - N: 3", cellText())
                ShownBy(Sub() choose(form.CellMenu, form.CellMenu.Items(1)))
                Assert.False(AppState.CellMenuOption)
                Assert.Equal(String.Empty, cellText())
            End Using
        End Sub

        ''' <summary>With the captions the load gives them, the cell menu's first item formats the count columns, right-aligned,
        ''' and its two export items, like the row menu's, save the grid under the name each offers.</summary>
        <Fact>
        Public Sub CoOccurrenceMenusFormatTheCountsAndSaveTheGrid()
            AppState.Messages = Enumerable.Repeat("text", 2000).ToArray()
            AppState.Messages(1743) = "format" : AppState.Messages(1735) = "text file" : AppState.Messages(1734) = "workbook"
            Dim folder As String = Path.Combine(Path.GetTempPath(), "cooc-" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(folder)
            Dim savedFolder As String = AppState.DefaultExportFolder
            ' Chooses the item, saving under the name offered; gives the files written, then removes them.
            Dim saved = Function(menu As ToolStrip, item As ToolStripItem) As String()
                            AppState.DefaultExportFolder = folder
                            Using answer As New Timer With {.Interval = 150}
                                AddHandler answer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.AcceptButton IsNot Nothing).ToList().ForEach(Sub(f) f.AcceptButton.PerformClick())
                                answer.Start()
                                GetType(ToolStrip).GetMethod("OnItemClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(menu, New Object() {New ToolStripItemClickedEventArgs(item)})
                            End Using
                            Dim files As String() = Directory.GetFiles(folder)
                            Array.ForEach(files, AddressOf File.Delete)
                            Return files.Select(AddressOf Path.GetFileName).ToArray()
                        End Function
            Using form As New MainForm6()
                form.CellMenu.Items(0).Text = AppState.Messages(1743) : form.CellMenu.Items(2).Text = AppState.Messages(1735) : form.CellMenu.Items(3).Text = AppState.Messages(1734)
                form.RowMenu.Items(0).Text = AppState.Messages(1735) : form.RowMenu.Items(1).Text = AppState.Messages(1734)
                form.ResultsGrid.Columns.Add("word", "word") : form.ResultsGrid.Columns.Add("n", "n") : form.ResultsGrid.Rows.Add("alpha", 3)
                Assert.Empty(saved(form.CellMenu, form.CellMenu.Items(0)))
                Assert.Equal(StringTable2.GetString(858327331), form.ResultsGrid.Columns(1).DefaultCellStyle.Format)
                Assert.Equal(DataGridViewContentAlignment.MiddleRight, form.ResultsGrid.Columns(1).DefaultCellStyle.Alignment)
                ' The word column keeps its text form.
                Assert.Equal(String.Empty, form.ResultsGrid.Columns(0).DefaultCellStyle.Format)
                Assert.Equal(DataGridViewContentAlignment.NotSet, form.ResultsGrid.Columns(0).DefaultCellStyle.Alignment)
                For Each menu As ToolStrip In {form.CellMenu, form.RowMenu}
                    Dim first As Integer = If(menu Is form.CellMenu, 2, 0)
                    Assert.Equal({StringTable2.GetString(858322164)}, saved(menu, menu.Items(first)))
                    Assert.Equal({StringTable2.GetString(858322129)}, saved(menu, menu.Items(first + 1)))
                Next
            End Using
            Directory.Delete(folder)
            AppState.DefaultExportFolder = savedFolder
        End Sub

        ''' <summary>A second co-occurrence window starts as the first: its designer's option choices run no option
        ''' handler while it is built, though the first window's load (or MainForm10) left FormReady set.</summary>
        <Fact>
        Public Sub CoOccurrenceWindowBuiltAgainRunsNoOptionHandler()
            AppState.Messages = Enumerable.Repeat("text", 2000).ToArray()
            AppState.FormReady = True
            AppState.ReadMode = 42
            Dim form As MainForm6 = Nothing
            Dim shown As String() = ShownBy(Sub() form = New MainForm6())
            Assert.Empty(shown)
            Assert.Equal(42, AppState.ReadMode)
            Assert.True(form.ScopeRadioTwo.Checked And form.FormatRadioTwo.Checked)
            form.Dispose()
            AppState.ReadMode = 0
        End Sub

        ''' <summary>The side panel's exit button (the close tooltip, Messages(185)) closes the window.</summary>
        <Fact>
        Public Sub CoOccurrenceWindowClosesFromItsExitButton()
            AppState.Messages = Enumerable.Repeat("text", 2000).ToArray()
            Dim form As New MainForm6()
            ClickOn(form.CancelButton)
            Assert.True(form.IsDisposed)
        End Sub

        ''' <summary>The co-occurrence window's load (OnFormLoad, as MainForm8.6 and MainForm8.7 show it) reads the
        ''' work tables; its close (OnFormClosing) turns the module off and clears ReadMode and StopListChanged before it
        ''' drops its work tables: with no server here each failure names its routine.</summary>
        <Fact>
        Public Sub CoOccurrenceWindowLoadAndCloseReadTheWorkTables()
            AppState.Messages = Enumerable.Repeat("text", 2000).ToArray()
            ' An unregistered copy whose corpus is named like a known kind (the last one here, after every other kind is tried).
            Dim path As String = AppState.FilePath, unregistered As Boolean = AppState.HasError
            Dim validation As Short = AppState.ValidationCode, profile As String = AppState.ProfileName
            AppState.HasError = True : AppState.FilePath = "corpus" & StringTable2.GetString(857909721)
            Using form As New MainForm6()
                Try
                    Assert.Contains("MainForm6.OnFormLoad", WindowFailureWithoutServer(Sub() form.Show()).StackTrace)
                    ' The load's check (VerifyInstallation) takes the file as that kind.
                    Assert.Equal(UCase(StringTable2.GetString(857909721)), AppState.Tokens(3))
                    ' The check tries the first kind too: a corpus named like it passes as that kind.
                    AppState.ProfileName = String.Empty
                    Assert.True(AppState.MatchFileKind("corpus" & StringTable2.GetString(858746264)))
                    Assert.Equal(UCase(StringTable2.GetString(858746264)), AppState.Tokens(3))
                    ' A pass leaves code 58, which spares the file the size limit.
                    Assert.Equal(58, CInt(AppState.ValidationCode))
                Finally
                    AppState.FilePath = path : AppState.HasError = unregistered : AppState.ValidationCode = validation : AppState.ProfileName = profile
                End Try
                ' The load clears the form and lemma counts before it reads the tables.
                Assert.Equal("0", CType(GetType(MainForm6).GetMethod("GetFormCountBox", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, Nothing), TextBox).Text)
                Assert.Equal("0", CType(GetType(MainForm6).GetMethod("GetLemmaCountBox", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, Nothing), TextBox).Text)
                ' The stopped load leaves the window invisible and the topic count at its lowest value, turned off.
                Assert.Equal(0.0, form.Opacity)
                Assert.False(form.TopicNumeric.Enabled)
                ' A resize before the load has finished (FormReady still off) keeps it invisible.
                form.Width += 20
                Assert.Equal(0.0, form.Opacity)
                Assert.Equal(1D, form.TopicNumeric.Value)
                ' The topic count goes up one at a time.
                form.TopicNumeric.UpButton()
                Assert.Equal(2D, form.TopicNumeric.Value)
                AppState.ModuleActive = True : AppState.ReadMode = 42 : AppState.StopListChanged = True
                Assert.Contains("MainForm6.OnFormClosing", WindowFailureWithoutServer(Sub() form.Close()).StackTrace)
                Assert.False(AppState.ModuleActive)
                Assert.Equal(0, CInt(AppState.ReadMode))
                Assert.False(AppState.StopListChanged)
            End Using
        End Sub

        ''' <summary>Once closed (its load and its table-dropping closing step, which read the server, taken out),
        ''' the co-occurrence window shows MainForm8's progress bar again.</summary>
        <Fact>
        Public Sub CoOccurrenceWindowClosedShowsTheProgressBarAgain()
            AppState.Messages = Enumerable.Repeat("text", 2000).ToArray()
            Dim bar As ProgressBar = FormHost.form_1_T.barra
            bar.Visible = False
            Dim shownAgain As Boolean = False
            AddHandler bar.VisibleChanged, Sub() shownAgain = True
            Dim form As New MainForm6()
            RemoveHandler form.Load, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), form, "OnFormLoad"), EventHandler)
            RemoveHandler form.FormClosing, DirectCast([Delegate].CreateDelegate(GetType(FormClosingEventHandler), form, "OnFormClosing"), FormClosingEventHandler)
            form.Show()
            form.Close()
            Assert.True(shownAgain)
        End Sub

        <Fact>
        Public Sub SpecificityTableTurnsCountsIntoSharesOfTheUnits()
            Using form As New AnalysisForm()
                form.FileListView.Width = 500
                form.FileListView.Columns.Add("a") : form.FileListView.Columns.Add("b")
                form.FileListView.Items.Add("first").SubItems.Add("25")
                form.FileListView.Items.Add("second").SubItems.Add("none")
                GetType(AnalysisForm).GetMethod("ApplyPercentages", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, New Object() {200})
                Dim suffix As String = StringTable2.GetString(858728557)
                Assert.Equal(Format(12.5, StringTable2.GetString(858383142)) & suffix, form.FileListView.Items(0).SubItems(1).Text)
                Assert.Equal(Format(0.0, StringTable2.GetString(858383142)) & suffix, form.FileListView.Items(1).SubItems(1).Text)
                Assert.Equal(StringTable2.GetString(858668102), form.FileListView.Columns(0).Text)
                Assert.Equal(300, form.FileListView.Columns(0).Width)
                Assert.Equal(175, form.FileListView.Columns(1).Width)
            End Using
        End Sub

        ''' <summary>Each language's name (ENGLISH 1, ITALIANO 2, FRANCAIS 3, ESPANOL 4) stands over the button
        ''' that stores its number; the window closes.</summary>
        <Fact>
        Public Sub LanguageChoiceUnderItsNameStoresTheLanguageNumberAndCloses()
            Dim languages As String() = {"ENG", "ITA", "FRA", "ESP"}
            For Each language As String In languages
                AppState.UnitIndex = 0
                Dim form As New LanguageForm()
                Dim chosen As Integer, stillShown As Boolean
                Try
                    form.Show()
                    ' The button the user takes is the one under the language's name.
                    Dim name As Label = AllControls(form).OfType(Of Label)().Single(Function(l) l.Text.StartsWith(language))
                    Dim middle As Integer = name.Left + name.Width \ 2
                    AllControls(form).OfType(Of RadioButton)().First(Function(r) r.Left <= middle AndAlso middle < r.Right).Checked = True
                    chosen = AppState.UnitIndex : stillShown = form.Visible
                Finally
                    ' Closing the form with no language chosen ends the program.
                    If AppState.UnitIndex < 1 Then AppState.UnitIndex = 1
                    form.Dispose()
                End Try
                Assert.Equal(Array.IndexOf(languages, language) + 1, chosen)
                Assert.False(stillShown)
            Next
        End Sub

        ''' <summary>The language window asks in the system's language where it has the text: a Portuguese
        ''' system (culture names pt-BR, pt-PT) reads the Portuguese prompt.</summary>
        <Fact>
        Public Sub LanguageChoiceAsksAPortugueseSystemInPortuguese()
            ' Mono keeps the installed culture in this field.
            Dim installed As FieldInfo = GetType(Globalization.CultureInfo).GetField("default_current_culture", BindingFlags.Static Or BindingFlags.NonPublic)
            Dim saved As Object = installed.GetValue(Nothing)
            AppState.UnitIndex = 1
            Dim form As New LanguageForm()
            Try
                installed.SetValue(Nothing, New Globalization.CultureInfo("pt-BR"))
                form.Show()
                Assert.Equal(Global.GalleFen.My.Resources.WORDS.por108, form.PromptLabel.Text)
            Finally
                installed.SetValue(Nothing, saved)
                form.Dispose()
            End Try
        End Sub

        ''' <summary>OK with one row stores the row number, the first one the dialog offers too; Cancel tells the caller to stop (ReadMode 3). All close.</summary>
        <Fact>
        Public Sub OutputChoiceOfOneRowStoresTheRowNumberAndCancelStopsTheCaller()
            AppState.Messages = Enumerable.Repeat("text", 2000).ToArray()
            AppState.UnitIndex = 1 : AppState.AnalysisMode = 0 : AppState.LabelOutput = 0 : AppState.ReadMode = 0
            AppState.TextRowCount = 5
            Dim form As New OptionsDialog2()
            form.Show()
            Assert.Equal(5, form.ComboInput.Items.Count)
            form.ComboInput.Text = Str(3)
            ClickOn(form.TastoAbilita)
            Assert.Equal(3, AppState.LabelCount)
            Assert.Equal(2, CInt(AppState.ReadMode))
            Assert.True(form.IsDisposed)
            form = New OptionsDialog2()
            form.Show()
            ClickOn(form.TastoAbilita)
            Assert.Equal(1, AppState.LabelCount)
            Assert.True(form.IsDisposed)
            form = New OptionsDialog2()
            form.Show()
            ClickOn(form.Annulla)
            Assert.Equal(3, CInt(AppState.ReadMode))
            Assert.True(form.IsDisposed)
            AppState.ReadMode = 0
        End Sub

        <Fact>
        Public Sub OutputChoiceOfTheWholeSetIsRefusedWhileOptionThirteenIsThree()
            AppState.UnitIndex = 1 : AppState.AnalysisMode = 0 : AppState.LabelOutput = 0 : AppState.ReadMode = 0
            AppState.TextRowCount = 5
            AppState.NumericOptions(13) = 3
            Try
                Using form As New OptionsDialog2()
                    form.Show()
                    Assert.Single(ShownBy(Sub() form._Option1_0.Checked = True))
                    Dim shown As String() = ShownBy(Sub() ClickOn(form.TastoAbilita))
                    Assert.Single(shown)
                    Assert.Equal(0, CInt(AppState.ReadMode))
                    Assert.False(form.IsDisposed)
                End Using
            Finally
                AppState.NumericOptions(13) = 0
            End Try
        End Sub

        ''' <summary>In MainForm10's third mode (emn 3), which opens the dialog for its map (MainForm10.2, elp 335), OK hands
        ''' the entry chosen in the list on in ekz(19), which the map reads (RunSammonMapping), instead of asking for a row
        ''' number the map never reads.</summary>
        <Fact>
        Public Sub OutputChoiceInTheThirdModeHandsTheChosenEntryOn()
            AppState.UnitIndex = 1 : AppState.AnalysisMode = 0 : AppState.LabelOutput = 335 : AppState.ReadMode = 0 : AppState.ekz(19) = String.Empty
            Dim mode As Integer = AppState.emn
            Try
                AppState.emn = 3
                Dim form As New OptionsDialog2()
                ' A field value the server pads with blanks is handed on without them.
                form.ComboInput.Items.Add(" AGE ") : form.ComboInput.SelectedIndex = 0
                ' In this mode picking the whole set gives no warning, even with option 13 at 3.
                AppState.NumericOptions(13) = 3
                Assert.Empty(ShownBy(Sub() form._Option1_0.Checked = True))
                form._Option1_1.Checked = True
                ClickOn(form.TastoAbilita)
                Assert.Equal("AGE", AppState.ekz(19))
                Assert.Equal(2, CInt(AppState.ReadMode))
                Assert.True(form.IsDisposed)
                ' The fifth mode (emn 5, ReadMode not 544) hands the entry on the same way.
                AppState.emn = 5 : AppState.ReadMode = 0 : AppState.ekz(19) = String.Empty
                form = New OptionsDialog2()
                form.ComboInput.Items.Add("AGE") : form.ComboInput.SelectedIndex = 0
                ClickOn(form.TastoAbilita)
                Assert.Equal("AGE", AppState.ekz(19))
                Assert.Equal(2, CInt(AppState.ReadMode))
                ' With ReadMode 544 the fifth mode answers 1 for the chosen entry instead.
                AppState.ReadMode = 544
                form = New OptionsDialog2()
                form.ComboInput.Items.Add("AGE") : form.ComboInput.SelectedIndex = 0
                ClickOn(form.TastoAbilita)
                Assert.Equal(1, CInt(AppState.ReadMode))
            Finally
                AppState.emn = mode : AppState.LabelOutput = 0 : AppState.ReadMode = 0 : AppState.ekz(19) = String.Empty
                AppState.NumericOptions(13) = 0
            End Try
        End Sub

        ''' <summary>In MainForm10's third mode (emn 3) the dialog's list offers the distinct values of the map's field,
        ''' read from the server on load (no server here: the failure names GetDistinctValues), not row numbers; in another
        ''' mode the map's action code (elp 332) left behind neither reads the server nor changes the dialog.</summary>
        <Fact>
        Public Sub OutputChoiceInTheThirdModeListsTheFieldValuesFromTheServer()
            AppState.Messages = Enumerable.Repeat("text", 2000).ToArray()
            AppState.UnitIndex = 1 : AppState.AnalysisMode = 0 : AppState.LabelOutput = 0 : AppState.ReadMode = 0
            AppState.TextRowCount = 5
            Dim mode As Integer = AppState.emn, probe As String = AppState.ProbePath
            Try
                AppState.emn = 3
                Using form As New OptionsDialog2()
                    Assert.Contains("GetDistinctValues", WindowFailureWithoutServer(Sub() form.Show()).StackTrace)
                End Using
                ' In another mode (emn 4) the third mode's action code 332 left behind reads nothing: row numbers are listed.
                AppState.emn = 4 : AppState.LabelOutput = 332
                Using form As New OptionsDialog2()
                    Assert.Empty(ShownBy(Sub() form.Show()))
                    Assert.Equal(5, form.ComboInput.Items.Count)
                    Assert.Equal(StringTable2.GetString(858419389), form.Text)
                End Using
            Finally
                AppState.emn = mode : AppState.ProbePath = probe : AppState.LabelOutput = 0
            End Try
        End Sub

        ''' <summary>MainForm10.42 and its twins show OK with the three options: the pick the user
        ''' makes last, confirmed with OK, is the answer (the first option answers 1).</summary>
        <Fact>
        Public Sub ChoiceWindowWithOkShownAnswersTheLastPickOnOk()
            Dim dialog As New MainForm2
            dialog.OkButton.Visible = True
            dialog.Show()
            AppState.ReadMode = 0
            dialog.FirstOption.PerformClick()
            dialog.SecondOption.PerformClick()
            Assert.False(dialog.IsDisposed)
            Assert.Equal(0, CInt(AppState.ReadMode))
            dialog.OkButton.PerformClick()
            Assert.Equal(2, CInt(AppState.ReadMode))
            Assert.True(dialog.IsDisposed)
            dialog = New MainForm2
            dialog.OkButton.Visible = True
            dialog.Show()
            dialog.FirstOption.PerformClick()
            dialog.OkButton.PerformClick()
            Assert.Equal(1, CInt(AppState.ReadMode))
        End Sub

        ''' <summary>In the word-pair format, picking the source (a mouse pick) once the word and the
        ''' target are given enables both run buttons, and clears the read mode.</summary>
        <Fact>
        Public Sub CoOccurrenceSourcePickEnablesTheRunButtons()
            AppState.Messages = Enumerable.Repeat("text", 2000).ToArray()
            Using form As New MainForm6()
                Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
                Dim word As ComboBox = CType(GetType(MainForm6).GetProperty("term1_GW", flags).GetValue(form), ComboBox)
                Dim run As Control = CType(GetType(MainForm6).GetProperty("ExecuteButton", flags).GetValue(form), Control)
                Dim tool As ToolStripButton = CType(GetType(MainForm6).GetProperty("ExecuteToolButton", flags).GetValue(form), ToolStripButton)
                form.FormatRadioOne.Checked = True
                run.Enabled = False : tool.Enabled = False
                For Each list As ComboBox In {form.TargetCombo, form.SourceCombo}
                    list.Items.Add("word") : list.SelectedIndex = 0
                Next
                ' Without the word the buttons stay off.
                GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", flags).Invoke(form.SourceCombo, {EventArgs.Empty})
                Assert.False(run.Enabled Or tool.Enabled)
                word.Items.Add("word") : word.SelectedIndex = 0
                AppState.ReadMode = 3   ' a stop code an earlier step left
                Try
                    GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", flags).Invoke(form.SourceCombo, {EventArgs.Empty})
                    Assert.True(run.Enabled)
                    Assert.True(tool.Enabled)
                    Assert.Equal(0, CInt(AppState.ReadMode))   ' the pick clears it
                Finally
                    AppState.ReadMode = 0
                End Try
            End Using
        End Sub

        ''' <summary>In the word-pair format, picking the target (a mouse pick) once the word is given runs the search,
        ''' which first counts the pair's records (no server here: the count fails in RunSearch); a target with an apostrophe
        ''' (l'anno) goes into that query doubled, as a quoted value takes it, and is kept as picked.</summary>
        <Fact>
        Public Sub CoOccurrenceTargetPickRunsTheSearch()
            AppState.Messages = Enumerable.Repeat("text", 2000).ToArray()
            Using form As New MainForm6()
                Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
                Dim word As ComboBox = CType(GetType(MainForm6).GetProperty("term1_GW", flags).GetValue(form), ComboBox)
                form.FormatRadioOne.Checked = True
                word.Items.Add("alpha") : word.SelectedIndex = 0
                form.TargetCombo.Items.Add("l'anno") : form.TargetCombo.SelectedIndex = 0
                AppState.ekz(2) = String.Empty : AppState.ekz(3) = String.Empty
                AppState.ReadMode = 3   ' a stop code an earlier step left
                Dim failure As Exception = FailureWithoutServer(Sub() GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", flags).Invoke(form.TargetCombo, {EventArgs.Empty}))
                Assert.Contains("RunSearch", failure.StackTrace)
                ' The word and the picked target are kept for the count's query, which names the word, then the target;
                ' the search clears the read mode.
                Assert.Equal("alpha", AppState.ekz(2))
                Assert.Equal("l'anno", AppState.ekz(3))
                Assert.Equal(StringTable2.GetString(858596726) & "alpha" & StringTable2.GetString(858315267) & "l''anno" & StringTable2.GetString(858596448), AppState.ProbePath)
                Assert.Equal(0, CInt(AppState.ReadMode))
                ' With no word the pick asks for one (one message) and counts nothing.
                word.SelectedIndex = -1
                Assert.Single(ShownBy(Sub() GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", flags).Invoke(form.TargetCombo, {EventArgs.Empty})))
            End Using
        End Sub

        ''' <summary>The export button (a left click) opens the row menu of exports.</summary>
        <Fact>
        Public Sub CoOccurrenceExportButtonOpensTheRowMenu()
            AppState.Messages = Enumerable.Repeat("text", 2000).ToArray()
            Using form As New MainForm6()
                GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.ActionButton, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
                Assert.True(form.RowMenu.Visible)
                form.RowMenu.Close()
            End Using
        End Sub

        ''' <summary>A word picked in the word list (LimitCombo) in the second format empties and turns off the source list
        ''' and enables both run buttons, and in the first format empties the target list to look up the word's targets
        ''' (no server here: the failure names the pick's handler); once the window is ready, a change of the mode radios
        ''' runs their option handler, whose first read asks the radio through a hidden member name, so here its failure
        ''' names that handler.</summary>
        <Fact>
        Public Sub CoOccurrenceWordPickAndModeRadiosRunTheirJobs()
            AppState.Messages = Enumerable.Repeat("text", 2000).ToArray()
            Using form As New MainForm6()
                Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
                Dim run As Control = CType(GetType(MainForm6).GetProperty("ExecuteButton", flags).GetValue(form), Control)
                form.SourceCombo.Items.Add("source") : form.SourceCombo.Enabled = True : run.Enabled = False
                form.LimitCombo.Items.Add("alpha") : form.LimitCombo.SelectedIndex = 0
                AppState.ReadMode = 5   ' as an earlier step leaves it
                ' The pick shows the word list again where the load's restricted case hid it.
                form.LimitCombo.Visible = False
                Dim wordListShown As Boolean = False
                AddHandler form.LimitCombo.VisibleChanged, Sub() wordListShown = True
                GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", flags).Invoke(form.LimitCombo, {EventArgs.Empty})
                Assert.True(wordListShown)
                Assert.Equal(0, AppState.ReadMode)   ' the pick clears the read mode
                Assert.Empty(form.SourceCombo.Items)
                Assert.False(form.SourceCombo.Enabled)
                Assert.True(run.Enabled)
                form.FormatRadioOne.Checked = True : form.TargetCombo.Items.Add("old")
                Assert.Contains("UpdateSuggestions", FailureWithoutServer(Sub() GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", flags).Invoke(form.LimitCombo, {EventArgs.Empty})).StackTrace)
                Assert.Empty(form.TargetCombo.Items)
                AppState.FormReady = True
                Try
                    Assert.Contains("OnOptionChecked", Record.Exception(Sub() form.ModeRadioOne.Checked = True).StackTrace)
                Finally
                    AppState.FormReady = False
                End Try
            End Using
        End Sub

    End Class

End Namespace
