' Routes the pie toolbar command to one of several chart builders, and builds a 100 percent
' stacked bar chart that cross-tabulates the first two entries of AppState.VariableNames. The
' dispatcher compares AppState.ekz(12) with looked-up strings and hands off to the first builder
' that matches. The comparison builder first reads a row count for each variable. It then runs
' ExecuteSql and RunStatement and reads the table named by AppState.QueryText. Blank cells are
' zeroed, each row is turned into shares of its row total, and the shares are loaded into
' PegoControl, which is the only chart control left visible.
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums

Partial Public Class FormTabCharts
    Inherits System.Windows.Forms.Form

#If False Then ' repeat of cmdHisto, CmdPie, cmdAggrega, Pego1, Pepco1, Pesgo1 in FormTabCharts.vb, which are built (FormTabCharts.Controls.vb)
    Friend WithEvents HistoButton As ToolStripButton
    Friend WithEvents PieButton As ToolStripButton
    Friend WithEvents AggregaButton As ToolStripButton
    Friend WithEvents PegoControl As Pego
    Friend WithEvents PepcoControl As Pepco
    Friend WithEvents PesgoControl As Pesgo
#End If

    ''' <summary>
    ''' Tests AppState.ekz(12) against each looked-up string in turn. The first match runs its
    ''' builder and returns, so the order of the tests decides which builder wins. When nothing
    ''' matches, the handler ends without building any chart.
    ''' </summary>
    Private Sub DispatchChartCommand(ByVal e As Object, ByVal [as] As System.EventArgs) Handles CmdPie.Click

        If AppState.ekz(12) = StringLookup.GetText(858474778) Then
            BuildChart()
            Return
        End If

        If AppState.ekz(12) = StringLookup.GetText(858445591) Then

            LoadSummaryChart()
            Return
        End If

        If AppState.ekz(12) = StringLookup.GetText(858302063) Then

            LoadPercentageChart()
            Return
        End If

        ' Either of two looked-up values selects the filtered chart.
        If AppState.ekz(12) = StringLookup.GetText(858400443) _
            Or AppState.ekz(12) = StringLookup.GetText(858583682) Then

            ShowFilteredChart()

            Return
        End If

        If AppState.ekz(12) = StringLookup.GetText(858296025) Then

            PopulateChart()
            Return
        End If

        If AppState.ekz(12) = StringLookup.GetText(858426035) Then

            BuildSubsetChart()

            Return
        End If

        If AppState.ekz(12) = StringLookup.GetText(858380341) Then

            ' ReadMode is set to 333 before RenderColoredChart runs; no other branch here changes
            ' it.
            AppState.ReadMode = 333

            RenderColoredChart()

            Return
        End If


        If AppState.ekz(12) = StringLookup.GetText(858583695) Then

            BuildSubsetChart2()

            Return
        End If

        If PepcoControl.Visible = True Then

            Return
        End If

    End Sub
 
    ''' <summary>
    ''' Builds the cross-tab chart of the first two variables, or reports the row count and closes
    ''' the form when the result is too large to chart.
    ''' </summary>
    Private Sub BuildComparisonChart()
        ' The three toolbar buttons are hidden for this chart and are not shown again in this
        ' method.
        HistoButton.Visible = False
        PieButton.Visible = False
        AggregaButton.Visible = False

        Dim rjm As Single

        Dim i As Integer

        Dim stps, lenLabel, cnb As Integer
        Dim flabels() As Long ' totals of occurrences

        Dim csw As String = AppState.VariableNames(0)
        Dim rjk As String = AppState.VariableNames(1)

        ' The same query template is filled with each variable name in turn, and the row counts
        ' nr1 and nr2 are compared below.
        AppState.ProbePath = StringLookup.GetText(858284942) + csw + StringLookup.GetText(858314829) + csw + StringLookup.GetText(858416017)

        Dim tb1 As DataTable = AppState.GetTable(AppState.ProbePath)
        Dim nr1 As Integer = tb1.Rows.Count

        AppState.ProbePath = StringLookup.GetText(858284942) + rjk + StringLookup.GetText(858314829) + rjk + StringLookup.GetText(858416017)

        Dim tb2 As DataTable = AppState.GetTable(AppState.ProbePath)
        Dim nr2 As Integer = tb2.Rows.Count


        ' When the second variable has fewer rows, or the same number, it takes the slots this
        ' branch gives it and its name length goes to lenLabel. For example, 3 rows for
        ' VariableNames(1) against 5 for VariableNames(0) takes this branch.
        If nr2 <= nr1 Then

            AppState.ProbePath = StringLookup.GetText(858533449) + csw + StringLookup.GetText(858583705) + rjk _
           + StringLookup.GetText(858584443) + rjk + StringLookup.GetText(858584415) + csw + StringLookup.GetText(858584549) _
           + rjk + StringLookup.GetText(858584575) + csw + StringLookup.GetText(858584549) + rjk + StringLookup.GetText(858584537)

            lenLabel = Len(rjk)

        Else

            AppState.ProbePath = StringLookup.GetText(858533449) + rjk + StringLookup.GetText(858583705) + csw _
           + StringLookup.GetText(858584443) + csw + StringLookup.GetText(858584415) + rjk + StringLookup.GetText(858584549) _
           + csw + StringLookup.GetText(858584575) + rjk + StringLookup.GetText(858584549) + csw + StringLookup.GetText(858584537)

            lenLabel = Len(csw)

        End If

        ' ExecuteSql runs the built statement, then RunStatement runs AppState.QueryText, and the
        ' result is read back through the same text. fr is passed in and not read afterwards.
        AppState.ExecuteSql(AppState.ProbePath)

        Dim fr As String = Nothing
        AppState.RunStatement(AppState.QueryText, fr)

        Dim tb As DataTable

        tb = AppState.GetTable(AppState.QueryText)

        ' Column 0 holds the point labels and is left alone. Every blank cell in the other columns
        ' becomes 0, and because Convert.ToString turns DBNull into an empty string, null cells
        ' are zeroed too.
        For rr As Integer = 0 To tb.Rows.Count - 1

            For cc As Integer = 1 To tb.Columns.Count - 1

                If Convert.ToString(tb.Rows(rr)(cc)) = String.Empty Then
                    tb.Rows(rr)(cc) = 0
                End If
            Next
        Next

        Dim w As String = StringLookup.GetText(858435051)
        ' A helper table named by a looked-up string is dropped once the result is held in tb.
        AppState.DropTable(w)


        Dim r As Integer = tb.Rows.Count ' righe
        Dim c As Integer = tb.Columns.Count ' colonne

        ' Only results of up to 30 rows and 20 columns, which means 19 data subsets, are charted.
        ' Larger results go to the Else branch.
        If r < 31 And c <= 20 Then

            ' The array is sized r + 1 so that flabels(rr) lines up with 1-based row rr, leaving
            ' index 0 unused. Each entry sums the positive cells of its row, so a row of 2, 3 and
            ' 0 totals 5.
            ReDim flabels(r)

            For rr As Integer = 1 To r

                For cc As Integer = 1 To c - 1

                    If Not IsDBNull(tb.Rows(rr - 1)(cc)) Then

                        If tb.Rows(rr - 1)(cc) > 0 Then

                            flabels(rr) = flabels(rr) + tb.Rows(rr - 1)(cc)

                        End If

                    End If

                Next
            Next

            Dim dd As Integer


            PegoControl.Visible = False
            PepcoControl.Visible = False
            PesgoControl.Visible = False

            ' The control is cleared before the new subset and point counts are set.
            PegoControl.PeFunction.Reinitialize()
            PegoControl.PeFunction.ReinitializeResetImage()
            PegoControl.PeFunction.Reset()


            ' There is one subset per data column and one point per result row, and Y below is
            ' indexed as (subset, point).
            PegoControl.PeData.Subsets = c - 1

            PegoControl.PeData.Points = r

            For cc As Integer = 1 To c - 1
                For rr As Integer = 1 To r

                    dd = Len(tb.Rows(rr - 1)(0))

                    PegoControl.PeString.PointLabels(rr - 1) = tb.Rows(rr - 1)(0)


                    If Not IsDBNull(tb.Rows(rr - 1)(cc)) Then

                        ' Each cell becomes its share of the row total, so with a total of 5 the
                        ' cells 2 and 3 give 0.4 and 0.6. BarStackedPercent then stacks the shares
                        ' of each row into one bar.
                        rjm = tb.Rows(rr - 1)(cc) / flabels(rr)

                        PegoControl.PeData.Y(cc - 1, rr - 1) = rjm

                    End If

                Next

            Next


            For i = 1 To c - 1
                PegoControl.PeString.SubsetLabels(i - 1) = tb.Columns(i).ColumnName
            Next

            stps = cnb

            Dim xAx As String = StringLookup.GetText(858433483)

            ' Shared defaults are applied first, so the settings that follow replace any value
            ' they set for the same properties.
            ChartConfigurator.ApplyChartDefaults(PegoControl)
            PegoControl.PeFunction.Reinitialize()

            PegoControl.PePlot.Method = GraphPlottingMethod.BarStackedPercent

            ' Explicit colors are given for subset indexes 0 to 15.
            PegoControl.PeColor.SubsetColors(0) = Color.FromArgb(255, 255, 0, 0)
            PegoControl.PeColor.SubsetColors(1) = Color.FromArgb(255, 0, 255, 0)
            PegoControl.PeColor.SubsetColors(2) = Color.FromArgb(255, 255, 255, 0)
            PegoControl.PeColor.SubsetColors(3) = Color.FromArgb(255, 0, 0, 255)
            PegoControl.PeColor.SubsetColors(4) = Color.FromArgb(255, 255, 0, 255)
            PegoControl.PeColor.SubsetColors(5) = Color.FromArgb(255, 0, 255, 255)
            PegoControl.PeColor.SubsetColors(6) = Color.FromArgb(255, 192, 192, 192)
            PegoControl.PeColor.SubsetColors(7) = Color.FromArgb(255, 148, 0, 0)
            PegoControl.PeColor.SubsetColors(8) = Color.FromArgb(255, 0, 148, 0)
            PegoControl.PeColor.SubsetColors(9) = Color.FromArgb(255, 148, 148, 0)
            PegoControl.PeColor.SubsetColors(10) = Color.FromArgb(255, 0, 148, 148)
            PegoControl.PeColor.SubsetColors(11) = Color.FromArgb(255, 0, 122, 122)
            PegoControl.PeColor.SubsetColors(12) = Color.FromArgb(255, 0, 100, 0)
            PegoControl.PeColor.SubsetColors(13) = Color.FromArgb(255, 139, 0, 139)
            PegoControl.PeColor.SubsetColors(14) = Color.FromArgb(255, 75, 0, 130)
            PegoControl.PeColor.SubsetColors(15) = Color.FromArgb(255, 255, 215, 0)

            PegoControl.PeLegend.Style = LegendStyle.OneLine
            PegoControl.PeLegend.Location = LegendLocation.Top

            PegoControl.PeConfigure.ImageAdjustBottom = 50

            PegoControl.PeString.XAxisLabel = StringLookup.GetText(858397869)
            PegoControl.PeString.YAxisLabel = StringLookup.GetText(858397869)

            '_______COLORI______________
            PegoControl.PeColor.QuickStyle = QuickStyle.LightNoBorder

            PegoControl.PeGrid.LineControl = GridLineControl.None

            PegoControl.PeUserInterface.Cursor.PromptTracking = False
            PegoControl.PeGrid.InFront = False

            ' The image is rebuilt before GetRectGraph so that the rectangle reflects every
            ' setting made above.
            PegoControl.PeFunction.ReinitializeResetImage()

            Dim rectGraph As Rectangle
            rectGraph = PegoControl.PeFunction.GetRectGraph()


            Dim int As Short
            Dim top As Short
            Dim right As Short
            Dim bottom As Short

            int = CShort(rectGraph.Top)
            top = CShort(rectGraph.Left)
            right = CShort(rectGraph.Right)
            bottom = CShort(rectGraph.Bottom)

            ' The annotation table sits 150 units left of the graph's right edge and 25 below its
            ' top. For example, a rectangle with Top 40 and Right 600 gives X 450 and Y 65.
            PegoControl.PeAnnotation.Table.X = right - 150
            PegoControl.PeAnnotation.Table.Y = int + 25


            ' The title joins the two variable names in their original order, whichever branch was
            ' taken above.
            PegoControl.PeString.MainTitle = csw + StringLookup.GetText(858426048) + rjk

            PegoControl.PePlot.Option.GradientBars = 8
            PegoControl.PePlot.DataShadows = DataShadows.ThreeDimensional
            PegoControl.PeFont.MainTitle.Font = StringLookup.GetText(858395664)
            PegoControl.PeFont.SizeTitleCntl = 0.8

            PegoControl.PeFont.MainTitle.Bold = True

            PegoControl.PeUserInterface.Dialog.PlotCustomization = True

            PegoControl.PeUserInterface.Menu.DataPrecision = MenuControl.Hide
            PegoControl.PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
            PegoControl.PeUserInterface.Menu.ShowLegend = MenuControl.Hide
            PegoControl.PeUserInterface.Menu.GraphPlusTable = MenuControl.Hide

            ' Only PegoControl is shown, and only after all its settings are in place.
            PepcoControl.Visible = False
            PesgoControl.Visible = False
            PegoControl.Visible = True


        Else

            ' The message includes the upper-cased name of the second variable and the row count
            ' r. The form then closes, so no chart is shown.
            Dim ob As String = AppState.Messages(647) + UCase(rjk) + AppState.Messages(146) + Str(r) + StringLookup.GetText(858284677) + AppState.Messages(527)

            MsgBox(ob)

            Close()
        End If

    End Sub

End Class
