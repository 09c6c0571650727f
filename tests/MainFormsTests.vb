Namespace GalleFen.Tests

    ''' <summary>
    ''' The cluster chart window (MainForm), the corpus summary dialog (MainForm3) and the record
    ''' list manager (MainForm5), run through their own handlers as their events call them.
    ''' </summary>
    Public Class MainFormsTests

        Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

        Private Shared Sub Invoke(target As Object, name As String, ParamArray args() As Object)
            target.GetType().GetMethod(name, Flags).Invoke(target, args)
        End Sub

        ' Raises the chart's custom-menu event as a click on one of its menu entries does.
        Private Shared Sub ChooseMenu(chart As PeChart, menu As Integer, submenu As Integer)
            Dim handlers = DirectCast(GetType(PeChart).GetField("PeCustomMenuEvent", Flags).GetValue(chart), [Delegate])
            handlers.DynamicInvoke(chart, New CustomMenuEventArgs(menu, submenu))
        End Sub

        ''' <summary>The chart gallery offers its nine chart types, in the form's order, each with its tip.</summary>
        <Fact>
        Public Sub GalleryOffersTheNineChartTypes()
            Using form As New MainForm()
                Invoke(form, "PopulateGallery")
                Assert.Equal(9, form.GalleryPanel.Items.Count)
                Assert.Same(form.GalleryItem15, form.GalleryPanel.Items(0))
                Assert.Same(form.GalleryItem03, form.GalleryPanel.Items(8))
                Assert.Equal("858281561", form.GalleryItem15.Label.TooltipText)
            End Using
        End Sub

        ''' <summary>The cluster window's charts button (SecondaryButton, HandleActionClick) opens the chart window for the
        ''' clusters (ShowChartsForm, ekz(12) 858280660): p_Flag_T_Format_START, which would ask OptionsDialog2 first, is
        ''' set only to 0. With a keyword file (kwfile 1) the link tables fix the cluster count at 20; without one it is kept.</summary>
        <Fact>
        Public Sub ClusterChartsButtonOpensTheChartWindow()
            Dim clusnum As Integer = AppState.clusnum
            Using form As New MainForm()
                For Each kwfile In {0, 1}
                    Dim kind As String = Nothing, failure As Exception = Nothing
                    ' The chart window's load reads the work tables, which fails here; its failure is taken here.
                    Dim onFailure As Threading.ThreadExceptionEventHandler = Sub(o, a) failure = If(failure, a.Exception)
                    AddHandler Application.ThreadException, onFailure
                    Try
                        AppState.kwfile = kwfile : AppState.clusnum = 7
                        ReadChartOpenedBy(Sub() Invoke(form.SecondaryButton, "OnClick", EventArgs.Empty), Sub(chart) kind = AppState.ekz(12))
                        Assert.Equal(If(kwfile = 1, 20, 7), AppState.clusnum)
                    Finally
                        RemoveHandler Application.ThreadException, onFailure
                        AppState.ekz(12) = String.Empty : AppState.kwfile = 0 : AppState.clusnum = clusnum
                    End Try
                    Assert.Equal("858280660", kind)
                    Assert.Contains("BuildLinkTables", failure.StackTrace)   ' the clusters' chart starts from their link tables
                Next
            End Using
        End Sub

        ''' <summary>The toolbars' close buttons (the close slot of ChartForm's and MainForm10's toolbars, tooltip
        ''' Messages(185)) close the chart, gallery, cluster and word windows, as their close boxes do.</summary>
        <Fact>
        Public Sub ToolbarCloseButtonsCloseTheirWindows()
            Dim chart As New MainForm9(), gallery As New GalleryForm(), cluster As New MainForm(), words As New MainForm7()
            For Each pair In {Tuple.Create(Of Form, Button)(chart, chart.FooterButton), Tuple.Create(Of Form, Button)(gallery, gallery.ResetButton), Tuple.Create(Of Form, Button)(cluster, cluster.SeptenaryButton), Tuple.Create(Of Form, Button)(words, words.CancelButton)}
                Dim form As Form = pair.Item1
                ' The closing handlers drop work tables and show the main window again: not run here.
                RemoveHandler form.FormClosing, DirectCast([Delegate].CreateDelegate(GetType(FormClosingEventHandler), form, "HandleFormClosing"), FormClosingEventHandler)
                RemoveHandler form.FormClosed, DirectCast([Delegate].CreateDelegate(GetType(FormClosedEventHandler), form, "HandleFormClosed", False, False), FormClosedEventHandler)
                GetType(Button).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(pair.Item2, {EventArgs.Empty})
                Assert.True(form.IsDisposed, form.GetType().Name)
            Next
        End Sub

        ''' <summary>The cluster window's load (HandleFormLoad, as MainForm9 opens it) and its close (HandleFormClosing, which
        ''' first drops the temporary worksheet tables) read the work tables: with no server here each failure names its routine;
        ''' once closed (HandleFormClosed) it shows the hidden main window again. Outside the documents mode (ekz(11)) the load
        ''' turns the tertiary button off first. Loaded in the alternative mode (p_Flag_Mode_ALT 1) its list offers items only,
        ''' and under the T-format flag 10 (p_Flag_T_Format_ON) its close button is off; its level list runs from 1 to the
        ''' focal length of the polarity (F_Polarity 1: the positive one).</summary>
        <Fact>
        Public Sub ClusterWindowLoadAndCloseReadTheWorkTablesAndTheClosedWindowShowsTheMainWindow()
            AppState.UnitIndex = 1 : AppState.LoadMessages() : AppState.ekz(11) = String.Empty
            WithMainWindowWithoutLoad(Sub(main)
                                          Using form As New MainForm()
                                              Assert.Contains("HandleFormLoad", WindowFailureWithoutServer(Sub() form.Show()).StackTrace)
                                              Assert.False(form.TertiaryButton.Enabled)
                                              Assert.Equal({AppState.Messages(266), AppState.Messages(1223)}, form.SeriesComboBox.Items.Cast(Of String)())   ' items, then indicators (ModeListBox)
                                              AppState.p_Flag_Mode_ALT = 1 : AppState.p_Flag_T_Format_ON = 10 : AppState.ekz(11) = StringTable2.GetString(858391274)
                                              AppState.F_Polarity = 1 : AppState.F_Focal_Length_POS = 3 : AppState.F_Focal_Length_NEG = 2
                                              form.ExportFormatComboBox.Items.Add("old")   ' emptied by the load before it reads the tables
                                              Try
                                                  Assert.Contains("HandleFormLoad", FailureWithoutServer(Sub() Invoke(form, "OnLoad", EventArgs.Empty)).StackTrace)
                                              Finally
                                                  AppState.p_Flag_Mode_ALT = 0 : AppState.p_Flag_T_Format_ON = 0 : AppState.ekz(11) = String.Empty
                                                  AppState.F_Polarity = 0 : AppState.F_Focal_Length_POS = 0 : AppState.F_Focal_Length_NEG = 0
                                              End Try
                                              Assert.True(form.TertiaryButton.Enabled)   ' in the documents mode (ekz(11)) the tertiary button is on
                                              Assert.Empty(form.ExportFormatComboBox.Items)
                                              Assert.Equal({"1", "2", "3"}, form.SelectionComboBox.Items.Cast(Of String)())   ' the levels of the positive polarity's focal length
                                              Assert.Equal("1", form.SelectionComboBox.Text)   ' the first level is picked, as its item is written (no leading space)
                                              Assert.Equal({AppState.Messages(266)}, form.SeriesComboBox.Items.Cast(Of String)())
                                              Assert.False(form.CloseButton.Enabled)
                                              Assert.Contains("HandleFormClosing", WindowFailureWithoutServer(Sub() form.Close()).StackTrace)
                                              Invoke(form, "OnFormClosed", New FormClosedEventArgs(CloseReason.UserClosing))
                                              Assert.True(main.Visible)
                                          End Using
                                      End Sub)
        End Sub

        ''' <summary>The factor graph's third menu switches between point and bubble plots.</summary>
        <Fact>
        Public Sub GraphMenuSwitchesBetweenPointAndBubblePlots()
            Using form As New MainForm()
                AppState.Flag_Excel = False
                ChooseMenu(form.GraphControl, 2, 2)
                Assert.Equal(2, AppState.ReadMode)
                ChooseMenu(form.GraphControl, 2, 1)
                Assert.Equal(0, AppState.ReadMode)
                ' The second entry of its second menu puts the bubbles back too.
                AppState.ReadMode = 2
                ChooseMenu(form.GraphControl, 1, 2)
                Assert.Equal(0, AppState.ReadMode)
            End Using
        End Sub

        ''' <summary>The bar chart's first menu sets the mode its chart is rebuilt in, and once the window's load
        ''' has set Flag_Excel the rebuild, as a pick in its database list, goes on to read the chart's table.</summary>
        <Fact>
        Public Sub BarChartMenuSetsTheRebuildMode()
            Using form As New MainForm()
                AppState.Flag_Excel = False
                ChooseMenu(form.ChartControl, 0, 2)
                Assert.Equal(75, AppState.ReadMode)
                AppState.Flag_Excel = True : AppState.Messages = Enumerable.Repeat("text", 2000).ToArray()   ' as MainForm's load leaves the flag
                Try
                    Assert.Contains("ChartTypeComboBox_SelectedIndexChanged", FailureWithoutServer(Sub() ChooseMenu(form.ChartControl, 0, 2)).StackTrace)
                    form.ExportFormatComboBox.Items.Add("novels") : form.ExportFormatComboBox.SelectedIndex = 0
                    Assert.Contains("ChartTypeComboBox_SelectedIndexChanged", FailureWithoutServer(Sub() Invoke(form.ExportFormatComboBox, "OnSelectionChangeCommitted", EventArgs.Empty)).StackTrace)
                    ' It reads the table named by the prefixed database name without its first character.
                    Assert.Equal(StringTable2.GetString(858284942) & (StringTable2.GetString(858392686) & "novels").Substring(1) & StringTable2.GetString(858284647), AppState.ProbePath)
                Finally
                    AppState.Flag_Excel = False
                End Try
            End Using
        End Sub

        ''' <summary>The factor graph takes only axes between 1 and the number of components.</summary>
        <Fact>
        Public Sub FactorGraphRefusesAnAxisBeyondTheComponents()
            AppState.UnitIndex = 1 : AppState.LoadMessages()
            AppState.ComponentCount = 3
            Using form As New MainForm()
                form.AxisComboBox.Text = "2"
                form.LegendComboBox.Text = "4"
                Dim shown As String() = ShownBy(Sub() form.RefreshGraph())
                Assert.Single(shown)
                form.AxisComboBox.Text = "0" : form.LegendComboBox.Text = "2"
                shown = ShownBy(Sub() form.RefreshGraph())
                Assert.Single(shown)
                ' A first axis equal to the number of components and a second axis of 1 are taken: the graph goes on to read its tables.
                form.AxisComboBox.Text = "3" : form.LegendComboBox.Text = "1"
                Assert.Contains("RefreshGraph", FailureWithoutServer(Sub() form.RefreshGraph()).StackTrace)
                ' So is a second axis equal to the number of components.
                form.LegendComboBox.Text = "3"
                Assert.Contains("RefreshGraph", FailureWithoutServer(Sub() form.RefreshGraph()).StackTrace)
            End Using
        End Sub

        ''' <summary>After a decomposition that keeps its count as ComponentCount (ExportPcaTables, twin of RunAnalysis), the
        ''' factor graph takes axes 1 and 2 and goes on to read its tables; its top values (LoadTopValues), whose read
        ''' finds no row here, are their 20 slots at 0.</summary>
        <Fact>
        Public Sub FactorGraphTakesTheAxesOfTheLastDecomposition()
            AppState.UnitIndex = 1 : AppState.LoadMessages()
            AppState.ComponentCount = 0
            Dim pairs As New DataTable
            pairs.Columns.Add("group", GetType(Integer)) : pairs.Columns.Add("column", GetType(Integer)) : pairs.Columns.Add("value", GetType(Double))
            For i = 0 To 5 : pairs.Rows.Add(i Mod 3 + 1, i Mod 2 + 1, 1.0 + i) : Next
            Assert.Empty(ShownBy(Sub() FailureWithoutServer(Sub() ReportBuilder.ExportPcaTables(pairs, 3, True))))   ' each group is scaled, with no error message
            ' Scaled to unit length, three groups on one row (3, 5 and 4) weigh alike in the column coordinates the decomposition
            ' leaves in epu while elp is 222.
            pairs.Rows.Clear() : pairs.Rows.Add(1, 1, 3.0) : pairs.Rows.Add(2, 1, 5.0) : pairs.Rows.Add(3, 1, 4.0)
            AppState.elp = 222 : AppState.epu = New Double(10, 2) {}
            FailureWithoutServer(Sub() ReportBuilder.ExportPcaTables(pairs, 3, True))
            AppState.elp = 0
            Assert.Equal(AppState.epu(0, 0), AppState.epu(0, 1), 6) : Assert.Equal(AppState.epu(0, 0), AppState.epu(0, 2), 6)
            Assert.NotEqual(0.0, AppState.epu(0, 0))   ' and are not 0: a group's only value counts in its own length, so it is scaled to 1, not divided by 0
            ' Eleven groups, each with one value on its own column, give all eleven axes: the last, axis 10, has its column
            ' coordinates too, a unit vector.
            pairs.Rows.Clear() : For g = 1 To 11 : pairs.Rows.Add(g, g, 1.0) : Next
            AppState.elp = 222 : AppState.epu = New Double(10, 10) {}
            FailureWithoutServer(Sub() ReportBuilder.ExportPcaTables(pairs, 11, True))
            AppState.elp = 0
            Assert.Equal(1.0, Enumerable.Range(0, 11).Sum(Function(c) AppState.epu(10, c) ^ 2), 6)
            Using form As New MainForm()
                form.AxisComboBox.Text = " 1" : form.LegendComboBox.Text = " 2"
                AppState.[end] = Nothing
                Assert.Contains("RefreshGraph", FailureWithoutServer(Sub() form.RefreshGraph()).StackTrace)
                Assert.Equal(Enumerable.Repeat("0", 20), AppState.[end].Skip(1))
            End Using
            AppState.ComponentCount = 0
        End Sub

        ''' <summary>Opening the corpus dialog shows the corpus summary: size, texts, variables, name and path.</summary>
        <Fact>
        Public Sub CorpusDialogShowsTheCorpusSummary()
            AppState.UnitIndex = 1 : AppState.LoadMessages()
            ' Language 7 under the first language's stored name is taken as language 1.
            AppState.ReadMode = 0 : AppState.LanguageId = 7 : AppState.CategoryName = StringTable2.GetString(858396567) : AppState.SelectionType = 1
            AppState.CategoriesEdited = True
            AppState.elr(1) = 40000 : AppState.elr(2) = 1 : AppState.elr(3) = 5 : AppState.elr(4) = 3 : AppState.elr(9) = 2
            AppState.DictionaryName = "novels"
            AppState.ReferencePath = "C:\corpus\novels.txt"
            Using form As New MainForm3()
                form.Show()
                Assert.Equal(" 40000858769070", form.NoteLabel.Text)
                Assert.Equal(" 5eng55", form.DetailLabel.Text)
                Assert.Equal(" 3", form.StatusLabel.Text)
                Assert.Equal("eng1284", form.CountLabel.Text)
                Assert.Equal("novels", form.SourceValueLabel.Text)
                ' The most-items box's up arrow goes from 3,000 by a step of 500.
                form.GetMaxItemsUpDown.UpButton() : Assert.Equal(3500D, form.GetMaxItemsUpDown.Value)
                Assert.Equal("C:\corpus\novels.txt", form.PathTextBox.Text)
                Assert.Contains(StringTable2.GetString(858351330), form.GetLanguage1ValueLabel.Text)
                Assert.Equal(1, AppState.LanguageId)
                Assert.True(form.ExtraCaptionLabel.Visible)
                Assert.True(form.NinthOptionRadio.Checked)
                Assert.False(form.NinthOptionRadio.Enabled)
                ' Unit 1 has no time values: both time labels are hidden.
                Assert.False(form.TimeLabel.Visible Or form.DetailsCaptionLabel.Visible)
                ' Categories already edited under selection type 1 leave the show-more panel closed.
                Assert.False(form.GetShowMoreButton.Visible)
                ' A second load, under the language 1 now stored, keeps it.
                Invoke(form, "OnLoad", EventArgs.Empty) : Assert.Equal(1, AppState.LanguageId)
                ' A path of 46 characters, just over 45, is shortened to its first 3 and its last 21 characters.
                AppState.ReferencePath = "C:\" & New String("a"c, 43) : Invoke(form, "OnLoad", EventArgs.Empty)
                Assert.Equal("C:\" & StringTable2.GetString(858275692) & New String("a"c, 21), form.PathTextBox.Text)
                ' A path of exactly 45 characters is shown whole.
                AppState.ReferencePath = "C:\" & New String("a"c, 42) : Invoke(form, "OnLoad", EventArgs.Empty)
                Assert.Equal(AppState.ReferencePath, form.PathTextBox.Text)
                form.Close()
            End Using
            AppState.CategoryName = Nothing
        End Sub

        ''' <summary>The corpus dialog's limits hold at their bounds: keyword criterion 0 from 50 texts and 1 up to 500, the
        ''' fifth option forced above 5,000 KB, the third off above 15,000 KB and the ninth fixed above 30,000 KB; with elr(2)
        ''' at 2 the caption stays and the text count takes its own message. Unit 3, like unit 1, hides the time labels.</summary>
        <Fact>
        Public Sub CorpusDialogLimitsHoldAtTheirBounds()
            AppState.UnitIndex = 3 : AppState.LoadMessages()
            AppState.ReadMode = 0 : AppState.SelectionType = 1 : AppState.CategoriesEdited = True
            Dim saved() As Integer = {AppState.elr(1), AppState.elr(2), AppState.elr(3)}
            Try
                AppState.elr(2) = 2
                For Each bound In {Tuple.Create(50, 5000), Tuple.Create(49, 5001), Tuple.Create(500, 15000), Tuple.Create(501, 15001), Tuple.Create(2, 30000), Tuple.Create(3, 30001)}
                    AppState.elr(3) = bound.Item1 : AppState.elr(1) = bound.Item2
                    Using form As New MainForm3()
                        form.Show()
                        If bound.Item1 < 500 Then Assert.Equal(bound.Item1 >= 50, form.GetOptionKey0.Enabled)
                        Assert.Equal(bound.Item1 <= 500, form.GetOptionKey1.Enabled)
                        Assert.Equal(bound.Item2 > 5000, form.FifthOptionRadio.Checked)
                        Assert.Equal(bound.Item2 <= 15000, form.ThirdOptionRadio.Enabled)
                        Assert.Equal(bound.Item2 > 30000, form.NoticeLabel.Text.EndsWith(StringTable2.GetString(858495649)))
                        Assert.Equal(bound.Item2 <= 30000, form.NinthOptionRadio.Enabled)
                        Assert.NotEqual(AppState.Messages(1292), form.InfoLabel.Text)
                        Assert.Equal(Str(bound.Item1) & AppState.Messages(68), form.DetailLabel.Text)   ' elr(2) at 2: message 68, not 55
                        Assert.False(form.TimeLabel.Visible Or form.DetailsCaptionLabel.Visible)   ' unit 3 has no time values
                        form.Close()
                    End Using
                Next
            Finally
                AppState.elr(1) = saved(0) : AppState.elr(2) = saved(1) : AppState.elr(3) = saved(2)
                AppState.UnitIndex = 1 : AppState.LoadMessages()
            End Try
        End Sub

        ''' <summary>A corpus of one text offers the one-text option and keeps only the third keyword criterion.</summary>
        <Fact>
        Public Sub SingleTextCorpusOffersOnlyTheThirdKeywordCriterion()
            AppState.UnitIndex = 1 : AppState.LoadMessages()
            AppState.ReadMode = 0 : AppState.SelectionType = 1 : AppState.CategoriesEdited = True
            AppState.elr(1) = 100 : AppState.elr(2) = 1 : AppState.elr(3) = 1
            Using form As New MainForm3()
                form.Show()
                Assert.True(form.GetOneTextButton.Enabled)
                Assert.False(form.GetOptionKey0.Enabled)
                Assert.False(form.GetOptionKey1.Enabled)
                Assert.True(form.GetOptionKey2.Checked)
                Assert.Equal(2, AppState.elr(11))
                Assert.Equal(AppState.Messages(101), form.DetailLabel.Text)
                form.Close()
            End Using
        End Sub

        ''' <summary>The dialog's OK lets the import go on (Counters(10) not 2) with the checked segment, lemma, keyword and multiword-No choices; closing it otherwise, by the close box or the close button, or its reset, stops it.</summary>
        <Fact>
        Public Sub CorpusDialogOkGoesOnAndCloseOrResetStopsTheImport()
            AppState.UnitIndex = 1 : AppState.LoadMessages()
            AppState.ReadMode = 0 : AppState.SelectionType = 1 : AppState.CategoriesEdited = True
            AppState.Counters(10) = 0 : AppState.Counters(7) = 0
            Dim form As New MainForm3()
            form.Show()
            form.ThirdOptionRadio.Checked = True : form.TwelfthOptionRadio.Checked = True : form.GetOptionKey0.Checked = True
            form.NinthOptionRadio.Checked = True
            form.CancelButton.PerformClick()
            Assert.True(form.IsDisposed)
            Assert.Equal(0, AppState.Counters(10))
            Assert.Equal({2, 2, 1, 3}, {AppState.Counters(6), AppState.Counters(5), AppState.Counters(11), AppState.Counters(7)})
            Assert.Equal(0, AppState.ReadMode)
            ' Another keyword criterion (here key 1) is handed on as 2.
            form = New MainForm3()
            form.Show()
            form.GetOptionKey1.Checked = True : form.FourthOptionRadio.Checked = True : AppState.Counters(11) = 0
            form.CancelButton.PerformClick()
            Assert.Equal(2, AppState.Counters(11))
            Assert.Equal(1, AppState.Counters(6))   ' the chunk segments
            form = New MainForm3()
            form.Show()
            form.FifthOptionRadio.Checked = True
            form.CancelButton.PerformClick()
            Assert.Equal(3, AppState.Counters(6))   ' the paragraph segments
            form = New MainForm3()
            form.Show()
            form.Close()
            Assert.Equal(2, AppState.Counters(10))
            ' Reset ends the import and closes even in ReadMode 999, where a plain close goes on.
            AppState.Counters(10) = 0 : AppState.ReadMode = 999 : AppState.ReferencePath = Nothing
            form = New MainForm3()
            form.Show()
            Assert.Equal(AppState.StartupValues(20) & StringTable2.GetString(858364798), AppState.ReferencePath)   ' ReadMode 999 takes the path from the corpus folder
            form.ResetButton.PerformClick()
            Assert.Equal(2, AppState.Counters(10))
            Assert.Equal(0, AppState.ReadMode)
            Assert.True(form.IsDisposed)
            ' The close button (ApplyButton, tooltip Messages(185)) closes as the close box does: the import stops.
            AppState.Counters(10) = 0 : AppState.ReadMode = 0
            form = New MainForm3()
            form.Show()
            form.ApplyButton.PerformClick()
            Assert.True(form.IsDisposed)
            Assert.Equal(2, AppState.Counters(10))
        End Sub

        ''' <summary>The dialog's one-text tool rewrites the corpus file as one line, each line
        ''' followed by the separator, and says it is done; a line over 1995 characters before the last one stops it, one of 1995 or a long last line does not.</summary>
        <Fact>
        Public Sub OneTextToolJoinsTheCorpusLinesUnlessAnInnerLineIsTooLong()
            AppState.UnitIndex = 1 : AppState.LoadMessages()
            Dim corpus As String = IO.Path.Combine(IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName, "corpus.txt")
            AppState.FilePath = corpus
            IO.File.WriteAllLines(corpus, {"ab", New String("x"c, 1996), "cd"})
            Using form As New MainForm3()
                Assert.Single(ShownBy(Sub() Invoke(form.GetOneTextButton, "OnClick", EventArgs.Empty)))
                Assert.Equal(3, IO.File.ReadAllLines(corpus).Length)
            End Using
            IO.File.WriteAllLines(corpus, {ChrW(224) & "b", New String("y"c, 1995), New String("z"c, 1996)})
            Using form As New MainForm3()
                Assert.Equal({AppState.Messages(1709)}, ShownBy(Sub() Invoke(form.GetOneTextButton, "OnClick", EventArgs.Empty)))
                Dim sep As String = StringTable2.GetString(858474918)
                ' Read as the import reads it: Windows-1252 unless the file has a byte-order mark.
                Assert.Equal(ChrW(224) & "b" & sep & New String("y"c, 1995) & sep & New String("z"c, 1996) & sep, IO.File.ReadAllText(corpus, Text.Encoding.GetEncoding(1252)))
                Assert.True(form.FifthOptionRadio.Checked)
            End Using
        End Sub

        ''' <summary>The dialog's trailing-blank tool (GetHyperlinkButton) rewrites the corpus file with each line's trailing
        ''' blanks taken off, over the files an earlier run left, says it is done and turns itself off; a write error keeps the corpus.</summary>
        <Fact>
        Public Sub TrailingBlankToolTrimsTheCorpusLines()
            AppState.UnitIndex = 1 : AppState.LoadMessages()
            Dim folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
            AppState.FilePath = IO.Path.Combine(folder, "corpus.txt")
            IO.File.WriteAllLines(AppState.FilePath, {"ab  ", "c d "})
            For Each id As Integer In {858774894, 858469974} : IO.File.WriteAllText(IO.Path.Combine(folder, "corpus" & StringTable2.GetString(id)), "old") : Next
            Using form As New MainForm3()
                Assert.Equal({AppState.Messages(1709)}, ShownBy(Sub() Invoke(form.GetHyperlinkButton, "OnClick", EventArgs.Empty)))
                Assert.Equal({"ab", "c d"}, IO.File.ReadAllLines(IO.Path.Combine(folder, "corpus" & StringTable2.GetString(858469974))))
                Assert.False(form.GetHyperlinkButton.Enabled)
            End Using
            ' A write error (here a folder where the temporary output goes) is shown and leaves the corpus as it was.
            IO.Directory.CreateDirectory(IO.Path.Combine(folder, "corpus" & StringTable2.GetString(858774894)))
            Using form As New MainForm3()
                Assert.Single(ShownBy(Sub() Invoke(form.GetHyperlinkButton, "OnClick", EventArgs.Empty)))
                Assert.Equal({"ab", "c d"}, IO.File.ReadAllLines(IO.Path.Combine(folder, "corpus" & StringTable2.GetString(858469974))))
                Assert.True(form.GetHyperlinkButton.Enabled)
            End Using
        End Sub

        ''' <summary>MainForm10 in the first language, shown, with the messages its load gives closed.</summary>
        Private Shared Function ShownAssociations() As MainForm10
            AppState.UnitIndex = 1 : AppState.LoadMessages()
            Dim form As New MainForm10()
            ShownBy(Sub() form.Show())
            Return form
        End Function

        ''' <summary>Shows the records window; its load's record read, with no server, fails into the
        ''' thread-exception handler instead of closing the window.</summary>
        Private Shared Function ShowWithoutServer(form As Form) As List(Of Exception)
            Dim failures As New List(Of Exception)
            Dim onFailure As Threading.ThreadExceptionEventHandler = Sub(o, a) failures.Add(a.Exception)
            AddHandler Application.ThreadException, onFailure
            Try
                form.Show()
            Finally
                RemoveHandler Application.ThreadException, onFailure
            End Try
            Return failures
        End Function

        ''' <summary>The records window opens on its first tab as a switch back to it leaves it: its
        ''' status caption is set, the grid menu's xlsx save is offered, and its load reads the records (no server here: the read fails).</summary>
        <Fact>
        Public Sub RecordsWindowOpensOnItsFirstTabSetUp()
            AppState.UnitIndex = 1 : AppState.LoadMessages()
            Using form As New MainForm5()
                Dim failures As List(Of Exception) = ShowWithoutServer(form)
                Assert.Equal(StringTable2.GetString(858412948), form.FirstLabel.Text)
                Assert.False(form.FirstActionButton.Enabled)
                Assert.Equal({True, False, False}, form.ListContextMenu.Items.Cast(Of ToolStripItem)().Select(Function(item) item.Enabled))   ' the list menu offers only its concordance
                Assert.True(form.SaveTableAsXlsxMenuItem.Enabled)
                Assert.Contains("LoadRecordsGrid", Assert.Single(failures).StackTrace)
                form.Close()
            End Using
        End Sub

        ''' <summary>The records grid has no blank row; clicking a record (in its third column too) puts its title and author in the
        ''' criteria list once, an author ending in a blank too; the list menu's remove entry takes the selected one out again.</summary>
        <Fact>
        Public Sub RecordClickFillsTheCriteriaListAndTheMenuRemovesIt()
            AppState.UnitIndex = 1 : AppState.LoadMessages()
            Using form As New MainForm5()
                Dim records As New DataTable()
                records.Columns.Add("Title") : records.Columns.Add("Author") : records.Columns.Add("Year") : records.Columns.Add("Pages")
                records.Rows.Add("Ulysses", "Joyce ", "1922", "730")
                ShowWithoutServer(form)
                form.SecondDataGrid.DataSource = records
                ' The grid's last row is the record: a blank row's nulls threw on the move back (RememberCellValue).
                form.SecondDataGrid.CurrentCell = form.SecondDataGrid.Rows(form.SecondDataGrid.Rows.Count - 1).Cells(1)
                ' A click in the fourth column adds nothing.
                form.SecondDataGrid.CurrentCell = form.SecondDataGrid.Rows(0).Cells(3)
                Invoke(form.SecondDataGrid, "OnCellClick", New DataGridViewCellEventArgs(3, 0))
                Assert.Equal(0, form.ChangeList.Items.Count)
                form.SecondDataGrid.CurrentCell = form.SecondDataGrid.Rows(0).Cells(2)
                Dim click As New DataGridViewCellEventArgs(2, 0)
                Invoke(form.SecondDataGrid, "OnCellClick", click)
                ' The click leaves the author as the search text, so the search button is on at once.
                Assert.True(form.NinthActionButton.Enabled)
                Invoke(form.SecondDataGrid, "OnCellClick", click)
                Assert.True(form.NinthActionButton.Enabled)
                Assert.EndsWith("ULYSSES", form.FourthContextMenu.Items(0).Text)   ' the grid menu names the clicked record's title
                ' A record without its author adds nothing.
                records.Rows.Add("Dubliners", String.Empty, "1914")
                form.SecondDataGrid.CurrentCell = form.SecondDataGrid.Rows(1).Cells(2)
                Invoke(form.SecondDataGrid, "OnCellClick", New DataGridViewCellEventArgs(2, 1))
                records.Rows(1)("Author") = DBNull.Value   ' nor one whose author is null in its table
                Invoke(form.SecondDataGrid, "OnCellClick", New DataGridViewCellEventArgs(2, 1))
                form.SecondDataGrid.CurrentCell = form.SecondDataGrid.Rows(0).Cells(2) : records.Rows.RemoveAt(1)
                Assert.Equal(1, form.ChangeList.Items.Count)
                Assert.Equal("Ulysses858559468Joyce ", form.ChangeList.Items(0))
                Assert.Equal("Joyce ", form.FilterBox.Text)

                form.ChangeList.SelectedIndex = 0
                Invoke(form.ListContextMenu, "OnItemClicked", New ToolStripItemClickedEventArgs(form.RemoveMenuItem))
                Assert.Equal(0, form.ChangeList.Items.Count)
                Assert.Equal(String.Empty, form.FilterBox.Text)
                ' The criteria tab hides the panel of the other tabs and loads the list for itself; it starts with no search text.
                form.FilterBox.Text = "Joyce"
                form.MainTabControl.SelectedIndex = 2
                Assert.Equal(String.Empty, form.FilterBox.Text)
                Assert.Equal({"Ulysses858559468Joyce "}, form.ChangeList.Items.Cast(Of String)())
                Assert.True(form.ChangeList.Visible)
                Assert.Equal(form.ThirdPanel.Location, form.ChangeList.Location)   ' in the place of the panel it hides
                ' It disables the group the lock keeps; the lock stays within reach, to be lifted there.
                Assert.False(form.ThirdGroupBox.Enabled)
                Assert.False(form.SaveTableAsXlsxMenuItem.Enabled)   ' and turns the grid menu's xlsx save off
                Assert.False(form.FifthMenuItem.Enabled)   ' and its second item, and offers its csv save
                Assert.True(form.SaveTableAsCsvMenuItem.Enabled)
                Assert.True(form.LockCheckBox.Enabled)
                ' Another tab enables it again only with the lock lifted (the first tab's own steps then read the tables).
                form.LockCheckBox.Checked = True
                Record.Exception(Sub() form.MainTabControl.SelectedIndex = 0)
                Assert.False(form.ThirdGroupBox.Enabled)
                form.LockCheckBox.Checked = False
                form.MainTabControl.SelectedIndex = 2
                Record.Exception(Sub() form.MainTabControl.SelectedIndex = 0)
                Assert.True(form.ThirdGroupBox.Enabled)
                Assert.True(form.SaveTableAsXlsxMenuItem.Enabled)   ' the first tab offers the grid menu's xlsx save again, the criteria tab turned it off
                Assert.True(form.FifthMenuItem.Enabled)   ' and its second item, and takes the csv save away
                Assert.False(form.SaveTableAsCsvMenuItem.Enabled)
                form.Close()
            End Using
        End Sub

        ''' <summary>The records tab's header click picks the query of the sorted column and direction for the next reload
        ''' (its read fails here, the query taken), for each of the first three columns and the fourth (the first query);
        ''' the second tab captions its status and first drops the import table.</summary>
        <Fact>
        Public Sub RecordsHeaderSortPicksTheReloadQueryAndTheSecondTabDropsTheImportTable()
            AppState.UnitIndex = 1 : AppState.LoadMessages()
            Using form As New MainForm5()
                ShowWithoutServer(form)
                Dim records As New DataTable()
                For Each column As String In {"Title", "Author", "Year", "Pages"}
                    records.Columns.Add(column)
                Next
                records.Rows.Add("Ulysses", "Joyce", "1922", "730")
                ' Two queries for each of the first three columns, ascending first; any other sortable column takes the first.
                Dim queries As Integer() = {858559483, 858559008, 858559118, 858559991, 858559581, 858559620}
                For Each column As Integer In {0, 1, 2, 3}
                    form.SecondDataGrid.DataSource = records
                    form.SecondDataGrid.Sort(form.SecondDataGrid.Columns(column), System.ComponentModel.ListSortDirection.Descending)
                    Invoke(form.SecondDataGrid, "OnColumnHeaderMouseClick", New DataGridViewCellMouseEventArgs(column, -1, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)))
                    Dim expected As String = StringTable2.GetString(If(column = 3, queries(0), queries(2 * column + If(form.SecondDataGrid.SortOrder = SortOrder.Ascending, 0, 1))))
                    form.MainTabControl.SelectedIndex = 2
                    Assert.Contains("ReloadGrid", FailureWithoutServer(Sub() form.MainTabControl.SelectedIndex = 0).StackTrace)
                    Assert.Equal(expected, AppState.ProbePath)
                Next
                Assert.False(form.FourthContextMenu.Items(2).Enabled)   ' the second tab turned the grid menu's third item off
                ' A click on the fifth column's header keeps the query picked last (the fourth column's, the first), and the
                ' first, second and third columns sorted descending pick their second queries.
                For Each sortCase In {Tuple.Create(1, 4, queries(0)), Tuple.Create(0, 0, queries(1)), Tuple.Create(1, 1, queries(3)), Tuple.Create(2, 2, queries(5))}
                    form.SecondDataGrid.DataSource = records
                    form.SecondDataGrid.Sort(form.SecondDataGrid.Columns(sortCase.Item1), System.ComponentModel.ListSortDirection.Descending)
                    Invoke(form, "SortByColumn", form.SecondDataGrid, New DataGridViewCellMouseEventArgs(sortCase.Item2, -1, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)))
                    form.MainTabControl.SelectedIndex = 2
                    Assert.NotNull(Record.Exception(Sub() form.MainTabControl.SelectedIndex = 0))
                    Assert.Equal(StringTable2.GetString(sortCase.Item3), AppState.ProbePath)
                Next
                Dim failure As Exception = FailureWithoutServer(Sub() form.MainTabControl.SelectedIndex = 1)
                Assert.Equal(AppState.Messages(1746), form.FirstLabel.Text)
                Assert.Contains("DropTable", failure.StackTrace)
                form.Close()
            End Using
        End Sub

        ''' <summary>The criteria list menu's concordance entry opens the concordance window on the chosen criterion,
        ''' whole under the first option, in read mode one for the window's time; its clear entry empties the list.</summary>
        <Fact>
        Public Sub CriteriaMenuConcordanceOpensTheConcordanceWindowOnTheCriterionAndClearEmptiesTheList()
            AppState.UnitIndex = 1 : AppState.LoadMessages()
            Using form As New MainForm5()
                ShowWithoutServer(form)
                form.ChangeList.Items.Add("Ulysses858559468Joyce")
                form.ChangeList.SelectedIndex = 0
                form.CorpusRadio.Checked = True : form.SubsetsRadio.Checked = False : AppState.ekz(12) = String.Empty
                Dim mode As Integer = -1
                Dim opened As New List(Of String)
                Using closer As New Timer With {.Interval = 150}
                    AddHandler closer.Tick, Sub()
                                                For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(m) m.Modal).ToList()
                                                    opened.Add(f.GetType().Name) : mode = AppState.ReadMode
                                                    f.Close()
                                                Next
                                            End Sub
                    closer.Start()
                    Invoke(form.ListContextMenu, "OnItemClicked", New ToolStripItemClickedEventArgs(form.KwicMenuItem))
                End Using
                Assert.Equal({"ConfigForm"}, opened.ToArray())
                Assert.Equal(1, mode)
                Assert.Equal(0, CInt(AppState.ReadMode))
                Assert.Equal("Ulysses858559468Joyce", AppState.ekz(10))
                Assert.Equal(StringTable2.GetString(858299859), AppState.ekz(12))   ' and the concordance's key in ekz(12)
                ' Under the second option a criterion without the separator is taken whole.
                form.ChangeList.Items.Add("Ulysses") : form.ChangeList.SelectedIndex = 1 : form.SubsetsRadio.Checked = True
                Assert.Equal({"ConfigForm"}, ShownBy(Sub() Invoke(form.ListContextMenu, "OnItemClicked", New ToolStripItemClickedEventArgs(form.KwicMenuItem))))
                Assert.Equal("Ulysses", AppState.ekz(10))
                Invoke(form.ListContextMenu, "OnItemClicked", New ToolStripItemClickedEventArgs(form.FirstMenuItem))
                Assert.Equal(0, form.ChangeList.Items.Count)
                Assert.Equal(String.Empty, form.FilterBox.Text)
                form.Close()
            End Using
        End Sub

        ''' <summary>MainForm10.41's third option opens the RQA window (CanRun set) right after
        ''' ReportBuilder.BuildReport has left its measures in ekz(21..32): the window shows them.</summary>
        <Fact>
        Public Sub RecurrenceWindowAfterTheClusterReportShowsItsMeasures()
            For i As Integer = 21 To 32
                AppState.ekz(i) = "m" & i
            Next
            AppState.CanRun = True
            Try
                Using form As New FormRQA()
                    ' It reads no pair table: its load meets no failure (there is no server here).
                    Assert.Empty(ShowWithoutServer(form))
                    Assert.Equal(String.Join(vbCrLf, Enumerable.Range(21, 12).Select(Function(i) "m" & i)), form.MeasuresLabel.Text)
                End Using
            Finally
                AppState.CanRun = False
            End Try
        End Sub

        ''' <summary>MainForm10 (MainForm8.9's step 6) opens modally: the Resize its InitializeComponent
        ''' raises leaves ResetScreen to the Resizes after Load, so with no server every failure it
        ''' raises comes from its close (HandleFormClosing).</summary>
        <Fact>
        Public Sub AssociationsWindowOpensThroughItsLoadAndMeetsTheServerAtItsClose()
            AppState.UnitIndex = 1 : AppState.LoadMessages()
            Dim failures As New List(Of Exception)
            Dim record As Threading.ThreadExceptionEventHandler = Sub(o, a) failures.Add(a.Exception)
            AddHandler Application.ThreadException, record
            ' A word pair half picked (ProcessEntry's first word) ends with the window: the next
            ' window's first word was taken as the second.
            AppState.SelectionStep = 1
            Try
                Using form As New MainForm10()
                    Assert.Equal("MainForm10", ShownBy(Sub() form.ShowDialog()).First())
                    ' The load has run: it lists its unit caption, and outside the five modes (ReportType 0) its gallery is empty.
                    Assert.Contains(UCase(StringTable2.GetString(858423922)), form.LanguageComboBox.Items.Cast(Of Object)().Select(Function(item) CStr(item)))
                    Assert.Equal(0, form.GalleryPanel.Items.Count)
                    Assert.Equal(3, AppState.AnalysisLevel)   ' the load works at analysis level 3
                    ' In the first mode (ReportType 1) it offers that mode's ten items, item six first.
                    AppState.ReportType = 1 : Invoke(form, "ModificaGallery")
                    Assert.Equal(10, form.GalleryPanel.Items.Count) : Assert.Same(form.GetGalleryItemSix, form.GalleryPanel.Items(0))
                End Using
            Finally
                RemoveHandler Application.ThreadException, record
                AppState.ReportType = 0 : AppState.emn = 0
            End Try
            Assert.All(failures, Sub(failure) Assert.Contains("HandleFormClosing", failure.StackTrace))
            Assert.NotEmpty(failures)
            Assert.Equal(0, AppState.SelectionStep)
        End Sub

        ''' <summary>In the unregistered state with a profile chosen and no file path, MainForm10's load
        ''' checks the file (VerifyInstallation) and shows its failures in message boxes; a Resize while
        ''' one is open (Mono sends them) leaves ResetScreen to the Resizes after Load has set its captions.</summary>
        <Fact>
        Public Sub AssociationsWindowResizedDuringItsLoadMessageWaitsForTheLoad()
            AppState.UnitIndex = 1 : AppState.LoadMessages()
            AppState.HasError = True : AppState.ProfileName = "corpus" : AppState.FilePath = Nothing
            Dim resized As Exception = Nothing, closing As New List(Of Exception), messages As Integer = 0
            Dim onFailure As Threading.ThreadExceptionEventHandler = Sub(o, a) closing.Add(a.Exception)
            AddHandler Application.ThreadException, onFailure
            Try
                Using form As New MainForm10(), closer As New Timer With {.Interval = 150}
                    AddHandler closer.Tick, Sub()
                                                For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(m) m.Modal).ToList()
                                                    If f IsNot form Then messages += 1 : resized = Record.Exception(Sub() Invoke(form, "OnResize", EventArgs.Empty))
                                                    f.Close()
                                                Next
                                            End Sub
                    closer.Start()
                    form.ShowDialog()
                End Using
            Finally
                RemoveHandler Application.ThreadException, onFailure
                AppState.ProfileName = String.Empty
            End Try
            Assert.NotEqual(0, messages)
            Assert.Null(resized)
            Assert.All(closing, Sub(failure) Assert.Contains("HandleFormClosing", failure.StackTrace))
        End Sub

        ''' <summary>MainForm10's third-mode gallery item 5 puts its entry in the category combo and then runs the combo's
        ''' job, as every other gallery item that runs HandleActionClick does: the entry the combo held before (here
        ''' Messages(1309), whose job reads its table) is not the one that runs.</summary>
        <Fact>
        Public Sub AssociationsGalleryItemRunsTheCategoryItPuts()
            Dim form As MainForm10 = ShownAssociations()
            Dim dialogsEnabled As Boolean = AppState.DialogsEnabled
            Try
                AppState.DialogsEnabled = True
                Dim failure As Exception = ThirdModeItemFailure(form, 5, Sub()
                                                                              form.CategoryCombo.Items.AddRange({AppState.Messages(1309), UCase(xTrad(1079))})
                                                                              form.CategoryCombo.Text = AppState.Messages(1309)
                                                                          End Sub)
                Assert.Contains("HandleActionClick", failure.StackTrace)
                Assert.Equal(UCase(xTrad(1079)), form.CategoryCombo.Text)
                ' Item 0 does the same with the contexts entry UCase(Messages(796)), which draws the contexts chart.
                form.CategoryCombo.Items.Add(UCase(AppState.Messages(796)))
                Assert.Contains("RenderChart", ThirdModeItemFailure(form, 0).StackTrace)
                Assert.Equal(UCase(AppState.Messages(796)), form.CategoryCombo.Text)
            Finally
                AppState.DialogsEnabled = dialogsEnabled
                form.Dispose()
            End Try
        End Sub

        ''' <summary>MainForm10's third-mode gallery item 2 draws the map of the category list's entry _labels(15) (the job
        ''' HandleActionClick runs for that entry) and puts that entry in the category list, which the chart's point clicks
        ''' and menus read (OnHotSpotClick): the list no longer shows the chart drawn before.</summary>
        <Fact>
        Public Sub AssociationsGalleryMapItemPutsItsEntryInTheCategoryList()
            Dim form As MainForm10 = ShownAssociations()
            Try
                Dim failure As Exception = ThirdModeItemFailure(form, 2, Sub()
                                                                              DirectCast(GetType(MainForm10).GetField("_labels", Flags).GetValue(form), String())(15) = "MAP"
                                                                              form.CategoryCombo.Items.AddRange({UCase(AppState.Messages(796)), "MAP"})
                                                                              form.CategoryCombo.Text = UCase(AppState.Messages(796))
                                                                          End Sub)
                Assert.Contains("DropTable", failure.StackTrace)
                Assert.Equal("MAP", form.CategoryCombo.Text)
            Finally
                form.Dispose()
            End Try
        End Sub

        ''' <summary>MainForm10's third-mode gallery item 6 (OnActionClick) runs the window mode's branch its caller is in
        ''' (emn 3, as HandleGalleryItemSelection and the map's RunSammonMapping test it): it titles the chart options and
        ''' looks for their table, instead of counting the word-pair rows of the other modes' detail window.</summary>
        <Fact>
        Public Sub AssociationsThirdModeGalleryItemSixOpensTheChartOptions()
            Dim form As MainForm10 = ShownAssociations(), profile As String = AppState.ProfileName
            Try
                AppState.ekz(20) = "earlier item" : AppState.ekz(4) = "word"
                AppState.ekz(2) = "doc2"   ' a second file name alone (ekz(1) empty) leaves the title on the chosen item
                AppState.ProfileName = "corpus"   ' a profile name as the user typed it
                Assert.Contains("TableExists", ThirdModeItemFailure(form, 6).StackTrace)
                Assert.StartsWith(StringTable2.GetString(858457331) & "CORPUS", AppState.ReportTitle)   ' the title shows the profile in capitals
                Assert.Equal(String.Empty, AppState.ekz(20))   ' the options do not show an item an earlier step left
                Assert.EndsWith(StringTable2.GetString(858458087) & "word", AppState.ReportTitle)   ' their title names the chosen item ekz(4)
            Finally
                AppState.ekz(4) = String.Empty : AppState.ekz(2) = String.Empty : AppState.ProfileName = profile
                form.Dispose()
            End Try
        End Sub

        ''' <summary>MainForm10's third-mode label clicks follow the window mode (emn), as the map's caller does: a click on a
        ''' label of the map (category Messages(1309), whose labels LoadChart makes clickable) is left alone, and a double
        ''' click on a label of the contexts chart (UCase(Messages(796))) redraws it (RenderChart); in the window's first mode
        ''' (emn 0) the double click edits the title (OnTitleEdit), which redraws the contexts chart and under another category loads the label's data
        ''' (not in view modes 2 and 3, nor any click in analysis modes 2 and 5).</summary>
        <Fact>
        Public Sub AssociationsThirdModeLabelClicksFollowTheWindowMode()
            InThirdMode(Sub(form)
                            Dim click As New GraphAnnotHotSpotEventArgs()
                            Dim raise As Action = Sub() DirectCast(GetType(PeChart).GetField("PeGraphAnnotationEvent", Flags).GetValue(form.PrimaryChart), [Delegate]).DynamicInvoke(form.PrimaryChart, click)
                            form.CategoryCombo.Items.AddRange({AppState.Messages(1309), UCase(AppState.Messages(796))})
                            form.CategoryCombo.Text = AppState.Messages(1309)
                            Assert.Null(Record.Exception(raise))
                            form.CategoryCombo.Text = UCase(AppState.Messages(796))
                            GetType(MainForm10).GetField("_annotationTexts", Flags).SetValue(form, New String() {"LABEL"})
                            GetType(GraphAnnotHotSpotEventArgs).GetField("_DoubleClick", Flags).SetValue(click, True)
                            Dim stack As String = FailureWithoutServer(raise).StackTrace
                            Assert.Contains("RenderChart", stack) : Assert.DoesNotContain("OnTitleEdit", stack)
                            ' A click on a label of the map's second entry (_labels(15)) is left alone too, as on the map.
                            DirectCast(GetType(MainForm10).GetField("_labels", Flags).GetValue(form), String())(15) = "MAP"
                            form.CategoryCombo.Items.Add("MAP") : form.CategoryCombo.Text = "MAP"
                            Assert.Null(Record.Exception(raise))
                            form.CategoryCombo.SelectedIndex = -1 : Assert.Null(Record.Exception(raise))   ' with no category picked a double click draws nothing
                            form.CategoryCombo.Text = UCase(AppState.Messages(796))
                            AppState.emn = 0
                            Assert.Matches("RenderChart[\s\S]*OnTitleEdit", FailureWithoutServer(raise).StackTrace)
                            Assert.Equal(1, CInt(GetType(MainForm10).GetField("_loadStage", Flags).GetValue(form)))
                            ' Under another category the edit loads the clicked label's data.
                            form.CategoryCombo.Items.Add("other") : form.CategoryCombo.Text = "other"
                            Assert.Contains("LoadData", FailureWithoutServer(raise).StackTrace)
                            ' The title edit is left alone in view modes 3 and 2, and every label click in analysis modes 2 and 5.
                            Dim viewMode As Integer = AppState.ViewMode, analysisMode As Integer = AppState.AnalysisMode
                            Try
                                AppState.ViewMode = 3 : Assert.Null(Record.Exception(raise)) : AppState.ViewMode = viewMode
                                AppState.ViewMode = 2 : Assert.Null(Record.Exception(raise)) : AppState.ViewMode = viewMode   ' and in view mode 2
                                Assert.Equal(0, AppState.ActionCode)   ' the 88 set for the title edit is cleared once the edit returns
                                For Each mode As Integer In {2, 5}
                                    AppState.AnalysisMode = mode : Assert.Null(Record.Exception(raise))
                                Next
                                ' In analysis mode 4 under view mode 1 the click runs no title edit either.
                                AppState.AnalysisMode = 4 : AppState.ViewMode = 1 : Assert.Null(Record.Exception(raise))
                            Finally
                                AppState.ViewMode = viewMode : AppState.AnalysisMode = analysisMode
                            End Try
                        End Sub)
        End Sub

        ''' <summary>MainForm10's word grid, which the third mode's sort entry _labels(4) fills (RefreshGridAndSelect, run
        ''' under ViewMode 3), draws the bars of its ratio column in that mode of the window (emn 3) under that entry only.</summary>
        <Fact>
        Public Sub AssociationsThirdModeWordGridDrawsItsRatioBars()
            InThirdMode(Sub(form)
                            DirectCast(GetType(MainForm10).GetField("_labels", Flags).GetValue(form), String())(4) = "RATIO"
                            form.SortCombo.Items.Add("RATIO") : form.SortCombo.Text = "RATIO"
                            Dim table As New DataTable()
                            table.Columns.Add("n", GetType(Integer)) : table.Columns.Add(StringTable2.GetString(858456531))
                            table.Rows.Add(10, "0.1") : table.Rows.Add(30, "0.3")
                            form.RecordsGrid.DataSource = table
                            Using bitmap As New Drawing.Bitmap(120, 20), graphics As Drawing.Graphics = Drawing.Graphics.FromImage(bitmap)
                                Dim bounds As New Drawing.Rectangle(0, 0, 120, 20)
                                Dim painted = Function()
                                                  Dim painting As New DataGridViewCellPaintingEventArgs(form.RecordsGrid, graphics, bounds, bounds, 0, 1, DataGridViewElementStates.None,
                                                      Nothing, Nothing, String.Empty, form.RecordsGrid.DefaultCellStyle, New DataGridViewAdvancedBorderStyle(), DataGridViewPaintParts.All)
                                                  Invoke(form, "OnCellPainting", form.RecordsGrid, painting)
                                                  Return painting.Handled
                                              End Function
                                Assert.True(painted())
                                ' A column of zeros draws no bar (its largest value, 0, divided the width).
                                For Each row As DataRow In table.Rows : row(0) = 0 : Next
                                Assert.True(painted())
                                ' In another mode of the window, or under another sort entry, the column is painted as usual.
                                AppState.emn = 2
                                Assert.False(painted())
                                AppState.emn = 3 : form.SortCombo.Items.Add("OTHER") : form.SortCombo.Text = "OTHER"
                                Assert.False(painted())
                            End Using
                        End Sub)
        End Sub

        ''' <summary>Runs test on a shown MainForm10 in its third window mode (emn 3), then puts the mode back and disposes it.</summary>
        Private Shared Sub InThirdMode(test As Action(Of MainForm10))
            Dim form As MainForm10 = ShownAssociations()
            Dim mode As Integer = AppState.emn
            Try
                AppState.emn = 3
                test(form)
            Finally
                AppState.emn = mode
                form.Dispose()
            End Try
        End Sub

        ''' <summary>MainForm10's secondary chart lists its bars' labels in its menu 0: picking one asks to confirm it (in the
        ''' window's views 0 and 5 under the category Messages(1309) too), and a No answer leaves the chart shown
        ''' (ConfirmCurrentAction reads the chart as shown to redraw it on Yes).</summary>
        <Fact>
        Public Sub AssociationsSecondaryChartMenuAnsweredNoKeepsTheChart()
            Dim form As MainForm10 = ShownAssociations()
            Dim viewMode As Integer = AppState.ViewMode, analysisType As Integer = AppState.AnalysisType, asked As Boolean = False
            Try
                AppState.ViewMode = 0 : AppState.AnalysisType = 1
                DirectCast(GetType(MainForm10).GetField("_itemLabels", Flags).GetValue(form), String())(1) = "ALPHA"
                form.CategoryCombo.Items.Add(AppState.Messages(1309)) : form.CategoryCombo.Text = AppState.Messages(1309)
                form.SpacerPanel.Visible = True : form.PrimaryChart.Visible = False : form.GetSecondaryChart.Visible = True
                ' View 5, which the window's fourth option sets (MainForm10.41), asks as view 0 does.
                For Each view As Integer In {0, 5}
                    AppState.ViewMode = view : asked = False
                    Using answer As New Timer With {.Interval = 150}
                        AddHandler answer.Tick, Sub()
                                                    Dim box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal)
                                                    If box Is Nothing Then Return
                                                    answer.Stop()
                                                    Dim no = box.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = "No")
                                                    asked = no IsNot Nothing
                                                    If asked Then no.PerformClick() Else box.Close()
                                                End Sub
                        answer.Start()
                        ChooseMenu(form.GetSecondaryChart, 0, 1)
                    End Using
                    Assert.True(asked)
                    Assert.True(form.GetSecondaryChart.Visible)
                Next
                ' Its menu 2 clears the stored results before the redraw (ClearFile, which meets the server here).
                Assert.Contains("ClearFile", FailureWithoutServer(Sub() ChooseMenu(form.GetSecondaryChart, 2, 1)).StackTrace)
                ' Under another analysis type (0, as ChartForm.20 leaves it) menu 2 is still taken: only menus above 2 are ignored.
                AppState.AnalysisType = 0
                Assert.Contains("ClearFile", FailureWithoutServer(Sub() ChooseMenu(form.GetSecondaryChart, 2, 1)).StackTrace)
                AppState.AnalysisType = 1
                ' In view 2 its menu 0 relabels the clusters instead of asking: the second entry first drops the labels (ClearData).
                AppState.ViewMode = 2
                Assert.Contains("ClearData", FailureWithoutServer(Sub() ChooseMenu(form.GetSecondaryChart, 0, 2)).StackTrace)
                ' In view 3 under the map entry 858425909 the same menu 2 draws the chosen entry's graph (BuildGraph) instead.
                AppState.ViewMode = 3 : AppState.ekz(4) = "doc1" : form.CategoryCombo.Items.Add(StringTable2.GetString(858425909)) : form.CategoryCombo.Text = StringTable2.GetString(858425909)
                Assert.Contains("BuildGraph", FailureWithoutServer(Sub() ChooseMenu(form.GetSecondaryChart, 2, 1)).StackTrace)
                ' Its menu 1 there renumbers (second entry): the labels are dropped first (ClearData), not read as active variables.
                Assert.Contains("ClearData", FailureWithoutServer(Sub() ChooseMenu(form.GetSecondaryChart, 1, 2)).StackTrace)
                ' Its menu 0 there draws the graph too, with the original identifiers (ekz(11) 858391784), instead of asking.
                Assert.Contains("BuildGraph", FailureWithoutServer(Sub() ChooseMenu(form.GetSecondaryChart, 0, 1)).StackTrace)
                Assert.Equal(StringTable2.GetString(858391784), AppState.ekz(11))
                ' Under the map entry _labels(15) its menu 0 item 2 draws the graph too, with new numbers (ekz(11) 858395886).
                DirectCast(GetType(MainForm10).GetField("_labels", Flags).GetValue(form), String())(15) = "MAP" : form.CategoryCombo.Items.Add("MAP") : form.CategoryCombo.Text = "MAP"
                Assert.Contains("BuildGraph", FailureWithoutServer(Sub() ChooseMenu(form.GetSecondaryChart, 0, 2)).StackTrace)
                Assert.Equal(StringTable2.GetString(858395886), AppState.ekz(11))
                ' In view 4 its menu 3, offered under analysis type 1, redraws the unzipped detail (LoadGraph).
                AppState.ViewMode = 4
                Assert.Contains("LoadGraph", FailureWithoutServer(Sub() ChooseMenu(form.GetSecondaryChart, 3, 1)).StackTrace)
            Finally
                AppState.ViewMode = viewMode : AppState.AnalysisType = analysisType : AppState.ekz(4) = String.Empty : AppState.ekz(7) = String.Empty : AppState.ekz(11) = String.Empty
                AppState.ShowUnzipped = False
                form.Dispose()
            End Try
        End Sub

        ''' <summary>MainForm10's lower-panel chart-menu button (ResetButton: MoveUpButton's tooltips, enabled with it, shown in
        ''' the layouts that hide MoveUpButton's panel) opens the menu of the chart on show, not the hidden one's, as
        ''' MoveUpButton does.</summary>
        <Fact>
        Public Sub AssociationsLowerPanelChartMenuButtonOpensTheChartsMenu()
            Dim form As MainForm10 = ShownAssociations()
            Try
                form.GetSecondaryChart.Visible = False
                form.MainPanel.Visible = True : form.SpacerPanel.Visible = True : form.PrimaryChart.Visible = True
                form.PrimaryChart.PeUserInterface.Menu.CustomMenuText(0) = "chart menu|points"
                form.GetSecondaryChart.PeUserInterface.Menu.CustomMenuText(0) = "hidden chart menu|bars"
                Dim strips = DirectCast(GetType(ToolStripManager).GetField("toolstrips", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing), List(Of WeakReference))
                ' MoveUpButton, the upper panel's chart-menu button, opens the same menu.
                For Each button As Control In {form.ResetButton, form.MoveUpButton}
                    button.Enabled = True
                    Invoke(button, "OnClick", EventArgs.Empty)
                    Dim shown = strips.Select(Function(w) TryCast(w.Target, ContextMenuStrip)).Where(Function(s) s IsNot Nothing AndAlso s.Visible).ToList()
                    Assert.Contains(shown, Function(s) s.Items.Count > 0 AndAlso s.Items(0).Text = "chart menu")
                    Assert.DoesNotContain(shown, Function(s) s.Items.Count > 0 AndAlso s.Items(0).Text = "hidden chart menu")
                    shown.ForEach(Sub(s) s.Close())
                Next
            Finally
                form.Dispose()
            End Try
        End Sub

        ''' <summary>The entry grid's item 1742 outside the word-document view shows the term dialog with the row's entry
        ''' (the caller leaves it in ekz(12), its mode in ekz(11); the twin branch copies it into ekz(10)), not the term an
        ''' earlier dialog left in ekz(10); with no word picked yet it refuses with message 1739.</summary>
        <Fact>
        Public Sub AssociationsGridEntryItemShowsTheRowsEntry()
            Dim form As MainForm10 = ShownAssociations(), shown As String = Nothing
            Try
                Dim table As New DataTable
                table.Columns.Add("entry") : table.Rows.Add("first") : table.Rows.Add("second")
                form.EntryGrid.DataSource = table
                form.EntryGrid.CurrentCell = form.EntryGrid.Rows(1).Cells(0)
                Assert.Equal({AppState.Messages(1739)}, ShownBy(Sub() Invoke(form.ToolsContextMenu, "OnItemClicked", New ToolStripItemClickedEventArgs(form.ToolsContextMenu.Items(1)))))
                ' A word picked (MainForm10.11), a variable chosen, and the term an earlier dialog (EditSelectedEntry) left.
                form.ToolsContextMenu.Items(0).Text &= "WORD"
                AppState.ekz(2) = "variable" : AppState.AnalysisMode = 1 : AppState.ekz(10) = "first" : AppState.ekz(6) = String.Empty
                Using closer As New Timer With {.Interval = 150}
                    AddHandler closer.Tick, Sub()
                                                Dim dialog = Application.OpenForms.OfType(Of InputDialog)().FirstOrDefault()
                                                If dialog Is Nothing Then Return
                                                closer.Stop()
                                                shown = dialog.ValueBox.Text
                                                dialog.BackButton.PerformClick()
                                            End Sub
                    closer.Start()
                    Invoke(form.ToolsContextMenu, "OnItemClicked", New ToolStripItemClickedEventArgs(form.ToolsContextMenu.Items(1)))
                End Using
                Assert.Equal("second", shown)
                ' Outside mode four the entry is only shown: mode four's edit would move it into ekz(6). Nor is it left for the next dialog.
                Assert.Equal(String.Empty, AppState.ekz(6))
                Assert.Equal(String.Empty, AppState.ekz(12))
                Assert.Equal(String.Empty, AppState.ekz(11))   ' nor is the mode the dialog was given
                ' In mode four but in the word-document view (ViewMode 1) the entry is only shown too, not moved into ekz(6).
                AppState.AnalysisMode = 4 : AppState.ViewMode = 1
                ShownBy(Sub() Invoke(form.ToolsContextMenu, "OnItemClicked", New ToolStripItemClickedEventArgs(form.ToolsContextMenu.Items(1))))
                Assert.Equal(String.Empty, AppState.ekz(6))
                AppState.ViewMode = 0
                ' In mode four the edit dialog, closed unanswered, moves the entry into ekz(6).
                Assert.Equal({"InputDialog"}, ShownBy(Sub() Invoke(form.ToolsContextMenu, "OnItemClicked", New ToolStripItemClickedEventArgs(form.ToolsContextMenu.Items(1)))))
                Assert.Equal("second", AppState.ekz(6))
            Finally
                form.Dispose()
                AppState.AnalysisMode = 0 : AppState.ViewMode = 0 : AppState.ekz(2) = String.Empty : AppState.ekz(10) = String.Empty : AppState.ekz(6) = String.Empty : AppState.ekz(11) = String.Empty
            End Try
        End Sub

        ''' <summary>MainForm10's command button in the mode-5 panel (RemoveButton, captioned with the type list's first
        ''' command) runs that command as the gallery's items 9 and 10 do through HandleRemoveClick: the type list
        ''' takes its caption and the command goes on to its work table.</summary>
        <Fact>
        Public Sub AssociationsCommandButtonRunsTheTypeListsFirstCommand()
            Dim form As MainForm10 = ShownAssociations()
            Try
                ' The type list the load fills in this mode begins with the button's caption (MainForm10.4:349).
                form.TypeComboBox.Items.Add(form.RemoveButton.Text)
                AppState.ShowForm = True : AppState.ViewMode = 0 : AppState.Tokens(1) = String.Empty
                Dim failure = FailureWithoutServer(Sub() Invoke(form.RemoveButton, "OnClick", EventArgs.Empty))
                Assert.Equal(form.RemoveButton.Text, form.TypeComboBox.Text)
                Assert.Equal(StringTable2.GetText(858401974), AppState.Tokens(1))   ' the command names its first token
                Assert.Contains("HandleMenuClick", failure.StackTrace)
                ' In view mode 3 (the second option's view) the command fills the window with the records grid instead.
                AppState.ViewMode = 3 : AppState.ReadMode = 1111
                Assert.Null(Record.Exception(Sub() Invoke(form.RemoveButton, "OnClick", EventArgs.Empty)))
                Assert.Equal(DockStyle.Fill, form.RecordsGrid.Dock)
                Assert.Equal(0, AppState.ReadMode)   ' the ReadMode 1111 a tables window leaves is used up
                ' Its highlight entry (_labels(2)) fills it with the grid too, before it looks for its table (LoadAndHighlightRows).
                DirectCast(GetType(MainForm10).GetField("_labels", Flags).GetValue(form), String())(2) = "HIGHLIGHT"
                form.TypeComboBox.Items.Add("HIGHLIGHT") : form.TypeComboBox.Text = "HIGHLIGHT" : form.RecordsGrid.Dock = DockStyle.None
                Assert.Contains("LoadAndHighlightRows", FailureWithoutServer(Sub() Invoke(form, "HandleMenuClick", form.TypeComboBox, EventArgs.Empty)).StackTrace)
                Assert.Equal(DockStyle.Fill, form.RecordsGrid.Dock)
            Finally
                AppState.ShowForm = False : AppState.ViewMode = 0 : AppState.ReadMode = 0
                form.Dispose()
            End Try
        End Sub

        ''' <summary>MainForm10's refresh button redraws the graph from its table (LoadGraphData) and its results button
        ''' builds the reports from the work tables (RunReportQuery, asking first for its table): with no server here each
        ''' failure names that routine. Its print button, with the second option off, opens the table report's options
        ''' (OptionsDialog2).</summary>
        <Fact>
        Public Sub AssociationsRefreshResultsAndPrintButtonsRunTheirJobs()
            Using form As New MainForm10()
                Assert.Contains("LoadGraphData", FailureWithoutServer(Sub() Invoke(form.RefreshButton2, "OnClick", EventArgs.Empty)).StackTrace)
                Dim results As String = FailureWithoutServer(Sub() Invoke(form.DeleteButton, "OnClick", EventArgs.Empty)).StackTrace
                Assert.Contains("RunReportQuery", results) : Assert.Contains("TableExists", results)
                Assert.False(form.GetSecondRadio.Checked)
                Assert.Equal("OptionsDialog2", ShownBy(Sub() Record.Exception(Sub() Invoke(form.PrintButton, "OnClick", EventArgs.Empty))).First())
                ' With the options confirmed (ReadMode 2) the report goes on to export its table, dropping the earlier one first.
                Dim readMode As Integer = AppState.ReadMode : AppState.ReadMode = 2
                Assert.Contains("ShowTableReport", FailureWithoutServer(Sub() Invoke(form.PrintButton, "OnClick", EventArgs.Empty)).StackTrace)
                AppState.ReadMode = readMode
            End Using
        End Sub

        ''' <summary>With the second option on (its own run reads the server first), MainForm10's print button opens the print
        ''' window (PrintForm), which shows the title the button builds in PrintTitle; the window's OK closes it.</summary>
        <Fact>
        Public Sub AssociationsPrintButtonWithTheSecondOptionOpensThePrintWindow()
            Using form As New MainForm10()
                FailureWithoutServer(Sub() form.GetSecondRadio.Checked = True)
                Dim title As String = Nothing, closedByOk As Boolean = False, item As String = Nothing
                AppState.ekz(1) = String.Empty : AppState.ekz(2) = "variable" : AppState.ekz(4) = "WORD"   ' no first choice: the title names the word
                AppState.ekz(20) = "earlier item"
                Dim profile As String = AppState.ProfileName : AppState.ProfileName = "corpus"   ' a profile name as the user typed it
                Using answer As New Timer With {.Interval = 150}
                    AddHandler answer.Tick, Sub()
                                                Dim printWindow = Application.OpenForms.OfType(Of PrintForm)().FirstOrDefault(Function(f) f.Modal)
                                                If printWindow Is Nothing Then Return
                                                answer.Stop()
                                                title = printWindow.TitleLabel.Text : item = AppState.ekz(20)
                                                printWindow.OkButton.PerformClick()
                                                closedByOk = Not printWindow.Visible
                                                If printWindow.Visible Then printWindow.Close()
                                            End Sub
                    answer.Start()
                    Invoke(form.PrintButton, "OnClick", EventArgs.Empty)
                End Using
                AppState.ekz(2) = String.Empty : AppState.ekz(4) = String.Empty : AppState.ProfileName = profile
                Assert.Equal(AppState.PrintTitle, title)
                Assert.EndsWith("WORD", title)
                Assert.StartsWith(StringTable2.GetText(858457331) & "CORPUS", title)   ' the title shows the profile in capitals
                Assert.Equal(String.Empty, item)   ' the print window opens without the item an earlier step left
                Assert.True(closedByOk)
            End Using
        End Sub

        ''' <summary>The table window MainForm4 (GalleryForm's options, MainForm's information box): its load captions the
        ''' window before it reads the tables; its analysis, coordinates, clear and restore buttons and its exit (which runs
        ''' the restore) each start from the work tables, so with no server here each failure names its routine (the clear
        ''' button's, the work table it empties first).</summary>
        <Fact>
        Public Sub TableWindowLoadAndButtonsRunTheirJobs()
            AppState.UnitIndex = 1 : AppState.LoadMessages()
            Using form As New MainForm4()
                FailureWithoutServer(Sub() Invoke(form, "OnLoad", EventArgs.Empty))
                Assert.Equal(AppState.Messages(1101), form.Text)
                For Each job In {Tuple.Create(Of Control, String)(form.AnalysisButton, "AnalysisButton_Click"), Tuple.Create(Of Control, String)(form.CoordinateButton, "CoordinateButton_Click"),
                                 Tuple.Create(Of Control, String)(form.ClearButton, "AppState\.erv [\s\S]*ClearButton_Click"), Tuple.Create(Of Control, String)(form.RestoreButton, "RestoreButton_Click"),
                                 Tuple.Create(Of Control, String)(form.Esci, "Esci_Click")}
                    Assert.Matches(job.Item2, FailureWithoutServer(Sub() Invoke(job.Item1, "OnClick", EventArgs.Empty)).StackTrace)
                Next
                ' Opened for the scoring (DialogMode 77, MainForm10.38), the coordinates button reads its own table.
                Dim mode As Integer = AppState.emu
                Try
                    AppState.emu = 77
                    Assert.Contains("CoordinateButton_Click", FailureWithoutServer(Sub() Invoke(form.CoordinateButton, "OnClick", EventArgs.Empty)).StackTrace)
                    Assert.Equal(StringTable2.awk(858529228), AppState.ProbePath)
                Finally
                    AppState.emu = mode
                End Try
            End Using
        End Sub

        ''' <summary>The table window's grid: a click on a row's check box adds its variable to the work tables
        ''' (DataGrid_CellClick): with no server here its failure names its routine; a sort (DataGrid_Sorted) keeps the
        ''' table read (eng), reloads nothing and puts back each row's check from its hidden mark. Closed after ShowDialog,
        ''' as its openers show it, the window is disposed (MainForm4_FormClosed), so the next opening makes a new one.</summary>
        <Fact>
        Public Sub TableWindowGridAndCloseRunTheirJobs()
            AppState.UnitIndex = 1 : AppState.LoadMessages()
            Dim eng As Boolean = AppState.eng
            Using form As New MainForm4()
                form.DataGrid.Columns.Add(New DataGridViewCheckBoxColumn()) : form.DataGrid.Columns.Add("name", "name")
                form.DataGrid.Rows.Add(True, "age")
                Assert.Contains("DataGrid_CellClick", FailureWithoutServer(Sub() Invoke(form.DataGrid, "OnCellClick", New DataGridViewCellEventArgs(0, 0))).StackTrace)
                Assert.Equal(StringTable2.awk(858527549) & "age" & StringTable2.awk(858460403), AppState.ProbePath)   ' the checked variable's addition
                form.DataGrid.Columns.Add("id", "id") : form.DataGrid.Columns.Add("mark", "mark")
                form.DataGrid.Rows(0).Cells(0).Value = False : form.DataGrid.Rows(0).Cells(3).Value = 1
                Invoke(form.DataGrid, "OnSorted", EventArgs.Empty)
                Assert.Equal(eng, AppState.eng)
                Assert.Equal(True, form.DataGrid.Rows(0).Cells(0).Value)
                AppState.eng = eng
            End Using
            Dim dialog As New MainForm4()
            WindowFailureWithoutServer(Sub() dialog.ShowDialog())
            Assert.True(dialog.IsDisposed)
        End Sub

        ''' <summary>A user's pick of the item in a MainForm10 list: the failure of the job it runs without a server.</summary>
        Private Shared Function PickFailure(list As ComboBox, item As String) As Exception
            list.Items.Add(item)
            list.SelectedIndex = list.Items.Count - 1
            Return FailureWithoutServer(Sub() Invoke(list, "OnSelectionChangeCommitted", EventArgs.Empty))
        End Function

        ''' <summary>Builds MainForm10's third-mode gallery (ReportType 3, so ModificaGallery puts emn 3), runs prepare, picks
        ''' the item at index and gives the failure the missing server raises; the window's mode globals are put back.</summary>
        Private Shared Function ThirdModeItemFailure(form As MainForm10, index As Integer, Optional prepare As Action = Nothing) As Exception
            Dim reportType As Integer = AppState.ReportType, mode As Integer = AppState.emn, erj As Boolean = AppState.erj
            Try
                AppState.ReportType = 3 : AppState.erj = False
                Invoke(form, "ModificaGallery")
                If prepare IsNot Nothing Then prepare()
                Dim picked As New Nevron.UI.WinForm.Controls.NGalleryItemSelectionChangedEventArgs(form.GalleryPanel.Items(index), Nevron.UI.WinForm.Controls.GalleryItemSelectionChange.Select)
                Return FailureWithoutServer(Sub() Invoke(form, "HandleGalleryItemSelection", form.GalleryPanel, picked))
            Finally
                AppState.ReportType = reportType : AppState.emn = mode : AppState.erj = erj
            End Try
        End Function

        ''' <summary>MainForm10's options list in the mode-5 panel (FilterComboBox) answers a pick as the gallery's items 0, 2
        ''' and 6 do after setting it (the first commit's HandleFilterApply(FilterComboBox), the build's RefreshDisplay): its
        ''' first entry opens the tables window, handing it the window's chosen entry (_selectedName) as ekz(5). After a
        ''' confirmed entry edit (EditSelectedEntry leaves StatusCode 98; its drop reads the server first) the same pick
        ''' rebuilds the chart instead, and clears the 98.</summary>
        <Fact>
        Public Sub AssociationsOptionsListPickRunsTheChosenView()
            Dim form As MainForm10 = ShownAssociations()
            Try
                GetType(MainForm10).GetField("_selectedName", Flags).SetValue(form, "doc1") : AppState.ekz(5) = String.Empty
                ' The window is seen while it is open (the failure's own timer closes it), before the step reads its tables.
                Dim opened As New List(Of String), key As String = Nothing
                Using watch As New Timer With {.Interval = 10}
                    AddHandler watch.Tick, Sub() opened.AddRange(Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).Select(Function(f) f.GetType().Name))
                    AddHandler watch.Tick, Sub() If opened.Count > 0 AndAlso key Is Nothing Then key = AppState.ekz(12)
                    ' The shown window's save and close buttons and its number list (not used in this window).
                    Dim offered As Boolean() = Nothing
                    AddHandler watch.Tick, Sub() If offered Is Nothing Then offered = Application.OpenForms.OfType(Of FormTabTables)().Where(Function(f) f.Visible).Select(Function(f) {f.GetPulsanteMenu01().Visible, f.GetPulsanteMenu1().Visible, f.Combo1.Visible}).FirstOrDefault()
                    watch.Start()
                    Dim failure = PickFailure(form.FilterComboBox, AppState.Messages(1009) & StringTable2.GetString(858426080))
                    Assert.Contains("ShowTabTables", failure.StackTrace)
                    Assert.Equal({True, True, False}, offered)
                End Using
                Assert.Contains("FormTabTables", opened)
                Assert.Equal(StringTable2.GetString(858424489), key)   ' the key the tables window is opened with
                Assert.Equal(String.Empty, AppState.ekz(12))   ' the tables window's key is cleared once it closes
                Assert.Equal("doc1", AppState.ekz(5))
                AppState.StatusCode = 98
                Dim rebuild As String = PickFailure(form.FilterComboBox, AppState.Messages(1009) & StringTable2.GetString(858426080)).StackTrace
                Assert.Contains("BuildChart", rebuild) : Assert.DoesNotContain("ShowTabTables", rebuild)
                Assert.Equal(0, AppState.StatusCode)
            Finally
                AppState.ekz(5) = String.Empty : AppState.StatusCode = 0
                form.Dispose()
            End Try
        End Sub

        ''' <summary>MainForm10's entry edit (EditSelectedEntry, in an automatic run) puts the name typed in the term dialog and
        ''' the active term into its rename statements as quoted values: their apostrophes are doubled there, as the program's
        ''' other quoted values are, while the name itself stays as typed.</summary>
        <Fact>
        Public Sub AssociationsEntryEditQuotesAnApostropheInTheNames()
            Dim form As MainForm10 = ShownAssociations()
            Dim readMode As Short = AppState.ReadMode, statusCode As Integer = AppState.StatusCode, runMode As Integer = AppState.RunMode
            Try
                GetType(MainForm10).GetField("_selectedName", Flags).SetValue(form, "amore") : AppState.ekz(4) = "L'AMORE" : AppState.IsAutomaticRun = True
                Using answer As New Timer With {.Interval = 10}
                    AddHandler answer.Tick, Sub()
                                                Dim dialog = Application.OpenForms.OfType(Of InputDialog)().FirstOrDefault()
                                                If dialog Is Nothing Then Return
                                                answer.Stop()
                                                dialog.ValueBox.Text = "l'amore"
                                                dialog.OkButton.PerformClick()
                                            End Sub
                    answer.Start()
                    Assert.Contains("EditSelectedEntry", FailureWithoutServer(Sub() Invoke(form.ExportButton, "OnClick", EventArgs.Empty)).StackTrace)
                End Using
                Assert.Equal(StringTable2.GetString(858485453) & "l''amore" & StringTable2.GetString(858485436) & "L''AMORE" & StringTable2.GetString(858460403), AppState.ProbePath)
                Assert.Equal("l'amore", AppState.ekz(10))
            Finally
                AppState.IsAutomaticRun = False : AppState.ekz(4) = String.Empty : AppState.ekz(10) = String.Empty
                AppState.ReadMode = readMode : AppState.StatusCode = statusCode : AppState.RunMode = runMode
                form.Dispose()
            End Try
        End Sub

        ''' <summary>MainForm10's term chart (LoadChart2) puts the term, from the entry grid's current row or as the term dialog
        ''' leaves it (ReadMode 622, ekz(10)), into its queries as a quoted value: its apostrophes are doubled there, as the
        ''' program's other quoted values are.</summary>
        <Fact>
        Public Sub AssociationsTermChartQuotesAnApostropheInTheTerm()
            Dim form As MainForm10 = ShownAssociations()
            Try
                AppState.ekz(4) = String.Empty
                Assert.Null(Record.Exception(Sub() Invoke(form, "LoadChart2")))   ' with no term and no row in the entry grid it draws nothing
                Dim table As New DataTable
                table.Columns.Add("entry") : table.Rows.Add("l'amore")
                form.EntryGrid.DataSource = table
                form.EntryGrid.CurrentCell = form.EntryGrid.Rows(0).Cells(0)
                AppState.ekz(4) = String.Empty
                Assert.Contains("LoadChart2", FailureWithoutServer(Sub() Invoke(form, "LoadChart2")).StackTrace)
                Assert.Equal(StringTable2.GetString(858464781) & "l''amore" & StringTable2.GetString(858392976), AppState.ProbePath)
                AppState.ReadMode = 622 : AppState.ekz(10) = "l'ora"
                Assert.Contains("LoadChart2", FailureWithoutServer(Sub() Invoke(form, "LoadChart2")).StackTrace)
                Assert.Equal(StringTable2.GetString(858464781) & "l''ora" & StringTable2.GetString(858392976), AppState.ProbePath)
            Finally
                AppState.ReadMode = 0 : AppState.ekz(4) = String.Empty : AppState.ekz(10) = String.Empty
                form.Dispose()
            End Try
        End Sub

        ''' <summary>MainForm10's category list (CategoryCombo) answers a pick as the gallery's items do after setting it
        ''' (HandleActionClick(CategoryCombo)): in the third mode's header panel, which the second option opens, its
        ''' Messages(1309) entry reads the variables for the map; in the window's first mode (emn 0, as its load leaves it)
        ''' it runs the chart of the picked entry: the list entry Messages(363) loads its chart (LoadChartData, chart type 1),
        ''' the sort pick's entry and UCase(Messages(322)) reload it as types 2 and 3 (ReloadChart), the contexts entries
        ''' UCase(Messages(796)) and (890) draw load stages 1 and 2 (RenderChart), and the map entries RefreshView puts
        ''' (858425909, 858425867) first drop their table; each reads the server, which is not here.</summary>
        <Fact>
        Public Sub AssociationsCategoryPicksRunTheirCharts()
            Dim form As MainForm10 = ShownAssociations()
            Dim mode As Integer = AppState.emn, dialogsEnabled As Boolean = AppState.DialogsEnabled
            Try
                AppState.emn = 3 : AppState.DialogsEnabled = True : AppState.ekz(20) = "earlier item"
                Assert.Contains("HandleActionClick", PickFailure(form.CategoryCombo, AppState.Messages(1309)).StackTrace)
                Assert.Equal(String.Empty, AppState.ekz(20))   ' the map's options do not show an item an earlier step left
                ' Its occurrence-charts entry _labels(11) first asks for its table (gle), not for the first mode's chart.
                DirectCast(GetType(MainForm10).GetField("_labels", Flags).GetValue(form), String())(11) = "OCCURRENCES"
                Dim occurrences As String = PickFailure(form.CategoryCombo, "OCCURRENCES").StackTrace
                Assert.Contains("AppState.gle", occurrences) : Assert.DoesNotContain("LoadChartData", occurrences)
                AppState.emn = 0
                form.SortCombo.Items.Add("SORTED") : form.SortCombo.SelectedIndex = form.SortCombo.Items.Count - 1
                For Each pick In {Tuple.Create(AppState.Messages(363), "_chartType", 1, "LoadChartData"), Tuple.Create("SORTED", "_chartType", 2, "ReloadChart"),
                                  Tuple.Create(UCase(AppState.Messages(322)), "_chartType", 3, "ReloadChart"), Tuple.Create(UCase(AppState.Messages(796)), "_loadStage", 1, "RenderChart"),
                                  Tuple.Create(UCase(AppState.Messages(890)), "_loadStage", 2, "RenderChart"), Tuple.Create("OTHER", "_chartType", 1, "LoadChartData")}
                    Dim state = GetType(MainForm10).GetField(pick.Item2, Flags)
                    state.SetValue(form, 0S) : AppState.ekz(5) = String.Empty
                    Assert.Contains(pick.Item4, PickFailure(form.CategoryCombo, pick.Item1).StackTrace)
                    Assert.Equal(pick.Item3, CInt(state.GetValue(form)))
                    ' The chart loads keep the sort pick they draw in ekz(5), which the sort list's next pick is compared with.
                    Assert.Equal(If(pick.Item2 = "_chartType", "SORTED", String.Empty), AppState.ekz(5))
                    ' The reloads keep the category they draw in ekz(7) and their frequency key 858401974 in ekz(6).
                    If pick.Item4 = "ReloadChart" Then Assert.Equal({pick.Item1, StringTable2.GetString(858401974)}, {AppState.ekz(7), AppState.ekz(6)})
                Next
                For Each entry As String In {StringTable2.GetString(858425909), StringTable2.GetString(858425867)}
                    Assert.Contains("DropTable", PickFailure(form.CategoryCombo, entry).StackTrace)
                Next
            Finally
                AppState.emn = mode : AppState.DialogsEnabled = dialogsEnabled : AppState.ekz(5) = String.Empty : AppState.ekz(20) = String.Empty : AppState.ekz(6) = String.Empty : AppState.ekz(7) = String.Empty
                form.Dispose()
            End Try
        End Sub

        ''' <summary>MainForm10's sort list (SortCombo, above the category list) answers a pick as the third mode's gallery
        ''' items 9 and 10 do after setting it (HandleCommandClick(SortCombo)): the category list is refilled with the
        ''' picked sort and the data reloaded.</summary>
        <Fact>
        Public Sub AssociationsSortListPickRefillsTheCategoryList()
            Dim form As MainForm10 = ShownAssociations()
            Dim ready As Boolean = AppState.ComboReady
            Try
                AppState.ComboReady = True : AppState.ekz(4) = "word"
                form.CategoryCombo.Items.Add("earlier")   ' as an earlier fill leaves it
                Dim failure = PickFailure(form.SortCombo, UCase(AppState.Messages(364)))
                Assert.Equal({AppState.Messages(363), UCase(AppState.Messages(364)), UCase(AppState.Messages(322)), AppState.Messages(1309)}, form.CategoryCombo.Items.Cast(Of String)())
                Assert.Contains("LoadData", failure.StackTrace)
                Assert.Equal(1, AppState.AnalysisStage) : Assert.Equal("word", AppState.ekz(4))   ' the first stage, reloading the item ekz(4) names
                ' A pick of the sort the chart already shows (ekz(5), as the chart loads leave it) is ignored.
                AppState.ekz(5) = UCase(AppState.Messages(364)) : form.CategoryCombo.Items.Add("later")
                Assert.Null(Record.Exception(Sub() Invoke(form.SortCombo, "OnSelectionChangeCommitted", EventArgs.Empty)))
                Assert.Contains("later", form.CategoryCombo.Items.Cast(Of String)())
                ' A pick while a tables window's ReadMode 1111 is left is ignored, and uses the 1111 up.
                AppState.ReadMode = 1111
                Assert.Null(Record.Exception(Sub() Invoke(form.SortCombo, "OnSelectionChangeCommitted", EventArgs.Empty)))
                Assert.Equal(0, AppState.ReadMode)
            Finally
                AppState.ComboReady = ready : AppState.ekz(5) = String.Empty : AppState.ekz(4) = String.Empty : AppState.ReadMode = 0
                form.Dispose()
            End Try
        End Sub

        ''' <summary>MainForm10's sort list in the mode-5 panel (SortComboBox, beside the options list) answers a pick as the
        ''' gallery's items 1 and 5 do after setting it (OnRunButtonClick(SortComboBox)): its first entry builds the chart.</summary>
        <Fact>
        Public Sub AssociationsFifthModeSortListPickBuildsTheChart()
            Dim form As MainForm10 = ShownAssociations()
            Dim ready As Boolean = AppState.IsReady
            Try
                AppState.IsReady = True
                Dim failure = PickFailure(form.SortComboBox, AppState.Messages(595) & StringTable2.GetString(858426080))
                Assert.Contains("BuildChart", failure.StackTrace)
            Finally
                AppState.IsReady = ready
                form.Dispose()
            End Try
        End Sub

        ''' <summary>MainForm10's run button in its third view (ViewMode 3) on the theme Messages(1309) counts the rows
        ''' for the analysis (read from the work tables).</summary>
        <Fact>
        Public Sub AssociationsThirdViewRunOnTheme1309CountsTheRows()
            Dim form As MainForm10 = ShownAssociations()
            Dim ready As Boolean = AppState.IsReady, view As Integer = AppState.ViewMode
            Try
                AppState.IsReady = True : AppState.ViewMode = 3
                form.ThemeComboBox.Items.Add(AppState.Messages(1309)) : form.ThemeComboBox.SelectedIndex = form.ThemeComboBox.Items.Count - 1
                Assert.Contains("OnRunClick", FailureWithoutServer(Sub() Invoke(form.ApplyButton, "OnClick", EventArgs.Empty)).StackTrace)
            Finally
                AppState.IsReady = ready : AppState.ViewMode = view
                form.Dispose()
            End Try
        End Sub

        ''' <summary>MainForm10's grids take count columns as numbers, as decimal ones: ExportReport2 writes the values StyleGrid
        ''' reads back as Int32 (its Double case, RawValuesMode, is set by no file), so the pivot grid (LoadGrid's FormatGrid)
        ''' right-aligns an int column, as StyleGrid formats it and greys its zeros.</summary>
        <Fact>
        Public Sub AssociationsGridTakesIntegerCountColumnsAsNumbers()
            Using form As New MainForm10()
                Dim table As New DataTable()
                table.Columns.Add("word") : table.Columns.Add("n", GetType(Integer))
                table.Rows.Add("alpha", 3)
                form.RecordsGrid.BindingContext = New BindingContext()
                form.RecordsGrid.DataSource = table

                Invoke(form, "FormatGrid", form.RecordsGrid)

                Assert.Equal(DataGridViewContentAlignment.MiddleRight, form.RecordsGrid.Columns(1).DefaultCellStyle.Alignment)
                Assert.NotEqual(DataGridViewContentAlignment.MiddleRight, form.RecordsGrid.Columns(0).DefaultCellStyle.Alignment)
            End Using
        End Sub

        ''' <summary>A second associations window starts as the first: its designer's fourth option runs no request
        ''' while it is built, though an earlier window's load left ShowForm set and its first or third option CanRun.</summary>
        <Fact>
        Public Sub AssociationsWindowBuiltAgainRunsNoRequest()
            AppState.UnitIndex = 1 : AppState.LoadMessages()
            AppState.ShowForm = True : AppState.CanRun = True
            Dim form As MainForm10 = Nothing
            Try
                Assert.Null(Record.Exception(Sub() ShownBy(Sub() form = New MainForm10())))
                Assert.Equal(0, AppState.ReportType)
            Finally
                AppState.ShowForm = False : AppState.CanRun = False
                AppState.ReportType = 0 : AppState.ViewMode = 0 : AppState.emn = 0 : AppState.ekz(35) = String.Empty
                If form IsNot Nothing Then form.Dispose()
            End Try
        End Sub

        ''' <summary>A second associations window is laid out as the first: an earlier window's fifth mode leaves FormReady
        ''' set (ResetScreen) and its mode in emn, and the Resize raised while the next window was built laid it out in that
        ''' mode: the fifth mode's panel (ContentPanel) shown uncaptioned and the header panel hidden, before any option.</summary>
        <Fact>
        Public Sub AssociationsWindowOpenedAfterTheFifthModeKeepsTheFirstLayout()
            AppState.UnitIndex = 1 : AppState.LoadMessages()
            AppState.FormReady = True : AppState.emn = 5
            Dim form As New MainForm10()
            Try
                ShownBy(Sub() form.Show())
                Assert.True(form.HeaderPanel.Visible)
                Assert.False(form.ContentPanel.Visible)
            Finally
                AppState.FormReady = False : AppState.emn = 0
                form.Dispose()
            End Try
        End Sub

        ''' <summary>MainForm10's export button (DragHandleButton) opens its export menu at a left click too.</summary>
        <Fact>
        Public Sub AssociationsExportButtonOpensItsExportMenuAtALeftClick()
            Dim form As MainForm10 = ShownAssociations()
            Try
                form.DragHandleButton.Enabled = True
                Invoke(form.DragHandleButton, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                Assert.True(form.RowContextMenu.Visible)
                form.RowContextMenu.Close()
            Finally
                form.Dispose()
            End Try
        End Sub

        ''' <summary>MainForm10's fifth-mode layout hides the second option's add button (AddButton), as the layout does for
        ''' every mode but the first and third: after the second option and then the fourth in one window, the button
        ''' no longer stands over the mode-five panel, where its click ran the first mode's similarity job.</summary>
        <Fact>
        Public Sub AssociationsFifthModeLayoutHidesTheSecondOptionsAddButton()
            Dim form As MainForm10 = ShownAssociations()
            Dim main As MainForm8 = FormHost.Forms.Form1
            Try
                main.WindowState = FormWindowState.Normal
                AppState.FormReady = True : AppState.emn = 3
                form.BrowseButton.Visible = False : form.DragHandleButton.Enabled = False
                Invoke(form, "HandleFormResize", form, EventArgs.Empty)
                Assert.True(form.AddButton.Visible)
                ' The third mode shows the browse button and, with the records grid shown, enables the export button.
                Assert.True(form.BrowseButton.Visible) : Assert.True(form.DragHandleButton.Enabled)
                AppState.emn = 5
                Invoke(form, "HandleFormResize", form, EventArgs.Empty)
                Assert.False(form.AddButton.Visible)
                ' The fifth mode shows its panel (ContentPanel) in place of the header panel.
                Assert.True(form.ContentPanel.Visible) : Assert.False(form.HeaderPanel.Visible)
                ' The third and fifth modes leave the main window as it is; only the other modes minimise it.
                Assert.Equal(FormWindowState.Normal, main.WindowState)
                ' With the records grid shown, only the third mode enables the export button.
                AppState.emn = 0 : form.DragHandleButton.Enabled = False
                Invoke(form, "HandleFormResize", form, EventArgs.Empty)
                Assert.False(form.DragHandleButton.Enabled)
            Finally
                AppState.FormReady = False : AppState.emn = 0
                form.Dispose()
            End Try
        End Sub

        ''' <summary>Once the record grid tracks edits, changing a cell warns with the value it had
        ''' when entered and the new one; outside the verified view (ViewMode 3) an edit typed in
        ''' warns once, and the reload that follows does not take its own unbinding for another edit.</summary>
        <Fact>
        Public Sub RecordCellChangeWarnsWithTheOldAndNewValue()
            AppState.UnitIndex = 1 : AppState.LoadMessages()
            Using form As New MainForm5()
                Dim grid As DataGridView = form.SecondDataGrid
                ShowWithoutServer(form)
                Dim records As New DataTable()
                records.Columns.Add("Title") : records.Rows.Add("Ulysses")
                grid.DataSource = records
                grid.CurrentCell = grid.Rows(0).Cells(0)
                Invoke(grid, "OnCellEnter", New DataGridViewCellEventArgs(0, 0))
                AppState.TrackCellEdits = True : AppState.ViewMode = 3
                Try
                    Dim shown As String() = ShownBy(Sub() grid.Rows(0).Cells(0).Value = "Dubliners")
                    Assert.Equal({StringTable2.GetString(858559249) & "Ulysses" & StringTable2.GetString(858559459) & "Dubliners"}, shown)
                    Invoke(grid, "OnCellEnter", New DataGridViewCellEventArgs(0, 0))
                    AppState.ViewMode = 0
                    grid.BeginEdit(True)
                    grid.EditingControl.Text = "Emma"
                    shown = ShownBy(Sub() Record.Exception(Sub() grid.EndEdit()))
                    Assert.Equal({StringTable2.GetString(858559249) & "Dubliners" & StringTable2.GetString(858559459) & "Emma"}, shown)
                Finally
                    AppState.TrackCellEdits = False : AppState.ViewMode = 0
                End Try
                form.Close()
            End Using
        End Sub

        ''' <summary>In the fifth mode's per-record list a click on a record opens the chart window with its row, titled with its name, each value
        ''' where it stands, on an Italian system too (the grid holds the numbers its table read); under the list's fourth
        ''' entry the window is asked for its other chart kind, which reads the clicked row's table (RenderDataChart).</summary>
        <Fact>
        Public Sub AssociationsRecordClickChartsTheRowInTheChartWindow()
            Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
            AppState.Messages = Enumerable.Range(0, 2000).Select(Function(i) "m" & i).ToArray()
            AppState.CurrentMode = 5
            Try
                Using form As New MainForm10()
                    Dim table As New DataTable()
                    table.Columns.Add("word") : table.Columns.Add("a", GetType(Double)) : table.Columns.Add("b", GetType(Double))
                    table.Rows.Add("alpha", 2.5, -3)
                    form.RecordsGrid.DataSource = table
                    form.FilterComboBox.Items.Add(AppState.Messages(672) & StringTable2.awk(858426048) & AppState.Messages(1427))
                    form.FilterComboBox.SelectedIndex = 0
                    Dim points As Integer = -1, first As Double, last As Double, title As String = Nothing
                    ReadChartOpenedBy(Sub() Invoke(form.RecordsGrid, "OnCellClick", New DataGridViewCellEventArgs(0, 0)),
                                      Sub(chart)
                                          points = chart.GetPegoControl().PeData.Points
                                          first = chart.GetPegoControl().PeData.Y(0, 0)
                                          last = chart.GetPegoControl().PeData.Y(0, 1)
                                          title = chart.GetPegoControl().PeString.MainTitle
                                      End Sub)
                    Assert.Equal(2, points)
                    Assert.Equal(2.5, first, 3) : Assert.Equal(-3, last, 3)   ' the last column's value too
                    Assert.Equal("ALPHA", title)
                    ' Once its chart window is closed, the list lets go of the row it handed on (names and values).
                    Assert.Equal(String.Empty, AppState.ChartVarNames(2)) : Assert.Equal(String.Empty, AppState.ChartValues(2))
                    Assert.Equal(String.Empty, AppState.ChartVarNames(1))   ' the first name as well as the last
                    Assert.Equal(0, AppState.ChartVarCount)   ' and of their count
                    ' A click on one of the row's values (column 1), not on its name, opens no chart.
                    Assert.Empty(ShownBy(Sub() Invoke(form.RecordsGrid, "OnCellClick", New DataGridViewCellEventArgs(1, 0))))
                    form.FilterComboBox.Items.Add(AppState.Messages(5)) : form.FilterComboBox.SelectedIndex = 1
                    first = -1 : points = -1 : last = -1 : AppState.ekz(12) = String.Empty
                    ReadChartOpenedBy(Sub() Invoke(form, "HandleCellClick", form.RecordsGrid, New DataGridViewCellEventArgs(0, 0)),
                                      Sub(chart)
                                          points = chart.GetPegoControl().PeData.Points
                                          first = chart.GetPegoControl().PeData.Y(0, 0)
                                          last = chart.GetPegoControl().PeData.Y(0, 1)
                                      End Sub)
                    ' The word column (0) names the row, it is not one of its values.
                    Assert.Equal(2, points)
                    Assert.Equal(StringTable2.awk(858400443), AppState.ekz(12))   ' the chart window is asked for its plain chart kind
                    Assert.Equal(2.5, first, 3) : Assert.Equal(-3, last, 3)   ' the last column's value too
                    Assert.Equal(String.Empty, AppState.ChartVarNames(2)) : Assert.Equal(String.Empty, AppState.ChartValues(2))
                    Assert.Equal(String.Empty, AppState.ChartVarNames(1))   ' here too the first name is let go
                    Assert.Equal(0, AppState.ChartVarCount)
                    ' A record with no name opens no chart.
                    table.Rows.Add(" ", 1, 1)
                    Assert.Empty(ShownBy(Sub() Invoke(form, "HandleCellClick", form.RecordsGrid, New DataGridViewCellEventArgs(0, 1))))
                    form.FilterComboBox.Items.Add(StringTable2.GetString(858426093)) : form.FilterComboBox.SelectedIndex = 2
                    table.Rows(0)(0) = "alpha "   ' a name with a trailing blank
                    Dim failure As Exception = WindowFailureWithoutServer(Sub() Invoke(form.RecordsGrid, "OnCellClick", New DataGridViewCellEventArgs(0, 0)))
                    Assert.Contains("RenderDataChart", failure.ToString())
                    ' The clicked row's query takes the name as the grid holds it, its blank kept (only the empty-name check trims it).
                    Assert.Equal(StringTable2.GetString(858595159) & "alpha " & StringTable2.GetString(858595245), AppState.ProbePath)
                    ' Outside the fifth mode a click on a record's name opens no chart.
                    AppState.CurrentMode = 0 : form.FilterComboBox.SelectedIndex = 1
                    Assert.Empty(ShownBy(Sub() Invoke(form.RecordsGrid, "OnCellClick", New DataGridViewCellEventArgs(0, 0))))
                    ' In the template mode (3) a click on a row's header selects that row and goes no further.
                    AppState.CurrentMode = 3
                    Invoke(form, "HandleCellClick", form.RecordsGrid, New DataGridViewCellEventArgs(-1, 0))
                    Assert.True(form.RecordsGrid.Rows(0).Selected)
                End Using
            Finally
                AppState.CurrentMode = 0
                Threading.Thread.CurrentThread.CurrentCulture = culture
            End Try
        End Sub

        ''' <summary>MainForm10's toolbar fold button opens the information strip (60 high) and closes it again (20).</summary>
        <Fact>
        Public Sub AssociationsToolbarFoldButtonOpensAndClosesTheInformationStrip()
            AppState.UnitIndex = 1 : AppState.LoadMessages()
            Using form As New MainForm10()
                form.ToolStripOpenButton.Height = 20
                form.ToolStripSaveButton.PerformClick()
                Assert.Equal(60, form.ToolStripOpenButton.Height)
                form.ToolStripSaveButton.PerformClick()
                Assert.Equal(20, form.ToolStripOpenButton.Height)
            End Using
        End Sub

        ''' <summary>MainForm10's first and fifth options (the pair similarities and the 3-D clusters) ask for the selection
        ''' first; its back answer computes nothing and leaves the option unchecked, to be chosen again.</summary>
        <Fact>
        Public Sub AssociationsFirstAndFifthOptionsAskForTheSelectionAndItsBackUnchecksThem()
            AppState.UnitIndex = 1 : AppState.LoadMessages()
            Dim form As New MainForm10()
            Dim asked As Integer = 0, savedErh As Boolean = AppState.erh, savedErj As Boolean = AppState.erj, dialogs As New List(Of SelectionDialog)
            Try
                AppState.ShowForm = True : AppState.CanRun = True
                form.UnitComboBox.Items.Add("words") : form.UnitComboBox.SelectedIndex = 0 : AppState.ekz(39) = String.Empty : AppState.ekz(1) = "first choice"
                Using back As New Timer With {.Interval = 200}
                    AddHandler back.Tick, Sub()
                                              Dim selection = Application.OpenForms.OfType(Of SelectionDialog)().FirstOrDefault()
                                              If selection IsNot Nothing AndAlso selection.Modal Then asked += 1 : dialogs.Add(selection) : selection.BackButton.PerformClick()
                                          End Sub
                    back.Start()
                    For Each radio As RadioButton In {form.GetFirstRadio, form.GetFifthRadio}
                        radio.Checked = True
                        Assert.False(radio.Checked)
                    Next
                End Using
                Assert.Equal(2, asked)
                Assert.All(dialogs, Sub(d) Assert.True(d.IsDisposed))   ' each selection is released once answered
                Assert.True(AppState.CanRun)
                ' The fifth option's flags for the 3-D run are put back for the next click.
                Assert.False(AppState.erh) : Assert.True(AppState.erj)
                Assert.Equal("words", AppState.ekz(39))   ' the first option keeps the unit its RQA chart is titled with
                Assert.Equal("first choice", AppState.ekz(1))   ' and the window's first choice
            Finally
                AppState.ShowForm = False : AppState.CanRun = False : AppState.ReadMode = 0 : AppState.ekz(39) = String.Empty : AppState.ekz(1) = String.Empty
                AppState.erh = savedErh : AppState.erj = savedErj
                form.Dispose()
            End Try
        End Sub

        ''' <summary>MainForm10's first option asked again and its selection closed with no answer (Alt+F4; it has no close
        ''' box) computes nothing and leaves the option unchecked, as back does, though the pick of an earlier ask (the cosine
        ''' pairs, or under the selection's second option the pairs, looked up with no server here) was left behind.</summary>
        <Fact>
        Public Sub AssociationsFirstOptionClosedWithoutAnswerComputesNothingAfterAnEarlierPick()
            AppState.UnitIndex = 1 : AppState.LoadMessages()
            Dim form As New MainForm10()
            Try
                AppState.ShowForm = True : AppState.CanRun = True
                Using answer As New Timer With {.Interval = 50}
                    Dim pairs As Boolean
                    AddHandler answer.Tick, Sub()
                                                Dim selection = Application.OpenForms.OfType(Of SelectionDialog)().FirstOrDefault()
                                                If selection IsNot Nothing AndAlso selection.Modal Then answer.Stop() : selection.SecondOption.Checked = pairs : selection.OkButton.PerformClick()
                                            End Sub
                    For Each pairs In {False, True}
                        answer.Start()
                        Assert.Contains("ProcessRequest", FailureWithoutServer(Sub() form.GetFirstRadio.Checked = True).StackTrace)
                        Assert.Equal(pairs, AppState.UsePairMode)
                        form.GetFirstRadio.Checked = False : AppState.CanRun = True
                    Next
                End Using
                Dim shown As String() = Nothing
                Assert.Null(Record.Exception(Sub() shown = ShownBy(Sub() form.GetFirstRadio.Checked = True)))
                Assert.Equal({"SelectionDialog"}, shown)
                Assert.False(form.GetFirstRadio.Checked)
            Finally
                AppState.ShowForm = False : AppState.CanRun = False : AppState.ReadMode = 0 : AppState.UsePairMode = False
                form.Dispose()
            End Try
        End Sub

        ''' <summary>MainForm10's third-mode chart menu 1 (the details of a file's contexts) asks to confirm the file, and its
        ''' dialog closed with no answer (Alt+F4; it has no close box) plots nothing, as back does, though an earlier confirmed
        ''' edit left its 622 behind (the gallery item 6's detail dialog, whose record count reads the server first).</summary>
        <Fact>
        Public Sub AssociationsChartMenuDialogClosedWithoutAnswerPlotsNothingAfterAnEarlierEdit()
            Dim form As MainForm10 = ShownAssociations()
            Dim viewMode As Integer = AppState.ViewMode
            Try
                AppState.ViewMode = 3 : AppState.ReadMode = 622 : AppState.ekz(11) = String.Empty
                form.CategoryCombo.Items.Add(AppState.Messages(1309)) : form.CategoryCombo.Text = AppState.Messages(1309)
                GetType(MainForm10).GetField("_fileNames", Flags).SetValue(form, New String() {String.Empty, "doc1"})
                Dim shown As String() = Nothing
                Assert.Null(Record.Exception(Sub() shown = ShownBy(Sub() ChooseMenu(form.PrimaryChart, 1, 1))))
                Assert.Equal({"InputDialog"}, shown)
                Assert.Equal(StringTable2.GetString(858444732), AppState.ekz(11))   ' the menu names the file's details in ekz(11) for the dialog
                ' A file with no name asks nothing.
                GetType(MainForm10).GetField("_fileNames", Flags).SetValue(form, New String() {String.Empty, String.Empty})
                Assert.Empty(ShownBy(Sub() ChooseMenu(form.PrimaryChart, 1, 1)))
                GetType(MainForm10).GetField("_fileNames", Flags).SetValue(form, New String() {String.Empty, "doc1"})
                ' Confirmed (OK), its 622 is used up and the file's contexts are plotted (BuildPlot, which reads the server).
                ' It is so even when an earlier edit in MainForm10.30's mode left that mode in ekz(8) (where OK answers 623): the menu puts its own.
                AppState.ekz(8) = StringTable2.GetString(858485440)
                Using ok As New Timer With {.Interval = 100}
                    AddHandler ok.Tick, Sub() Application.OpenForms.OfType(Of InputDialog)().Where(Function(d) d.Modal).ToList().ForEach(Sub(d) d.OkButton.PerformClick())
                    ok.Start()
                    Assert.Contains("BuildPlot", FailureWithoutServer(Sub() ChooseMenu(form.PrimaryChart, 1, 1)).StackTrace)
                End Using
                Assert.Equal(0, AppState.ReadMode)
                ' Its menu 2 there plots the equivalence classes (ekz(7) 858391784) with no dialog (BuildPlot, which reads the server).
                Assert.Contains("BuildPlot", FailureWithoutServer(Sub() ChooseMenu(form.PrimaryChart, 2, 1)).StackTrace)
                Assert.Equal(StringTable2.GetString(858391784), AppState.ekz(7))
                ' Its menu 0 item 1 plots the details of the contents with no dialog (BuildPlot, which reads the server).
                Assert.Contains("BuildPlot", FailureWithoutServer(Sub() ChooseMenu(form.PrimaryChart, 0, 1)).StackTrace)
            Finally
                AppState.ViewMode = viewMode : AppState.ReadMode = 0 : AppState.ActionCode = 0
                AppState.ekz(4) = String.Empty : AppState.ekz(7) = String.Empty : AppState.ekz(8) = String.Empty : AppState.ekz(10) = String.Empty : AppState.ekz(11) = String.Empty
                form.Dispose()
            End Try
        End Sub

        ''' <summary>MainForm10 opened as MainForm8's menu opens it (report type 0) shows, in its left column's slot
        ''' between the filter group and the submit button, the button its load captions in place of the footer group
        ''' (StopButton, shown for every type but 1, with the footer group's caption), not its designer text.</summary>
        <Fact>
        Public Sub AssociationsLeftColumnButtonTakesTheFooterGroupCaption()
            AppState.UnitIndex = 1 : AppState.LoadMessages()
            AppState.ReportType = 0
            Using form As New MainForm10()
                ShownBy(Sub() form.Show())
                Assert.False(form.FooterGroup.Visible)
                Assert.True(form.AddGroupButton.Visible)
                Assert.Equal(AppState.Messages(1016), form.AddGroupButton.Text)
            End Using
        End Sub

        ''' <summary>MainForm10's second option (report type 3) refreshes its view with RefreshView, which captions the group it
        ''' stacks above the browse button with the caption the load gives the twin panel's first group (ToolbarGroup): the
        ''' left column's first group (SortGroup, whose combo that view fills) takes it, not its designer text. The
        ''' entry UCase(Messages(1524)) it names (listed once the server confirms its table) exports the list as text
        ''' in view mode 3 (ExportToTextFile, which counts the records on the server first).</summary>
        <Fact>
        Public Sub AssociationsSecondOptionViewCaptionsTheSortGroup()
            Dim form As MainForm10 = ShownAssociations()
            Dim viewMode As Integer = AppState.ViewMode, ready As Boolean = AppState.ComboReady, mode As Integer = AppState.emn, dialogsEnabled As Boolean = AppState.DialogsEnabled
            Try
                ' Its load, for the second option (ReportType 3), refreshes the view (RefreshView), which meets the missing server.
                AppState.ReportType = 3
                Assert.Contains("RefreshView", FailureWithoutServer(Sub() Invoke(form, "HandleFormLoad", form, EventArgs.Empty)).StackTrace)
                Assert.True(form.Visible)   ' only report type 2 hides the window while it is set up
                AppState.ReportType = 0 : AppState.emn = mode
                Assert.Equal(AppState.Messages(1016), form.SortGroup.Text)
                ' The sort list's first entries are the _labels(1) and _labels(13) ones its picks and its painter compare with.
                Dim labels = DirectCast(GetType(MainForm10).GetField("_labels", Flags).GetValue(form), String())
                Assert.Equal({labels(1), labels(13)}, form.SortCombo.Items.Cast(Of String)().Take(2))
                Assert.Equal(UCase(StringTable2.GetString(858427862)), form.SortCombo.Items(0))   ' the first language's entry
                Assert.Equal(UCase(StringTable2.GetString(858427473)), form.SortCombo.Items(3))   ' its fourth entry is _labels(9)
                AppState.ViewMode = 3 : AppState.ComboReady = True
                Assert.Contains("ExportToTextFile", PickFailure(form.SortCombo, UCase(AppState.Messages(1524))).StackTrace)
                ' Its _labels(3) entry runs the analysis (LoadAnalysis); its first entry, _labels(1), opens the tables window (HandleProceed).
                Assert.Contains("LoadAnalysis", PickFailure(form.SortCombo, labels(3)).StackTrace)
                ' Its word-grid entry _labels(4) (858427400 in the first language) fills the word grid (RefreshGridAndSelect).
                Assert.Contains("RefreshGridAndSelect", PickFailure(form.SortCombo, UCase(StringTable2.GetString(858427400))).StackTrace)
                ' Its report entry _labels(12) (858427438 in the first language) builds the per-document table (RunReportQuery).
                Assert.Contains("RunReportQuery", PickFailure(form.SortCombo, UCase(StringTable2.GetString(858427438))).StackTrace)
                form.SortCombo.SelectedIndex = 0 : form.RecordsGrid.Dock = DockStyle.None
                Assert.Contains("FormTabTables", ShownBy(Sub() Record.Exception(Sub() Invoke(form.SortCombo, "OnSelectionChangeCommitted", EventArgs.Empty))))
                Assert.Equal(DockStyle.None, form.RecordsGrid.Dock)   ' unlike the other entries, it leaves the grid's docking as it was
                ' In the third mode (emn 3) it opens the tables window too while the entry grid has no row to pick from.
                AppState.emn = 3
                Assert.Contains("FormTabTables", ShownBy(Sub() Record.Exception(Sub() Invoke(form.SortCombo, "OnSelectionChangeCommitted", EventArgs.Empty))))
                ' Its bibliography entries _labels(10) and _labels(7) (858427792 in the first language), picked in the third mode's
                ' category list, first ask for the active bibliography (erq).
                AppState.emn = 3 : AppState.DialogsEnabled = True
                Assert.Contains("AppState.erq", PickFailure(form.CategoryCombo, labels(10)).StackTrace)
                Assert.Contains("AppState.erq", PickFailure(form.CategoryCombo, UCase(StringTable2.GetString(858427792))).StackTrace)
                ' Its occurrence-charts entry _labels(11) (858427507 in the first language) first asks for its table (gle).
                Assert.Contains("AppState.gle", PickFailure(form.CategoryCombo, UCase(StringTable2.GetString(858427507))).StackTrace)
                ' Its map entry _labels(15) (858428682, the first four letters of Messages(796), 858428696, those of (890), 858397353)
                ' drops the map's table first, as the map entry 858425909 does.
                Assert.Contains("DropTable", PickFailure(form.CategoryCombo, StringTable2.GetString(858428682) & Strings.Left(AppState.Messages(796), 4) & StringTable2.GetString(858428696) &
                                                                             Strings.Left(AppState.Messages(890), 4) & StringTable2.GetString(858397353)).StackTrace)
            Finally
                AppState.ViewMode = viewMode : AppState.ComboReady = ready : AppState.emn = mode : AppState.DialogsEnabled = dialogsEnabled : AppState.ReportType = 0 : FormHost.Current.ProgressWindow.Close()
                form.Dispose()
            End Try
        End Sub

        ''' <summary>MainForm10's sidebar picture (GetClickPicture) is the fold button its layout places 3 px above the footer
        ''' label and 10 px to its right (ExpandToggleButton, with the expand image while the bottom panel shows): laid out at
        ''' 1920x1080, it stands in the window clear of the bottom panel, not at its designer place under that panel.</summary>
        <Fact>
        Public Sub AssociationsSidebarPictureStandsBesideTheBottomPanel()
            AppState.UnitIndex = 1 : AppState.LoadMessages()
            Dim form As New MainForm10 With {.Size = New Size(1920, 1080)}
            Try
                ShownBy(Sub() form.Show())
                AppState.FormReady = True : AppState.emn = 1
                Invoke(form, "HandleFormResize", form, EventArgs.Empty)
                Assert.True(form.ClientRectangle.Contains(form.GetClickPicture.Bounds))
                Assert.False(form.GetBottomPanel.Bounds.IntersectsWith(form.GetClickPicture.Bounds))
            Finally
                AppState.FormReady = False : AppState.emn = 0
                form.Dispose()
            End Try
        End Sub

        ''' <summary>MainForm10's sidebar picture (GetClickPicture) folds the window's side: once the window is laid out, a
        ''' click hides the bottom panel and widens the work panel (SpacerPanel) to four fifths of the width, and a second
        ''' click narrows it to three quarters and shows the bottom panel beside it again.</summary>
        <Fact>
        Public Sub AssociationsSidebarPictureHidesAndShowsTheBottomPanel()
            Dim form As MainForm10 = ShownAssociations()
            Try
                AppState.FormReady = True
                Invoke(form.GetClickPicture, "OnClick", EventArgs.Empty)
                Assert.False(form.GetBottomPanel.Visible)
                Assert.Equal(CInt((form.Width * 80) / 100), form.SpacerPanel.Width)
                Invoke(form.GetClickPicture, "OnClick", EventArgs.Empty)
                Assert.True(form.GetBottomPanel.Visible)
                Assert.Equal(CInt((form.Width * 75) / 100), form.SpacerPanel.Width)
            Finally
                AppState.FormReady = False
                form.Dispose()
            End Try
        End Sub

        ''' <summary>MainForm10's clicks on a point of its chart (PrimaryChart, labels _pointLabels), a bar of its secondary
        ''' chart (_itemLabels) and a row of its entry grid take the clicked entry (the labels are 1-based) into ekz(4) and
        ''' load its data (LoadData, for the point through OnTitleEdit), which reads the server first; the row also names
        ''' its entry in the tools menu.</summary>
        <Fact>
        Public Sub AssociationsChartAndEntryClicksLoadTheClickedEntry()
            Dim form As MainForm10 = ShownAssociations()
            Dim viewMode As Integer = AppState.ViewMode
            Try
                AppState.ViewMode = 1
                Dim raise = Function(chart As PeChart, name As String, args As EventArgs) New Action(Sub() DirectCast(GetType(PeChart).GetField(name & "Event", Flags).GetValue(chart), [Delegate]).DynamicInvoke(chart, args))
                DirectCast(GetType(MainForm10).GetField("_pointLabels", Flags).GetValue(form), String())(1) = "POINT"
                AppState.ekz(5) = "SORTED"   ' the sort pick, as the chart loads leave it
                Assert.Contains("OnHotSpotClick", FailureWithoutServer(raise(form.PrimaryChart, "PeDataHotSpot", New DataHotSpotEventArgs())).StackTrace)
                Assert.Equal("POINT", AppState.ekz(4))
                Assert.Equal("SORTED", AppState.ekz(5))   ' the load keeps the sort pick
                DirectCast(GetType(MainForm10).GetField("_itemLabels", Flags).GetValue(form), String())(1) = "BAR"
                Assert.Contains("HandlePointHotSpot", FailureWithoutServer(raise(form.GetSecondaryChart, "PePointHotSpot", New PointHotSpotEventArgs())).StackTrace)
                Assert.Equal("BAR", AppState.ekz(4))
                Dim table As New DataTable
                table.Columns.Add("entry") : table.Columns.Add("n") : table.Rows.Add("row", "1")
                form.EntryGrid.DataSource = table
                form.EntryGrid.CurrentCell = form.EntryGrid.Rows(0).Cells(0)
                ' A click on the header row takes no entry.
                Assert.Null(Record.Exception(Sub() Invoke(form, "HandleGridCellClick", form.EntryGrid, New DataGridViewCellEventArgs(0, -1))))
                Assert.Equal("BAR", AppState.ekz(4))
                Assert.Contains("HandleGridCellClick", FailureWithoutServer(Sub() Invoke(form.EntryGrid, "OnCellClick", New DataGridViewCellEventArgs(0, 0))).StackTrace)
                Assert.Equal("row", AppState.ekz(4))
                Assert.EndsWith("ROW", form.ToolsContextMenu.Items(0).Text)
                ' In view mode 2 a point click is ignored, and a row click hides the work panel before its load.
                AppState.ViewMode = 2
                Assert.Null(Record.Exception(raise(form.PrimaryChart, "PeDataHotSpot", New DataHotSpotEventArgs())))
                Assert.Equal("row", AppState.ekz(4))
                Assert.Contains("HandleGridCellClick", FailureWithoutServer(Sub() Invoke(form.EntryGrid, "OnCellClick", New DataGridViewCellEventArgs(0, 0))).StackTrace)
                Assert.False(form.SpacerPanel.Visible)
                ' In view mode 3 (as MainForm10.41 leaves it) a point click under the map entry 858425909 is not a title edit:
                ' it drops the stored selection (ClearData) to draw the entry's graph.
                AppState.ViewMode = 3 : form.CategoryCombo.Items.Add(StringTable2.GetString(858425909)) : form.CategoryCombo.Text = StringTable2.GetString(858425909)
                Assert.Contains("ClearData", FailureWithoutServer(raise(form.PrimaryChart, "PeDataHotSpot", New DataHotSpotEventArgs())).StackTrace)
            Finally
                AppState.ViewMode = viewMode : AppState.ActionCode = 0 : AppState.ekz(4) = String.Empty : AppState.ekz(5) = String.Empty
                form.Dispose()
            End Try
        End Sub

        ''' <summary>MainForm10's export menu (RowContextMenu, which DragHandleButton opens) refuses the entry grid with
        ''' fewer than ten rows and saves it from ten; the records grid's menu (RowContextMenu2) saves that grid under its
        ''' first and second items, and the entry grid's tools menu (ToolsContextMenu) saves the entry grid under its third
        ''' and fourth.</summary>
        <Fact>
        Public Sub AssociationsGridMenusRefuseAShortEntryListAndSaveTheRecordsGrid()
            Dim form As MainForm10 = ShownAssociations()
            Dim folder As String = Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
            Try
                ' An entry grid with no rows, so no current row, is refused too.
                Assert.Equal({StringTable2.GetString(858451410)}, ShownBy(Sub() Invoke(form.RowContextMenu, "OnItemClicked", New ToolStripItemClickedEventArgs(form.RowContextMenu.Items(0)))))
                Dim table As New DataTable
                table.Columns.Add("entry") : table.Columns.Add("n") : table.Rows.Add("row", "1")
                form.EntryGrid.DataSource = table
                form.EntryGrid.CurrentCell = form.EntryGrid.Rows(0).Cells(0)
                Assert.Equal({StringTable2.GetString(858451410)}, ShownBy(Sub() Invoke(form.RowContextMenu, "OnItemClicked", New ToolStripItemClickedEventArgs(form.RowContextMenu.Items(0)))))
                form.RecordsGrid.DataSource = table
                AppState.DefaultExportFolder = folder
                Using answer As New Timer With {.Interval = 150}
                    AddHandler answer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.AcceptButton IsNot Nothing).ToList().ForEach(Sub(f) f.AcceptButton.PerformClick())
                    answer.Start()
                    For Each save In {Tuple.Create(form.RowContextMenu2, 0, "858412929"), Tuple.Create(form.RowContextMenu2, 1, "858418190"),
                                      Tuple.Create(form.ToolsContextMenu, 2, "858451948"), Tuple.Create(form.ToolsContextMenu, 3, "858418190")}
                        Invoke(save.Item1, "OnItemClicked", New ToolStripItemClickedEventArgs(save.Item1.Items(save.Item2)))
                        Assert.Equal({"entry" & vbTab & "n", "row" & vbTab & "1"}, File.ReadAllLines(IO.Path.Combine(folder, save.Item3)))
                        File.Delete(IO.Path.Combine(folder, save.Item3))
                    Next
                    For i As Integer = 2 To 10 : table.Rows.Add("row", CStr(i)) : Next
                    Invoke(form.RowContextMenu, "OnItemClicked", New ToolStripItemClickedEventArgs(form.RowContextMenu.Items(0)))
                    Assert.Equal(11, File.ReadAllLines(IO.Path.Combine(folder, "858451948")).Length)
                    ' In the third analysis mode with the records grid on show, the menu's item 858451223 saves the records grid.
                    AppState.AnalysisMode = 3 : form.SpacerPanel.Visible = True : form.RecordsGrid.Visible = True : form.RowContextMenu.Items(0).Text = StringTable2.GetString(858451223)
                    Invoke(form.RowContextMenu, "OnItemClicked", New ToolStripItemClickedEventArgs(form.RowContextMenu.Items(0)))
                    Assert.Equal(11, File.ReadAllLines(IO.Path.Combine(folder, "858412929")).Length)
                End Using
                ' Outside that mode the menu serves the entry grid even with the records grid on show: a short list is refused.
                AppState.AnalysisMode = 0 : form.RowContextMenu.Items(0).Text = AppState.Messages(1733)
                For i As Integer = 9 To 1 Step -1 : table.Rows.RemoveAt(i) : Next
                Assert.Equal({StringTable2.GetString(858451410)}, ShownBy(Sub() Invoke(form.RowContextMenu, "OnItemClicked", New ToolStripItemClickedEventArgs(form.RowContextMenu.Items(0)))))
            Finally
                AppState.AnalysisMode = 0
                form.Dispose()
            End Try
        End Sub

        ''' <summary>MainForm10's toolbar close button (CloseButton) closes the window, whose close meets the server here
        ''' (HandleFormClosing); once closed (FormClosed) it clears the window mode, the run flag and the selection slots
        ''' and shows the main window again.</summary>
        <Fact>
        Public Sub AssociationsCloseButtonClosesAndTheClosedWindowClearsItsState()
            Dim form As MainForm10 = ShownAssociations()
            Dim main As MainForm8 = FormHost.Forms.MainWindow
            Dim failures As New List(Of Exception)
            Dim record As Threading.ThreadExceptionEventHandler = Sub(o, a) failures.Add(a.Exception)
            AddHandler Application.ThreadException, record
            Try
                ' In analysis mode 4 the close asks nothing about saving the edits, whose count it clears first.
                AppState.AnalysisMode = 4
                Assert.Empty(ShownBy(Sub() Invoke(form.CloseButton, "OnClick", EventArgs.Empty)))
                Assert.Contains("HandleFormClosing", Assert.Single(failures).StackTrace)
                ' The main window's load (the hidden registry root stops it here) is left out.
                RemoveHandler main.Load, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), main, "OnFormLoad"), EventHandler)
                AppState.emn = 3 : AppState.IsRunning = True : AppState.Selections(1) = "x"
                GetType(Form).GetMethod("OnFormClosed", Flags, Nothing, {GetType(FormClosedEventArgs)}, Nothing).Invoke(form, {New FormClosedEventArgs(CloseReason.UserClosing)})
                Assert.Equal(0, AppState.emn)
                Assert.False(AppState.IsRunning)
                Assert.Equal(String.Empty, AppState.Selections(1))
                Assert.True(main.Visible)
            Finally
                RemoveHandler Application.ThreadException, record
                main.Dispose()   ' the program's default instance, made anew when next asked for
                AppState.emn = 0 : AppState.IsRunning = False : AppState.AnalysisMode = 0
                form.Dispose()
            End Try
        End Sub

    End Class

End Namespace
