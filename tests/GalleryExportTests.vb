Namespace GalleFen.Tests

    ''' <summary>
    ''' GalleryForm (the analysis gallery) and ExportForm (network export and cluster analysis):
    ''' their jobs run through the forms' own handlers, raised as the joined events raise them. The
    ''' forms are created, not shown; the paths taken here stop before the database or at its first call.
    ''' </summary>
    Public Class GalleryExportTests

        Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

        Private Shared Sub Run(ByVal target As Object, ByVal type As Type, ByVal name As String, ParamArray args() As Object)
            type.GetMethod(name, Flags).Invoke(target, args)
        End Sub

        ''' <summary>The gallery's confirm button (GalleryButton).</summary>
        Private Shared Function ConfirmButton(ByVal form As GalleryForm) As Control
            Return DirectCast(GetType(GalleryForm).GetProperty("GalleryButton", Flags).GetValue(form), Control)
        End Function

        ''' <summary>A timer that gives the subset's options window (MainForm2), once shown modally, to the answer.</summary>
        Private Shared Function OptionsAnswerer(ByVal answer As Action(Of MainForm2)) As Timer
            Dim closer As New Timer With {.Interval = 150}
            AddHandler closer.Tick, Sub()
                                        Dim options = Application.OpenForms.OfType(Of MainForm2)().FirstOrDefault()
                                        If options IsNot Nothing AndAlso options.Modal Then answer(options)
                                    End Sub
            Return closer
        End Function

        ''' <summary>The grid's table of the given words, each a column after the word column and a checked item of the list.</summary>
        Private Shared Function WordTable(ByVal form As GalleryForm, ByVal words As IEnumerable(Of String)) As DataTable
            Dim table As New DataTable
            table.Columns.Add("word")
            For Each word In words
                table.Columns.Add(word, GetType(Integer))
                form.SeriesListView.Items.Add(word).Checked = True
            Next
            Return table
        End Function

        ''' <summary>A user's click on the gallery item at the given position.</summary>
        Private Shared Sub ClickItem(ByVal form As GalleryForm, ByVal index As Integer)
            Dim panel As Nevron.UI.WinForm.Controls.NGalleryPanel = form.GetGalleryPanel
            panel.Size = New Size(90, 90 * panel.Items.Count)
            Run(panel, GetType(Control), "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 45, index * 90 + 45, 0))
        End Sub

        ''' <summary>Outside mode 2, a click on the eighth gallery item shows the corpus file in
        ''' place of the grid and the charts.</summary>
        <Fact>
        Public Sub GalleryItemShowsTheCorpusText()
            Dim path As String = System.IO.Path.GetTempFileName()
            File.WriteAllText(path, "first line of the corpus")
            Using form As New GalleryForm()
                AppState.CorpusMode = 1
                AppState.CorpusFilePath = path
                Run(form, GetType(GalleryForm), "RebuildGalleryItems")
                ConfirmButton(form).Enabled = False
                ClickItem(form, 7)
                Assert.Equal("first line of the corpus", form.NotesTextBox.Text.TrimEnd())
                Assert.True(form.ExportButton.Enabled)
                Assert.True(form.ResetButton.Enabled)   ' the toolbar's close button stays on
            End Using
            File.Delete(path)
        End Sub

        ''' <summary>Without a database the load shows the analysis's words with the table list, the list
        ''' and the confirm button off (GalleryForm.3:148-151, 209-247); the fourth item keeps those words
        ''' and leaves the analysis items free; with the table list on, it loads the chosen table's words (OnPaletteSelected,
        ''' which with no server here fails at its reader).</summary>
        <Fact>
        Public Sub SeeDictionaryKeepsTheWordsWithoutATableList()
            Using form As New GalleryForm()
                AppState.CorpusMode = 0
                Run(form, GetType(GalleryForm), "RebuildGalleryItems")
                Dim confirm As Control = ConfirmButton(form)
                confirm.Enabled = False
                form.PaletteComboBox.Enabled = False
                form.SeriesListView.Columns.Add("w")
                For Each word In {"alpha", "beta", "gamma"}
                    form.SeriesListView.Items.Add(word)
                Next
                form.SeriesListView.Enabled = False
                AppState.EventsEnabled = True
                ClickItem(form, 3)
                Assert.Equal(3, form.SeriesListView.Items.Count)
                Assert.False(confirm.Enabled)
                form.PaletteComboBox.Enabled = True
                Assert.Contains("OnPaletteSelected", FailureWithoutServer(Sub() ClickItem(form, 3)).StackTrace)
            End Using
        End Sub

        ''' <summary>Without a subset the back button is off; the gallery's export item, which runs the back button's
        ''' handler, then leaves the confirm button and the word list off as the load left them, so the analysis items
        ''' stay free instead of each answering that the confirm button waits.</summary>
        <Fact>
        Public Sub ExportItemLeavesTheConfirmButtonOffWithoutASubset()
            Using form As New GalleryForm()
                AppState.CorpusMode = 0
                Run(form, GetType(GalleryForm), "RebuildGalleryItems")
                Dim confirm As Control = ConfirmButton(form)
                confirm.Enabled = False
                form.SeriesListView.Enabled = False
                ClickItem(form, 8)
                Assert.False(confirm.Enabled)
                Assert.False(form.SeriesListView.Enabled)
            End Using
        End Sub

        ''' <summary>Outside mode 2 the other gallery items run their jobs (GalleryForm.11): while the confirm button waits
        ''' each answers with its message; then the first item runs the first view (which reads the work tables), the
        ''' sixth the trend view (the analysis list's caption set first), the third the bubble chart (which refuses fewer
        ''' than three periods), and the save and text-export items start from the work tables, the save titled with the
        ''' theme's part (ekz(3)) when a theme is set (ekz(1)); with the selection option (RadioSlot05) on, the text export
        ''' saves the grid through the save dialog instead. From edition level 4 the export and text-export items refuse
        ''' with their message.</summary>
        <Fact>
        Public Sub GalleryItemsRunTheirJobs()
            AppState.Messages(1149) = "first view" : AppState.Messages(1247) = "second view" : AppState.Messages(672) = "words" : AppState.Messages(667) = "other"
            AppState.DimensionCount = 0 : AppState.EditionLevel = 0
            Using form As New GalleryForm()
                AppState.CorpusMode = 0
                Run(form, GetType(GalleryForm), "RebuildGalleryItems")
                Dim confirm As Control = ConfirmButton(form)
                confirm.Enabled = True
                Assert.Equal({StringTable2.GetString(858329104)}, ShownBy(Sub() ClickItem(form, 0)))
                confirm.Enabled = False
                Assert.Contains("OnViewChanged", FailureWithoutServer(Sub() ClickItem(form, 0)).StackTrace)
                Assert.Equal({" ! "}, ShownBy(Sub() ClickItem(form, 2)))
                AppState.SelectionActive = True
                ClickItem(form, 5)
                Assert.False(AppState.SelectionActive)
                Assert.Equal("words", form.FormatComboBox.Text)
                Dim slots() As String = AppState.ekz.Take(4).ToArray(), profile As String = AppState.ProfileName
                AppState.ekz(0) = String.Empty : AppState.ekz(1) = "theme" : AppState.ekz(2) = String.Empty : AppState.ekz(3) = "third part"
                AppState.ProfileName = "corpus"   ' as a picked file's name sets it (MainForm8.5)
                Try
                    Assert.Contains("DataImportModule.ExportReport ", FailureWithoutServer(Sub() ClickItem(form, 6)).StackTrace)
                    Assert.Contains("third part", AppState.ReportTitle)
                    Assert.Contains("CORPUS", AppState.ReportTitle)   ' the profile's name in upper case
                Finally
                    Array.Copy(slots, AppState.ekz, 4) : AppState.ProfileName = profile
                End Try
                Assert.Contains("ExportToTextFile", FailureWithoutServer(Sub() ClickItem(form, 9)).StackTrace)
                form.GetRadioSlot05.Checked = True
                Assert.Equal({"DialogForm"}, ShownBy(Sub() ClickItem(form, 9)))   ' Mono's save dialog (CommonDialog.DialogForm)
                AppState.EditionLevel = 4
                Try
                    Assert.Equal({StringTable2.GetString(858329338)}, ShownBy(Sub() ClickItem(form, 8)))
                    Assert.Equal({StringTable2.GetString(858329338)}, ShownBy(Sub() ClickItem(form, 9)))
                Finally
                    AppState.EditionLevel = 0
                End Try
            End Using
        End Sub

        ''' <summary>After a subset has taken the unchecked words' columns out of the grid's table, and the rows left with
        ''' no word, but not one that keeps a single occurrence, in the last column left too (FilterColumns, before its
        ''' first statement), the back button leaves the list with the table's words, so a next subset gets as far as the
        ''' first did (with no server here, its first statement) instead of failing on a column already taken out; its
        ''' options window closed unanswered takes the columns out as the second option does. The first and last words'
        ''' columns go as any other, and so do the first and last rows; the subset stage is 3 once the subset's options are answered.</summary>
        <Fact>
        Public Sub BackAfterASubsetLetsTheNextSubsetRun()
            AppState.Messages(980) = "words: "
            Dim saved = AppState.Connection
            Dim answer As Action(Of MainForm2) = Sub(options)
                                                     options.SecondOption.Checked = True
                                                     options.OkButton.PerformClick()
                                                 End Sub
            Using closer As Timer = OptionsAnswerer(Sub(options) answer(options)), form As New GalleryForm()
                Dim words() As String = {"alpha", "beta", "gamma", "delta", "epsilon", "zeta"}
                Dim table As DataTable = WordTable(form, words)
                table.Rows.Add("one alpha", 1, 0, 0, 0, 0, 0)
                For Each word In words
                    table.Rows.Add(word, 1, 2, 3, 4, 5, 6)
                Next
                table.Rows.Add("one beta", 0, 1, 0, 0, 0, 0) : table.Rows.Add("one epsilon", 0, 0, 0, 0, 1, 0) : table.Rows.Add("only zeta", 0, 0, 0, 0, 0, 7)
                form.DataGrid.DataSource = table
                Dim confirm As Control = ConfirmButton(form)
                closer.Start()
                AppState.Connection = New System.Data.SqlClient.SqlConnection()
                AppState.SubsetStage = 0
                Try
                    form.SeriesListView.Items(0).Checked = False : form.SeriesListView.Items(5).Checked = False
                    Record.Exception(Sub() Run(confirm, GetType(Control), "OnClick", EventArgs.Empty))
                    Assert.Equal(words.Concat({"one beta", "one epsilon"}), table.Rows.Cast(Of DataRow)().Select(Function(row) CStr(row(0))))
                    Assert.Equal(3, AppState.SubsetStage)
                    form.PreviousButton.Enabled = True   ' as the subset's end turns it on (GalleryForm.5), past the server here
                    Run(form.PreviousButton, GetType(Control), "OnClick", EventArgs.Empty)
                    form.SeriesListView.Items(3).Checked = False
                    answer = Sub(options) options.Close()
                    Dim failure As Exception = Record.Exception(Sub() Run(confirm, GetType(Control), "OnClick", EventArgs.Empty))
                    Assert.Contains("DropTable", failure.InnerException.StackTrace)
                    Assert.Equal(words.Concat({"one beta"}), table.Rows.Cast(Of DataRow)().Select(Function(row) CStr(row(0))))   ' the first row, which keeps a word, stays
                    ' More than 250 unchecked words go as a few do.
                    Using wide As New GalleryForm()
                        Dim many() As String = Enumerable.Range(1, 254).Select(Function(n) "w" & n).ToArray()
                        Dim manyTable As DataTable = WordTable(wide, many)
                        Dim cells() As Object = Enumerable.Repeat(Of Object)(1, many.Length + 1).ToArray() : cells(0) = "w1"
                        manyTable.Rows.Add(cells)
                        For n As Integer = 3 To many.Length - 1 : wide.SeriesListView.Items(n).Checked = False : Next
                        wide.DataGrid.DataSource = manyTable
                        failure = Record.Exception(Sub() Run(ConfirmButton(wide), GetType(Control), "OnClick", EventArgs.Empty))
                        Assert.Contains("DropTable", failure.InnerException.StackTrace)
                        Assert.Equal(4, manyTable.Columns.Count)
                    End Using
                Finally
                    AppState.Connection = saved : AppState.SubsetStage = 0
                End Try
            End Using
        End Sub

        ''' <summary>With some words unchecked, the subset's first option recomputes the grid from the checked words
        ''' (RefreshGrid, which with no server here fails at its first reader) instead of taking columns out; its third
        ''' (back) leaves the grid's table as it was and the back button off.</summary>
        <Fact>
        Public Sub SubsetFirstOptionRecomputesTheGridAndTheThirdGoesBack()
            AppState.Messages(980) = "words: "
            Dim saved = AppState.Connection
            Dim pick As Func(Of MainForm2, RadioButton) = Nothing
            Using closer As Timer = OptionsAnswerer(Sub(options)
                                                        pick(options).Checked = True
                                                        options.OkButton.PerformClick()
                                                    End Sub), form As New GalleryForm()
                Dim table As DataTable = WordTable(form, {"alpha", "beta", "gamma", "delta"})
                form.SeriesListView.Items(3).Checked = False
                table.Rows.Add("alpha", 1, 2, 3, 4)
                form.DataGrid.DataSource = table
                Dim confirm As Control = ConfirmButton(form)
                closer.Start()
                AppState.Connection = New System.Data.SqlClient.SqlConnection()
                Try
                    pick = Function(options) options.ThirdOption
                    Assert.Null(Record.Exception(Sub() Run(confirm, GetType(Control), "OnClick", EventArgs.Empty)))
                    Assert.Equal(5, table.Columns.Count)
                    Assert.False(form.PreviousButton.Enabled)
                    pick = Function(options) options.FirstOption
                    Dim failure As Exception = Record.Exception(Sub() Run(confirm, GetType(Control), "OnClick", EventArgs.Empty))
                    Assert.Contains("RefreshGrid", failure.InnerException.StackTrace)
                    Assert.Equal(5, table.Columns.Count)
                Finally
                    AppState.Connection = saved : AppState.SubsetStage = 0 : AppState.ReadMode = 0
                End Try
            End Using
        End Sub

        ''' <summary>The import's analysis mode 2 gives the nine items of the corpus gallery.</summary>
        <Fact>
        Public Sub AnalysisModeTwoGivesTheCorpusGallery()
            Using form As New GalleryForm()
                AppState.AnalysisMode = 2
                Run(form, GetType(GalleryForm), "RebuildGalleryItems")
                AppState.AnalysisMode = 0
                Assert.Equal(9, form.GetGalleryPanel.Items.Count)
                Assert.Same(form.GalleryItemTen, form.GetGalleryPanel.Items(0))
            End Using
        End Sub

        ''' <summary>In mode 2 the corpus gallery's export item (the seventh) answers with its message while the export
        ''' button (CancelButton) is off, instead of exporting; its first item ticks the word list's first entry.</summary>
        <Fact>
        Public Sub CorpusGalleryExportItemWaitsForTheExportButton()
            Using form As New GalleryForm()
                AppState.CorpusMode = 2
                Try
                    Run(form, GetType(GalleryForm), "RebuildGalleryItems")
                    form.CancelButton.Enabled = False
                    Assert.Equal({StringTable2.GetString(858329143)}, ShownBy(Sub() ClickItem(form, 6)))
                    ' Its first item ticks the word list's first entry.
                    AppState.ItemCheckEnabled = False
                    form.ItemsView.Items.Add("alpha")
                    ClickItem(form, 0)
                    Assert.True(form.ItemsView.Items(0).Checked)
                Finally
                    AppState.CorpusMode = 0
                End Try
            End Using
        End Sub

        ''' <summary>With every word of the list checked, the last one included, the confirm button recomputes the whole
        ''' grid (RefreshGrid, which with no server here fails at its first reader) without asking for a subset, the read mode
        ''' an earlier subset's answer left set back to 0 first.</summary>
        <Fact>
        Public Sub ConfirmWithEveryWordCheckedRecomputesTheWholeGrid()
            Using form As New GalleryForm()
                Dim table As DataTable = WordTable(form, {"alpha", "beta", "gamma"})
                table.Rows.Add("alpha", 1, 2, 3)
                form.DataGrid.DataSource = table
                AppState.ReadMode = 2   ' as an earlier subset's answer leaves it
                Assert.Contains("RefreshGrid", FailureWithoutServer(Sub() Run(ConfirmButton(form), GetType(Control), "OnClick", EventArgs.Empty)).StackTrace)
                Assert.Equal(0S, AppState.ReadMode)   ' the whole grid clears the subset's answer first
            End Using
        End Sub

        ''' <summary>The facet chart and the word map accept positions from 1 up to the factor count their boxes are filled to
        ''' (GalleryForm.5) and goes on to its statements, as ChartForm.18's twin checks the same boxes; one beyond it is refused.</summary>
        <Fact>
        Public Sub FacetChartAcceptsPositionsUpToTheFactorCount()
            AppState.FactorCount = 3
            Try
                Using form As New GalleryForm()
                    form.LegendComboBox.Text = "1" : form.MarkerComboBox.Text = "3"
                    Assert.Contains("ExecuteSql", FailureWithoutServer(Sub() Run(form, GetType(GalleryForm), "BuildGraph")).StackTrace)
                    ' The word map of the same boxes (PlotResults, which GalleryForm.5 runs right after filling them) goes on too.
                    AppState.CustomModeEnabled = True
                    Assert.Contains("TableExists", FailureWithoutServer(Sub() form.PlotResults()).StackTrace)
                    form.LegendComboBox.Text = "3" : form.MarkerComboBox.Text = "1"
                    Assert.Contains("ExecuteSql", FailureWithoutServer(Sub() Run(form, GetType(GalleryForm), "BuildGraph")).StackTrace)
                    Assert.Contains("TableExists", FailureWithoutServer(Sub() form.PlotResults()).StackTrace)
                    AppState.Messages(835) = "legend" : AppState.Messages(919) = "marker"
                    form.LegendComboBox.Text = "4"
                    Assert.Equal({"legend"}, ShownBy(Sub() Run(form, GetType(GalleryForm), "BuildGraph")))
                    form.LegendComboBox.Text = "1" : form.MarkerComboBox.Text = "4"
                    Assert.Equal({"marker"}, ShownBy(Sub() Run(form, GetType(GalleryForm), "BuildGraph")))
                End Using
            Finally
                AppState.FactorCount = 0 : AppState.CustomModeEnabled = False
            End Try
        End Sub

        ''' <summary>The gallery's bubble chart reads its typed "to" box with Val as the results window's does: "5,0" is
        ''' the fifth dimension, refused as the last one; a "to" equal to the "from" is refused too. Three dimensions, the
        ''' fewest it takes, get as far as that last-dimension check.</summary>
        <Fact>
        Public Sub GalleryBubbleChartReadsTheTypedToDimensionAsItsRangeChecksDo()
            AppState.DimensionCount = 5
            Try
                Using form As New GalleryForm()
                    form.LegendComboBox.Text = " 2" : form.MarkerComboBox.Text = "5,0"
                    Assert.Equal({StringTable2.awk(858416595) & Str(5)}, ShownBy(Sub() form.ShowBubbleChart()))
                    form.MarkerComboBox.Text = "2"   ' "from" must be below "to"
                    Assert.Equal({" !"}, ShownBy(Sub() form.ShowBubbleChart()))
                    AppState.DimensionCount = 3   ' the fewest dimensions it takes: the "to" box reaches the last-dimension check
                    form.MarkerComboBox.Text = "3"
                    Assert.Equal({StringTable2.awk(858416595) & Str(3)}, ShownBy(Sub() form.ShowBubbleChart()))
                End Using
            Finally
                AppState.DimensionCount = 0
            End Try
        End Sub

        ''' <summary>A filter item checked in the fourth mode counts the cases the filter keeps before
        ''' any table opens (fewer than 3 stop it); with no server here the reader that counts is
        ''' seen in the failure.</summary>
        <Fact>
        Public Sub FilterItemCountsTheCasesItKeeps()
            Using form As New GalleryForm()
                AppState.ItemCheckEnabled = False
                form.ItemsView.Items.Add("x = 1").Checked = True
                AppState.ItemCheckEnabled = True
                form.GetRadioSlot04.Checked = True
                ' A theme as the database's fixed-width column may give it, with trailing blanks.
                form.ThemeComboBox.Items.Add("theme  ") : form.ThemeComboBox.SelectedIndex = 0 : AppState.ekz(2) = "earlier"
                Assert.Contains("CountRows", FailureWithoutServer(Sub() Run(form, GetType(GalleryForm), "OnListItemChecked", form.ItemsView, Nothing)).StackTrace)
                ' The count reads the theme's table (ekz(2), without its blanks) under the checked filter (ekz(3)).
                Assert.Equal("SELECT *" & vbCr & " FROM theme" & vbCr & " WHERE x = 1", AppState.ProbePath)
                AppState.ekz(2) = String.Empty : AppState.ekz(3) = String.Empty : AppState.ekz(10) = String.Empty
            End Using
        End Sub

        ''' <summary>The grid menu's second item switches between the expanded and the normal display
        ''' and changes its own caption for the next click, which switches back in the per-variable table (its first
        ''' item's caption holds the radio's label); that first item switches to the general table, read from the work
        ''' tables.</summary>
        <Fact>
        Public Sub GridMenuSwitchesTheDisplay()
            Using form As New GalleryForm()
                AppState.Messages(744) = "normal"
                AppState.Messages(953) = "expanded"
                AppState.ExpandedView = True : form.DataGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                form.ItemContextMenu.Items(0).Text = UCase(form.GetRadioSlot01.Text & form.GetRadioSlot02.Text)
                form.ItemContextMenu.Items(1).Text = "[ normal ]"
                Run(form.ItemContextMenu, GetType(ToolStrip), "OnItemClicked", New ToolStripItemClickedEventArgs(form.ItemContextMenu.Items(1)))
                Assert.Equal("[ expanded ]", form.ItemContextMenu.Items(1).Text)
                Assert.False(AppState.ExpandedView)
                Assert.Equal(DataGridViewAutoSizeColumnsMode.None, form.DataGrid.AutoSizeColumnsMode)
                Run(form.ItemContextMenu, GetType(ToolStrip), "OnItemClicked", New ToolStripItemClickedEventArgs(form.ItemContextMenu.Items(1)))
                Assert.Equal("[ normal ]", form.ItemContextMenu.Items(1).Text)
                Assert.True(AppState.ExpandedView)
                Assert.Equal(DataGridViewAutoSizeColumnsMode.AllCells, form.DataGrid.AutoSizeColumnsMode)
                AppState.NofCllsSpred = 0
                Assert.Contains("ChiSquared", FailureWithoutServer(Sub() Run(form.ItemContextMenu, GetType(ToolStrip), "OnItemClicked", New ToolStripItemClickedEventArgs(form.ItemContextMenu.Items(0)))).StackTrace)
                Assert.True(AppState.IsGeneralView)
            End Using
        End Sub

        ''' <summary>The export button's menu copies the result grid, as the grid's own menu does, and saves it.</summary>
        <Fact>
        Public Sub ExportButtonMenuCopiesTheResultGrid()
            Using form As New GalleryForm()
                AppState.Messages(1735) = "copy"
                form.RowContextMenu.Items(0).Text = "copy"
                form.DataGrid.Columns.Add("term", "term")
                form.DataGrid.Rows.Add("alpha")
                Clipboard.Clear()
                Run(form.RowContextMenu, GetType(ToolStrip), "OnItemClicked", New ToolStripItemClickedEventArgs(form.RowContextMenu.Items(0)))
                Assert.Equal({"term", "alpha"}, Clipboard.GetText().Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries))
                ' Its second item asks where to save the grid.
                AppState.Messages(1734) = "save"
                form.RowContextMenu.Items(1).Text = "save"
                Assert.Equal({"DialogForm"}, ShownBy(Sub() Run(form.RowContextMenu, GetType(ToolStrip), "OnItemClicked", New ToolStripItemClickedEventArgs(form.RowContextMenu.Items(1)))))
            End Using
        End Sub

        ''' <summary>The gallery with its word list holding the given words, outside the filter mode, with no token set.</summary>
        Private Shared Function WithWords(ParamArray words() As String) As GalleryForm
            Dim form As New GalleryForm()
            AppState.Tokens = New String(16) {}
            form.GetRadioSlot04.Checked = False
            For Each word In words
                form.ItemsView.Items.Add(word)
            Next
            AppState.ItemCheckEnabled = True
            Return form
        End Function

        ''' <summary>Outside the filter mode a checked word becomes the first token; with only one
        ''' word checked no report runs and the list stays open for the second. The list's cancel
        ''' takes the word back: the token and the tick are cleared and the list waits for its OK.</summary>
        <Fact>
        Public Sub OneCheckedWordWaitsForTheSecondAndCancelTakesItBack()
            ' The last word stays unticked, so the cancel's untick of it raises no event to re-arm the guard itself.
            Using form As GalleryForm = WithWords("alpha", "beta", "gamma")
                form.ItemsView.Items(1).Checked = True
                Assert.Equal("beta", AppState.Tokens(1))
                Assert.Null(AppState.Tokens(2))
                Assert.True(form.ItemsView.Enabled)
                AppState.SelectionLevel = 3   ' as an earlier two-word report leaves it
                Try
                    Run(form.CancelButton2, GetType(Control), "OnClick", EventArgs.Empty)
                    Assert.Equal(0, AppState.SelectionLevel)
                Finally
                    AppState.SelectionLevel = 0
                End Try
                Assert.Equal(String.Empty, AppState.Tokens(1))
                Assert.False(form.ItemsView.Items(1).Checked)
                Assert.False(form.ItemsView.Enabled)
                Assert.True(AppState.ItemCheckEnabled)
            End Using
        End Sub

        ''' <summary>Unticking the only checked word leaves none checked: the handler stops there, and the
        ''' first token and the chosen word (ekz(10)) stay as the tick left them.</summary>
        <Fact>
        Public Sub UntickingTheOnlyCheckedWordRunsNothing()
            Using form As GalleryForm = WithWords("alpha", "beta")
                form.ItemsView.Items(1).Checked = True
                form.ItemsView.Items(1).Checked = False
                Assert.Equal("beta", AppState.Tokens(1))
                Assert.Equal("beta", AppState.ekz(10))
            End Using
        End Sub

        ''' <summary>A second checked word makes the pair, whose tokens are its two words in the list's order, and runs the
        ''' pair's report (with no server here, its reader is seen in the failure), the list locked while it runs.</summary>
        <Fact>
        Public Sub SecondCheckedWordRunsThePairsReport()
            Using form As GalleryForm = WithWords("alpha", "beta")
                form.ItemsView.Items(1).Checked = True
                Try
                    Assert.Contains("RunReport", FailureWithoutServer(Sub() form.ItemsView.Items(0).Checked = True).StackTrace)
                    Assert.Equal({"alpha", "beta"}, {AppState.Tokens(1), AppState.Tokens(2)})
                    Assert.Null(AppState.Tokens(3))   ' the pair takes the first two tokens only
                    Assert.False(form.ItemsView.Enabled)
                    Assert.Equal(2, AppState.ViewMode)   ' the pair's view, set before the report runs
                    ' The two-word level and flag the pair's report and export read, also set before it runs.
                    Assert.Equal({3, 2}, {AppState.SelectionLevel, AppState.SelectionFlags(1)})
                Finally
                    AppState.ViewMode = 0   ' put back, as the program does before MainForm10 takes input again
                    AppState.SelectionLevel = 0 : AppState.SelectionFlags(1) = 0
                End Try
            End Using
        End Sub

        ''' <summary>After a pair's report its export stays on for the pair's two words; a new
        ''' first word clears both tokens, and the export goes off with them, as the list's cancel
        ''' turns it off when it clears them, so it cannot run for the new word and an empty one.</summary>
        <Fact>
        Public Sub ANewFirstWordAfterAPairTurnsThePairExportOff()
            Using form As New GalleryForm()
                AppState.Tokens = New String(16) {}
                form.GetRadioSlot04.Checked = False
                form.GetRadioSlot03.Checked = True
                form.ItemsView.Items.Add("alpha")
                form.ItemsView.Items.Add("beta")
                form.ItemsView.Items.Add("gamma")
                AppState.Tokens(1) = "alpha"
                AppState.Tokens(2) = "beta"
                form.CancelButton.Enabled = True
                AppState.ItemCheckEnabled = True
                form.ItemsView.Items(2).Checked = True
                Assert.False(form.CancelButton.Enabled)
                ' The second token is cleared with the first.
                Assert.Equal(String.Empty, AppState.Tokens(2))
            End Using
        End Sub

        ''' <summary>Choosing a series option, or a view, in the gallery's lists runs the change the
        ''' gallery's own code runs after filling them: the series choice sets UseSeries and goes on
        ''' to the view change.</summary>
        <Fact>
        Public Sub ChoosingTheSeriesOrTheViewRunsTheViewChange()
            Using form As New GalleryForm()
                AppState.Messages = Enumerable.Repeat("text", 2000).ToArray()
                AppState.Messages(1495) = "one" : AppState.Messages(1496) = "two"
                form.SeriesComboBox.Items.AddRange({"one", "two"})
                form.SeriesComboBox.SelectedIndex = 1
                AppState.UseSeries = False : AppState.SelectionActive = False
                Run(form.SeriesComboBox, GetType(ComboBox), "OnSelectionChangeCommitted", EventArgs.Empty)
                Assert.True(AppState.UseSeries)
                Assert.True(AppState.SelectionActive)
                AppState.SelectionActive = False
                Run(form.FormatComboBox, GetType(ComboBox), "OnSelectionChangeCommitted", EventArgs.Empty)
                Assert.True(AppState.SelectionActive)
            End Using
        End Sub

        ''' <summary>Closing the gallery (FormClosed) clears the analysis state it shared: the
        ''' outputs, the read mode, the second supplementary count, the map's association type
        ''' (0 while the map is not standardized), both tokens and the two-word flags; the window is disposed.</summary>
        <Fact>
        Public Sub ClosingTheGalleryClearsItsSharedState()
            Dim startMode As Integer = AppState.StartMode
            Using form As New GalleryForm()
                AppState.StartMode = 5
                AppState.ReadMode = 3
                AppState.Tokens(1) = "alpha"
                AppState.SelectionLevel = 3 : AppState.SelectionFlags(1) = 2
                AppState.QuaMapLoaded = True
                AppState.QuaOutput(1) = "first"
                AppState.QuaNumVarSupp(1) = 3
                AppState.QuaMapStand = False : AppState.QuaTyMapAssoc = 1
                AppState.Tokens(2) = "beta"
                Run(form, GetType(Form), "OnFormClosed", New FormClosedEventArgs(CloseReason.UserClosing))
                Assert.Equal(String.Empty, AppState.QuaOutput(1))
                Assert.Equal(0, AppState.QuaNumVarSupp(1))
                Assert.Equal(0, AppState.QuaTyMapAssoc)
                Assert.Equal(String.Empty, AppState.Tokens(2))
                Assert.Equal(0, CInt(AppState.ReadMode))
                Assert.Equal(String.Empty, AppState.Tokens(1))
                Assert.Equal(0, AppState.SelectionLevel)
                Assert.Equal(0, AppState.SelectionFlags(1))
                Assert.Equal(String.Empty, AppState.QuaOutput(11))
                Assert.False(AppState.QuaMapLoaded)
                Assert.True(form.IsDisposed)
            End Using
            AppState.StartMode = startMode
        End Sub

        ''' <summary>The network check refuses mode 3 with bModAbb set before it reads the work tables, which it reads otherwise.</summary>
        <Fact>
        Public Sub NetworkCheckRefusesModeThreeWithBModAbbBeforeTheTables()
            AppState.nTM = 3 : AppState.bModAbb = 1
            Try
                Using form As New ExportForm()
                    Assert.Equal({StringTable2.GetString(858759737)}, ShownBy(Sub() Run(form.sixthButton, GetType(Control), "OnClick", EventArgs.Empty)))
                    AppState.bModAbb = 0
                    Assert.Contains("TableExists", FailureWithoutServer(Sub() Run(form.sixthButton, GetType(Control), "OnClick", EventArgs.Empty)).StackTrace)
                End Using
            Finally
                AppState.nTM = 0 : AppState.bModAbb = 0
            End Try
        End Sub

        ''' <summary>The cluster analysis picture box, like the network check, asks whether the item table exists
        ''' before it counts the table's items.</summary>
        <Fact>
        Public Sub ClusterAnalysisChecksTheItemTableBeforeItCountsIt()
            Using form As New ExportForm()
                Assert.Contains("TableExists", FailureWithoutServer(Sub() Run(form.firstPictureBox2, GetType(Control), "OnClick", EventArgs.Empty)).StackTrace)
            End Using
        End Sub

        ''' <summary>The export window's other commands each start from the work tables (the save button first sets its file
        ''' dialog's filter, a hidden string here), so with no server each click's failure names the routine it runs.</summary>
        <Fact>
        Public Sub ExportWindowCommandsRunTheirOwnRoutines()
            Using form As New ExportForm()
                For Each job In {Tuple.Create(Of Control, String)(form.primaryButton, "ExportData"), Tuple.Create(Of Control, String)(form.secondaryButton, "OnExportClick"),
                                     Tuple.Create(Of Control, String)(form.thirdButton, "ReloadChecklist"), Tuple.Create(Of Control, String)(form.secondPictureBox2, "RunDatasetAnalysis"),
                                     Tuple.Create(Of Control, String)(form.thirdPictureBox2, "RunSecondaryAnalysis"), Tuple.Create(Of Control, String)(form.fourthPictureBox2, "OpenDendrogramTab"),
                                     Tuple.Create(Of Control, String)(form.fifthPictureBox2, "RunQuickAnalysis"), Tuple.Create(Of Control, String)(form.sixthPictureBox, "OpenDendrogramWithFlag"),
                                     Tuple.Create(Of Control, String)(form.seventhPictureBox, "ShowReportTable"), Tuple.Create(Of Control, String)(form.eighthPictureBox, "ShowReportTableWaiting")}
                    Assert.Contains(job.Item2, FailureWithoutServer(Sub() Run(job.Item1, GetType(Control), "OnClick", EventArgs.Empty), job.Item2 <> "OnExportClick").StackTrace)
                Next
            End Using
        End Sub

        ''' <summary>With emn 5 the network export starts from level 0 (elj), set before it reads the work tables.</summary>
        <Fact>
        Public Sub NetworkExportWithEmnFiveStartsFromLevelZero()
            AppState.emn = 5 : AppState.elj = 4
            Try
                Using form As New ExportForm()
                    Assert.Contains("ExportData", FailureWithoutServer(Sub() Run(form.primaryButton, GetType(Control), "OnClick", EventArgs.Empty)).StackTrace)
                    Assert.Equal(0, AppState.elj)
                End Using
            Finally
                AppState.emn = 0 : AppState.elj = 0
            End Try
        End Sub

        ''' <summary>The export button refuses tasks 1 and 4 with its message before it prepares its save dialog.</summary>
        <Fact>
        Public Sub ExportButtonRefusesTasksOneAndFour()
            Try
                Using form As New ExportForm()
                    For Each task In {1, 4}
                        AppState.taskTM = task
                        Assert.Equal({StringTable2.GetString(858762073)}, ShownBy(Sub() Run(form.secondaryButton, GetType(Control), "OnClick", EventArgs.Empty)))
                    Next
                End Using
            Finally
                AppState.taskTM = 0
            End Try
        End Sub

        ''' <summary>Language 3 with a VGD source is refused with its message by the primary, dataset and secondary
        ''' analyses, before any of them reads the item table.</summary>
        <Fact>
        Public Sub AnalysesRefuseLanguageThreeWithAVgdSource()
            AppState.LangUsed = 3 : AppState.VGDSource = 1
            Try
                Using form As New ExportForm()
                    For Each box In {form.firstPictureBox2, form.secondPictureBox2, form.thirdPictureBox2}
                        Assert.Equal({StringTable2.GetString(858759737)}, ShownBy(Sub() Run(box, GetType(Control), "OnClick", EventArgs.Empty)))
                    Next
                End Using
            Finally
                AppState.LangUsed = 0 : AppState.VGDSource = 0
            End Try
        End Sub

        ''' <summary>In module 6 with language 3 the dataset analysis asks whether to go on and, unless answered No, counts
        ''' the dialogues (LibAssegnaDimensioni, with no server here its reader fails) instead of checking the item table.</summary>
        <Fact>
        Public Sub DatasetAnalysisInModuleSixCountsTheDialogues()
            Dim savedModule As Integer = AppState.ActiveModule
            AppState.ActiveModule = 6 : AppState.LangUsed = 3
            Try
                Using form As New ExportForm()
                    Assert.Contains("LibAssegnaDimensioni", FailureWithoutServer(Sub() Run(form.secondPictureBox2, GetType(Control), "OnClick", EventArgs.Empty)).StackTrace)
                End Using
            Finally
                AppState.ActiveModule = savedModule : AppState.LangUsed = 0
            End Try
        End Sub

        ''' <summary>The dataset and quick analyses refuse a positive profile mode other than 4 (the dataset one also lets
        ''' 8 through) with their message; the quick analysis skips that check for language 5. A mode let through goes on to
        ''' the item table (with no server here, its reader fails).</summary>
        <Fact>
        Public Sub DatasetAndQuickAnalysesRefuseOtherProfileModes()
            Try
                Using form As New ExportForm()
                    AppState.ProfileMode = 1
                    Assert.Equal({StringTable2.GetString(858764311)}, ShownBy(Sub() Run(form.secondPictureBox2, GetType(Control), "OnClick", EventArgs.Empty)))
                    Assert.Equal({StringTable2.GetString(858764311)}, ShownBy(Sub() Run(form.fifthPictureBox2, GetType(Control), "OnClick", EventArgs.Empty)))
                    AppState.LangUsed = 5
                    Assert.Contains("RunQuickAnalysis", FailureWithoutServer(Sub() Run(form.fifthPictureBox2, GetType(Control), "OnClick", EventArgs.Empty)).StackTrace)
                    AppState.LangUsed = 0 : AppState.ProfileMode = 8
                    Assert.Contains("RunDatasetAnalysis", FailureWithoutServer(Sub() Run(form.secondPictureBox2, GetType(Control), "OnClick", EventArgs.Empty)).StackTrace)
                End Using
            Finally
                AppState.ProfileMode = 0 : AppState.LangUsed = 0
            End Try
        End Sub

        ''' <summary>Shown, the export window clears the read mode its caller left; its close button closes it.</summary>
        <Fact>
        Public Sub ExportWindowShownClearsTheReadModeAndItsCloseButtonClosesIt()
            Using form As New ExportForm()
                RemoveHandler form.Load, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), form, "ReloadChecklist"), EventHandler)   ' it reads the work tables
                AppState.ReadMode = 2
                form.Show()
                Application.DoEvents()
                Assert.Equal(0S, AppState.ReadMode)
                Run(form.actionButton, GetType(Control), "OnClick", EventArgs.Empty)
                Assert.True(form.IsDisposed)
            End Using
        End Sub

        ''' <summary>The word list's OK opens the list again with no word ticked; outside the filter mode, with the
        ''' export button (CancelButton) on, it keeps the selection level the export reads.</summary>
        <Fact>
        Public Sub WordListOkOpensTheListAgainWithNoTicks()
            Using form As New GalleryForm()
                AppState.Tokens = New String(16) {}
                AppState.ItemCheckEnabled = False
                form.ItemsView.Items.Add("alpha").Checked = True
                form.ItemsView.Enabled = False
                form.GetRadioSlot04.Checked = False : form.GetRadioSlot03.Checked = True
                form.CancelButton.Enabled = True   ' as a word picked turns it on (GalleryForm.9)
                AppState.SelectionLevel = 3
                Try
                    Run(form.OkButton, GetType(Control), "OnClick", EventArgs.Empty)
                    Assert.True(form.ItemsView.Enabled)
                    Assert.False(form.ItemsView.Items(0).Checked)
                    Assert.True(AppState.ItemCheckEnabled)
                    Assert.Equal(3, AppState.SelectionLevel)
                    ' With the export button off it keeps the level too while a first word is still picked.
                    form.CancelButton.Enabled = False : AppState.Tokens(1) = "alpha"
                    Run(form.OkButton, GetType(Control), "OnClick", EventArgs.Empty)
                    Assert.Equal(3, AppState.SelectionLevel)
                    ' With no word picked it clears the level; only the first two tokens count, not
                    ' the import's file name in Tokens(3).
                    AppState.Tokens(1) = String.Empty : AppState.Tokens(3) = "WORDS.TXT"
                    Run(form.OkButton, GetType(Control), "OnClick", EventArgs.Empty)
                    Assert.Equal(0, AppState.SelectionLevel)
                Finally
                    AppState.SelectionLevel = 0 : AppState.Tokens(1) = String.Empty : AppState.Tokens(3) = Nothing
                End Try
            End Using
        End Sub

        ''' <summary>When the gallery is shown its first item is selected (GalleryForm.11), like its sibling windows.</summary>
        <Fact>
        Public Sub GallerySelectsItsFirstItemWhenShown()
            Using form As New GalleryForm()
                Run(form, GetType(Form), "OnShown", EventArgs.Empty)
                Assert.True(form.GalleryItemOne.Selected)
            End Using
        End Sub

        ''' <summary>The arrow beside the gallery folds its content panel away and back.</summary>
        <Fact>
        Public Sub GalleryArrowFoldsAndUnfoldsTheContentPanel()
            Using form As New GalleryForm()
                RemoveHandler form.Load, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), form, "OnFormLoad"), EventHandler)
                RemoveHandler form.Shown, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), form, "SelectDefaultItem"), EventHandler)
                form.Show()
                Dim before As Boolean = form.ContentPanel.Visible
                Run(form.ThumbnailBox, GetType(Control), "OnClick", EventArgs.Empty)
                Assert.NotEqual(before, form.ContentPanel.Visible)
                Run(form.ThumbnailBox, GetType(Control), "OnClick", EventArgs.Empty)
                Assert.Equal(before, form.ContentPanel.Visible)
            End Using
        End Sub

        ''' <summary>The period chart's own menu (SecondaryChart's custom menu) under the trend choice (Messages(672)): its
        ''' third menu's first item opens the bubble chart, which refuses fewer than three periods, as the 3-D button
        ''' (GalleryResetButton) does; its second item does nothing; its second menu redraws the period chart.</summary>
        <Fact>
        Public Sub PeriodChartMenuOpensTheBubbleChartUnderTheTrendChoice()
            AppState.UnitIndex = 1 : AppState.LoadMessages()
            AppState.DimensionCount = 2
            Try
                Using form As New GalleryForm()
                    form.FormatComboBox.Text = AppState.Messages(672)
                    Dim handlers = DirectCast(GetType(Gigasoft.ProEssentials.PeChart).GetField("PeCustomMenuEvent", Flags).GetValue(form.SecondaryChart), [Delegate])
                    Assert.Equal({" ! "}, ShownBy(Sub() handlers.DynamicInvoke(form.SecondaryChart, New Gigasoft.ProEssentials.EventArg.CustomMenuEventArgs(2, 1))))
                    ' Its second menu redraws the period chart (BuildGraph, which refuses an empty from period) with epo on for its first item.
                    Assert.Equal({AppState.Messages(835)}, ShownBy(Sub() handlers.DynamicInvoke(form.SecondaryChart, New Gigasoft.ProEssentials.EventArg.CustomMenuEventArgs(1, 1))))
                    Assert.True(AppState.epo)
                    Assert.Empty(ShownBy(Sub() handlers.DynamicInvoke(form.SecondaryChart, New Gigasoft.ProEssentials.EventArg.CustomMenuEventArgs(2, 2))))
                    Assert.Equal({" ! "}, ShownBy(Sub() Run(GetType(GalleryForm).GetProperty("GalleryResetButton", Flags).GetValue(form), GetType(Control), "OnClick", EventArgs.Empty)))
                End Using
            Finally
                AppState.DimensionCount = 0 : AppState.epo = False
            End Try
        End Sub

        ''' <summary>A click in the gallery's grid makes the clicked cell current; a pick in its table list (PaletteComboBox)
        ''' loads that table's columns into the word list and the export button (CancelButton) starts from the work tables,
        ''' so with no server here each failure names its routine.</summary>
        <Fact>
        Public Sub GalleryGridClickTableListAndExportButtonRunTheirJobs()
            Using form As New GalleryForm()
                form.DataGrid.Columns.Add("a", "a") : form.DataGrid.Columns.Add("b", "b")
                form.DataGrid.Rows.Add(1, 2) : form.DataGrid.Rows.Add(3, 4)
                Run(form.DataGrid, GetType(DataGridView), "OnCellClick", New DataGridViewCellEventArgs(1, 0))
                Assert.Same(form.DataGrid.Rows(0).Cells(1), form.DataGrid.CurrentCell)
                form.PaletteComboBox.Items.AddRange({"novels", "poems"})
                AppState.EventsEnabled = False
                form.PaletteComboBox.SelectedIndex = 1   ' with events off (as while the lists are filled) the pick loads nothing
                AppState.EventsEnabled = True
                form.SeriesListView.Items.Add("earlier word")
                Assert.Contains("OnPaletteSelected", FailureWithoutServer(Sub() form.PaletteComboBox.SelectedIndex = 0).StackTrace)
                Assert.Equal(0, form.SeriesListView.Items.Count)   ' the earlier table's words go first
                Assert.Contains("ExportClick", FailureWithoutServer(Sub() Run(form.CancelButton, GetType(Control), "OnClick", EventArgs.Empty)).StackTrace)
            End Using
        End Sub

        ''' <summary>The gallery's load (OnFormLoad, as its openers show it) and its close (HandleFormClosing, which first
        ''' asks for the import table) read the work tables: with no server here each failure names its routine. The load
        ''' first sets the read mode back to 0.</summary>
        <Fact>
        Public Sub GalleryLoadAndCloseReadTheWorkTables()
            AppState.UnitIndex = 1 : AppState.LoadMessages()
            Using form As New GalleryForm()
                AppState.Tokens(1) = "alpha"   ' as an earlier pair leaves it; the load clears it also without the database
                AppState.ReadMode = 3
                Assert.Contains("OnFormLoad", WindowFailureWithoutServer(Sub() form.Show()).StackTrace)
                Assert.Equal(String.Empty, AppState.Tokens(1))
                ' The grid menu's second item gets the caption its click matches to switch to the normal display.
                Assert.Equal(StringTable2.GetString(858307564) & AppState.Messages(744) & StringTable2.GetString(858397353), form.ItemContextMenu.Items(1).Text)
                Assert.Equal(0S, AppState.ReadMode)
                Assert.Contains("HandleFormClosing", WindowFailureWithoutServer(Sub() form.Close()).StackTrace)
            End Using
        End Sub

    End Class

End Namespace
