Namespace GalleFen.Tests

    ''' <summary>
    ''' The windows the code opened without any file defining them: the progress / choice window
    ''' (MainForm2, reached through FormHost under many names), the term dialog and the chart
    ''' windows.
    ''' </summary>
    Public Class MissingFormsTests

        <Fact>
        Public Sub ChoiceWindowAnswersAtOnceWhenTheCallerHidesOk()
            ' GalleryForm.8 hides the OK button before ShowDialog; picking an option must answer.
            Dim dialog As New MainForm2
            dialog.OkButton.Visible = False
            dialog.Show()
            AppState.ReadMode = 561
            dialog.ThirdOption.PerformClick()
            Assert.Equal(3S, AppState.ReadMode)
            Assert.True(dialog.IsDisposed)
        End Sub

        ''' <summary>The machine-code window (MainForm8.2's trial start opens it) shows the code the start computed,
        ''' read-only, and its OK closes it.</summary>
        <Fact>
        Public Sub MachineCodeWindowShowsTheComputedCodeAndOkClosesIt()
            AppState.MachineCode = "1234-5678"
            Dim dialog As New DialogForm
            dialog.Show()
            Assert.Equal("1234-5678", dialog.MachineCodeBox.Text)
            Assert.True(dialog.MachineCodeBox.ReadOnly)
            dialog.OkButton.PerformClick()
            Assert.True(dialog.IsDisposed)
        End Sub

        <Fact>
        Public Sub TermDialogGivesBackTheEditedTerm()
            AppState.ekz(8) = "other mode"
            AppState.ekz(10) = "word"
            ' Outside the grid item's two modes it shows the earlier term, not the grid's entry.
            AppState.ekz(11) = String.Empty : AppState.ekz(12) = "entry"
            Dim dialog As New InputDialog
            dialog.Height = 250 : dialog.DetailPanel.Height = 200   ' as MainForm10.17 sizes it
            dialog.Show()
            Assert.Equal("word", dialog.ValueBox.Text)
            AppState.ekz(12) = String.Empty
            Dim okCentre As New Drawing.Point(dialog.OkButton.Left + 5, dialog.OkButton.Top + 5)
            Assert.Same(dialog.OkButton, dialog.GetChildAtPoint(okCentre))
            dialog.ValueBox.Text = " words "
            AppState.StateValues(8) = String.Empty
            dialog.OkButton.PerformClick()
            Assert.Equal("UPDATE", AppState.StateValues(8))   ' the caller is asked to refresh
            Assert.Equal(622S, AppState.ReadMode)
            Assert.Equal("words", AppState.ekz(10))
            Assert.True(dialog.IsDisposed)
        End Sub

        ' The point table MainForm10.3 and BuildGraph2 write: kind, point label, x, y.
        Private Shared Function Points() As DataTable
            Dim table As New DataTable
            table.Columns.Add("kind") : table.Columns.Add("label") : table.Columns.Add("x", GetType(Double)) : table.Columns.Add("y", GetType(Double))
            table.Rows.Add("P", "sun", 0.5, 1.5)
            table.Rows.Add("P", "sea", 2.0, -1.0)
            table.Rows.Add("P", "sky", 0.0, 3.0)
            Return table
        End Function

        ' The class-by-category table ReportBuilder.ProcessDataset writes: one row per non-zero cell.
        Private Shared Function Cells() As DataTable
            Dim table As New DataTable
            table.Columns.Add("class", GetType(Integer)) : table.Columns.Add("category", GetType(Integer)) : table.Columns.Add("value", GetType(Double))
            table.Rows.Add(1, 2, 1.5)
            table.Rows.Add(2, 1, 2.0)
            table.Rows.Add(3, 2, 3.0)
            table.Rows.Add(3, 1, -1.0)
            Return table
        End Function

        <Fact>
        Public Sub HeatMapIsFilledFromTheMatrix()
            AppState.ekz(39) = "UNITS"
            Using form As New frmHeatMap
                form.FillFrom(Cells())
                Assert.Equal(3, form.Chart.PeData.Subsets)
                Assert.Equal(2, form.Chart.PeData.Points)
                Assert.Equal(1.5, form.Chart.PeData.Y(0, 1))
                Assert.Equal(0.0, form.Chart.PeData.Y(1, 1))
                Assert.Equal("3", form.Chart.PeString.SubsetLabels(2))
                Assert.Equal("2", form.Chart.PeString.PointLabels(1))
                Assert.Equal("UNITS", form.Chart.PeString.MainTitle)
            End Using
        End Sub

        <Fact>
        Public Sub ThreeDViewIsFilledFromTheMatrix()
            Using form As New frmPego3d
                form.FillFrom(Cells())
                Assert.Equal(3, form.Chart.PeData.Subsets)
                Assert.Equal(3.0, form.Chart.PeData.Y(2, 1))
                Assert.Equal(2.0, form.Chart.PeData.X(0, 1))
                Assert.Equal(3.0, form.Chart.PeData.Z(2, 1))
                Assert.Equal("3", form.Chart.PeString.SubsetLabels(2))
                Assert.Equal("2", form.Chart.PeString.PointLabels(1))
            End Using
        End Sub

        <Fact>
        Public Sub DualBarShowsTheTwoWords()
            AppState.ekz(30) = "FRAMEWORK" : AppState.ekz(31) = "ITEMS"
            Using form As New frmDualBar
                form.FillFrom(Points())
                Assert.Equal(2, form.Chart.PeData.Subsets)
                Assert.Equal(3, form.Chart.PeData.Points)
                Assert.Equal("ITEMS", form.Chart.PeString.SubsetLabels(1))
                Assert.Equal("sea", form.Chart.PeString.PointLabels(1))
                Assert.Equal(1.5, form.Chart.PeData.Y(1, 0))
                Assert.Equal(2.0, form.Chart.PeData.Y(0, 1))
            End Using
        End Sub

        <Fact>
        Public Sub ReportItemWindowShowsTheReportTitleItsCallerBuilds()
            AppState.ReportTitle = "REPORT" : AppState.ekz(20) = "item"
            Using form As New ChartOptionsForm
                form.Show()
                Assert.Equal("REPORT", form.Text)
                Assert.Equal("item", form.ItemLabel.Text)
            End Using
            ' The table window MainForm.3 and MainForm10.41 open under the same title: its load takes the
            ' title before it reads the table (no server here: the read fails into the thread-exception handler); its OK closes it.
            Dim failures As New List(Of Exception)
            Dim onFailure As Threading.ThreadExceptionEventHandler = Sub(o, a) failures.Add(a.Exception)
            AddHandler Application.ThreadException, onFailure
            Try
                Using table As New TableViewerForm
                    table.Show()
                    Assert.Equal("REPORT", table.Text)
                    table.OkButton.PerformClick()
                    Assert.True(table.IsDisposed)
                End Using
            Finally
                RemoveHandler Application.ThreadException, onFailure
            End Try
        End Sub

        ''' <summary>The print window's print button (PrintForm, which MainForm10.42 opens) asks for the printer: it opens the
        ''' print dialog (Mono's DialogForm; closed here, so nothing is printed).</summary>
        <Fact>
        Public Sub PrintWindowPrintButtonOpensThePrintDialog()
            Using form As New PrintForm
                form.Show()
                Assert.Equal({"DialogForm"}, ShownBy(Sub() form.PrintButton.PerformClick()))
            End Using
        End Sub

        ''' <summary>The topic settings show the current values; OK takes every value edited, up to the largest sweep count offered.</summary>
        <Fact>
        Public Sub TopicSettingsOkTakesTheLargestSweepCountOffered()
            AppState.eqe = 0.1 : AppState.eqf = 0.1 : AppState.eqg = 100 : AppState.eqh = 10
            Using dialog As New TopicSettingsDialog
                dialog.Show()
                Assert.Equal({0.1D, 0.1D, 100D, 10D}, {dialog.BetaBox.Value, dialog.AlphaBox.Value, dialog.IterationsBox.Value, dialog.TopicsBox.Value})
                dialog.IterationsBox.Value = dialog.IterationsBox.Maximum
                dialog.BetaBox.Value = 0.5D : dialog.AlphaBox.Value = 0.25D : dialog.TopicsBox.Value = 7
                dialog.OkButton.PerformClick()
                Assert.Equal(CInt(dialog.IterationsBox.Maximum), AppState.eqg)
                Assert.Equal({0.5, 0.25, 7.0}, {CDbl(AppState.eqe), CDbl(AppState.eqf), CDbl(AppState.eqh)})
                Assert.True(dialog.IsDisposed)
            End Using
        End Sub

        <Fact>
        Public Sub RecurrenceMeasuresFollowTheThresholdAndTheWritersOrder()
            ' Items a-b-c-d in a chain: a~b, b~c, c~d recur at 0.5 (c~d just reaches it); a~c only at 0.3.
            Dim pairs As New DataTable
            ' The similarity is text in the machine's culture, as DataImportModule.3's writers Format it.
            pairs.Columns.Add("i") : pairs.Columns.Add("j") : pairs.Columns.Add("s")
            pairs.Rows.Add("a", "b", CStr(0.9)) : pairs.Rows.Add("b", "c", CStr(0.8))
            pairs.Rows.Add("c", "d", CStr(0.5)) : pairs.Rows.Add("a", "c", CStr(0.3))
            Using form As New FormRQA
                form.FillFrom(pairs)
                ' 6 recurrent cells of 12 off the diagonal, all on lines of two or more.
                Assert.Equal(0.5, form.RecurrenceRate, 6)
                Assert.Equal(1.0, form.Determinism, 6)
                Assert.Equal(6, form.Chart.PeData.Points)
                form.ThresholdBox.Value = 0D
                ' Every pair recurs; a~c adds two isolated cells: 8 of 12, 6 of them on lines.
                Assert.Equal(8 / 12, form.RecurrenceRate, 6)
                Assert.Equal(6 / 8, form.Determinism, 6)
                ' DataImportModule.3 writes the pairs of the items a, b, c, d as i < j, item by item, and
                ' leaves out a pair of no similarity (here a~b and a~d), so the table starts with a~c
                ' although b comes before c; MainForm10.41's option hands that table to FillFrom.
                pairs.Rows.Clear()
                pairs.Rows.Add("a", "c", CStr(0.9)) : pairs.Rows.Add("b", "c", CStr(0.9))
                pairs.Rows.Add("b", "d", CStr(0.9)) : pairs.Rows.Add("c", "d", CStr(0.9))
                form.FillFrom(pairs)
                ' In the order a, b, c, d: a~c and b~d lie on one diagonal, b~c and c~d on the next, so all
                ' 8 recurrent cells of 12 are on lines of two (in the order a, c, b, d only 6 of them were).
                Assert.Equal(8 / 12, form.RecurrenceRate, 6)
                Assert.Equal(1.0, form.Determinism, 6)
                ' Items a, b, X, Y with the pairs a~Y, b~X, b~Y kept: X comes before Y (same i, j ascending),
                ' and no recurrent cell then lies on a diagonal line.
                pairs.Rows.Clear()
                pairs.Rows.Add("a", "Y", CStr(0.9)) : pairs.Rows.Add("b", "X", CStr(0.9)) : pairs.Rows.Add("b", "Y", CStr(0.9))
                form.FillFrom(pairs)
                Assert.Equal(6 / 12, form.RecurrenceRate, 6)
                Assert.Equal(0.0, form.Determinism, 6)
            End Using
        End Sub

    End Class

End Namespace
