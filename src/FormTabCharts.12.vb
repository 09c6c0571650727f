' Builds one of two charts on the form from query results and shows it while hiding the other.
' BuildSubsetChart2 turns each row's count into a percentage of the total and loads the result
' into the Pepco control. BuildRepertoireChart loads values either from a stored query or from
' MyComputeRepert into the Pego control. Both copy 1-based local arrays into 0-based chart
' indexes, reset the control before loading it, then style it and set the form's title and back
' colour. AppState.PointCount is set by the subset chart and read by the repertoire chart.
Imports Gigasoft.ProEssentials.Enums
Imports Gigasoft.ProEssentials
Partial Public Class FormTabCharts
    Inherits System.Windows.Forms.Form

#If False Then ' repeat of Pego1 and Pepco1 in FormTabCharts.vb, which are built (FormTabCharts.Controls.vb)
    Friend WithEvents PeChartSurvey As Gigasoft.ProEssentials.Pego
    Friend WithEvents PeChartExtended As Gigasoft.ProEssentials.Pepco
#End If

#Region "METHODS: Charts"

    '******************************************************************************************
    Private Sub BuildSubsetChart2()

        Dim ctrl As Integer
        Dim i, nVal As Integer
        ' Slots 1 to 50 hold the points and slot 0 is left unused; the arrays grow to the row
        ' count.
        Dim nres(50) As Double
        Dim etiq(50) As String
        Dim mdt As DataTable
        Dim val1 As Integer
        ' Single copy of the percentages, which is the array actually handed to the chart.
        Dim nValF() As Single
        Dim rgb1, rgb2, r1, r2 As System.Drawing.Color
        Dim nPntF As Integer

        ' First compute the total number of occurrences
        If AppState.ExtenUse = 5 Then
            ' An Exten of 10 selects a different query text that splices ekz(2) in three times.
            ' Single quotes in ekz(3) are doubled, the usual escape for a quote inside a SQL
            ' string literal.
            If AppState.Exten <> 10 Then
                AppState.ProbePath = StringLookup.GetString(858590221) & AppState.ekz(2) & StringLookup.GetString(858315267) & Replace(AppState.ekz(3), "'", "''") & StringLookup.GetString(858591050)
            Else
                AppState.ProbePath = StringLookup.GetString(858588820) & AppState.ekz(2) & StringLookup.GetString(858593594) & AppState.ekz(2) & StringLookup.GetString(858365385) & AppState.ekz(2) & StringLookup.GetString(858315267) & Replace(AppState.ekz(3), "'", "''") & StringLookup.GetString(858593676)
            End If
        Else
            ' Without ExtenUse 5 the query takes no parameters, and only Exten picks which text is
            ' used.
            If AppState.Exten <> 10 Then
                AppState.ProbePath = StringLookup.GetString(858590759)
            Else
                AppState.ProbePath = StringLookup.GetString(858593406)
            End If
        End If
        ' Each row is read as label in column 0 and count in column 1.
        mdt = AppState.ExecuteQuery(AppState.ProbePath)
        val1 = 0
        ' PointCount is shared state. BuildRepertoireChart later reads it to size its label array
        ' and as the grid table target, so the order the two charts are built in matters.
        AppState.PointCount = mdt.Rows.Count
        ' The arrays only grow past 50 and never shrink. For example, 60 rows give ReDim 60, which
        ' makes indexes 0 to 60 valid for slots 1 to 60.
        If AppState.PointCount > 50 Then
            ReDim nres(AppState.PointCount)
            ReDim etiq(AppState.PointCount)
        End If
        For i = 1 To AppState.PointCount
            ' Val turns a cell whose text does not begin with a number into 0, so such a row adds
            ' nothing to the total.
            val1 = val1 + Val(mdt.Rows(i - 1).Item(1))
            etiq(i) = mdt.Rows(i - 1).Item(0)

        Next i

        ' Second compute the percentages
        nVal = 0

        For i = 1 To AppState.PointCount

            nVal = Val(mdt.Rows(i - 1).Item(1))
            ' Each share is count / total * 100, formatted with a looked-up pattern and parsed
            ' back by CDbl, so it keeps that pattern's rounding. For example, counts 3 and 1 give
            ' a total of 4 and shares of 75 and 25 before formatting.
            nres(i) = CDbl(Format(nVal / val1 * 100, StringLookup.GetString(858393088)))

        Next i
        ' Sized to at least 50 so that every slot from 1 to PointCount exists.
        ReDim nValF(Math.Max(50, AppState.PointCount))
        For i = 1 To AppState.PointCount

            nValF(i) = nres(i)
        Next i
        ' When the loop ends, i is one past PointCount, so nPntF equals PointCount. With no rows
        ' the loop leaves i at 1 and nPntF at 0.
        nPntF = i - 1

        ' Now the chart:

        PeChartExtended.Visible = False
        PeChartSurvey.Visible = True
        ' Clears the data and settings left by an earlier build before the new points are loaded.
        PeChartExtended.PeFunction.Reinitialize()
        PeChartExtended.PeFunction.ReinitializeResetImage()
        PeChartExtended.PeFunction.Reset()
        PeChartSurvey.Visible = False
        PeChartExtended.Visible = False
        PeChartExtended.PeData.Subsets = 0
        PeChartExtended.PeData.Points = nPntF

        ' Assign Points Labels and Values
        ctrl = 0
        ' ctrl runs one behind i, so local slot 1 becomes chart point 0 and so on up to nPntF - 1.
        For i = 1 To nPntF

            PeChartExtended.PeString.PointLabels(ctrl) = etiq(i)


            PeChartExtended.PeData.X(0, ctrl) = nValF(i)

            ctrl = ctrl + 1
        Next

        rgb1 = System.Drawing.Color.FromArgb(255, 198, 0, 0)
        rgb2 = System.Drawing.Color.FromArgb(255, 0, 198, 0)
        r1 = System.Drawing.Color.FromArgb(255, 198, 198, 0)
        r2 = System.Drawing.Color.FromArgb(255, 0, 0, 198)
        ' Sixteen fixed colours fill indexes 0 to 15, and the first four go through the named
        ' locals.
        PeChartExtended.PeColor.SubsetColors(0) = rgb1
        PeChartExtended.PeColor.SubsetColors(1) = rgb2
        PeChartExtended.PeColor.SubsetColors(2) = r1
        PeChartExtended.PeColor.SubsetColors(3) = r2
        PeChartExtended.PeColor.SubsetColors(4) = System.Drawing.Color.FromArgb(255, 198, 0, 198)
        PeChartExtended.PeColor.SubsetColors(5) = System.Drawing.Color.FromArgb(255, 0, 198, 198)
        PeChartExtended.PeColor.SubsetColors(6) = System.Drawing.Color.FromArgb(255, 192, 192, 192)
        PeChartExtended.PeColor.SubsetColors(7) = System.Drawing.Color.FromArgb(255, 148, 0, 0)
        PeChartExtended.PeColor.SubsetColors(8) = System.Drawing.Color.FromArgb(255, 0, 148, 0)
        PeChartExtended.PeColor.SubsetColors(9) = System.Drawing.Color.FromArgb(255, 148, 148, 0)
        PeChartExtended.PeColor.SubsetColors(10) = System.Drawing.Color.FromArgb(255, 0, 148, 148)
        PeChartExtended.PeColor.SubsetColors(11) = System.Drawing.Color.FromArgb(255, 0, 122, 122)
        PeChartExtended.PeColor.SubsetColors(12) = System.Drawing.Color.FromArgb(255, 0, 100, 0)
        PeChartExtended.PeColor.SubsetColors(13) = System.Drawing.Color.FromArgb(255, 139, 0, 139)
        PeChartExtended.PeColor.SubsetColors(14) = System.Drawing.Color.FromArgb(255, 75, 0, 130)
        PeChartExtended.PeColor.SubsetColors(15) = System.Drawing.Color.FromArgb(255, 255, 215, 0)
        With PeChartExtended

            .PeString.MainTitle = StringLookup.GetString(858593457)
            .PeFonts.MainTitle.Font = StringLookup.GetString(858395664)
            .PeString.SubTitle = StringLookup.GetString(858416116) & AppState.Messages(1396) & StringLookup.GetString(858397353)


            .PeFonts.SubTitle.Font = StringLookup.GetString(858395664)

            ' Some additional optional options
            .PeUserInterface.Allow.FocalRect = False
            .PeData.Precision = DataPrecision.OneDecimal
            .PePlot.DataShadows = DataShadows.ThreeDimensional
            .PePlot.Show3DShadow = False
            .PeUserInterface.AutoExplode = CType(1, AutoExplode)
            .PeConfigure.PrepareImages = True
            .PeConfigure.CacheBmp = True
            .PeFonts.FontSize = FontSize.Medium
            .PeFonts.Fixed = True
            .PeColor.BitmapGradientMode = True
            .PeColor.QuickStyle = CType(4, QuickStyle)
            .PeString.TextShadows = CType(1, TextShadows)
            .PeFonts.MainTitle.Bold = True
            .PeFonts.SubTitle.Bold = True
            .PeFonts.Label.Bold = True
            .PeFonts.FontSize = FontSize.Medium
            .PeSpecial.DpiX = 600
            .PeSpecial.DpiY = 600
            .PeConfigure.RenderEngine = CType(2, RenderEngine)
            .PeConfigure.AntiAliasText = True
            .PeConfigure.AntiAliasGraphics = True
            ' Applies the settings made so far. The lines after it then replace the earlier
            ' BitmapGradientMode True and FontSize Medium with False and Large.
            .PeFunction.ReinitializeResetImage()
            .PeColor.BitmapGradientMode = False
            .PeColor.QuickStyle = CType(4, QuickStyle)
            .PeConfigure.ImageAdjustLeft = 100
            .PeConfigure.ImageAdjustRight = 100
            .PeConfigure.ImageAdjustBottom = 100

            .PeColor.Desk = Color.FromArgb(255, 102, 153, 255)
            .PeColor.GraphBackground = Color.FromArgb(255, 102, 153, 255)
            .PeColor.GraphForeground = Color.FromArgb(255, 255, 255, 255)
            .PeColor.Text = Color.FromArgb(255, 255, 255, 255)
            ' Gives the form the same 102,153,255 blue as the chart desk, converted from an OLE
            ' RGB value.
            Me.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(102, 153, 255))
            .PeFonts.SizeTitleCntl = 0.8F
            .PeFonts.FontSize = FontSize.Large
            .PeUserInterface.Dialog.ExportTypeDef = CType(2, Gigasoft.ProEssentials.Enums.ExportTypeDef)


        End With

        Cursor.Current = Cursors.Default
        PeChartExtended.Visible = True
        ' Redraws after the control is made visible so that the settings above appear.
        PeChartExtended.PeFunction.ReinitializeResetImage()
        Me.Text = Trim(UCase(AppState.Messages(1528)))

        AggregaButton.Visible = False


        ' The same ExtenUse = 5 test that picked the query adds the ekz(3) suffix to the title.
        ' It is done after the image refresh.
        If AppState.ExtenUse = 5 Then
            ' The suffix is appended to the title that was set inside the With block.
            PeChartExtended.PeString.MainTitle = PeChartExtended.PeString.MainTitle &
                StringLookup.GetString(858405921) & UCase(AppState.ekz(3)) & StringLookup.GetString(858405935)

        End If

        ' Only this chart sets ChartStatus; BuildRepertoireChart leaves it unchanged.
        AppState.ChartStatus = 1

    End Sub

    '******************************************************************************************
    Private Sub BuildRepertoireChart()

        Dim nPnt As Integer
        ' The repertoire view offers the histogram and pie buttons, and both views hide
        ' AggregaButton.
        AggregaButton.Visible = False
        HistoButton.Visible = True
        PieButton.Visible = True
        Dim ctrl As Integer
        Dim etiq() As String
        Dim i As Integer
        Dim nValF(50) As Single
        ' The array is sized from PointCount, which was set elsewhere. The stored-data path sizes
        ' it, and nValF, again to the rows it reads.
        ReDim etiq(AppState.PointCount)


        Cursor.Current = Cursors.WaitCursor

        Dim mdt As DataTable
        Dim qsrc1 As String = StringLookup.GetString(858426018)

        ' The stored-data path needs Lector to return true and ReembedMca to be 3. Because And
        ' does not short-circuit, Lector is called even when ReembedMca is not 3.
        If AppState.Lector(qsrc1) And AppState.ReembedMca = 3 Then
            AppState.ProbePath = StringLookup.GetString(858593417)
            mdt = AppState.ExecuteQuery(AppState.ProbePath)
            ReDim etiq(mdt.Rows.Count), nValF(mdt.Rows.Count)
            For i = 0 To mdt.Rows.Count - 1
                ' Column 3 supplies the value and column 1 the label, and row i lands in slot i +
                ' 1.
                nValF(i + 1) = mdt.Rows(i).Item(3)
                etiq(i + 1) = mdt.Rows(i).Item(1)


            Next
            ' On this path the plotted count is the number of rows just read.
            nPnt = mdt.Rows.Count

        Else
            ' On this path nPnt gets no other assignment, so the plotted count is whatever this
            ' call leaves in it, or 0 if the call does not change it.
            MyComputeRepert(nValF, etiq, nPnt)

        End If

        PeChartSurvey.Visible = False
        PeChartSurvey.PeFunction.Reinitialize()
        PeChartSurvey.PeFunction.ReinitializeResetImage()
        PeChartSurvey.PeFunction.Reset()

        PeChartExtended.Visible = False
        PeChartSurvey.Visible = False
        ' All values go into subset 0 as Y data, one point per label.
        PeChartSurvey.PeData.Subsets = 1 'one unique subset
        PeChartSurvey.PeData.Points = nPnt

        ' Assign Points Labels and Values
        ctrl = 0
        For i = 1 To nPnt
            PeChartSurvey.PeString.PointLabels(ctrl) = etiq(i)

            PeChartSurvey.PeData.Y(0, ctrl) = nValF(i)


            ctrl = ctrl + 1


        Next
        ' The control is passed as Object so that the helper can hand back a replacement in oo.
        Dim oo As Object = PeChartSurvey
        ' Storing it back moves the window's event handlers to whatever object the helper left
        ' in oo.
        AppState.CreateChartInputHistogram(oo)

        SetPegoControl(oo)
        ' Runs before the With block, so any property this call sets that the block also sets ends
        ' with the block's value.
        ChartConfigurator.ApplyChartDefaults(PeChartSurvey)

        ' Reinitializes after the data and defaults are loaded so that the block below styles the
        ' current data.
        PeChartSurvey.PeFunction.Reinitialize()

        With PeChartSurvey
            .PePlot.Method = CType(6, GraphPlottingMethod)
            .PeLegend.Style = CType(1, LegendStyle)
            .PeLegend.Location = CType(0, LegendLocation)
            .PeConfigure.ImageAdjustBottom = 50
            .PeColor.QuickStyle = CType(4, QuickStyle)
            ' Uses PointCount from the last subset-chart build, which can differ from nPnt on
            ' either data path.
            .PeGrid.Configure.TargetPointsToTable = AppState.PointCount
            .PeGrid.LineControl = CType(3, GridLineControl)
            .PeGrid.InFront = False
            ' Redraws part-way through. The titles, fonts and menu settings that follow are shown
            ' by the final redraw after the block.
            .PeFunction.ReinitializeResetImage()


            .PeUserInterface.HotSpot.Point = True
            .PeString.MainTitle = StringLookup.GetString(858590469)
            .PeFont.MainTitle.Font = StringLookup.GetString(858395664)
            .PeString.SubTitle = StringLookup.GetString(858416116) & AppState.Messages(1396) & StringLookup.GetString(858397353)


            .PeFont.SubTitle.Font = StringLookup.GetString(858395664)
            .PePlot.Option.GradientBars = 15
            .PePlot.DataShadows = DataShadows.ThreeDimensional




            .PeFont.MainTitle.Font = StringLookup.GetString(858395664)
            .PeFont.SubTitle.Font = StringLookup.GetString(858395664)
            .PeFont.SizeTitleCntl = 0.8F

            .PeFont.MainTitle.Bold = True
            .PeUserInterface.Dialog.PlotCustomization = True


            ' Hides these menu entries so the user cannot change precision, markers, legend or the
            ' table view from the menu.
            .PeUserInterface.Menu.DataPrecision = MenuControl.Hide
            .PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
            .PeUserInterface.Menu.ShowLegend = MenuControl.Hide
            .PeUserInterface.Menu.GraphPlusTable = MenuControl.Hide

            ' Blanks the single subset label and both axis captions so that only the point labels
            ' and titles show.
            .PeString.SubsetLabels(0) = String.Empty
            .PeString.XAxisLabel = String.Empty
            .PeString.YAxisLabel = String.Empty
            .Visible = True
        End With

        Cursor.Current = Cursors.Default

        PeChartSurvey.Visible = True
        PeChartSurvey.PeFunction.ReinitializeResetImage()
        Me.Text = UCase(AppState.Messages(15))
        ' The repertoire view switches the form to white, replacing the blue set by the subset
        ' chart.
        BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 255, 255))


        ' The chart's desk and background turn white after the last redraw in this method.
        PeChartSurvey.PeColor.Desk = System.Drawing.Color.FromArgb(255, 255, 255, 255)
        PeChartSurvey.PeColor.GraphBackground = System.Drawing.Color.FromArgb(255, 255, 255, 255)

    End Sub

#End Region

End Class
