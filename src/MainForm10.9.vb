' Builds a radial bubble-style chart from database rows and resets shared application state when
' the form closes. LoadChartData first checks that a table exists and that a query returns rows.
' It then places up to 50 items on a circle, one every 18 degrees, at a radius derived from a
' column-5 value, and normalizes the coordinates. It hands the coordinates to ChartConfigurator
' and adds annotations and custom menu texts to PrimaryChart. Most state lives in AppState, whose
' probe path and length are reused for each query in turn.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports System.Reflection
Imports Gigasoft.ProEssentials
Partial Friend NotInheritable Class MainForm10
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrimaryChart As Pesgo
    Friend WithEvents SecondaryChart As Pego
    Friend WithEvents MoveUpButton As Button

    ''' <summary>
    ''' Read-only alias that returns the same PrimaryChart instance as PeFrm, so setting chart
    ''' properties through either one affects the same control.
    ''' </summary>
    Private ReadOnly Property SetPrimaryChart As Pesgo
        Get
            Return PrimaryChart
        End Get
    End Property

    Private ReadOnly Property PeFrm As Pesgo
        Get
            Return PrimaryChart
        End Get
    End Property

    ''' <summary>
    ''' Declared with bounds 0 to 500 but used 1-based: slots 1 to _displayLimit hold the plotted
    ''' items, and the "more" rows can extend up to slot 51.
    ''' </summary>
    Private _itemLabels(500) As String


    ''' <summary>
    ''' Status text handed to ChartConfigurator.ConfigureChart together with the data arrays.
    ''' </summary>
    Private _statusText As String
    ''' <summary>
    ''' Reused for two menu entries: first for custom menu text 1, then rebuilt for custom menu text
    ''' 2.
    ''' </summary>
    Private _moreMenuText As String


    ''' <summary>
    ''' Clears selections 1 to 50 and the running and chart flags so the next opening starts from a
    ''' clean AppState, then returns the main window to view.
    ''' </summary>
    Private Sub OnFormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        AppState.ActiveView = 0
        AppState.emn = 0
        AppState.IsRunning = False
        AppState.IsChartOpen = False
        For _rowIndex = 1 To 50
            AppState.Selections(_rowIndex) = String.Empty
        Next _rowIndex
        ' Dispose runs before the main window is shown, so nothing after this line may touch this
        ' form's controls.
        Call Me.Dispose()
        FormHost.Instance.MainWindow.Visible = True
        FormHost.Instance.MainWindow.ShowInTaskbar = True
    End Sub

    ''' <summary>
    ''' Runs the queries in a fixed order: an initial probe, a table existence check, the item
    ''' query, then the count comparison for the extra menu.
    ''' </summary>
    Private Sub LoadChartData()

        Dim tableFound As Short

        Dim minHeight As Double
        Dim chartWidth As Double = PrimaryChart.Width
        Dim chartHeight As Double = PrimaryChart.Height

        ' Guards against a very flat plot area: with width 1000 and height 250, the minimum is
        ' 300, so the height used for scaling becomes 600.
        minHeight = chartWidth * 30 / 100
        If chartHeight < minHeight Then
            chartHeight = chartWidth * 60 / 100
        End If

        AppState.Selections(5) = SortCombo.Text
        AppState.Selections(7) = CategoryCombo.Text

        SecondaryChart.Visible = False


        AppState.ProbePath = StringTable2.Lookup(858431695)
        AppState.ProbeLength = 0
        ' This first count only sets MoveUpButton; the button state is decided again below from
        ' the item query's capped count.
        AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
        If AppState.ProbeLength >= 10 _
        Then
            MoveUpButton.Enabled = True
        Else
            MoveUpButton.Enabled = False
        End If

        AppState.PlotType = 1
        AppState.PlotStage = 0
        ' Bounds are 0 to 50, and index 0 is never used. bubbleSizes is passed on without any
        ' values assigned to it here.
        Dim xValues(50), yValues(50), bubbleSizes(500) As Double
        DragHandleButton.Visible = True

        Dim tableName As String = StringTable2.Lookup(858418200)
        If AppState.TableExists(tableName) _
        Then
            tableFound = 1
        End If

        ' Stops silently when the table is absent, leaving the chart and the completion flags
        ' untouched.
        If tableFound < 1 _
        Then
            Windows.Forms.Cursor.Current = Cursors.Default
            Exit Sub
        End If

        AppState.ProbePath = StringTable2.Lookup(858432372)
        AppState.ProbeLength = 0
        AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
        ' An empty result shows a message naming the current selection and leaves before any array
        ' or chart is changed.
        If AppState.ProbeLength <= 0 _
        Then
            MsgBox(StringTable2.Lookup(858432451) + AppState.Selections(4) + StringTable2.Lookup(858405935), MsgBoxStyle.Exclamation, StringTable2.Lookup(858396743))
            Return
        End If
        ' Caps the item count at the array bounds: 73 rows give 50, while 12 rows give 12.
        _displayLimit = Math.Min(CInt(AppState.ProbeLength), 50)

        If _displayLimit >= 10 _
        Then
            MoveUpButton.Enabled = True
        Else
            MoveUpButton.Enabled = False
        End If
        For _rowIndex = 1 To 50
            xValues(_rowIndex) = 0
            yValues(_rowIndex) = 0
            _itemLabels(_rowIndex) = String.Empty
        Next _rowIndex
        Dim itemsAdapter As New SqlDataAdapter(AppState.ProbePath, AppState.ConnectionString)
        Dim itemsTable As New DataTable
        itemsAdapter.Fill(itemsTable)

        ' The first row's column 5 becomes the reference. Each row's radius is reference ×
        ' reference / its own value: a reference of 20 and a value of 40 give 10, so larger values
        ' sit nearer the centre.
        AppState.ReferenceValue = CStr(itemsTable.Rows(0)(5))
        For _rowIndex = 1 To _displayLimit
            _itemLabels(_rowIndex) = CStr(GetType(Strings).InvokeMember(StringTable2.Lookup(858401983), BindingFlags.InvokeMethod Or BindingFlags.Public Or BindingFlags.Static, Nothing, Nothing, New Object() {itemsTable.Rows(_rowIndex - 1)(1)}))
            ' The primary chart's point click (OnHotSpotClick) reads the clicked label in _pointLabels.
            _pointLabels(_rowIndex) = _itemLabels(_rowIndex)
            xValues(_rowIndex) = CDbl(AppState.ReferenceValue) * (CDbl(AppState.ReferenceValue) / itemsTable.Rows(_rowIndex - 1)(5))
            ' The first item is placed exactly at the reference radius.
            If _rowIndex = 1 Then xValues(_rowIndex) = CDbl(AppState.ReferenceValue)
        Next _rowIndex


        ' Starts far below any magnitude so the first non-zero coordinate becomes the maximum.
        _maxScaleX = -999999
        _maxScaleY = -999999

        _plotIndex = 1
        For _columnIndex = 1 To _displayLimit
            ' Keeps the radius before xValues is overwritten, because the sine term below still
            ' needs it.
            _scaledValue = xValues(_plotIndex)
            ' Math.Cos and Math.Sin take radians, so each item's angle of _columnIndex * 18
            ' degrees is converted to radians.
            xValues(_plotIndex) = xValues(_plotIndex) * Math.Cos(_columnIndex * 18 * Math.PI / 180)
            ' Item k sits at k × 18 degrees, so 20 items complete the circle. Item 21 lands at 378
            ' degrees, the same spot as item 1.
            yValues(_plotIndex) = _scaledValue * Math.Sin(_columnIndex * 18 * Math.PI / 180)

            If xValues(_plotIndex) <> 0 Then
                ' The maxima are taken before the 0.03 substitution and before the aspect factor
                ' below, so normalized x ends up within ± height/width, not ±1.
                If Math.Abs(xValues(_plotIndex)) > _maxScaleX Then _maxScaleX = CSng((Math.Abs(xValues(_plotIndex))))
            End If

            If Math.Abs(yValues(_plotIndex)) <> 0 Then
                If Math.Abs(yValues(_plotIndex)) > _maxScaleY Then _maxScaleY = CSng((Math.Abs(yValues(_plotIndex))))
            End If

            ' A zero coordinate, mainly from a zero radius, is replaced by 0.03 so the point is
            ' not left exactly on an axis.
            If xValues(_plotIndex) = 0 Then xValues(_plotIndex) = 0.03
            If yValues(_plotIndex) = 0 Then yValues(_plotIndex) = 0.03
            ' Compresses x by the plot's height/width ratio: with width 1000 and height 600, x is
            ' multiplied by 0.6, so the circle is not stretched on a wide chart.
            xValues(_plotIndex) = xValues(_plotIndex) * (chartHeight / chartWidth)
            _plotIndex = _plotIndex + 1
        Next _columnIndex
        ' Divides each coordinate by its axis maximum. The negative branch gives the same result
        ' as a plain division, because the maxima are positive. y ends in -1 to 1.
        For _rowIndex = 1 To _displayLimit
            If xValues(_rowIndex) <> 0 Then
                If xValues(_rowIndex) > 0 Then
                    xValues(_rowIndex) = xValues(_rowIndex) / _maxScaleX
                End If
                If xValues(_rowIndex) < 0 Then
                    xValues(_rowIndex) = Math.Abs(xValues(_rowIndex)) / Math.Abs(_maxScaleX) * -1
                End If
            End If


            If yValues(_rowIndex) <> 0 Then
                If yValues(_rowIndex) > 0 Then
                    yValues(_rowIndex) = yValues(_rowIndex) / _maxScaleY
                End If
                If yValues(_rowIndex) < 0 Then
                    yValues(_rowIndex) = Math.Abs(yValues(_rowIndex)) / Math.Abs(_maxScaleY) * -1
                End If
            End If

        Next _rowIndex

        ' Clears the chart's earlier data and image so a repeated load starts fresh before
        ' ConfigureChart fills it.
        Call PrimaryChart.PeFunction.Reinitialize()
        Call PrimaryChart.PeFunction.ReinitializeResetImage()
        Call PrimaryChart.PeFunction.Reset()

        _dataMode = 1
        _rowCount2 = _displayLimit
        _statusText = StringTable2.Lookup(858420961)
        Call AppState.PrepareChart(PrimaryChart)
        Call ChartConfigurator.ConfigureChart(PrimaryChart, _itemLabels, xValues, yValues, bubbleSizes, _rowCount2, _dataMode, _statusText)

        With PrimaryChart
            .PeString.MainTitle = UCase(AppState.Selections(4))
            .PeString.SubTitle = StringTable2.Lookup(858416116) + AppState.Messages(218) + StringTable2.Lookup(858397353)
            .PeFont.SubTitle.Font = StringTable2.Lookup(858395664)
            .PeFont.MainTitle.Font = StringTable2.Lookup(858395664)
            .PeFont.SizeTitleCntl = 0.8
            ' Fixed ±1.2 limits leave a margin around the normalized points, which lie within ±1.
            .PeGrid.Configure.ManualScaleControlX = Enums.ManualScaleControl.MinMax
            .PeGrid.Configure.ManualScaleControlY = Enums.ManualScaleControl.MinMax
            .PeGrid.Configure.ManualMaxX = 1.2
            .PeGrid.Configure.ManualMinX = -1.2
            .PeGrid.Configure.ManualMaxY = 1.2
            .PeGrid.Configure.ManualMinY = -1.2
            .PeGrid.Option.ShowRYAxis = 5
            .PeGrid.Option.ShowTXAxis = 5
            .PePlot.Option.BubbleSize = 2
            .PeFont.FontSize = 0
            .PeColor.BitmapGradientMode = True
            .PeColor.QuickStyle = 3
            .PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 224)
        End With
        PrimaryChart.PeAnnotation.Show = True
        PrimaryChart.PeFont.GraphAnnotationTextSize = 110
        PrimaryChart.PeAnnotation.InFront = True

        PrimaryChart.PeUserInterface.Menu.AnnotationControl = True

        _annotationIndex = 0

        Dim annotationCount As Integer
        ' Each item uses four annotation slots and one more is needed for the title. With 3 items,
        ' the item slots are 0 to 11, the title is at 12 and the array bounds are 0 to 15.
        annotationCount = _displayLimit * 5

        ReDim _annotationTexts(annotationCount)
        ' For item k, slots 4(k−1) to 4(k−1)+3 hold a marker at the point, the bold label, a red
        ' marker at the point, and a red entry anchored at the origin. Only the label slot has
        ' text in _annotationTexts.
        For _rowIndex = 1 To _displayLimit
            _annotationTexts(_annotationIndex) = String.Empty
            PrimaryChart.PeAnnotation.Graph.X(_annotationIndex) = xValues(_rowIndex)
            PrimaryChart.PeAnnotation.Graph.Y(_annotationIndex) = yValues(_rowIndex)
            PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 5
            PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(100, 0, 0, 255)
            PrimaryChart.PeAnnotation.Graph.InFront(_annotationIndex) = 1
            _annotationIndex = _annotationIndex + 1
            _annotationTexts(_annotationIndex) = _itemLabels(_rowIndex)
            PrimaryChart.PeAnnotation.Graph.X(_annotationIndex) = xValues(_rowIndex)
            PrimaryChart.PeAnnotation.Graph.Y(_annotationIndex) = yValues(_rowIndex)
            PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 37
            PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(255, 0, 0, 0)
            PrimaryChart.PeAnnotation.Graph.Text(_annotationIndex) = _itemLabels(_rowIndex)
            PrimaryChart.PeAnnotation.Graph.InFront(_annotationIndex) = 2
            PrimaryChart.PeAnnotation.Graph.FontSize(_annotationIndex) = 0.9
            PrimaryChart.PeAnnotation.Graph.Bold(_annotationIndex) = True
            _annotationIndex = _annotationIndex + 1

            _annotationTexts(_annotationIndex) = String.Empty
            PrimaryChart.PeAnnotation.Graph.X(_annotationIndex) = xValues(_rowIndex)
            PrimaryChart.PeAnnotation.Graph.Y(_annotationIndex) = yValues(_rowIndex)
            PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 42
            PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 255, 0, 0)
            PrimaryChart.PeAnnotation.Graph.Text(_annotationIndex) = String.Empty
            PrimaryChart.PeAnnotation.Graph.InFront(_annotationIndex) = 1
            _annotationIndex = _annotationIndex + 1

            _annotationTexts(_annotationIndex) = String.Empty
            PrimaryChart.PeAnnotation.Graph.X(_annotationIndex) = 0
            PrimaryChart.PeAnnotation.Graph.Y(_annotationIndex) = 0
            PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 184
            PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 255, 0, 0)
            PrimaryChart.PeAnnotation.Graph.Text(_annotationIndex) = String.Empty
            PrimaryChart.PeAnnotation.Graph.InFront(_annotationIndex) = 1
            PrimaryChart.PePlot.Option.GraphDataLabels = False
            _annotationIndex = _annotationIndex + 1
        Next _rowIndex

        ' After the loop, _annotationIndex equals 4 × _displayLimit, the slot just past the last
        ' item, so the title annotation goes there at the origin.
        _annotationTexts(_annotationIndex) = String.Empty
        PrimaryChart.PeAnnotation.Graph.X(_annotationIndex) = 0
        PrimaryChart.PeAnnotation.Graph.Y(_annotationIndex) = 0
        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 37
        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(255, 0, 0, 255)
        PrimaryChart.PeAnnotation.Graph.Text(_annotationIndex) = UCase(AppState.Selections(4))
        PrimaryChart.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
        PrimaryChart.PeAnnotation.Graph.FontSize(_annotationIndex) = 1.3
        PrimaryChart.PeAnnotation.Graph.InFront(_annotationIndex) = 2

        PrimaryChart.PeConfigure.BorderTypes = 2

        PrimaryChart.PeColor.Text = Color.FromArgb(255, 0, 0, 0)
        ' Makes annotations clickable and draggable, so users can reposition labels.
        PrimaryChart.PeUserInterface.HotSpot.GraphAnnotation = True
        PrimaryChart.PeAnnotation.Graph.Moveable = True
        PrimaryChart.PeUserInterface.HotSpot.Data = True
        PrimaryChart.PeGrid.Option.AxisFormatX = False

        PrimaryChart.PeUserInterface.Menu.ShowTableAnnotations = 0
        PrimaryChart.PeUserInterface.Allow.UserInterface = 1
        PrimaryChart.PeUserInterface.Allow.Popup = True

        PrimaryChart.PeUserInterface.Menu.DataShadow = 0
        PrimaryChart.PeUserInterface.Menu.DataPrecision = 0
        PrimaryChart.PeUserInterface.Menu.IncludeDataLabels = 0
        PrimaryChart.PeUserInterface.Menu.MarkDataPoints = 0
        PrimaryChart.PeUserInterface.Menu.ShowLegend = 0
        PrimaryChart.PeUserInterface.Menu.GridLine = 0
        PrimaryChart.PeUserInterface.Menu.PlotMethod = 0
        PrimaryChart.PeUserInterface.Menu.AnnotationControl = False

        PrimaryChart.PeColor.Desk = Color.FromArgb(255, 255, 255, 204)
        PrimaryChart.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 204)
        ' Menu text 0 is a header followed by every plotted label, each joined with the looked-up
        ' separator.
        _currentTable = AppState.Messages(429) + StringTable2.Lookup(858397869) + LCase(AppState.Messages(601))


        For _rowIndex = 1 To _displayLimit
            _currentTable = _currentTable + StringTable2.Lookup(858410145) + _itemLabels(_rowIndex)
        Next _rowIndex
        AppState.ProbePath = StringTable2.Lookup(858432424)
        AppState.ScalarValue = 0

        ' The scalar from one query is compared below with the row count of another, to decide
        ' whether extra items exist beyond those shown.
        AppState.GetScalar(AppState.ProbePath, AppState.ScalarValue)

        _recordCountCurrent = CInt(AppState.ScalarValue)

        AppState.ProbePath = StringTable2.Lookup(858432410)
        AppState.ProbeLength = 0

        AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)

        _recordCountStored = CInt(AppState.ProbeLength)
        If _recordCountCurrent > _recordCountStored Then
            _moreMenuText = AppState.Messages(1456) + StringTable2.Lookup(858397869) + LCase(AppState.Messages(601))
            AppState.ProbePath = StringTable2.Lookup(858432062)
            Dim moreAdapter As New SqlDataAdapter(AppState.ProbePath, AppState.ConnectionString)
            Dim moreTable As New DataTable
            moreAdapter.Fill(moreTable)
            ' Extra labels go into the slots after the plotted ones. With _displayLimit 48, rows 0
            ' to 2 fill slots 49 to 51, and row 3 exits the loop.
            For _rowIndex = 0 To moreTable.Rows.Count - 1
                If _displayLimit + _rowIndex > 50 Then Exit For
                _itemLabels(_displayLimit + _rowIndex + 1) = CStr(GetType(Strings).InvokeMember(StringTable2.Lookup(858401983), BindingFlags.InvokeMethod Or BindingFlags.Public Or BindingFlags.Static, Nothing, Nothing, New Object() {moreTable.Rows(_rowIndex)(0)}))
                _moreMenuText = _moreMenuText + StringTable2.Lookup(858410145) + _itemLabels(_displayLimit + _rowIndex + 1)
            Next _rowIndex

        Else
            _moreMenuText = AppState.Messages(1456) + StringTable2.Lookup(858397869) + LCase(AppState.Messages(601))
        End If

        PrimaryChart.PeUserInterface.Menu.CustomMenuText(0) = _currentTable
        PrimaryChart.PeUserInterface.Menu.CustomMenuText(1) = _moreMenuText

        ' When there are no extra items, custom menu item 1 gets a value of 1 in its second
        ' parameter, and its text holds only the header.
        If _recordCountCurrent <= _recordCountStored Then
            PrimaryChart.PeUserInterface.Menu.CustomMenu(1, 0) = 1
        End If

        ' The earlier "more" text has already been copied into menu text 1, so the variable can be
        ' rebuilt here for menu text 2.
        _moreMenuText = AppState.Messages(1550)
        _moreMenuText = _moreMenuText + AppState.Messages(953) + StringTable2.Lookup(858410145) + AppState.Messages(744)

        PrimaryChart.PeUserInterface.Menu.CustomMenuText(2) = _moreMenuText
        PrimaryChart.PeUserInterface.Cursor.PromptTracking = False
        PrimaryChart.PeGrid.Option.ShowXAxis = 5
        PrimaryChart.PeGrid.Option.ShowYAxis = 5
        PrimaryChart.PePlot.Method = 1
        PrimaryChart.Refresh()
        ' ChartVisible starts True and is only ever set True below, so the chart is shown on
        ' every run, the first one included.
        If AppState.ChartVisible Then PrimaryChart.Visible = True Else PrimaryChart.Visible = False
        ' Dark mode overrides the pale yellow desk and background with white and refreshes a
        ' second time to apply it.
        If AppState.DarkModeEnabled Then
            PrimaryChart.PeColor.Desk = Color.White
            PrimaryChart.PeColor.GraphBackground = Color.White
            PrimaryChart.PeConfigure.BorderTypes = 2
            PrimaryChart.Refresh()
        End If
        ' These flags are set only when the whole build succeeds; the early exits above leave them
        ' unchanged.
        AppState.ChartVisible = True
        AppState.PlotStage = 9
        AppState.ChartCompleted = True

    End Sub

End Class
