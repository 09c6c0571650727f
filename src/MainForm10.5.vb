' Rebuilds a maximized results screen. It relabels the controls from AppState's message tables,
' loads a table into EntryGrid, and draws a ProEssentials chart for the name picked in that grid.
' ResetScreen drives the work on Resize: it fills the combos and title, then calls FillResultsGrid
' and then BuildChart. The grid's current row therefore decides which name the chart reads,
' through the shared field _selectedName. Both helpers overwrite AppState.ProbePath with the path
' of the table they load. AppState.InitFlag is raised and lowered around those two calls, and
' FormReady is set last.
Imports System.Data

Partial Friend NotInheritable Class MainForm10
    Inherits Form

    ''' <summary>
    ''' This runs on every Resize once Load has set IsInitialized, and from Load for report type 5.
    ''' It relabels the controls, reloads both tables, rebuilds the chart, maximizes this window
    ''' and minimizes the main window.
    ''' </summary>
    Private Sub ResetScreen() Handles Me.Resize
        Dim by As String
        If Not IsInitialized Then Return
        Me.ToolsContextMenu.Items(1).Enabled = False
        TitleLabel.Visible = False
        StatusLabel.Visible = False
        NewButton.Visible = False
        DeleteButton2.Visible = False
        LogoPicture.Visible = False
        AppState.Tokens(1) = String.Empty
        ' The blank assignment is overwritten at once. The title starts from Messages(1410), or
        ' from ekz(40) in special mode, and the profile part is appended to that base further
        ' down.
        Me.Text = String.Empty
        Me.Text = AppState.Messages(1410)

        Dim bvf As Boolean = AppState.IsSpecialMode
        If (bvf = True) Then
            Me.Text = AppState.ekz(40)
        End If

        HelpToolTip.SetToolTip(RefreshButton2, AppState.Messages(1112))
        HelpToolTip.SetToolTip(CancelButton, AppState.Messages(185))
        RefreshButton.Text = AppState.Messages(1419)
        OptionsGroup.Text = UCase(AppState.Messages(1432)) & StringTable2.GetString(858397869) & AppState.Messages(1427)
        HelpToolTip.SetToolTip(ResetButton, StringTable2.GetString(858405518) & AppState.Messages(1478))
        DeleteButton.Text = AppState.Messages(1433)
        DetailsGroup.Text = AppState.Messages(485)
        ' Each list is cleared before it is filled, so repeated Resize events rebuild the items
        ' instead of adding copies.
        SortComboBox.Items.Clear()
        SortComboBox.Items.Add(AppState.Messages(595) & StringTable2.GetString(858426080))
        SortComboBox.Items.Add(AppState.Messages(1309))
        SortComboBox.Items.Add(Trim(UCase(AppState.Messages(21))))
        ' The text matches the first item added above, so that entry shows as the current choice.
        SortComboBox.Text = AppState.Messages(595) & StringTable2.GetString(858426080)
        lblSelectFirstVar_Dim.Text = UCase(AppState.CurrentVariable)
        AppState.StepCounter = 0

        ' StatusText and _language are set only for UnitIndex 1 to 4; any other value keeps what
        ' they held before. This must run before the filter list is built, because StatusText
        ' becomes one of its items.
        Select Case AppState.UnitIndex

            Case 1
                HelpToolTip.SetToolTip(SaveButton, StringTable2.GetString(858430286))
                StatusText = StringTable2.GetString(858424501)
                _language = StringTable2.GetString(858430240)

            Case 2
                HelpToolTip.SetToolTip(SaveButton, StringTable2.GetString(858430252))
                StatusText = StringTable2.GetString(858424466)
                _language = StringTable2.GetString(858430212)

            Case 3
                HelpToolTip.SetToolTip(SaveButton, StringTable2.GetString(858430224))
                StatusText = StringTable2.GetString(858425189)
                _language = StringTable2.GetString(858430441)

            Case 4
                HelpToolTip.SetToolTip(SaveButton, StringTable2.GetString(858430457))
                StatusText = StringTable2.GetString(858425154)
                _language = StringTable2.GetString(858430422)

        End Select

        AppState.ekz(2) = String.Empty
        ExportButton.Text = AppState.Messages(1418)
        FilterComboBox.Items.Clear()
        FilterComboBox.Items.Add(AppState.Messages(1009) & StringTable2.GetString(858426080))
        FilterComboBox.Items.Add(AppState.Messages(315))
        ' RemoveButton's caption is the third item and is also set as the box's text below, so
        ' that item starts as the shown choice.
        FilterComboBox.Items.Add(RemoveButton.Text)
        FilterComboBox.Items.Add(StringTable2.GetString(858426093))
        by = StringTable2.GetString(858425178)

        ' StatusText is offered as a filter only when the option named by by is on.
        Dim bva As Boolean = AppState.CheckOption(by)
        If (bva = True) Then
            FilterComboBox.Items.Add(StatusText)
        End If

        FilterComboBox.Items.Add(AppState.Messages(672) & StringTable2.GetString(858426048) & AppState.Messages(1427))
        FilterComboBox.Items.Add(ButtonCaption)
        FilterComboBox.Items.Add(AppState.Messages(1654))
        FilterComboBox.Text = RemoveButton.Text
        ' Both charts stay hidden until BuildChart shows GetSecondaryChart.
        GetSecondaryChart.Visible = False
        SecondaryChart.Visible = False
        ' This second pass sets the same title, captions, counter and filter list again, replacing
        ' what the first pass set; EditButton's caption is set only here.
        Me.Text = String.Empty
        Me.Text = AppState.Messages(1410)
        Dim bvb As Boolean = AppState.IsSpecialMode
        If (bvb = True) Then
            Me.Text = AppState.ekz(40)
        End If

        HelpToolTip.SetToolTip(RefreshButton2, AppState.Messages(1112))
        HelpToolTip.SetToolTip(CancelButton, AppState.Messages(185))
        RefreshButton.Text = AppState.Messages(1419)
        OptionsGroup.Text = UCase(AppState.Messages(1432)) & StringTable2.GetString(858397869) & AppState.Messages(1427)
        HelpToolTip.SetToolTip(ResetButton, StringTable2.GetString(858405518) & AppState.Messages(1478))
        DeleteButton.Text = AppState.Messages(1433)
        lblSelectFirstVar_Dim.Text = UCase(AppState.CurrentVariable)
        EditButton.Text = UCase(AppState.Messages(1524))
        AppState.StepCounter = 0
        GetSecondaryChart.Visible = False
        SecondaryChart.Visible = False
        FilterComboBox.Items.Clear()
        FilterComboBox.Items.Add(AppState.Messages(1009) & StringTable2.GetString(858426080))
        FilterComboBox.Items.Add(AppState.Messages(315))
        FilterComboBox.Items.Add(RemoveButton.Text)
        FilterComboBox.Items.Add(StringTable2.GetString(858426093))
        by = StringTable2.GetString(858425178)

        Dim bve As Boolean = AppState.CheckOption(by)
        If (bve = True) Then
            FilterComboBox.Items.Add(StatusText)
        End If

        FilterComboBox.Items.Add(AppState.Messages(672) & StringTable2.GetString(858426048) & AppState.Messages(1427))
        FilterComboBox.Items.Add(ButtonCaption)
        FilterComboBox.Items.Add(AppState.Messages(1654))
        FilterComboBox.Text = RemoveButton.Text

        ' The title always shows the profile name. When ekz(1) equals the tested string,
        ' it also shows ekz(3).
        Dim bvg As Boolean = (Not (AppState.ekz(1) = StringTable2.GetString(858430429)))
        If (bvg = True) Then
            by = UCase(AppState.ProfileName)
            Me.Text = Me.Text & StringTable2.GetString(858405973) & UCase(AppState.Messages(324)) & StringTable2.GetString(858405921) & UCase(by) & StringTable2.GetString(858405935)

        Else
            by = UCase(AppState.ProfileName)
            Me.Text = Me.Text & StringTable2.GetString(858405973) & UCase(AppState.Messages(324)) & StringTable2.GetString(858405921) & UCase(by) & StringTable2.GetString(858405940) & UCase(AppState.Messages(979)) & StringTable2.GetString(858405921) & AppState.ekz(3) & StringTable2.GetString(858405935)
        End If

        AppState.ekz(6) = StringTable2.GetString(858392332)
        ' FillResultsGrid runs with InitFlag True and BuildChart with it False; the flag is raised
        ' again once the window is shown.
        AppState.InitFlag = True

        ' The grid must be filled first: it sets _selectedName from its current row, and
        ' BuildChart builds its table path from that name.
        FillResultsGrid()

        AppState.InitFlag = False

        BuildChart()

        ' Changing WindowState raises Resize when the size actually changes, and because
        ' IsInitialized is set, that runs this handler again.
        FormHost.Forms.MainWindow.WindowState = FormWindowState.Minimized
        WindowState = FormWindowState.Maximized
        Visible = True
        AppState.InitFlag = True
        AppState.FormReady = True

        ' From here on, both combos paint their items through DrawItem events rather than default
        ' drawing.
        FilterComboBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        SortComboBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed

        ' This runs last, after the window is maximized and visible.
        HandleFormResize(Me, New EventArgs())

    End Sub

    ''' <summary>
    ''' Loads the table for _selectedName and plots at most its first 20 rows. Each point's value is
    ''' column 2 times 100, its label is column 1, and its color comes from column 3.
    ''' </summary>
    Private Sub BuildChart()
        AppState.ChartMode = 5
        Dim bvh As String
        Dim bvj As Short
        Dim bvk As Short
        Dim bvl As Short
        Dim bvm As Short

        Dim bvn As Integer = 17
        Cursor.Current = Cursors.Default
        Cursor.Current = Cursors.WaitCursor

        ' This replaces the path FillResultsGrid stored in ProbePath.
        AppState.ProbePath = StringTable2.GetString(858430380) & _selectedName & StringTable2.GetString(858429952)

        Dim bvo As DataTable = AppState.GetTable(AppState.ProbePath)
        Dim bvp As Integer = 20

        ' bvp is the point count: the row count when it is 20 or fewer, else 20. For example, 7
        ' rows gives 7 and 35 rows gives 20.
        If (bvo.Rows.Count <= 20) Then
            bvp = bvo.Rows.Count
        End If

        GetSecondaryChart.Visible = False
        SecondaryChart.Visible = False

        GetSecondaryChart.Visible = False
        GetSecondaryChart.PeFunction.Reinitialize()
        GetSecondaryChart.PeFunction.ReinitializeResetImage()
        GetSecondaryChart.PeFunction.Reset()

        ' Slots 1 to bvp (at most 20) are used, and slot 0 stays unused. _itemLabels needs at least
        ' bvp + 1 slots too.
        Dim bvq(50) As Single
        Dim bvr(50) As Single
        Dim bvs(50) As Single
        Dim bvt As Single

        ' Blanking all 50 labels means a row with an empty column 1 gets an empty point label, not
        ' one left over from an earlier call.
        For _rowIndex = 1 To 50
            _itemLabels(_rowIndex) = String.Empty
        Next _rowIndex
        _rowIndex = 0

        ' The loop tests before its body, so no row is read when the table is empty.
        Do Until _rowIndex = bvp

            ' _rowIndex is 1-based for the arrays, so table row _rowIndex - 1 is read.
            _rowIndex = _rowIndex + 1

            ' Rows with an empty column 1 are skipped, leaving their label empty and their three
            ' values at 0.
            If (bvo.Rows(_rowIndex - 1).Item(1) <> String.Empty) Then

                _itemLabels(_rowIndex) = UCase(Trim(bvo.Rows(_rowIndex - 1).Item(1)))

                bvt = bvo.Rows(_rowIndex - 1).Item(3)
                bvq(_rowIndex) = bvt * 100

                ' Column 3 is treated as a fraction: 0.8 gives bvq 80 and bvr about 20, since
                ' Single arithmetic need not give exactly 20. bvr later picks the point color.
                bvt = 1 - bvo.Rows(_rowIndex - 1).Item(3)
                bvr(_rowIndex) = bvt * 100

                ' bvs is column 2 scaled by 100, so 0.35 becomes 35; it is the only array written
                ' to the chart's Y data.
                bvs(_rowIndex) = bvo.Rows(_rowIndex - 1).Item(2) * 100

            End If

        Loop

        ' Y values go only to subset 0. The three subset labels and colors match the three point
        ' colors chosen later.
        GetSecondaryChart.PeData.Subsets = 3
        GetSecondaryChart.PeData.Points = bvp

        GetSecondaryChart.PeString.SubsetLabels(0) = StringTable2.GetString(858430127)
        GetSecondaryChart.PeString.SubsetLabels(1) = StringTable2.GetString(858430086)
        GetSecondaryChart.PeString.SubsetLabels(2) = StringTable2.GetString(858430831)

        For _rowIndex = 1 To bvp
            ' Chart indices are 0-based, so point _rowIndex - 1 takes array slot _rowIndex.
            GetSecondaryChart.PeString.PointLabels(_rowIndex - 1) = _itemLabels(_rowIndex)

            GetSecondaryChart.PeData.Y(0, _rowIndex - 1) = bvs(_rowIndex)

        Next

        bvt = bvp
        bvh = StringTable2.GetString(858430806)

        ' These two calls run before the settings below, so later assignments to the same
        ' properties take effect over theirs.
        AppState.PrepareChart(GetSecondaryChart)
        ChartConfigurator.ApplyChartDefaults(GetSecondaryChart)

        GetSecondaryChart.PeFunction.Reinitialize()
        GetSecondaryChart.PePlot.Method = CType(18, Gigasoft.ProEssentials.Enums.GraphPlottingMethod)
        GetSecondaryChart.PeLegend.Style = CType(1, Gigasoft.ProEssentials.Enums.LegendStyle)
        GetSecondaryChart.PeLegend.Location = CType(0, Gigasoft.ProEssentials.Enums.LegendLocation)

        GetSecondaryChart.PeConfigure.ImageAdjustBottom = 50
        GetSecondaryChart.PeString.XAxisLabel = StringTable2.GetString(858397869)
        GetSecondaryChart.PeString.YAxisLabel = StringTable2.GetString(858397869)
        GetSecondaryChart.PeColor.QuickStyle = CType(4, Gigasoft.ProEssentials.Enums.QuickStyle)
        GetSecondaryChart.PeGrid.LineControl = Gigasoft.ProEssentials.Enums.GridLineControl.YAxis

        ' The custom menu text is a heading followed by every point label, each joined by the same
        ' separator string.
        bvh = AppState.Messages(429) & StringTable2.GetString(858397869) & LCase(AppState.Messages(601))

        For _rowIndex = 1 To bvp
            bvh = bvh & StringTable2.GetString(858410145) & _itemLabels(_rowIndex)
        Next

        GetSecondaryChart.PeUserInterface.Menu.CustomMenuText(0) = bvh

        SecondaryChart.PeUserInterface.Cursor.PromptTracking = False
        GetSecondaryChart.PeGrid.InFront = False
        GetSecondaryChart.PeFunction.ReinitializeResetImage()

        ' The graph rectangle is read after the image reset, and the annotation table is placed
        ' 150 left of its right edge and 25 below its top.
        Dim bvv As Rectangle = GetSecondaryChart.PeFunction.GetRectGraph

        bvj = bvv.Top
        bvk = bvv.Left
        bvm = bvv.Right
        bvl = bvv.Bottom

        GetSecondaryChart.PeAnnotation.Table.X = bvm - 150
        GetSecondaryChart.PeAnnotation.Table.Y = bvj + 25
        GetSecondaryChart.PeUserInterface.HotSpot.Point = True

        GetSecondaryChart.PeColor.SubsetColors(0) = Color.FromArgb(200, 255, 0, 0)
        GetSecondaryChart.PeColor.SubsetColors(1) = Color.FromArgb(255, 65, 105, 225)
        GetSecondaryChart.PeColor.SubsetColors(2) = Color.FromArgb(255, 192, 192, 192)

        GetSecondaryChart.PeString.MainTitle = StringTable2.GetString(858430759) & _selectedName & StringTable2.GetString(858430774)

        GetSecondaryChart.PePlot.Option.GradientBars = 8
        GetSecondaryChart.PePlot.DataShadows = CType(2, Gigasoft.ProEssentials.Enums.DataShadows)
        GetSecondaryChart.PeGrid.Configure.ManualScaleControlY = Gigasoft.ProEssentials.Enums.ManualScaleControl.Max
        GetSecondaryChart.PeGrid.Configure.ManualMaxY = 0.99
        GetSecondaryChart.PeFont.MainTitle.Font = StringTable2.GetString(858395664)
        GetSecondaryChart.PeFont.SizeTitleCntl = 0.8
        GetSecondaryChart.PeFont.MainTitle.Bold = True

        GetSecondaryChart.Visible = True

        Dim bvw As Integer = 0

        Try

            For _rowIndex = 1 To bvp

                ' Annotation index bvw starts at 0, while X uses the 1-based point number, at
                ' height 0.1.
                GetSecondaryChart.PeAnnotation.Graph.X(bvw) = _rowIndex
                GetSecondaryChart.PeAnnotation.Graph.Y(bvw) = 0.1

                ' bvr is (1 - column 3) * 100. A value of 0 gives subset 0's red, up to 25 gives
                ' subset 1's blue, and above 25 gives subset 2's silver. So column 3 of 0.9 gives
                ' 10 (blue), 0.5 gives 50 (silver), and a skipped row keeps 0 and is red.
                If bvr(_rowIndex) = 0 Then
                    GetSecondaryChart.PeColor.PointColors(0, bvw) = Color.FromArgb(200, 255, 0, 0)

                ElseIf bvr(_rowIndex) <= 25 Then
                    GetSecondaryChart.PeColor.PointColors(0, bvw) = Color.FromArgb(255, 65, 105, 225)

                Else
                    GetSecondaryChart.PeColor.PointColors(0, bvw) = Color.FromArgb(255, 192, 192, 192)
                End If

                GetSecondaryChart.PeAnnotation.Graph.Bold(bvw) = False
                GetSecondaryChart.PeAnnotation.Graph.InFront(bvw) = CType(1, Gigasoft.ProEssentials.Enums.AnnotationInFront)
                GetSecondaryChart.PeFont.GraphAnnotationTextSize = 1
                bvw = bvw + 1
                GetSecondaryChart.PeAnnotation.InFront = True
                GetSecondaryChart.PeAnnotation.Graph.Show = True

            Next

        Catch fooEx As Exception
            ' The exception text is shown in a message box, and the chart is still finished and
            ' shown below.
            MessageBox.Show(fooEx.ToString)
        End Try

        GetSecondaryChart.PeAnnotation.Graph.Show = True

        GetSecondaryChart.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
        GetSecondaryChart.PeColor.Desk = Color.FromArgb(255, 255, 255, 255)

        GetSecondaryChart.PeUserInterface.Dialog.PlotCustomization = True

        GetSecondaryChart.PeUserInterface.Menu.DataPrecision = CType(0, Gigasoft.ProEssentials.Enums.MenuControl)
        GetSecondaryChart.PeUserInterface.Menu.MarkDataPoints = CType(0, Gigasoft.ProEssentials.Enums.MenuControl)
        GetSecondaryChart.PeUserInterface.Menu.ShowLegend = CType(0, Gigasoft.ProEssentials.Enums.MenuControl)
        GetSecondaryChart.PeUserInterface.Menu.GraphPlusTable = CType(0, Gigasoft.ProEssentials.Enums.MenuControl)
        GetSecondaryChart.PeUserInterface.Dialog.PlotCustomization = False

        GetSecondaryChart.Refresh()
        GetSecondaryChart.Visible = True
        ' MoveUpButton is enabled once this chart is built, and PrimaryChart is hidden in its
        ' favor.
        MoveUpButton.Enabled = True

        Cursor.Current = Cursors.Default
        GetSecondaryChart.Visible = True
        PrimaryChart.Visible = False

    End Sub

    ''' <summary>
    ''' Picks one of two table paths, binds that table to EntryGrid, and sizes and labels its first
    ''' two columns. It then stores column 0 of the current row as _selectedName for BuildChart.
    ''' </summary>
    Private Sub FillResultsGrid()
        Dim bvx As Boolean = False
        Dim bvy As DataTable
        Dim by As String = StringTable2.GetString(858425307)
        ' The alternate table is used only when the option named by by is on and special mode is
        ' active. bvx records this choice, which decides the format and header below.
        Dim bvz As Boolean = AppState.CheckOption(by) And AppState.IsSpecialMode
        If bvz Then
            bvx = True
            AppState.ProbePath = StringTable2.GetString(858430733)
        Else
            AppState.ProbePath = StringTable2.GetString(858430867)
        End If

        bvy = AppState.GetTable(AppState.ProbePath)

        AppState.RowCount = bvy.Rows.Count

        ' The grid is unbound before Rows.Clear, since clearing the rows of a data-bound
        ' DataGridView throws; rebinding then builds rows from the new table.
        EntryGrid.DataSource = Nothing
        EntryGrid.Rows.Clear()
        EntryGrid.DataSource = bvy

        ' The table needs at least two columns. Widths are 75% and 20% of the grid width, with the
        ' Double result rounded to an Integer: a 401-pixel grid gives 301 and 80.
        EntryGrid.Columns(0).Width = EntryGrid.Width * 75 / 100
        EntryGrid.Columns(1).Width = EntryGrid.Width * 20 / 100
        ' The numeric format on column 1 applies only to the default table.
        If Not bvx Then EntryGrid.Columns(1).DefaultCellStyle.Format = StringTable2.GetString(858393336)

        EntryGrid.Columns(0).ReadOnly = True
        EntryGrid.Columns(1).ReadOnly = True

        EntryGrid.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        EntryGrid.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' Str pads a non-negative count with a leading space, so 12 rows appear as " 12" between
        ' the two header strings.
        EntryGrid.Columns(0).HeaderCell.Value = StringTable2.GetString(858430485) & Str(AppState.RowCount) & StringTable2.GetString(858397353)
        If Not bvx Then
            EntryGrid.Columns(1).HeaderCell.Value = StringTable2.GetString(858430698)
        Else
            EntryGrid.Columns(1).HeaderCell.Value = StringTable2.GetString(858430704)
        End If

        EntryGrid.Cursor = System.Windows.Forms.Cursors.Hand
        ' This needs a current row in the grid, which a grid with no rows does not have; without one,
        ' no name is selected.
        If EntryGrid.CurrentRow IsNot Nothing Then
            _selectedName = EntryGrid.CurrentRow.Cells.Item(0).Value.ToString
        Else
            _selectedName = String.Empty
        End If

    End Sub

End Class
