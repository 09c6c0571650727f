Partial Public Class Form3Dbubble

    ''' <summary>
    ''' Reads the bubble data the caller left in AppState (points 1 to n of BubbleX, BubbleY,
    ''' BubbleZ and BubbleLabels, their sizes 0 to n - 1 in BubbleSizes, which every caller fills
    ''' as the radii), lists the points in the grid, titles the chart with
    ''' ChartTitle and ChartSubtitle and draws the series with the option controls applied.
    ''' </summary>
    Private Sub Form3Dbubble_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Dim points As New DataTable
        points.Columns.Add("Label")
        points.Columns.Add("X", GetType(Double))
        points.Columns.Add("Y", GetType(Double))
        points.Columns.Add("Z", GetType(Double))
        points.Columns.Add("Size", GetType(Double))
        For i As Integer = 1 To UBound(AppState.BubbleX)
            points.Rows.Add(AppState.BubbleLabels(i), AppState.BubbleX(i), AppState.BubbleY(i), AppState.BubbleZ(i), AppState.BubbleSizes(i - 1))
        Next
        DataGridView0.DataSource = points
        _chart = WinFormChartControl.Charts(0)
        _chart.Series.Clear()
        _chart.Series.Add(_bubbleSeries)
        WinFormChartControl.Labels.Clear()
        WinFormChartControl.Labels.AddHeader(AppState.ChartTitle)
        WinFormChartControl.Labels.AddHeader(AppState.ChartSubtitle)
        ApplyOptions()
    End Sub

    ''' <summary>
    ''' Fills the series from the grid's points with the chosen bubble scale (Sqrt or Lin), the
    ''' min-max bubble size (percent of the chart) and the bubble label (Custom: the point's label,
    ''' Default: its value), then redraws.
    ''' </summary>
    Private Sub ApplyOptions()
        _bubbleSeries.ClearDataPoints()
        _bubbleSeries.UseXValues = True
        For Each row As DataRow In CType(DataGridView0.DataSource, DataTable).Rows
            _bubbleSeries.XValues.Add(CDbl(row("X")))
            _bubbleSeries.Values.Add(CDbl(row("Y")))
            _bubbleSeries.Sizes.Add(If(ClusteredRadio.Checked, Math.Sqrt(Math.Abs(CDbl(row("Size")))), CDbl(row("Size"))))
            _bubbleSeries.Labels.Add(CStr(row("Label")))
        Next
        _bubbleSeries.MinSize = New Nevron.GraphicsCore.NLength(CSng(MinBubNumericUpDown.Value), Nevron.GraphicsCore.NRelativeUnit.ParentPercentage)
        _bubbleSeries.MaxSize = New Nevron.GraphicsCore.NLength(CSng(MaxBubNumericUpDown.Value), Nevron.GraphicsCore.NRelativeUnit.ParentPercentage)
        _bubbleSeries.DataLabelStyle.Format = If(PercentRadio.Checked, "<label>", "<value>")
        WinFormChartControl.Refresh()
    End Sub

    Private Function ChartPicture() As Bitmap
        Dim picture As New Bitmap(Math.Max(1, WinFormChartControl.Width), Math.Max(1, WinFormChartControl.Height))
        WinFormChartControl.DrawToBitmap(picture, New Rectangle(0, 0, picture.Width, picture.Height))
        Return picture
    End Function

    ''' <summary>"SAVE": the chart picture goes to a PNG file the user names.</summary>
    Private Sub ApplyButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ApplyButton.Click
        Using dialog As New SaveFileDialog With {.Filter = "PNG|*.png"}
            If dialog.ShowDialog(Me) = DialogResult.OK Then ChartPicture().Save(dialog.FileName, System.Drawing.Imaging.ImageFormat.Png)
        End Using
    End Sub

    ''' <summary>"Clipboard shot": the chart picture goes to the clipboard, for Word or Paint.</summary>
    Private Sub ResetButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ResetButton.Click
        Clipboard.SetImage(ChartPicture())
    End Sub

    ''' <summary>"Refresh": the chart is drawn again with the options as they are now set.</summary>
    Private Sub ExportButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExportButton.Click
        ApplyOptions()
    End Sub

    ''' <summary>Back to the analysis window.</summary>
    Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

End Class
