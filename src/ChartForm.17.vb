' Builds a two-axis scatter of analysis results on GraphControl. BuildGraph first checks the two
' axis numbers typed in the combo boxes. It then loads each item's X/Y coordinates and label into
' 1-based arrays and fills Z with marks that are mostly replaced by relative frequencies. Finally
' it passes everything to ChartConfigurator and sets the chart's annotations, titles, menus and
' plotting method. AppState.ProbePath is reused as the text for each query in turn, so each branch
' must set it right before ExecuteQuery or CountRows reads it.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Math
Imports System.Security.Permissions
Imports Gigasoft.ProEssentials.Enums

Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    Public Sub BuildGraph()
        Dim REDnum As Short, GREENnum As Short, BLUEnum As Short
        GetRichTextBox.Visible = False : GetGridView.Visible = False
        Dim L As Integer, flagsupp As Integer, kap As Integer, im As Integer, dimSOGGMAX As Integer
        Dim stri0 As String
        Dim k As Integer
        Dim DtimportRowCoordinates As DataTable, LETTERE As DataTable, DtanalyTAB_FTSupplemetary As DataTable
        Dim PlotStyle As Short
        Dim RowsCount As Integer
        Dim X() As Double, Y() As Double, Text() As String, Z() As Double
        Dim totFreq As Integer
        Dim STRtitolo As String, stringa2 As String, stringa3 As String
        Dim flagGL1 As Short, flagASCENDING As Short, flagGL2 As Short
        Dim j As Integer, j3 As Integer, jVar As Integer
        Dim CLASSIFsupp As DataTable

        If AppState.TableExists(StringTable2.GetText(858468364)) Then flagGL2 = 1
        LineStyleCombo.Enabled = True
        GetRichTextBox.Visible = False
        MainGraph.Visible = False
        GetChartControl.Visible = False
        GraphControl.Visible = True
        GraphMenu.Visible = False
        Call ReportBuilder.LoadTopValues()
        ' FactorCount is the upper bound for both axis numbers, so valid axes run from 1 to
        ' FactorCount.
        dimSOGGMAX = AppState.FactorCount

        'controllo errori inserimento numero origine riga e colonna assegnazione
        If (Val(Trim(GetTertiaryComboBox.Text)) < 1) Or (Val(Trim(GetTertiaryComboBox.Text)) > dimSOGGMAX) Then
            MsgBox(AppState.Messages(835))
            ' Val returns 0 for blank or non-numeric text, so such input fails this test too. For
            ' example, with FactorCount 5, typing "7" shows message 835, closes file number 2 and
            ' leaves before any query runs.
            GetTertiaryComboBox.Focus() : FileClose(2) : Exit Sub
        End If

        If (Val(Trim(GetQuaternaryComboBox.Text)) < 1) Or (Val(Trim(GetQuaternaryComboBox.Text)) > dimSOGGMAX) Then
            MsgBox(AppState.Messages(919))
            GetQuaternaryComboBox.Focus() : FileClose(2) : Exit Sub
        End If

        ' Indices 1 to 300 hold items and index 0 is not filled, matching the 1-based loops
        ' further down.
        ReDim X(300) : ReDim Y(300) : ReDim Text(300) : ReDim Z(300)
        flagGL1 = 0
        If AppState.TableExists(StringTable2.GetText(858405888)) Then flagGL1 = 1

        ' ProbePath first names a table for CheckTableExists, which sets TableFound. It is then
        ' overwritten with one of the coordinate queries, chosen by TableFound, flagGL1 and
        ' whether the Situation text equals message 1223.
        AppState.ProbePath = StringTable2.GetText(858690304)
        Call AppState.CheckTableExists(AppState.ProbePath)
        If AppState.TableFound Then
            If Not flagGL1 = 1 Then
                If CB_UPDATER_Situation.Text = AppState.Messages(1223) Then
                    AppState.ProbePath = StringTable2.GetText(858690469)
                Else
                    AppState.ProbePath = StringTable2.GetText(858690089)
                End If
            Else
                If CB_UPDATER_Situation.Text = AppState.Messages(1223) Then
                    AppState.ProbePath = StringTable2.GetText(858690213)
                Else
                    AppState.ProbePath = StringTable2.GetText(858690213)
                End If
            End If
        Else
            If Not flagGL1 = 1 Then
                If CB_UPDATER_Situation.Text = AppState.Messages(1223) Then
                    AppState.ProbePath = StringTable2.GetText(858691050)
                Else
                    AppState.ProbePath = StringTable2.GetText(858690681)
                End If
            Else
                If CB_UPDATER_Situation.Text = AppState.Messages(1223) Then
                    AppState.ProbePath = StringTable2.GetText(858690756)
                Else
                    AppState.ProbePath = StringTable2.GetText(858690756)
                End If
            End If
        End If

        ' RowsCount keeps the original item count. ConfigureChart and the annotation loop below
        ' depend on it.
        DtimportRowCoordinates = AppState.ExecuteQuery(AppState.ProbePath) : RowsCount = DtimportRowCoordinates.Rows.Count
        flagASCENDING = 0
        ' A table at _filePaths(1) means plotted labels may be swapped for the text held in the
        ' LETTERE result.
        If AppState.TableExists(_filePaths(1)) Then flagASCENDING = 1

        If flagASCENDING = 1 Then
            If Not AppState._isLocked Then
                AppState.ProbePath = StringTable2.GetText(858690426)
            Else
                AppState.ProbePath = StringTable2.GetText(858691355)
            End If
        End If
        ' When flagASCENDING is 0, ProbePath still holds the coordinate query, so LETTERE is
        ' simply a second result of that query and is not read.
        LETTERE = AppState.ExecuteQuery(AppState.ProbePath)
        If flagASCENDING = 1 Then
            ' If the second column does not have the expected name, the table is dropped and the
            ' flag cleared, so the raw labels are kept.
            If Not LETTERE.Columns(1).ColumnName = StringTable2.GetText(858392344) Then
                Call AppState.DropTable(_filePaths(1))
                flagASCENDING = 0
            End If
        End If

        For _rowIndex = 0 To DtimportRowCoordinates.Rows.Count - 1
            ' Columns are read at axis number plus one. For example, X axis 2 and Y axis 3 read
            ' columns 3 and 4 of each row.
            j = CInt(1 + Val(Trim(GetTertiaryComboBox.Text)))
            j3 = CInt(1 + Val(Trim(GetQuaternaryComboBox.Text)))
            X(_rowIndex + 1) = DtimportRowCoordinates.Rows(_rowIndex)(j)
            Y(_rowIndex + 1) = DtimportRowCoordinates.Rows(_rowIndex)(j3)
            Text(_rowIndex + 1) = DtimportRowCoordinates.Rows(_rowIndex)("Parole")

            ' Labels starting with "var" are replaced from LETTERE column 1. If the other table
            ' exists, the row is the label's last two digits minus one ("var03" reads row 2);
            ' otherwise the same row index is used.
            If ((flagASCENDING = 1) And (Strings.Left(DtimportRowCoordinates.Rows(_rowIndex)("Parole"), 3) = "var")) Then
                If AppState.TableExists(StringTable2.GetText(858405888)) Then
                    jVar = CInt(Val(Strings.Right(Text(_rowIndex + 1), 2)) - 1)
                    Text(_rowIndex + 1) = LETTERE.Rows(jVar)(1)
                Else
                    Text(_rowIndex + 1) = LETTERE.Rows(_rowIndex)(1)
                End If
            End If
            ' A coordinate of exactly zero becomes 0.001, so no point is plotted with a zero value
            ' on either axis.
            If X(_rowIndex + 1) = 0 Then X(_rowIndex + 1) = 0.001
            If Y(_rowIndex + 1) = 0 Then Y(_rowIndex + 1) = 0.001
        Next _rowIndex

        L = _rowIndex
        flagASCENDING = 0
        ' The flag is read again because the table may have been dropped above. In that case the
        ' fallback marking below is used.
        If AppState.TableExists(_filePaths(1)) Then flagASCENDING = 1
        flagsupp = 0

        ' Without the table, Z flags every item whose label still starts with "var" as 1 and every
        ' other item as 0, and flagsupp counts the flagged ones.
        If Not flagASCENDING = 1 Then
            For k = 1 To DtimportRowCoordinates.Rows.Count
                Z(k) = 0
                If Strings.Left(Text(k), 3) = "var" Then
                    flagsupp = flagsupp + 1
                    Z(k) = 1
                End If
            Next k
        Else
            ' With the table, the items to mark come from a query chosen by _isLocked and by
            ' whether the other table exists.
            flagGL1 = 0
            If AppState.TableExists(StringTable2.GetText(858405888)) Then flagGL1 = 1
            If Not AppState._isLocked Then
                If flagGL1 = 1 Then
                    AppState.ProbePath = StringTable2.GetText(858691510)
                Else
                    AppState.ProbePath = StringTable2.GetText(858683430)
                End If
            Else
                If flagGL1 = 1 Then
                    AppState.ProbePath = StringTable2.GetText(858691111)
                Else
                    AppState.ProbePath = StringTable2.GetText(858685695)
                End If
            End If

            CLASSIFsupp = AppState.ExecuteQuery(AppState.ProbePath)

            ' The mark goes to each of the first GroupCount plotted items whose label equals
            ' a query row's label. Each match adds to flagsupp, so
            ' duplicates count more than once.
            For k = 0 To CLASSIFsupp.Rows.Count - 1
                For _rowIndex = 1 To AppState.GroupCount
                    If Text(_rowIndex) = CLASSIFsupp.Rows(k)(1) Then
                        flagsupp = flagsupp + 1
                        Z(_rowIndex) = 1
                    End If
                Next _rowIndex
            Next k
            CLASSIFsupp.Dispose()
        End If

        ' Both input tables are released here, since only the arrays are needed from this point
        ' on.
        LETTERE.Dispose()
        DtimportRowCoordinates.Dispose()

        ' The two halves below follow the same pattern. A query whose row count becomes totFreq is
        ' chosen by _isLocked and flagGL1, and a second query is built with GroupCount inserted
        ' several times. Trim strips the leading space that Str adds to positive numbers, so 12 is
        ' inserted as "12", not " 12".
        If Not AppState._isLocked Then
            If flagGL1 = 1 Then
                AppState.ProbePath = StringTable2.GetText(858691294) & Trim(Str(AppState.GroupCount)) & StringTable2.GetText(858696164)
            Else
                AppState.ProbePath = StringTable2.GetText(858401446)
            End If
            ' ProbeLength is reset first because CountRows writes the count back through it.
            AppState.ProbeLength = 0
            Call AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
            totFreq = CInt(AppState.ProbeLength)
            If flagGL1 = 1 Then
                AppState.ProbePath = StringTable2.GetText(858682652) & Trim(Str(AppState.GroupCount)) _
                    & StringTable2.GetText(858682818) & Trim(Str(AppState.GroupCount)) _
                    & StringTable2.GetText(858682785) & Trim(Str(AppState.GroupCount)) _
                    & StringTable2.GetText(858696124) & Trim(Str(AppState.GroupCount)) _
                    & StringTable2.GetText(858695688) & Trim(Str(AppState.GroupCount)) _
                    & StringTable2.GetText(858682490) & Trim(Str(AppState.GroupCount)) & ""
            Else
                AppState.ProbePath = StringTable2.GetText(858682652) & Trim(Str(AppState.GroupCount)) _
                    & StringTable2.GetText(858682818) & Trim(Str(AppState.GroupCount)) _
                    & StringTable2.GetText(858682785) & Trim(Str(AppState.GroupCount)) _
                    & StringTable2.GetText(858682814) & Trim(Str(AppState.GroupCount)) _
                    & StringTable2.GetText(858682490) & Trim(Str(AppState.GroupCount)) & ""
            End If
        Else
            If flagGL1 = 1 Then
                AppState.ProbePath = StringTable2.GetText(858695869) & Trim(Str(AppState.GroupCount)) & StringTable2.GetText(858696659)
            Else
                AppState.ProbePath = StringTable2.GetText(858696303)
            End If
            AppState.ProbeLength = 0
            Call AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
            totFreq = CInt(AppState.ProbeLength)
            If flagGL1 = 1 Then
                AppState.ProbePath = StringTable2.GetText(858376944) & Trim(Str(AppState.GroupCount)) _
                    & StringTable2.GetText(858685613) & Trim(Str(AppState.GroupCount)) _
                    & StringTable2.GetText(858682785) & Trim(Str(AppState.GroupCount)) _
                    & StringTable2.GetText(858696235) & Trim(Str(AppState.GroupCount)) _
                    & StringTable2.GetText(858696350) & Trim(Str(AppState.GroupCount)) _
                    & StringTable2.GetText(858697009) & Trim(Str(AppState.GroupCount)) & ""
            Else
                AppState.ProbePath = StringTable2.GetText(858376944) & Trim(Str(AppState.GroupCount)) _
                    & StringTable2.GetText(858685613) & Trim(Str(AppState.GroupCount)) _
                    & StringTable2.GetText(858682785) & Trim(Str(AppState.GroupCount)) _
                    & StringTable2.GetText(858685590) & Trim(Str(AppState.GroupCount)) _
                    & StringTable2.GetText(858697009) & Trim(Str(AppState.GroupCount)) & ""
            End If
        End If

        ' Column 1 of each row is divided by totFreq. For example, 30 out of 600 gives 0.05.
        DtanalyTAB_FTSupplemetary = AppState.ExecuteQuery(AppState.ProbePath)
        ' When unlocked, every row's ratio overwrites Z, including the earlier marks. When locked,
        ' only items marked 1 receive a ratio and the others keep 0.
        If Not AppState._isLocked Then
            For im = 0 To DtanalyTAB_FTSupplemetary.Rows.Count - 1
                Z(im + 1) = DtanalyTAB_FTSupplemetary.Rows(im)(1) / totFreq
            Next im
        Else
            For im = 0 To DtanalyTAB_FTSupplemetary.Rows.Count - 1
                If Z(im + 1) = 1 Then
                    Z(im + 1) = DtanalyTAB_FTSupplemetary.Rows(im)(1) / totFreq
                End If
            Next im
        End If
        DtanalyTAB_FTSupplemetary.Dispose()

        ' The control is reset and re-initialised before ConfigureChart receives the arrays, so
        ' nothing from an earlier build remains.
        GraphControl.PeFunction.Reinitialize()
        GraphControl.PeFunction.ReinitializeResetImage()
        GraphControl.PeFunction.Reset()
        PlotStyle = 1
        STRtitolo = "-"
        GraphControl.PeAnnotation.Show = False
        Call AppState.InitializeGraph(GraphControl)
        Call ChartConfigurator.ConfigureChart(GraphControl, Text, X, Y, Z, RowsCount, PlotStyle, STRtitolo)
        ' RowsCount is raised by one so that the loop "1 To RowsCount - 1" below covers items 1
        ' through the original count.
        RowsCount = RowsCount + 1
        ' Calling Rnd with a negative argument and then Randomize with a fixed seed restarts the
        ' random sequence. As a result, the point colours drawn by FillUniqueRandoms repeat
        ' identically on every build.
        Rnd(-1) : Randomize(0)

        ' All three axes use manual min/max scaling rather than automatic scaling.
        GraphControl.PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
        GraphControl.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax
        GraphControl.PeGrid.Configure.ManualScaleControlZ = ManualScaleControl.MinMax
        GraphControl.PeGrid.LineControl = GridLineControl.Both
        GetRichTextBox.Visible = False : GraphMenu.Visible = False
        MainGraph.Visible = False : GetChartControl.Visible = False
        GraphControl.Visible = True

        GraphControl.PeString.MainTitle = CB_UPDATER_Situation.Text
        GraphControl.PeString.SubTitle = StringTable2.GetText(858416116) & AppState.Messages(218) & StringTable2.GetText(858397353)

        GraphControl.PeFont.SubTitle.Font = "Times New Roman"
        GraphControl.PeFont.MainTitle.Font = "Times New Roman"
        GraphControl.PeFont.SizeTitleCntl = 1.0F
        ' Each axis title carries the pole taken from [end] at that axis number.
        GraphControl.PeString.SubTitle = "Coordinates on X: " & Str(Val(Trim(GetTertiaryComboBox.Text))) & " - pole " _
            & String.Format(StringTable2.GetText(858409984), AppState.[end](CInt(Val(Trim(GetTertiaryComboBox.Text))))) _
            & " , Coordinates on Y: " & Str(Val(Trim(GetQuaternaryComboBox.Text))) & " - pole " _
            & String.Format(StringTable2.GetText(858409984), AppState.[end](CInt(Val(Trim(GetQuaternaryComboBox.Text))))) & "s"

        ' kap is the 0-based annotation and colour index, so it always equals _rowIndex minus one.
        kap = 0
        For _rowIndex = 1 To RowsCount - 1
            Call ChartConfigurator.FillUniqueRandoms(RowsCount, REDnum, GREENnum, BLUEnum)
            ' Each point gets a fully opaque colour built from the three values FillUniqueRandoms
            ' returns.
            GraphControl.PeColor.PointColors(0, kap) = Color.FromArgb(255, REDnum, GREENnum, BLUEnum)
            ' Each annotation sits at its item's coordinates and shows its label, so labels follow
            ' the same data as the points.
            GraphControl.PeAnnotation.Graph.X(kap) = X(_rowIndex) : GraphControl.PeAnnotation.Graph.Y(kap) = Y(_rowIndex)
            GraphControl.PeAnnotation.Graph.Type(kap) = 37 : GraphControl.PeAnnotation.Graph.Text(kap) = Text(_rowIndex)
            GraphControl.PeAnnotation.Graph.InFront(kap) = CType(2, AnnotationInFront)
            GraphControl.PeFont.GraphAnnotationTextSize = 100
            GraphControl.PeAnnotation.Graph.Bold(kap) = True
            GraphControl.PeAnnotation.Show = True
            kap = kap + 1
        Next _rowIndex

        GraphControl.PePlot.Option.GraphDataLabels = False

        ' Labels can be dragged, and hot spots respond to annotations rather than to data points.
        GraphControl.PeAnnotation.Graph.Moveable = True

        GraphControl.PeUserInterface.HotSpot.Data = False

        GraphControl.PeUserInterface.HotSpot.GraphAnnotation = True

        GraphControl.PeFont.FontSize = FontSize.Medium
        ' The annotation background is white with alpha 200, so points under a label stay partly
        ' visible.
        GraphControl.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)

        stri0 = Trim(GetTertiaryComboBox.Text) + ("; ") + Trim(GetQuaternaryComboBox.Text)

        ' Menu entries that would alter shadows, precision, data labels, point marks, the legend
        ' or the plot method are hidden from the user.
        GraphControl.PeUserInterface.Cursor.PromptTracking = False
        GraphControl.PeUserInterface.Menu.DataShadow = MenuControl.Hide
        GraphControl.PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        GraphControl.PeUserInterface.Menu.IncludeDataLabels = MenuControl.Hide

        GraphControl.PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
        GraphControl.PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        GraphControl.PeUserInterface.Menu.PlotMethod = MenuControl.Hide

        GraphControl.PePlot.Allow.Bubble = True
        ' Custom menu entry 0 is joined from three messages, with the same table separator placed
        ' between each pair.
        stringa2 = AppState.Messages(1445) & StringTable2.GetText(858410145) & AppState.Messages(205) & StringTable2.GetText(858410145) & AppState.Messages(174)
        GraphControl.PeUserInterface.Menu.CustomMenuText(0) = stringa2
        ' When the Situation text differs from message 1223, two more custom entries are added and
        ' plot method 7 is used; otherwise plot method 1 is used.
        If Not CB_UPDATER_Situation.Text = AppState.Messages(1223) Then
            stringa2 = StringTable2.GetText(858413846) & AppState.Messages(953) & StringTable2.GetText(858410145) & AppState.Messages(744)
            GraphControl.PeUserInterface.Menu.CustomMenuText(1) = stringa2
            stringa3 = AppState.Messages(1444) & StringTable2.GetText(858410145) & AppState.Messages(953) & StringTable2.GetText(858410145) & AppState.Messages(744)
            GraphControl.PeUserInterface.Menu.CustomMenuText(2) = stringa3
            GraphControl.PePlot.Method = CType(7, SGraphPlottingMethod)
        Else
            GraphControl.PePlot.Method = CType(1, SGraphPlottingMethod)
        End If

        ' The custom menu state is changed in any of three cases: the X axis is not below the Y
        ' axis, the Y axis is the last factor, or RowsCount is 50 or more. Because RowsCount was
        ' raised earlier, 49 items are enough to meet the last case.
        If ((Val(Trim(GetTertiaryComboBox.Text)) >= Val(Trim(GetQuaternaryComboBox.Text))) Or (Val(Trim(GetQuaternaryComboBox.Text)) = AppState.FactorCount) Or (RowsCount >= 50)) Then
            GraphControl.PeUserInterface.Menu.CustomMenu(1, 1) = CType(1, CustomMenu)
            GraphControl.PeUserInterface.Menu.CustomMenu(1, 2) = CType(1, CustomMenu)
        End If
        ' A "scatter" setting forces plot method 1, overriding the choice made above.
        If AppState.GraphSettings(7) = "scatter" Then
            GraphControl.PePlot.Method = CType(1, SGraphPlottingMethod)
        End If

        ' The desk is always white. In dark mode the graph background is also set to white and the
        ' border is removed.
        GraphControl.PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        If AppState.DarkModeEnabled Then
            GraphControl.PeColor.Desk = Color.White
            GraphControl.PeColor.GraphBackground = Color.White
            GraphControl.PeConfigure.BorderTypes = TABorder.NoBorder
        End If
        ' Refresh redraws the control only after every setting above is in place.
        GraphControl.Refresh()

        GraphControl.Visible = True : GraphMenu.Visible = False
        ' Query_secondo_quadrante() (once, for this space type with more than 20 points) is left
        ' out: no file holds its body.
    End Sub

End Class
