Namespace GalleFen.Tests

    ''' <summary>
    ''' ChartForm, the results window: its jobs run through the form's own handlers, called as the
    ''' events it is joined to would call them (the form is created, not shown: its Load reads the
    ''' database).
    ''' </summary>
    Public Class ChartFormTests

        Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

        Private Shared Function Field(form As ChartForm, name As String) As Object
            Return GetType(ChartForm).GetField(name, Flags).GetValue(form)
        End Function

        Private Shared Sub SetField(form As ChartForm, name As String, value As Object)
            GetType(ChartForm).GetField(name, Flags).SetValue(form, value)
        End Sub

        Private Shared Sub Raise(form As ChartForm, handler As String, ParamArray args() As Object)
            GetType(ChartForm).GetMethod(handler, Flags).Invoke(form, args)
        End Sub

        ''' <summary>The form shown as the user sees it, without its Load and Shown handlers: they read
        ''' the work tables, and there is no database here.</summary>
        Private Shared Function ShownWithoutLoad() As ChartForm
            Dim form As New ChartForm()
            RemoveHandler form.Load, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), form, "HandleFormLoad"), EventHandler)
            RemoveHandler form.Shown, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), form, "OnSelectGalleryItem"), EventHandler)
            form.Show()
            Return form
        End Function

        ''' <summary>Runs the action, answering the save dialog it opens in a fresh export folder
        ''' with the file name the caller gives; returns that folder.</summary>
        Private Shared Function Saving(action As Action) As String
            AppState.DefaultExportFolder = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
            Using answer As New Timer With {.Interval = 150}
                AddHandler answer.Tick, Sub()
                                            Dim f As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Modal)
                                            If f Is Nothing Then Return
                                            answer.Stop()
                                            f.AcceptButton.PerformClick()
                                        End Sub
                answer.Start()
                action()
            End Using
            Return AppState.DefaultExportFolder
        End Function

        ''' <summary>One slideshow step (the timer's tick) over two documents of categories A and B,
        ''' with the given view chosen, after a clustering that left two clusters (ClusterCount, ChartForm.4).</summary>
        Private Shared Sub SlideshowStep(form As ChartForm, view As RadioButton)
            AppState.ClusterCount = 2
            view.Checked = True
            Dim labels = DirectCast(Field(form, "Labels"), String())
            Dim codes = DirectCast(Field(form, "Codes"), String())
            labels(1) = "A" : labels(2) = "B"
            codes(1) = "A" : codes(2) = "B"
            SetField(form, "Limit", 2)
            SetField(form, "BaseValue", 250.0F)
            Raise(form, "RefreshGraph", form.RefreshTimer, EventArgs.Empty)
        End Sub

        ''' <summary>The result grid showing two terms and their counts.</summary>
        Private Shared Sub ShowTwoTerms(form As ChartForm)
            Dim table As New DataTable()
            table.Columns.Add("term") : table.Columns.Add("n", GetType(Integer))
            table.Rows.Add("alpha", 3) : table.Rows.Add("beta", 7)
            form.GridView.BindingContext = New BindingContext()
            form.GridView.DataSource = table
        End Sub

        ''' <summary>A timer tick of the slideshow counts the current document's category and its
        ''' move to the next document's category, and puts the transition counts on the 3-D bar chart, whose table of
        ''' categories and counts is written in black on its white, as the 2-D chart's is; its axis runs to twice the largest count.</summary>
        <Fact>
        Public Sub SlideshowTickCountsTheDocumentAndItsTransitionOnThe3DBarChart()
            Using form As New ChartForm()
                SetField(form, "MaxValue", 3)   ' the largest transition count, as the slideshow's start finds it
                DirectCast(Field(form, "Heights"), Single())(1) = 1 : DirectCast(Field(form, "Offsets"), Single())(1) = 1
                SlideshowStep(form, form.LogRadio)

                Dim counts = DirectCast(Field(form, "Counts"), Integer())
                Dim transitions = DirectCast(Field(form, "DataGrid"), Double(,))
                Assert.Equal(1, counts(1))
                Assert.Equal(0, counts(2))
                Assert.Equal(1.0, transitions(1, 2))
                Assert.Equal(1.0, CDbl(form.GraphMenu.PeData.Y(0, 1)))
                Assert.Equal(250, form.RefreshTimer.Interval)
                Assert.Equal(6.0, form.GraphMenu.PeGrid.Configure.ManualMaxY)   ' the axis keeps twice that height
                Assert.Equal(Color.FromArgb(255, 0, 0, 0), form.GraphMenu.PeAnnotation.Table.ForeColor)
                Assert.Equal(Color.FromArgb(255, 0, 0, 0), form.GraphMenu.PeAnnotation.Table.Color(0, 1))
                Assert.Equal(Str(1), form.GraphMenu.PeAnnotation.Table.Text(2, 1))   ' the first category's count is written in its table
                Assert.Equal("Change To A:", form.GraphMenu.PeAnnotation.Table.Text(1, 1))   ' only the first category's caption begins the row's text
                Assert.Equal(2, CInt(Field(form, "MatchCount")))   ' a document with a height and an offset is counted as a match, once for each of its two passes
                ' Over 20 categories only the document table is written: its first cell is black too. The second
                ' document's move back to A goes in the chart's first column.
                DirectCast(Field(form, "Codes"), String())(3) = "A"
                AppState.ClusterCount = 21
                Raise(form, "RefreshGraph", form.RefreshTimer, EventArgs.Empty)
                Assert.Equal(Color.FromArgb(255, 0, 0, 0), form.GraphMenu.PeAnnotation.Table.Color(0, 0))
                Assert.Equal(1.0, CDbl(form.GraphMenu.PeData.Y(1, 0)))
                Assert.Equal(1, form.GraphMenu.PeAnnotation.Table.Columns)   ' no table of categories is built
                ' Exactly 20 categories (the same document again) still get their table of categories.
                AppState.ClusterCount = 20 : SetField(form, "SelectionState", 2)
                Raise(form, "RefreshGraph", form.RefreshTimer, EventArgs.Empty)
                Assert.Equal(21, form.GraphMenu.PeAnnotation.Table.Columns)
                AppState.ClusterCount = 2
            End Using
        End Sub

        ''' <summary>Starting the slideshow (its start button) clears the category counts of the
        ''' clusters the clustering left (ClusterCount) and the transition matrix, and starts the timer.
        ''' Pressed before a keyword is drawn, it gives the timer the step the keyword's drawing gives it
        ''' (ChartConfigurator.6, 200 ms): the first tick ends the empty series instead of setting a zero
        ''' interval, which the timer refuses.</summary>
        <Fact>
        Public Sub SlideshowStartClearsTheCountsAndStartsTheTimer()
            Using form As New ChartForm()
                AppState.ClusterCount = 2
                AppState.VarLoaded(13) = ""
                SetField(form, "SelectionState", 1)
                DirectCast(Field(form, "Counts"), Integer())(1) = 5

                Raise(form, "HandleReset", form.ExportPdfButton, EventArgs.Empty)

                Assert.Equal(0, DirectCast(Field(form, "Counts"), Integer())(1))
                Assert.True(form.RefreshTimer.Enabled)

                ' The ended series stays ended: a later tick shows nothing more.
                Dim shown = ShownBy(Sub()
                                        Raise(form, "RefreshGraph", form.RefreshTimer, EventArgs.Empty)
                                        Raise(form, "RefreshGraph", form.RefreshTimer, EventArgs.Empty)
                                    End Sub)

                form.RefreshTimer.Enabled = False
                Assert.Equal(200, form.RefreshTimer.Interval)
                Assert.Single(shown)
            End Using
        End Sub

        ''' <summary>The slideshow's stop and continue buttons turn its timer off and on; faster and
        ''' slower shorten and lengthen the step each tick takes.</summary>
        <Fact>
        Public Sub SlideshowButtonsStopContinueAndChangeTheSpeed()
            Using form As New ChartForm()
                Dim click = Sub(b As Button) GetType(Button).GetMethod("OnClick", Flags).Invoke(b, {EventArgs.Empty})
                SetField(form, "BaseValue", 200.0F)
                form.RefreshTimer.Enabled = True

                click(form.ApplyButton)
                Assert.False(form.RefreshTimer.Enabled)
                click(form.ResetColorButton)
                Assert.True(form.RefreshTimer.Enabled)
                click(form.DefaultsButton)
                Assert.Equal(150.0F, CSng(Field(form, "BaseValue")))
                click(form.UndoButton)
                click(form.UndoButton)
                Assert.Equal(250.0F, CSng(Field(form, "BaseValue")))
                ' The step never gets shorter than 50.
                SetField(form, "BaseValue", 50.0F)
                click(form.DefaultsButton)
                Assert.Equal(50.0F, CSng(Field(form, "BaseValue")))
                form.RefreshTimer.Enabled = False
            End Using
        End Sub

        ''' <summary>The slideshow's start button pressed again after a keyword's series ended clears
        ''' the counts and the matrix and runs the series again from its first document, as the
        ''' keyword's drawing starts it: it does not end at once on the old position.</summary>
        <Fact>
        Public Sub SlideshowStartedAgainAfterItsEndRunsTheKeywordFromItsFirstDocument()
            Using form As ChartForm = ShownWithoutLoad()
                AppState.VarLoaded(13) = ""
                AppState.NumberOfSubsets = 2
                form.LegendCombo.Items.Add("KW")
                form.LegendCombo.SelectedIndex = form.LegendCombo.Items.Count - 1
                SetField(form, "SelectionState", 1)
                ' The steps show the log view, so the 2-D chart (whose caption reset reads the database) is hidden.
                form.GraphControl.Visible = False
                DirectCast(Field(form, "Codes"), String())(3) = "A"   ' the second document moves back to A
                For run = 1 To 2
                    Raise(form, "HandleReset", form.ExportPdfButton, EventArgs.Empty)
                    ShownBy(Sub()
                                For k = 1 To 3
                                    SlideshowStep(form, form.LogRadio)
                                Next
                            End Sub)
                Next
                form.RefreshTimer.Enabled = False

                Dim counts = DirectCast(Field(form, "Counts"), Integer())
                Dim transitions = DirectCast(Field(form, "DataGrid"), Double(,))
                Assert.Equal(1, counts(1))
                Assert.Equal(1, counts(2))
                Assert.Equal(1.0, transitions(1, 2))
                Assert.Equal(1.0, transitions(2, 1))   ' the last category's row is cleared too
            End Using
        End Sub

        ''' <summary>The slideshow started on the window as its load leaves it, with the result grid
        ''' shown, puts its chart in front: the grid, which fills the chart area in front of the charts,
        ''' is hidden with the text view, as the other charts hide both (BuildGraph, ChartForm.17).</summary>
        <Fact>
        Public Sub SlideshowStartedOverTheResultGridShowsItsChart()
            Using form As ChartForm = ShownWithoutLoad()
                AppState.VarLoaded(13) = ""
                SetField(form, "SelectionState", 1)
                ' The load shows the grid and hides the charts (ChartForm.3, LoadGrid).
                form.GridView.Visible = True
                form.ChartControl.Visible = False : form.MainGraph.Visible = False : form.GraphControl.Visible = False

                Raise(form, "HandleReset", form.ExportPdfButton, EventArgs.Empty)
                ShownBy(Sub() SlideshowStep(form, form.LogRadio))
                form.RefreshTimer.Enabled = False

                Dim middle As New Point(form.FirstPanel.ClientSize.Width \ 2, form.FirstPanel.ClientSize.Height \ 2)
                Assert.Same(form.GraphMenu, form.FirstPanel.Controls.Cast(Of Control)().First(Function(c) c.Visible AndAlso c.Bounds.Contains(middle)))
            End Using
        End Sub

        ''' <summary>The slideshow panel opens in place of its button, with its keyword list open to
        ''' a choice.</summary>
        <Fact>
        Public Sub SlideshowPanelOpensWithItsKeywordListToChoose()
            Using form As ChartForm = ShownWithoutLoad()
                form.ExitButton.Visible = True   ' as the load shows it (ChartForm.4)
                GetType(Button).GetMethod("OnClick", Flags).Invoke(form.ExitButton, {EventArgs.Empty})

                Assert.True(form.LegendCombo.Enabled)
                Assert.True(form.LegendGroup.Visible)
                Assert.False(form.ExitButton.Visible)
            End Using
        End Sub

        ''' <summary>The toolbar's close button, the one with the close tooltip, leaves the window
        ''' with the code that tells its caller to skip the rest, and stops a running slideshow: the
        ''' callers open the window modally and keep it, so its timer would go on behind them.</summary>
        <Fact>
        Public Sub CloseButtonLeavesWithTheSkipCode()
            Using form As New ChartForm(), click As New Timer With {.Interval = 150}
                RemoveHandler form.Load, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), form, "HandleFormLoad"), EventHandler)
                RemoveHandler form.Shown, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), form, "OnSelectGalleryItem"), EventHandler)
                AppState.ReadMode = 0
                AddHandler click.Tick, Sub()
                                           If Not form.Visible Then Return
                                           click.Stop()
                                           form.RefreshTimer.Enabled = True   ' the slideshow HandleReset starts
                                           GetType(Button).GetMethod("OnClick", Flags).Invoke(form.ResizeButton, {EventArgs.Empty})
                                       End Sub
                click.Start()
                form.ShowDialog()   ' as MainForm8.6 and AnalysisForm.2 open it

                Assert.Equal(2222, AppState.ReadMode)
                Assert.False(form.RefreshTimer.Enabled)
            End Using
        End Sub

        ''' <summary>The title-bar close stops a running slideshow as the toolbar exit does, and gives the main
        ''' window, which the load took off the taskbar, its place back.</summary>
        <Fact>
        Public Sub TitleBarCloseStopsTheSlideshowAndGivesBackTheTaskbar()
            Using form As New ChartForm(), click As New Timer With {.Interval = 150}
                RemoveHandler form.Load, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), form, "HandleFormLoad"), EventHandler)
                RemoveHandler form.Shown, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), form, "OnSelectGalleryItem"), EventHandler)
                AddHandler click.Tick, Sub()
                                           If Not form.Visible Then Return
                                           click.Stop()
                                           FormHost.Forms.MainWindow.ShowInTaskbar = False   ' as the load's window swap
                                           form.RefreshTimer.Enabled = True
                                           form.Close()
                                       End Sub
                click.Start()
                form.ShowDialog()

                Assert.False(form.RefreshTimer.Enabled)
                Assert.True(FormHost.Forms.MainWindow.ShowInTaskbar)
            End Using
        End Sub

        ''' <summary>The text view the tab combo and gallery item 13 open stops a running slideshow before it
        ''' turns the slideshow's buttons off, as the grid and report views do: its ticks no longer bring
        ''' the chart back over the text.</summary>
        <Fact>
        Public Sub TextViewStopsTheSlideshow()
            Dim path As String = IO.Path.GetTempFileName()
            IO.File.WriteAllText(path, "text of the corpus")
            Using form As New ChartForm()
                AppState.DialogsEnabled = True : AppState.enh = path
                form.FontCombo.Items.Add("text") : form.FontCombo.SelectedIndex = 0
                form.RefreshTimer.Enabled = True
                Raise(form, "LoadTabData", form.FontCombo, EventArgs.Empty)
                Assert.Equal("text of the corpus", form.RichTextBox.Text.TrimEnd())
                Assert.False(form.RefreshTimer.Enabled)
            End Using
            AppState.DialogsEnabled = False
            IO.File.Delete(path)
        End Sub

        ''' <summary>In locked mode the report step a report has just run (GenerateReport leaves 1414)
        ''' is skipped once, closing the progress window the chart's load showed.</summary>
        <Fact>
        Public Sub LockedReportStepAfterAReportSkipsOnceAndClosesTheProgressWindow()
            Dim progress As MainForm2 = FormHost.GetInstance().GetProgressForm()
            Using form As New ChartForm()
                AppState._isLocked = True : AppState.elm = 1414
                progress.Show()
                Try
                    Raise(form, "LoadAndReport")
                Finally
                    AppState._isLocked = False
                End Try

                Assert.False(progress.Visible)
                Assert.Equal(0, AppState.elm)
                ' A step that left 228 is skipped the same way.
                AppState._isLocked = True : AppState.elm = 228
                FormHost.Current.ProgressWindow.Show()
                Try
                    Raise(form, "LoadAndReport")
                Finally
                    AppState._isLocked = False : FormHost.Current.ProgressWindow.Close()
                End Try
                Assert.Equal(0, AppState.elm)
            End Using
        End Sub

        ''' <summary>The print button over a table of 40 matches or more (the slideshow's count) asks
        ''' what to do with it; the back answer ends the export and leaves no back code behind, which the
        ''' next step 2 would read as its own back answer (MainForm8.6).</summary>
        <Fact>
        Public Sub PrintButtonBackAnswerLeavesNoBackCode()
            Using form As New ChartForm(), answer As New Timer With {.Interval = 150}
                SetField(form, "MatchCount", 40) : AppState.ReadMode = 2   ' as RunSetupFlow leaves it before the chart
                ' The chart's load (BuildPlot2) leaves the three options of the shared window hidden.
                Dim window As MainForm2 = FormHost.Current.ProgressWindow, optionsShown As Boolean() = Nothing
                window.FirstOption.Visible = False : window.SecondOption.Visible = False : window.ThirdOption.Visible = False
                AddHandler answer.Tick, Sub()
                                            Dim choice = Application.OpenForms.OfType(Of MainForm2)().FirstOrDefault(Function(f) f.Modal)
                                            If choice Is Nothing Then Return
                                            answer.Stop()
                                            optionsShown = {choice.FirstOption.Visible, choice.SecondOption.Visible, choice.ThirdOption.Visible}
                                            choice.ThirdOption.PerformClick() : choice.OkButton.PerformClick()   ' OK is hidden after the slideshow's BuildPlot2
                                        End Sub
                answer.Start()
                GetType(Button).GetMethod("OnClick", Flags).Invoke(form.BrowseButton, {EventArgs.Empty})

                Assert.Equal(0S, AppState.ReadMode)
                ' The question shows all three options again for the user to pick from.
                Assert.Equal({True, True, True}, optionsShown)
                ' One match fewer (39) asks nothing: the print goes straight to opening the saved report.
                SetField(form, "MatchCount", 39)
                Dim shown = ShownBy(Sub() GetType(Button).GetMethod("OnClick", Flags).Invoke(form.BrowseButton, {EventArgs.Empty}))
                Assert.DoesNotContain("MainForm2", shown)
                Assert.Equal(1S, AppState.ReadMode)
                AppState.ReadMode = 0
            End Using
        End Sub

        ''' <summary>A loaded result table is laid out: the label column takes 30 % of the grid, the
        ''' figures are right-aligned (the labels keep their own alignment) and the labels of every row upper-cased.</summary>
        <Fact>
        Public Sub GridLayoutWidensTheLabelColumnAndAlignsTheFigures()
            Using form As New ChartForm()
                ShowTwoTerms(form)

                Raise(form, "FormatGridColumns")

                Assert.Equal(CInt(form.GridView.Width * 30 / 100), form.GridView.Columns(0).Width)
                Assert.Equal(DataGridViewContentAlignment.MiddleRight, form.GridView.Columns(1).DefaultCellStyle.Alignment)
                Assert.NotEqual(DataGridViewContentAlignment.MiddleRight, form.GridView.Columns(0).DefaultCellStyle.Alignment)
                Assert.Equal("ALPHA", form.GridView.Rows(0).Cells(0).Value)
                Assert.Equal("BETA", form.GridView.Rows(1).Cells(0).Value)   ' the last row too
            End Using
        End Sub

        ''' <summary>Outside z-score mode a sorted grid shows every figure cell on white.</summary>
        <Fact>
        Public Sub SortedGridOutsideZScoreModeShowsFiguresOnWhite()
            Using form As New ChartForm()
                ShowTwoTerms(form)
                form.GridView.Rows(0).Cells(1).Style.BackColor = Color.Red
                form.GridView.Rows(form.GridView.RowCount - 1).Cells(1).Style.BackColor = Color.Red
                AppState.ZScoreMode = False

                Raise(form, "HighlightAlternateRows", form.GridView, EventArgs.Empty)

                Assert.Equal(Color.White, form.GridView.Rows(0).Cells(1).Style.BackColor)
                Assert.Equal(Color.White, form.GridView.Rows(form.GridView.RowCount - 1).Cells(1).Style.BackColor)   ' the last row too
                ' In z-score mode a grid whose first header is that of the built tables (858417779) stays white too.
                form.GridView.Rows(0).Cells(1).Style.BackColor = Color.Red
                form.GridView.Columns(0).HeaderCell.Value = StringTable2.GetString(858417779)
                AppState.ZScoreMode = True
                Try
                    Raise(form, "HighlightAlternateRows", form.GridView, EventArgs.Empty)
                    Assert.Equal(Color.White, form.GridView.Rows(0).Cells(1).Style.BackColor)
                Finally
                    AppState.ZScoreMode = False
                End Try
            End Using
        End Sub

        ''' <summary>With the linear view chosen, each slideshow step shows each category's share of the
        ''' documents counted so far on the 2-D chart, in place of the 3-D bars, and underlines the category the step counted;
        ''' a step that moves the highlight marks both categories, and one that counts the category highlighted before draws a single red marker on it.</summary>
        <Fact>
        Public Sub SlideshowTickInTheLinearViewShowsEachCategorysShareOnThe2DChart()
            Using form As ChartForm = ShownWithoutLoad()
                SlideshowStep(form, form.LinearRadio)
                Assert.Equal(1.0, CDbl(form.GraphControl.PeData.Z(0, 0)))   ' A, the only document counted so far
                Raise(form, "RefreshGraph", form.RefreshTimer, EventArgs.Empty)

                Assert.True(form.GraphControl.Visible)
                Assert.False(form.GraphMenu.Visible)
                Assert.Equal(0.5, CDbl(form.GraphControl.PeData.Z(0, 0)))
                Assert.Equal(0.5, CDbl(form.GraphControl.PeData.Z(0, 1)))
                Assert.Equal("A: " & Format(50, "0.00") & "%", form.GraphControl.PeAnnotation.Graph.Text(0))
                Assert.False(form.GraphControl.PeAnnotation.Graph.Underline(0))
                Assert.True(form.GraphControl.PeAnnotation.Graph.Underline(1))   ' B, counted in this step
                ' The highlight moved from A to B: a marker on each, one after the other.
                Assert.Equal({41, 185}, {form.GraphControl.PeAnnotation.Graph.Type(AppState.ClusterCount + 2), form.GraphControl.PeAnnotation.Graph.Type(AppState.ClusterCount + 3)})
                DirectCast(Field(form, "Codes"), String())(3) = "B"
                SetField(form, "Limit", 3)
                Raise(form, "RefreshGraph", form.RefreshTimer, EventArgs.Empty)
                Assert.Equal(8, form.GraphControl.PeAnnotation.Graph.Type(AppState.ClusterCount + 2))
                Assert.Equal({1S, 1S}, DirectCast(Field(form, "Markers"), Short()).Skip(1))   ' on B, the second category
                Assert.Equal(3, form.GraphControl.PeAnnotation.Table.Columns)   ' the count table: a caption column and one per category
                Assert.Equal(Str(1), form.GraphControl.PeAnnotation.Table.Text(2, 1))   ' the first category's count is written in it
                Assert.Equal("Change To A:", form.GraphControl.PeAnnotation.Table.Text(1, 1))   ' only the first category's caption begins the row's text
                ' With exactly 20 categories the count table is still built, with a column for each;
                ' over 20 only the one-column document table is written.
                DirectCast(Field(form, "Codes"), String())(4) = "A" : DirectCast(Field(form, "Codes"), String())(5) = "A"
                SetField(form, "Limit", 5)
                AppState.ClusterCount = 20
                Try
                    Raise(form, "RefreshGraph", form.RefreshTimer, EventArgs.Empty)
                    Assert.Equal(21, form.GraphControl.PeAnnotation.Table.Columns)
                    AppState.ClusterCount = 21
                    Raise(form, "RefreshGraph", form.RefreshTimer, EventArgs.Empty)
                    Assert.Equal(1, form.GraphControl.PeAnnotation.Table.Columns)
                Finally
                    AppState.ClusterCount = 2
                End Try
            End Using
        End Sub

        ''' <summary>The two export items (Messages 1735 and 1734) of the grid menu (the save button opens it over the result
        ''' grid) and of the result grid's own right-click menu (SecondContextMenu, another handler) each save the grid,
        ''' header first, as tab-separated text, under their own file names.</summary>
        <Fact>
        Public Sub GridMenusExportSaveTheResultGridAsText()
            For Each second As Boolean In {False, True}
                For Each word As Boolean In {False, True}
                    Using form As New ChartForm()
                        ShowTwoTerms(form)
                        AppState.Messages(1735) = "export table" : AppState.Messages(1734) = "word table"
                        Dim menu As ContextMenuStrip = If(second, form.SecondContextMenu, form.FirstContextMenu)
                        Dim item As Integer = If(second, 1, 0) + If(word, 1, 0)
                        menu.Items(item).Text = If(word, "word table", "export table")

                        Dim folder As String = Saving(Sub() GetType(ToolStrip).GetMethod("OnItemClicked", Flags).Invoke(menu, {New ToolStripItemClickedEventArgs(menu.Items(item))}))

                        Assert.Equal({"term" & vbTab & "n", "alpha" & vbTab & "3", "beta" & vbTab & "7"}, IO.File.ReadAllLines(IO.Directory.GetFiles(folder).Single()))
                        Assert.Equal(If(word, "858322129", "858412929"), IO.Path.GetFileName(IO.Directory.GetFiles(folder).Single()))
                    End Using
                Next
            Next
        End Sub

        ''' <summary>Over the tables ChartForm.22 builds (first header 858417779) the first item of the result grid's menu
        ''' turns its caption for the way back and reloads the grid (LoadGrid), from the frequency report it first rebuilds (ExportReport2).</summary>
        <Fact>
        Public Sub GridMenuFirstItemReloadsTheGridOverTheBuiltTables()
            Using form As New ChartForm()
                Dim table As New DataTable()
                table.Columns.Add(StringTable2.GetString(858417779)) : table.Rows.Add("alpha")
                form.GridView.BindingContext = New BindingContext()
                form.GridView.DataSource = table
                form.SecondContextMenu.Items(0).Text = "back"
                AppState.TableLoaded = False
                Dim failure As Exception = FailureWithoutServer(Sub() GetType(ToolStrip).GetMethod("OnItemClicked", Flags).Invoke(form.SecondContextMenu, {New ToolStripItemClickedEventArgs(form.SecondContextMenu.Items(0))}))
                Assert.Matches("ExportReport2[\s\S]*LoadGrid", failure.StackTrace)
                Assert.True(AppState.TableLoaded)   ' so later applies reload the grid (ChartForm.28)
                AppState.TableLoaded = False
                Assert.Equal(StringTable2.GetString(858715289), form.SecondContextMenu.Items(0).Text)
            End Using
        End Sub

        ''' <summary>The gallery's fourteen items (GalleryPanel1, ChartForm.30) each run their job: the tables tool (the first
        ''' under the counts view, from the work tables, the save button left on; the twelfth puts the trend view, Messages(672),
        ''' in the mode list and draws its chart, which refuses an empty period), the grid's reload, the mode button's trend run (refused
        ''' below three dimensions), the report, the matrix, the chart type's first entry, the tabs' import and dictionary
        ''' views, the report export (refused without its table; the tenth refuses under elr(13) 3), the export button, the
        ''' generated report and the run (refused while locked); each reads the work tables or stops at its refusal.</summary>
        <Fact>
        Public Sub GalleryItemsRunTheirJobs()
            AppState.Messages(1477) = "import" : AppState.Messages(1013) = "dictionary" : AppState.Messages(672) = "words"
            AppState.Messages(266) = "counts" : AppState.Messages(1223) = "shares" : AppState.Messages(835) = "from"
            Dim profile As String = AppState.ProfileName
            Using form As ChartForm = ShownWithoutLoad()
                Dim click As Action(Of Integer) = Sub(index)
                                                      form.GalleryPanel1.Size = New Size(90, 90 * form.GalleryPanel1.Items.Count)
                                                      GetType(Control).GetMethod("OnMouseClick", Flags).Invoke(form.GalleryPanel1, {New MouseEventArgs(MouseButtons.Left, 1, 45, index * 90 + 45, 0)})
                                                  End Sub
                SetField(form, "_filePaths", New String() {"", "labels"})
                form.ChartTypeCombo.Items.Add("table") : form.QuinaryComboBox.Text = "3"
                form.FontCombo.Items.AddRange({"dictionary", "IMPORT"})
                form.CB_UPDATER_Situation.Items.AddRange({"counts", "words"}) : form.CB_UPDATER_Situation.Text = "counts"
                AppState.WindowReady = True : AppState.DialogsEnabled = True : AppState.IsReady = True : AppState._isLocked = False : AppState.elr(13) = 0
                Try
                    form.RefreshTimer.Enabled = True
                    Assert.Contains("TablesToolClick", FailureWithoutServer(Sub() click(0)).StackTrace)
                    Assert.False(form.RefreshTimer.Enabled)
                    Assert.True(form.SaveButton.Enabled)
                    form.RefreshTimer.Enabled = True
                    Assert.Equal({"from"}, ShownBy(Sub() click(11)))
                    Assert.False(form.RefreshTimer.Enabled)
                    Assert.Equal("words", form.CB_UPDATER_Situation.Text)
                    Assert.Equal({StringTable2.GetString(858289580)}, ShownBy(Sub() click(2)))
                    AppState.ekz(2) = "age"   ' a variable chosen: the grid's reload still reads the whole profile while ekz(1) is empty
                    AppState.ProfileName = "corpus"   ' as a picked file's name sets it (MainForm8.5)
                    For Each job In {Tuple.Create(1, "LoadGrid"), Tuple.Create(3, "BuildReport"), Tuple.Create(4, "DrawMatrix"), Tuple.Create(5, "OnExportClick"),
                                     Tuple.Create(8, "ExportButtonClick"), Tuple.Create(10, "GenerateReport"), Tuple.Create(12, "RunWorkflow")}
                        Assert.Contains(job.Item2, FailureWithoutServer(Sub() click(job.Item1)).StackTrace)
                    Next
                    ' The grid's filter names the profile in upper case.
                    Assert.Equal(StringTable2.GetString(858457331) & "CORPUS" & StringTable2.GetString(858715266), AppState.SelectionFilter)
                    Assert.Contains("LoadTabData", FailureWithoutServer(Sub() click(6), False).StackTrace)
                    Assert.Equal("IMPORT", form.FontCombo.Text)
                    Assert.Contains("LoadTabData", FailureWithoutServer(Sub() click(13), False).StackTrace)
                    Assert.Equal("dictionary", form.FontCombo.Text)
                    Assert.Equal({StringTable2.GetString(858296046)}, ShownBy(Sub() click(7)))
                    AppState.elr(13) = 3
                    Assert.Equal({StringTable2.GetString(858380605)}, ShownBy(Sub() click(9)))
                    AppState._isLocked = True
                    Assert.Equal({StringTable2.GetString(858720878)}, ShownBy(Sub() click(12)))
                Finally
                    AppState.WindowReady = False : AppState.DialogsEnabled = False : AppState.IsReady = False : AppState._isLocked = False : AppState.elr(13) = 0
                    AppState.ekz(2) = String.Empty : AppState.ProfileName = profile
                End Try
            End Using
        End Sub

        ''' <summary>Once the window's load has shown it, the tables tool (a pick in the mode list, or in the line-style
        ''' list, which hands it on) stops the slideshow and turns off the style buttons before it rebuilds the tables
        ''' (which need the database).</summary>
        <Fact>
        Public Sub TablesToolWorksOnceTheWindowIsShown()
            Using form As ChartForm = ShownWithoutLoad(), closer As New Timer With {.Interval = 150}
                AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList().ForEach(Sub(f) f.Close())
                closer.Start()
                For Each list As ComboBox In {form.CB_UPDATER_Situation, form.LineStyleCombo}
                    AppState.WindowReady = True : AppState._isLocked = False : AppState.elr(13) = 0
                    form.RefreshTimer.Enabled = True : form.ApplyButton.Enabled = True
                    Try
                        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Flags).Invoke(list, {EventArgs.Empty})
                    Catch ex As TargetInvocationException
                    End Try
                    AppState.WindowReady = False
                    Assert.False(form.RefreshTimer.Enabled)
                    Assert.False(form.ApplyButton.Enabled)
                Next
            End Using
        End Sub

        ''' <summary>The tables tool's other views, picked in the mode list: the shares view (Messages(1223)) clears the old
        ''' co-word flag before it asks for its table, the period view (Messages(1248)) leaves the tables and draws the chart,
        ''' also after a word chart left its term (ekz(7)) and a map window its label (ekz(8)): the chart refuses an empty "from"
        ''' dimension and takes the first one, going on to the work tables; the tables view (Messages(308), unlocked) counts its lines first.
        ''' Under elr(13) 3 a pick first closes the tables window.</summary>
        <Fact>
        Public Sub TablesToolPicksRunTheirViews()
            AppState.Messages(266) = "counts" : AppState.Messages(1223) = "shares" : AppState.Messages(672) = "words"
            AppState.Messages(1248) = "periods" : AppState.Messages(308) = "tables" : AppState.Messages(835) = "from" : AppState.Messages(919) = "to"
            Using form As New ChartForm()
                Dim pick = Sub(item As String)
                               form.CB_UPDATER_Situation.Items.Add(item)
                               form.CB_UPDATER_Situation.SelectedIndex = form.CB_UPDATER_Situation.Items.Count - 1
                               GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Flags).Invoke(form.CB_UPDATER_Situation, {EventArgs.Empty})
                           End Sub
                AppState.WindowReady = True : AppState._isLocked = False : AppState.UseOldCoWord = True : AppState.TablesActive = True
                Dim words As Integer = AppState.MaxSessionWords
                Try
                    Assert.Contains("TablesToolClick", FailureWithoutServer(Sub() pick("shares")).StackTrace)
                    Assert.False(AppState.UseOldCoWord)
                    AppState.ekz(7) = "term" : AppState.ekz(8) = "label"
                    Assert.Equal({"from"}, ShownBy(Sub() pick("periods")))
                    Assert.False(AppState.TablesActive)
                    AppState.MaxSessionWords = 1 : form.TertiaryComboBox.Text = "1" : form.QuaternaryComboBox.Text = "2"
                    Assert.Equal({AppState.Messages(919)}, ShownBy(Sub() pick("periods")))   ' a "to" dimension above the session's word count is refused
                    form.QuaternaryComboBox.Text = "1"
                    Assert.Contains("BuildChart", FailureWithoutServer(Sub() pick("periods")).StackTrace)
                    Assert.Contains("CountLines", FailureWithoutServer(Sub() pick("tables")).StackTrace)
                    ' Under elr(13) 3 a pick first closes the tables window (FormHost's).
                    Dim tables As FormTabTables = FormHost.Forms().TablesForm
                    AppState.elr(13) = 3
                    form.SaveButton.Enabled = True : form.Btn_Files_Select.Enabled = True
                    FailureWithoutServer(Sub() pick("shares"))
                    Assert.True(tables.IsDisposed)
                    Assert.False(form.SaveButton.Enabled Or form.Btn_Files_Select.Enabled)   ' and turns off the save and files buttons
                Finally
                    AppState.WindowReady = False : AppState.UseOldCoWord = False : AppState.TablesActive = False : AppState.elr(13) = 0
                    AppState.ekz(7) = String.Empty : AppState.ekz(8) = String.Empty : AppState.MaxSessionWords = words
                End Try
            End Using
        End Sub

        ''' <summary>The run button, the themes export (ColorButton), the options group's files button and a pick in the
        ''' chart-type list each start from the work tables (the list first stops the slideshow), so with no server here
        ''' each failure names its routine.</summary>
        <Fact>
        Public Sub RunThemesAndChartTypeStartFromTheWorkTables()
            Using form As New ChartForm()
                GetType(ChartForm).GetField("_filePaths", Flags).SetValue(form, New String() {"", "labels"})
                AppState._isLocked = False : AppState.StepIndex = 3   ' as MainForm8.10 leaves it
                Assert.Contains("RunWorkflow", FailureWithoutServer(Sub() GetType(Button).GetMethod("OnClick", Flags).Invoke(form.RunButton, {EventArgs.Empty})).StackTrace)
                Assert.Equal(0, AppState.StepIndex)   ' each run starts from step 0
                Assert.Contains("ExportThemesClick", FailureWithoutServer(Sub() GetType(Button).GetMethod("OnClick", Flags).Invoke(form.ColorButton, {EventArgs.Empty})).StackTrace)
                Assert.Contains("ChartForm.RunAnalysis ", FailureWithoutServer(Sub() GetType(Button).GetMethod("OnClick", Flags).Invoke(form.Btn_Files_Select, {EventArgs.Empty})).StackTrace)
                AppState.IsReady = True : form.RefreshTimer.Enabled = True
                form.ChartTypeCombo.Items.Add("table") : form.ChartTypeCombo.SelectedIndex = 0
                Try
                    Assert.Contains("OnExportClick", FailureWithoutServer(Sub() GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Flags).Invoke(form.ChartTypeCombo, {EventArgs.Empty})).StackTrace)
                    ' The table's query names it by its prefixed name without the first character.
                    Assert.Equal(StringTable2.GetString(858284942) & Mid(StringTable2.GetString(858392686) & "table", 2) & StringTable2.GetString(858284647), AppState.ProbePath)
                    ' The list's bars item (Messages(720) without its first three characters) draws the plot instead.
                    AppState.Messages(720) = "1. bars"
                    form.ChartTypeCombo.Items.Add("bars") : form.ChartTypeCombo.SelectedIndex = 1
                    Assert.Contains("BuildPlot", FailureWithoutServer(Sub() GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Flags).Invoke(form.ChartTypeCombo, {EventArgs.Empty})).StackTrace)
                Finally
                    AppState.IsReady = False
                End Try
                Assert.False(form.RefreshTimer.Enabled)
            End Using
        End Sub

        ''' <summary>A click on a row's first cell opens the chart window with that row, titled with its name: one point
        ''' per value column, at the row's values also where the culture writes decimals with a comma; a header click opens none.</summary>
        <Fact>
        Public Sub RowClickChartsTheRowInTheChartWindow()
            Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
            Try
                Using form As ChartForm = ShownWithoutLoad()
                    Dim table As New DataTable()
                    table.Columns.Add("term") : table.Columns.Add("a", GetType(Double)) : table.Columns.Add("b", GetType(Double))
                    table.Rows.Add("alpha", 2.5, -3)
                    form.GridView.DataSource = table
                    AppState.PointCount = 0   ' as a word window's row chart may leave it
                    AppState.elp = 3   ' as the document filter (DB_Document_Filter_Form) leaves it
                    Dim points As Integer = -1, first As Double, last As Double, label As String = Nothing, title As String = Nothing
                    ReadChartOpenedBy(Sub() Raise(form, "GridCellClick", form.GridView, New DataGridViewCellEventArgs(0, 0)),
                                      Sub(chart)
                                          points = chart.GetPegoControl().PeData.Points
                                          first = chart.GetPegoControl().PeData.Y(0, 0)
                                          last = chart.GetPegoControl().PeData.Y(0, 1)
                                          label = chart.GetPegoControl().PeString.PointLabels(0)
                                          title = chart.GetPegoControl().PeString.MainTitle
                                      End Sub)
                    Assert.Equal(2, points)
                    Assert.Equal("ALPHA", title)
                    Assert.Equal(2.5, first, 3)
                    Assert.Equal(-3.0, last, 3)   ' the row's last column too
                    Assert.Equal("a", label)
                    Assert.Equal(0, AppState.elp)   ' the row's column count is cleared once the chart window closes
                    Assert.Equal(String.Empty, AppState.emw(1))   ' and so is the first column's name
                    ' A click on a value cell (column 1) does not chart the row: it asks whether to export the row's documents for that cell.
                    Assert.Contains("ALPHA", Assert.Single(ShownBy(Sub() Raise(form, "GridCellClick", form.GridView, New DataGridViewCellEventArgs(1, 0)))))
                    ' A click on the column header (row -1) opens nothing.
                    Raise(form, "GridCellClick", form.GridView, New DataGridViewCellEventArgs(0, -1))
                    ' Nor does a row click over the tables ChartForm.22 builds (first header 858417779).
                    form.GridView.Columns(0).HeaderCell.Value = StringTable2.GetString(858417779)
                    Assert.Empty(ShownBy(Sub() Raise(form, "GridCellClick", form.GridView, New DataGridViewCellEventArgs(0, 0))))
                    ' Over the comparison tables (first header 858716596) a row click writes the row's comparison report, which reads its items' table from the server.
                    form.GridView.Columns(0).HeaderCell.Value = StringTable2.GetString(858716596)
                    Assert.Contains("ExportReport", FailureWithoutServer(Sub() Raise(form, "GridCellClick", form.GridView, New DataGridViewCellEventArgs(0, 0))).StackTrace)
                End Using
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = culture
                AppState.ekz(4) = String.Empty
            End Try
        End Sub

        ''' <summary>The cluster charts take the cluster count their lists are filled to (ChartForm.6):
        ''' the bars (ChartForm.9's BuildPlot, whose refresh clears the same cells as ChartForm.16's)
        ''' draw one point per cluster before they read the labels, and the plot (BuildPlot2) accepts
        ''' positions up to that count and, with the slideshow's step cleared for its default, goes on to read its data.</summary>
        <Fact>
        Public Sub ClusterChartsTakeTheClusterCount()
            AppState.ClusterCount = 3
            Try
                Using form As New ChartForm()
                    GetType(ChartForm).GetField("_filePaths", Flags).SetValue(form, New String() {"", "labels"})
                    FailureWithoutServer(Sub() Raise(form, "BuildPlot"))
                    Assert.Equal(3, form.MainGraph.PeData.Points)
                    form.TertiaryComboBox.Text = " 1" : form.QuaternaryComboBox.Text = " 1"
                    SetField(form, "BaseValue", 300.0F)   ' a slowed slideshow
                    SetField(form, "MatchCount", 40)   ' an earlier slideshow's matches
                    Assert.Contains("FileOpenByLng", FailureWithoutServer(Sub() Raise(form, "BuildPlot2")).StackTrace)
                    Assert.Equal("temp.dat", AppState.ProbePath)   ' the length it reads is the positions file's
                    Assert.Equal(0.0F, CSng(Field(form, "BaseValue")))
                    Assert.Equal(0, CInt(Field(form, "MatchCount")))   ' the matches are counted afresh
                    ' Over 30 clusters the bars warn with the count before they are drawn.
                    AppState.ClusterCount = 31
                    Dim saved = AppState.Connection
                    AppState.Connection = New System.Data.SqlClient.SqlConnection()
                    Try
                        Dim shown As String() = ShownBy(Sub() Record.Exception(Sub() Raise(form, "BuildPlot")))
                        Assert.Contains(shown, Function(text) text.EndsWith(Str(31) & StringTable2.GetString(858672608) & AppState.Messages(527)))
                        ' Exactly 30 clusters are drawn without the warning.
                        AppState.ClusterCount = 30
                        shown = ShownBy(Sub() Record.Exception(Sub() Raise(form, "BuildPlot")))
                        Assert.DoesNotContain(shown, Function(text) text.EndsWith(Str(30) & StringTable2.GetString(858672608) & AppState.Messages(527)))
                    Finally
                        AppState.Connection = saved
                    End Try
                End Using
            Finally
                AppState.ClusterCount = 0
            End Try
        End Sub

        ''' <summary>The bubble chart of two dimensions reads the typed "to" dimension as its range checks do: a number
        ''' run into another is refused by the range, and the last dimension typed with a comma is refused as the last; the
        ''' counts view's bubble chart (RunBubbleAnalysis) refuses the last too and a "to" equal to the "from", and goes on to
        ''' its table with three dimensions. The "from" runs from the first dimension and the "to" from above it (1.5 is taken),
        ''' with three dimensions or more: the chart reads the "from", "to" and next (value) dimensions of its table.</summary>
        <Fact>
        Public Sub BubbleChartReadsTheTypedToDimensionAsItsRangeChecksDo()
            AppState.DimensionCount = 5
            AppState.Messages = Enumerable.Range(0, 2000).Select(Function(i) "m" & i).ToArray()
            Dim letters As Boolean = AppState.ele
            AppState.ele = False
            Try
                Using form As New ChartForm()
                    form.CB_UPDATER_Situation.Items.Add(AppState.Messages(672))
                    form.CB_UPDATER_Situation.SelectedIndex = 0
                    ' A "from" equal to the last dimension (5) passes its own range check; the "to" (34) is the one refused.
                    form.TertiaryComboBox.Text = " 5" : form.QuaternaryComboBox.Text = "3 4" : AppState.ekz(7) = ""
                    Assert.Equal({AppState.Messages(919)}, ShownBy(Sub() Raise(form, "OnModeSelected", form.NButton, EventArgs.Empty)))
                    Assert.Equal(StringTable2.GetString(858389468), AppState.ekz(7))   ' the trend view's bubble chart names its chart in ekz(7)
                    form.TertiaryComboBox.Text = " 2" : form.QuaternaryComboBox.Text = "5,0"
                    Assert.Equal({StringTable2.awk(858416595) & Str(5)}, ShownBy(Sub() Raise(form, "OnModeSelected", form.NButton, EventArgs.Empty)))
                    ' "From" must be below "to"; from the first dimension it goes on to read its table.
                    form.TertiaryComboBox.Text = "2" : form.QuaternaryComboBox.Text = "2"
                    Assert.Equal({StringTable2.awk(858416618)}, ShownBy(Sub() Raise(form, "OnModeSelected", form.NButton, EventArgs.Empty)))
                    form.TertiaryComboBox.Text = "0"
                    Assert.Equal({AppState.Messages(835)}, ShownBy(Sub() Raise(form, "OnModeSelected", form.NButton, EventArgs.Empty)))
                    form.TertiaryComboBox.Text = "1" : AppState._isLocked = False : AppState.ekz(13) = "earlier"
                    Assert.Contains("StartBubbleSort", FailureWithoutServer(Sub() Raise(form, "OnModeSelected", form.NButton, EventArgs.Empty)).StackTrace)
                    Assert.Equal(StringTable2.awk(858380293), AppState.ekz(13))   ' unlocked, the chart names its table kind in ekz(13)
                    Dim by = StringTable2.awk(858404593)
                    Assert.Equal(StringTable2.awk(858695006) & "1" & by & "2" & by & "3" & StringTable2.awk(858695150) & "1" & by & "2" & by & "3" & StringTable2.awk(858695038), AppState.ProbePath)
                    form.QuaternaryComboBox.Text = "1.5"
                    Assert.Contains("StartBubbleSort", FailureWithoutServer(Sub() Raise(form, "OnModeSelected", form.NButton, EventArgs.Empty)).StackTrace)
                    AppState.DimensionCount = 3 : form.QuaternaryComboBox.Text = "2"
                    Assert.Contains("StartBubbleSort", FailureWithoutServer(Sub() Raise(form, "OnModeSelected", form.NButton, EventArgs.Empty)).StackTrace)
                    AppState.DimensionCount = 5
                    form.QuaternaryComboBox.Text = "5,0"
                    form.CB_UPDATER_Situation.Items.Add(AppState.Messages(266)) : form.CB_UPDATER_Situation.SelectedIndex = 1 : AppState.ekz(7) = ""
                    Assert.Equal({StringTable2.GetText(858416595) & Str(5)}, ShownBy(Sub() Raise(form, "OnModeSelected", form.NButton, EventArgs.Empty)))
                    Assert.Equal(StringTable2.GetString(858389468), AppState.ekz(7))   ' the counts view's bubble chart names its chart in ekz(7) too
                    form.QuaternaryComboBox.Text = "1"
                    Assert.Equal({StringTable2.GetText(858416618)}, ShownBy(Sub() Raise(form, "OnModeSelected", form.NButton, EventArgs.Empty)))
                    AppState.DimensionCount = 3 : form.QuaternaryComboBox.Text = "2"
                    Assert.Contains("RunBubbleAnalysis", FailureWithoutServer(Sub() Raise(form, "OnModeSelected", form.NButton, EventArgs.Empty)).StackTrace)
                    ' Another view runs neither bubble chart.
                    form.CB_UPDATER_Situation.Items.Add("other") : form.CB_UPDATER_Situation.SelectedIndex = 2
                    Assert.Empty(ShownBy(Sub() Raise(form, "OnModeSelected", form.NButton, EventArgs.Empty)))
                End Using
            Finally
                AppState.DimensionCount = 0 : AppState.ele = letters
            End Try
        End Sub

        ''' <summary>With ALL DATA chosen, the refresh draws one subset and one point per cluster, as
        ''' BuildPlot2 does, each cell from the first cluster's on, and the 3-D axis height (MaxValue) is the largest of
        ''' those cells only; a series not yet started (SelectionState 0) takes ALL DATA as its keyword (ekz(5)) and starts
        ''' from its first document, and the slideshow's end (Limit), cleared first, is the number of rows of the cluster
        ''' count's document list, which ExportMatrixReport reads row by row (ChartConfigurator.6); with
        ''' no server here the reader used is seen in the failure.</summary>
        <Fact>
        Public Sub AllDataRefreshDrawsTheClustersAndCountsTheRowsOfTheDocumentList()
            AppState.DialogsEnabled = False : AppState.ClusterCount = 2
            Dim keyword As String = AppState.ekz(5)
            AppState.ekz(5) = "earlier"
            Try
                Using form As New ChartForm()
                    form.LogRadio.Checked = True
                    form.LegendCombo.Items.Add(StringTable2.GetString(858402430))
                    form.LegendCombo.Text = StringTable2.GetString(858402430)
                    SetField(form, "Limit", 3)
                    Dim grid = CType(GetType(ChartForm).GetField("IndexGrid", Flags).GetValue(form), Integer(,))
                    grid(1, 1) = 1 : grid(2, 2) = 5
                    grid(3, 1) = 9 : grid(1, 3) = 9   ' past the two clusters
                    Assert.Contains("CountRows", FailureWithoutServer(Sub() Raise(form, "RefreshChart")).StackTrace)
                    Assert.Equal(2, form.GraphMenu.PeData.Subsets)
                    Assert.Equal(2, form.GraphMenu.PeData.Points)
                    Assert.Equal(1.0, CDbl(form.GraphMenu.PeData.Y(0, 0)))   ' the first cluster's cell is drawn
                    Assert.Equal(5.0, CDbl(form.GraphMenu.PeData.Y(1, 1)))   ' the last cluster's cell is drawn
                    Assert.Equal(5, CInt(Field(form, "MaxValue")))
                    Assert.Equal(StringTable2.GetString(858402430), AppState.ekz(5))
                    Assert.Equal(0, CInt(Field(form, "SelectionState")))
                    Assert.Equal(0, CInt(Field(form, "Limit")))
                    Assert.Equal(StringTable2.GetString(858689585) & "2" & StringTable2.GetString(858689772), AppState.ProbePath)
                End Using
            Finally
                AppState.ClusterCount = 0 : AppState.ekz(5) = keyword
            End Try
        End Sub

        ''' <summary>The window is built quietly when earlier windows left DialogsEnabled (MainForm7's pie chart) and
        ''' ComboReady (an earlier chart window) set: the LogRadio and FirstRadioButton checks in
        ''' InitializeComponent refresh and open nothing before Load. Once the window has reset its data-view
        ''' radios (ComboReady set, as ChartForm.2 and ChartForm.15 leave it), the second radio opens the
        ''' original-data view's choice (InputForm), which shows the variable ekz(2) holds: its back clears it, and
        ''' with no variable chosen the first view stays; its OK takes the variable typed, and the view reads it
        ''' from the work tables (LoadData; no server here). The first radio goes back to the report's table (LoadReportTable).</summary>
        <Fact>
        Public Sub ChartWindowDataViewRadioOpensTheOriginalDataChoice()
            AppState.DialogsEnabled = True : AppState.ComboReady = True : AppState.SuppressToggle = False
            Dim built As ChartForm = Nothing
            Assert.Empty(ShownBy(Sub() built = New ChartForm()))
            Using form As ChartForm = built
                AppState.ComboReady = True : AppState.SuppressToggle = False : AppState.ekz(2) = "earlier" : AppState.ReadMode = 2
                Dim shown As String = Nothing, choice As InputForm = Nothing
                Answering(Function(input) input.BackButton, Sub(input)
                                                                shown = input.ValueBox.Text : choice = input
                                                            End Sub, Sub() form.SecondRadioButton.Checked = True)
                Assert.Equal("earlier", shown)
                Assert.True(choice.IsDisposed)   ' the choice window is released once answered
                Assert.Equal(String.Empty, AppState.ekz(2))
                Assert.True(form.FirstRadioButton.Checked)
                Assert.Equal(0S, AppState.ReadMode)   ' the back clears the read mode too
                AppState.ComboReady = True : AppState.SuppressToggle = False
                Dim failure As Exception = Nothing
                Answering(Function(input) input.OkButton, Sub(input) input.ValueBox.Text = " age ",
                          Sub() failure = FailureWithoutServer(Sub() form.SecondRadioButton.Checked = True))
                Assert.Equal("age", AppState.ekz(2))
                Assert.Contains("LoadData", failure.StackTrace)
                ' The view's query names the variable's table by its prefixed name without the first character.
                Assert.Equal(StringTable2.GetString(858284942) & Mid(StringTable2.GetString(858392686) & "age", 2) & StringTable2.GetString(858284647), AppState.ProbePath)
                AppState.ComboReady = True : AppState.SuppressToggle = False
                Assert.Contains("LoadReportTable", FailureWithoutServer(Sub() form.FirstRadioButton.Checked = True).StackTrace)
                Assert.Equal(0, AppState.ProbeSize)   ' the count of the report's tables is cleared before it is read
            End Using
            AppState.ComboReady = False : AppState.SuppressToggle = False : AppState.ekz(2) = String.Empty
        End Sub

        ''' <summary>Runs the action, answering the InputForm it opens (after before has acted on it) through the button
        ''' given, which closes it.</summary>
        Private Shared Sub Answering(button As Func(Of InputForm, Button), before As Action(Of InputForm), action As Action)
            Dim leftOpen As Boolean = False
            Using answer As New Timer With {.Interval = 50}
                AddHandler answer.Tick, Sub()
                                            Dim input = Application.OpenForms.OfType(Of InputForm)().FirstOrDefault()
                                            If input Is Nothing Then Return
                                            answer.Stop()
                                            before(input)
                                            button(input).PerformClick()
                                            leftOpen = Not input.IsDisposed AndAlso input.Visible
                                            If leftOpen Then input.Close()
                                        End Sub
                answer.Start()
                action()
            End Using
            Assert.False(leftOpen)
        End Sub

        ''' <summary>With the result grid shown, the save button and the button with the export tooltip and
        ''' menu (FirstButton, which a grid load enables) open the grid's export menu.</summary>
        <Fact>
        Public Sub SaveButtonOverTheGridOpensItsExportMenu()
            Using form As ChartForm = ShownWithoutLoad()
                ShowTwoTerms(form)
                form.RichTextBox.Visible = False : form.GridView.Visible = True   ' as a grid load leaves them
                Assert.Empty(ShownBy(Sub() GetType(Button).GetMethod("OnClick", Flags).Invoke(form.RotateButton, {EventArgs.Empty})))
                Assert.True(form.FirstContextMenu.Visible)
                form.FirstContextMenu.Close()
                form.FirstButton.Enabled = True
                AppState.WindowReady = True : form.QuinaryComboBox.Text = "2"
                Try
                    Assert.Empty(ShownBy(Sub() GetType(Button).GetMethod("OnClick", Flags).Invoke(form.FirstButton, {EventArgs.Empty})))
                Finally
                    AppState.WindowReady = False
                End Try
                Assert.True(form.FirstContextMenu.Visible)
                form.FirstContextMenu.Close()
            End Using
        End Sub

        ''' <summary>The toolbar's fold button opens the information strip (60 high) and closes it again (20).</summary>
        <Fact>
        Public Sub ToolbarFoldButtonOpensAndClosesTheInformationStrip()
            Using form As New ChartForm()
                Dim strip As ToolStripButton = form.FirstToolStripButton
                strip.Height = 20
                form.SecondToolStripButton.PerformClick()
                Assert.Equal(60, strip.Height)
                form.SecondToolStripButton.PerformClick()
                Assert.Equal(20, strip.Height)
            End Using
        End Sub

        ''' <summary>The gallery picture shows and hides the gallery panel in turn.</summary>
        <Fact>
        Public Sub GalleryPictureShowsAndHidesTheGalleryPanel()
            Using form As ChartForm = ShownWithoutLoad()
                Dim before As Boolean = form.FifthPanel.Visible
                GetType(Control).GetMethod("OnClick", Flags).Invoke(form.PictGallery, {EventArgs.Empty})
                Assert.NotEqual(before, form.FifthPanel.Visible)
                GetType(Control).GetMethod("OnClick", Flags).Invoke(form.PictGallery, {EventArgs.Empty})
                Assert.Equal(before, form.FifthPanel.Visible)
            End Using
        End Sub

        ''' <summary>Opening the window marks the first gallery item once it is
        ''' shown; its load starts from the work tables, so with no server here the failure names it.</summary>
        <Fact>
        Public Sub OpeningTheWindowReadsTheWorkTablesAndMarksTheFirstGalleryItem()
            Using form As New ChartForm()
                RemoveHandler form.Load, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), form, "HandleFormLoad"), EventHandler)
                form.Show()
                Application.DoEvents()
                Assert.True(form.FirstGalleryItem.Selected)
            End Using
            Using form As New ChartForm()
                Assert.Contains("HandleFormLoad", WindowFailureWithoutServer(Sub() form.Show()).StackTrace)
            End Using
        End Sub

        ''' <summary>A pick in the legend list draws the plot, ALL DATA in 3-D and a cluster in 2-D; the plot first checks the
        ''' typed "from" dimension and refuses an empty one. The slideshow started over ALL DATA starts from no document,
        ''' its title NO.</summary>
        <Fact>
        Public Sub LegendPickDrawsThePlotInThreeDForAllData()
            AppState.Messages(835) = "from"
            Using form As New ChartForm()
                form.LegendCombo.Items.Add("ALL DATA") : form.LegendCombo.SelectedIndex = 0
                form.TertiaryComboBox.Text = String.Empty
                Assert.Equal({"from"}, ShownBy(Sub() GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Flags).Invoke(form.LegendCombo, {EventArgs.Empty})))
                Assert.True(CBool(Field(form, "Is3dEnabled")))
                form.LegendCombo.Items.Add("cluster 1") : form.LegendCombo.SelectedIndex = 1
                Assert.Equal({"from"}, ShownBy(Sub() GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Flags).Invoke(form.LegendCombo, {EventArgs.Empty})))
                Assert.False(CBool(Field(form, "Is3dEnabled")))
                form.LegendCombo.SelectedIndex = 0 : AppState.VarLoaded(13) = "" : SetField(form, "SelectionState", 1)
                Raise(form, "HandleReset", form.ExportPdfButton, EventArgs.Empty)
                form.RefreshTimer.Enabled = False
                Assert.Equal(0, CInt(Field(form, "SelectionState")))
                Assert.Equal(ChrW(78) & ChrW(79), form.GraphControl.PeString.MainTitle)
            End Using
        End Sub

        ''' <summary>A click on a figure of the result grid (third column on) shows its row's and column's names in the tooltip.</summary>
        <Fact>
        Public Sub GridFigureClickShowsItsRowAndColumnInTheTooltip()
            Using form As ChartForm = ShownWithoutLoad()
                Dim table As New DataTable()
                table.Columns.Add("term") : table.Columns.Add("n") : table.Columns.Add("genre")
                table.Rows.Add("alpha", "1", "3")
                form.GridView.DataSource = table
                AppState.epm = False : AppState._isLocked = False
                ' A click on a column header shows nothing.
                Raise(form, "ShowCellTooltip", form.GridView, New DataGridViewCellMouseEventArgs(2, -1, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)))
                GetType(DataGridView).GetMethod("OnCellMouseClick", Flags).Invoke(form.GridView, {New DataGridViewCellMouseEventArgs(2, 0, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))})
                Dim tip = DirectCast(GetType(ToolTip).GetField("tooltip_window", Flags).GetValue(form.HelpToolTip), Control)
                Assert.Equal("ALPHA" & StringTable2.awk(858392945) & "GENRE" & StringTable2.awk(858322501), tip.Text)
            End Using
        End Sub

        ''' <summary>The wheel over the mode list is taken by the window (Handled), as Windows passes it.</summary>
        <Fact>
        Public Sub WheelOverTheModeListIsTakenByTheWindow()
            Using form As New ChartForm()
                Dim wheel As New HandledMouseEventArgs(MouseButtons.None, 0, 0, 0, -120)
                GetType(Control).GetMethod("OnMouseWheel", Flags).Invoke(form.CB_UPDATER_Situation, {wheel})
                Assert.True(wheel.Handled)
            End Using
        End Sub

    End Class

End Namespace
