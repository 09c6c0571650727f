' Loads a two-column numeric table into a ProEssentials graph, formats a results grid, and reveals
' the result controls on the form. LoadChartData takes one of two branches on AppState._isLocked,
' builds a path string from the two numeric combo boxes (the first branch also uses ClusterCount),
' and passes it to AppState.erv. It then reads a DataTable through AppState.glf and copies two
' columns into the 1-based Heights and Offsets arrays. Those arrays set the axis ranges and are
' finally written to subset 0 as X and Y. FormatGridColumns and LoadChartData both use the shared
' _rowIndex field as their loop counter, so neither should be called from inside the other's
' loops.
Option Strict Off
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums

Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

#Region " FREQ "

    Private Sub LoadChartData()
        ' ________________________________________________________________________________________________________________

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim c As Integer
        Dim aTab As DataTable
        ' _isLocked is read only after this call, so the branch below sees whatever state the call
        ' leaves.
        Dim msg As String = StringTable2.awk(858679858)
        AppState.CheckTrialRegistry(msg)
        If Not AppState._isLocked Then

            ' ---------------------------------
            ' UNIDIMENSIONALE 
            ' ---------------------------------
            If AppState.ele Then
                ' Each combo text goes through CDbl, Str and Trim: "5" becomes 5, then " 5", then
                ' "5". CDbl throws on non-numeric text, and CDbl follows the current culture while
                ' Str always writes a period.
                AppState.ProbePath = StringTable2.awk(858679808) + Trim(Str(CDbl(GetTertiaryComboBox().Text))) + StringTable2.awk(858680018) + Trim(Str(CDbl(GetQuaternaryComboBox().Text))) + StringTable2.awk(858679989) + Trim(Str(AppState.ClusterCount)) + StringTable2.awk(858679964) + Trim(Str(AppState.ClusterCount)) + StringTable2.awk(858680398)
            Else
                AppState.ProbePath = StringTable2.awk(858680330) + Trim(Str(CDbl(GetTertiaryComboBox().Text))) + StringTable2.awk(858680539) + Trim(Str(CDbl(GetQuaternaryComboBox().Text))) + StringTable2.awk(858679989) + Trim(Str(AppState.ClusterCount)) + StringTable2.awk(858680449) + Trim(Str(AppState.ClusterCount)) + StringTable2.awk(858680398)
            End If
            ' ProbePath serves only as a holder here; it is overwritten before the table query
            ' below.
            AppState.erv(AppState.ProbePath)
            ' Disables the reset button and the refresh timer and clears both status flags before
            ' the graph is rebuilt.
            ResetColorButton().Enabled = False : IsBusy = False : IsComplete = False : RefreshTimer().Enabled = False
            GraphControl().PeFunction.Reset()
            Dim fSub As Short = 0
            Dim s1 As String = StringTable2.awk(858468364)
            ' fSub decides whether rows in this branch also write point labels.
            If AppState.gle(s1) Then fSub = 1
            AppState.ProbePath = StringTable2.awk(858680941) + Trim(Str(AppState.ClusterCount)) + StringTable2.awk(858680863)
            aTab = AppState.glf(AppState.ProbePath)
            ' Heights and Offsets are indexed 1 to Limit, so both arrays need at least Limit + 1
            ' slots; slot 0 is never written here.
            Limit = aTab.Rows.Count
            GraphControl().PeFunction.Reset() : GraphControl().PeData.Points = Limit
            For Me._rowIndex = 1 To Limit
                ' Rows with an empty third column are not read; their Heights and Offsets slots
                ' are set to 0, as BuildPlot2 clears them.
                If aTab.Rows(_rowIndex - 1)(2).ToString <> String.Empty Then
                    Heights(_rowIndex) = CSng(aTab.Rows(_rowIndex - 1)(2))
                    ' Only column 2 is checked for emptiness, so an empty column 3 on a row with a
                    ' value in column 2 makes CSng throw.
                    Offsets(_rowIndex) = CSng(aTab.Rows(_rowIndex - 1)(3))
                    If fSub = 1 Then
                        ' Val keeps the leading number and gives 0 for text that does not start
                        ' with a number, and Str adds a leading space for non-negative values. For
                        ' example, "12abc" becomes 12, then " 12". PointLabels is 0-based, hence
                        ' the minus one.
                        GraphControl().PeString.PointLabels(_rowIndex - 1) = Str(Val(aTab.Rows(_rowIndex - 1)(0)))
                    End If
                    ' A read value of exactly 0 is stored as 0.001, so 0 only remains in the slots
                    ' of skipped rows.
                    If Heights(_rowIndex) = 0 Then Heights(_rowIndex) = 0.001
                    If Offsets(_rowIndex) = 0 Then Offsets(_rowIndex) = 0.001
                Else
                    Heights(_rowIndex) = 0.0F
                    Offsets(_rowIndex) = 0.0F
                End If
            Next
        Else

            ' ---------------------------------
            ' MULTIDIMENSIONALE 
            ' ---------------------------------

            If AppState.ele Then
                AppState.ProbePath = StringTable2.awk(858677620) + Trim(Str(CDbl(GetTertiaryComboBox().Text))) + StringTable2.awk(858680018) + Trim(Str(CDbl(GetQuaternaryComboBox().Text))) + StringTable2.awk(858677555)
            Else
                AppState.ProbePath = StringTable2.awk(858677262) + Trim(Str(CDbl(GetTertiaryComboBox().Text))) + StringTable2.awk(858680539) + Trim(Str(CDbl(GetQuaternaryComboBox().Text))) + StringTable2.awk(858677448)
            End If
            AppState.erv(AppState.ProbePath)
            GraphControl().PeFunction.Reset()
            ' This branch reads columns 1 and 2 with no emptiness check, and it always writes
            ' point labels.
            AppState.ProbePath = StringTable2.awk(858678182)
            aTab = AppState.glf(AppState.ProbePath)
            Limit = aTab.Rows.Count
            GraphControl().PeData.Points = Limit
            For Me._rowIndex = 1 To Limit
                Heights(_rowIndex) = CSng(aTab.Rows(_rowIndex - 1)(1))
                Offsets(_rowIndex) = CSng(aTab.Rows(_rowIndex - 1)(2))
                GraphControl().PeString.PointLabels(_rowIndex - 1) = Str(Val(aTab.Rows(_rowIndex - 1)(0)))
                If Heights(_rowIndex) = 0 Then Heights(_rowIndex) = 0.001
                If Offsets(_rowIndex) = 0 Then Offsets(_rowIndex) = 0.001
            Next
        End If
        c = Limit
        ' c keeps the row count so that _rowIndex can be reused as a loop counter further down.
        GraphControl().PeData.Subsets = 1 : GraphControl().PeData.Points = c ' CREATE A BLANK GRAPH OF AXIS POINTS

        GraphControl().PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax


        ' ...............................
        ' GRAPH APPEARANCE - AXIS, LABEL, ETC
        ' ...............................
        GraphControl().PeUserInterface.Dialog.RandomPointsToExport = True
        GraphControl().PePlot.Allow.Bar = False
        GraphControl().PeUserInterface.Allow.Popup = False
        GraphControl().PeFont.SubTitle.Bold = True
        GraphControl().PeFunction.ReinitializeResetImage()
        GraphControl().PePlot.PointSize = PointSize.Large
        GraphControl().Visible = True : MainGraph().Visible = False : GraphMenu().Visible = False : GetChartControl().Visible = False
        ' Unlike the path above, Str is not trimmed here, so positive combo values appear with a
        ' leading space.
        GraphControl().PeString.SubTitle = StringTable2.awk(858403443) + Str(CDbl(GetTertiaryComboBox().Text)) + StringTable2.awk(858403395) + Str(CDbl(GetQuaternaryComboBox().Text)) + StringTable2.awk(858397869)
        GraphControl().PeFont.SubTitle.Font = StringTable2.awk(858395664)
        GraphControl().PeColor.Desk = Color.FromArgb(255, 255, 255, 204)
        GraphControl().PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
        GraphControl().PeFont.Label.Font = StringTable2.awk(858395664)
        ' _rowIndex now holds the point count and bounds the min/max scan.
        _rowIndex = c
        GraphControl().PeData.Subsets = 1
        GraphControl().PeData.Points = _rowIndex
        ' ................................................ FIND MIN/MAX VALUES
        Dim minx As Single, miny As Single, maxx As Single, maxy As Single, llp As Integer
        ' The ±9999 starting values are replaced by the first data point. For Heights 1.5, 2 and
        ' 3.2, maxx ends at 3.2 and minx at 1.5.
        maxx = -9999.0 : minx = 9999.0
        maxy = -9999.0 : miny = 9999.0
        For llp = 0 To _rowIndex - 1
            ' llp is 0-based but the arrays are 1-based, hence llp + 1. Heights feed the X range
            ' and Offsets the Y range.
            If Heights(llp + 1) > maxx Then maxx = Heights(llp + 1)
            If Offsets(llp + 1) > maxy Then maxy = Offsets(llp + 1)
            If Heights(llp + 1) < minx Then minx = Heights(llp + 1)
            If Offsets(llp + 1) < miny Then miny = Offsets(llp + 1)
        Next
        GraphControl().PePlot.Option.AllowDataLabels = AllowDataLabels.PointLabels
        GraphControl().PePlot.Option.GraphDataLabels = True
        GraphControl().PePlot.DataShadows = DataShadows.Shadows
        With GraphControl().PeUserInterface.Allow
            .FocalRect = False
        End With
        GraphControl().PeConfigure.PrepareImages = True : GraphControl().PeConfigure.CacheBmp = True
        GraphControl().PeGrid.LineControl = GridLineControl.Both
        GraphControl().PeGrid.Style = GridStyle.Dot : GraphControl().PeUserInterface.Allow.Zooming = AllowZooming.HorzAndVert
        GraphControl().PeUserInterface.Allow.ZoomStyle = ZoomStyle.FramedRect
        GraphControl().PeString.YAxisLabel = StringTable2.awk(858403414)
        GraphControl().PeString.XAxisLabel = StringTable2.awk(858403361)
        ' Alpha 128 makes the subset colour a half-transparent blue.
        GraphControl().PeColor.SubsetColors(0) = Color.FromArgb(128, 0, 0, 255)
        GraphControl().PeLegend.SubsetLineTypes(0) = LineType.DashDot
        GraphControl().PeLegend.SubsetPointTypes(0) = PointType.DotSolid
        GraphControl().PeFont.Fixed = True
        GraphControl().PeLegend.SimplePoint = True
        GraphControl().PeLegend.SimpleLine = True
        GraphControl().PeLegend.Style = LegendStyle.OneLine
        GraphControl().PeGrid.Option.MultiAxisStyle = MultiAxisStyle.GroupAllAxes
        GraphControl().PeUserInterface.Cursor.MouseCursorControl = True
        GraphControl().PeUserInterface.Cursor.PromptTracking = True
        GraphControl().PeUserInterface.Cursor.PromptStyle = CursorPromptStyle.XYValues
        GraphControl().PeUserInterface.Cursor.PromptLocation = CursorPromptLocation.ToolTip
        GraphControl().PeAnnotation.Graph.Moveable = True


        GraphControl().PePlot.Option.GradientBars = 8
        GraphControl().PeString.TextShadows = TextShadows.Shadows
        GraphControl().PeFont.MainTitle.Bold = True
        GraphControl().PeFont.SubTitle.Bold = True
        GraphControl().PeFont.Label.Bold = True
        GraphControl().PePlot.Option.LineShadows = True
        GraphControl().PeFont.FontSize = FontSize.Medium
        GraphControl().PeUserInterface.Scrollbar.ScrollingHorzZoom = True
        GraphControl().PeData.Precision = DataPrecision.ThreeDecimals
        GraphControl().PeSpecial.DpiX = 600
        GraphControl().PeSpecial.DpiY = 600
        GraphControl().PeConfigure.RenderEngine = RenderEngine.GdiPlus
        GraphControl().PeConfigure.AntiAliasGraphics = True
        GraphControl().PeConfigure.AntiAliasText = True

        GraphControl().PePlot.Method = SGraphPlottingMethod.Bar
        GraphControl().PePlot.Allow.Spline = False
        GraphControl().PePlot.Allow.PointsPlusSpline = False
        GraphControl().PePlot.Allow.BestFitLine = False
        GraphControl().PePlot.Allow.BestFitCurve = False
        GraphControl().PePlot.Allow.Area = False
        GraphControl().PeUserInterface.Dialog.PlotCustomization = False
        GraphControl().PeColor.BitmapGradientMode = True

        GraphControl().PeColor.QuickStyle = QuickStyle.LightShadow
        GraphControl().PeGrid.Option.GridAspect = 0

        ' ................................................ LABELS
        GraphControl().PeString.TXAxisLabel = "" : GraphControl().PeString.RYAxisLabel = ""

        ' ................................................ SCALES
        GraphControl().PeGrid.Configure.ManualMaxX = maxx + 0.25
        GraphControl().PeGrid.Configure.ManualMinX = minx - 0.25
        GraphControl().PeGrid.Configure.ManualMaxY = maxy + 0.25
        GraphControl().PeGrid.Configure.ManualMinY = miny - 0.25
        GraphControl().PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax
        GraphControl().PeAnnotation.Show = True
        GraphControl().PeFont.LineAnnotationTextSize = 100
        ' The Apply button and the main title depend on the same _isLocked flag tested at the top,
        ' with a different message index for each branch.
        If Not AppState._isLocked Then
            ApplyButton().Enabled = True
            GraphControl().PeString.MainTitle = AppState.Messages(313)
            RefreshTimer().Enabled = False
        Else
            GraphControl().PeString.MainTitle = AppState.Messages(1360)

        End If

        ' These repeat the axis labels assigned earlier with the same table entries.
        GraphControl().PeString.YAxisLabel = StringTable2.awk(858403414)
        GraphControl().PeString.XAxisLabel = StringTable2.awk(858403361)
        ' ................................................ GRID LINES AND SCALES

        GraphControl().PeGrid.Option.MultiAxisStyle = MultiAxisStyle.GroupAllAxes
        GraphControl().PeGrid.Configure.ManualYAxisTicknLine = True
        GraphControl().PeGrid.Configure.ManualXAxisTicknLine = True
        GraphControl().PeGrid.Configure.ManualXAxisLine = 100
        GraphControl().PeGrid.Configure.ManualYAxisLine = 100

        ' ................................................ REDRAW
        GraphControl().Visible = True

        GraphControl().PeGrid.Option.ForceTopXAxis = True : GraphControl().PeGrid.Option.ForceRightYAxis = True

        ' In dark mode the pale yellow desk set earlier is replaced by white, and the border is
        ' removed.
        If AppState.DarkModeEnabled Then
            GraphControl().PeColor.Desk = Color.White
            GraphControl().PeColor.GraphBackground = Color.White
            GraphControl().PeConfigure.BorderTypes = TABorder.NoBorder
        End If


        ' Copies the 1-based arrays into 0-based point slots of subset 0, with Heights as X and
        ' Offsets as Y.
        For Me._rowIndex = 0 To c - 1
            GraphControl().PeData.X(0, _rowIndex) = Heights(_rowIndex + 1)
            GraphControl().PeData.Y(0, _rowIndex) = Offsets(_rowIndex + 1)
        Next


        ' The reset image is reinitialised after all settings and data are in place, and only then
        ' is the control repainted.
        GraphControl().PeFunction.ReinitializeResetImage()
        GraphControl().Refresh()

        ' The wait cursor set at the start is restored only when the whole method completes.
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub
    ' ________________________________________________________________________________________________________________
    Private Sub FormatGridColumns()
        ' ________________________________________________________________________________________________________________
        GetFinalControl().Visible = False

        ' The first column takes 30% of the grid width. For example, a 500-pixel grid gives 150.
        GetGridView().Columns(0).Width = CInt((GetGridView().Width * 30) / 100)
        ' Right-alignment applies to every column except the first, which holds the text labels.
        For Me._rowIndex = 1 To (GetGridView().ColumnCount - 1)
            GetGridView().Columns(_rowIndex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Next

        For Me._rowIndex = 0 To GetGridView().Rows.Count - 1
            ' Rewrites each first-column cell in upper case, converting any value to its string
            ' form first.
            GetGridView().Rows(_rowIndex).Cells(0).Value = GetGridView().Rows(_rowIndex).Cells(0).Value.ToString.ToUpper()
        Next
        GetGridView().Refresh()
        ' The panels are shown and repainted one at a time, after the grid has been refreshed.
        GetThirdPanel().Visible = True : GetThirdPanel().Refresh()
        GetFirstPanel().Visible = True : GetFirstPanel().Refresh()

        GetFourthPanel().Visible = True : GetFourthPanel().Refresh()
    End Sub
    ' ________________________________________________________________________________________________________________
    Private Sub ShowResults()
        ' ________________________________________________________________________________________________________________
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' Refreshes one label and switches another to white text, repainting each at once.
        GetFourthLabel().Refresh() : GetFirstLabel().ForeColor = Color.White : GetFirstLabel().Refresh()
        ExitButton().Visible = False
        ' In a single-line If, both statements after Then depend on the test, so the final control
        ' is shown and refreshed only when the value differs from the table entry.
        If AppState.ekz(12) <> StringTable2.awk(858296000) Then GetFinalControl().Visible = True : GetFinalControl().Refresh()
        GetFirstPictureBox().Visible = True : GetSixthLabel().Visible = True : GetSummaryControl().Visible = True
        GetFirstPictureBox().Refresh() : GetSixthLabel().Refresh() : GetSummaryControl().Refresh()
        ' The form itself is made visible last, after its child controls have been shown and
        ' repainted.
        Me.Visible = True
    End Sub

#End Region

End Class
