' Three private methods of the form fill the Pego bar chart with a single subset of bars, each
' from a different source, while the Pepco control stays hidden. RenderColoredChart reads one row
' of an SQL table column by column, RenderDataChart reads one SQL table row by row, and
' RenderTargetChart reads the label and value arrays already held in AppState. They share AppState
' state: TabNames(7) is both the word spliced into the queries and the upper-cased main title,
' ProbePath carries the query text between steps, and ReadMode picks RenderColoredChart's
' branches. Each method loads points and labels first, then passes the control through
' PrepareChartObject, SetPegoControl and ChartConfigurator.ApplyChartDefaults before the shared
' styling and ReinitializeResetImage calls.
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums

Partial Public Class FormTabCharts
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one bar per data column (excluding column 0 and the last two columns) from the first
    ''' row of a table named after TabNames(7). Bars may be labelled with category names, and bars
    ''' are coloured by a ±3.84 cut-off only when ReadMode is 333.
    ''' </summary>
    Private Sub RenderColoredChart()
        Dim id() As String = Nothing
        Dim nOK As Short
        ' Both controls sit in the same place on the form, so the pie-type control is hidden
        ' before the bar control is filled.
        GetPepcoControl().Visible = False
        GetPegoControl().Visible = True

        Dim x As Integer
        Dim pointValue As Single
        Dim values As Single
        Dim k As Integer
        Dim varROWS As Single
        Dim textPoint As String
        Dim wrd As String
        Dim sqlCategory As String
        Dim contROW As Integer
        Dim dt As DataTable
        Dim contCOL As Integer
        Dim countRows As Integer
        Dim daTOT As SqlClient.SqlDataAdapter
        Dim dtTOT As DataTable
        Dim da As SqlClient.SqlDataAdapter
        Dim dtCHI2 As DataTable
        Dim dtCategory As DataTable
        Dim chartObject As Object

        ' The keyword queries below run only while the host's desk control is hidden.
        Dim nwRowKeywords As Boolean = Not FormHost.GetInstance().GetDeskControl().Visible
        If nwRowKeywords = True Then
            ' The two branches run the same pair of scalar queries through ProbePath and
            ' ProbeLength, differing only in which lookup strings supply the query text.
            If AppState.ekz(5) = StringLookup.GetString(858380334) Then
                AppState.ProbePath = StringLookup.GetString(858594014)
                AppState.ProbeLength = 0
                AppState.QueryScalar(AppState.ProbePath, AppState.ProbeLength)
                contCOL = CInt(AppState.ProbeLength)
                AppState.ProbePath = StringLookup.GetString(858660345)
                AppState.ProbeLength = 0
                AppState.QueryScalarEx(AppState.ProbePath, AppState.ProbeLength)
                contROW = CInt(AppState.ProbeLength)
            Else
                AppState.ProbePath = StringLookup.GetString(858594607)
                AppState.ProbeLength = 0
                AppState.QueryScalar(AppState.ProbePath, AppState.ProbeLength)
                contCOL = CInt(AppState.ProbeLength)
                AppState.ProbePath = StringLookup.GetString(858660100)
                AppState.ProbeLength = 0
                AppState.QueryScalarEx(AppState.ProbePath, AppState.ProbeLength)
                contROW = CInt(AppState.ProbeLength)
            End If

            ' The histogram and pie buttons become available in this branch only; RenderDataChart
            ' hides them again.
            GetHistoButton().Visible = True
            GetPieButton().Visible = True
            contCOL = 0
            contROW = 0
        End If

        ' This word is concatenated straight into the SQL text of both branches below, so it must
        ' already be a valid table-name fragment.
        wrd = AppState.TabNames(7)
        contCOL = 0

        ' ReadMode 333 takes the row count from a separate scalar query, while other modes use the
        ' row count of the filled table itself.
        If AppState.ReadMode <> 333 Then
            AppState.ProbePath = StringLookup.GetString(858594750) & wrd & StringLookup.GetString(858392976)
            daTOT = New SqlClient.SqlDataAdapter(AppState.ProbePath, AppState.Connection)
            dtTOT = New DataTable
            daTOT.Fill(dtTOT)
            ' The last column index is kept, so a table with 6 columns gives contCOL = 5.
            contCOL = dtTOT.Columns.Count - 1
            varROWS = dtTOT.Rows.Count
        Else
            AppState.ProbePath = StringLookup.GetString(858594750) & wrd & StringLookup.GetString(858392976)
            da = New SqlClient.SqlDataAdapter(AppState.ProbePath, AppState.Connection)
            dtCHI2 = New DataTable
            da.Fill(dtCHI2)
            contCOL = dtCHI2.Columns.Count - 1
            ' This prefix differs from the one on the fill query, so varROWS here comes from a
            ' different query over the same word rather than from dtCHI2.
            AppState.ProbePath = StringLookup.GetString(858594358) & wrd & StringLookup.GetString(858392976)
            AppState.ProbeLength = 0
            AppState.QueryScalar(AppState.ProbePath, AppState.ProbeLength)
            varROWS = AppState.ProbeLength
        End If

        ' ProbePath holds whichever query ran last. In mode 333 the per-word table already
        ' filled into dtCHI2 is used. In other modes it repeats the dtTOT query.
        If AppState.ReadMode = 333 Then dt = dtCHI2 Else dt = AppState.GetTableFromSql(AppState.ProbePath)
        contROW = 0
        countRows = 0

        ' With no rows, only a message is shown; the chart keeps its old contents and ReadMode is
        ' not reset to 0.
        If varROWS < 1 Then
            MsgBox(StringLookup.GetString(858594557))
        Else
            GetPegoControl().PeData.Subsets = 1
            ' nOK starts at 0; only when it is 1 after this call are the point labels replaced by
            ' category names.
            AppState.ResolveSelectedMode(nOK)

            'by categories
            If nOK = 1 Then
                ' The category query is chosen by the same ekz(5) comparison used near the top of
                ' the method.
                If AppState.ekz(5) <> StringLookup.GetString(858380334) Then
                    sqlCategory = StringLookup.GetString(858594523)
                Else
                    sqlCategory = StringLookup.GetString(858594452)
                End If
                dtCategory = AppState.GetTableFromSql(sqlCategory)
                ' id is zero-based, one entry per category row, holding column 1 of that row; it
                ' must have at least contCOL - 2 entries or the label lookup below runs out of
                ' range.
                ReDim id(dtCategory.Rows.Count - 1)
                For k = 0 To dtCategory.Rows.Count - 1
                    id(k) = dtCategory.Rows(k)(1)
                Next
            End If

            ' Column 0 and the last two columns are never charted: with contCOL = 5 there are 3
            ' points, fed from columns 1, 2 and 3. Math.Max keeps the count at 0 for tables with 3
            ' or fewer columns.
            GetPegoControl().PeData.Points = Math.Max(contCOL - 2, 0)
            k = 0
            x = 0
            ' The count is checked before each pass, so no column is read when there are no
            ' bars.
            Do While k < contCOL - 2
                k = k + 1
                ' Trim(k) and CDbl round-trip the counter, and Str adds a leading space for
                ' non-negative numbers, so k = 3 yields the prefix followed by " 3".
                textPoint = StringLookup.GetString(858701381) & Str(CDbl(Trim(k)))
                ' When categories are active and the prefix check holds, bar k takes id(k - 1), so
                ' column 1 is labelled with the first category row.
                If nOK = 1 And Strings.Left(textPoint, 4) = StringLookup.GetString(858701381) Then textPoint = id(k - 1)
                GetPegoControl().PeString.PointLabels(x) = textPoint

                ' Only row 0 is charted; a DBNull in that cell cannot convert to Single and
                ' throws, unlike RenderDataChart, which maps DBNull to 0.
                values = dt.Rows(0)(k)
                pointValue = values
                GetPegoControl().PeData.Y(0, x) = pointValue
                ' In mode 333 both cut-offs are inclusive: 4.1 is green, -3.84 is red and 2.0
                ' stays grey.
                If AppState.ReadMode = 333 Then
                    Select Case pointValue
                        Case Is >= 3.84F
                            GetPegoControl().PeColor.PointColors(0, x) = Color.FromArgb(255, 124, 252, 34)
                        Case Is <= -3.84F
                            GetPegoControl().PeColor.PointColors(0, x) = Color.FromArgb(255, 255, 0, 0)
                        Case Else
                            GetPegoControl().PeColor.PointColors(0, x) = Color.FromArgb(255, 192, 192, 192)
                    End Select
                Else
                    ' Outside mode 333 every bar is the same green regardless of sign or size.
                    GetPegoControl().PeColor.PointColors(0, x) = Color.FromArgb(255, 124, 252, 34)
                End If
                x = x + 1
            Loop

            GetPegoControl().Visible = True
            ' The control goes through an Object variable into PrepareChartObject and is cast
            ' back, so whatever the variable holds afterwards must still be a Pego or CType
            ' throws.
            chartObject = GetPegoControl()
            AppState.PrepareChartObject(chartObject)
            SetPegoControl(CType(chartObject, Pego))
            ChartConfigurator.ApplyChartDefaults(GetPegoControl())
            ' Reinitialize runs after the defaults and before the plot-specific settings, which
            ' then override anything the defaults set for method, legend, grid and style.
            GetPegoControl().PeFunction.Reinitialize()
            GetPegoControl().PePlot.Method = GraphPlottingMethod.BarStacked
            GetPegoControl().PeLegend.Style = LegendStyle.OneLine
            GetPegoControl().PeLegend.Location = LegendLocation.Top
            GetPegoControl().PeConfigure.ImageAdjustBottom = 50
            GetPegoControl().PeColor.QuickStyle = QuickStyle.MediumInset
            GetPegoControl().PeGrid.LineControl = GridLineControl.None
            GetPegoControl().PeGrid.InFront = False
            ' Rebuilds the chart image so the settings made so far are drawn; it is called again
            ' at the end after the remaining title, font and menu changes.
            GetPegoControl().PeFunction.ReinitializeResetImage()
            GetPegoControl().PeUserInterface.HotSpot.Point = True
            GetPegoControl().PeString.MainTitle = UCase(AppState.TabNames(7))
            GetPegoControl().PeFont.MainTitle.Font = StringLookup.GetString(858395664)
            ' The subtitle wraps an upper-cased message between two fixed lookup strings; mode 333
            ' uses message 1298, the same message RenderTargetChart compares against for its ±3.84
            ' cut-off.
            If AppState.ReadMode <> 333 Then
                GetPegoControl().PeString.SubTitle = StringLookup.GetString(858416116) & UCase(AppState.Messages(785)) & StringLookup.GetString(858397353)
            Else
                GetPegoControl().PeString.SubTitle = StringLookup.GetString(858416116) & UCase(AppState.Messages(1298)) & StringLookup.GetString(858397353)
            End If
            GetPegoControl().PeFont.SubTitle.Font = StringLookup.GetString(858395664)
            GetPegoControl().PePlot.Option.GradientBars = 15
            GetPegoControl().PePlot.DataShadows = DataShadows.ThreeDimensional
            GetPegoControl().PeFont.MainTitle.Font = StringLookup.GetString(858395664)
            GetPegoControl().PeFont.SubTitle.Font = StringLookup.GetString(858395664)
            GetPegoControl().PeFont.SizeTitleCntl = 0.8F
            GetPegoControl().PeFont.MainTitle.Bold = True
            GetPegoControl().PeUserInterface.Dialog.PlotCustomization = True
            GetPegoControl().PeUserInterface.Menu.DataPrecision = MenuControl.Hide
            GetPegoControl().PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
            GetPegoControl().PeUserInterface.Menu.ShowLegend = MenuControl.Hide
            GetPegoControl().PeUserInterface.Menu.GraphPlusTable = MenuControl.Hide
            ' Blank subset and axis labels leave only the point labels and titles as text on the
            ' chart.
            GetPegoControl().PeString.SubsetLabels(0) = ""
            GetPegoControl().PeString.XAxisLabel = ""
            GetPegoControl().PeString.YAxisLabel = ""
            GetPegoControl().Refresh()
            GetPegoControl().Visible = True

            GetAggregaButton().Visible = False
            Cursor.Current = Cursors.Default
            GetPegoControl().Visible = True
            GetPegoControl().PeFunction.ReinitializeResetImage()

            ' RGB returns an OLE colour that FromOle turns into white, matching the chart's desk
            ' and background set just after.
            Me.BackColor = ColorTranslator.FromOle(RGB(255, 255, 255))
            GetPegoControl().PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
            GetPegoControl().PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
            ' Resetting ReadMode means the next call takes the non-333 path unless the mode is set
            ' again first.
            AppState.ReadMode = 0
        End If
    End Sub

    ''' <summary>
    ''' Charts one bar per row of a table named after TabNames(7), using column 1 as the label and
    ''' column 2 as the value, all in the default colours.
    ''' </summary>
    Private Sub RenderDataChart()
        GetAggregaButton().Visible = False
        GetPepcoControl().Visible = False
        GetPegoControl().Visible = True
        GetHistoButton().Visible = False
        GetPieButton().Visible = False

        Dim x As Integer
        Dim pointValue As Single
        Dim values As Single
        Dim k As Integer
        Dim textPoint As String
        Dim chartObject As Object
        Dim wrd As String = AppState.TabNames(7)
        AppState.ProbePath = StringLookup.GetString(858595159) & wrd & StringLookup.GetString(858595245)
        Dim contCOL As Integer
        ' The table is fetched once and both the point count and the loop bounds come from its row
        ' count.
        Dim dt As DataTable = AppState.GetTableFromSql(AppState.ProbePath)
        Dim varROWS As Integer = 0
        contCOL = 0
        Dim countRows As Integer = 0
        varROWS = dt.Rows.Count

        GetPegoControl().PeData.Subsets = 1
        ' An empty table gives zero points and the loop below does not run, but the chart is still
        ' styled and shown without a message.
        GetPegoControl().PeData.Points = varROWS
        k = 0
        x = 0
        For k = 0 To dt.Rows.Count - 1
            ' Column 1 must hold text-convertible values; a DBNull label would fail the assignment
            ' to String.
            textPoint = dt.Rows(k)(1)
            GetPegoControl().PeString.PointLabels(x) = textPoint
            ' Missing values are drawn as zero-height bars instead of stopping the fill.
            If IsDBNull(dt.Rows(k)(2)) Then
                values = 0
            Else
                values = dt.Rows(k)(2)
            End If
            pointValue = values
            GetPegoControl().PeData.Y(0, x) = pointValue
            x = x + 1
        Next

        GetPegoControl().Visible = True
        chartObject = GetPegoControl()
        AppState.PrepareChartObject(chartObject)
        SetPegoControl(CType(chartObject, Pego))
        ChartConfigurator.ApplyChartDefaults(GetPegoControl())
        GetPegoControl().PeFunction.Reinitialize()
        GetPegoControl().PePlot.Method = GraphPlottingMethod.BarStacked
        GetPegoControl().PeLegend.Style = LegendStyle.OneLine
        GetPegoControl().PeLegend.Location = LegendLocation.Top
        GetPegoControl().PeConfigure.ImageAdjustBottom = 50
        GetPegoControl().PeColor.QuickStyle = QuickStyle.MediumInset
        GetPegoControl().PeGrid.LineControl = GridLineControl.None
        GetPegoControl().PeGrid.InFront = False
        GetPegoControl().PeFunction.ReinitializeResetImage()
        GetPegoControl().PeUserInterface.HotSpot.Point = True
        GetPegoControl().PeString.MainTitle = UCase(AppState.TabNames(7))
        GetPegoControl().PeFont.MainTitle.Font = StringLookup.GetString(858395664)
        ' Same subtitle pattern as the other methods, with message 1396 as the middle part.
        GetPegoControl().PeString.SubTitle = StringLookup.GetString(858416116) & UCase(AppState.Messages(1396)) & StringLookup.GetString(858397353)
        GetPegoControl().PeFont.SubTitle.Font = StringLookup.GetString(858395664)
        GetPegoControl().PePlot.Option.GradientBars = 15
        GetPegoControl().PePlot.DataShadows = DataShadows.ThreeDimensional
        GetPegoControl().PeFont.MainTitle.Font = StringLookup.GetString(858395664)
        GetPegoControl().PeFont.SubTitle.Font = StringLookup.GetString(858395664)
        GetPegoControl().PeFont.SizeTitleCntl = 0.8F
        GetPegoControl().PeFont.MainTitle.Bold = True
        GetPegoControl().PeUserInterface.Dialog.PlotCustomization = True
        GetPegoControl().PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.GraphPlusTable = MenuControl.Hide
        GetPegoControl().PeString.SubsetLabels(0) = ""
        GetPegoControl().PeString.XAxisLabel = ""
        GetPegoControl().PeString.YAxisLabel = ""
        GetPegoControl().Visible = True
        Cursor.Current = Cursors.Default
        GetPegoControl().Visible = True
        GetPegoControl().PeFunction.ReinitializeResetImage()
        GetPieButton().Visible = False
        GetHistoButton().Visible = False
        ' Unlike the other two methods, this one also hides the short help panel.
        ShortHelp.Visible = False

        Me.BackColor = ColorTranslator.FromOle(RGB(255, 255, 255))
        GetPegoControl().PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        GetPegoControl().PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
    End Sub

    ''' <summary>
    ''' Charts values already held in AppState: labels and values come from parallel arrays read
    ''' from index 1, and colouring applies only when ValueMode is 2.
    ''' </summary>
    Private Sub RenderTargetChart()
        GetAggregaButton().Visible = False
        ShortHelp.Left = 280
        GetPepcoControl().Visible = False
        GetPegoControl().Visible = True

        Dim x As Integer
        Dim k As Integer
        Dim wrd As String = AppState.TabNames(7)
        ' PointCount sets both the number of points and how many points go to the table view, so
        ' the two always match.
        Dim nPoints As Integer = AppState.PointCount
        GetPegoControl().PeData.Subsets = 1
        GetPegoControl().PeGrid.Configure.TargetPointsToTable = AppState.PointCount
        GetPegoControl().PeData.Points = nPoints
        x = 0
        Dim pointValue As Single
        Dim chartObject As Object
        ' The source arrays are read from index 1 while chart points start at 0, so array entry k
        ' lands on point k - 1.
        For k = 1 To nPoints
            GetPegoControl().PeString.PointLabels(x) = AppState.ChartLabels(k)
            ' Val parses only the leading numeric part of the text: "2.5abc" gives 2.5 and
            ' non-numeric text gives 0.
            GetPegoControl().PeData.Y(0, x) = CSng(Val(AppState.ChartValues(k)))
            ' When ValueMode is not 2, no point colours are set here, so bars keep whatever
            ' colours the later defaults and style give them. Under the ±1.96 cut-off a value of
            ' 2.0 is green, but under ±3.84 it stays grey.
            If AppState.ValueMode = 2 Then
                pointValue = CSng(Val(AppState.ChartValues(k)))
                ' Both sides are upper-cased. A match uses the ±3.84 cut-off and anything else
                ' uses ±1.96, both inclusive.
                If UCase(AppState.ekz(2)) = UCase(AppState.Messages(1298)) Then
                    Select Case pointValue
                        Case Is >= 3.84F
                            GetPegoControl().PeColor.PointColors(0, x) = Color.FromArgb(255, 124, 252, 34)
                        Case Is <= -3.84F
                            GetPegoControl().PeColor.PointColors(0, x) = Color.FromArgb(255, 255, 0, 0)
                        Case Else
                            GetPegoControl().PeColor.PointColors(0, x) = Color.FromArgb(255, 192, 192, 192)
                    End Select
                Else
                    Select Case pointValue
                        Case Is >= 1.96F
                            GetPegoControl().PeColor.PointColors(0, x) = Color.FromArgb(255, 124, 252, 34)
                        Case Is <= -1.96F
                            GetPegoControl().PeColor.PointColors(0, x) = Color.FromArgb(255, 255, 0, 0)
                        Case Else
                            GetPegoControl().PeColor.PointColors(0, x) = Color.FromArgb(255, 192, 192, 192)
                    End Select
                End If
            End If
            x = x + 1
        Next

        ' This first Reinitialize pair runs on the data alone, before PrepareChartObject and the
        ' defaults; the full styling sequence then repeats the rebuild.
        GetPegoControl().PeFunction.Reinitialize()
        GetPegoControl().PeFunction.ReinitializeResetImage()
        GetPegoControl().Visible = True
        chartObject = GetPegoControl()
        AppState.PrepareChartObject(chartObject)
        SetPegoControl(CType(chartObject, Pego))
        ChartConfigurator.ApplyChartDefaults(GetPegoControl())
        GetPegoControl().PeFunction.Reinitialize()
        GetPegoControl().PePlot.Method = GraphPlottingMethod.BarStacked
        GetPegoControl().PeLegend.Style = LegendStyle.OneLine
        GetPegoControl().PeLegend.Location = LegendLocation.Top
        GetPegoControl().PeConfigure.ImageAdjustBottom = 50
        GetPegoControl().PeColor.QuickStyle = QuickStyle.MediumInset
        GetPegoControl().PeGrid.LineControl = GridLineControl.None
        GetPegoControl().PeGrid.InFront = False
        GetPegoControl().PeFunction.ReinitializeResetImage()
        GetPegoControl().PeUserInterface.HotSpot.Point = True
        GetPegoControl().PeString.MainTitle = UCase(AppState.TabNames(7))
        GetPegoControl().PeFont.MainTitle.Font = StringLookup.GetString(858395664)
        ' This chart uses a single fixed subtitle string instead of the prefix, message and suffix
        ' pattern of the other two methods.
        GetPegoControl().PeString.SubTitle = StringLookup.GetString(858594816)
        GetPegoControl().PeFont.SubTitle.Font = StringLookup.GetString(858395664)
        GetPegoControl().PePlot.Option.GradientBars = 15
        GetPegoControl().PePlot.DataShadows = DataShadows.ThreeDimensional
        GetPegoControl().PeFont.MainTitle.Font = StringLookup.GetString(858395664)
        GetPegoControl().PeFont.SubTitle.Font = StringLookup.GetString(858395664)
        GetPegoControl().PeFont.SizeTitleCntl = 0.8F
        GetPegoControl().PeFont.MainTitle.Bold = True
        GetPegoControl().PeUserInterface.Dialog.PlotCustomization = True
        GetPegoControl().PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.GraphPlusTable = MenuControl.Hide
        GetPegoControl().PeString.SubsetLabels(0) = ""
        GetPegoControl().PeString.XAxisLabel = ""
        GetPegoControl().PeString.YAxisLabel = ""
        GetPegoControl().Visible = True
        GetPegoControl().PeFunction.ReinitializeResetImage()
        Cursor.Current = Cursors.Default
        GetPegoControl().Visible = True

        ' Same white form, desk and graph background as the other two methods, so switching
        ' between them leaves no leftover colours.
        Me.BackColor = ColorTranslator.FromOle(RGB(255, 255, 255))
        GetPegoControl().PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        GetPegoControl().PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
    End Sub

End Class
