' Builds an interactive ProEssentials scatter chart around the entry held in AppState.ekz(4). A
' one-time preparation pass runs only when a looked-up table is missing: it sends statements
' through AppState and exports two DataTables, the second carrying coordinates from
' ReportBuilder.ComputeCirclePoints. Every run then reads the prepared rows into 1-based arrays
' (slot 0 unused, at most 500 rows) and finds the row whose label matches the entry. It configures
' PrimaryChart through AppState.PrepareChart and ChartConfigurator.ConfigureChart. Point
' annotations fill the first slots, and each row of a second query adds three segment annotations
' after them, styled by the percentile rank of its third column.
Imports Gigasoft.ProEssentials.Enums
Imports Gigasoft.ProEssentials
Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class MainForm10
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and reads AppState.ekz, AppState.CompareFlag, AppState.AnalysisMode and
    ''' IsInitialized. It writes _pointLabels, _annotationTexts, _rowCount2, _statusText and
    ''' _annotationIndex, so after it returns those fields describe the last build.
    ''' </summary>
    Public Sub BuildGraph()

        ' The menu texts and the hidden secondary chart are set before the ekz(4) check, so they
        ' change even when the build exits early.
        RowContextMenu.Items(0).Text = StringTable2.Lookup(858451223)
        RowContextMenu.Items(1).Text = StringTable2.Lookup(858451441)

        GetSecondaryChart.Visible = False

        ' An empty ekz(4) ends the build after a message box, before any table or chart is
        ' touched. Every later step uses this value as idstaff_0.
        If AppState.ekz(4) = String.Empty Then
            MsgBox(StringTable2.Lookup(858503392))
            Exit Sub
        End If

        Dim idstaff_0 As String = AppState.ekz(4)

        ' Four coordinate arrays of 501 slots each. Data is stored from index 1, so at most 500
        ' rows fit. Index 0 is written only when no row matches idstaff_0. x_s/y_s and x_t/y_t are
        ' two parallel point sets, used later for start and end positions.
        Dim x_s(0 To 500) As Double
        Dim y_s(0 To 500) As Double

        Dim x_t(0 To 500) As Double
        Dim y_t(0 To 500) As Double

        Dim s_avv As String = StringTable2.Lookup(858426811)
        Dim strSQL_0 As String
        ' The whole preparation block runs only when TableExists reports false for the looked-up
        ' name. On later calls with that table present it is skipped, and the stored rows are
        ' reused. Inside it, each ResetTable comes before the statements that refill that name.
        If AppState.TableExists(s_avv) = False Then
            strSQL_0 = StringTable2.Lookup(858434843)
            AppState.ResetTable(strSQL_0)
            strSQL_0 = StringTable2.Lookup(858503961)
            AppState.ResetTable(strSQL_0)

            Dim limite As Short
            ' limite is 15 once IsInitialized is true and 25 otherwise. The number is concatenated
            ' into both of the next statements, each of which also carries idstaff_0.
            If IsInitialized = True Then
                limite = 15
            Else
                limite = 25
            End If

            AppState.ProbePath = StringTable2.Lookup(858457804) & limite & StringTable2.Lookup(858504174) & idstaff_0 & StringTable2.Lookup(858503703)
            AppState.ExecuteSql(AppState.ProbePath)

            AppState.ProbePath = StringTable2.Lookup(858457804) & limite & StringTable2.Lookup(858503808) & idstaff_0 & StringTable2.Lookup(858504623)
            AppState.ExecuteSql(AppState.ProbePath)

            AppState.ProbePath = StringTable2.Lookup(858504284)
            AppState.ExecuteSql(AppState.ProbePath)
            strSQL_0 = StringTable2.Lookup(858503961)
            AppState.ResetTable(strSQL_0)
            strSQL_0 = StringTable2.Lookup(858504209)
            AppState.ResetTable(strSQL_0)
            AppState.ProbePath = StringTable2.Lookup(858504417)
            AppState.ExecuteSql(AppState.ProbePath)

            ' tabella gets a single column and is filled from two queries in turn: first the rows
            ' of tabellaentita, then those of tab_parole_associate. Its row count is therefore
            ' their sum, with the second set following the first.
            Dim tabella As New DataTable

            tabella.Columns.Add(StringTable2.Lookup(858444171))

            AppState.ProbePath = StringTable2.Lookup(858504405)
            Dim tabellaentita As DataTable = AppState.QueryTable(AppState.ProbePath)

            For _rowIndex = 0 To tabellaentita.Rows.Count - 1
                Dim Item As DataRow = tabella.NewRow
                ' LateGet with a Nothing target and GetType(Strings) calls a shared member of the
                ' VB Strings module, chosen by the looked-up name, on the row's first column. The
                ' result becomes the single cell.
                Item(StringTable2.Lookup(858444171)) = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.Lookup(858401983), New Object() {tabellaentita.Rows(_rowIndex)(0)}, Nothing, Nothing, Nothing)
                tabella.Rows.Add(Item)
            Next

            AppState.ProbePath = StringTable2.Lookup(858504342)
            Dim tab_parole_associate As DataTable = AppState.QueryTable(AppState.ProbePath)

            For _rowIndex = 0 To tab_parole_associate.Rows.Count - 1
                Dim Item2 As DataRow = tabella.NewRow
                Item2(StringTable2.Lookup(858444171)) = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.Lookup(858401983), New Object() {tab_parole_associate.Rows(_rowIndex)(0)}, Nothing, Nothing, Nothing)
                tabella.Rows.Add(Item2)
            Next

            Dim sSQL_1 As String = StringTable2.Lookup(858504209)
            ' The combined table is exported under the name that was reset earlier in this block.
            ' That name is reset again a few steps below, before further statements run.
            AppState.ExportTableToFile(tabella, sSQL_1)

            strSQL_0 = StringTable2.Lookup(858435022)
            AppState.ResetTable(strSQL_0)

            AppState.ProbePath = StringTable2.Lookup(858505043)
            AppState.ExecuteSql(AppState.ProbePath)
            strSQL_0 = StringTable2.Lookup(858504209)
            AppState.ResetTable(strSQL_0)
            AppState.ProbePath = StringTable2.Lookup(858505187)
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.Lookup(858505174)
            AppState.ExecuteSql(AppState.ProbePath)

            strSQL_0 = StringTable2.Lookup(858434219)
            AppState.ResetTable(strSQL_0)
            AppState.ProbePath = StringTable2.Lookup(858504762) & idstaff_0 & StringTable2.Lookup(858501616) & idstaff_0 & StringTable2.Lookup(858426831)
            AppState.ExecuteSql(AppState.ProbePath)
            strSQL_0 = StringTable2.Lookup(858435068)
            AppState.ResetTable(strSQL_0)
            AppState.ProbePath = StringTable2.Lookup(858501595)
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.Lookup(858501328)
            AppState.ExecuteSql(AppState.ProbePath)

            strSQL_0 = StringTable2.Lookup(858406051)
            AppState.ResetTable(strSQL_0)

            ' This extra round runs only when CompareFlag is false. Like the statement just before
            ' it, it splices idstaff_0 in twice, and it ends with ResetTable on the name it began
            ' with.
            If AppState.CompareFlag = False Then
                strSQL_0 = StringTable2.Lookup(858501771)
                AppState.ResetTable(strSQL_0)
                AppState.ProbePath = StringTable2.Lookup(858501786) & idstaff_0 & StringTable2.Lookup(858502462) & idstaff_0 & StringTable2.Lookup(858426831)
                AppState.ExecuteSql(AppState.ProbePath)

                strSQL_0 = StringTable2.Lookup(858434219)
                AppState.ResetTable(strSQL_0)

                AppState.ProbePath = StringTable2.Lookup(858502420)
                AppState.ExecuteSql(AppState.ProbePath)

                strSQL_0 = StringTable2.Lookup(858501771)
                AppState.ResetTable(strSQL_0)
            End If

            Dim dim_0 As Short = 0

            ' ProbeLength is zeroed, passed to CountRows with the looked-up text, and then read
            ' into dim_0. Because dim_0 is Short, the count is narrowed, and it drives both
            ' ComputeCirclePoints calls.
            AppState.ProbePath = StringTable2.Lookup(858498855)
            AppState.ProbeLength = 0
            AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
            dim_0 = AppState.ProbeLength

            Dim pcon As Integer = 200
            ' Called twice with the same dim_0 but with pcon 200 and then 7. This gives the
            ' x_s/y_s and x_t/y_t point sets that are written into the export table below.
            Call ReportBuilder.ComputeCirclePoints(dim_0, pcon, x_s, y_s)

            pcon = 7
            Call ReportBuilder.ComputeCirclePoints(dim_0, pcon, x_t, y_t)

            strSQL_0 = StringTable2.Lookup(858502610)
            AppState.ResetTable(strSQL_0)

            AppState.ProbePath = StringTable2.Lookup(858502563)
            AppState.ExecuteSql(AppState.ProbePath)

            ' Six text columns: a constant tag, the row label, and then the x_s, y_s, x_t and y_t
            ' values for that row.
            Dim tab_righe As New DataTable

            tab_righe.Columns.Add(StringTable2.Lookup(858394103))
            tab_righe.Columns.Add(StringTable2.Lookup(858395803))
            tab_righe.Columns.Add(StringTable2.Lookup(858421684))
            tab_righe.Columns.Add(StringTable2.Lookup(858421633))
            tab_righe.Columns.Add(StringTable2.Lookup(858502185))
            tab_righe.Columns.Add(StringTable2.Lookup(858502203))

            Dim Item_righe As DataRow

            AppState.ProbePath = StringTable2.Lookup(858498855)
            Dim tabella_righe As DataTable = AppState.QueryTable(AppState.ProbePath)

            For _rowIndex = 0 To tabella_righe.Rows.Count - 1
                Item_righe = tab_righe.NewRow
                Item_righe(StringTable2.Lookup(858394103)) = StringTable2.Lookup(858390850)
                Item_righe(StringTable2.Lookup(858395803)) = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.Lookup(858401983), New Object() {tabella_righe.Rows(_rowIndex)(0)}, Nothing, Nothing, Nothing)
                ' Coordinates are read at _rowIndex + 1 because the arrays are filled from index
                ' 1, so query row 0 takes point 1. A query returning more than 500 rows would
                ' index past the arrays.
                Item_righe(StringTable2.Lookup(858421684)) = x_s(_rowIndex + 1)
                Item_righe(StringTable2.Lookup(858421633)) = y_s(_rowIndex + 1)
                Item_righe(StringTable2.Lookup(858502185)) = x_t(_rowIndex + 1)
                Item_righe(StringTable2.Lookup(858502203)) = y_t(_rowIndex + 1)
                tab_righe.Rows.Add(Item_righe)
            Next

            Dim sSQL_2 As String = StringTable2.Lookup(858406051)
            ' The export name is the one reset earlier in the block. It is reset again just after
            ' the block, outside the If, so every run passes through that reset.
            AppState.ExportTableToFile(tab_righe, sSQL_2)

            AppState.ProbePath = StringTable2.Lookup(858502149)
            AppState.ExecuteSql(AppState.ProbePath)
        End If

        ' Everything from here on runs on every call, whether or not the preparation block ran.
        strSQL_0 = StringTable2.Lookup(858406051)
        AppState.ResetTable(strSQL_0)

        AppState.ProbePath = StringTable2.Lookup(858502305)
        AppState.ExecuteSql(AppState.ProbePath)

        strSQL_0 = StringTable2.Lookup(858405609)
        ' Which of the two statements runs depends on whether this second looked-up table already
        ' exists.
        If AppState.TableExists(strSQL_0) = False Then
            AppState.ProbePath = StringTable2.Lookup(858503032)
            AppState.ExecuteSql(AppState.ProbePath)
        Else
            AppState.ProbePath = StringTable2.Lookup(858502932)
            AppState.ExecuteSql(AppState.ProbePath)
        End If

        Dim giorno_0(0 To 500) As String
        Dim punti_0(0 To 500) As Double

        ' Clears the first 501 entries of _pointLabels so labels from a previous build do not
        ' survive when fewer rows come back. _pointLabels must therefore hold at least 501 slots.
        Array.Clear(_pointLabels, 0, 501)

        Dim righe As Integer
        Dim ind As Short
        Dim R0 As Short
        Dim G0 As Short
        Dim B0 As Short

        ' Any exception while the data rows are read is shown in a message box, and the method
        ' carries on, drawing whatever rows were loaded. righe stays 0 if the query itself fails.
        Try

            ' A nonzero AnalysisMode picks one query and zero picks the other. Both are read with
            ' the same column layout: column 1 is the label, columns 2 to 5 are coordinates, and
            ' column 6 is the amount.
            If Not AppState.AnalysisMode = 0 Then
                AppState.ProbePath = StringTable2.Lookup(858502735)
            Else
                AppState.ProbePath = StringTable2.Lookup(858502864)
            End If

            Dim tabellaDati As DataTable = AppState.QueryTable(AppState.ProbePath)
            righe = tabellaDati.Rows.Count
            ' AppState.RowTotal receives the data row count before any rows are copied, so it is
            ' set even if copying fails partway through.
            AppState.RowTotal = righe
            Dim AmountText As Single = -999999
            For _rowIndex = 0 To righe - 1
                If tabellaDati.Rows(_rowIndex)(6) > AmountText Then
                    AmountText = tabellaDati.Rows(_rowIndex)(6)
                End If
            Next

            ' Copies query row _rowIndex - 1 into slot _rowIndex of each array, keeping the
            ' 1-based layout. The label also goes into _pointLabels.
            For _rowIndex = 1 To righe
                giorno_0(_rowIndex) = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.Lookup(858401983), New Object() {tabellaDati.Rows(_rowIndex - 1)(1)}, Nothing, Nothing, Nothing)
                _pointLabels(_rowIndex) = giorno_0(_rowIndex)

                x_s(_rowIndex) = tabellaDati.Rows(_rowIndex - 1)(2)
                y_s(_rowIndex) = tabellaDati.Rows(_rowIndex - 1)(3)
                x_t(_rowIndex) = tabellaDati.Rows(_rowIndex - 1)(4)
                y_t(_rowIndex) = tabellaDati.Rows(_rowIndex - 1)(5)

                ' Exact zeros in x_s and y_s become 0.001 so each point lies strictly inside a
                ' quadrant. The labelling tests further down use strict > 0 and < 0, so a zero
                ' coordinate would get no text from them.
                If x_s(_rowIndex) = 0 Then
                    x_s(_rowIndex) = 0.001
                End If

                If y_s(_rowIndex) = 0 Then
                    y_s(_rowIndex) = 0.001
                End If

                ' punti_0 holds the amount times 100; for example, 0.42 becomes 42. These values
                ' later set the annotation font sizes.
                punti_0(_rowIndex) = tabellaDati.Rows(_rowIndex - 1)(6) * 100
                R0 = 0
                G0 = 0
                B0 = 0
            Next

            ' ind becomes the last row whose label equals idstaff_0, ignoring case. With no match
            ' it stays 0, so the zeroing below touches only the unused slot 0 and no point is
            ' highlighted.
            For _rowIndex = 1 To righe
                If UCase(giorno_0(_rowIndex)) = UCase(idstaff_0) Then
                    ind = _rowIndex
                End If
            Next
            ' The matched point is moved to the origin in both point sets. Because its x_s/y_s are
            ' now exactly 0, none of the later quadrant tests relabels it, and it keeps the text
            ' set in the first annotation pass.
            x_s(ind) = 0
            y_s(ind) = 0
            x_t(ind) = 0
            y_t(ind) = 0

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try

        Dim Poprt As Short = 1
        _rowCount2 = righe
        _statusText = StringTable2.Lookup(858463382)

        ' Reinitialize, ReinitializeResetImage and Reset clear the chart's previous contents
        ' before PrepareChart and ConfigureChart apply this build's settings. A rebuild therefore
        ' starts from an empty chart instead of adding to the last one.
        PrimaryChart.PeFunction.Reinitialize()
        PrimaryChart.PeFunction.ReinitializeResetImage()
        PrimaryChart.PeFunction.Reset()
        PrimaryChart.PeUserInterface.Dialog.Modal = False
        Call AppState.PrepareChart(PrimaryChart)

        _statusText = StringTable2.Lookup(858463382)
        ' ConfigureChart receives the labels, the x_s/y_s point set, the scaled amounts, the row
        ' count, Poprt = 1 and the status text.
        Call ChartConfigurator.ConfigureChart(PrimaryChart, giorno_0, x_s, y_s, punti_0, _rowCount2, Poprt, _statusText)
        PrimaryChart.PeColor.QuickStyle = Enums.QuickStyle.LightNoBorder

        ' min and max start at 9999 and -9999 and close in on the actual range of punti_0. If
        ' every value is equal, max is raised by 5 so the font-size scaling below never divides by
        ' zero.
        Dim max As Single = -9999, min As Single = 9999
        For _rowIndex = 1 To righe
            If punti_0(_rowIndex) > max Then max = punti_0(_rowIndex)
            If punti_0(_rowIndex) < min Then min = punti_0(_rowIndex)
        Next
        If max = min Then max = max + 5

        Rnd(-1)
        Randomize(0)

        ' _annotationTexts is resized to righe + 1 entries so slots 1 to righe can hold the
        ' labels. Its previous contents are discarded.
        ReDim _annotationTexts(righe)
        ' First annotation pass: one annotation per data point, at slot _rowIndex - 1, with type
        ' 37. The matched point gets a red point colour and the first label prefix, and the others
        ' get gold and the second prefix. The second pass below rewrites position, type, text and
        ' colour.
        For _rowIndex = 1 To righe
            R0 = 0
            G0 = 0
            B0 = 0
            PrimaryChart.PeAnnotation.Graph.X(_rowIndex - 1) = x_s(_rowIndex)
            PrimaryChart.PeAnnotation.Graph.Y(_rowIndex - 1) = y_s(_rowIndex)
            PrimaryChart.PeAnnotation.Graph.Type(_rowIndex - 1) = 37
            If _rowIndex = ind Then
                PrimaryChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 255, 0, 0)
                PrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable2.Lookup(858464113) & giorno_0(_rowIndex)
            Else
                PrimaryChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 255, 215, 0)
                PrimaryChart.PeAnnotation.Graph.Color(_rowIndex - 1) = Color.FromArgb(255, R0, G0, B0)
                PrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable2.Lookup(858464126) & giorno_0(_rowIndex)
            End If

            PrimaryChart.PeAnnotation.Graph.InFront(_rowIndex - 1) = CType(2, Enums.AnnotationInFront)
            PrimaryChart.PeFont.GraphAnnotationTextSize = 1
            _annotationTexts(_rowIndex) = giorno_0(_rowIndex)

        Next

        ' righe is zeroed and handed to ReadCount. The value it holds afterwards, not the data row
        ' count, sets where the segment annotations start and how many points the second labelling
        ' pass covers.
        righe = 0
        AppState.ProbePath = StringTable2.Lookup(858507347)
        Call AppState.ReadCount(AppState.ProbePath, righe)

        AppState.ProbePath = StringTable2.Lookup(858507317)
        AppState.ExecuteSql(AppState.ProbePath)

        AppState.ProbePath = StringTable2.Lookup(858507514)
        AppState.ExecuteSql(AppState.ProbePath)

        AppState.ProbePath = StringTable2.Lookup(858508106)
        AppState.ExecuteSql(AppState.ProbePath)

        Dim nomeTabella As String = StringTable2.Lookup(858434219)
        Dim nomeCampo As String = StringTable2.Lookup(858508248)
        ' The statement runs only when HasField reports the field missing, so once the field
        ' exists, repeated builds do not run it again.
        If AppState.HasField(nomeTabella, nomeCampo) = False Then
            AppState.ProbePath = StringTable2.Lookup(858508196)
            AppState.ExecuteSql(AppState.ProbePath)
        End If

        AppState.ProbePath = StringTable2.Lookup(858508184)
        AppState.ExecuteSql(AppState.ProbePath)

        AppState.ProbePath = StringTable2.Lookup(858507803)
        AppState.ExecuteSql(AppState.ProbePath)

        ' The current righe value is spliced into both of these statements.
        AppState.ProbePath = StringTable2.Lookup(858507928) & righe & StringTable2.Lookup(858397353)
        AppState.ExecuteSql(AppState.ProbePath)

        AppState.ProbePath = StringTable2.Lookup(858508630) & righe & StringTable2.Lookup(858397353)
        AppState.ExecuteSql(AppState.ProbePath)

        strSQL_0 = StringTable2.Lookup(858405609)
        ' Runs only when the second looked-up table exists. The block starts and ends with
        ' ResetTable on the same name, with three statements in between.
        If AppState.TableExists(strSQL_0) = True Then
            s_avv = StringTable2.Lookup(858508556)
            Call AppState.ResetTable(s_avv)
            AppState.ProbePath = StringTable2.Lookup(858508573)
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.Lookup(858508378)
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.Lookup(858508501)
            AppState.ExecuteSql(AppState.ProbePath)
            strSQL_0 = StringTable2.Lookup(858508556)
            AppState.ResetTable(strSQL_0)
        End If

        ' When ReadCount gives more than 150 for the looked-up text, the query is built with
        ' limite2 = 100 inserted; otherwise a fixed query is used. The same test is repeated later
        ' to choose the title.
        Dim limite2 As Integer = 100
        AppState.ProbeLength = 0
        AppState.ProbePath = StringTable2.Lookup(858509146)
        AppState.ReadCount(AppState.ProbePath, AppState.ProbeLength)
        If AppState.ProbeLength > 150 Then
            AppState.ProbePath = StringTable2.Lookup(858466482) & limite2 & StringTable2.Lookup(858509056)
        Else
            AppState.ProbePath = StringTable2.Lookup(858509269)
        End If

        Dim table As DataTable = AppState.QueryTable(AppState.ProbePath)

        Dim dx(table.Rows.Count - 1) As Single

        For _rowIndex = 0 To table.Rows.Count - 1

            dx(_rowIndex) = table.Rows(_rowIndex)(2)

        Next
        ' rawDx is a copy of the original column values. dx is overwritten in place, so ranking
        ' against dx itself would compare later rows with numbers that are already ranks. Each
        ' value instead gets its rank within the full original set.
        Dim rawDx() As Single = CType(dx.Clone(), Single())
        For _rowIndex = 0 To table.Rows.Count - 1
            dx(_rowIndex) = Convert.ToSingle(ReportBuilder.PercentileRank(rawDx, rawDx(_rowIndex)))

        Next

        ' _annotationIndex starts at righe - 1 and is incremented before each use, so the first
        ' segment annotation lands at slot righe, right after the point annotations. Each row
        ' writes three slots but advances four times. With righe = 10, row 0 uses slots 10, 11 and
        ' 12, and row 1 uses 14, 15 and 16.
        _annotationIndex = righe - 1

        For _rowIndex = 0 To table.Rows.Count - 1

            _annotationIndex += 1

            ' Columns 0 and 1 of each row are point indices into the 1-based coordinate arrays.
            ' The start annotation uses x_t/y_t when column 0 is the matched point and x_s/y_s
            ' otherwise.
            If table.Rows(_rowIndex)(0) = ind Then
                PrimaryChart.PeAnnotation.Graph.X(_annotationIndex) = x_t(CInt(table.Rows(_rowIndex)(0)))
                PrimaryChart.PeAnnotation.Graph.Y(_annotationIndex) = y_t(CInt(table.Rows(_rowIndex)(0)))
            Else
                PrimaryChart.PeAnnotation.Graph.X(_annotationIndex) = x_s(CInt(table.Rows(_rowIndex)(0)))
                PrimaryChart.PeAnnotation.Graph.Y(_annotationIndex) = y_s(CInt(table.Rows(_rowIndex)(0)))
            End If

            ' The rank chooses the marker type: 95 and up gives 89, 85 to 95 gives 44, 75 to 85
            ' gives 43, 65 to 75 gives 87, 50 to 65 gives 38, and below 50 gives 39. A rank of 80,
            ' for example, gives 43. Without CompareFlag, rows starting at the matched point are
            ' orange and all others are medium blue.
            If AppState.CompareFlag = False Then
                If table.Rows(_rowIndex)(0) = ind Then
                    If dx(_rowIndex) >= 95 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 89
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 255, 140, 0)
                    ElseIf dx(_rowIndex) < 95 And dx(_rowIndex) >= 85 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 44
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 255, 140, 0)
                    ElseIf dx(_rowIndex) < 85 And dx(_rowIndex) >= 75 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 43
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 255, 140, 0)
                    ElseIf dx(_rowIndex) < 75 And dx(_rowIndex) >= 65 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 87
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 255, 140, 0)
                    ElseIf dx(_rowIndex) < 65 And dx(_rowIndex) >= 50 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 38
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 255, 140, 0)
                    ElseIf dx(_rowIndex) < 50 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 39
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 255, 140, 0)
                    End If
                Else
                    If dx(_rowIndex) >= 95 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 89
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 0, 0, 205)
                    ElseIf dx(_rowIndex) < 95 And dx(_rowIndex) >= 85 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 44
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 0, 0, 205)
                    ElseIf dx(_rowIndex) < 85 And dx(_rowIndex) >= 75 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 43
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 0, 0, 205)
                    ElseIf dx(_rowIndex) < 75 And dx(_rowIndex) >= 65 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 87
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 0, 0, 205)
                    ElseIf dx(_rowIndex) < 65 And dx(_rowIndex) >= 50 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 38
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 0, 0, 205)
                    ElseIf dx(_rowIndex) < 50 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 39
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 0, 0, 205)
                    End If
                End If
            Else
                ' With CompareFlag set, the same rank bands apply, but three colours are used:
                ' orange for rows starting at the matched point, blue for rows ending at it, and
                ' gray for the rest.
                If table.Rows(_rowIndex)(0) = ind Then
                    If dx(_rowIndex) >= 95 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 89
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 255, 140, 0)
                    ElseIf dx(_rowIndex) < 95 And dx(_rowIndex) >= 85 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 44
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 255, 140, 0)
                    ElseIf dx(_rowIndex) < 85 And dx(_rowIndex) >= 75 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 43
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 255, 140, 0)
                    ElseIf dx(_rowIndex) < 75 And dx(_rowIndex) >= 65 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 87
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 255, 140, 0)
                    ElseIf dx(_rowIndex) < 65 And dx(_rowIndex) >= 50 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 38
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 255, 140, 0)
                    ElseIf dx(_rowIndex) < 50 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 39
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 255, 140, 0)
                    End If
                ElseIf table.Rows(_rowIndex)(1) = ind Then
                    If dx(_rowIndex) >= 95 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 89
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 0, 0, 205)
                    ElseIf dx(_rowIndex) < 95 And dx(_rowIndex) >= 85 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 44
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 0, 0, 205)
                    ElseIf dx(_rowIndex) < 85 And dx(_rowIndex) >= 75 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 43
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 0, 0, 205)
                    ElseIf dx(_rowIndex) < 75 And dx(_rowIndex) >= 65 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 87
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 0, 0, 205)
                    ElseIf dx(_rowIndex) < 65 And dx(_rowIndex) >= 50 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 38
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 0, 0, 205)
                    ElseIf dx(_rowIndex) < 50 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 39
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 0, 0, 205)
                    End If
                Else
                    If dx(_rowIndex) >= 95 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 89
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 169, 169, 169)
                    ElseIf dx(_rowIndex) < 95 And dx(_rowIndex) >= 85 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 44
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 169, 169, 169)
                    ElseIf dx(_rowIndex) < 85 And dx(_rowIndex) >= 75 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 43
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 169, 169, 169)
                    ElseIf dx(_rowIndex) < 75 And dx(_rowIndex) >= 65 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 87
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 169, 169, 169)
                    ElseIf dx(_rowIndex) < 65 And dx(_rowIndex) >= 50 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 38
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 169, 169, 169)
                    ElseIf dx(_rowIndex) < 50 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 39
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 169, 169, 169)
                    End If

                End If
            End If

            ' The start annotation carries no text. Its InFront value is 1, unlike the 2 given to
            ' the point annotations.
            PrimaryChart.PeAnnotation.Graph.Text(_annotationIndex) = String.Empty
            PrimaryChart.PeAnnotation.Graph.InFront(_annotationIndex) = CType(1, Enums.AnnotationInFront)
            _annotationIndex += 1

            ' The second and third annotations sit at the row's end point, normally x_s/y_s at
            ' column 1. When column 1 is the matched point, they use the x_t/y_t entry indexed by
            ' column 0. Both are gray and textless, with types 45 and 185.
            If table.Rows(_rowIndex)(1) = ind Then
                PrimaryChart.PeAnnotation.Graph.X(_annotationIndex) = x_t(CInt(table.Rows(_rowIndex)(0)))
                PrimaryChart.PeAnnotation.Graph.Y(_annotationIndex) = y_t(CInt(table.Rows(_rowIndex)(0)))
            Else
                PrimaryChart.PeAnnotation.Graph.X(_annotationIndex) = x_s(CInt(table.Rows(_rowIndex)(1)))
                PrimaryChart.PeAnnotation.Graph.Y(_annotationIndex) = y_s(CInt(table.Rows(_rowIndex)(1)))
            End If

            PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 45
            PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 170, 170, 170)
            PrimaryChart.PeAnnotation.Graph.Text(_annotationIndex) = String.Empty
            PrimaryChart.PeAnnotation.Graph.InFront(_annotationIndex) = CType(1, Enums.AnnotationInFront)
            _annotationIndex += 1

            If table.Rows(_rowIndex)(1) = ind Then
                PrimaryChart.PeAnnotation.Graph.X(_annotationIndex) = x_t(CInt(table.Rows(_rowIndex)(0)))
                PrimaryChart.PeAnnotation.Graph.Y(_annotationIndex) = y_t(CInt(table.Rows(_rowIndex)(0)))
            Else
                PrimaryChart.PeAnnotation.Graph.X(_annotationIndex) = x_s(CInt(table.Rows(_rowIndex)(1)))
                PrimaryChart.PeAnnotation.Graph.Y(_annotationIndex) = y_s(CInt(table.Rows(_rowIndex)(1)))
            End If

            PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 185
            PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 170, 170, 170)
            PrimaryChart.PeAnnotation.Graph.Text(_annotationIndex) = String.Empty
            PrimaryChart.PeAnnotation.Graph.InFront(_annotationIndex) = CType(1, Enums.AnnotationInFront)
            _annotationIndex += 1

        Next

        strSQL_0 = StringTable2.Lookup(858467105)
        AppState.ResetTable(strSQL_0)

        PrimaryChart.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
        PrimaryChart.PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        PrimaryChart.PePlot.Option.GraphDataLabels = False

        PrimaryChart.PeAnnotation.Show = True
        PrimaryChart.PeAnnotation.InFront = True
        PrimaryChart.PeUserInterface.Menu.AnnotationControl = True

        PrimaryChart.PePlot.Option.GraphDataLabels = False
        PrimaryChart.PeAnnotation.Graph.Moveable = True

        ' Widens min and max over slots 1 to righe using the current righe. The earlier +5
        ' adjustment survives, because Math.Max never lowers max.
        For _rowIndex = 1 To righe
            Dim importo As Double = punti_0(_rowIndex)
            min = Math.Min(min, importo)
            max = Math.Max(max, importo)
        Next

        For _rowIndex = 1 To righe
            PrimaryChart.PeAnnotation.Graph.X(_rowIndex - 1) = x_s(_rowIndex)
            PrimaryChart.PeAnnotation.Graph.Y(_rowIndex - 1) = y_s(_rowIndex)
            PrimaryChart.PeAnnotation.Graph.Type(_rowIndex - 1) = 37

            ' When ekz(7) equals the looked-up text, every point's font size is scaled; otherwise
            ' only the matched point's is. The size maps min..max onto 1.2..3.0. With min 20 and
            ' max 80, a value of 50 gives 30/60*1.8+1.2 = 2.1.
            If AppState.ekz(7) = StringTable2.Lookup(858391784) Then
                Dim ragioni As Double

                ragioni = (punti_0(_rowIndex) - min) / (max - min) * 1.8 + 1.2

                PrimaryChart.PeAnnotation.Graph.FontSize(_rowIndex - 1) = ragioni
            ElseIf _rowIndex = ind Then
                Dim ragioni As Double
                ragioni = (punti_0(_rowIndex) - min) / (max - min) * 1.8 + 1.2
                PrimaryChart.PeAnnotation.Graph.FontSize(_rowIndex - 1) = ragioni
            End If

            ' The label prefix follows the sign of y_s, whatever the sign of x: positive y gets
            ' the first prefix and negative y the second. A point with a zero coordinate matches
            ' no test and keeps its earlier text.
            If x_s(_rowIndex) > 0 And y_s(_rowIndex) > 0 Then
                PrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable2.Lookup(858464113) & giorno_0(_rowIndex)
            End If
            If x_s(_rowIndex) > 0 And y_s(_rowIndex) < 0 Then
                PrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable2.Lookup(858464126) & giorno_0(_rowIndex)
            End If
            If x_s(_rowIndex) < 0 And y_s(_rowIndex) > 0 Then
                PrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable2.Lookup(858464113) & giorno_0(_rowIndex)
            End If
            If x_s(_rowIndex) < 0 And y_s(_rowIndex) < 0 Then
                PrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable2.Lookup(858464126) & giorno_0(_rowIndex)
            End If
            ' Text colour is red for the matched point and navy for all the others.
            If ind = _rowIndex Then
                R0 = 255
                G0 = 0
                B0 = 0
            Else
                R0 = 0
                G0 = 0
                B0 = 128
            End If
            PrimaryChart.PeAnnotation.Graph.Color(_rowIndex - 1) = Color.FromArgb(255, R0, G0, B0)

            PrimaryChart.PeAnnotation.Graph.InFront(_rowIndex - 1) = CType(2, Enums.AnnotationInFront)
            PrimaryChart.PeFont.GraphAnnotationTextSize = 1
            _annotationTexts(_rowIndex) = giorno_0(_rowIndex)
        Next

        ' This overrides the text size of 1 set inside the loops; only this last value remains.
        PrimaryChart.PeFont.GraphAnnotationTextSize = 100
        PrimaryChart.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 255)
        PrimaryChart.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)

        ' Data hotspots are switched off while the menus are set up and turned back on after the
        ' third custom menu entry. Annotation hotspots stay on.
        PrimaryChart.PeUserInterface.HotSpot.Data = False
        PrimaryChart.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 0)
        PrimaryChart.PeUserInterface.HotSpot.GraphAnnotation = True

        ' When ekz(11) equals the looked-up text, bubble plotting is allowed and plotting method 7
        ' is chosen; otherwise only the label font is set.
        If AppState.ekz(11) = StringTable2.Lookup(858391784) Then
            PrimaryChart.PePlot.Allow.Bubble = True
            PrimaryChart.PePlot.Method = CType(7, Enums.SGraphPlottingMethod)
        Else
            PrimaryChart.PeFont.Label.Font = StringTable2.Lookup(858464099)
        End If

        ' Each of the three custom menu entries joins three Messages entries with the same
        ' looked-up separator. AdjustText is called on the two middle-entry messages before they
        ' are joined.
        Dim azione0 As String = AppState.Messages(1444) & StringTable2.Lookup(858410145) & AppState.Messages(953) & StringTable2.Lookup(858410145) & AppState.Messages(744)

        PrimaryChart.PeUserInterface.Menu.CustomMenuText(0) = azione0

        AppState.AdjustText(AppState.Messages(599))
        AppState.AdjustText(AppState.Messages(235))

        Dim azione1 As String = AppState.Messages(599) & StringTable2.Lookup(858410145) & AppState.Messages(235) & StringTable2.Lookup(858410145) & AppState.Messages(883)

        PrimaryChart.PeUserInterface.Menu.CustomMenuText(1) = azione1

        Dim azione2 As Object = AppState.Messages(1455) & StringTable2.Lookup(858410145) & AppState.Messages(953) & StringTable2.Lookup(858410145) & AppState.Messages(744)

        PrimaryChart.PeUserInterface.Menu.CustomMenuText(2) = azione2
        PrimaryChart.PeUserInterface.HotSpot.Data = True

        ' The count is read again here to choose the title, using the same test that chose the
        ' query above. Over 150 adds Str(limite2), which yields " 100" with a leading space,
        ' between two looked-up pieces. CompareFlag selects between the two title families.
        AppState.ProbeLength = 0
        AppState.ProbePath = StringTable2.Lookup(858509146)
        AppState.ReadCount(AppState.ProbePath, AppState.ProbeLength)
        If AppState.CompareFlag = False Then
            If AppState.ProbeLength > 150 Then
                PrimaryChart.PeString.MainTitle = UCase(idstaff_0) & StringTable2.Lookup(858508912) & Str(limite2) & StringTable2.Lookup(858508876)
            Else
                PrimaryChart.PeString.MainTitle = UCase(idstaff_0) & StringTable2.Lookup(858508894)
            End If
        Else
            If AppState.ProbeLength > 150 Then
                PrimaryChart.PeString.MainTitle = UCase(idstaff_0) & StringTable2.Lookup(858508813) & Str(limite2) & StringTable2.Lookup(858508876)
            Else
                PrimaryChart.PeString.MainTitle = UCase(idstaff_0) & StringTable2.Lookup(858509035)
            End If
        End If

        PrimaryChart.PeFont.MainTitle.Font = StringTable2.Lookup(858395664)

        PrimaryChart.PeFont.SizeTitleCntl = 0.8

        PrimaryChart.PeFont.MainTitle.Bold = True
        PrimaryChart.PeUserInterface.Menu.ShowLegend = Enums.MenuControl.Hide

        PrimaryChart.PeUserInterface.Menu.DataPrecision = Enums.MenuControl.Hide
        PrimaryChart.PeUserInterface.Dialog.PlotCustomization = False
        PrimaryChart.PeUserInterface.Menu.IncludeDataLabels = Enums.MenuControl.Hide
        PrimaryChart.PeUserInterface.Menu.DataShadow = Enums.MenuControl.Hide

        PrimaryChart.PeFont.FontSize = Enums.FontSize.Large

        ' ManualScaleControl MinMax fixes both axes to manual limits. Adding 40 to each max and
        ' subtracting 40 from each min widens whatever limits the chart already held by 40 on each
        ' side.
        Dim MinMaxOffset As Single = 40
        PrimaryChart.PeGrid.Configure.ManualScaleControlY = Enums.ManualScaleControl.MinMax
        PrimaryChart.PeGrid.Configure.ManualMaxY += MinMaxOffset
        PrimaryChart.PeGrid.Configure.ManualMinY -= MinMaxOffset

        PrimaryChart.PeGrid.Configure.ManualScaleControlX = Enums.ManualScaleControl.MinMax
        PrimaryChart.PeGrid.Configure.ManualMaxX += MinMaxOffset
        PrimaryChart.PeGrid.Configure.ManualMinX -= MinMaxOffset

        PrimaryChart.PeUserInterface.Cursor.PromptTracking = False
        PrimaryChart.PeUserInterface.Allow.Maximization = True
        PrimaryChart.PeGrid.Option.ShowXAxis = CType(5, Enums.ShowAxis)
        PrimaryChart.PeGrid.Option.ShowYAxis = CType(5, Enums.ShowAxis)

        PrimaryChart.PeGrid.Option.ShowXAxis = CType(5, Enums.ShowAxis)
        PrimaryChart.PeGrid.Option.ShowYAxis = CType(5, Enums.ShowAxis)
        PrimaryChart.PeGrid.Option.ShowRYAxis = CType(5, Enums.ShowAxis)
        PrimaryChart.PeGrid.Option.ShowTXAxis = CType(5, Enums.ShowAxis)

        PrimaryChart.PeConfigure.BorderTypes = CType(2, Enums.TABorder)

        PrimaryChart.PeUserInterface.Allow.Zooming = CType(3, Enums.AllowZooming)
        PrimaryChart.PeUserInterface.Scrollbar.ScrollingVertZoom = True

        ' The chart is refreshed and shown, then the form is shown. The chart is refreshed once
        ' more while SpacerPanel is hidden, and SpacerPanel is shown again only after that final
        ' refresh. MoveUpButton and DragHandleButton are enabled only in this closing sequence.
        PrimaryChart.Refresh()
        PrimaryChart.Visible = True

        PrimaryChart.PeAnnotation.Graph.Moveable = True
        MoveUpButton.Enabled = True

        PrimaryChart.Refresh()
        PrimaryChart.Visible = True

        PrimaryChart.PeFunction.ReinitializeResetImage()

        Me.Visible = True
        Me.Refresh()
        DragHandleButton.Enabled = True
        SpacerPanel.Visible = False

        PrimaryChart.Visible = True
        PrimaryChart.Refresh()

        SpacerPanel.Visible = True

    End Sub
End Class
