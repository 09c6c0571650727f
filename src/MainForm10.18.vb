' Builds a two-dimensional map from one of two database tables, eigx_ord or eigy_ord, and draws it
' on SetPrimaryChart with one labelled set of annotations per point. The form's radio button and
' combos pick the source table. That choice is stored in _loadStage, and every later Select Case
' reads it to pick signs, colours, texts and axis ranges. Each row's value is turned into a radius
' relative to the first row and placed at an angle of 9 radians per row. It is then folded into
' one quadrant and normalised against the largest coordinate. The scratch tables wf1 and WT are
' recreated at the start and dropped again before the final refresh.
Imports System.Math
Imports Gigasoft.ProEssentials.Enums

Partial Friend NotInheritable Class MainForm10
    Inherits Form

    ''' <summary>
    ''' Update Spatialmap
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RenderChart()

        Dim i As Integer
        Dim n As Integer
        Dim nrows As Integer
        ' Menu captions are reloaded from the message table on every render, so they follow the
        ' current message set.
        RowContextMenu.Items(0).Text = AppState.Messages(1733)
        RowContextMenu.Items(1).Text = AppState.Messages(1732)

        Dim f, g As Single
        Dim ww, hh As Double

        ww = SetPrimaryChart.Width
        hh = SetPrimaryChart.Height

        ' These controls are hidden before the chart is built, and only the chart and form are
        ' made visible again at the end.
        TitleLabel.Visible = False
        StatusLabel.Visible = False
        NewButton.Visible = False
        DeleteButton2.Visible = False
        LogoPicture.Visible = False
        GetSecondaryChart.Visible = False

        ' x and y are filled from index 1, so they hold at most 50 points; s is handed unchanged
        ' to ConfigureChart.
        Dim x(50) As Double
        Dim y(50) As Double
        Dim csi As Object
        Dim s(500) As Double

        Dim selparole As String

        ' The same ekz(4) text becomes part of column names in the SQL below and, upper-cased, the
        ' chart's main title and caption.
        selparole = AppState.ekz(4)

        Dim cbar As Integer
        Dim d2 As Integer

        Dim comandaSQL As String

        ' Dropping first lets the CREATE statements below succeed even when an earlier call, such
        ' as one that ended in the Catch block, left the tables behind.
        comandaSQL = "drop table wf1"
        AppState.ExecuteSqlQuiet(comandaSQL)
        comandaSQL = "drop table WT"
        AppState.ExecuteSqlQuiet(comandaSQL)

        cbar = 15
        ' wf1's value column and WT's "p"-prefixed column are named after selparole; the name
        ' column is 15 characters wide.
        AppState.ProbePath = "CREATE TABLE wf1 (n varchar(" & CStr(cbar) & "), x double, y double, " & selparole & " double)"
        AppState.ExecuteSql(AppState.ProbePath)
        AppState.ProbePath = "CREATE TABLE WT (n varchar(" & CStr(cbar) & "), p" & selparole & " double)"
        AppState.ExecuteSql(AppState.ProbePath)

        d2 = 10
        ' Four more columns are added to wf1, and the two text columns are 10 characters wide.
        AppState.ProbePath = "alter table wf1 add column ct double"
        AppState.ExecuteSql(AppState.ProbePath)
        AppState.ProbePath = "alter table wf1 add column cat varchar(" & CStr(d2) & ")"
        AppState.ExecuteSql(AppState.ProbePath)
        AppState.ProbePath = "alter table wf1 add column ct2 double"
        AppState.ExecuteSql(AppState.ProbePath)
        AppState.ProbePath = "alter table wf1 add column cat2 varchar(" & CStr(d2) & ")"
        AppState.ExecuteSql(AppState.ProbePath)

        Dim f2 As DataTable

        Dim graphtitle As String
        Dim numsets As Short
        Dim nx As Integer

        ' The radio button chooses which combo decides. The first layout, read from eigx_ord, is
        ' used when that combo shows message 796 upper-cased; otherwise the second, read from
        ' eigy_ord, is used.
        If GetSecondRadio.Checked = True Then
            If ThemeComboBox.Text = UCase(AppState.Messages(796)) Then
                _loadStage = 1
            Else
                _loadStage = 2
            End If
        Else
            If CategoryCombo.Text = UCase(AppState.Messages(796)) Then
                _loadStage = 1
            Else
                _loadStage = 2
            End If
        End If

        ' Any failure from here to the end of the chart setup goes to the Catch block, which skips
        ' the closing table drops; the steps after End Try still run.
        Try

            Select Case _loadStage

                '//-----------------------------------------------------------------------------------
                Case Is = 1

                    ' Each row gives a label in column 0 and a numeric value in column 1, stored
                    ' from slot 1 upward.
                    AppState.ProbePath = "select *  from eigx_ord"
                    f2 = AppState.QueryTable(AppState.ProbePath)

                    n = f2.Rows.Count

                    If n > 0 Then
                        i = 1
                        For _rowIndex = 0 To n - 1
                            _pointLabels(i) = CStr(f2.Rows(_rowIndex).Item(0))
                            x(i) = f2.Rows(_rowIndex).Item(1)
                            i = i + 1
                        Next
                    End If

                    ' Every later value becomes f²/x, so x(1) stays as is. For example, values 2,
                    ' 4 and 1 become 2, 1 and 4.
                    f = x(1)
                    For _rowIndex = 2 To n
                        x(_rowIndex) = f * (f / x(_rowIndex))
                    Next

                    ' The maxima start far below zero, so the first absolute value always replaces
                    ' them.
                    _maxScaleX = -999999
                    _maxScaleY = -999999

                    _plotIndex = 1
                    ' _plotIndex and _columnIndex advance together; the angle is _columnIndex*9
                    ' radians. For example, row 1 with radius 2 gets Cos(9)≈-0.911 and
                    ' Sin(9)≈0.412, giving (-1.822, 0.824).
                    For _columnIndex = 1 To n
                        csi = x(_plotIndex)

                        ' Any positive x is negated and, two lines down, any negative y is
                        ' negated, which folds every point into the quadrant with x ≤ 0 and y ≥ 0.
                        x(_plotIndex) = x(_plotIndex) * Cos(_columnIndex * 9)
                        If x(_plotIndex) > 0 Then x(_plotIndex) = x(_plotIndex) * -1  '//Factorul -1 permite rotirea spatiului 180 de grade (daca este necesar / 24 ian 06),  global (aici, la x, la y si labels

                        y(_plotIndex) = csi * Sin(_columnIndex * 9)

                        If y(_plotIndex) < 0 Then y(_plotIndex) = y(_plotIndex) * -1  '//Factorul -1 permite rotirea spatiului 180 de grade (daca este necesar / 24 ian 06),  global (aici, la x, la y si labels

                        '//Se retin valorile maxime, pentru calibrarea proportiei PCA1 / PCA2 (capitolul urmator)

                        If Abs(x(_plotIndex)) > _maxScaleX Then _maxScaleX = Abs(x(_plotIndex))
                        If Abs(y(_plotIndex)) > _maxScaleY Then _maxScaleY = Abs(y(_plotIndex))

                        ' Zeros are replaced after the maxima are taken, so 0.03 never affects the
                        ' scale.
                        If x(_plotIndex) = 0 Then x(_plotIndex) = 0.03
                        If y(_plotIndex) = 0 Then y(_plotIndex) = 0.03

                        ' x is multiplied by chart height over width taken at the start, for
                        ' example 600/800 = 0.75, while _maxScaleX was recorded before this
                        ' multiplication.
                        x(_plotIndex) = x(_plotIndex) * (hh / ww)
                        _plotIndex = _plotIndex + 1
                    Next

                    ' With radii 2, 1 and 4 and a ratio of 0.75, the scaled x values -1.367,
                    ' -0.495 and -0.876 divided by the maximum of 1.822 give -0.75, -0.272 and
                    ' -0.481. The y values 0.824, 0.751 and 3.826 become 0.215, 0.196 and 1. The
                    ' largest |x| therefore ends at the height/width ratio.
                    For _rowIndex = 1 To n
                        If (Not x(_rowIndex) = 0) And (Not _maxScaleX = 0) Then x(_rowIndex) = 1 * (Abs(x(_rowIndex)) / _maxScaleX) * -1  '//se calibreaza proportia PCA1 / PCA2 - capitolul urmator
                        If (Not y(_rowIndex) = 0) And (Not _maxScaleY = 0) Then y(_rowIndex) = 1 * (Abs(y(_rowIndex)) / _maxScaleY) '//se calibreaza proportia PCA1 / PCA2 - capitolul urmator
                    Next

                    ' _rowCount2 sets how many points and annotation groups are built below.
                    _rowCount2 = n

                    '//-----------------------------------------------------------------------------------
                Case Is = 2

                    ' The second layout reads eigy_ord with the same label and value columns.
                    AppState.ProbePath = "select *  from eigy_ord"
                    f2 = AppState.QueryTable(AppState.ProbePath)

                    nrows = f2.Rows.Count

                    If nrows > 0 Then
                        ' In this branch i is still at its default of 0, so filling starts at slot
                        ' 1 as in the first layout.
                        If i < 1 Then i = 1
                        For _rowIndex = 0 To nrows - 1
                            _pointLabels(i) = CStr(f2.Rows(_rowIndex).Item(0))
                            x(i) = f2.Rows(_rowIndex).Item(1)
                            i = i + 1
                        Next
                    End If

                    ' This loop starts at 1, and x(1) maps to g*(g/g), which leaves it at its
                    ' first value, the same result as the first layout.
                    g = x(1)
                    For _rowIndex = 1 To nrows
                        x(_rowIndex) = g * (g / x(_rowIndex))
                    Next

                    _maxScaleX = -999999
                    _maxScaleY = -999999

                    _plotIndex = 1
                    For _columnIndex = 1 To nrows
                        csi = x(_plotIndex)

                        x(_plotIndex) = x(_plotIndex) * Cos(_columnIndex * 9)
                        ' The signs fold the opposite way from the first layout: x ≥ 0 and y ≤ 0.
                        If x(_plotIndex) < 0 Then x(_plotIndex) = x(_plotIndex) * -1   '//Factorul -1 permite rotirea spatiului 180 de grade (daca este necesar / 24 ian 06), global (aici, la x, la y si labels

                        y(_plotIndex) = csi * Sin(_columnIndex * 9)
                        If y(_plotIndex) > 0 Then y(_plotIndex) = y(_plotIndex) * -1   '//Factorul -1 permite rotirea spatiului 180 de grade (daca este necesar / 24 ian 06), global (aici, la x, la y si labels

                        '//Se retin valorile maxime, pentru calibrarea proportiei PCA1 / PCA2 (capitolul urmator)
                        If Abs(x(_plotIndex)) > _maxScaleX Then _maxScaleX = Abs(x(_plotIndex))
                        If Abs(y(_plotIndex)) > _maxScaleY Then _maxScaleY = Abs(y(_plotIndex))

                        If x(_plotIndex) = 0 Then x(_plotIndex) = 0.03
                        ' A zero y becomes -0.03 rather than 0.03, so it stays on the negative
                        ' side of this layout.
                        If y(_plotIndex) = 0 Then y(_plotIndex) = -0.03

                        x(_plotIndex) = x(_plotIndex) * (hh / ww)
                        _plotIndex = _plotIndex + 1
                    Next

                    ' Normalisation keeps x positive and makes y negative, matching the fold
                    ' above, with the largest |y| ending at -1.
                    For _rowIndex = 1 To nrows
                        If (Not x(_rowIndex) = 0) And (Not _maxScaleX = 0) Then x(_rowIndex) = 1 * (Abs(x(_rowIndex)) / _maxScaleX) '//se calibreaza proportia PCA1 / PCA2 - capitolul urmator
                        If (Not y(_rowIndex) = 0) And (Not _maxScaleY = 0) Then y(_rowIndex) = 1 * (Abs(y(_rowIndex)) / _maxScaleY) * -1  '//se calibreaza proportia PCA1 / PCA2 - capitolul urmator
                    Next

                    _rowCount2 = nrows

            End Select

            ' The chart is reset before ConfigureChart so that settings from a previous render do
            ' not carry over.
            SetPrimaryChart.PeFunction.Reinitialize()
            SetPrimaryChart.PeFunction.ReinitializeResetImage()
            SetPrimaryChart.PeFunction.Reset()

            graphtitle = AppState.Messages(1724)
            numsets = 1

            AppState.PrepareChart(SetPrimaryChart)
            ' ConfigureChart receives the 1-based x and y arrays together with _rowCount2, and the
            ' data is then limited to one subset of _rowCount2 points.
            ChartConfigurator.ConfigureChart(SetPrimaryChart, _pointLabels, x, y, s, _rowCount2, numsets, graphtitle)
            SetPrimaryChart.PeData.Subsets = 1
            SetPrimaryChart.PeData.Points = _rowCount2

            ' The built-in point labels are blanked, so the names appear only through the text
            ' annotations added below.
            For _rowIndex = 0 To _rowCount2 - 1
                SetPrimaryChart.PeString.PointLabels(_rowIndex) = String.Empty
            Next

            ' The subset label and subtitle depend on the layout; the middle part of the subtitle
            ' is message 796 for the first and 890 for the second.
            Select Case _loadStage
                Case Is = 1
                    SetPrimaryChart.PeString.SubsetLabels(0) = AppState.Messages(1723)
                    SetPrimaryChart.PeString.SubTitle = AppState.Messages(1722) + AppState.Messages(796) + AppState.Messages(1721)

                Case Is = 2
                    SetPrimaryChart.PeString.SubsetLabels(0) = AppState.Messages(1726)
                    SetPrimaryChart.PeString.SubTitle = AppState.Messages(1722) + AppState.Messages(890) + AppState.Messages(1721)
            End Select


            ' The main title is the same ekz(4) text used for the column names, upper-cased.
            SetPrimaryChart.PeString.MainTitle = UCase$(AppState.ekz(4))

            SetPrimaryChart.PeFont.SubTitle.Font = "Times New Roman"
            SetPrimaryChart.PeFont.MainTitle.Font = "Times New Roman"
            SetPrimaryChart.PeFont.SizeTitleCntl = 0.8
            SetPrimaryChart.PeFont.MainTitle.Bold = True

            ' ShowAxis.Empty is applied to the right and top axes here, and to the left and bottom
            ' ones further down.
            SetPrimaryChart.PeGrid.Option.ShowRYAxis = ShowAxis.Empty
            SetPrimaryChart.PeGrid.Option.ShowTXAxis = ShowAxis.Empty

            SetPrimaryChart.PeFunction.Reinitialize()

            SetPrimaryChart.PePlot.Option.BubbleSize = CType(2, BubbleSize)
            SetPrimaryChart.PeFont.FontSize = FontSize.Medium
            SetPrimaryChart.PeColor.BitmapGradientMode = True
            SetPrimaryChart.PeColor.QuickStyle = QuickStyle.MediumInset
            SetPrimaryChart.PeAnnotation.Show = True
            SetPrimaryChart.PeFont.GraphAnnotationTextSize = 110
            SetPrimaryChart.PeAnnotation.InFront = True
            SetPrimaryChart.PeUserInterface.Menu.AnnotationControl = True

            ' Each point uses four annotation slots, followed by one caption slot, so n points
            ' fill indices 0 to 4n.
            _annotationIndex = 0
            If _loadStage = 1 Then nx = n Else nx = nrows

            ' ReDim makes indices 0 to 5n, which covers the 4n+1 slots used; with no rows, only
            ' slot 0 exists and it holds the caption.
            ReDim _annotationTexts(nx * 5)

            Select Case _loadStage

                '//=========================================================

                Case Is = 1

                    ' For each point in the first layout: a type 5 slot in translucent blue at the
                    ' point, a bold type 37 slot with the point's label, a red type 41 slot at the
                    ' point, and a red type 185 slot at the origin.
                    For _rowIndex = 1 To _rowCount2
                        _annotationTexts(_annotationIndex) = String.Empty
                        SetPrimaryChart.PeAnnotation.Graph.X(_annotationIndex) = x(_rowIndex)
                        SetPrimaryChart.PeAnnotation.Graph.Y(_annotationIndex) = y(_rowIndex)
                        SetPrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 5
                        SetPrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(100, 0, 0, 255)
                        SetPrimaryChart.PeAnnotation.Graph.InFront(_annotationIndex) = CType(1, AnnotationInFront)
                        _annotationIndex = _annotationIndex + 1
                        _annotationTexts(_annotationIndex) = _pointLabels(_rowIndex)
                        SetPrimaryChart.PeAnnotation.Graph.X(_annotationIndex) = x(_rowIndex)
                        SetPrimaryChart.PeAnnotation.Graph.Y(_annotationIndex) = y(_rowIndex)
                        SetPrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 37
                        SetPrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(255, 0, 0, 0)
                        SetPrimaryChart.PeAnnotation.Graph.Text(_annotationIndex) = _pointLabels(_rowIndex)
                        ' BackColor has no index, so the same value is set again on every pass.
                        SetPrimaryChart.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
                        SetPrimaryChart.PeAnnotation.Graph.InFront(_annotationIndex) = CType(2, AnnotationInFront)
                        SetPrimaryChart.PeAnnotation.Graph.FontSize(_annotationIndex) = 0.9
                        SetPrimaryChart.PeAnnotation.Graph.Bold(_annotationIndex) = True

                        _annotationIndex = _annotationIndex + 1
                        _annotationTexts(_annotationIndex) = String.Empty
                        SetPrimaryChart.PeAnnotation.Graph.X(_annotationIndex) = x(_rowIndex)
                        SetPrimaryChart.PeAnnotation.Graph.Y(_annotationIndex) = y(_rowIndex)
                        SetPrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 41
                        SetPrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 255, 0, 0)
                        SetPrimaryChart.PeAnnotation.Graph.Text(_annotationIndex) = String.Empty
                        SetPrimaryChart.PeAnnotation.Graph.InFront(_annotationIndex) = CType(1, AnnotationInFront)

                        _annotationIndex = _annotationIndex + 1
                        _annotationTexts(_annotationIndex) = String.Empty
                        ' This fourth slot is placed at (0,0) rather than at the point.
                        SetPrimaryChart.PeAnnotation.Graph.X(_annotationIndex) = 0
                        SetPrimaryChart.PeAnnotation.Graph.Y(_annotationIndex) = 0
                        SetPrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 185
                        SetPrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 255, 0, 0)
                        SetPrimaryChart.PeAnnotation.Graph.Text(_annotationIndex) = String.Empty
                        SetPrimaryChart.PeAnnotation.Graph.InFront(_annotationIndex) = CType(1, AnnotationInFront)

                        SetPrimaryChart.PeAnnotation.Show = True
                        SetPrimaryChart.PePlot.Option.GraphDataLabels = False

                        ' This final increment moves to the next group of four, so point k starts
                        ' at slot 4(k-1).
                        _annotationIndex = _annotationIndex + 1
                    Next _rowIndex
                    '//=========================================================
                Case Is = 2
                    ' The second layout uses the same first two slots, then a blue type 40 slot at
                    ' the origin and a blue type 185 slot at the point, the reverse order of the
                    ' first layout.
                    For _rowIndex = 1 To _rowCount2
                        _annotationTexts(_annotationIndex) = String.Empty
                        SetPrimaryChart.PeAnnotation.Graph.X(_annotationIndex) = x(_rowIndex)
                        SetPrimaryChart.PeAnnotation.Graph.Y(_annotationIndex) = y(_rowIndex)
                        SetPrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 5
                        SetPrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(100, 0, 0, 255)
                        SetPrimaryChart.PeAnnotation.Graph.InFront(_annotationIndex) = CType(1, AnnotationInFront)
                        _annotationIndex = _annotationIndex + 1
                        _annotationTexts(_annotationIndex) = _pointLabels(_rowIndex)
                        SetPrimaryChart.PeAnnotation.Graph.X(_annotationIndex) = x(_rowIndex)
                        SetPrimaryChart.PeAnnotation.Graph.Y(_annotationIndex) = y(_rowIndex)
                        SetPrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 37
                        SetPrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(255, 0, 0, 0)
                        SetPrimaryChart.PeAnnotation.Graph.Text(_annotationIndex) = _pointLabels(_rowIndex)
                        SetPrimaryChart.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
                        SetPrimaryChart.PeAnnotation.Graph.InFront(_annotationIndex) = CType(2, AnnotationInFront)
                        SetPrimaryChart.PeAnnotation.Graph.FontSize(_annotationIndex) = 0.9
                        SetPrimaryChart.PeAnnotation.Graph.Bold(_annotationIndex) = True

                        _annotationIndex = _annotationIndex + 1
                        _annotationTexts(_annotationIndex) = String.Empty
                        SetPrimaryChart.PeAnnotation.Graph.X(_annotationIndex) = 0
                        SetPrimaryChart.PeAnnotation.Graph.Y(_annotationIndex) = 0
                        SetPrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 40
                        SetPrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(255, 0, 0, 255)
                        SetPrimaryChart.PeAnnotation.Graph.Text(_annotationIndex) = String.Empty
                        SetPrimaryChart.PeAnnotation.Graph.InFront(_annotationIndex) = CType(1, AnnotationInFront)

                        _annotationIndex = _annotationIndex + 1
                        _annotationTexts(_annotationIndex) = String.Empty
                        SetPrimaryChart.PeAnnotation.Graph.X(_annotationIndex) = x(_rowIndex)
                        SetPrimaryChart.PeAnnotation.Graph.Y(_annotationIndex) = y(_rowIndex)
                        SetPrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 185
                        SetPrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(255, 0, 0, 255)
                        SetPrimaryChart.PeAnnotation.Graph.Text(_annotationIndex) = String.Empty
                        SetPrimaryChart.PeAnnotation.Graph.InFront(_annotationIndex) = CType(1, AnnotationInFront)

                        SetPrimaryChart.PeAnnotation.Show = True
                        SetPrimaryChart.PePlot.Option.GraphDataLabels = False

                        _annotationIndex = _annotationIndex + 1
                    Next _rowIndex

            End Select


            ' After the loop, _annotationIndex equals 4·_rowCount2, the caption slot placed just
            ' off the origin.
            _annotationTexts(_annotationIndex) = String.Empty
            SetPrimaryChart.PeAnnotation.Graph.X(_annotationIndex) = 0.0001
            SetPrimaryChart.PeAnnotation.Graph.Y(_annotationIndex) = 0.0001
            SetPrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 37
            Select Case _loadStage
                Case Is = 1
                    SetPrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(255, 0, 100, 255)
                    ' The caption joins message 864 for the first layout, or 863 for the second,
                    ' with the upper-cased ekz(4) text.
                    SetPrimaryChart.PeAnnotation.Graph.Text(_annotationIndex) = AppState.Messages(864) & UCase$(AppState.ekz(4))
                Case Is = 2
                    SetPrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(255, 255, 0, 0)
                    SetPrimaryChart.PeAnnotation.Graph.Text(_annotationIndex) = AppState.Messages(863) & UCase$(AppState.ekz(4))
            End Select
            SetPrimaryChart.PeAnnotation.Graph.FontSize(_annotationIndex) = 1.3
            SetPrimaryChart.PeAnnotation.Graph.InFront(_annotationIndex) = CType(2, AnnotationInFront)
            SetPrimaryChart.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)

            ' Hot spots on annotations and data, together with Moveable, let the user interact
            ' with and drag the annotations.
            SetPrimaryChart.PeUserInterface.HotSpot.GraphAnnotation = True
            SetPrimaryChart.PeAnnotation.Graph.Moveable = True
            SetPrimaryChart.PeUserInterface.HotSpot.Data = True

            SetPrimaryChart.PeFont.FontSize = FontSize.Large

            ' Several settings below repeat values already assigned above, and the later
            ' assignment is the one that remains.
            SetPrimaryChart.PeUserInterface.Menu.ShowAnnotations = MenuControl.Hide
            SetPrimaryChart.PeAnnotation.Show = True
            SetPrimaryChart.PeAnnotation.InFront = True
            SetPrimaryChart.PeUserInterface.Menu.AnnotationControl = True
            SetPrimaryChart.PeConfigure.BorderTypes = TABorder.DropShadow
            SetPrimaryChart.PeColor.Text = Color.FromArgb(255, 0, 0, 0)
            SetPrimaryChart.PeUserInterface.HotSpot.GraphAnnotation = True
            SetPrimaryChart.PeUserInterface.HotSpot.Data = True

            SetPrimaryChart.PeFont.FontSize = FontSize.Large

            ' MinMax scaling makes the chart use the fixed ranges below instead of fitting the
            ' data.
            SetPrimaryChart.PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
            SetPrimaryChart.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax

            Select Case _loadStage

                Case Is = 1
                    ' In the first layout, points lie within x in [-1, 0] and y in [0, 1], so the
                    ' range leaves margin around that quadrant.
                    SetPrimaryChart.PeGrid.Configure.ManualMinX = -1.2
                    SetPrimaryChart.PeGrid.Configure.ManualMaxX = 0.5
                    SetPrimaryChart.PeGrid.Configure.ManualMaxY = 1.2
                    SetPrimaryChart.PeGrid.Configure.ManualMinY = -0.2
                Case Is = 2
                    ' The second layout mirrors the first: x in [0, 1] and y in [-1, 0], with
                    ' matching margins.
                    SetPrimaryChart.PeGrid.Configure.ManualMaxX = 1.2
                    SetPrimaryChart.PeGrid.Configure.ManualMinX = -0.5
                    SetPrimaryChart.PeGrid.Configure.ManualMinY = -1.2
                    SetPrimaryChart.PeGrid.Configure.ManualMaxY = 0.2

            End Select

            ' The customisation dialog and these menu entries are hidden, which leaves the
            ' annotation menu as set above.
            SetPrimaryChart.PeUserInterface.Dialog.PlotCustomization = False
            SetPrimaryChart.PeUserInterface.Menu.DataShadow = MenuControl.Hide
            SetPrimaryChart.PeUserInterface.Menu.DataPrecision = MenuControl.Hide
            SetPrimaryChart.PeUserInterface.Menu.IncludeDataLabels = MenuControl.Hide
            SetPrimaryChart.PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
            SetPrimaryChart.PeUserInterface.Menu.ShowLegend = MenuControl.Hide
            SetPrimaryChart.PeUserInterface.Menu.GridLine = MenuControl.Hide
            SetPrimaryChart.PeUserInterface.Menu.Maximize = MenuControl.Hide
            SetPrimaryChart.PeUserInterface.Cursor.PromptTracking = False

            SetPrimaryChart.PeGrid.Option.ShowYAxis = ShowAxis.Empty
            SetPrimaryChart.PeGrid.Option.ShowXAxis = ShowAxis.Empty

            SetPrimaryChart.PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
            SetPrimaryChart.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)

            ' The scratch tables are dropped again once the chart is built, on the success path
            ' only.
            comandaSQL = "drop table wf1"
            AppState.ExecuteSqlQuiet(comandaSQL)
            comandaSQL = "drop table WT"
            AppState.ExecuteSqlQuiet(comandaSQL)
            ' Points are drawn as plain markers, while the labels come from the annotations.
            SetPrimaryChart.PePlot.Method = SGraphPlottingMethod.Point

            SetPrimaryChart.Refresh()
            SetPrimaryChart.Visible = True
            Me.Visible = True
            Me.Refresh()

            DragHandleButton.Enabled = True
            GetSecondaryChart.Visible = False
        Catch ex As System.Exception
            ' The error text and message 859 are both shown, and the drag button is re-enabled as
            ' on the success path.
            MessageBox.Show(ex.Message)
            DragHandleButton.Enabled = True
            MsgBox(AppState.Messages(859))
        Finally
        End Try

        ' This runs on both paths, so the chart image is rebuilt even after a failure.
        SetPrimaryChart.PeFunction.ReinitializeResetImage()

        ' Hiding before showing makes SpacerPanel's visibility change even if it was already
        ' visible, and it always ends up visible.
        SpacerPanel.Visible = False
        SpacerPanel.Visible = True

        ' MoveUpButton is enabled whether or not the chart was built.
        MoveUpButton.Enabled = True
    End Sub

End Class
