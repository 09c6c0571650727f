Namespace GalleFen.Tests

    ''' <summary>
    ''' FormTabCharts (the chart window) and FormTabTables (the result tables): their jobs run
    ''' through the forms' own handlers, as the events they are joined to call them. The forms are
    ''' created, not shown.
    ''' </summary>
    Public Class TabsTests

        Private Shared Sub Raise(form As Object, handler As String, ParamArray args() As Object)
            form.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, args)
        End Sub

        ''' <summary>Answers the modal windows a job opens on this thread: a save dialog saves under
        ''' the name and folder the program proposed, a message box is acknowledged.</summary>
        Private Shared Function AnswerDialogs() As Timer
            Dim answer As New Timer With {.Interval = 200}
            AddHandler answer.Tick,
                Sub()
                    For Each window As Form In Application.OpenForms.Cast(Of Form)().ToList()
                        If window.Modal AndAlso Not window.InvokeRequired Then
                            If window.AcceptButton IsNot Nothing Then window.AcceptButton.PerformClick() Else window.Close()
                        End If
                    Next
                End Sub
            answer.Start()
            Return answer
        End Function

        Private Shared Sub SetTargetChartInput()
            AppState.ekz(12) = StringTable2.GetString(858400443)
            AppState.ekz(2) = "Z"
            AppState.ReadMode = 0
            ' As MainForm10.25 hands them on: the row name, the column names, their count, the values.
            AppState.ekz(7) = "lemma"
            AppState.PointCount = 3
            AppState.ChartVarNames = {"", "alpha", "beta", "gamma"}
            AppState.ChartValues = {"", "2.5", "-3", "1"}
            AppState.ValueMode = 2
        End Sub

        ''' <summary>Opening the window for the target-word chart draws one bar per value, green
        ''' above 1.96, red below -1.96 and grey between.</summary>
        <Fact>
        Public Sub LoadDrawsTheTargetChartWithSignificanceColours()
            SetTargetChartInput()
            Using form As New FormTabCharts()
                Raise(form, "ApplyTabSelection", form, EventArgs.Empty)

                Dim chart = form.GetPegoControl()
                Assert.Equal(3, chart.PeData.Points)
                Assert.Equal("beta", chart.PeString.PointLabels(1))
                Assert.Equal("LEMMA", chart.PeString.MainTitle)
                Assert.Equal(-3.0F, chart.PeData.Y(0, 1))
                Assert.Equal(Color.FromArgb(255, 124, 252, 34), chart.PeColor.PointColors(0, 0))
                Assert.Equal(Color.FromArgb(255, 255, 0, 0), chart.PeColor.PointColors(0, 1))
                Assert.Equal(Color.FromArgb(255, 192, 192, 192), chart.PeColor.PointColors(0, 2))
                ' The series markers of the chart defaults (ChartConfigurator.ApplyChartDefaults).
                Assert.Equal(Gigasoft.ProEssentials.Enums.PointType.UpTriangleSolid, chart.LineGraphOptions.PointType(1))
                Assert.Equal(Gigasoft.ProEssentials.Enums.PointType.Square, chart.LineGraphOptions.PointType(6))
                Assert.Equal(Of Object)(Gigasoft.ProEssentials.Enums.AllowZooming.HorzAndVert, chart.TableGraphOption.Options.Zooming)
                ' The aggregate button is offered only in analysis mode 4 at step 0.
                Assert.False(form.GetAggregaButton().Enabled)
            End Using
            ' Under read mode 8979 the load draws the comparison of two variables instead, from the work tables.
            ' There analysis mode 4 at step 0 offers the aggregate button.
            Dim mode As Integer = AppState.AnalysisMode
            AppState.ReadMode = 8979 : AppState.AnalysisMode = 4 : AppState.AnalysisStep = 0
            Try
                Using form As New FormTabCharts()
                    Assert.Contains("BuildComparisonChart", FailureWithoutServer(Sub() Raise(form, "ApplyTabSelection", form, EventArgs.Empty)).StackTrace)
                    Assert.True(form.GetAggregaButton().Enabled)
                End Using
            Finally
                AppState.ReadMode = 0 : AppState.AnalysisMode = mode
            End Try
        End Sub

        ''' <summary>Under the t-score option, whose interface text (Messages 1298) is not all capitals, the target
        ''' chart colours its bars at 3.84 and -3.84.</summary>
        <Fact>
        Public Sub TScoreOptionInLowerCaseColoursTheTargetChartAtItsOwnCutOff()
            SetTargetChartInput()
            Dim tScore As String = AppState.Messages(1298)
            AppState.Messages(1298) = "T-score" : AppState.ekz(2) = "T-score"
            Try
                Using form As New FormTabCharts()
                    Raise(form, "ApplyTabSelection", form, EventArgs.Empty)
                    Dim chart = form.GetPegoControl()
                    Assert.Equal(Color.FromArgb(255, 192, 192, 192), chart.PeColor.PointColors(0, 0))   ' 2.5 is under 3.84
                    Assert.Equal(Color.FromArgb(255, 192, 192, 192), chart.PeColor.PointColors(0, 1))   ' -3 is above -3.84
                End Using
            Finally
                AppState.Messages(1298) = tScore
            End Try
        End Sub

        ''' <summary>The word chart's title follows the map flag BuildChart3 builds by: the unit's name off the map, the map's title on it.</summary>
        <Fact>
        Public Sub WordChartTitleFollowsTheMapFlagOfItsChart()
            AppState.ekz(12) = StringTable2.GetString(858585050) : AppState.ekz(4) = "unit"
            Try
                For Each isMap As Boolean In {False, True}
                    AppState.ele = isMap
                    Using form As New FormTabCharts()
                        ' BuildChart3 then reads the database, which fails here after the title is set.
                        FailureWithoutServer(Sub() Raise(form, "ApplyTabSelection", form, EventArgs.Empty))
                        Assert.Equal(If(isMap, StringTable2.GetString(858585082), StringTable2.GetString(858584996) & "UNIT" & StringTable2.GetString(858405935)), form.Text)
                    End Using
                Next
            Finally
                AppState.ele = False : AppState.MenuLocked = False
            End Try
        End Sub

        ''' <summary>The chart of a text MainForm10's records grid opens (858474778 in ekz(12)) hides the
        ''' histogram and pie buttons before BuildChart reads the database, which fails here.</summary>
        <Fact>
        Public Sub TextChartHidesTheHistogramAndPieButtons()
            AppState.ekz(12) = StringTable2.GetString(858474778)
            Try
                Using form As New FormTabCharts()
                    Assert.Contains("BuildChart", FailureWithoutServer(Sub() Raise(form, "ApplyTabSelection", form, EventArgs.Empty)).StackTrace)
                    Assert.False(form.cmdHisto.Available)
                    Assert.False(form.CmdPie.Available)
                End Using
            Finally
                AppState.ekz(12) = String.Empty : AppState.MenuLocked = False
            End Try
        End Sub

        ''' <summary>The percentage chart of a chosen value (analysis mode 5), opened and redrawn by the pie button, puts a
        ''' value with an apostrophe (L'Aquila) into its counts with the apostrophe doubled, as a quoted value takes it, in
        ''' each language's query; ekz(3) keeps the value as chosen.</summary>
        <Fact>
        Public Sub PercentageChartOfAValueWithAnApostropheDoublesItInItsQueries()
            Dim language As Integer = AppState.LanguageGALLEFEN, exten As Integer = AppState.Exten, mode As Integer = AppState.AnalysisMode
            AppState.ekz(12) = StringTable2.GetString(858583695) : AppState.AnalysisMode = 5
            AppState.ekz(2) = "place" : AppState.ekz(3) = "L'Aquila"
            Try
                For Each tenth As Boolean In {False, True}
                    AppState.LanguageGALLEFEN = If(tenth, 10, 1) : AppState.Exten = AppState.LanguageGALLEFEN
                    Using form As New FormTabCharts()
                        Assert.Contains("BuildPercentageChart", FailureWithoutServer(Sub() Raise(form, "ApplyTabSelection", form, EventArgs.Empty)).StackTrace)
                        Assert.Equal(StringTable2.GetString(If(tenth, 858591026, 858590221)) & "place" & StringTable2.GetString(858315267) & "L''Aquila" & StringTable2.GetString(If(tenth, 858590837, 858591050)), AppState.ProbePath)
                        Assert.Contains("BuildSubsetChart2", FailureWithoutServer(Sub() form.CmdPie.PerformClick()).StackTrace)
                        Assert.Equal(If(tenth, StringTable2.GetString(858588820) & "place" & StringTable2.GetString(858593594) & "place" & StringTable2.GetString(858365385) & "place" & StringTable2.GetString(858315267) & "L''Aquila" & StringTable2.GetString(858593676),
                                        StringTable2.GetString(858590221) & "place" & StringTable2.GetString(858315267) & "L''Aquila" & StringTable2.GetString(858591050)), AppState.ProbePath)
                    End Using
                Next
                Assert.Equal("L'Aquila", AppState.ekz(3))
            Finally
                AppState.LanguageGALLEFEN = language : AppState.Exten = exten : AppState.AnalysisMode = mode
                AppState.ekz(12) = String.Empty : AppState.ekz(2) = String.Empty : AppState.ekz(3) = String.Empty : AppState.MenuLocked = False
            End Try
        End Sub

        ''' <summary>The pie button of that window turns the row its caller handed on into a pie of
        ''' shares of the row's total, a category with no occurrence among them.</summary>
        <Fact>
        Public Sub PieButtonShowsTheFrequenciesAsShares()
            SetTargetChartInput()
            AppState.InputKind = 0
            AppState.ChartValues = {"", "2", "0", "8"}
            AppState.ChartVarNames = {"", "a", "b", "c"}
            AppState.ekz(7) = "genres"
            ' The t-score option (Messages 1298, not in capitals) in ekz(2) alone, without input kind 2, still gives the pie.
            Dim tScore As String = AppState.Messages(1298)
            AppState.Messages(1298) = "z"
            Using form As New FormTabCharts(), answer As Timer = AnswerDialogs()
                form.CmdPie.PerformClick()

                Dim pie = form.GetPepcoControl()
                Assert.Equal(3, pie.PeData.Points)
                Assert.Equal(0.2, pie.PeData.X(0, 0), 6)
                Assert.Equal(0.8, pie.PeData.X(0, 2), 6)
                Assert.Equal("c", pie.PeString.PointLabels(2))
                Assert.Equal("GENRES", pie.PeString.MainTitle)
                ' Under the text-chart, summary and percentage keys the button draws that chart instead, from the work tables.
                For Each chart In {Tuple.Create(858474778, "BuildChart"), Tuple.Create(858445591, "LoadSummaryChart"), Tuple.Create(858302063, "LoadPercentageChart")}
                    AppState.ekz(12) = StringTable2.GetString(chart.Item1)
                    Assert.Contains(chart.Item2, FailureWithoutServer(Sub() form.CmdPie.PerformClick()).StackTrace)
                Next
                ' Under input kind 2 with the t-score option (Messages 1298) in ekz(2), the pie warns and draws the target chart.
                AppState.ekz(12) = StringTable2.GetString(858400443) : AppState.InputKind = 2
                Try
                    form.CmdPie.PerformClick()
                Finally
                    AppState.InputKind = 0 : AppState.Messages(1298) = tScore
                End Try
                Assert.Equal(3, form.GetPegoControl().PeData.Points)
            End Using
        End Sub

        ''' <summary>In dark mode (set by MainForm8's load) a resized window keeps the pie's blue background under its
        ''' white text, as the load's own call to the resize handler does.</summary>
        <Fact>
        Public Sub PieKeepsItsColoursWhenTheWindowIsResized()
            SetTargetChartInput()
            AppState.DarkModeEnabled = True
            AppState.ChartValues = {"", "2", "4", "6"}
            AppState.ChartVarNames = {"", "a", "b", "c"}
            Try
                Using form As New FormTabCharts()
                    form.Show()
                    Raise(form, "DispatchChartCommand", form, EventArgs.Empty)
                    form.Size = New Size(form.Width + 200, form.Height + 100)
                    Assert.Equal(Color.FromArgb(255, 255, 255, 255), form.GetPepcoControl().PeColor.Text)
                    Assert.Equal(Color.FromArgb(255, 102, 153, 255), form.GetPepcoControl().PeColor.Desk)
                    Assert.False(form.GetPegoControl().Visible)   ' the pie replaces the bar chart the load drew
                End Using
            Finally
                AppState.DarkModeEnabled = False
            End Try
        End Sub

        ''' <summary>The histogram button answers the window's plain section keys: a word-position
        ''' key draws the target chart from the row handed on.</summary>
        <Fact>
        Public Sub HistogramButtonDrawsTheChartOfAPlainSectionKey()
            SetTargetChartInput()
            AppState.ekz(12) = "POSWOR"
            Using form As New FormTabCharts()
                form.cmdHisto.PerformClick()

                Assert.Equal(3, form.GetPegoControl().PeData.Points)
                Assert.Equal("gamma", form.GetPegoControl().PeString.PointLabels(2))
            End Using
        End Sub

        ''' <summary>A click on the word chart's title (BuildChart3, the only reachable chart with a
        ''' hot title) runs the statistics writer alone: the percentage chart's summary writer
        ''' opened a second save dialog and wrote another analysis's table.</summary>
        <Fact>
        Public Sub TitleClickRunsOnlyTheStatisticsWriter()
            Using form As New FormTabCharts()
                Dim field = GetType(Gigasoft.ProEssentials.PeChart).GetField("PeTitleHotSpotEvent", BindingFlags.NonPublic Or BindingFlags.Instance)
                Dim handlers = CType(field.GetValue(form.Pego1), [Delegate])
                Assert.Equal({"WriteStatisticsReport"}, handlers.GetInvocationList().Select(Function(d) d.Method.Name).ToArray())
                ' It first asks whether the genre choice is on, from the work tables.
                Assert.Contains("WriteStatisticsReport", FailureWithoutServer(Sub() handlers.DynamicInvoke(form.Pego1, New TitleHotSpotEventArgs())).StackTrace)
            End Using
        End Sub

        ''' <summary>The save button opens the popup menu of the chart on show; the scatter chart's menu 0 (Pesgo1's custom
        ''' menu) turns the map flag LemmiNormalized on with its submenu 1 and off with any other, then redraws the correspondence map
        ''' (BuildChart2), which clears the read mode and reads the database.</summary>
        <Fact>
        Public Sub SaveButtonOpensTheChartMenuAndTheScatterMenuRedrawsTheMap()
            Using form As New FormTabCharts()
                RemoveHandler form.Load, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), form, "ApplyTabSelection"), EventHandler)
                form.Show()
                form.Pego1.Visible = True
                form.Pego1.PeUserInterface.Menu.CustomMenuText(0) = "chart menu"
                form.btnSave.PerformClick()
                Dim strips = DirectCast(GetType(ToolStripManager).GetField("toolstrips", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing), List(Of WeakReference))
                Dim shown = strips.Select(Function(w) TryCast(w.Target, ContextMenuStrip)).Where(Function(s) s IsNot Nothing AndAlso s.Visible).ToList()
                Assert.Contains(shown, Function(s) s.Items.Count > 0 AndAlso s.Items(0).Text = "chart menu")
                shown.ForEach(Sub(s) s.Close())
                Dim menu = DirectCast(GetType(PeChart).GetField("PeCustomMenuEvent", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form.Pesgo1), [Delegate])
                For Each submenu As Integer In {1, 2}
                    AppState.ReadMode = 3   ' a stop code an earlier step left
                    Assert.Contains("BuildChart2", FailureWithoutServer(Sub() menu.DynamicInvoke(form.Pesgo1, New CustomMenuEventArgs(0, submenu))).StackTrace)
                    Assert.Equal(submenu = 1, AppState.LemmiNormalized)
                    Assert.Equal(0, CInt(AppState.ReadMode))   ' the redraw clears it before its first read
                Next
            End Using
        End Sub

        ''' <summary>A negative frequency stops the pie, and so do frequencies that are all zero: the
        ''' window warns and draws the target chart instead.</summary>
        <Fact>
        Public Sub NegativeFrequencyFallsBackToTheTargetChart()
            SetTargetChartInput()
            AppState.InputKind = 0
            Using form As New FormTabCharts(), answer As Timer = AnswerDialogs()
                form.CmdPie.PerformClick()

                Assert.Equal(0, form.GetPepcoControl().PeData.Points)
                Assert.Equal(3, form.GetPegoControl().PeData.Points)
            End Using
            AppState.ChartValues = {"", "0", "0", "0"}
            Using form As New FormTabCharts(), answer As Timer = AnswerDialogs()
                form.CmdPie.PerformClick()

                Assert.Equal(0, form.GetPepcoControl().PeData.Points)
                Assert.Equal(3, form.GetPegoControl().PeData.Points)
            End Using
        End Sub

        ''' <summary>Closing the chart window lets go of the row name its caller handed on in ekz(7),
        ''' which the word charts title themselves by.</summary>
        <Fact>
        Public Sub ClosingTheChartWindowClearsTheRowNameItWasHanded()
            SetTargetChartInput()
            Dim form As New FormTabCharts()
            form.Show()
            form.Close()
            Assert.True(form.IsDisposed)
            Assert.Equal(String.Empty, AppState.ekz(7))
        End Sub

        ''' <summary>The save button of the tables window writes the table shown on the second tab
        ''' to the file chosen in the save dialog.</summary>
        <Fact>
        Public Sub SaveButtonWritesTheSecondTabTableToAFile()
            Dim folder As String = Path.Combine(Path.GetTempPath(), "tabs-" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(folder)
            AppState.DefaultExportFolder = folder
            AppState.alfa(449) = "sentences"   ' the export mode, told apart from the other slots' values
            AppState.ekz(12) = AppState.alfa(449)
            AppState.ProfileName = "corpus"
            AppState.alfa(97) = "text|*.txt" : AppState.alfa(98) = "Save the table"   ' the dialog's file type and title
            Dim table As New DataTable()
            table.Columns.Add("form") : table.Columns.Add("n", GetType(Integer))
            table.Rows.Add("casa", 12) : table.Rows.Add("mare", 7)
            Using form As New FormTabTables(), answer As Timer = AnswerDialogs()
                form.GetTabControl1().SelectedIndex = 1
                form.GetDataGridView4().DataSource = table

                form.GetPulsanteMenu01().PerformClick()
            End Using
            AppState.alfa(97) = Nothing : AppState.alfa(98) = Nothing : AppState.alfa(449) = Nothing

            ' The file takes the dialog's file type.
            Assert.Equal({"form" & vbTab & "n", "casa" & vbTab & "12", "mare" & vbTab & "7"}, File.ReadAllLines(Path.Combine(folder, "corpus.txt")))
            Directory.Delete(folder, True)
        End Sub

        ''' <summary>With two tokens on the second page (elr(15) 1), the save button writes the
        ''' first token's table (grid 4) and then the second token's table (grid 5), each to the
        ''' file named after its token; with ekz(49) at alfa(485) only the first table is offered, named after ekz(3).</summary>
        <Fact>
        Public Sub SaveButtonWritesEachTokensTableToItsOwnFile()
            Dim folder As String = Path.Combine(Path.GetTempPath(), "tabs-" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(folder)
            AppState.DefaultExportFolder = folder
            AppState.alfa(493) = "two tokens"
            AppState.ekz(12) = AppState.alfa(493)
            AppState.ekz(49) = "tokens"
            Dim savedOption As Integer = AppState.elr(15)
            AppState.elr(15) = 1
            AppState.ProfileName = "corpus"
            AppState.Tokens(1) = "alpha" : AppState.Tokens(2) = "beta"
            AppState.alfa(487) = "_second_"   ' the second table's part of its file name, which the first table's name does not take
            Dim first As New DataTable(), second As New DataTable()
            first.Columns.Add("form") : first.Rows.Add("casa")
            second.Columns.Add("form") : second.Rows.Add("mare")
            Dim save As Action = Sub()
                                     Using form As New FormTabTables(), answer As Timer = AnswerDialogs()
                                         form.GetDataGridView4().DataSource = first
                                         form.GetDataGridView5().DataSource = second

                                         form.TastoSalva.PerformClick()
                                     End Using
                                 End Sub
            Try
                save()
                Assert.Contains("casa", File.ReadAllText(Path.Combine(folder, "corpusalpha")))
                Assert.Contains("mare", File.ReadAllText(Path.Combine(folder, "corpus_second_beta")))
                ' With both file dialogs cancelled nothing is exported, so no message follows the two dialogs.
                Using form As New FormTabTables()
                    form.GetDataGridView4().DataSource = first : form.GetDataGridView5().DataSource = second
                    Assert.Equal(2, ShownBy(Sub() form.TastoSalva.PerformClick()).Length)
                End Using
                Directory.Delete(folder, True) : Directory.CreateDirectory(folder)
                AppState.alfa(485) = "one token" : AppState.ekz(49) = AppState.alfa(485) : AppState.ekz(3) = "gamma"
                save()
                Assert.Equal({Path.Combine(folder, "corpusgamma")}, Directory.GetFiles(folder))
            Finally
                AppState.alfa(493) = Nothing : AppState.alfa(485) = Nothing : AppState.alfa(487) = Nothing : AppState.ekz(49) = Nothing : AppState.ekz(3) = Nothing : AppState.elr(15) = savedOption
            End Try
            Directory.Delete(folder, True)
        End Sub

        ''' <summary>Opened as MainForm9.2 opens it for pairing, the window offers the numbers 1 to
        ''' the list top MainForm9 leaves in elr(17) and shows the chosen one from elr(16); a number the
        ''' user picks is handed back in elr(16), the list top staying as it was, and the window reloads its
        ''' tables for it (from the database, which is not here) on its last two pages: with two tokens
        ''' (elr(15) 1) the second page's tables of that document, with one the first page's. After a corpus import, which leaves AnalysisMode 1, the load
        ''' still reads the tables of the picked number (PRIMAPARTE of document elr(16)), as it does before
        ''' any import, in any window mode of MainForm10 but its first (emn 1, as ExportTables tests it). With a corpus
        ''' setting in ekz(20) the window keeps its pairing title rather than the tables' fallback one.</summary>
        <Fact>
        Public Sub PairingWindowOffersTheNumberListOfTheMainWindowAndHandsThePickBack()
            AppState.ekz(12) = StringTable2.GetString(858405404)
            AppState.ReadMode = 0 : AppState.elr(15) = 1 : AppState.elr(16) = 3 : AppState.elr(17) = 5
            Dim mode As Integer = AppState.AnalysisMode, windowMode As Integer = AppState.emn
            Dim savedSetting As String = AppState.ekz(20)
            Try
                AppState.AnalysisMode = 1 : AppState.emn = 2
                AppState.ekz(20) = "corpus" : AppState.ekz(21) = String.Empty
                AppState.ExtendedMode = False : AppState.Messages(1028) = "pairing" : AppState.Messages(1065) = "tables"
                Using form As New FormTabTables(), answer As Timer = AnswerDialogs()
                    Assert.ThrowsAny(Of Exception)(Sub() Raise(form, "OnFormLoad", form, EventArgs.Empty))
                    Assert.Equal("pairing", form.Text)
                    Assert.Contains("PRIMAPARTE", AppState.ProbePath)
                    Assert.Equal(5, form.Combo1.Items.Count)
                    Assert.Equal(" 3", form.Combo1.Text)
                    Assert.True(form.GetPulsanteMenu01().Available AndAlso form.GetPulsanteMenu1().Available)   ' the save and close buttons are offered
                    Dim failure As Exception = FailureWithoutServer(Sub() form.Combo1.SelectedIndex = 1)
                    Assert.Equal(2, AppState.elr(16))
                    Assert.Equal(5, AppState.elr(17))
                    Assert.Contains("LoadGridTables", failure.StackTrace)
                    Assert.Contains("PRIMAPARTE"" and Documento =2 and InizioFine", AppState.ProbePath)
                    Assert.Equal({form.GetTabPage2(), form.GetTabPage3()}, form.GetTabControl1().TabPages.Cast(Of TabPage)())   ' the reload's two pages
                    ' With one token the first page's tables of the picked document.
                    AppState.elr(15) = 0
                    FailureWithoutServer(Sub() form.Combo1.SelectedIndex = 2)
                    Assert.EndsWith("PRIMAPARTE"" and Documento =3", AppState.ProbePath)
                End Using
            Finally
                AppState.AnalysisMode = mode : AppState.emn = windowMode : AppState.ekz(20) = savedSetting
            End Try
        End Sub

        ''' <summary>Under ReadMode 1 the pairing window offers only the numbers 1 and 2, whatever list top elr(17) holds.</summary>
        <Fact>
        Public Sub PairingWindowOffersOnlyTwoNumbersUnderReadMode1()
            AppState.ekz(12) = StringTable2.GetString(858405404)
            AppState.ReadMode = 1 : AppState.elr(16) = 1 : AppState.elr(17) = 5
            Try
                Using form As New FormTabTables(), answer As Timer = AnswerDialogs()
                    Assert.ThrowsAny(Of Exception)(Sub() Raise(form, "OnFormLoad", form, EventArgs.Empty))
                    Assert.Equal({" 1", " 2"}, form.Combo1.Items.Cast(Of String)())
                    Assert.Equal(" 1", form.Combo1.Text)   ' the number elr(16) holds, not the list top
                End Using
            Finally
                AppState.ReadMode = 0
            End Try
        End Sub

        ''' <summary>The tool strip's Close button closes the tables window.</summary>
        <Fact>
        Public Sub CloseButtonClosesTheTablesWindow()
            Using form As New FormTabTables()
                form.GetPulsanteMenu1().PerformClick()
                Assert.True(form.IsDisposed)
            End Using
        End Sub

        ''' <summary>Opening the tables window on the Cramer tab (Limits(9) 2) while elr(13) is 3:
        ''' the window warns and hides both grids of that tab instead of loading its table. Its text box shows the hint file's text in capitals,
        ''' its list the numbers 1 to Limits(17).</summary>
        <Fact>
        Public Sub CramerTabIsRefusedWhenItsTableIsNotAvailable()
            AppState.ekz(12) = StringTable2.GetString(858380341)
            AppState.Limits(9) = 2
            AppState.Limits(16) = 0 : AppState.Limits(17) = 4
            AppState.elr(13) = 3
            AppState._isLocked = False
            AppState.ekz(5) = StringTable2.GetString(858380334) : AppState.Messages(1080) = "cramer" : AppState.Messages(1081) = "cramer of the keyword"
            File.WriteAllText("858418190", "tables hint")   ' the hint file (a hidden path, its id here) the load shows in its text box
            Using form As New FormTabTables(), answer As Timer = AnswerDialogs()
                form.Show()
                File.Delete("858418190")
                Assert.Equal("TABLES HINT", CType(GetType(FormTabTables).GetProperty("ToolStripTextBox1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form), ToolStripTextBox).Text)
                Assert.Same(form.GetTabPage2(), form.GetTabControl1().SelectedTab)
                Assert.Equal(2, form.GetTabControl1().TabPages.Count)   ' the third tab is for the locked analysis only
                Assert.False(form.GetDataGridView2().Visible)
                Assert.False(form.GetDataGridView3().Visible)
                Assert.Equal({" 1", " 2", " 3", " 4"}, form.Combo1.Items.Cast(Of String)())
                Assert.True(form.Combo1.Visible)   ' the list stays offered
                Assert.True(form.GetPulsanteMenu01().Visible AndAlso form.GetPulsanteMenu1().Visible)   ' so do the save and close buttons
                Assert.Equal("cramer of the keyword", form.Text)   ' the title for the keyword ekz(5) names
            End Using
            AppState.ekz(5) = String.Empty
        End Sub

        ''' <summary>Opened for the hierarchical analysis, the window drops its first page and shows the last of the two left.</summary>
        <Fact>
        Public Sub HierarchicalWindowShowsTheLastOfItsTwoPages()
            AppState.ekz(12) = StringTable2.GetString(858302063)
            Dim table As New DataTable()
            table.Columns.Add("form")
            Using form As New FormTabTables(), answer As Timer = AnswerDialogs()
                ' The tables the page headers are written on (their loader is not here).
                For Each grid In {form.GetDataGridView2(), form.GetDataGridView3(), form.GetDataGridView4(), form.GetDataGridView5()}
                    grid.DataSource = table
                Next
                form.Show()
                Assert.Equal({form.GetTabPage2(), form.GetTabPage3()}, form.GetTabControl1().TabPages.Cast(Of TabPage)())
                Assert.Same(form.GetTabPage3(), form.GetTabControl1().SelectedTab)
            End Using
        End Sub

        ''' <summary>With Limits(9) other than 2 the Cramer window loads its results table (from the database, which is not
        ''' here) on the tab Limits(9) names: 3 the third, kept for the locked analysis, any other value the first. In MainForm10's
        ''' third mode (emn 3) it loads none.</summary>
        <Fact>
        Public Sub CramerWindowLoadsItsResultsOnTheTabLimits9Names()
            AppState.ekz(12) = StringTable2.GetString(858380341)
            AppState.Limits(17) = 0
            Dim locked As Boolean = AppState._isLocked, tabKey As Integer = AppState.Limits(9), windowMode As Integer = AppState.emn
            Dim savedKind As String = AppState.ekz(6)
            Try
                AppState._isLocked = True
                For Each tab As Integer In {0, 2}
                    AppState.Limits(9) = If(tab = 2, 3, 1)
                    Using form As New FormTabTables(), answer As Timer = AnswerDialogs()
                        Assert.Contains("LoadResultsTable", FailureWithoutServer(Sub() Raise(form, "OnFormLoad", form, EventArgs.Empty)).StackTrace)
                        Assert.Equal(tab, form.GetTabControl1().SelectedIndex)
                    End Using
                Next
                ' With ekz(6) at 858380334 and Limits(9) 1 it loads them on the third tab.
                AppState.Limits(9) = 1 : AppState.ekz(6) = StringTable2.GetString(858380334)
                Using form As New FormTabTables(), answer As Timer = AnswerDialogs()
                    FailureWithoutServer(Sub() Raise(form, "OnFormLoad", form, EventArgs.Empty))
                    Assert.Equal(2, form.GetTabControl1().SelectedIndex)
                End Using
                AppState.ekz(6) = savedKind
                ' In MainForm10's third mode (emn 3) it loads no results table, and so opens without the database.
                AppState.emn = 3
                Using form As New FormTabTables(), answer As Timer = AnswerDialogs()
                    Raise(form, "OnFormLoad", form, EventArgs.Empty)
                    Assert.True(form.Visible)
                End Using
            Finally
                AppState._isLocked = locked : AppState.Limits(9) = tabKey : AppState.emn = windowMode : AppState.ekz(6) = savedKind
            End Try
        End Sub

    End Class

End Namespace
