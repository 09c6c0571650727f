' Builds a correspondence-analysis scatter chart from a table in which each row carries a category
' label, an x and y coordinate and a count. BuildChart2 first measures a probe file to get the
' case total, then loads the table, fills 1-based arrays from its rows and passes them to
' ChartConfigurator.ConfigureChart. It then decorates every point with a quadrant-coloured arrow
' annotation, widens both axis ranges and shows the scatter control in place of the other chart
' controls. ReloadCharts runs DataImportModule.ManageEventTabCharts before rebuilding.
' AppState.ProbePath is reused in turn for the measured file, the table source and, for file type
' 5, the title.
Imports Gigasoft.ProEssentials.Enums

Partial Public Class FormTabCharts
    Inherits Form

    '' Correspondence Analysis
    Private Sub BuildChart2()
        Me.Text = "Correspondence Analysis"
        AppState.ReadMode = 0
        Dim tempString() As String
        Dim mat, s As Integer
        Dim check As Short
        Dim red, green, blu, csvCases As Integer

        Const MAX_ITEMS As Integer = 300
        ' These arrays hold indices 0 to 300 and are filled from index 1; they grow below when
        ' the table has more than 300 rows.
        Dim items_coord(MAX_ITEMS) As Double
        Dim itemy_coord(MAX_ITEMS) As Double
        Dim totF(MAX_ITEMS) As Double
        Dim itemNames_label(MAX_ITEMS) As String

        ReDim tempString(50)
        For mat = 1 To 50
            tempString(mat) = String.Empty
        Next mat
        ' ProbeLength is zeroed before measuring, and csvCases takes whatever value it holds after
        ' the call; that value becomes the divisor for every frequency below.
        AppState.ProbePath = "Choose File"
        AppState.ProbeLength = 0
        AppState.MeasureProbeFile(AppState.ProbePath, AppState.ProbeLength)
        csvCases = CInt(AppState.ProbeLength)

        If AppState.Type_of_File = 5 Then
            AppState.ProbePath = StringLookup.GetString(858587522)
        Else
            AppState.ProbePath = StringLookup.GetString(858587374)
        End If

        Dim t As DataTable
        t = AppState.GetADOtable(AppState.ProbePath)
        Dim numRecCount As Integer = t.Rows.Count
        ' CShort throws an OverflowException when the table has more than 32767 rows.
        AppState.NumberOfCases = CShort(numRecCount)
        GetPegoControl().Visible = False

        ' Index 0 stays unused, so the label array must reach index numRecCount; it starts at 50
        ' and grows only when the row count exceeds that.
        If numRecCount > 50 Then
            ReDim tempString(numRecCount)
        End If

        If numRecCount > MAX_ITEMS Then
            ReDim items_coord(numRecCount)
            ReDim itemy_coord(numRecCount)
            ReDim totF(numRecCount)
        End If

        '' etichette delle categorie
        For mat = 1 To numRecCount
            ' Columns 1 to 4 hold label, x, y and count; a DBNull or non-numeric cell makes the
            ' conversion throw.
            tempString(mat) = CType(t.Rows(mat - 1).Item(1), String)
            items_coord(mat) = CType(t.Rows(mat - 1).Item(2), Single)
            itemy_coord(mat) = CType(t.Rows(mat - 1).Item(3), Single)
            ' The frequency is a share of the measured case total, e.g. a count of 30 with
            ' csvCases 120 gives 0.25.
            totF(mat) = CType(t.Rows(mat - 1).Item(4), Integer) / CDbl(csvCases)

            ' Zero coordinates move to 0.001 so that the strict quadrant tests further down always
            ' match exactly one case.
            If items_coord(mat) = 0 Then
                items_coord(mat) = 0.001
            End If

            If itemy_coord(mat) = 0 Then
                itemy_coord(mat) = 0.001
            End If
        Next mat

        Dim str As String = "Correspondence Analysis"
        AppState.ReDim_GenericNames_n_archive(str)

        check = 1
        s = numRecCount

        Dim pesgo As Object

        ' Reinitializing and resetting first keeps settings from an earlier build, as when
        ' ReloadCharts runs again, out of this chart.
        With GetPesgoControl()
            .PeFunction.Reinitialize()
            .PeFunction.ReinitializeResetImage()
            .PeFunction.Reset()
            .PeUserInterface.Dialog.Modal = False
        End With

        ' The control travels as Object through AssignManyItems and ConfigureChart and is stored
        ' back after each, so the later With block works on the configured instance.
        pesgo = GetPesgoControl()
        AppState.AssignManyItems(pesgo)
        SetPesgoControl(CType(pesgo, Gigasoft.ProEssentials.Pesgo))
        pesgo = GetPesgoControl()
        ' s passes the row count, so ConfigureChart reads only indices 1 to numRecCount of the
        ' arrays.
        ChartConfigurator.ConfigureChart(pesgo, tempString, items_coord, itemy_coord, totF, s, check, "Global")
        SetPesgoControl(CType(pesgo, Gigasoft.ProEssentials.Pesgo))

        With GetPesgoControl()
            '' inserire le freccine rosse
            .PeColor.QuickStyle = QuickStyle.LightNoBorder
            For mat = 1 To numRecCount

                ' Annotation slots are zero-based while the arrays start at 1, hence mat - 1.
                .PeAnnotation.Graph.X(mat - 1) = items_coord(mat)
                .PeAnnotation.Graph.Y(mat - 1) = itemy_coord(mat)
                .PeAnnotation.Graph.Type(mat - 1) = 37

                ' Each quadrant gets its own semi-transparent point colour: x and y positive is
                ' red with a left arrow, x positive and y negative is royal blue with a down
                ' arrow, x negative and y positive is lawn green with a left arrow, and both
                ' negative is orange with a down arrow.
                If items_coord(mat) > 0 And itemy_coord(mat) > 0 Then
                    .PeColor.PointColors(0, mat - 1) = Color.FromArgb(200, 255, 0, 0)
                    .PeAnnotation.Graph.Text(mat - 1) = ChrW(8592) & " " & tempString(mat)
                End If

                If items_coord(mat) > 0 And itemy_coord(mat) < 0 Then
                    .PeColor.PointColors(0, mat - 1) = Color.FromArgb(200, 65, 105, 225)
                    .PeAnnotation.Graph.Text(mat - 1) = ChrW(8595) & " " & tempString(mat)
                End If

                If items_coord(mat) < 0 And itemy_coord(mat) > 0 Then
                    .PeColor.PointColors(0, mat - 1) = Color.FromArgb(200, 124, 252, 0)
                    .PeAnnotation.Graph.Text(mat - 1) = ChrW(8592) & " " & tempString(mat)
                End If

                If items_coord(mat) < 0 And itemy_coord(mat) < 0 Then
                    .PeColor.PointColors(0, mat - 1) = Color.FromArgb(200, 255, 165, 0)   '' arancio
                    .PeAnnotation.Graph.Text(mat - 1) = ChrW(8595) & " " & tempString(mat)
                End If

                .PeAnnotation.Graph.Color(mat - 1) = Color.FromArgb(255, red, green, blu)
                .PeAnnotation.Graph.InFront(mat - 1) = CType(2, AnnotationInFront)
                ' The size of 90 set after the loop replaces this per-row value.
                .PeFont.GraphAnnotationTextSize = 1
                .PeAnnotation.Graph.Bold(mat - 1) = True

            Next mat

            '' Labels in blue
            .PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 255)
            .PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
            .PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
            .PePlot.Option.GraphDataLabels = False
            .PeAnnotation.Show = True
            .PeFont.GraphAnnotationTextSize = 90
            .PeAnnotation.InFront = True

            '' per modificarle
            .PeUserInterface.Menu.AnnotationControl = True
            .PePlot.Option.GraphDataLabels = False

            ' Together with the annotation menu control, this lets the user drag labels that
            ' overlap.
            .PeAnnotation.Graph.Moveable = True
            .PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)

            .PeUserInterface.HotSpot.Data = False
            .PeFont.Label.Bold = True
            ' This replaces the blue foreground set above, so black is what remains.
            .PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 0)  '' nero
            .PeUserInterface.HotSpot.GraphAnnotation = True
            ' Bubble plotting is allowed only when LemmiNormalized is set, with the method cast
            ' from 7; otherwise plain points are drawn.
            If AppState.LemmiNormalized Then
                .PePlot.Allow.Bubble = True
                .PePlot.Method = CType(7, SGraphPlottingMethod)
            Else
                .PePlot.Allow.Bubble = False
                .PePlot.Method = SGraphPlottingMethod.Point
            End If

            Dim item As String = String.Empty
            item = AppState.Messages(1444) & Chr(9) & AppState.Messages(953) & Chr(9) & AppState.Messages(744)
            .PeUserInterface.Menu.CustomMenuText(0) = item
            .PeUserInterface.HotSpot.Data = True
            ' The count is formatted with grouping and commas are then swapped for dots, e.g.
            ' 12345 becomes "12,345" and then "12.345" when the culture groups with commas.
            .PeString.MainTitle = AppState.Messages(701) & Replace(Format(AppState.NumberOfCases, "#,###,##0"), ",", ".", 1, -1, CompareMethod.Binary)

            '' correzione caratteri titolo (scompaiono le parentesi)
            .PeFont.MainTitle.Bold = False
            .PeFont.MainTitle.Font = "Verdana"
            .PeFont.SizeTitleCntl = 0.8F
            .PeFont.MainTitle.Bold = True

            .PeUserInterface.Menu.ShowLegend = MenuControl.Hide
            .PeUserInterface.Menu.DataPrecision = MenuControl.Hide
            .PeUserInterface.Dialog.PlotCustomization = False
            .PeUserInterface.Menu.IncludeDataLabels = MenuControl.Hide
            .PeUserInterface.Menu.DataShadow = MenuControl.Hide

            '' sganciare il cursore
            .PeUserInterface.Cursor.PromptTracking = False

            '' permettere la maximization
            .PeUserInterface.Allow.Maximization = True
            .Visible = True

            ' per spaziare le etichette, allargare le x ed y
            .PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax
            ' The new maximum is computed first and the minimum then subtracts a tenth of that new
            ' value, e.g. max 2 and min -1 give 2.2 and -1.22.
            .PeGrid.Configure.ManualMaxY = .PeGrid.Configure.ManualMaxY + (.PeGrid.Configure.ManualMaxY * 1 / 10)
            .PeGrid.Configure.ManualMinY = .PeGrid.Configure.ManualMinY - (.PeGrid.Configure.ManualMaxY * 1 / 10)

            .PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
            ' X is widened the same way, so the minimum margin also depends on the already
            ' enlarged maximum.
            .PeGrid.Configure.ManualMaxX = .PeGrid.Configure.ManualMaxX + (.PeGrid.Configure.ManualMaxX * 1 / 10)
            .PeGrid.Configure.ManualMinX = .PeGrid.Configure.ManualMinX - (.PeGrid.Configure.ManualMaxX * 1 / 10)

        End With

        GetHistoButton().Visible = False
        GetPieButton().Visible = False
        GetAggregaButton().Visible = False
        ShortHelp.Left = 1

        ' Only the scatter control remains visible, and the histogram, pie and aggregate buttons
        ' were hidden above.
        GetPegoControl().Visible = False
        GetPepcoControl().Visible = False
        GetPesgoControl().Visible = True

        ' For file type 5 the archive name is set again, and ProbePath is reassigned to drive
        ' ApplyProbePath instead of a file.
        If AppState.Type_of_File = 5 Then
            str = "Analisi delle Corrispondenze"
            AppState.ReDim_GenericNames_n_archive(str)
            AppState.ProbePath = "Titolo"
            AppState.ApplyProbePath(AppState.ProbePath)
        End If
    End Sub

    ''' <summary>
    ''' Runs ManageEventTabCharts with the option name before the chart is rebuilt from scratch.
    ''' </summary>
    Private Sub ReloadCharts()
        Dim option_to_be_enabled As String = "DimensionalityReduction"
        DataImportModule.ManageEventTabCharts(option_to_be_enabled)
        BuildChart2()
    End Sub

End Class
