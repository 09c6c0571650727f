' Builds a percentage bar chart from a database query and shows it in PegoControl. The query text
' depends on AnalysisMode and LanguageGALLEFEN and is stored in AppState.ProbePath; the result
' rows give a label (column 0) and a count (column 1). Each count is turned into its percentage of
' the column total, and labels and percentages are loaded as chart points before
' ApplyChartDefaults and the styling calls. Titles are then set from Messages and UnitIndex,
' PepcoControl and AggregaButton are hidden, and the form is given a white background.
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums

Partial Class FormTabCharts
    Inherits System.Windows.Forms.Form

    Private Sub BuildPercentageChart()
        Dim IndexChi2 As Integer
        Dim i As Integer

        ' Slots are filled from index 1 and slot 0 stays unused; the arrays grow to the row count.
        Dim ChiSquare(50) As Double
        Dim LabelChi2(50) As String

        'Setting of query
        If AppState.AnalysisMode = 5 Then
            ' Language 10 uses its own query text; mode 5 builds the query around ekz(2) and
            ' ekz(3).
            If AppState.LanguageGALLEFEN <> 10 Then
                ' Single quotes in ekz(3) are doubled so the value can sit inside a quoted literal
                ' in the query; ekz(2) goes in unchanged.
                AppState.ProbePath = StringLookup.GetString(858590221) & AppState.ekz(2) & StringLookup.GetString(858315267) & Replace(AppState.ekz(3), "'", "''") & StringLookup.GetString(858591050)
            Else
                AppState.ProbePath = StringLookup.GetString(858591026) & AppState.ekz(2) & StringLookup.GetString(858315267) & Replace(AppState.ekz(3), "'", "''") & StringLookup.GetString(858590837)
            End If
        Else
            If AppState.LanguageGALLEFEN <> 10 Then
                AppState.ProbePath = StringLookup.GetString(858590759)
            Else
                AppState.ProbePath = StringLookup.GetString(858590888)
            End If
        End If

        ' METTE I DATI NEL DATABSE DA TRATTARE
        Dim tm As DataTable

        ' Columns are read by position, not by name, so the query must return label first and
        ' count second.
        tm = AppState.ODBCBuildDataSetT(AppState.ProbePath)
        Dim Freqtot As Integer = 0
        AppState.MaxTot = tm.Rows.Count
        ' ReDim without Preserve is harmless here because nothing has been stored yet; size MaxTot
        ' gives indices 0 to MaxTot, enough for slots 1 to MaxTot.
        If AppState.MaxTot > 50 Then
            ReDim ChiSquare(AppState.MaxTot)
            ReDim LabelChi2(AppState.MaxTot)
        End If
        For i = 1 To AppState.MaxTot
            ' Val returns a Double, so the running sum is rounded back to Integer on each
            ' assignment.
            Freqtot = Freqtot + Val(tm.Rows(i - 1).Item(1))
            LabelChi2(i) = tm.Rows(i - 1).Item(0)
        Next
        Dim ValueChi2 As Integer = 0
        For i = 1 To AppState.MaxTot
            ' For counts 30 and 10, Freqtot is 40 and the two points become 75 and 25. If every
            ' count is zero, 0/0 gives NaN.
            ValueChi2 = tm.Rows(i - 1).Item(1)
            ' Format returns a string that is converted back to a Double, so the format string
            ' decides how many decimals are kept.
            ChiSquare(i) = Format((ValueChi2 / Freqtot) * 100, StringLookup.GetString(858393088))
        Next

        ' Yi always has at least 51 slots, matching the minimum size of the other arrays.
        Dim Yi(Math.Max(50, AppState.MaxTot)) As Single
        For i = 1 To AppState.MaxTot
            Yi(i) = ChiSquare(i)
        Next
        ' After the loop i equals MaxTot + 1, so IndexChi2 equals the row count; with no rows it
        ' is 0 and the chart gets no points.
        IndexChi2 = i - 1

        ' INIZIA A TRATTARE i DATI PER ANALISI E poi grafici
        PegoControl.Visible = False
        PegoControl.PeFunction.Reinitialize()
        PegoControl.PeFunction.ReinitializeResetImage()
        PegoControl.PeFunction.Reset()
        PepcoControl.Visible = False
        PegoControl.Visible = False
        PegoControl.PeData.Subsets = 0
        PegoControl.PeData.Points = IndexChi2
        Dim PointIndex As Integer = 0
        ' Source slots start at 1 and chart points start at 0, so PointIndex trails i by one.
        For i = 1 To IndexChi2
            PegoControl.PeString.PointLabels(PointIndex) = LabelChi2(i)
            PegoControl.PeData.Y(0, PointIndex) = Yi(i)
            PointIndex = PointIndex + 1
        Next

        AppState.ScriviDentroGrafico(PegoControl)

        ' Runs after the data is loaded, and the settings below run after it, so any property they
        ' also set takes their value.
        ChartConfigurator.ApplyChartDefaults(PegoControl)
        PegoControl.PeFunction.Reinitialize()
        PegoControl.PePlot.Method = GraphPlottingMethod.BarStacked
        PegoControl.PeLegend.Style = LegendStyle.OneLine
        PegoControl.PeLegend.Location = LegendLocation.Top
        PegoControl.PeConfigure.ImageAdjustBottom = 50 'Recommended to allow room for X-Axis Point Labels.
        PegoControl.PeColor.QuickStyle = QuickStyle.LightNoBorder
        PegoControl.PeGrid.LineControl = GridLineControl.None
        PegoControl.PeGrid.InFront = False
        PegoControl.PeFunction.ReinitializeResetImage()
        PegoControl.PeUserInterface.HotSpot.Point = True
        '[FONT SIZE]

        PegoControl.PeString.MainTitle = StringLookup.GetString(858587455) & AppState.Messages(1396) & StringLookup.GetString(858397353)
        PegoControl.PeFont.MainTitle.Font = StringLookup.GetString(858395664)
        PegoControl.PeFont.SubTitle.Font = StringLookup.GetString(858395664)
        ' A UnitIndex outside 1 to 4 leaves SubTitle untouched by this method.
        Select Case AppState.UnitIndex
            Case 1
                PegoControl.PeString.SubTitle = StringLookup.GetString(858587413) &
                    UCase(AppState.Messages(785)) & StringLookup.GetString(858426793)
            Case 2
                PegoControl.PeString.SubTitle = StringLookup.GetString(858587631) &
                    UCase(AppState.Messages(785)) & StringLookup.GetString(858426793)
            Case 3
                PegoControl.PeString.SubTitle = StringLookup.GetString(858587585) &
                    UCase(AppState.Messages(785)) & StringLookup.GetString(858426793)
            Case 4
                PegoControl.PeString.SubTitle = StringLookup.GetString(858587609) &
                    UCase(AppState.Messages(785)) & StringLookup.GetString(858426793)
        End Select

        PegoControl.PeFont.SubTitle.Underline = True
        PegoControl.PeUserInterface.HotSpot.Title = True
        PegoControl.PePlot.Option.GradientBars = 15
        PegoControl.PePlot.DataShadows = DataShadows.ThreeDimensional


        PegoControl.PeFont.MainTitle.Font = StringLookup.GetString(858395664)
        PegoControl.PeFont.SubTitle.Font = StringLookup.GetString(858395664)
        PegoControl.PeFont.SizeTitleCntl = 0.8F
        PegoControl.PeFont.MainTitle.Bold = True
        PegoControl.PeUserInterface.Dialog.PlotCustomization = True
        PegoControl.PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        PegoControl.PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
        PegoControl.PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        PegoControl.PeUserInterface.Menu.GraphPlusTable = MenuControl.Hide
        PegoControl.PeString.SubsetLabels(0) = String.Empty
        PegoControl.PeString.XAxisLabel = String.Empty
        PegoControl.PeString.YAxisLabel = String.Empty

        PegoControl.Visible = True
        System.Windows.Forms.Cursor.Current = Cursors.Default
        PegoControl.Visible = True
        PegoControl.PeFunction.ReinitializeResetImage()

        ' The form caption is set from Messages(1528), trimmed and upper-cased.
        Text = Trim(UCase(AppState.Messages(1528)))
        AggregaButton.Visible = False
        ' Mode 5 names ekz(3) in the title, matching the query built for that mode.
        If AppState.AnalysisMode = 5 Then
            ' Appends to the title set earlier, so in mode 5 the base title is followed by ekz(3)
            ' in upper case.
            PegoControl.PeString.MainTitle = PegoControl.PeString.MainTitle & StringLookup.GetString(858474969) & UCase(AppState.ekz(3)) & StringLookup.GetString(858463844)
        End If
        ' RGB packs the colour as an OLE value, which FromOle turns into white for the form,
        ' matching the chart's desk and background.
        BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 255, 255))
        PegoControl.PeColor.Desk = System.Drawing.Color.FromArgb(255, 255, 255, 255)
        PegoControl.PeColor.GraphBackground = System.Drawing.Color.FromArgb(255, 255, 255, 255)
    End Sub

End Class
