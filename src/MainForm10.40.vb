' Rebuilds and draws the labelled scatter chart on PrimaryChart. Unless ActionCode is 88, it first
' prepares database tables through AppState command and query calls, along one of three paths
' chosen by whether a table exists, by RunCounter and by RecordCount. It then loads one row per
' point, each giving a label, x, y and a count that becomes a share of a total. Each point gets an
' annotation, either sized by its share or coloured by quadrant. Last, it sets menus, titles and
' axis ranges, and when _hasPendingSelection is set it runs a closing set of commands.
Imports Gigasoft.ProEssentials.Enums

Partial Friend NotInheritable Class MainForm10
    Inherits System.Windows.Forms.Form

    Private Sub BuildPlot()

        ' The wait cursor is put back only at the very end. The early Exit Sub in the RunCounter
        ' branch leaves it as it is.
        Cursor.Current = Cursors.WaitCursor

        ' An ActionCode of 88, which the callers set just for this call, skips all table preparation
        ' and plots from the tables as they already are.
        If AppState.ActionCode <> 88 Then

            ' Reads a record count into RecordCount, which later picks between the two
            ' sub-branches of the RunCounter = 0 path. It also clears ekz(20) before any
            ' preparation runs.
            AppState.ProbePath = StringTable2.GetString(858458049) : AppState.RecordCount = 0 : AppState.QueryCount(AppState.ProbePath, AppState.RecordCount) : AppState.ekz(20) = String.Empty

            ' o records that the table-exists path ran, so the other preparation paths and the
            ' shared closing steps further down are skipped.
            Dim o As Boolean = False

            Dim s As String = StringTable2.GetString(858431965)

            ' Because this is And rather than AndAlso, TableExists is called even when RunCounter
            ' is not 0.
            If AppState.TableExists(s) And AppState.RunCounter = 0 Then

                Dim sq As String = StringTable2.GetString(858426018) : AppState.RunCommand(sq)
                sq = StringTable2.GetString(858435179) : AppState.RunCommand(sq)
                AppState.ProbePath = StringTable2.GetString(858517238) : AppState.RunQuery(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858517175) : AppState.RunQuery(AppState.ProbePath)

                ' Setting the flag here makes the closing command block at the end of the method
                ' run after the chart is drawn.
                _hasPendingSelection = True : o = True

            End If

            If o = False Then

                ' RunCounter = 0 means a fresh preparation. Any other value takes the Else branch,
                ' which counts down and builds its queries from the counter.
                If AppState.RunCounter = 0 Then

                    _hasPendingSelection = True
                    Dim sq As String = StringTable2.GetString(858435051) : AppState.RunCommand(sq)

                    ' RecordCount comes from the QueryCount call at the top of the method. A
                    ' nonzero count takes the shorter sequence; zero takes the longer one and
                    ' clears _hasPendingSelection.
                    If AppState.RecordCount <> 0 Then

                        sq = StringTable2.GetString(858516791) : AppState.RunCommand(sq)
                        AppState.ProbePath = StringTable2.GetString(858516739) : AppState.RunQuery(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858516605) : AppState.RunQuery(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858516530) : AppState.RunQuery(AppState.ProbePath)
                        sq = StringTable2.GetString(858516663) : AppState.RunCommand(sq)

                        AppState.ProbePath = StringTable2.GetString(858516609) : AppState.RunQuery(AppState.ProbePath)
                        sq = StringTable2.GetString(858516791) : AppState.RunCommand(sq)

                    Else

                        ' With no records, the closing command block at the end is not wanted, so
                        ' the flag set just above is cleared again.
                        _hasPendingSelection = False
                        sq = StringTable2.GetString(858435051) : AppState.RunCommand(sq)
                        sq = StringTable2.GetString(858516791) : AppState.RunCommand(sq)

                        sq = StringTable2.GetString(858514254) : AppState.RunCommand(sq)
                        AppState.ProbePath = StringTable2.GetString(858514212) : AppState.RunQuery(AppState.ProbePath)

                        ' i1 is fixed at 1, so each query built from it below contains "1", since
                        ' Trim(CStr(1)) is "1".
                        Dim i1 As Short = 1
                        sq = StringTable2.GetString(858514427) & Trim(CStr(i1)) & StringTable2.GetString(858514310) & Trim(CStr(i1)) & StringTable2.GetString(858513956) : AppState.ProbePath = sq : AppState.RunQuery(AppState.ProbePath)
                        sq = StringTable2.GetString(858513928) & Trim(CStr(i1)) & StringTable2.GetString(858514310) & Trim(CStr(i1)) & StringTable2.GetString(858514135) : AppState.ProbePath = sq : AppState.RunQuery(AppState.ProbePath)

                        AppState.ProbePath = StringTable2.GetString(858514105) : AppState.RunQuery(AppState.ProbePath)
                        sq = StringTable2.GetString(858514254) : AppState.RunCommand(sq)

                        AppState.ProbePath = StringTable2.GetString(858516605) : AppState.RunQuery(AppState.ProbePath)
                        sq = StringTable2.GetString(858516663) : AppState.RunCommand(sq)

                        sq = StringTable2.GetString(858459766) & Trim(CStr(i1)) & StringTable2.GetString(858513780) & Trim(CStr(i1)) & StringTable2.GetString(858513665) & Trim(CStr(i1)) & StringTable2.GetString(858513694) : AppState.ProbePath = sq : AppState.RunQuery(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858513911) : AppState.RunQuery(AppState.ProbePath)
                        sq = StringTable2.GetString(858513835) & Trim(CStr(i1)) & StringTable2.GetString(858513502) & Trim(CStr(i1)) & StringTable2.GetString(858513460) : AppState.ProbePath = sq : AppState.RunQuery(AppState.ProbePath)

                        AppState.ProbePath = StringTable2.GetString(858514912) & Trim(CStr(i1)) & String.Empty : AppState.RunQuery(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858516609) : AppState.RunQuery(AppState.ProbePath)
                        sq = StringTable2.GetString(858516791) : AppState.RunCommand(sq)

                        sq = StringTable2.GetString(858516663) : AppState.RunCommand(sq)

                    End If

                    ' ripristino dati
                    Dim sc As String = Nothing : AppState.RunCommand(AppState.QueryText, sc)
                    ' Reloads the query result so that empty cells can be filled in below.
                    Dim dati_xx As DataTable = AppState.LoadTable(AppState.QueryText)

                    For _rowIndex = 0 To dati_xx.Rows.Count - 1
                        For _columnIndex = 1 To dati_xx.Columns.Count - 1
                            ' Convert.ToString turns DBNull into an empty string, so both null and
                            ' empty cells become 0. Column 0 is skipped because the loop starts at
                            ' 1.
                            If Convert.ToString(dati_xx.Rows(_rowIndex)(_columnIndex)) = String.Empty Then dati_xx.Rows(_rowIndex)(_columnIndex) = 0
                        Next
                    Next

                Else

                    ' The counter is lowered before it is used, so a RunCounter of 3 builds the
                    ' queries below with "2". Clearing the flag keeps the closing command block
                    ' from running on this path.
                    AppState.RunCounter -= 1 : _hasPendingSelection = False
                    Dim sq As String = StringTable2.GetString(858435051) : AppState.RunCommand(sq)
                    sq = StringTable2.GetString(858514832) : AppState.RunCommand(sq)
                    AppState.ProbePath = StringTable2.GetString(858514529) & CStr(AppState.RunCounter) & StringTable2.GetString(858514594) : AppState.RunQuery(AppState.ProbePath)
                    ' ProbeLength is reset to 0 before QueryValue fills it, so a stale value from
                    ' an earlier call cannot pass the check below.
                    AppState.ProbeLength = 0 : AppState.ProbePath = StringTable2.GetString(858515250) : AppState.QueryValue(AppState.ProbePath, AppState.ProbeLength)

                    ' A result under 10 shows a message and stops the drawing. Setting RunCounter
                    ' to 999 keeps it away from 0, so the next call enters this same branch again.
                    If AppState.ProbeLength < 10 Then
                        MsgBox(StringTable2.GetString(858515220))
                        sq = StringTable2.GetString(858514832) : AppState.RunCommand(sq)
                        AppState.RunCounter = 999 : Exit Sub
                    Else
                        ' This is reached only when ProbeLength is at least 10. It uses the
                        ' already lowered RunCounter, like the query above.
                        AppState.ProbePath = StringTable2.GetString(858515454) & CStr(AppState.RunCounter) & StringTable2.GetString(858515191) : AppState.RunQuery(AppState.ProbePath)
                        sq = StringTable2.GetString(858515113) : AppState.RunCommand(sq)
                    End If

                    AppState.ProbePath = StringTable2.GetString(858515135) : AppState.RunQuery(AppState.ProbePath)

                    AppState.ProbePath = StringTable2.GetString(858519853) : AppState.RunQuery(AppState.ProbePath)
                    sq = StringTable2.GetString(858515113) : AppState.RunCommand(sq)

                    sq = StringTable2.GetString(858514832) : AppState.RunCommand(sq)

                    ' prelievo dati
                    Dim sc As String = Nothing : AppState.RunCommand(AppState.QueryText, sc)

                End If

                ' These shared closing steps run after either RunCounter branch, but not after the
                ' table-exists path, because o skips this whole block.
                Dim sq1 As String = StringTable2.GetString(858520052)
                DataImportModule.RunScript(sq1)
                sq1 = StringTable2.GetString(858435179) : AppState.RunCommand(sq1)
                AppState.ProbePath = StringTable2.GetString(858520000) : AppState.RunQuery(AppState.ProbePath)
                sq1 = StringTable2.GetString(858406051) : AppState.RunCommand(sq1)

                ' Resetting the counter sends the next call down the fresh-preparation branch,
                ' unless a later path sets it again.
                AppState.RunCounter = 0

            End If

        End If

        AppState.DisplayValue = AppState.DisplayValue

        ' Points are stored from index 1. x, y and absol are resized below when there are more
        ' than 500 rows, and asl when there are more than 50.
        AppState.ReadMode = 0 : Dim x(0 To 500) As Double, y(0 To 500) As Double, se(0 To 500) As String, absol(0 To 500) As Double, asl(0 To 50) As String
        ' Only indices 1 to 50 are cleared, which matches the 1-based storage of points; index 0
        ' is left as it is.
        For _rowIndex = 1 To 50 : asl(_rowIndex) = String.Empty : Next

        ' lp is the total that each row's count is divided by below. For example, a count of 30
        ' with lp = 120 gives a share of 0.25.
        AppState.ProbePath = StringTable2.GetString(858517405) : AppState.ProbeLength = 0 : AppState.QueryTotal(AppState.ProbePath, AppState.ProbeLength) : Dim lp As Integer = CInt(AppState.ProbeLength)

        AppState.ProbePath = StringTable2.GetString(858519998) : Dim dati As DataTable = AppState.LoadTable(AppState.ProbePath)

        ' n drives every per-point loop below and is published as AppState.ItemCount.
        Dim n As Integer = dati.Rows.Count
        AppState.ItemCount = n
        SecondaryChart.Visible = False

        ' asl is redimensioned without Preserve, which is harmless because every entry from 1 to n
        ' is filled right after. x, y and absol keep their contents.
        If n > 50 Then ReDim asl(n)
        If n > 500 Then ReDim Preserve x(n), y(n), absol(n)

        ' _annotationTexts is sized 0 to n, so it holds one label per point at the same 1-based
        ' index as asl.
        ReDim _annotationTexts(n)
        For _rowIndex = 1 To n

            ' Row r-1 of the table fills point r. Column 1 gives the label, columns 2 and 3 give x
            ' and y, and column 4 gives the count; column 0 is not read.
            asl(_rowIndex) = dati.Rows(_rowIndex - 1).Item(1)
            Dim v01 As Single = CType(dati.Rows(_rowIndex - 1).Item(2), Single) : x(_rowIndex) = v01
            Dim v02 As Single = CType(dati.Rows(_rowIndex - 1).Item(3), Single) : y(_rowIndex) = v02
            ' v03 / lp uses VB's / operator, which does floating-point division even though both
            ' operands are integers, so the share keeps its fraction.
            Dim v03 As Integer = CType(dati.Rows(_rowIndex - 1).Item(4), Integer) : absol(_rowIndex) = v03 / lp

            ' A zero coordinate becomes 0.001, so no point lies exactly at 0. The quadrant tests
            ' further down therefore always place a point on one side of each axis.
            If x(_rowIndex) = 0 Then x(_rowIndex) = 0.001
            If y(_rowIndex) = 0 Then y(_rowIndex) = 0.001

            _annotationTexts(_rowIndex) = asl(_rowIndex)

        Next

        ' These start values make the first point set both the maximum and the minimum. With n = 0
        ' they stay -9999 and 9999.
        Dim ma As Single = -9999 : Dim mi As Single = 9999
        For _rowIndex = 1 To n
            If absol(_rowIndex) > ma Then ma = absol(_rowIndex)
            If absol(_rowIndex) < mi Then mi = absol(_rowIndex)
        Next
        ' When all shares are equal, widening the range by 5 avoids dividing by zero in the
        ' font-size formula. Every label then gets the smallest size, 1.2.
        If ma = mi Then ma = ma + 5

        ' ConfigureChart receives the point arrays, which are filled from index 1, along with 1
        ' and n.
        Dim ri1 As Short = 1 : Dim ri2 As Integer = n

        ' descrizione
        Dim d1 As String = StringTable2.GetString(858496995)

        ' #################################################################################################################

        PrimaryChart.PeFunction.Reinitialize()
        ' The chart is reset before it is configured, so settings from an earlier drawing do not
        ' carry into this one.
        PrimaryChart.PeFunction.ReinitializeResetImage() : PrimaryChart.PeFunction.Reset()

        PrimaryChart.PeUserInterface.Dialog.Modal = False
        AppState.ApplyChartStyle(PrimaryChart)
        ' This runs before the annotation loop, which then sets per-point annotations and colours
        ' at the 0-based index r-1 for point r.
        ChartConfigurator.ConfigureChart(PrimaryChart, asl, x, y, absol, ri2, ri1, d1)

        PrimaryChart.PeColor.QuickStyle = QuickStyle.LightNoBorder

        ' The generator is recreated with the fixed seed 255, so every call gives the same
        ' sequence of label colours for the points in the same order.
        Dim r As New Random() : Dim sd As Integer = 255
        For _rowIndex = 0 To 1 : r = New Random(sd) : Next

        Dim medx As Single, medy As Single
        Dim red As Short, green As Short, blue As Short

        For _rowIndex = 1 To n

            ' The comparison of ekz(7) selects between two modes. One shows labels sized by share
            ' in random colours over a hidden dot; the other colours each point by quadrant.
            If AppState.ekz(7) = StringTable2.GetString(858391784) Then

                ' NOME DESCRITTORE
                PrimaryChart.PeAnnotation.Graph.X(_rowIndex - 1) = x(_rowIndex) : PrimaryChart.PeAnnotation.Graph.Y(_rowIndex - 1) = y(_rowIndex)
                ' The share is scaled linearly onto font sizes from 1.2 to 5.0. For example, with
                ' mi = 0.2, ma = 0.6 and a share of 0.4: (0.4 − 0.2) / 0.4 × 3.8 + 1.2 = 3.1.
                Dim fo As Double = Nothing : fo = (absol(_rowIndex) - mi) / (ma - mi) * 3.8 + 1.2

                ' #################################################################################################################

                PrimaryChart.PeAnnotation.Graph.Type(_rowIndex - 1) = 37
                PrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = asl(_rowIndex).ToUpper
                PrimaryChart.PeAnnotation.Graph.InFront(_rowIndex - 1) = AnnotationInFront.TextInFrontOfData
                PrimaryChart.PeAnnotation.Graph.FontSize(_rowIndex - 1) = fo
                PrimaryChart.PeAnnotation.Graph.Bold(_rowIndex - 1) = True
                PrimaryChart.PeAnnotation.Show = True

                ' ######################################################

                Dim cl As Color = Color.FromArgb(r.Next(256), r.Next(256), r.Next(256))
                ' Each r.Next(256) returns 0 to 255, so every channel of the label colour can take
                ' any value.
                PrimaryChart.PeAnnotation.Graph.Color(_rowIndex - 1) = cl
                ' An opaque white dot on the white graph background set later leaves only the
                ' label visible in this mode.
                PrimaryChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(255, 255, 255, 255) ' x dot

                PrimaryChart.PeAnnotation.Graph.Bold(_rowIndex - 1) = False
                PrimaryChart.PeAnnotation.Graph.Font(_rowIndex - 1) = StringTable2.GetString(858464099)

            Else : PrimaryChart.PeAnnotation.Graph.X(_rowIndex - 1) = x(_rowIndex) : PrimaryChart.PeAnnotation.Graph.Y(_rowIndex - 1) = y(_rowIndex)
                PrimaryChart.PeAnnotation.Graph.Type(_rowIndex - 1) = 37

                ' medx and medy are never assigned and stay 0, so each point is classed by the
                ' signs of its x and y. Together with the earlier 0.001 replacement, exactly one
                ' of these four tests matches every point.
                If x(_rowIndex) > medx And y(_rowIndex) > medy Then PrimaryChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 255, 0, 0) : PrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable2.GetString(858464126) & asl(_rowIndex)
                If x(_rowIndex) > medx And y(_rowIndex) < medy Then PrimaryChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 65, 105, 225) : PrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable2.GetString(858464113) & asl(_rowIndex)
                If x(_rowIndex) < medx And y(_rowIndex) > medy Then PrimaryChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 124, 252, 0) : PrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable2.GetString(858464126) & asl(_rowIndex)
                If x(_rowIndex) < medx And y(_rowIndex) < medy Then PrimaryChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 255, 165, 0) : PrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable2.GetString(858464113) & asl(_rowIndex)

                ' red, green and blue also stay at their default 0, so every label in this mode is
                ' drawn in opaque black.
                PrimaryChart.PeAnnotation.Graph.Color(_rowIndex - 1) = Color.FromArgb(255, red, green, blue)
                PrimaryChart.PeAnnotation.Graph.InFront(_rowIndex - 1) = AnnotationInFront.TextInFrontOfData

                PrimaryChart.PeFont.GraphAnnotationTextSize = 1
                PrimaryChart.PeAnnotation.Graph.Bold(_rowIndex - 1) = True

            End If

        Next

        PrimaryChart.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 255)
        PrimaryChart.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)

        ' #################################################################################################################
        PrimaryChart.PeColor.Desk = Color.FromArgb(255, 255, 255, 255) : PrimaryChart.PePlot.Option.GraphDataLabels = False
        PrimaryChart.PeAnnotation.Show = True

        ' This chart-wide text size is set after the loop, so it replaces the value of 1 that the
        ' second mode sets inside the loop.
        PrimaryChart.PeFont.GraphAnnotationTextSize = 90 : PrimaryChart.PeAnnotation.InFront = True
        PrimaryChart.PeUserInterface.Menu.AnnotationControl = True

        ' fa sparire i data labels di tipo "Graph X/Y pairs"
        PrimaryChart.PePlot.Option.GraphDataLabels = False : PrimaryChart.PeAnnotation.Graph.Moveable = True
        ' #################################################################################################################

        PrimaryChart.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
        PrimaryChart.PeUserInterface.HotSpot.Data = False
        PrimaryChart.PeFont.Label.Bold = True ' assegna grassetto ai titoli
        PrimaryChart.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 0)

        PrimaryChart.PeUserInterface.HotSpot.GraphAnnotation = True

        If AppState.BubbleMode Then
            ' Bubble plotting needs both the permission and the method switched on, and this
            ' happens only when BubbleMode is set.
            PrimaryChart.PePlot.Allow.Bubble = True : PrimaryChart.PePlot.Method = SGraphPlottingMethod.Bubble
        End If

        ' MEMO MENU
        Dim gsq As String = CStr(AppState.Messages(1444)) & StringTable2.GetString(858410145) & CStr(AppState.Messages(953)) & StringTable2.GetString(858410145) & CStr(AppState.Messages(744))
        PrimaryChart.PeUserInterface.Menu.CustomMenuText(0) = gsq

        ' _fileNames is sized n + 10 and cleared, so any entries from an earlier call are gone
        ' before the list is refilled from index 1.
        ReDim _fileNames(n + 10)
        For _rowIndex = 0 To n + 10 : _fileNames(_rowIndex) = String.Empty : Next

        Dim dati_ As DataTable
        ' The file-list menu is built only for 50 points or fewer and only when a pending
        ' selection was flagged. Otherwise the menu is hidden further down.
        If n <= 50 And _hasPendingSelection Then

            AppState.NormalizeText(AppState.Messages(419)) : AppState.NormalizeText(AppState.Messages(1636))
            _menuText = AppState.Messages(419) & StringTable2.GetString(858392945) & AppState.Messages(1636)

            AppState.ProbePath = StringTable2.GetString(858519786)
            ' This query goes straight to the database with its own adapter instead of through
            ' AppState.LoadTable. Fill opens and closes the connection itself when the connection
            ' is closed.
            Dim sda As New SqlClient.SqlDataAdapter(AppState.ProbePath, AppState.ConnectionString) : dati_ = New DataTable
            sda.Fill(dati_)

            For _rowIndex = 0 To dati_.Rows.Count - 1
                ' File names are trimmed and stored from index 1, in the same order they are
                ' appended to the menu text.
                _fileNames(_rowIndex + 1) = CStr(Trim(dati_.Rows(_rowIndex).Item(0)))
                _menuText &= StringTable2.GetString(858410145) & _fileNames(_rowIndex + 1)
            Next

            PrimaryChart.PeUserInterface.Menu.CustomMenuText(1) = _menuText

        Else

            _menuText = AppState.Messages(1636)
            ' Hiding menu entry 1 keeps a file list built by an earlier call from still being
            ' offered.
            PrimaryChart.PeUserInterface.Menu.CustomMenuText(1) = _menuText : PrimaryChart.PeUserInterface.Menu.CustomMenu(1, 0) = CustomMenu.Hide
            ' svuota menu realizzato precedentemente

        End If

        gsq = CStr(AppState.Messages(1455)) & StringTable2.GetString(858410145) & CStr(AppState.Messages(953)) & StringTable2.GetString(858410145) & CStr(AppState.Messages(744))
        PrimaryChart.PeUserInterface.Menu.CustomMenuText(2) = gsq

        ' LETTURA e SCRITTURA TITOLI

        Dim sof As String = String.Empty ' sottotitolino
        ' UnitIndex values from 1 to 4 each choose a subtitle. Any other value leaves the subtitle
        ' empty.
        Select Case AppState.UnitIndex

            Case 1 : sof = StringTable2.GetString(858519774)
            Case 2 : sof = StringTable2.GetString(858519689)
            Case 3 : sof = StringTable2.GetString(858520443)
            Case 4 : sof = StringTable2.GetString(858520362)

        End Select

        ' #################################################################################################################
        PrimaryChart.PeUserInterface.HotSpot.Data = True
        ' The main title is a message followed by DisplayValue, formatted and then passed through
        ' a string replacement.
        PrimaryChart.PeString.MainTitle = AppState.Messages(701) & Replace(Format(AppState.DisplayValue, StringTable2.GetString(858393088)), StringTable2.GetString(858393101), StringTable2.GetString(858393109))
        PrimaryChart.PeString.SubTitle = UCase(sof)
        PrimaryChart.PeFont.SubTitle.Bold = True : PrimaryChart.PeFont.SubTitle.Font = StringTable2.GetString(858395664)
        PrimaryChart.PeFont.MainTitle.Bold = False : PrimaryChart.PeFont.MainTitle.Font = StringTable2.GetString(858395664)
        PrimaryChart.PeFont.SizeTitleCntl = 0.8
        PrimaryChart.PeFont.MainTitle.Bold = True
        ' #################################################################################################################

        PrimaryChart.PeUserInterface.Menu.ShowLegend = MenuControl.Default : PrimaryChart.PeUserInterface.Menu.DataPrecision = MenuControl.Default
        PrimaryChart.PeUserInterface.Dialog.PlotCustomization = False : PrimaryChart.PeUserInterface.Menu.IncludeDataLabels = MenuControl.Default

        PrimaryChart.PeUserInterface.Menu.DataShadow = MenuControl.Default
        PrimaryChart.PeUserInterface.Cursor.PromptTracking = False
        ' limita il menu

        PrimaryChart.PeUserInterface.Allow.Maximization = True : PrimaryChart.Visible = True

        PrimaryChart.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax
        ' The Y range grows by a tenth of its maximum, and the new minimum uses the already
        ' enlarged maximum. For example, max 10 and min 2 become max 11 and min 2 − 1.1 = 0.9.
        PrimaryChart.PeGrid.Configure.ManualMaxY = PrimaryChart.PeGrid.Configure.ManualMaxY + PrimaryChart.PeGrid.Configure.ManualMaxY * 1 / 10 : PrimaryChart.PeGrid.Configure.ManualMinY = PrimaryChart.PeGrid.Configure.ManualMinY - PrimaryChart.PeGrid.Configure.ManualMaxY * 1 / 10

        PrimaryChart.PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
        ' The X range is widened the same way, so a max of 10 and a min of 2 become 11 and 0.9.
        PrimaryChart.PeGrid.Configure.ManualMaxX = PrimaryChart.PeGrid.Configure.ManualMaxX + PrimaryChart.PeGrid.Configure.ManualMaxX * 1 / 10 : PrimaryChart.PeGrid.Configure.ManualMinX = PrimaryChart.PeGrid.Configure.ManualMinX - PrimaryChart.PeGrid.Configure.ManualMaxX * 1 / 10

        SecondaryChart.Visible = False : SpacerPanel.Visible = False : PrimaryChart.Visible = True

        ' The chart is refreshed once before the spacer panel is shown and once after it.
        PrimaryChart.Refresh() : SpacerPanel.Visible = True : PrimaryChart.Refresh()

        ' The flag keeps its value from an earlier call when preparation is skipped, so these
        ' commands can run even when ActionCode was 88.
        If _hasPendingSelection Then
            ' These commands run after the chart has been drawn from the tables, and only while a
            ' pending selection is flagged.
            Dim sq As String = StringTable2.GetString(858431945) : AppState.RunCommand(sq)
            sq = StringTable2.GetString(858431965) : AppState.RunCommand(sq)
            AppState.ProbePath = StringTable2.GetString(858520340) : AppState.RunQuery(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(858520534) : AppState.RunQuery(AppState.ProbePath)

        End If

        ' The cursor is restored only on this normal path to the end of the method.
        Cursor.Current = Cursors.Default

    End Sub

End Class
