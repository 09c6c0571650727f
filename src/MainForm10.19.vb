' Builds a bubble-style scatter chart from a data table: column 1 gives each point's label,
' columns 2 and 3 its X and Y, and column 4 its size. The rows are copied into 1-based local
' arrays and into _pointLabels, and the row count is kept in _rowCount2 and AppState.wn. The chart
' is then reset and handed to AppState.PrepareChart and ChartConfigurator.ConfigureChart. Next,
' each point gets a text annotation scaled by its size and coloured by quadrant. Last come the
' titles, menus and axis padding, and the maximized form is laid out and refreshed.
Imports Gigasoft.ProEssentials.Enums

Partial Friend NotInheritable Class MainForm10
    Inherits System.Windows.Forms.Form

    Sub LoadChart()
        Dim extraTitle As Object
        Dim rr, gg, bb As Short
        Dim nRows As Integer
        _isBusy = False
        Dim FF As Byte = 0
        Dim maxSz, minSz As Single
        Dim modo As Short
        Dim maxVal, fontSz As Single
        Dim probeName As String
        Dim didi As Data.DataTable
        Dim nRead As Integer = 0

        Dim rtf As Boolean = AppState.Dx("SELCT*")
        If rtf Then FF = 1

        ' Index 0 is left empty and rows fill indices 1 to 500. A table with more rows raises an
        ' out-of-range error that the Catch handles. _pointLabels must also hold at least 501
        ' entries for the clear below.
        Dim x(500) As Double
        Dim y(500) As Double
        Dim labels(500) As String
        Dim sz(500) As Double
        Array.Clear(_pointLabels, 0, 501)

        Try
            AppState.ProbePath = ""
            didi = AppState.righe(AppState.ProbePath)
            nRows = didi.Rows.Count
            ' CShort overflows above 32767 rows, which also ends in the Catch.
            AppState.wn = CShort(nRows)

            maxVal = -999999
            For _rowIndex = 0 To nRows - 1
                If didi.Rows(_rowIndex)(4) > maxVal Then maxVal = CSng(didi.Rows(_rowIndex)(4))
            Next

            ' Table row r goes to array index r + 1, so row 0 lands at index 1.
            For _rowIndex = 1 To nRows
                labels(_rowIndex) = LCase(didi.Rows(_rowIndex - 1)(1))
                _pointLabels(_rowIndex) = labels(_rowIndex)
                x(_rowIndex) = CDbl(didi.Rows(_rowIndex - 1)(2))
                y(_rowIndex) = CDbl(didi.Rows(_rowIndex - 1)(3))
                ' Zero coordinates become 0.001, so a point lying on an axis is placed and
                ' coloured as if it were slightly positive.
                If x(_rowIndex) = 0 Then x(_rowIndex) = 0.001
                If y(_rowIndex) = 0 Then y(_rowIndex) = 0.001
                ' A column-4 value of 0.25 becomes a size of 25.
                sz(_rowIndex) = CDbl(didi.Rows(_rowIndex - 1)(4) * 100)
                nRead = _rowIndex
            Next

        Catch ex As Exception
            ' nRead holds the last fully copied index, so after a failure the later loops only
            ' touch rows that were completely filled.
            MessageBox.Show(ex.Message)
            nRows = nRead
        End Try

        modo = 1
        _rowCount2 = nRows
        _statusText = ""

        ' The chart is cleared of earlier state before PrepareChart and ConfigureChart apply the
        ' new data.
        SetPrimaryChart.PeFunction.Reinitialize()
        SetPrimaryChart.PeFunction.ReinitializeResetImage()
        SetPrimaryChart.PeFunction.Reset()
        SetPrimaryChart.PeUserInterface.Dialog.Modal = False

        AppState.PrepareChart(SetPrimaryChart)

        _statusText = ""
        ChartConfigurator.ConfigureChart(SetPrimaryChart, labels, x, y, sz, _rowCount2, modo, _statusText)

        SetPrimaryChart.PeColor.QuickStyle = QuickStyle.LightNoBorder

        ' These extremes of sz drive the linear font scaling below.
        maxSz = -9999
        minSz = 9999
        For _rowIndex = 1 To nRows
            If sz(_rowIndex) > maxSz Then maxSz = CSng(sz(_rowIndex))
            If sz(_rowIndex) < minSz Then minSz = CSng(sz(_rowIndex))
        Next

        ' Rnd(-1) followed by Randomize with a fixed seed puts the generator back on a repeatable
        ' sequence.
        Rnd(-1)
        Randomize(0)

        ' ReDim uses nRows as the upper bound, giving nRows + 1 slots.
        ReDim _annotationTexts(nRows)

        ' Annotation slots are 0-based while the local arrays are 1-based, hence the index - 1.
        For _rowIndex = 1 To nRows
            SetPrimaryChart.PeAnnotation.Graph.X(_rowIndex - 1) = x(_rowIndex)
            SetPrimaryChart.PeAnnotation.Graph.Y(_rowIndex - 1) = y(_rowIndex)
            ' Fonts run linearly from 1.2 to 5.0. With min 10, max 50 and sz 30 the result is 0.5
            ' × 3.8 + 1.2 = 3.1. When all sizes are equal, every label gets 1.2.
            fontSz = CSng(If(maxSz > minSz, (sz(_rowIndex) - minSz) / (maxSz - minSz), 0) * 3.8 + 1.2)
            SetPrimaryChart.PeAnnotation.Graph.Type(_rowIndex - 1) = 37
            SetPrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = labels(_rowIndex).ToUpper()
            SetPrimaryChart.PeAnnotation.Graph.InFront(_rowIndex - 1) = CType(2, AnnotationInFront)
            SetPrimaryChart.PeAnnotation.Graph.FontSize(_rowIndex - 1) = fontSz
            SetPrimaryChart.PeAnnotation.Graph.Bold(_rowIndex - 1) = True
            SetPrimaryChart.PeAnnotation.Show = True

            ' X and Y are never zero here, so exactly one of the four quadrant tests sets rr, gg
            ' and bb for each point.
            If x(_rowIndex) > 0 And y(_rowIndex) > 0 Then
                rr = 255
                gg = 0
                bb = 0
            End If
            If x(_rowIndex) > 0 And y(_rowIndex) < 0 Then
                rr = 65
                gg = 105
                bb = 225
            End If
            If x(_rowIndex) < 0 And y(_rowIndex) > 0 Then
                rr = 0
                gg = 102
                bb = 0
            End If
            If x(_rowIndex) < 0 And y(_rowIndex) < 0 Then
                rr = 204
                gg = 102
                bb = 0
            End If

            SetPrimaryChart.PeAnnotation.Graph.Color(_rowIndex - 1) = Color.FromArgb(255, rr, gg, bb)
            ' White markers on the white background below leave only the coloured annotation text
            ' visible.
            SetPrimaryChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(255, 255, 255, 255)
            ' This later assignment overrides the Bold set above, so annotations are drawn
            ' non-bold.
            SetPrimaryChart.PeAnnotation.Graph.Bold(_rowIndex - 1) = False
            SetPrimaryChart.PeAnnotation.Graph.Font(_rowIndex - 1) = ""
        Next

        SetPrimaryChart.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
        SetPrimaryChart.PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        SetPrimaryChart.PePlot.Option.GraphDataLabels = False
        SetPrimaryChart.PeAnnotation.Show = True
        SetPrimaryChart.PeAnnotation.InFront = True
        SetPrimaryChart.PeUserInterface.Menu.AnnotationControl = True
        SetPrimaryChart.PePlot.Option.GraphDataLabels = False
        SetPrimaryChart.PeAnnotation.Graph.Moveable = True

        AppState.ChartOptions(7) = ""

        SetPrimaryChart.PeUserInterface.HotSpot.Data = False
        SetPrimaryChart.PeFont.Label.Bold = True
        SetPrimaryChart.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 0)
        SetPrimaryChart.PeUserInterface.HotSpot.GraphAnnotation = True

        If AppState.ChartOptions(11) = String.Empty Then AppState.ChartOptions(11) = ""

        ' Mode 1 leaves the main title empty. Any other mode builds it from message 771 and the
        ' two combo selections.
        If AppState.ChartMode = 1 Then
            SetPrimaryChart.PeString.MainTitle = ""
        Else
            SetPrimaryChart.PeString.MainTitle = AppState.Messages(771) + extraTitle + "" + Trim(TypeCombo.Text) + "" + Trim(StatusCombo.Text) + ""
        End If

        probeName = AppState.ChartOptions(19)
        AppState.ProbePath = "" & probeName & ""
        AppState.ProbeLength = 0
        ' ProbeLength is zeroed before the call, and the check below reads the value it holds
        ' afterwards.
        AppState.ProbeFileLength(AppState.ProbePath, AppState.ProbeLength)

        SetPrimaryChart.PeString.SubTitle = "" & AppState.ChartOptions(19) & ""
        If AppState.ProbeLength > 100 Then
            SetPrimaryChart.PeString.SubTitle = "" & AppState.ChartOptions(19) & ""
        End If
        AppState.ProbeLength = 0

        SetPrimaryChart.PeFont.SubTitle.Font = ""
        SetPrimaryChart.PeFont.MainTitle.Font = ""
        SetPrimaryChart.PeFont.SizeTitleCntl = 1
        SetPrimaryChart.PeFont.MainTitle.Bold = True
        SetPrimaryChart.PeFont.SubTitle.Bold = True
        SetPrimaryChart.PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        SetPrimaryChart.PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        SetPrimaryChart.PeUserInterface.Dialog.PlotCustomization = False
        SetPrimaryChart.PeUserInterface.Menu.IncludeDataLabels = MenuControl.Hide
        SetPrimaryChart.PeUserInterface.Menu.DataShadow = MenuControl.Hide

        ' Each axis maximum grows by a tenth of itself, and the minimum then drops by a tenth of
        ' that new maximum. A Y range of 0 to 50 becomes −5.5 to 55.
        SetPrimaryChart.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax
        SetPrimaryChart.PeGrid.Configure.ManualMaxY = SetPrimaryChart.PeGrid.Configure.ManualMaxY + SetPrimaryChart.PeGrid.Configure.ManualMaxY * 1 / 10
        SetPrimaryChart.PeGrid.Configure.ManualMinY = SetPrimaryChart.PeGrid.Configure.ManualMinY - SetPrimaryChart.PeGrid.Configure.ManualMaxY * 1 / 10
        SetPrimaryChart.PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
        SetPrimaryChart.PeGrid.Configure.ManualMaxX = SetPrimaryChart.PeGrid.Configure.ManualMaxX + SetPrimaryChart.PeGrid.Configure.ManualMaxX * 1 / 10
        SetPrimaryChart.PeGrid.Configure.ManualMinX = SetPrimaryChart.PeGrid.Configure.ManualMinX - SetPrimaryChart.PeGrid.Configure.ManualMaxX * 1 / 10

        SetPrimaryChart.PeUserInterface.Cursor.PromptTracking = False
        SetPrimaryChart.PeUserInterface.Allow.Maximization = True

        ' Maximizing first and then calling the resize handler directly lays out the controls for
        ' the full window before the chart is drawn.
        WindowState = FormWindowState.Maximized
        HandleFormResize(Me, New EventArgs())

        SetPrimaryChart.Refresh()
        SetPrimaryChart.Visible = True
        SetPrimaryChart.PeAnnotation.Graph.Moveable = True
        MoveUpButton.Enabled = True
        SetPrimaryChart.Refresh()
        SetPrimaryChart.Visible = True
        ' After the image is rebuilt, the form and chart are shown and refreshed, and the movement
        ' controls are enabled.
        SetPrimaryChart.PeFunction.ReinitializeResetImage()
        Me.Visible = True
        Me.Refresh()
        DragHandleButton.Enabled = True
        SpacerPanel.Visible = False
        SetPrimaryChart.Visible = True
        SetPrimaryChart.Refresh()
    End Sub

End Class
