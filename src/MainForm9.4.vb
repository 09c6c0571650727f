' Validates two group numbers typed in LayoutComboBox and ModeComboBox, loads a series of formula
' strings through AppState.CaricaFormule, then reads word rows with X and Y coordinates and draws
' them on AnnotatedChart. The formula strings depend on ProfileLOK, ConstructMap, ShowCounts,
' ShowFamilyDetails and the italic-list check. Rows before the first row marked "(-)" are loaded
' as the chart series through ChartConfigurator.ConfigureChart. Rows from that marker on are drawn
' as blue annotations; when there are no such rows, every plotted point gets an upper-cased label
' instead, optionally sized from a second query. Axis limits come from a separate read of
' NewDSM_Words with a margin added, and then titles, colors, custom menu entries and button states
' are set. The method shares form fields such as _counterA, _shortStateA, RowCount, PointCount,
' ThresholdIndex and PlotResult with the rest of the form.
Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

    Private Sub BuildChart()

        '''EXTRACT DATA 
        Dim Xmax, Ymax, Xmin, Ymin As Single
        Dim SeriesIndex As Short
        Dim Words() As String
        Dim DT, DT2 As System.Data.DataTable
        Dim Xs(), Ys(), Values() As Double
        Dim N As Integer
        Dim XmaxMinimum, XminMinimum As Double
        Dim DT3 As System.Data.DataTable
        Dim X, FontScale As Double
        Dim J As Integer
        Dim CustomSt3, CustomSt4 As String

        ' Sets the upper bound _counterA for both group numbers. It is 10 when building a map, the
        ' current ChangeRadius capped at 50 otherwise, and 20 in profile mode, where the 20 is
        ' also written back to ChangeRadius. LoadTopValues runs in the map and profile cases
        ' before the checks below.
        If Not AppState.ProfileLOK Then
            If AppState.ConstructMap Then
                _counterA = 10
                ReportBuilder.LoadTopValues()
            Else
                _counterA = AppState.ChangeRadius
                If _counterA > 50 Then _counterA = 50
            End If
        Else
            AppState.ChangeRadius = 20
            _counterA = AppState.ChangeRadius
            ReportBuilder.LoadTopValues()
        End If

        ' The layout group must be numeric and within 1.._counterA; with _counterA 10, "0", "12"
        ' and "abc" all fail. On failure the method shows the message, puts focus back on the
        ' combo, closes file number 2 and returns before any formulas or data are loaded.
        If Not IsNumeric(Trim(LayoutComboBox.Text)) OrElse Val(Trim(LayoutComboBox.Text)) < 1 Or Val(Trim(LayoutComboBox.Text)) > _counterA Then
            MsgBox(AppState.Messages(835))
            LayoutComboBox.Focus()
            FileClose(2)
            Exit Sub
        End If

        ' Applies the same range check to the mode group, using its own message and focus target.
        If Not IsNumeric(Trim(ModeComboBox.Text)) OrElse Val(Trim(ModeComboBox.Text)) < 1 Or Val(Trim(ModeComboBox.Text)) > _counterA Then
            MsgBox(AppState.Messages(919))
            ModeComboBox.Focus()
            FileClose(2)
            Exit Sub
        End If

        _flagA = False

        AppState.MultilanguageFilter(StringTable2.GetString(858406051))
        ' _shortStateA becomes 1 only when the italic-list check passes, and it picks which
        ' formula variant is loaded in each branch below.
        _shortStateA = 0
        If AppState.IsOnItalicList(StringTable2.GetString(858405609)) Then _shortStateA = 1
        ' In non-profile mode, map builds load a query built from both group numbers, and other
        ' builds run CalculateFormula instead. ShowCounts and _shortStateA then choose the text
        ' passed to CaricaFormule, with the trimmed group numbers spliced between table strings.
        ' ProbePath is reused for each string, so after this block it holds only the last one
        ' loaded.
        If Not AppState.ProfileLOK Then
            If AppState.ConstructMap Then
                AppState.MultilanguageFilter(StringTable2.GetString(858406064))
                AppState.ProbePath = StringTable2.GetString(858403376) + Trim(LayoutComboBox.Text) + StringTable2.GetString(858404164) + Trim(ModeComboBox.Text) + StringTable2.GetString(858404133)
                AppState.CaricaFormule(AppState.ProbePath)
            Else
                CalculateFormula()
            End If

            If AppState.ShowCounts Then
                If Not _shortStateA = 1 Then
                    AppState.ProbePath = StringTable2.GetString(858404105) + Trim(LayoutComboBox.Text) +
                                StringTable2.GetString(858404300) + Trim(ModeComboBox.Text) +
                                StringTable2.GetString(858404261) + Trim(LayoutComboBox.Text) +
                                StringTable2.GetString(858404300) + Trim(ModeComboBox.Text) + "] } )"
                    AppState.CaricaFormule(AppState.ProbePath)
                Else
                    AppState.ProbePath = StringTable2.GetString(858403870) + Trim(LayoutComboBox.Text) +
                                StringTable2.GetString(858404300) + Trim(ModeComboBox.Text) + StringTable2.GetString(858404007)
                    AppState.CaricaFormule(AppState.ProbePath)
                    ' The third load in the italic branch happens only when no map is being built.
                    If Not AppState.ConstructMap Then
                        AppState.ProbePath = StringTable2.GetString(858404650) + Trim(LayoutComboBox.Text) +
                                    StringTable2.GetString(858404633) + Trim(ModeComboBox.Text) +
                                    StringTable2.GetString(858404843) + Trim(LayoutComboBox.Text) +
                                    StringTable2.GetString(858404300) + Trim(ModeComboBox.Text) +
                                    StringTable2.GetString(858404783) + Trim(LayoutComboBox.Text) +
                                    StringTable2.GetString(858404300) + Trim(ModeComboBox.Text) + StringTable2.GetString(858404419)
                        AppState.CaricaFormule(AppState.ProbePath)
                    End If
                End If
            Else
                If Not _shortStateA = 1 Then
                    AppState.ProbePath = StringTable2.GetString(858404399) + Trim(LayoutComboBox.Text) +
                                StringTable2.GetString(858404593) + Trim(ModeComboBox.Text) +
                                StringTable2.GetString(858404557) + Trim(LayoutComboBox.Text) +
                                StringTable2.GetString(858404593) + Trim(ModeComboBox.Text) + "] } )"
                    AppState.CaricaFormule(AppState.ProbePath)
                Else
                    AppState.ProbePath = StringTable2.GetString(858409225) + Trim(LayoutComboBox.Text) +
                                StringTable2.GetString(858404593) + Trim(ModeComboBox.Text) + StringTable2.GetString(858409439)
                    AppState.CaricaFormule(AppState.ProbePath)
                End If
            End If
        Else
            ' In profile mode, a family-details load may come first, and then _shortStateA chooses
            ' between two single-load forms.
            If AppState.ShowFamilyDetails Then
                AppState.MultilanguageFilter(StringTable2.GetString(858406037))
                AppState.ProbePath = StringTable2.GetString(858409003)
                AppState.CaricaFormule(AppState.ProbePath)
            End If
            If Not _shortStateA = 1 Then
                AppState.ProbePath = StringTable2.GetString(858409154) + Trim(LayoutComboBox.Text) +
                            StringTable2.GetString(858404593) + Trim(ModeComboBox.Text) + StringTable2.GetString(858409118)
                AppState.CaricaFormule(AppState.ProbePath)
            Else
                AppState.ProbePath = StringTable2.GetString(858409225) + Trim(LayoutComboBox.Text) +
                            StringTable2.GetString(858404593) + Trim(ModeComboBox.Text) + StringTable2.GetString(858409439)
                AppState.CaricaFormule(AppState.ProbePath)
            End If
        End If

        ' The arrays are used 1-based, so index 0 stays unused and up to 300 rows fit. Values is
        ' filled only in the trend-diagram branch.
        ReDim Xs(300), Ys(300), Words(300), Values(300)

        ' Map builds, and any secondary selection other than Messages(672), read all of
        ' NewDSM_Words; that one selection reads a different query.
        If AppState.ConstructMap Then
            AppState.ProbePath = "SELECT * FROM NewDSM_Words"
        Else
            If SecondaryComboBox.Text = AppState.Messages(672) Then
                AppState.ProbePath = StringTable2.GetString(858409949)
            Else
                AppState.ProbePath = "SELECT * FROM NewDSM_Words"
            End If
        End If
        DT = AppState.RetrieveDataTable(AppState.ProbePath)

        ' Column 1 holds the word and columns 2 and 3 the X and Y values, while column 0 is
        ' checked for the "(-)" marker. An exact zero on either axis is stored as 0.001.
        RowCount = DT.Rows.Count
        ThresholdIndex = 0
        For _rowIndex = 1 To RowCount
            Words(_rowIndex) = DT.Rows(_rowIndex - 1)(1)
            Xs(_rowIndex) = DT.Rows(_rowIndex - 1)(2)
            Ys(_rowIndex) = DT.Rows(_rowIndex - 1)(3)

            If Xs(_rowIndex) = 0 Then Xs(_rowIndex) = 0.001
            If Ys(_rowIndex) = 0 Then Ys(_rowIndex) = 0.001

            ' The ThresholdIndex = 0 test keeps only the first marker's 1-based position. Example:
            ' a marker at row 7 of 10 gives PointCount 6, so rows 7 to 10 become annotations.
            If (ThresholdIndex = 0) And DT.Rows(_rowIndex - 1)(0) = "(-)" Then ThresholdIndex = _rowIndex
        Next _rowIndex

        SeriesIndex = 1
        ' When the marker is on the first row, or there is no marker, PointCount equals RowCount
        ' and every row goes into the series.
        If ThresholdIndex > 1 Then
            PointCount = ThresholdIndex - 1
        Else
            PointCount = RowCount
        End If

        PlotLabel = "BIPOLAR MAP"

        ' The chart is fully reset and given the shared settings before ConfigureChart loads the
        ' first PointCount entries of the arrays as series 1. Its result is kept in PlotResult as
        ' a Short.
        AnnotatedChart.PeUserInterface.Dialog.Modal = False
        AnnotatedChart.PeFunction.Reinitialize()
        AnnotatedChart.PeFunction.ReinitializeResetImage()
        AnnotatedChart.PeFunction.Reset()
        AppState.ConfigurePg(AnnotatedChart)
        PlotResult = CShort(ChartConfigurator.ConfigureChart(AnnotatedChart, Words, Xs, Ys, Values, PointCount, SeriesIndex, PlotLabel))

        ' MinMax scaling makes both axes use the ManualMin and ManualMax values set below.
        AnnotatedChart.PeGrid.Configure.ManualScaleControlX = Gigasoft.ProEssentials.Enums.ManualScaleControl.MinMax
        AnnotatedChart.PeGrid.Configure.ManualScaleControlY = Gigasoft.ProEssentials.Enums.ManualScaleControl.MinMax

        ' Extents come from a fresh read of NewDSM_Words rather than DT, so the axes span that
        ' table even when the series came from the other query. Xmax, Xmin, Ymax and Ymin start at
        ' 0, so zero always lies inside the range.
        AppState.ProbePath = "SELECT * FROM NewDSM_Words"
        DT2 = AppState.RetrieveDataTable(AppState.ProbePath)

        For _rowIndex = 0 To DT2.Rows.Count - 1
            If DT2.Rows(_rowIndex)(2) > Xmax Then Xmax = DT2.Rows(_rowIndex)(2)
            If DT2.Rows(_rowIndex)(2) < Xmin Then Xmin = DT2.Rows(_rowIndex)(2)
            If DT2.Rows(_rowIndex)(3) > Ymax Then Ymax = DT2.Rows(_rowIndex)(3)
            If DT2.Rows(_rowIndex)(3) < Ymin Then Ymin = DT2.Rows(_rowIndex)(3)
        Next _rowIndex

        DT2.Dispose()

        ' The margin is 0.25 on each side, or 0.025 in profile mode. For example, X values from
        ' -1.2 to 3 give a range of -1.45 to 3.25, or -1.225 to 3.025.
        If Not AppState.ProfileLOK Then

            AnnotatedChart.PeGrid.Configure.ManualMaxX = Xmax + 0.25
            AnnotatedChart.PeGrid.Configure.ManualMinX = Xmin - 0.25

            AnnotatedChart.PeGrid.Configure.ManualMaxY = Ymax + 0.25
            AnnotatedChart.PeGrid.Configure.ManualMinY = Ymin - 0.25

        Else
            AnnotatedChart.PeGrid.Configure.ManualMaxX = Xmax + 0.025
            AnnotatedChart.PeGrid.Configure.ManualMinX = Xmin - 0.025

            AnnotatedChart.PeGrid.Configure.ManualMaxY = Ymax + 0.025
            AnnotatedChart.PeGrid.Configure.ManualMinY = Ymin - 0.025

        End If

        ' The RowCount - PointCount rows from the marker on become annotations 0 and up, type 37,
        ' blue, labelled with their word. Example: RowCount 10 and PointCount 6 map rows 7 to 10
        ' to annotations 0 to 3.
        If PointCount <> RowCount Then
            'PLOTTING THE NEGATIVE VALUES 

            AnnotatedChart.PeAnnotation.Show = True

            AnnotatedChart.PeFont.GraphAnnotationTextSize = 90
            AnnotatedChart.PeAnnotation.InFront = True
            AnnotatedChart.PeUserInterface.Menu.AnnotationControl = True

            For _rowIndex = 0 To RowCount - PointCount - 1
                AnnotatedChart.PeAnnotation.Graph.X.Item(_rowIndex) = Xs(PointCount + 1 + _rowIndex)
                AnnotatedChart.PeAnnotation.Graph.Y.Item(_rowIndex) = Ys(PointCount + 1 + _rowIndex)
                AnnotatedChart.PeAnnotation.Graph.Type.Item(_rowIndex) = 37
                AnnotatedChart.PeAnnotation.Graph.Color.Item(_rowIndex) = Color.FromArgb(255, 0, 0, 255)
                AnnotatedChart.PeAnnotation.Graph.Text.Item(_rowIndex) = Words(PointCount + 1 + _rowIndex)
                AnnotatedChart.PeAnnotation.Graph.InFront.Item(_rowIndex) = CType(2, Gigasoft.ProEssentials.Enums.AnnotationInFront)
            Next _rowIndex

        Else

            ' With no marker rows, each series point is repeated as a bold, upper-cased
            ' annotation. In trend-diagram mode, more formulas are loaded first, and which one
            ' depends on whether DimensionCount is 4.
            If AppState.ShowWordsCollocationTrendDiagrams Then

                AppState.MultilanguageFilter(StringTable2.GetString(858409556))
                If AppState.DimensionCount = 4 Then
                    AppState.ProbePath = StringTable2.GetString(858409514)
                Else
                    AppState.ProbePath = StringTable2.GetString(858409627)
                End If
                AppState.CaricaFormule(AppState.ProbePath)

                AppState.ProbePath = StringTable2.GetString(858410413)
                ' Row k of this query fills Values(k + 1), which sizes the label of series point k
                ' + 1, so its row order pairs with DT's. The -99999 and 99999 start values are
                ' replaced by the first row read.
                DT3 = AppState.RetrieveDataTable(AppState.ProbePath)

                XmaxMinimum = -99999
                XminMinimum = 99999
                For _rowIndex = 0 To DT3.Rows.Count - 1
                    Values(_rowIndex + 1) = CDbl(DT3.Rows(_rowIndex)(1))
                    X = Values(_rowIndex + 1)
                    XminMinimum = Math.Min(XminMinimum, X)
                    XmaxMinimum = Math.Max(XmaxMinimum, X)
                Next _rowIndex

                AppState.MultilanguageFilter(StringTable2.GetString(858409556))

                ' N counts annotations from 0 while _rowIndex walks the points from 1.
                N = 0

                For _rowIndex = 1 To PointCount
                    AnnotatedChart.PeAnnotation.Graph.X.Item(N) = Xs(_rowIndex)
                    AnnotatedChart.PeAnnotation.Graph.Y.Item(N) = Ys(_rowIndex)
                    AnnotatedChart.PeAnnotation.Graph.Type.Item(N) = 37
                    AnnotatedChart.PeAnnotation.Graph.Text.Item(N) = Words(_rowIndex).ToUpper
                    ' The label size is scaled linearly from 1.2 at the smallest value to 5.0 at
                    ' the largest. Example: min 2, max 10 and value 6 give 0.5 * 3.8 + 1.2 = 3.1.
                    ' If every value is equal, every label gets the smallest size, 1.2.
                    If XmaxMinimum <> XminMinimum Then
                        FontScale = (Values(_rowIndex) - XminMinimum) / (XmaxMinimum - XminMinimum) * 3.8 + 1.2
                    Else
                        FontScale = 1.2
                    End If
                    AnnotatedChart.PeAnnotation.Graph.InFront.Item(N) = CType(2, Gigasoft.ProEssentials.Enums.AnnotationInFront)
                    AnnotatedChart.PeAnnotation.Graph.FontSize.Item(N) = CSng(FontScale)
                    AnnotatedChart.PeAnnotation.Graph.Bold.Item(N) = True
                    AnnotatedChart.PeAnnotation.Show = True
                    N = N + 1
                Next _rowIndex

                AnnotatedChart.PePlot.Option.GraphDataLabels = False
                AnnotatedChart.PeUserInterface.Menu.AnnotationControl = True
            Else
                ' This branch gives every label the same chart-wide annotation text size of 80
                ' rather than a size per label.
                J = 0
                For _rowIndex = 1 To PointCount
                    AnnotatedChart.PeAnnotation.Graph.X.Item(J) = Xs(_rowIndex)
                    AnnotatedChart.PeAnnotation.Graph.Y.Item(J) = Ys(_rowIndex)
                    AnnotatedChart.PeAnnotation.Graph.Type.Item(J) = 37
                    AnnotatedChart.PeAnnotation.Graph.Text.Item(J) = Words(_rowIndex).ToUpper
                    AnnotatedChart.PeAnnotation.Graph.InFront.Item(J) = CType(2, Gigasoft.ProEssentials.Enums.AnnotationInFront)
                    AnnotatedChart.PeFont.GraphAnnotationTextSize = 80
                    AnnotatedChart.PeAnnotation.Graph.Bold.Item(J) = True
                    AnnotatedChart.PeAnnotation.Show = True
                    J = J + 1
                Next _rowIndex
                AnnotatedChart.PePlot.Option.GraphDataLabels = False
                AnnotatedChart.PeUserInterface.Menu.AnnotationControl = True
            End If

        End If

        ' Hot spots on data and annotations, the semi-transparent white annotation background and
        ' moveable annotations apply in every branch.
        AnnotatedChart.PeUserInterface.HotSpot.Data = True
        AnnotatedChart.PeUserInterface.HotSpot.GraphAnnotation = True

        AnnotatedChart.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
        AnnotatedChart.PeAnnotation.Graph.Moveable = True

        ' The main title repeats the text of the secondary selection.
        AnnotatedChart.PeString.MainTitle = SecondaryComboBox.Text

        ' Both subtitles give each group number, through Str with its leading sign space, followed
        ' by its formatted [end] entry; non-profile and profile modes use different lead strings.
        ' With family details in profile mode, only the two numbers are shown.
        If Not AppState.ProfileLOK Then
            ' CInt(CDbl(...)) indexes [end] with the group number already checked to be in
            ' 1.._counterA.
            AnnotatedChart.PeString.SubTitle = StringTable2.GetString(858403443) +
                                    Str(CDbl(LayoutComboBox.Text)) +
                                    StringTable2.GetString(858410043) +
                                    String.Format(StringTable2.GetString(858409984), AppState.[end](CInt(CDbl(LayoutComboBox.Text)))) +
                                    StringTable2.GetString(858410003) +
                                    Str(CDbl(ModeComboBox.Text)) +
                                    StringTable2.GetString(858410043) +
                                    String.Format(StringTable2.GetString(858409984), AppState.[end](CInt(CDbl(ModeComboBox.Text)))) +
                                    StringTable2.GetString(858410212)
        Else
            If Not AppState.ShowFamilyDetails Then
                AnnotatedChart.PeString.SubTitle = StringTable2.GetString(858410221) +
                                        Str(CDbl(LayoutComboBox.Text)) +
                                        StringTable2.GetString(858410043) +
                                        String.Format(StringTable2.GetString(858409984), AppState.[end](CInt(CDbl(LayoutComboBox.Text)))) +
                                        StringTable2.GetString(858410236) +
                                        Str(CDbl(ModeComboBox.Text)) +
                                        StringTable2.GetString(858410043) +
                                        String.Format(StringTable2.GetString(858409984), AppState.[end](CInt(CDbl(ModeComboBox.Text)))) +
                                        StringTable2.GetString(858410212)
            Else
                AnnotatedChart.PeString.SubTitle = StringTable2.GetString(858410221) +
                                        Str(CDbl(LayoutComboBox.Text)) +
                                        StringTable2.GetString(858410192) +
                                        Str(CDbl(ModeComboBox.Text))
            End If
        End If

        AnnotatedChart.PeFont.SubTitle.Font = "Times New Roman"
        AnnotatedChart.PeFont.SubTitle.Bold = False
        ' Fonts are set to fixed faces without bold, and the menu entries below are set to the 0
        ' value of MenuControl.
        AnnotatedChart.PeFont.FontSize = CType(1, Gigasoft.ProEssentials.Enums.FontSize)

        AnnotatedChart.PeFont.MainTitle.Font = "Times New Roman"
        AnnotatedChart.PeFont.MainTitle.Bold = False

        AnnotatedChart.PeUserInterface.Cursor.PromptTracking = False
        AnnotatedChart.PeUserInterface.Menu.DataShadow = CType(0, Gigasoft.ProEssentials.Enums.MenuControl)
        AnnotatedChart.PeUserInterface.Menu.DataPrecision = CType(0, Gigasoft.ProEssentials.Enums.MenuControl)
        AnnotatedChart.PeUserInterface.Menu.IncludeDataLabels = CType(0, Gigasoft.ProEssentials.Enums.MenuControl)
        AnnotatedChart.PeUserInterface.Menu.MarkDataPoints = CType(0, Gigasoft.ProEssentials.Enums.MenuControl)
        AnnotatedChart.PeUserInterface.Menu.ShowLegend = CType(0, Gigasoft.ProEssentials.Enums.MenuControl)
        AnnotatedChart.PeUserInterface.Menu.PlotMethod = CType(0, Gigasoft.ProEssentials.Enums.MenuControl)
        AnnotatedChart.PeColor.QuickStyle = CType(4, Gigasoft.ProEssentials.Enums.QuickStyle)

        ' The desk and graph background are assigned after the quick style and share one pale
        ' yellow, with black foreground.
        AnnotatedChart.PeColor.Desk = Color.FromArgb(255, 255, 255, 204)
        AnnotatedChart.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 204)
        AnnotatedChart.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 0)

        AnnotatedChart.PeFont.Label.Font = StringTable2.GetString(858400784)

        ' In trend-diagram mode the quick style is assigned twice, so the value 1 is the one left
        ' in place.
        If AppState.ShowWordsCollocationTrendDiagrams Then
            AnnotatedChart.PePlot.Option.GraphDataLabels = False
            AnnotatedChart.PeUserInterface.Menu.AnnotationControl = True
            AnnotatedChart.PeColor.QuickStyle = CType(10, Gigasoft.ProEssentials.Enums.QuickStyle)
            AnnotatedChart.PeColor.QuickStyle = CType(1, Gigasoft.ProEssentials.Enums.QuickStyle)
        End If

        ' Custom menu entry 0 is always filled. Entries 1 and 2 are filled only for the
        ' Messages(672) selection, which also chose the alternate query above, and each entry
        ' joins its texts with tabs.
        _textStateC = AppState.Messages(1445) + vbTab + AppState.Messages(205) + vbTab + AppState.Messages(174)
        AnnotatedChart.PeUserInterface.Menu.CustomMenuText(0) = _textStateC

        If SecondaryComboBox.Text = AppState.Messages(672) Then
            CustomSt4 = AppState.Messages(1455) + vbTab + AppState.Messages(953) + vbTab + AppState.Messages(744)
            AnnotatedChart.PeUserInterface.Menu.CustomMenuText(1) = CustomSt4
            CustomSt3 = StringTable2.GetString(858410153) + AppState.Messages(953) + vbTab + AppState.Messages(744)
            AnnotatedChart.PeUserInterface.Menu.CustomMenuText(2) = CustomSt3
        End If

        ClusteringControl.Visible = False
        ClusterInstructionsControl.Visible = False

        ' Dark mode swaps the pale yellow desk and background for white and changes the border
        ' type.
        If AppState.DarkModeEnabled Then

            AnnotatedChart.PeColor.Desk = Color.White
            AnnotatedChart.PeColor.GraphBackground = Color.White

            AnnotatedChart.PeConfigure.BorderTypes = CType(2, Gigasoft.ProEssentials.Enums.TABorder)

        End If

        ' The chart is shown and redrawn before the buttons change. Cancel and GetPrimary are
        ' enabled, Export is disabled and the subtitle label is hidden, while the main title box
        ' is hidden only in profile mode.
        AnnotatedChart.Visible = True
        AnnotatedChart.Refresh()

        Me.CancelButton.Enabled = True
        Me.ExportButton.Enabled = False
        SubtitleLabel.Visible = False

        If AppState.ProfileLOK Then MainTitleBox.Visible = False

        Me.GetPrimaryButton.Enabled = True

    End Sub

End Class
