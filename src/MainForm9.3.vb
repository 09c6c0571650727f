' Fills AnnotatedChart with a scatter of rows from table01 whose V_NET_STD lies between the
' numbers typed into LayoutComboBox and ModeComboBox. PlotData builds the query and pulls the rows
' through AppState.GetDataTable into 1-based X and Y arrays with point labels. It then configures
' the chart, sets a manual axis range from the data bounds, copies the arrays into the chart's
' single subset and refreshes it. It leaves CancelButton enabled and ExportButton disabled.
' AppState.DarkModeEnabled is checked last, so its colours override the earlier ones.
Partial Friend NotInheritable Class MainForm9
    Inherits Form

    ''' <summary>
    ''' Resets the chart first so settings from an earlier plot do not carry over, then rebuilds
    ''' every setting and all the data from the query.
    ''' </summary>
    Private Sub PlotData()
        Cursor.Current = Cursors.WaitCursor
        AnnotatedChart.PeFunction.Reset()

        Dim X(), Y() As Single, points As Integer

        ' Val reads each box up to the first character it cannot use, so "2,5" gives 2 and "abc"
        ' gives 0, and only numbers reach the query text. InvariantCulture keeps a point as the
        ' decimal mark whatever the machine locale. The first box is the lower bound and the
        ' second the upper bound, both inclusive.
        AppState.ProbePath = "SELECT object1 AS A, object2 AS B, V_NET_STD AS Weight FROM table01 " &
                         " WHERE V_NET_STD >= " & Val(Trim(LayoutComboBox.Text)).ToString(System.Globalization.CultureInfo.InvariantCulture) &
                         " AND V_NET_STD <= " & Val(Trim(ModeComboBox.Text)).ToString(System.Globalization.CultureInfo.InvariantCulture) & ""

        Dim dt As DataTable = AppState.GetDataTable(AppState.ProbePath)
        points = dt.Rows.Count()

        ' Arrays are sized points+1 and used from index 1, so slot 0 stays unused; every later
        ' loop adds 1 to map a 0-based row or chart index onto them.
        ReDim X(points), Y(points)
        AnnotatedChart.PeData.Points = points

        For _rowIndex = 1 To points
            ' Column 1 (B) becomes X and column 2 (Weight) becomes Y, so these positions depend on
            ' the column order in the query.
            X(_rowIndex) = dt.Rows(_rowIndex - 1).Item(1)
            Y(_rowIndex) = dt.Rows(_rowIndex - 1).Item(2)
            ' The label is the number Val reads from the first six characters of column A, e.g.
            ' "123456789" gives 123456 and text starting with a letter gives 0.
            AnnotatedChart.PeString.PointLabels(_rowIndex - 1) = Val(Strings.Left(dt.Rows(_rowIndex - 1).Item(0), 6))
            ' Exact zeros are replaced by 0.001 on both axes, so no stored point has a coordinate
            ' of exactly zero.
            If X(_rowIndex) = 0 Then X(_rowIndex) = 0.001
            If Y(_rowIndex) = 0 Then Y(_rowIndex) = 0.001
        Next

        Dim Numpoints As Integer = points
        AnnotatedChart.PeData.Subsets = 1
        AnnotatedChart.PeData.Points = Numpoints
        AnnotatedChart.PeGrid.Configure.ManualScaleControlY = 3
        AnnotatedChart.PeUserInterface.Dialog.RandomPointsToExport = True
        AnnotatedChart.PePlot.Allow.Bar = False
        AnnotatedChart.PeUserInterface.Allow.Popup = False
        AnnotatedChart.PeFont.SubTitle.Bold = True

        AnnotatedChart.PeFunction.ReinitializeResetImage()
        AnnotatedChart.PePlot.PointSize = 1 : AnnotatedChart.Visible = True

        ' Val reads the boxes the same way as the query above, so the subtitle shows the queried
        ' numbers.
        AnnotatedChart.PeString.SubTitle = "Min = " & Str(Val(Trim(LayoutComboBox.Text))) & "   Max = " & Str(Val(Trim(ModeComboBox.Text))) & ""
        AnnotatedChart.PeFont.SubTitle.Font = ""
        AnnotatedChart.PeColor.Desk = Color.FromArgb(255, 255, 255, 204)
        AnnotatedChart.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
        AnnotatedChart.PeFont.Label.Font = ""

        ' _rowIndex is reused here to carry the row count into the bounds loop and the Points
        ' setting.
        _rowIndex = Numpoints

        AnnotatedChart.PeData.Subsets = 1
        AnnotatedChart.PeData.Points = _rowIndex

        Dim XMaxZoom, YMaxZoom As Single, XMinZoom, YMinZoom As Single
        ' With no rows the loop does not run, so the bounds are set to 0 after it to keep the
        ' minimum from ending up above the maximum.
        XMaxZoom = -9999 : XMinZoom = 9999
        YMaxZoom = -9999 : YMinZoom = 9999
        ' Scans the 1-based arrays for the smallest and largest X and Y, starting from -9999 and
        ' 9999 so that any value inside that range replaces the starting bounds.
        For q = 0 To _rowIndex - 1
            If X(q + 1) > XMaxZoom Then XMaxZoom = X(q + 1)       ' X value in range
            If Y(q + 1) > YMaxZoom Then YMaxZoom = Y(q + 1)       ' Y value in range
            If X(q + 1) < XMinZoom Then XMinZoom = X(q + 1)      ' X value in range
            If Y(q + 1) < YMinZoom Then YMinZoom = Y(q + 1)      ' Y value in range
        Next
        If _rowIndex = 0 Then XMaxZoom = 0 : XMinZoom = 0 : YMaxZoom = 0 : YMinZoom = 0

        AnnotatedChart.PePlot.Option.AllowDataLabels = 2
        AnnotatedChart.PePlot.Option.GraphDataLabels = True
        AnnotatedChart.PePlot.DataShadows = 1
        AnnotatedChart.PeUserInterface.Allow.FocalRect = False
        AnnotatedChart.PeConfigure.PrepareImages = True
        AnnotatedChart.PeConfigure.CacheBmp = True
        AnnotatedChart.PeGrid.LineControl = 0
        AnnotatedChart.PeGrid.Style = 2
        AnnotatedChart.PeUserInterface.Allow.Zooming = 3
        AnnotatedChart.PeUserInterface.Allow.ZoomStyle = 1
        AnnotatedChart.PeString.YAxisLabel = "V_NET"
        AnnotatedChart.PeString.XAxisLabel = "V_TOT"

        AnnotatedChart.PeColor.SubsetColors(0) = Color.FromArgb(128, 0, 0, 255)
        AnnotatedChart.PeLegend.SubsetLineTypes(0) = 3
        AnnotatedChart.PeLegend.SubsetPointTypes(0) = 3
        AnnotatedChart.PeFont.Fixed = True
        AnnotatedChart.PeLegend.SimplePoint = True
        AnnotatedChart.PeLegend.SimpleLine = True
        AnnotatedChart.PeLegend.Style = 1

        AnnotatedChart.PeGrid.Option.MultiAxisStyle = 1

        AnnotatedChart.PeUserInterface.Cursor.MouseCursorControl = True
        AnnotatedChart.PeUserInterface.Cursor.PromptTracking = True
        AnnotatedChart.PeUserInterface.Cursor.PromptStyle = 3
        AnnotatedChart.PeUserInterface.Cursor.PromptLocation = 1          ' laatst geklikte punt
        AnnotatedChart.PeAnnotation.Graph.Moveable = True                        ' you can move the LineAnnotations with the mouse
        AnnotatedChart.PePlot.Option.GradientBars = 8
        AnnotatedChart.PeString.TextShadows = 1
        AnnotatedChart.PeFont.MainTitle.Bold = True : AnnotatedChart.PeFont.SubTitle.Bold = True : AnnotatedChart.PeFont.Label.Bold = True
        AnnotatedChart.PePlot.Option.LineShadows = True
        AnnotatedChart.PeFont.FontSize = 1
        AnnotatedChart.PeUserInterface.Scrollbar.ScrollingHorzZoom = True

        AnnotatedChart.PeData.Precision = 3
        AnnotatedChart.PeSpecial.DpiX = 600 : AnnotatedChart.PeSpecial.DpiY = 600
        AnnotatedChart.PeConfigure.RenderEngine = 2
        AnnotatedChart.PeConfigure.AntiAliasGraphics = True : AnnotatedChart.PeConfigure.AntiAliasText = True

        AnnotatedChart.PePlot.Method = 1
        AnnotatedChart.PePlot.Allow.Spline = False
        AnnotatedChart.PePlot.Allow.PointsPlusSpline = False
        AnnotatedChart.PePlot.Allow.BestFitLine = False            ' no best fit line necessary
        AnnotatedChart.PePlot.Allow.BestFitCurve = False           ' no best fit curve necessary
        AnnotatedChart.PePlot.Allow.Area = False

        AnnotatedChart.PeUserInterface.Dialog.PlotCustomization = False

        AnnotatedChart.PeColor.BitmapGradientMode = True
        AnnotatedChart.PeColor.QuickStyle = 1
        AnnotatedChart.PeGrid.Option.GridAspect = 0
        AnnotatedChart.PeString.TXAxisLabel = String.Empty : AnnotatedChart.PeString.RYAxisLabel = String.Empty

        ' Each axis is padded by 0.25 beyond the data, e.g. X from 1.2 to 3.5 gives a manual range
        ' of 0.95 to 3.75, and with no rows the range is -0.25 to 0.25.
        AnnotatedChart.PeGrid.Configure.ManualMaxX = XMaxZoom + 0.25   ' manual scaling in x-direction
        AnnotatedChart.PeGrid.Configure.ManualMinX = XMinZoom - 0.25   ' manual scaling in x-direction
        AnnotatedChart.PeGrid.Configure.ManualMaxY = YMaxZoom + 0.25   ' manual scaling in y-direction
        AnnotatedChart.PeGrid.Configure.ManualMinY = YMinZoom - 0.25   ' manual scaling in y-direction
        AnnotatedChart.PeGrid.Configure.ManualScaleControlY = 3

        AnnotatedChart.PeAnnotation.Show = True                                         ' annotations are used
        AnnotatedChart.PeFont.LineAnnotationTextSize = 100                       ' font size in % of real size 

        ' Once a plot is built, Cancel is enabled and Export is disabled.
        CancelButton.Enabled = True : ExportButton.Enabled = False

        AnnotatedChart.PeString.YAxisLabel = "V_NET"
        AnnotatedChart.PeString.XAxisLabel = "V_TOT"
        AnnotatedChart.PeGrid.Option.MultiAxisStyle = 1
        AnnotatedChart.PeGrid.Configure.ManualYAxisTicknLine = True
        AnnotatedChart.PeGrid.Configure.ManualXAxisTicknLine = True
        AnnotatedChart.PeGrid.Configure.ManualXAxisLine = 100
        AnnotatedChart.PeGrid.Configure.ManualYAxisLine = 100

        AnnotatedChart.Visible = True

        AnnotatedChart.PeGrid.Option.ForceTopXAxis = True  ' shows top line of rectangle
        AnnotatedChart.PeGrid.Option.ForceRightYAxis = True
        AnnotatedChart.PeString.MainTitle = AppState.Messages(1360)
        ' Data is copied into subset 0 only after all settings are made, shifting from the arrays'
        ' 1-based slots to the chart's 0-based points; ReinitializeResetImage then rebuilds the
        ' image with it.
        For _rowIndex = 0 To Numpoints - 1
            AnnotatedChart.PeData.X(0, _rowIndex) = X(_rowIndex + 1)
            AnnotatedChart.PeData.Y(0, _rowIndex) = Y(_rowIndex + 1)
        Next
        AnnotatedChart.PeFunction.ReinitializeResetImage()

        ' Runs after the colours set above, so in dark mode it replaces the pale yellow desk with
        ' white and removes the border.
        If AppState.DarkModeEnabled = True Then
            AnnotatedChart.PeColor.Desk = Color.White : AnnotatedChart.PeColor.GraphBackground = Color.White
            AnnotatedChart.PeConfigure.BorderTypes = Gigasoft.ProEssentials.Enums.TABorder.NoBorder
        End If

        ' Refresh redraws the control before the wait cursor is put back.
        AnnotatedChart.Refresh()
        Cursor.Current = Cursors.Default
    End Sub
End Class
