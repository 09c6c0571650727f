' Two chart builders fill the form's ProEssentials graph control from query results that AppState
' produces, then style it. BuildPointChart turns a row count and three first-row values into a
' four-bar stacked percentage chart of two exclusive shares, their overlap and the remainder.
' BuildSubsetChart plots up to 20 rows as two subsets, each value paired with its complement to 1.
' Both follow the same order: load PeData, pass the control through AppState.PrepareChart and
' ChartConfigurator.ApplyChartDefaults, then set style and call ReinitializeResetImage so the
' changes take effect.
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums

Partial Public Class FormTabCharts
    Inherits Form

    ''' <summary>
    ''' Shows the two category buttons and hides the aggregate one, then clears the graph control so
    ''' no earlier points, labels or image carry over.
    ''' </summary>
    Private Sub BuildPointChart()
        GetAggregaButton().Visible = False
        Dim sWords(10) As String
        GetHistoButton().Visible = True
        GetPieButton().Visible = True
        GetPegoControl().PeFunction.Reinitialize()
        GetPegoControl().PeFunction.ReinitializeResetImage()
        GetPegoControl().PeFunction.Reset()

        ' MetricNames(10) names the table. Its trimmed form builds both the row-count probe and
        ' the later SELECT, so the two always refer to the same table.
        Dim Metrica As String = Trim(AppState.MetricNames(10))
        AppState.ProbePath = StringLookup.GetString(858778526) + Metrica + "]"
        ' ProbeLength is zeroed before CountRows receives it. Whatever it holds afterwards becomes
        ' Ndocs, the denominator for every share below.
        AppState.ProbeLength = 0&
        AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)

        '****************************************************
        Dim Ndocs As Integer = CInt(AppState.ProbeLength)
        Dim Max As Integer
        Dim y() As Single
        Dim dsT As DataTable
        ' Only the first row of this result is read. Columns 1 to 3 give the three counts, and
        ' their captions become the labels.
        AppState.ProbePath = "SELECT [ASSETS] ," + AppState.MetricNames(5) + "," + AppState.MetricNames(6) + " FROM [" + Metrica + "]"
        dsT = AppState.QueryTable(AppState.ProbePath)
        Max = 3
        GetPegoControl().PeData.Subsets = 0
        GetPegoControl().PeData.Points = Max + 1
        ' The array is sized so indices 1 to Max hold the counts and Max + 1 holds the remainder
        ' share; index 0 is unused.
        ReDim y(Max + 1)
        Dim nd As Integer = 0
        For i As Integer = 1 To Max
            sWords(i) = dsT.Columns.Item(i).Caption
            y(i) = dsT.Rows(0).Item(i)
        Next i
        ' Columns 1 and 2 are treated as including column 3's count. Subtracting it leaves the
        ' part of each that excludes the overlap.
        y(1) = y(1) - y(3)
        y(2) = y(2) - y(3)
        ' nd adds up the raw counts before each one is divided, so it holds the number of rows in
        ' any group. Example: Ndocs 100, counts 40, 30, 10 become 30, 20, 10; nd is 60; shares are
        ' 0.3, 0.2, 0.1 and the remainder is 0.4.
        For i As Integer = 1 To Max
            nd = nd + y(i)
            y(i) = y(i) / Ndocs
        Next i
        ' The remainder is the share of rows in none of the three groups.
        y(Max + 1) = (Ndocs - nd) / Ndocs

        GetPegoControl().Visible = False
        GetPegoControl().PeFunction.Reinitialize()
        GetPegoControl().PeFunction.ReinitializeResetImage()
        GetPegoControl().PeFunction.Reset()
        GetPepcoControl().Visible = False
        GetPegoControl().Visible = False

        ' Bars are ordered first-only, overlap, second-only, remainder, so the overlap bar sits
        ' between the two groups it joins. The combined caption labels it.
        GetPegoControl().PeData.Subsets = 1
        GetPegoControl().PeData.Points = 4
        GetPegoControl().PeString.PointLabels(0) = sWords(1)
        GetPegoControl().PeString.PointLabels(1) = sWords(1) + sWords(2)
        GetPegoControl().PeString.PointLabels(2) = sWords(2)
        GetPegoControl().PeString.PointLabels(3) = UCase(AppState.Messages(1401))
        ' Shares are scaled to percentages. With the example above, the bars are 30, 10, 20 and
        ' 40.
        GetPegoControl().PeData.Y(0, 0) = y(1) * 100
        GetPegoControl().PeData.Y(0, 1) = y(3) * 100
        GetPegoControl().PeData.Y(0, 2) = y(2) * 100
        GetPegoControl().PeData.Y(0, 3) = y(4) * 100

        ' The control goes to PrepareChart as an Object and is cast back and stored again, so the
        ' form keeps whatever object the variable holds afterwards.
        Dim chartObject As Object = GetPegoControl()
        AppState.PrepareChart(chartObject)
        SetPegoControl(CType(chartObject, Pego))
        ChartConfigurator.ApplyChartDefaults(GetPegoControl())

        ' Style settings come after the shared defaults so these per-chart values override them.
        ' They take effect at the ReinitializeResetImage call below.
        GetPegoControl().PeFunction.Reinitialize()
        GetPegoControl().PePlot.Method = Enums.GraphPlottingMethod.BarStacked
        GetPegoControl().PeLegend.Style = Enums.LegendStyle.OneLine
        GetPegoControl().PeLegend.Location = Enums.LegendLocation.Top
        GetPegoControl().PeConfigure.ImageAdjustBottom = 50
        GetPegoControl().PeColor.QuickStyle = CType(4, Enums.QuickStyle)

        GetPegoControl().PeGrid.Configure.TargetPointsToTable = CInt(AppState.TablePoints)
        GetPegoControl().PeGrid.LineControl = Enums.GridLineControl.Neither
        GetPegoControl().PeGrid.InFront = False
        GetPegoControl().PeFunction.ReinitializeResetImage()

        GetPegoControl().PeString.MainTitle = UCase(Metrica)
        GetPegoControl().PeFont.MainTitle.Font = StringLookup.GetString(858395664)
        GetPegoControl().PeString.SubTitle = "TOKENS: " + UCase(AppState.Messages(1396)) + StringLookup.GetString(858397353)
        GetPegoControl().PeFont.SubTitle.Font = StringLookup.GetString(858395664)
        ' Each point has its own semi-transparent colour, alpha 180, so the four shares can be
        ' told apart within the single subset.
        GetPegoControl().PeColor.PointColors(0, 0) = Color.FromArgb(180, 255, 0, 0)
        GetPegoControl().PeColor.PointColors(0, 1) = Color.FromArgb(180, 0, 255, 0)
        GetPegoControl().PeColor.PointColors(0, 2) = Color.FromArgb(180, 0, 0, 255)
        GetPegoControl().PeColor.PointColors(0, 3) = Color.FromArgb(180, Color.Bisque)
        GetPegoControl().PePlot.Option.GradientBars = 15
        GetPegoControl().PePlot.DataShadows = Enums.DataShadows.ThreeDimensional

        GetPegoControl().PeFont.MainTitle.Font = StringLookup.GetString(858395664)
        GetPegoControl().PeFont.SubTitle.Font = StringLookup.GetString(858395664)
        GetPegoControl().PeFont.SizeTitleCntl = 0.8F
        GetPegoControl().PeFont.MainTitle.Bold = True

        ' The customization dialog stays available. Menu items for precision, point marking,
        ' legend and table view are hidden.
        GetPegoControl().PeUserInterface.Dialog.PlotCustomization = True
        GetPegoControl().PeUserInterface.Menu.DataPrecision = Enums.MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.MarkDataPoints = Enums.MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.ShowLegend = Enums.MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.GraphPlusTable = Enums.MenuControl.Hide
        ' The subset label and both axis titles are blanked, because the point labels and legend
        ' already name the bars.
        GetPegoControl().PeString.SubsetLabels(0) = String.Empty
        GetPegoControl().PeString.XAxisLabel = String.Empty
        GetPegoControl().PeString.YAxisLabel = String.Empty

        GetPegoControl().Visible = True
        Cursor.Current = Cursors.Default

        GetPegoControl().Visible = True
        ' The image is rebuilt after the last property change so the title, colours and menu
        ' settings appear. The form title set below with Messages(34) replaces the one set with
        ' Messages(15).
        GetPegoControl().PeFunction.ReinitializeResetImage()
        Me.Text = UCase(AppState.Messages(15))
        Me.BackColor = ColorTranslator.FromOle(RGB(255, 255, 255))
        GetPegoControl().PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        GetPegoControl().PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
        Me.Text = UCase(Trim(AppState.Messages(34)))
    End Sub

    ''' <summary>
    ''' Hides both graph controls and shows a wait cursor while the query runs. The cursor goes back
    ''' to default once the chart is visible.
    ''' </summary>
    Private Sub BuildSubsetChart()
        Dim sWords(50) As String
        Cursor.Current = Cursors.Default
        GetPesgoControl().Visible = False
        GetPegoControl().Visible = False
        Cursor.Current = Cursors.WaitCursor
        AppState.ShownColumns = 2 'Columns to be shown
        AppState.ShownRows = 5 'Rows to be shown
        Dim Metrica As String = AppState.MetricNames(4)
        Dim dsT As DataTable
        Dim nr As Integer
        Dim valuesA(50) As Single
        Dim valuesB(50) As Single
        Dim pointValues(50) As Single
        ' The query text is assembled from lookup strings with the metric name MetricNames(4)
        ' inserted five times. Column 0 of each row gives the label and column 1 the value.
        AppState.ProbePath = StringLookup.GetString(858465579) + Metrica + StringLookup.GetString(858590484) + Metrica + StringLookup.GetString(858590621) + Metrica + StringLookup.GetString(858590280) + Metrica + StringLookup.GetString(858590248) + Metrica + StringLookup.GetString(858465387)
        dsT = AppState.QueryTable(AppState.ProbePath)
        nr = CInt(dsT.Rows.Count)
        ' The chart takes at most 20 rows. Above that, TablePoints is subtracted from 20. Example:
        ' 35 rows with TablePoints 5 give 15 points.
        If nr > 20 Then
            nr = 20 - AppState.TablePoints
        End If
        ' Clears slots 1 to 50 so no values from a longer earlier pass remain. Rows are stored
        ' from index 1, so row i goes to slot i + 1.
        For i As Integer = 1 To 50
            valuesA(i) = 0
            valuesB(i) = 0
            pointValues(i) = 0
            sWords(i) = String.Empty
        Next
        For i As Integer = 0 To (nr - 1)
            sWords(i + 1) = Trim(dsT.Rows(i).Item(0))
            pointValues(i + 1) = dsT.Rows(i).Item(1)
        Next i

        GetPegoControl().Visible = False
        GetPegoControl().PeData.Subsets = 2
        GetPegoControl().PeData.Points = nr

        Dim COCC As String = UCase(AppState.Messages(1540))
        Dim COiC As String = UCase(AppState.Messages(1541))

        ' NodeMode picks which message names the subsets. The second subset is always labelled "1
        ' - " plus the first. Any other mode leaves the labels as they are.
        Select Case AppState.NodeMode
            Case 1
                GetPegoControl().PeString.SubsetLabels(0) = UCase(AppState.Messages(328)) 'node
                GetPegoControl().PeString.SubsetLabels(1) = "1 - " + UCase(AppState.Messages(328)) 'node
            Case 2
                GetPegoControl().PeString.SubsetLabels(0) = UCase(AppState.Messages(364)) 'node
                GetPegoControl().PeString.SubsetLabels(1) = "1 - " + UCase(AppState.Messages(364)) 'node
            Case 3
                GetPegoControl().PeString.SubsetLabels(0) = UCase(AppState.Messages(602)) 'node
                GetPegoControl().PeString.SubsetLabels(1) = "1 - " + UCase(AppState.Messages(602)) 'node
            Case 4
                GetPegoControl().PeString.SubsetLabels(0) = COCC
                GetPegoControl().PeString.SubsetLabels(1) = "1 - " + COCC
            Case 5
                GetPegoControl().PeString.SubsetLabels(0) = COiC
                GetPegoControl().PeString.SubsetLabels(1) = "1 - " + COiC
        End Select

        ' Subset 1 holds each value's complement, so the two subsets add up to 1 at every point. A
        ' value of 0.35 is paired with 0.65.
        For i As Integer = 1 To nr
            GetPegoControl().PeString.PointLabels(i - 1) = sWords(i)
            GetPegoControl().PeData.Y(0, i - 1) = pointValues(i)
            GetPegoControl().PeData.Y(1, i - 1) = 1 - pointValues(i)
        Next i

        Dim NR4 As Integer = nr
        Dim Metrica4 As String = "CO-WORD NETWORK"
        Dim chartObject As Object = GetPegoControl()
        AppState.PrepareChart(chartObject)
        SetPegoControl(CType(chartObject, Pego))
        ChartConfigurator.ApplyChartDefaults(GetPegoControl())

        ' Style is applied after PrepareChart and the shared defaults. The plotting method and
        ' quick style are set from numeric casts.
        GetPegoControl().PeFunction.Reinitialize()
        GetPegoControl().PePlot.Method = CType(18, Enums.GraphPlottingMethod)
        GetPegoControl().PeLegend.Style = Enums.LegendStyle.OneLine
        GetPegoControl().PeLegend.Location = Enums.LegendLocation.Top
        GetPegoControl().PeConfigure.ImageAdjustBottom = 50
        GetPegoControl().PeString.XAxisLabel = StringLookup.GetString(858397869)
        GetPegoControl().PeString.YAxisLabel = StringLookup.GetString(858397869)
        GetPegoControl().PeColor.QuickStyle = CType(4, Enums.QuickStyle)
        GetPegoControl().PeGrid.LineControl = Enums.GridLineControl.Neither
        GetPesgoControl().PeUserInterface.Cursor.PromptTracking = False
        GetPegoControl().PeGrid.InFront = False
        GetPegoControl().PeFunction.ReinitializeResetImage()

        ' The graph rectangle is read after ReinitializeResetImage so it reflects the current
        ' layout. The annotation table is then placed 150 pixels left of the plot's right edge and
        ' 25 below its top.
        Dim objRect As Rectangle = GetPegoControl().PeFunction.GetRectGraph
        Dim Ytop As Int16 = objRect.Top
        Dim XLeft As Int16 = objRect.Left
        Dim XRight As Int16 = objRect.Right
        Dim YBot As Int16 = objRect.Bottom
        GetPegoControl().PeAnnotation.Table.X = XRight - 150
        GetPegoControl().PeAnnotation.Table.Y = Ytop + 25
        GetPegoControl().PeUserInterface.HotSpot.Point = True
        GetPegoControl().PeColor.SubsetColors(0) = Color.FromArgb(200, 255, 0, 0)
        GetPegoControl().PeColor.SubsetColors(1) = Color.FromArgb(100, 173, 255, 47)
        GetPegoControl().PeString.MainTitle = UCase(AppState.MetricNames(4))
        ' This overrides the top legend location set above, so the legend ends up on the right.
        GetPegoControl().PeLegend.Location = Enums.LegendLocation.Right
        ' SubtitleMode 1 builds the subtitle from three messages. Any other mode uses two.
        If AppState.SubtitleMode = 1 Then
            GetPegoControl().PeString.SubTitle = "TOKENS: " + AppState.Messages(218) + StringLookup.GetString(858397869) + AppState.Messages(1115) + StringLookup.GetString(858397869) + UCase(AppState.Messages(801)) + StringLookup.GetString(858397353)
        Else
            GetPegoControl().PeString.SubTitle = "TOKENS: " + AppState.Messages(218) + StringLookup.GetString(858397869) + AppState.Messages(1314) + StringLookup.GetString(858397353)
        End If
        ' Only node modes 1 to 3 add a suffix to the subtitle. Modes 4 and 5 keep the base
        ' subtitle.
        Select Case AppState.NodeMode
            Case 1  'node
                GetPegoControl().PeString.SubTitle = GetPegoControl().PeString.SubTitle + " - " + UCase(AppState.Messages(328)) + StringLookup.GetString(858397353)
            Case 2 'node
                GetPegoControl().PeString.SubTitle = GetPegoControl().PeString.SubTitle + " - " + UCase(AppState.Messages(364)) + StringLookup.GetString(858397353)
            Case 3 'node
                GetPegoControl().PeString.SubTitle = GetPegoControl().PeString.SubTitle + " - " + UCase(AppState.Messages(602)) + StringLookup.GetString(858397353)
        End Select

        GetPegoControl().PeFont.SubTitle.Font = StringLookup.GetString(858395664)
        GetPegoControl().PeFont.SubTitle.Bold = False

        GetPegoControl().PePlot.Option.GradientBars = 8
        GetPegoControl().PePlot.DataShadows = Enums.DataShadows.ThreeDimensional
        ' In ReadMode 1 only the Y maximum is fixed, at 0.999. The minimum is still scaled
        ' automatically.
        If AppState.ReadMode = 1 Then
            GetPegoControl().PeGrid.Configure.ManualScaleControlY = Enums.ManualScaleControl.Max
            GetPegoControl().PeGrid.Configure.ManualMaxY = 0.999
        End If
        GetPegoControl().PeFont.MainTitle.Font = StringLookup.GetString(858395664)
        GetPegoControl().PeUserInterface.Dialog.PlotCustomization = True
        GetPegoControl().PeUserInterface.Menu.DataPrecision = Enums.MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.MarkDataPoints = Enums.MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.ShowLegend = Enums.MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.GraphPlusTable = Enums.MenuControl.Hide
        GetPegoControl().PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        GetPegoControl().PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
        Me.BackColor = ColorTranslator.FromOle(RGB(255, 255, 255))
        GetPegoControl().PeFont.SizeTitleCntl = 0.9F

        ' The control is shown only after all data and style are set. This avoids drawing a
        ' half-built chart.
        GetPegoControl().Visible = True
        Cursor.Current = Cursors.Default
    End Sub

End Class
