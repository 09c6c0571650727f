' Builds a two-subset frequency bar chart on SecondaryChart from SQL query results and adds the
' item names to the chart's custom menus. RebuildChart hides both charts and checks an option
' flag. It then picks or prepares a query through AppState and reads up to about 20 rows of
' label/frequency pairs. It plots each frequency next to its complement and styles the chart from
' _chartType and AppState.AnalysisMode. ReloadChart sets one session text and then reruns the
' whole rebuild; RebuildChart also reads and writes form-level fields (_lag, _rowIndex,
' _itemLabels, _chartType and others) that other form code may use.
Imports Gigasoft.ProEssentials.Enums
Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class MainForm10
    Inherits Form

    ''' <summary>
    ''' Holds the text for the second custom menu entry, built only when the current record count
    ''' exceeds the stored one; on other calls it keeps its earlier value but is not applied.
    ''' </summary>
    Dim _menuText As String

    Private Sub RebuildChart()
        ' An empty sort selection falls back to the upper-cased message text, so the session text
        ' stored on the next line and the subset labels are never empty.
        If SortCombo.Text = String.Empty Then SortCombo.Text = UCase(AppState.Messages(328))
        AppState.SessionTexts(5) = SortCombo.Text
        AppState.SessionTexts(7) = CategoryCombo.Text
        Cursor.Current = Cursors.Default
        ' Both charts stay hidden on every early exit below; only SecondaryChart is shown again at
        ' the end of a full rebuild.
        Me.PrimaryChart.Visible = False
        Me.SecondaryChart.Visible = False
        Cursor.Current = Cursors.WaitCursor

        AppState.ChartMode = 2
        AppState.StatisticMode = 5

        ' The three arrays are used from index 1 to 50, so index 0 is never filled, and the chart
        ' indices are one lower.
        Dim eKK(50) As Single
        Dim eKM(50) As Single
        Dim eKI(50) As Single
        Dim eKs As Short = 0

        Dim myText As String = StringTable2.GetString(858418200)
        If AppState.CheckOption(myText) Then eKs = 1

        ' Without the option, the method leaves with the cursor restored and both charts hidden.
        If eKs < 1 Then Cursor.Current = Cursors.Default : Exit Sub
        Me.SecondaryChart.PeFunction.Reinitialize()
        Me.SecondaryChart.PeFunction.ReinitializeResetImage()
        Me.SecondaryChart.PeFunction.Reset()

        Try
            ' Chart type 2 reads from a query as it stands; other types first run a command and
            ' four SQL statements, and only the last string set becomes the query that is counted
            ' and read.
            If _chartType = 2 Then
                AppState.ProbePath = StringTable2.GetString(858432140)
            Else
                myText = StringTable2.GetString(858433009)
                AppState.RunQueryCommand(myText)
                AppState.ProbePath = StringTable2.GetString(858432963)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858432622)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858432568)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858432711)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858432653)
            End If
        Catch e As Exception
            MessageBox.Show(e.Message)
            Cursor.Current = Cursors.Default
            Exit Sub
        End Try

        AppState.ProbeLength = 0
        AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
        _lag = CInt(AppState.ProbeLength)

        ' Only results longer than 20 rows are capped, and ReservedCount is subtracted only then:
        ' 35 rows with ReservedCount 3 give 17 points, while 18 rows stay 18.
        If _lag > 20 Then _lag = 20 - AppState.ReservedCount

        '********  Three series  *************************************
        For _rowIndex = 1 To 50
            eKK(_rowIndex) = 0
            eKM(_rowIndex) = 0
            eKI(_rowIndex) = 0
            _itemLabels(_rowIndex) = String.Empty
        Next _rowIndex

        Dim adapter As SqlClient.SqlDataAdapter
        Dim myTable As DataTable
        adapter = New SqlClient.SqlDataAdapter(AppState.ProbePath, AppState.ConnectionString)
        myTable = New DataTable
        adapter.Fill(myTable)
        For _rowIndex = 1 To _lag
            ' The label is built by a late-bound call to a function of the VB Strings module,
            ' named by the table string, applied to column 0 of the row.
            _itemLabels(_rowIndex) = CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), New Object() {myTable.Rows(_rowIndex - 1)(0)}, Nothing, Nothing, Nothing))
            eKK(_rowIndex) = myTable.Rows(_rowIndex - 1)(1)        'frq 1
            ' All three arrays receive the same column-1 value, so the branches below plot
            ' identical numbers in subset 0.
            eKM(_rowIndex) = eKK(_rowIndex)
            eKI(_rowIndex) = eKK(_rowIndex)
        Next _rowIndex

        ' Two subsets with one point per row read; the point count must be set before the labels
        ' and Y values are written by index.
        Me.SecondaryChart.PeData.Subsets = 2
        Me.SecondaryChart.PeData.Points = _lag

        '*****************************************************************************************
        If _chartType = 3 Then
            Me.SecondaryChart.PeString.SubsetLabels(0) = StringTable2.GetString(858433303) _
                & UCase(AppState.Messages(322)) _
                & StringTable2.GetString(858397869) _
                & UCase(AppState.Messages(276)) _
                & StringTable2.GetString(858405921) _
                & UCase(AppState.SessionTexts(4)) _
                & StringTable2.GetString(858405935)
            Me.SecondaryChart.PeString.SubsetLabels(1) = StringTable2.GetString(858433505) _
                & UCase(AppState.Messages(276)) & UCase(AppState.Messages(1401))
        Else
            Me.SecondaryChart.PeString.SubsetLabels(0) = SortCombo.Text
            Me.SecondaryChart.PeString.SubsetLabels(1) = StringTable2.GetString(858433520) & SortCombo.Text
            If AppState.AnalysisMode = 2 Then
                Me.SecondaryChart.PeString.SubsetLabels(0) = UCase(AppState.Messages(328))
                Me.SecondaryChart.PeString.SubsetLabels(1) = StringTable2.GetString(858433520) _
                   & UCase(AppState.Messages(328)) & StringTable2.GetString(858410043) _
                   & UCase(AppState.Messages(1538)) & StringTable2.GetString(858433533) & SortCombo.Text _
                   & StringTable2.GetString(858397353)
            End If
        End If

        '*** Labels (names)
        For _rowIndex = 1 To _lag
            SecondaryChart.PeString.PointLabels(_rowIndex - 1) = _itemLabels(_rowIndex)
            ' In both branches subset 1 ends up as the complement of the frequency: a value of 0.3
            ' plots as 0.3 in subset 0 and 0.7 in subset 1.
            If _chartType = 3 Then
                SecondaryChart.PeData.Y(0, _rowIndex - 1) = eKK(_rowIndex)
                SecondaryChart.PeData.Y(1, _rowIndex - 1) = eKM(_rowIndex)
                SecondaryChart.PeData.Y(1, _rowIndex - 1) = 1 - eKI(_rowIndex)
            Else  '2 freq
                SecondaryChart.PeData.Y(0, _rowIndex - 1) = eKI(_rowIndex)
                SecondaryChart.PeData.Y(1, _rowIndex - 1) = 1 - eKI(_rowIndex)
            End If
        Next _rowIndex

        ' _rowCount2 and _statusText are form fields set here for use elsewhere in the form.
        _rowCount2 = _lag 'count rows
        _statusText = StringTable2.GetString(858433483)
        AppState.StyleChartControl(Me.SecondaryChart)
        ChartConfigurator.ApplyChartDefaults(Me.SecondaryChart)

        ' The chart is reinitialized after the shared styling helpers run, and the plot settings
        ' that follow are then applied over their defaults.
        Me.SecondaryChart.PeFunction.Reinitialize()
        Me.SecondaryChart.PeFunction.ReinitializeResetImage()
        Me.SecondaryChart.PePlot.Method = CType(18, GraphPlottingMethod)
        Me.SecondaryChart.PeLegend.Style = CType(1, LegendStyle)
        Me.SecondaryChart.PeLegend.Location = CType(0, LegendLocation)
        Me.SecondaryChart.PeConfigure.ImageAdjustBottom = 50
        Me.SecondaryChart.PeString.XAxisLabel = StringTable2.GetString(858397869)
        Me.SecondaryChart.PeString.YAxisLabel = StringTable2.GetString(858397869)
        Me.SecondaryChart.PeColor.QuickStyle = CType(4, QuickStyle)
        Me.SecondaryChart.PeGrid.LineControl = CType(3, GridLineControl)

        ' The first custom menu entry is a header followed by every plotted label, each preceded
        ' by the same separator string.
        _currentTable = AppState.Messages(429) & StringTable2.GetString(858397869) & LCase(AppState.Messages(601))
        For _rowIndex = 1 To _lag
            _currentTable = _currentTable & StringTable2.GetString(858410145) & _itemLabels(_rowIndex)
        Next _rowIndex
        Me.SecondaryChart.PeUserInterface.Menu.CustomMenuText(0) = _currentTable


        ' Two counts are compared: the record count of one query and the row count of another,
        ' which also becomes the starting slot for the extra labels.
        AppState.ProbePath = StringTable2.GetString(858432424)
        AppState.RecordCount = 0
        AppState.CountRecords(AppState.ProbePath, AppState.RecordCount)
        _recordCountCurrent = CInt(AppState.RecordCount)
        AppState.ProbePath = StringTable2.GetString(858433443)
        AppState.ProbeLength = 0
        AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
        _recordCountStored = CInt(AppState.ProbeLength)
        _displayLimit = CInt(AppState.ProbeLength)
        Try
            If _recordCountCurrent > _recordCountStored Then
                _menuText = AppState.Messages(1456) & StringTable2.GetString(858397869) & LCase(AppState.Messages(601))
                AppState.ProbePath = StringTable2.GetString(858433092)
                Dim adapter2 As SqlClient.SqlDataAdapter
                adapter2 = New SqlClient.SqlDataAdapter(AppState.ProbePath, AppState.ConnectionString)
                Dim myTable2 As DataTable
                myTable2 = New DataTable
                adapter2.Fill(myTable2)
                For _rowIndex = 0 To myTable2.Rows.Count - 1
                    ' Extra labels go after the stored ones, starting at slot _displayLimit + 1;
                    ' the loop stops once _displayLimit plus the row offset passes 50.
                    If _displayLimit + _rowIndex > 50 Then Exit For
                    _itemLabels(_displayLimit + _rowIndex + 1) = CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), New Object() {myTable2.Rows(_rowIndex)(0)}, Nothing, Nothing, Nothing))
                    _menuText = _menuText & StringTable2.GetString(858410145) & _itemLabels(_displayLimit + _rowIndex + 1)
                Next _rowIndex
            End If
        Catch ex As Data.SqlClient.SqlException
            MessageBox.Show(ex.Message)
        End Try
        ' PrimaryChart's menu gets the same label list, though that chart stays hidden in this
        ' method.
        Me.PrimaryChart.PeUserInterface.Menu.CustomMenuText(0) = _currentTable

        If _recordCountCurrent > _recordCountStored Then Me.SecondaryChart.PeUserInterface.Menu.CustomMenuText(1) = _menuText

        Me.SecondaryChart.PeUserInterface.Cursor.PromptTracking = False
        Me.SecondaryChart.PeGrid.InFront = False
        ' The annotation table is placed relative to the graph rectangle, 150 units left of its
        ' right edge and 25 below its top; the coordinates are narrowed to Int16.
        Dim myRectangle As Rectangle = Me.SecondaryChart.PeFunction.GetRectGraph()
        Dim aRTop As Int16 = myRectangle.Top
        Dim aRLeft As Int16 = myRectangle.Left
        Dim aRRight As Int16 = myRectangle.Right
        Dim aRBottom As Int16 = myRectangle.Bottom
        Me.SecondaryChart.PeAnnotation.Table.X = aRRight - 150
        Me.SecondaryChart.PeAnnotation.Table.Y = aRTop + 25
        Me.SecondaryChart.PeUserInterface.HotSpot.Point = True

        ' Chart type 2 uses red and a translucent green-yellow with a title that depends on
        ' analysis mode; other types use pink and a translucent blue with the session text alone
        ' as title.
        If _chartType = 2 Then
            Me.SecondaryChart.PeColor.SubsetColors(0) = Color.FromArgb(200, 255, 0, 0)  'rouge
            Me.SecondaryChart.PeColor.SubsetColors(1) = Color.FromArgb(100, 173, 255, 47)    'green yellow 
            'remplacer le graph titre
            If AppState.AnalysisMode = 1 Then
                Me.SecondaryChart.PeString.MainTitle = UCase(AppState.SessionTexts(4)) & StringTable2.GetString(858410043) & UCase(AppState.Messages(218)) & StringTable2.GetString(858397353)
            Else
                Me.SecondaryChart.PeString.MainTitle = UCase(AppState.SessionTexts(4)) & StringTable2.GetString(858410043) & UCase(AppState.Messages(1539)) & StringTable2.GetString(858397353)
            End If
        Else
            Me.SecondaryChart.PeColor.SubsetColors(0) = Color.FromArgb(255, 255, 0, 100)     'rose
            Me.SecondaryChart.PeColor.SubsetColors(1) = Color.FromArgb(100, 0, 100, 255)     'bleu
            Me.SecondaryChart.PeString.MainTitle = UCase(AppState.SessionTexts(4))   ' replace the graph title
        End If

        Me.SecondaryChart.PePlot.Option.GradientBars = 8
        Me.SecondaryChart.PePlot.DataShadows = CType(2, DataShadows)

        ' The Y axis is fixed to 0 to 0.999 unless the sort choice is the sixth combo item or the
        ' category equals the upper-cased message text; the last scale-control value written is 1.
        If SortCombo.Text <> SortCombo.Items(5).ToString And CategoryCombo.Text <> UCase(AppState.Messages(322)) Then
            Me.SecondaryChart.PeGrid.Configure.ManualScaleControlY = CType(2, ManualScaleControl)
            Me.SecondaryChart.PeGrid.Configure.ManualScaleControlY = CType(1, ManualScaleControl)
            Me.SecondaryChart.PeGrid.Configure.ManualMinY = 0
            Me.SecondaryChart.PeGrid.Configure.ManualMaxY = 0.999
        End If

        Me.SecondaryChart.PeFont.MainTitle.Font = StringTable2.GetString(858395664)
        Me.SecondaryChart.PeFont.MainTitle.Bold = True
        Me.SecondaryChart.PeUserInterface.Allow.Customization = True
        Me.SecondaryChart.PeUserInterface.Menu.DataPrecision = CType(0, MenuControl)
        Me.SecondaryChart.PeUserInterface.Menu.MarkDataPoints = CType(0, MenuControl)
        Me.SecondaryChart.PeUserInterface.Menu.ShowLegend = CType(0, MenuControl)
        Me.SecondaryChart.PeUserInterface.Menu.GraphPlusTable = CType(0, MenuControl)
        Me.SecondaryChart.PeColor.Desk = Color.FromArgb(255, 255, 255, 204)
        Me.SecondaryChart.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 204)
        Me.SecondaryChart.PeFont.SizeTitleCntl = 0.9F
        '********  Three series  *************************************
        Me.SecondaryChart.PeFunction.Reinitialize()
        Me.SecondaryChart.Refresh()
        ' In dark mode the desk and graph background are set to white after the refresh instead of
        ' the pale yellow set above.
        If AppState.DarkModeEnabled Then
            Me.SecondaryChart.PeColor.Desk = Color.White
            Me.SecondaryChart.PeColor.GraphBackground = Color.White
        End If
        Me.SecondaryChart.Visible = True

        Cursor.Current = Cursors.Default
        ' Runs the same command that the non-type-2 branch ran before its SQL statements, now
        ' after the chart is shown.
        myText = StringTable2.GetString(858433009)
        AppState.RunQueryCommand(myText)
    End Sub

    ''' <summary>
    ''' Sets session text 6 to a fixed string before every rebuild, so RebuildChart sees that value
    ''' each time it runs from here.
    ''' </summary>
    Private Sub ReloadChart()
        AppState.SessionTexts(6) = StringTable2.GetString(858401974)
        RebuildChart()
    End Sub
End Class
