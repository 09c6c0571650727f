' Builds a radial "neighbour" chart for the active term and redraws the main graph when data
' changes. LoadChart2 takes the term from AppState.ekz(4), or from the selected grid row, and runs
' count and scalar queries on it. It then resolves the term against a pattern table, places up to
' 20 related rows on a circle at 18° steps, normalises them and draws each one as a group of chart
' annotations. In AnalysisMode 4 it then opens an InputDialog, which may reload the grid and
' either call LoadChart2 again or call HandleActionClick2. The AppState.ekz slots carry the term
' between these steps and are cleared in a fixed order at the end. OnDataChanged drops a table and
' rebuilds through LoadGraph.
Imports System.Math
Imports Microsoft.VisualBasic.CompilerServices
Imports Gigasoft.ProEssentials.Enums

Partial Friend NotInheritable Class MainForm10
    Inherits Form

    ''' <summary>
    ''' Index 0 of the point arrays is never filled with a point; points sit at indexes
    ''' 1..pointCount so they line up with _pointLabels.
    ''' </summary>
    Private Sub LoadChart2()
        Dim xValues(), yValues() As Double
        Dim zValues() As Double
        Dim termDialog As InputDialog, gridTable As DataTable, chartMode As Short
        Dim matchCount, pointCount, lengthCount As Integer

        ' The chart size is read once so that x can later be scaled by height/width and the circle
        ' keeps its shape on a non-square chart.
        Dim zoom_W, zoom_H As Double
        zoom_W = PrimaryChart.Width
        zoom_H = PrimaryChart.Height

        _isBusy = True

        ' With no term in ekz(4), the first cell of the grid's current row becomes the term.
        If AppState.ekz(4) = String.Empty AndAlso EntryGrid.CurrentRow IsNot Nothing Then AppState.ekz(4) = EntryGrid.CurrentRow.Cells(0).Value.ToString

        ' With no term from either source the method returns before the wait cursor is set.
        If AppState.ekz(4) = String.Empty Then Exit Sub

        Cursor.Current = Cursors.WaitCursor

        Dim wrd As String = AppState.ekz(4)

        ' ReadMode 622 swaps in ekz(10) as the term and resets ReadMode to 0, so the swap applies
        ' to one call only.
        If AppState.ReadMode = 622 Then wrd = AppState.ekz(10) : AppState.ReadMode = 0

        ' Single quotes in the term are doubled, the usual escape for a quoted text literal,
        ' before the term is joined into the query text.
        AppState.ProbePath = StringTable2.GetString(858464781) + Replace(wrd, "'", "''") + StringTable2.GetString(858392976)
        AppState.ProbeCount = 0
        ' ProbeCount is zeroed and passed to CountRows, and the count is read back from it
        ' afterwards.
        AppState.CountRows(AppState.ProbePath, AppState.ProbeCount)
        matchCount = AppState.ProbeCount

        ' When nothing matches, the user sees the term in upper case, the plain graph is rebuilt
        ' through LoadGraph and the cursor is restored.
        If matchCount < 1 Then
            MsgBox(StringTable2.GetString(858464935) + UCase(wrd) + AppState.Messages(1324))
            LoadGraph()
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        AppState.ProbePath = StringTable2.GetString(858464940) + Replace(wrd, "'", "''") + StringTable2.GetString(858464908)
        Dim scalarValue As Double = 0
        AppState.ReadScalar(AppState.ProbePath, scalarValue)
        ' The scalar is boxed so that Select Case compares it with 0; a zero result ends the
        ' method here, before ekz(4) is cleared.
        Dim scalarResult As Object = scalarValue

        Select Case scalarResult
            Case 0
                Exit Sub
        End Select

        'in caso di input da IT
        AppState.ekz(4) = String.Empty
        ' ekz(4) is emptied so the loop below can use it as a "not yet matched" flag.
        AppState.ProbePath = StringTable2.GetString(858465653)
        Dim dt_patterns As DataTable = AppState.QueryTable(AppState.ProbePath)

        matchCount = dt_patterns.Rows.Count
        For _rowIndex = 0 To dt_patterns.Rows.Count - 1
            ' Each row's column 0 is passed through a Strings member chosen by name and compared
            ' with the term's length in characters. The first row that starts with the term
            ' supplies the new term from a named column and fills ekz(4), so later rows fail the
            ' second test. With And, both sides are still evaluated for every row.
            If (Strings.Left(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), New Object() {dt_patterns.Rows(_rowIndex)(0)}, Nothing, Nothing, Nothing), Len(wrd)) = wrd) And AppState.ekz(4) = String.Empty Then
                'tra i patterns scarta i sottogruppi delle 
                'parole che possono finire per coincidere col termine attivo
                wrd = dt_patterns.Rows(_rowIndex)(StringTable2.GetString(858444171))
                AppState.ekz(4) = wrd
            End If
        Next

        ' If no pattern matched, the original term is put back as the active one.
        If AppState.ekz(4) = String.Empty Then AppState.ekz(4) = wrd

        ' The term is inserted four times into this query, and its row count is read back through
        ' ProbeLength.
        AppState.ProbePath = StringTable2.GetString(858465579) + Replace(wrd, "'", "''") + StringTable2.GetString(858465561) + Replace(wrd, "'", "''") + StringTable2.GetString(858465697) + Replace(wrd, "'", "''") + StringTable2.GetString(858465671) + Replace(wrd, "'", "''") + StringTable2.GetString(858465387)
        AppState.ProbeLength = 0
        AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
        lengthCount = AppState.ProbeLength

        ' Upper bounds 50, 50 and 500 give 51, 51 and 501 elements; only indexes 1..20 of x and y
        ' are used below.
        ReDim xValues(50), yValues(50), zValues(500)

        ' All 501 label slots are cleared so that labels from an earlier call don't survive into a
        ' chart with fewer points.
        System.Array.Clear(_pointLabels, 0, 501)
        AppState.ProbePath = StringTable2.GetString(858465579) + Replace(wrd, "'", "''") + StringTable2.GetString(858465561) + Replace(wrd, "'", "''") + StringTable2.GetString(858465396) + Replace(wrd, "'", "''") + StringTable2.GetString(858465312) + Replace(wrd, "'", "''") + StringTable2.GetString(858465343) + Replace(wrd, "'", "''") + StringTable2.GetString(858465387)
        Dim neighbourTable As System.Data.DataTable = AppState.QueryTable(AppState.ProbePath)

        pointCount = neighbourTable.Rows.Count
        ' At most 20 points are drawn; 20 points × 18° is exactly one full turn of the circle.
        If pointCount > 20 Then pointCount = 20
        ' Column 1 of the first row is the reference value for the distance formula.
        AppState.TopFrequencyText = neighbourTable.Rows(0)(1)
        For _rowIndex = 0 To pointCount - 1
            _pointLabels(_rowIndex + 1) = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), New Object() {neighbourTable.Rows(_rowIndex)(0)}, Nothing, Nothing, Nothing)
            'in pratica fa 1/x per far si che il maggiore sia x cost rosso
            xValues(_rowIndex + 1) = CDbl(AppState.TopFrequencyText) * (CDbl(AppState.TopFrequencyText) / neighbourTable.Rows(_rowIndex)(1))
            ' The first row is set to the reference value directly.
            If _rowIndex = 0 Then xValues(_rowIndex + 1) = CDbl(AppState.TopFrequencyText)
        Next

        'SCALING
        Dim maxAbsX As Single, maxAbsY As Single
        Dim pointIndex As Integer
        Dim xBefore As Single
        maxAbsX = -999999
        maxAbsY = -999999

        pointIndex = 1
        ' Distance is converted to x/y at angle k·18° for point k. Example: point 5 is at 90°, so
        ' almost all of its distance goes into y.
        For _columnIndex = 1 To pointCount
            xBefore = xValues(pointIndex)
            xValues(pointIndex) = xValues(pointIndex) * Cos(_columnIndex * 18 * PI / 180)
            yValues(pointIndex) = xBefore * Sin(_columnIndex * 18 * PI / 180)
            ' The largest absolute x and y are taken before the height/width scaling below, so
            ' after normalisation x spans at most ±height/width.
            If xValues(pointIndex) <> 0 Then If Math.Abs(xValues(pointIndex)) > maxAbsX Then maxAbsX = Math.Abs(xValues(pointIndex))
            If Math.Abs(yValues(pointIndex)) <> 0 Then If Math.Abs(yValues(pointIndex)) > maxAbsY Then maxAbsY = Math.Abs(yValues(pointIndex))
            ' An exact zero becomes 0.03 so the point isn't treated as zero by the normalisation
            ' step.
            If xValues(pointIndex) = 0 Then xValues(pointIndex) = 0.03
            If yValues(pointIndex) = 0 Then yValues(pointIndex) = 0.03

            'new scaling
            xValues(pointIndex) = xValues(pointIndex) * (zoom_H / zoom_W)
            pointIndex += 1
        Next
        ' Both sign branches amount to dividing by the largest absolute value, which keeps each
        ' coordinate's sign; y ends up within ±1.
        For _rowIndex = 1 To pointCount
            If xValues(_rowIndex) <> 0 Then
                If xValues(_rowIndex) > 0 Then xValues(_rowIndex) = xValues(_rowIndex) / maxAbsX
                If xValues(_rowIndex) < 0 Then xValues(_rowIndex) = Math.Abs(xValues(_rowIndex)) / Math.Abs(maxAbsX) * -1
            End If
            If yValues(_rowIndex) <> 0 Then
                If yValues(_rowIndex) > 0 Then yValues(_rowIndex) = yValues(_rowIndex) / maxAbsY
                If yValues(_rowIndex) < 0 Then yValues(_rowIndex) = Math.Abs(yValues(_rowIndex)) / Math.Abs(maxAbsY) * -1
            End If
        Next

        'Dividing Up Datasets

        PrimaryChart.PeFunction.Reinitialize()
        ' The chart is reset before the new data is pushed in through ConfigureChart.
        PrimaryChart.PeFunction.ReinitializeResetImage()
        PrimaryChart.PeFunction.Reset()

        chartMode = 1
        _rowCount2 = pointCount
        _statusText = StringTable2.GetString(858420961)

        AppState.PrepareChart(PrimaryChart)
        ' The point arrays, labels, point count, mode 1 and status text are handed over in one
        ' call; fixed axes and formatting are applied afterwards.
        ChartConfigurator.ConfigureChart(PrimaryChart, _pointLabels, xValues, yValues, zValues, _rowCount2, chartMode, _statusText)

        ' Fixed axis limits of ±1.2 leave a 0.2 margin around the normalised unit circle.
        PrimaryChart.PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
        PrimaryChart.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax
        PrimaryChart.PeGrid.Configure.ManualMaxX = 1.2
        PrimaryChart.PeGrid.Configure.ManualMinX = -1.2

        PrimaryChart.PeGrid.Configure.ManualMaxY = 1.2
        PrimaryChart.PeGrid.Configure.ManualMinY = -1.2

        '+FORMATTING
        PrimaryChart.PeGrid.Option.ShowRYAxis = ShowAxis.Empty
        PrimaryChart.PeGrid.Option.ShowTXAxis = ShowAxis.Empty

        Dim modeLabel4, modeLabel5 As String
        modeLabel4 = UCase(AppState.Messages(1540))
        modeLabel5 = UCase(AppState.Messages(1541))

        PrimaryChart.PeString.MainTitle = UCase(AppState.ekz(4))
        ' ViewMode 1 gets a three-part subtitle; any other mode gets a two-part one.
        If AppState.ViewMode = 1 Then
            PrimaryChart.PeString.SubTitle = StringTable2.GetString(858416116) + AppState.Messages(218) + StringTable2.GetString(858397869) + AppState.Messages(1115) + StringTable2.GetString(858397869) + UCase(AppState.Messages(801))

        Else
            PrimaryChart.PeString.SubTitle = StringTable2.GetString(858416116) + AppState.Messages(218) + StringTable2.GetString(858397869) + AppState.Messages(1314)
        End If

        ' SubtitleMode 1–5 appends an upper-case label between the same two fixed strings; any
        ' other value leaves the subtitle as it is.
        Select Case AppState.SubtitleMode
            Case 1
                PrimaryChart.PeString.SubTitle += StringTable2.GetString(858417031) + UCase(AppState.Messages(328)) + StringTable2.GetString(858397353)
            Case 2
                PrimaryChart.PeString.SubTitle += StringTable2.GetString(858417031) + UCase(AppState.Messages(364)) + StringTable2.GetString(858397353)
            Case 3
                PrimaryChart.PeString.SubTitle += StringTable2.GetString(858417031) + UCase(AppState.Messages(602)) + StringTable2.GetString(858397353)

            Case 4
                PrimaryChart.PeString.SubTitle += StringTable2.GetString(858417031) + modeLabel4 + StringTable2.GetString(858397353)

            Case 5
                PrimaryChart.PeString.SubTitle += StringTable2.GetString(858417031) + modeLabel5 + StringTable2.GetString(858397353)
        End Select
        PrimaryChart.PeFont.SubTitle.Font = StringTable2.GetString(858395664)

        PrimaryChart.PeFont.SubTitle.Bold = 0

        PrimaryChart.PeFont.MainTitle.Font = StringTable2.GetString(858395664)
        PrimaryChart.PeFont.SizeTitleCntl = 0.8
        PrimaryChart.PeFont.MainTitle.Bold = 1

        'from import image
        PrimaryChart.PeGrid.Option.ShowRYAxis = ShowAxis.Empty
        PrimaryChart.PeGrid.Option.ShowTXAxis = ShowAxis.Empty

        ' A second Reinitialize applies the formatting changes made above.
        PrimaryChart.PeFunction.Reinitialize()

        PrimaryChart.PeFont.FontSize = FontSize.Small

        PrimaryChart.PeColor.BitmapGradientMode = True
        PrimaryChart.PeColor.QuickStyle = QuickStyle.LightNoBorder
        ' Desk and graph share a pale yellow; dark mode later replaces both with white.
        PrimaryChart.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 224)
        PrimaryChart.PeColor.Desk = Color.FromArgb(255, 255, 255, 224)

        PrimaryChart.PeAnnotation.Show = True
        PrimaryChart.PeFont.GraphAnnotationTextSize = 110
        PrimaryChart.PeAnnotation.InFront = True


        PrimaryChart.PeUserInterface.Menu.AnnotationControl = True
        PrimaryChart.Visible = True
        'per numerare gli annotation inseriti
        'fatto per motivi di sviluppo: se aggiungo cose non rompo le linee successive
        _annotationIndex = 0
        Dim annotationCount As Integer
        annotationCount = pointCount * 5
        ReDim _annotationTexts(annotationCount)
        For _rowIndex = 1 To pointCount

            _annotationTexts(_annotationIndex) = String.Empty
            PrimaryChart.PeAnnotation.Graph.X(_annotationIndex) = xValues(_rowIndex)
            PrimaryChart.PeAnnotation.Graph.Y(_annotationIndex) = yValues(_rowIndex)
            ' Annotation type codes are the chart control's own symbol numbers; the first entry is
            ' a semi-transparent blue symbol at the point.
            PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 5
            PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(100, 0, 0, 255)
            PrimaryChart.PeAnnotation.Graph.InFront(_annotationIndex) = 1
            _annotationIndex += 1


            ' The second entry carries the point's text at the same position, drawn in front at a
            ' smaller, bold size.
            _annotationTexts(_annotationIndex) = _pointLabels(_rowIndex)
            PrimaryChart.PeAnnotation.Graph.X(_annotationIndex) = xValues(_rowIndex)
            PrimaryChart.PeAnnotation.Graph.Y(_annotationIndex) = yValues(_rowIndex)
            PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 37
            PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(255, 0, 0, 0)
            PrimaryChart.PeAnnotation.Graph.Text(_annotationIndex) = _pointLabels(_rowIndex)
            PrimaryChart.PeAnnotation.Graph.InFront(_annotationIndex) = 2
            PrimaryChart.PeAnnotation.Graph.FontSize(_annotationIndex) = 0.9
            PrimaryChart.PeAnnotation.Graph.Bold(_annotationIndex) = True
            _annotationIndex += 1

            _annotationTexts(_annotationIndex) = String.Empty
            PrimaryChart.PeAnnotation.Graph.X(_annotationIndex) = xValues(_rowIndex)
            PrimaryChart.PeAnnotation.Graph.Y(_annotationIndex) = yValues(_rowIndex)
            ' The third entry is a red symbol with empty text at the same position.
            PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 41
            PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 255, 0, 0)
            PrimaryChart.PeAnnotation.Graph.Text(_annotationIndex) = String.Empty
            PrimaryChart.PeAnnotation.Graph.InFront(_annotationIndex) = 1
            _annotationIndex += 1

            _annotationTexts(_annotationIndex) = String.Empty
            ' The fourth entry is anchored at the origin rather than at the point.
            PrimaryChart.PeAnnotation.Graph.X(_annotationIndex) = 0
            PrimaryChart.PeAnnotation.Graph.Y(_annotationIndex) = 0
            PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 184
            PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 255, 0, 0)
            PrimaryChart.PeAnnotation.Graph.Text(_annotationIndex) = String.Empty
            PrimaryChart.PeAnnotation.Graph.InFront(_annotationIndex) = 1
            'hide last points by default

            PrimaryChart.PeAnnotation.Show = True
            PrimaryChart.PePlot.Option.GraphDataLabels = 0
            _annotationIndex += 1
            ' The slot after each group is pre-cleared; the next group or the centre title
            ' overwrites it.
            _annotationTexts(_annotationIndex) = String.Empty
        Next
        ' After the loop, _annotationIndex points to the slot after the last group, which takes
        ' the term in upper case at the centre.
        _annotationTexts(_annotationIndex) = String.Empty
        PrimaryChart.PeAnnotation.Graph.X(_annotationIndex) = 0
        PrimaryChart.PeAnnotation.Graph.Y(_annotationIndex) = 0
        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 37
        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(255, 0, 0, 255)

        PrimaryChart.PeAnnotation.Graph.Text(_annotationIndex) = UCase(AppState.ekz(4))

        PrimaryChart.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
        PrimaryChart.PeAnnotation.Graph.FontSize(_annotationIndex) = 1.3
        PrimaryChart.PeAnnotation.Graph.InFront(_annotationIndex) = 2

        PrimaryChart.PeConfigure.BorderTypes = TABorder.NoBorder
        PrimaryChart.PeColor.Text = Color.FromArgb(255, 0, 0, 0)

        ' Annotation hot spots together with Moveable let the user drag the labels on the chart.
        PrimaryChart.PeUserInterface.HotSpot.GraphAnnotation = True
        PrimaryChart.PeAnnotation.Graph.Moveable = True


        PrimaryChart.PeUserInterface.HotSpot.Data = True
        PrimaryChart.PeFont.FontSize = FontSize.Large

        PrimaryChart.PeUserInterface.Menu.ShowAnnotations = MenuControl.Hide


        PrimaryChart.Visible = True
        MoveUpButton.Enabled = True

        PrimaryChart.PeUserInterface.Dialog.PlotCustomization = False

        ' These menu entries are hidden so the user can't change plot options that the fixed
        ' layout depends on.
        PrimaryChart.PeUserInterface.Menu.DataShadow = MenuControl.Hide
        PrimaryChart.PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        PrimaryChart.PeUserInterface.Menu.IncludeDataLabels = MenuControl.Hide
        PrimaryChart.PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
        PrimaryChart.PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        PrimaryChart.PeUserInterface.Menu.GridLine = MenuControl.Hide

        PrimaryChart.PeUserInterface.Cursor.PromptTracking = False

        PrimaryChart.PeGrid.Option.ShowXAxis = ShowAxis.Empty
        PrimaryChart.PeGrid.Option.ShowYAxis = ShowAxis.Empty

        ' Dark mode overrides the pale yellow with white and again removes the border.
        If AppState.DarkModeEnabled = True Then
            PrimaryChart.PeColor.Desk = Color.White
            PrimaryChart.PeColor.GraphBackground = Color.White
            PrimaryChart.PeConfigure.BorderTypes = TABorder.NoBorder
        End If

        PrimaryChart.Refresh()
        PrimaryChart.Visible = True
        MoveUpButton.Enabled = True
        Cursor.Current = Cursors.Default

        AppState.ActionCode = 99
        AppState.ActionStep = 1

        Cursor.Current = Cursors.WaitCursor
        ' The dialog is offered only in AnalysisMode 4 outside ViewMode 1. Before it opens,
        ' ekz(10) receives the resolved term and ekz(8) a fixed marker.
        If AppState.AnalysisMode = 4 And Not AppState.ViewMode = 1 Then
            AppState.ekz(8) = StringTable2.GetString(858444829)
            AppState.ekz(10) = AppState.ekz(4)

            If AppState.ekz(10) = String.Empty Then Exit Sub

            termDialog = New InputDialog

            ' The dialog is modal, so the AppState values it sets are ready when ShowDialog
            ' returns.
            termDialog.ShowDialog()
            ' ReadMode 622 after the dialog reloads the grid with 75% and 20% column widths,
            ' leaving room for the scrollbar.
            If AppState.ReadMode = 622 Then

                AppState.ProbePath = StringTable2.GetString(858445033)
                gridTable = AppState.QueryTable(AppState.ProbePath)
                EntryGrid.DataSource = Nothing
                EntryGrid.Rows.Clear()
                EntryGrid.DataSource = gridTable
                EntryGrid.Columns(0).Width = EntryGrid.Width * 75 / 100
                EntryGrid.Columns(1).Width = EntryGrid.Width * 20 / 100
                EntryGrid.Columns().Item(0).ReadOnly = True
                EntryGrid.Columns().Item(1).ReadOnly = True
                EntryGrid.Columns().Item(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                EntryGrid.Columns().Item(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                EntryGrid.Cursor = Cursors.Hand
                ' With ReturnCode 98, ekz(12) goes into ekz(6) and LoadChart2 runs again. There,
                ' ReadMode 622 makes ekz(10) the term, as the dialog left it.
                If AppState.ReturnCode = 98 Then

                    AppState.ekz(6) = AppState.ekz(12)
                    LoadChart2()
                Else
                    HandleActionClick2(CategoryCombo, New System.EventArgs)
                End If

            End If
            ' These slots are cleared after the dialog, and again after any nested LoadChart2
            ' returns; ekz(6) takes ekz(12) before ekz(12) is cleared.
            AppState.ekz(10) = String.Empty
            AppState.ekz(6) = AppState.ekz(12)
            AppState.ekz(12) = String.Empty
            AppState.ekz(11) = String.Empty
            AppState.ekz(8) = String.Empty

        End If
        ' The dark-mode colours are applied again in case the dialog branch redrew the chart.
        If AppState.DarkModeEnabled = True Then
            PrimaryChart.PeColor.Desk = Color.White
            PrimaryChart.PeColor.GraphBackground = Color.White
            PrimaryChart.PeConfigure.BorderTypes = TABorder.NoBorder
        End If

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub OnDataChanged(ByVal sender As System.Object, ByVal args As System.EventArgs)

        ' Not True is False, so the handler exits whenever ele is False.
        If AppState.ele = Not True Then Exit Sub
        If PrimaryChart.Visible = True Then

            ' The table is dropped before ValidateSearchInputs and LoadGraph, so the rebuilt graph
            ' is drawn after the drop.
            Dim commandText As String = StringTable2.GetString(858405609)
            AppState.DropTable(commandText)
            ValidateSearchInputs()
            LoadGraph()

        End If
    End Sub
End Class
