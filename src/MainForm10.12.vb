' Two handlers on one form. LoadGraphData counts and reads rows matching the two button texts,
' caps them at 20, and plots three derived series on GetSecondaryChart. It then builds menu text,
' places the annotation table and may open InputDialog. HandleCommandClick runs when a SortCombo
' selection is committed. In ViewMode 3 it dispatches to a grid or report action; otherwise it may
' run a correspondence computation, then refills CategoryCombo and reloads data. The two share
' AppState: StateValues(5), written by LoadGraphData, makes HandleCommandClick return early when
' SortCombo shows the same text.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums

Partial Friend NotInheritable Class MainForm10
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Gets a row count first, then fills 1-based arrays from the query rows. Each row with columns
    ''' 10, 7, 4 yields 6 (col1-col3) in Xgr1, 3 (col2-col3) in Ygr1 and 4 (col3) in Ygr2. It then
    ''' configures and shows the chart.
    ''' </summary>
    Private Sub LoadGraphData()

        Dim extraMenuText As String
        Dim offset As Integer
        Dim adapter As SqlDataAdapter
        Dim labelCount As Integer
        Dim menuText As String
        Dim totalCount, groupCount As Integer
        Dim rectBottom, rectLeft, rectRight, rectTop As Short
        Dim graphRect As Rectangle
        Dim graphTable As DataTable
        Dim pointCount As Integer
        Dim groupTable As DataTable

        Cursor.Current = Cursors.WaitCursor

        ' Single quotes in each button text are doubled so they stay inside the SQL literal, for
        ' example A'B becomes A''B.
        AppState.ProbePath = "SELECT * FROM  WHERE . IN (SELECT  FROM  WHERE  = '" & Replace(NewButton.Text, "'", "''") & _
                "' AND  = '" & Replace(DeleteButton2.Text, "'", "''") & "')"
        AppState.ProbeLength = 0
        ' The count is read back from ProbeLength after the call; it is cleared to 0 just before.
        AppState.RunScalarQuery(AppState.ProbePath, AppState.ProbeLength)

        pointCount = 20

        ' Caps the plotted points at 20: a count of 35 gives 20, a count of 7 gives 7 and a count
        ' of 0 gives 0, which takes the exit below.
        If AppState.ProbeLength <= 20 Then pointCount = CInt(AppState.ProbeLength)

        ' With nothing to plot, the user is warned and both button texts and ActiveSelection are
        ' cleared, so the same empty pair is not kept as the current selection.
        If pointCount < 1 Then
            MsgBox(AppState.Messages(344), MsgBoxStyle.Exclamation, "GALLEFEN")
            NewButton.Text = String.Empty
            DeleteButton2.Text = String.Empty
            AppState.ActiveSelection = 0

            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        NewButton.Visible = False
        DeleteButton2.Visible = False
        GetSecondaryChart.Visible = False

        GetSecondaryChart.PeFunction.Reinitialize()
        GetSecondaryChart.PeFunction.ReinitializeResetImage()
        GetSecondaryChart.PeFunction.Reset()

        ' CHANGE THE MOUSE CURSOR TO WAIT STATE

        Cursor.Current = Cursors.WaitCursor

        ' Bounds of 50 give indices 0..50; only 1..50 are used, matching the 1-based _itemLabels
        ' slots.
        Dim Xgr1(50), Ygr1(50), Ygr2(50) As Single

        'NOW READ FROM THE DATABASE

        _rowIndex = 1

        ' Clears all 50 slots on every load so labels or values from an earlier, longer result do
        ' not survive. _rowIndex is a form field reused as the loop counter throughout this
        ' method.
        Do While _rowIndex <= 50

            Xgr1(_rowIndex) = 0
            Ygr1(_rowIndex) = 0
            Ygr2(_rowIndex) = 0
            _itemLabels(_rowIndex) = String.Empty

            _rowIndex += 1
        Loop

        adapter = New SqlDataAdapter(AppState.ProbePath, AppState.ConnectionString)
        graphTable = New DataTable
        adapter.Fill(graphTable)

        ' Rows(0) is read only after the count check above found at least one row. StateValues(10)
        ' keeps this first label until it is cleared after the dialog.
        AppState.StateValues(10) = CStr(UCase(graphTable.Rows(0).Item(0)))

        For _rowIndex = 0 To pointCount - 1

            _itemLabels(_rowIndex + 1) = CStr(UCase(graphTable.Rows(_rowIndex).Item(0)))

            ' Column arithmetic is late bound under Option Strict Off and narrowed to Single.
            Xgr1(_rowIndex + 1) = CSng(graphTable.Rows(_rowIndex).Item(1) - graphTable.Rows(_rowIndex).Item(3))

            Ygr1(_rowIndex + 1) = CSng(graphTable.Rows(_rowIndex).Item(2) - graphTable.Rows(_rowIndex).Item(3))

            Ygr2(_rowIndex + 1) = CSng(graphTable.Rows(_rowIndex).Item(3))

        Next

        GetSecondaryChart.Visible = False

        GetSecondaryChart.PeFunction.Reinitialize()
        GetSecondaryChart.PeFunction.ReinitializeResetImage()
        GetSecondaryChart.PeFunction.Reset()
        ' Subsets and Points must be set before any PointLabels or Y entries are assigned below.
        GetSecondaryChart.PeData.Subsets = 3
        GetSecondaryChart.PeData.Points = pointCount

        GetSecondaryChart.PeString.SubsetLabels(0) = StrDup(21, "-") & UCase(NewButton.Text)
        GetSecondaryChart.PeString.SubsetLabels(1) = StrDup(21, "-")
        GetSecondaryChart.PeString.SubsetLabels(2) = StrDup(21, "-") & UCase(DeleteButton2.Text)

        GetSecondaryChart.Visible = False

        For _rowIndex = 1 To pointCount

            GetSecondaryChart.PeString.PointLabels(_rowIndex - 1) = _itemLabels(_rowIndex)
            ' Subset order differs from the array names: subset 0 takes col1-col3, subset 1 takes
            ' col3 and subset 2 takes col2-col3. This matches the labels above, where subsets 0
            ' and 2 carry the two button texts.
            GetSecondaryChart.PeData.Y(0, _rowIndex - 1) = Xgr1(_rowIndex)
            GetSecondaryChart.PeData.Y(1, _rowIndex - 1) = Ygr2(_rowIndex)
            GetSecondaryChart.PeData.Y(2, _rowIndex - 1) = Ygr1(_rowIndex)

        Next

        labelCount = pointCount
        _statusText = StrDup(20, "-") & "cv.ekt(1306)"

        ' Shared setup runs before the chart-specific settings below, so any property both touch
        ' ends with the value set here.
        AppState.PrepareChart(GetSecondaryChart)
        ChartConfigurator.ApplyChartDefaults(GetSecondaryChart)

        GetSecondaryChart.PeFunction.Reinitialize()
        GetSecondaryChart.PeFunction.ReinitializeResetImage()

        GetSecondaryChart.PePlot.Method = CType(18, GraphPlottingMethod)

        GetSecondaryChart.PeLegend.Style = LegendStyle.OneLine
        GetSecondaryChart.PeLegend.Location = LegendLocation.Top

        GetSecondaryChart.PeConfigure.ImageAdjustBottom = 50

        GetSecondaryChart.PeString.XAxisLabel = StrDup(20, "-")
        GetSecondaryChart.PeString.YAxisLabel = StrDup(20, "-")

        GetSecondaryChart.PeColor.QuickStyle = QuickStyle.MediumInset
        GetSecondaryChart.PeColor.Desk = Color.FromArgb(255, 255, 248, 220)
        GetSecondaryChart.PeColor.GraphBackground = Color.FromArgb(255, 255, 248, 220)
        GetSecondaryChart.PeColor.GraphForeground = Color.FromArgb(255, 76, 61, 139)

        ' The first custom menu entry lists every plotted label, each preceded by a run of 21
        ' dashes.
        menuText = AppState.Messages(429) & StrDup(20, "-") & LCase(AppState.Messages(601))

        For _rowIndex = 1 To pointCount

            menuText = menuText & StrDup(21, "-") & _itemLabels(_rowIndex)

        Next

        AppState.ProbePath = "SELECT Count (*) FROM "
        AppState.ProbeLength = 0
        AppState.RunScalarQuery(AppState.ProbePath, AppState.ProbeLength)

        ' The two counts decide whether a second menu entry is built from an extra table.
        totalCount = CInt(AppState.ProbeLength)

        AppState.ProbePath = "SELECT Count (*) FROM "
        AppState.ProbeLength = 0
        AppState.RunScalarQuery(AppState.ProbePath, AppState.ProbeLength)
        groupCount = CInt(AppState.ProbeLength)

        If totalCount > groupCount Then

            extraMenuText = AppState.Messages(1456) & StrDup(20, "-") & LCase(AppState.Messages(601))

            AppState.ProbePath = "SELECT  FROM "
            groupTable = AppState.QueryTable(AppState.ProbePath)

            ' The extra labels go after the pointCount bar labels, which the point hot spot reads.
            offset = pointCount
            ' Extra labels fill the slots after the plotted ones and stop at slot 50. With 20
            ' points and 40 extra rows, slots 21..50 are filled and the loop ends after 30 rows.
            For _rowIndex = 1 To groupTable.Rows.Count

                If offset + _rowIndex > 50 Then Exit For
                _itemLabels(offset + _rowIndex) = CStr(UCase(groupTable.Rows(_rowIndex - 1).Item(0)))
                extraMenuText = extraMenuText & StrDup(21, "-") & _itemLabels(offset + _rowIndex)

            Next

        End If

        GetSecondaryChart.PeUserInterface.Menu.CustomMenuText(0) = menuText

        If totalCount > groupCount Then

            ' The second menu entry exists only when the first count exceeds the second, the same
            ' test that built extraMenuText.
            GetSecondaryChart.PeUserInterface.Menu.CustomMenuText(1) = extraMenuText

        End If

        GetSecondaryChart.PeGrid.LineControl = GridLineControl.YAxis
        GetSecondaryChart.PeGrid.InFront = False

        ' The image is rebuilt before GetRectGraph so the rectangle reflects the current layout
        ' and legend.
        GetSecondaryChart.PeFunction.ReinitializeResetImage()

        graphRect = GetSecondaryChart.PeFunction.GetRectGraph()

        rectTop = CShort(graphRect.Top)
        rectLeft = CShort(graphRect.Left)
        rectRight = CShort(graphRect.Right)
        rectBottom = CShort(graphRect.Bottom)

        ' Puts the annotation table 150 pixels left of the graph's right edge and 25 below its
        ' top.
        GetSecondaryChart.PeAnnotation.Table.X = rectRight - 150
        GetSecondaryChart.PeAnnotation.Table.Y = rectTop + 25

        GetSecondaryChart.PeUserInterface.HotSpot.Point = True

        GetSecondaryChart.PeColor.SubsetColors(0) = Color.FromArgb(180, 255, 0, 0)
        GetSecondaryChart.PeColor.SubsetColors(1) = Color.FromArgb(180, 0, 255, 0)
        GetSecondaryChart.PeColor.SubsetColors(2) = Color.FromArgb(180, 0, 0, 255)

        GetSecondaryChart.PeString.MainTitle = UCase(AppState.Messages(322))

        GetSecondaryChart.PeFont.SizeTitleCntl = 0.8

        GetSecondaryChart.PePlot.Option.GradientBars = 8
        GetSecondaryChart.PePlot.DataShadows = DataShadows.ThreeDimensional

        ' In read mode 1 only the maximum of the Y scale is fixed, at 0.999; the minimum stays
        ' automatic.
        If AppState.ReadMode = 1 Then

            GetSecondaryChart.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.Max
            GetSecondaryChart.PeGrid.Configure.ManualMaxY = 0.999

        End If

        GetSecondaryChart.PeFont.MainTitle.Font = "Tahoma"

        GetSecondaryChart.PeUserInterface.Dialog.PlotCustomization = True

        GetSecondaryChart.PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        GetSecondaryChart.PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
        GetSecondaryChart.PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        GetSecondaryChart.PeUserInterface.Menu.GraphPlusTable = MenuControl.Hide

        ' Reinitialize and Refresh come after all settings so the shown chart uses them.
        GetSecondaryChart.PeFunction.Reinitialize()
        GetSecondaryChart.Refresh()

        ' In dark mode, white replaces the desk and graph background colors set earlier.
        If AppState.DarkModeEnabled Then
            GetSecondaryChart.PeColor.Desk = Color.White
            GetSecondaryChart.PeColor.GraphBackground = Color.White
        End If

        TitleLabel.Visible = False
        StatusLabel.Visible = False

        GetSecondaryChart.Visible = True

        Cursor.Current = Cursors.Default

        MoveUpButton.Enabled = True
        DragHandleButton.Enabled = True

        ' Records the plotted pair; HandleCommandClick compares SortCombo's text with
        ' StateValues(5) to ignore a repeated selection.
        AppState.StateValues(5) = NewButton.Text
        AppState.StateValues(6) = DeleteButton2.Text

        SpacerPanel.Visible = True

        ' GetSecondaryChart was just made visible, so only SkipDialog decides here. A set flag
        ' suppresses the dialog for this one load and is cleared in the Else branch.
        If GetSecondaryChart.Visible = True And Not AppState.SkipDialog Then

            GetPrimaryChart.Visible = False

            ' StateValues(8) is a handshake with the dialog: it holds "ENABLE_98" going in, and a
            ' value of "UPDATE" on return triggers RefreshDisplay.
            AppState.StateValues(8) = "ENABLE_98"

            AppState.StateValues(5) = NewButton.Text
            AppState.StateValues(6) = DeleteButton2.Text

            FormHost.Current.StatusForm.Height = 250
            FormHost.Current.StatusForm.DetailPanel.Height = 200

            ' ShowDialog is modal, so the code after this block runs only once the dialog is
            ' dismissed.
            With New InputDialog

                .ShowDialog()
                .Close()
                .Dispose()
            End With

            If AppState.StateValues(8) = "UPDATE" Then

                RefreshDisplay()
                AppState.StateValues(8) = "DO_NOT"
            End If

            ' Both the first-row label and the handshake value are cleared once the dialog round
            ' trip ends.
            AppState.StateValues(10) = String.Empty
            AppState.StateValues(8) = String.Empty
        Else

            AppState.SkipDialog = False

        End If

    End Sub

    ''' <summary>
    ''' Returns at once for read mode 1111, resetting it to 0. It also returns when the combo is not
    ''' ready or the text equals the last plotted StateValues(5).
    ''' </summary>
    Private Sub HandleCommandClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SortCombo.SelectionChangeCommitted

        Dim skipFlag As Short
        Dim totalWeight As Single
        Dim frequencyMatrix(,) As Double
        Dim rowCount, gridRows As Integer
        Dim similarityMatrix(,) As Double
        Dim queryKey As String
        Dim skip As Boolean
        Dim matches As Boolean

        If AppState.ReadMode = 1111 Then
            AppState.ReadMode = 0
            Exit Sub
        End If

        skip = (Not AppState.ComboReady) Or SortCombo.Text = AppState.StateValues(5)

        If skip Then

            Exit Sub

        End If

        If AppState.ViewMode = 3 Then

            ' In ViewMode 3 the text is matched first against the uppercased ButtonCaption, then
            ' against _labels entries in a fixed order; at most one action runs.
            matches = SortCombo.Text = UCase(ButtonCaption)

            If matches Then

                LoadStatisticsGrid()
            Else
                ' Any text other than _labels(1) makes RecordsGrid fill the form and hides the
                ' preview before the matching action runs.
                If SortCombo.Text <> _labels(1) Then

                    RecordsGrid.Dock = DockStyle.Fill
                    PreviewBrowser.Visible = False

                End If

                matches = SortCombo.Text = _labels(1)

                If matches Then

                    HandleProceed(Me, New EventArgs())

                Else

                    matches = SortCombo.Text = _labels(12)

                    If matches Then

                        RunReportQuery()

                        ' This branch and the _labels(4) and _labels(9) branches return here, so
                        ' they skip the ReadMode and chart-visibility step at the end of this
                        ' block.
                        Exit Sub
                    End If

                    matches = SortCombo.Text = _labels(4)
                    If matches Then

                        RefreshGridAndSelect(_labels(8))

                        Exit Sub
                    Else

                        matches = SortCombo.Text = _labels(5)
                        If matches Then

                            RebuildGrid()
                        Else

                            matches = SortCombo.Text = _labels(2)
                            If matches Then

                                LoadAndHighlightRows()
                            Else

                                matches = SortCombo.Text = _labels(3)
                                If matches Then

                                    LoadAnalysis(Me, New EventArgs())
                                Else

                                    matches = SortCombo.Text = _labels(6)
                                    If matches Then

                                        ExportToTextFile()
                                    Else

                                        matches = SortCombo.Text = _labels(9)
                                        If matches Then
                                            ' The _labels(9) action runs only while CommandLock is
                                            ' 0; otherwise the user is told the command is
                                            ' inactive.
                                            If AppState.CommandLock <> 0 Then

                                                MsgBox("Il comando non è attivo")
                                                Exit Sub

                                            End If

                                            ShowFormattedGrid()

                                            Exit Sub
                                        Else

                                            matches = SortCombo.Text = _labels(13)
                                            If matches Then

                                                ShowReportDocument()

                                            Else

                                                matches = SortCombo.Text = _labels(16)
                                                If matches Then

                                                    RefreshResultsGrid()

                                                End If

                                            End If

                                        End If

                                    End If

                                End If

                            End If

                        End If

                    End If

                End If

                ' Read mode 1111 here is consumed and reset to 0. Any other mode hides the primary
                ' chart and shows the spacer.
                matches = AppState.ReadMode = 1111

                If matches Then

                    AppState.ReadMode = 0

                Else

                    GetPrimaryChart.Visible = False
                    SpacerPanel.Visible = True

                End If

            End If

            Exit Sub

        End If

        matches = AppState.StateValues(5) = SortCombo.Text And AppState.StateValues(7) = CategoryCombo.Text

        If matches Then

            AppState.elr(25) = 0
        Else

            ' Set to 82 - 77, which is 5, when either combo differs from the values stored in
            ' StateValues(5) and (7); otherwise 0.
            AppState.elr(25) = 82 - 77

        End If

        ' When this prefix test matches, a stage-2 analysis runs after a count check; otherwise
        ' the stage is set to 1 below.
        matches = Strings.Left(SortCombo.Text, 2) = StrDup(04, "0")

        If matches Then

            AppState.ProbePath = "SELECT COUNT(*) FROM "
            AppState.CountResult = 0
            AppState.RunCountQuery(AppState.ProbePath, AppState.CountResult)
            rowCount = CInt(AppState.CountResult)

            ' Only counts from 50 to 3000 proceed. For example, 49 shows the information message
            ' and 3001 the warning, and both return without touching the combos.
            matches = rowCount < 50

            If matches Then

                MsgBox(Strings.Left(AppState.Messages(1306), Len(AppState.Messages(1306)) - 8) & StrDup(21, "-") & AppState.Messages(630) & Str(rowCount) & StrDup(21, "-") & AppState.Messages(672), MsgBoxStyle.Information, "GALLEFEN")

                Exit Sub

            End If

            matches = rowCount > 3000

            If matches Then

                MsgBox(AppState.Messages(699) & Str(3000) & AppState.Messages(76), MsgBoxStyle.Exclamation, AppState.Messages(772) & Str(rowCount) & StrDup(21, "-"))

                Exit Sub

            End If

            AppState.AnalysisStage = 2

            queryKey = ""

            ' skipFlag starts at 0, so the computation below runs unless IsFeatureLocked returns
            ' true.
            If AppState.IsFeatureLocked(queryKey) Then
                skipFlag = 1
            End If

            matches = skipFlag <> 1

            If matches Then

                Cursor.Current = Cursors.WaitCursor

                AppState.ProbePath = "SELECT COUNT(*) FROM "
                AppState.CountResult = 0
                AppState.RunCountQuery(AppState.ProbePath, AppState.CountResult)
                rowCount = CInt(AppState.CountResult)
                gridRows = EntryGrid.RowCount

                Cursor.Current = Cursors.WaitCursor

                ' Both matrices span 0..rowCount in each dimension, so 100 rows gives 101 by 101.
                ' ReDim discards any earlier DistanceMatrix contents.
                ReDim AppState.DistanceMatrix(0 To rowCount, 0 To rowCount)
                ReDim similarityMatrix(0 To rowCount, 0 To rowCount)

                queryKey = UCase(SortCombo.Text)

                ' totalWeight and frequencyMatrix get no value elsewhere in this method, so this
                ' call must precede ComputeCorrespondence, which takes them as input.
                ReportBuilder.LoadCooccurrences(queryKey, totalWeight, frequencyMatrix, AppState.DistanceMatrix)

                ' elr(38) is 38 only while the correspondence computation runs.
                AppState.elr(38) = 38
                ReportBuilder.ComputeCorrespondence(totalWeight, frequencyMatrix, AppState.DistanceMatrix, similarityMatrix, AppState.ResultMatrix)
                AppState.elr(38) = 0

                ' The progress form is closed before the completion message so the message is not
                ' left behind it.
                FormHost.Current.ProgressForm.Close()

                MsgBox(AppState.Messages(1551) & StrDup(21, "-") & UCase(AppState.StateValues(4)), MsgBoxStyle.Information, "GALLEFEN")

            End If

        Else

            AppState.AnalysisStage = 1
        End If

        ' ComboReady is false while CategoryCombo is refilled, so this handler returns early if
        ' re-entered in that window. The four entries are added in a fixed order.
        AppState.ComboReady = False
        CategoryCombo.Items.Clear()
        CategoryCombo.Items.Add(AppState.Messages(363))
        CategoryCombo.Items.Add(SortCombo.Text)
        CategoryCombo.Items.Add(UCase(AppState.Messages(322)))
        CategoryCombo.Items.Add(AppState.Messages(1309))
        ' Set to 80 - 47, which is 33.
        AppState.elr(47) = 80 - 47

        matches = GetPrimaryChart.Visible = False

        If matches Then

            ' After LoadGraphData alone, subset color 1 is ARGB (180, 0, 255, 0), so this test
            ' fails. The text then becomes the uppercased Messages(322), the same title that chart
            ' uses.
            If GetSecondaryChart.PeColor.SubsetColors(1).Equals(Color.FromArgb(100, 173, 255, 47)) Then

                CategoryCombo.Text = SortCombo.Text
            Else

                CategoryCombo.Text = UCase(AppState.Messages(322))
            End If

        Else

            CategoryCombo.Text = AppState.Messages(363)
        End If

        AppState.ComboReady = True

        ' Stage 3 is reset to 1 without a reload; any other stage reloads data for StateValues(4).
        If AppState.AnalysisStage = 3 Then

            AppState.AnalysisStage = 1

        Else

            LoadData(AppState.StateValues(4))

        End If

    End Sub

End Class
