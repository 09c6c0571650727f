' Fills the form's charts from query results. LoadSummaryChart builds a four-slice pie chart on
' the Pepco control from an overlap count and a total count. LoadDetailChart draws a merge tree as
' line annotations on the Pego control. Both reset their control first, build query text from
' StringLookup.GetText pieces joined with AppState values, and run it through AppState. The
' summary hides the Pego and Pesgo controls, and the detail hides Pepco. LoadDetailChart also
' rewrites AppState.ItemCodes(1) after drawing, so drawing that chart changes shared state.
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums

Partial Public Class FormTabCharts

#Region " Declarations"

    ''' <summary>
    ''' Builds a pie of four shares of a total: items only in the first group, items in both groups,
    ''' items only in the second group, and items in neither. The total comes from a scalar query
    ''' and the three counts from the first row of a second query. When the second query returns no
    ''' rows, only the button changes and the control reset take effect, and the chart is left
    ''' empty.
    ''' </summary>
    Private Sub LoadSummaryChart()
        Dim mydata As DataTable
        Dim maxw As Integer
        Dim id, j, np As Integer
        Dim ws() As Single
        Dim labs(10) As String
        Dim fc As String
        GetAggregaButton().Visible = False
        GetHistoButton().Visible = True
        GetPieButton().Visible = True
        ' The control is reinitialized and reset before anything is read, so an empty result
        ' leaves no data from an earlier chart.
        GetPepcoControl().PeFunction.Reinitialize()
        GetPepcoControl().PeFunction.ReinitializeResetImage()
        GetPepcoControl().PeFunction.Reset()
        ' The trimmed AppState.ekz(10) value is used both inside the two queries and, upper-cased,
        ' as the main title.
        fc = Trim(AppState.ekz(10))
        AppState.ProbePath = StringLookup.GetText(858778526) & fc & StringLookup.GetText(858392976)
        AppState.ProbeLength = 0
        ' QueryScalar writes its result back through ProbeLength, which is zeroed first; that
        ' result becomes maxw, the denominator for every slice fraction.
        AppState.QueryScalar(AppState.ProbePath, AppState.ProbeLength)
        maxw = AppState.ProbeLength
        AppState.ProbePath = StringLookup.GetText(858447193) & _
               AppState.ekz(5) & _
               StringLookup.GetText(858447113) & _
               AppState.ekz(6) & _
               StringLookup.GetText(858778306) & _
               fc & _
               StringLookup.GetText(858392976)
        mydata = AppState.RunQuery(AppState.ProbePath)
        If mydata.Rows.Count = 0 Then
        Else
            ' The query's columns 1 to 3 hold the two group counts and their overlap. Column 0 is
            ' not read, and a fourth "neither" slice is added, which gives Points = np + 1 = 4.
            np = 3
            GetPepcoControl().PeData.Subsets = 0
            GetPepcoControl().PeData.Points = np + 1
            ' ws is indexed 1 to 4 so its indices follow the column numbers; index 0 stays unused.
            ReDim ws(np + 1)
            id = 0
            ' If a caption or value fails to convert, the message is shown and the method carries
            ' on with whatever entries of labs and ws were already filled.
            Try
                For j = 1 To np
                    labs(j) = CStr(mydata.Columns(j).Caption)
                    ws(j) = CSng(mydata.Rows(0)(j))
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            ' Columns 1 and 2 include the overlap in column 3, so it is subtracted to make the
            ' slices disjoint. For example, counts 10, 8 and 3 become 7, 5 and 3.
            ws(1) = ws(1) - ws(3)
            ws(2) = ws(2) - ws(3)
            For j = 1 To np
                ' id adds up the disjoint counts before they are scaled, because ws(j) is
                ' overwritten with its fraction of maxw on the next line. id is an Integer, so
                ' each Single is converted as it is added.
                id += ws(j)
                ws(j) = ws(j) / maxw
            Next
            ' The remainder of the total is the "neither" share. Continuing the example with maxw
            ' = 20, id = 15, so no = 5, and the four fractions are 0.35, 0.15, 0.25 and 0.25.
            Dim no As Integer = maxw - id
            ws(np + 1) = no / maxw
            ' The slice order is first-only, both, second-only, neither, and the X assignments
            ' below keep that order. The overlap label is the two column captions joined together.
            GetPepcoControl().PeString.PointLabels(0) = labs(1)
            GetPepcoControl().PeString.PointLabels(1) = labs(1) & labs(2)
            GetPepcoControl().PeString.PointLabels(2) = labs(2)
            GetPepcoControl().PeString.PointLabels(3) = UCase(AppState.Messages(1401))
            GetPepcoControl().PeData.X(0, 0) = ws(1)
            GetPepcoControl().PeData.X(0, 1) = ws(3)
            GetPepcoControl().PeData.X(0, 2) = ws(2)
            GetPepcoControl().PeData.X(0, 3) = ws(4)
            GetPegoControl().Visible = False
            GetPepcoControl().Visible = False
            GetPegoControl().Visible = False
            GetPesgoControl().Visible = False
            GetPepcoControl().Visible = True
            ' Only point 3, the "neither" slice, gets a nonzero Y value.
            GetPepcoControl().PeData.Y(0, 3) = 1
            ' The four colours have alpha 180, one for each index 0 to 3, which is the same range
            ' the slice data uses.
            GetPepcoControl().PeColor.SubsetColors(0) = Color.FromArgb(180, 255, 0, 0)
            GetPepcoControl().PeColor.SubsetColors(1) = Color.FromArgb(180, 0, 255, 0)
            GetPepcoControl().PeColor.SubsetColors(2) = Color.FromArgb(180, 0, 0, 255)
            GetPepcoControl().PeColor.SubsetColors(3) = Color.FromArgb(180, 255, 255, 255)
            GetPepcoControl().PeString.MainTitle = UCase(fc)
            GetPepcoControl().PeFonts.MainTitle.Font = StringLookup.GetText(858395664)
            GetPepcoControl().PeString.SubTitle = StringLookup.GetText(858416116) & UCase(AppState.Messages(1396)) & StringLookup.GetText(858397353)
            GetPepcoControl().PeFonts.SubTitle.Font = StringLookup.GetText(858395664)
            GetPepcoControl().PeUserInterface.Allow.FocalRect = False
            GetPepcoControl().PeData.Precision = DataPrecision.OneDecimal
            GetPepcoControl().PePlot.DataShadows = DataShadows.ThreeDimensional
            GetPepcoControl().PePlot.Show3DShadow = False
            GetPepcoControl().PeUserInterface.AutoExplode = CType(1, AutoExplode)
            GetPepcoControl().PeConfigure.PrepareImages = True
            GetPepcoControl().PeConfigure.CacheBmp = True
            GetPepcoControl().PeFonts.FontSize = FontSize.Medium
            GetPepcoControl().PeFonts.Fixed = True
            GetPepcoControl().PeColor.BitmapGradientMode = True
            GetPepcoControl().PeColor.QuickStyle = QuickStyle.MediumInset
            GetPepcoControl().PeString.TextShadows = CType(1, TextShadows)
            GetPepcoControl().PeFonts.MainTitle.Bold = True
            GetPepcoControl().PeFonts.SubTitle.Bold = True
            GetPepcoControl().PeFonts.Label.Bold = True
            GetPepcoControl().PeFonts.FontSize = FontSize.Medium
            GetPepcoControl().PeSpecial.DpiX = 600
            GetPepcoControl().PeSpecial.DpiY = 600
            GetPepcoControl().PeConfigure.RenderEngine = CType(2, RenderEngine)
            GetPepcoControl().PeConfigure.AntiAliasText = True
            GetPepcoControl().PeConfigure.AntiAliasGraphics = True
            ' A first image reset is done partway through the styling, and the colour settings
            ' that follow override the gradient mode and quick style set above it.
            GetPepcoControl().PeFunction.ReinitializeResetImage()
            GetPepcoControl().PeColor.BitmapGradientMode = False
            GetPepcoControl().PeColor.QuickStyle = QuickStyle.MediumInset
            GetPepcoControl().PeColor.Desk = Color.FromArgb(255, 102, 153, 255)
            GetPepcoControl().PeColor.GraphBackground = Color.FromArgb(255, 102, 153, 255)
            GetPepcoControl().PeColor.GraphForeground = Color.FromArgb(255, 255, 255, 255)
            GetPepcoControl().PeColor.Text = Color.FromArgb(255, 255, 255, 255)
            ' The form's background is set to the same RGB(102, 153, 255) as the chart's desk and
            ' graph background, so the chart blends into the form.
            BackColor = ColorTranslator.FromOle(RGB(102, 153, 255))
            GetPepcoControl().PeFonts.SizeTitleCntl = 0.8
            GetPepcoControl().PeFonts.FontSize = FontSize.Large
            GetPepcoControl().PeUserInterface.Dialog.ExportTypeDef = CType(2, ExportTypeDef)
            GetPepcoControl().PeConfigure.ImageAdjustLeft = 100
            GetPepcoControl().PeConfigure.ImageAdjustRight = 100
            GetPepcoControl().PeConfigure.ImageAdjustBottom = 100
            Cursor.Current = Cursors.Default
            GetPegoControl().Visible = False
            GetPesgoControl().Visible = False
            ' A final reinitialize and image reset is done after all properties are set, so the
            ' pie is redrawn with them just before it is shown.
            GetPepcoControl().PeFunction.Reinitialize()
            GetPepcoControl().PeFunction.ReinitializeResetImage()
            GetPepcoControl().Visible = True
            Text = UCase(Trim(AppState.Messages(34)))
        End If
    End Sub


    ''' <summary>
    ''' Draws the merge tree as line annotations over an invisible one-subset
    ''' chart, with one x position per item.
    ''' </summary>
    Private Sub LoadDetailChart()
        Dim sx() As String
        Dim s As String
        Dim i, j, k, l, prs, nMax As Integer
        ' sx, xtem and ytem are indexed from 1 to ItemCount, and index 0 is never used.
        ReDim sx(AppState.ItemCount)
        ChartConfigurator.BuildLinkTables()
        GetPegoControl().Top = 1
        GetPegoControl().PeFunction.Reinitialize()
        GetPegoControl().PeFunction.ReinitializeResetImage()
        GetPegoControl().PeFunction.Reset()
        GetPegoControl().Visible = False
        GetPepcoControl().Visible = False
        GetPegoControl().PeData.Subsets = 1
        GetPegoControl().PeData.Points = AppState.ItemCount
        Dim xtem() As Double
        ReDim xtem(AppState.ItemCount)
        ' xtem(i) holds the height where merge i's left branch starts. Every branch starts at 0
        ' until a later step raises it.
        For i = 1 To AppState.ItemCount
            xtem(i) = 0
        Next
        GetPegoControl().PeString.SubsetLabels(0) = String.Empty
        AppState.ProbePath = StringLookup.GetText(858584486)
        Dim mydata As DataTable = AppState.RunQuery(AppState.ProbePath)
        Dim np = mydata.Rows.Count - 1
        Dim maxy As Object = Nothing
        ' The y-axis maximum is the sum of the first two columns of the last row. With no rows,
        ' maxy stays Nothing and ManualMaxY is not set below.
        If np >= 0 Then maxy = mydata.Rows(np)(0) + mydata.Rows(np)(1)
        mydata.Dispose()
        AppState.ProbePath = StringLookup.GetText(858584128)
        AppState.ProbeLength = 0
        ' CountRows returns the number of merge steps n through ProbeLength. ttem(i) = i places
        ' merge i at height i, so merges stack 1, 2, ..., n.
        AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
        Dim n As Integer = AppState.ProbeLength
        Dim ttem() As Double
        ReDim ttem(n)
        For i = 1 To n
            ttem(i) = i
        Next
        For i = 1 To AppState.ItemCount
            Dim sx2 As String = Nothing
            ' Codes below 10 get a different leading text than codes 10 and above before the
            ' number is appended.
            If AppState.ItemCodes(i) < 10 Then
                sx2 = StringLookup.GetText(858374393) & Trim(Str(AppState.ItemCodes(i)))
            Else
                sx2 = StringLookup.GetText(858287121) & Trim(Str(AppState.ItemCodes(i)))
            End If
            sx(i) = sx2
            GetPegoControl().PeString.PointLabels(i - 1) = sx2
            ' Each point's Y is set to n, which makes the y range reach the top merge height. The
            ' data itself is not seen, because subset colour 0 is fully transparent (alpha 0).
            GetPegoControl().PeData.Y(0, i - 1) = n
        Next
        GetPegoControl().PeGrid.Configure.TargetPointsToTable = 50
        prs = nMax
        s = StringLookup.GetText(858433483)
        ChartConfigurator.ApplyChartDefaults(GetPegoControl())
        GetPegoControl().Visible = True
        GetPegoControl().PeFunction.Reinitialize()
        GetPegoControl().PePlot.Method = CType(18, GraphPlottingMethod)
        GetPegoControl().PeLegend.Style = LegendStyle.OneLine
        GetPegoControl().PeLegend.Location = LegendLocation.Top
        GetPegoControl().PeConfigure.ImageAdjustBottom = 50
        GetPegoControl().PeString.XAxisLabel = StringLookup.GetText(858397869)
        GetPegoControl().PeString.YAxisLabel = StringLookup.GetText(858397869)
        GetPegoControl().PeColor.QuickStyle = QuickStyle.MediumInset
        GetPegoControl().PeConfigure.BorderTypes = CType(4, TABorder)
        GetPegoControl().PeColor.SubsetColors(0) = Color.FromArgb(0, 0, 0, 0)
        If maxy IsNot Nothing Then GetPegoControl().PeGrid.Configure.ManualMaxY = maxy
        Cursor.Current = Cursors.Default
        ' esit(k, 1) and esit(k, 2) are the item codes joined at merge k.
        Dim esit(n, 2) As Integer
        AppState.ProbePath = StringLookup.GetText(858584072)
        Dim mydata2 As DataTable = AppState.RunQuery(AppState.ProbePath)
        Dim li = mydata2.Rows.Count
        Dim o As Long = mydata2.Rows.Count - 1
        ' The rows are copied in reverse, so the last query row becomes merge 1. With three rows,
        ' esit(1) is row 2, esit(2) is row 1 and esit(3) is row 0.
        For i = 1 To li
            esit(i, 1) = mydata2.Rows(o)(0)
            esit(i, 2) = mydata2.Rows(o)(1)
            o -= 1
        Next
        ' The final merge n is always set to join codes 1 and 2, whatever the query returned for
        ' it.
        esit(n, 1) = 1
        esit(n, 2) = 2
        Dim est(n, 2) As Double
        i = 0
        k = 0
        l = 0
        ' Each code is turned into its 1-based x position among AppState.ItemCodes. If a code
        ' appears more than once, the later position wins. A code that is not found stays at
        ' position 0.
        For i = 1 To AppState.ItemCount
            For k = 1 To n
                For l = 1 To 2
                    If AppState.ItemCodes(i) = esit(k, l) Then
                        est(k, l) = i
                    End If
                Next
            Next
        Next
        Dim ytem() As Double
        ReDim ytem(AppState.ItemCount)
        For i = 1 To AppState.ItemCount
            ytem(i) = 0
        Next
        Dim pedAnnIndex As Integer = 0
        ' Each merge adds four annotations that trace a bracket. It rises from the left position's
        ' base height to height ttem(i), crosses to the right position, and drops to that
        ' position's base height. pedAnnIndex grows by 4 per merge, so 4n annotations are used in
        ' total.
        For i = 1 To n
            GetPegoControl().PeAnnotation.Graph.X(pedAnnIndex) = est(i, 1)
            GetPegoControl().PeAnnotation.Graph.Y(pedAnnIndex) = xtem(i)
            GetPegoControl().PeAnnotation.Graph.Type(pedAnnIndex) = 43
            GetPegoControl().PeAnnotation.Graph.Color(pedAnnIndex) = Color.FromArgb(255, 0, 0, 255)
            pedAnnIndex += 1
            GetPegoControl().PeAnnotation.Graph.Show = True
            GetPegoControl().PeAnnotation.Graph.X(pedAnnIndex) = est(i, 1)
            GetPegoControl().PeAnnotation.Graph.Y(pedAnnIndex) = ttem(i)
            GetPegoControl().PeAnnotation.Graph.Type(pedAnnIndex) = 45
            GetPegoControl().PeAnnotation.Graph.Color(pedAnnIndex) = Color.FromArgb(255, 0, 0, 255)
            GetPegoControl().PeAnnotation.Graph.Show = True
            pedAnnIndex += 1
            GetPegoControl().PeAnnotation.Graph.Show = True
            GetPegoControl().PeAnnotation.Graph.X(pedAnnIndex) = est(i, 2)
            GetPegoControl().PeAnnotation.Graph.Y(pedAnnIndex) = ttem(i)
            GetPegoControl().PeAnnotation.Graph.Type(pedAnnIndex) = 45
            GetPegoControl().PeAnnotation.Graph.Color(pedAnnIndex) = Color.FromArgb(255, 0, 0, 255)
            GetPegoControl().PeAnnotation.Graph.Show = True
            pedAnnIndex += 1
            GetPegoControl().PeAnnotation.Graph.Show = True
            GetPegoControl().PeAnnotation.Graph.X(pedAnnIndex) = est(i, 2)
            GetPegoControl().PeAnnotation.Graph.Y(pedAnnIndex) = ytem(i)
            GetPegoControl().PeAnnotation.Graph.Type(pedAnnIndex) = 45
            GetPegoControl().PeAnnotation.Graph.Color(pedAnnIndex) = Color.FromArgb(255, 0, 0, 255)
            GetPegoControl().PeAnnotation.Graph.Show = True
            pedAnnIndex += 1
            GetPegoControl().PeAnnotation.Graph.Show = True
            GetPegoControl().PeAnnotation.InFront = True
            ' The left position stands for the cluster just formed. Any later merge that refers to
            ' it is moved to the midpoint of this bracket, and its base is raised to this merge's
            ' height. For example, if merge 1 joins positions 2 and 5, a later side at position 2
            ' is moved to 3.5 and starts at height 1.
            Dim eqe As Object = est(i, 1)
            For j = i + 1 To n
                If est(j, 1) = eqe Then
                    est(j, 1) = (est(i, 1) + est(i, 2)) / 2
                    xtem(j) = ttem(i)
                End If
                If est(j, 2) = eqe Then
                    est(j, 2) = (est(i, 1) + est(i, 2)) / 2
                    ytem(j) = ttem(i)
                End If
            Next
        Next
        GetPegoControl().PeAnnotation.Graph.Show = True
        GetPegoControl().PeAnnotation.InFront = True
        GetPegoControl().PeGrid.LineControl = GridLineControl.None
        GetPegoControl().PePlot.DataShadows = DataShadows.None
        Text = AppState.Messages(350)
        GetPegoControl().PeAnnotation.Graph.Show = True
        GetPegoControl().PeAnnotation.InFront = True
        GetPegoControl().PeColor.Text = Color.FromArgb(255, 0, 0, 255)
        ' Font size steps down once there are more than 20 merges, to fit the labels.
        If n <= 20 Then
            GetPegoControl().PeFont.FontSize = FontSize.Medium
        Else
            GetPegoControl().PeFont.FontSize = FontSize.Small
        End If
        GetPegoControl().PeFont.Label.Bold = False
        GetPegoControl().PeFont.Label.Italic = False
        GetPegoControl().PeFont.Label.Font = StringLookup.GetText(858395664)
        GetPegoControl().PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
        GetPegoControl().PeGrid.Option.ShowYAxis = ShowAxis.Empty
        GetPegoControl().PeString.MainTitle = String.Empty
        GetPegoControl().PeUserInterface.Dialog.PlotCustomization = False
        GetPegoControl().PeUserInterface.Menu.DataShadow = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.GraphPlusTable = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.GridLine = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.QuickStyle = MenuControl.Hide
        GetPegoControl().PeUserInterface.Allow.Zooming = AllowZooming.None
        GetPegoControl().PeUserInterface.Allow.Customization = False
        GetPegoControl().PeUserInterface.Menu.ViewingStyle = MenuControl.Hide
        GetPegoControl().PeConfigure.BorderTypes = CType(2, TABorder)
        GetPieButton().Visible = False
        GetHistoButton().Visible = False
        ShortHelp.Visible = False
        ' ItemCodes(1) is set to 6 when AnalysisMode is below 8 or exactly 10, and to 0 otherwise.
        ' For example, mode 9 gives 0. This happens after the tree is drawn, so it only affects
        ' later readers of ItemCodes.
        AppState.ItemCodes(1) = 6
        If AppState.AnalysisMode < 8 Or AppState.AnalysisMode = 10 Then
            AppState.ItemCodes(1) = 6
        Else
            AppState.ItemCodes(1) = 0
        End If
        ' The form and the chart desk are both set to white, so the tree sits on a plain
        ' background.
        BackColor = ColorTranslator.FromOle(RGB(255, 255, 255))
        GetPegoControl().PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        GetPegoControl().PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
        ' ResizeGraphs is called with this form as the sender and an empty EventArgs, to lay out
        ' the control before it is shown and refreshed.
        ResizeGraphs(Me, New System.EventArgs)
        GetHistoButton().Visible = False
        GetPieButton().Visible = False
        GetAggregaButton().Visible = False
        GetPegoControl().Visible = True
        GetPegoControl().Refresh()
    End Sub

#End Region

End Class
