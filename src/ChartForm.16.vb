' Rebuilds the form's chart from the current legend choice and the radio choice between a 3D view
' and a 2D view. In the 3D case it fills a square grid of Y values from IndexGrid or, for a chosen
' legend entry, from one slice of CubeData, and tracks the largest value in MaxValue. In the 2D
' case it runs queries through AppState, turns per-cluster counts into fractions of a total and
' labels each point with its percentage. Afterwards it updates SelectionState, Limit and the
' legend text remembered in AppState.ekz(5), reloads Labels when a file exists, and shows only the
' control for the chosen view.
Imports Gigasoft.ProEssentials

Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

#Region "RefreshChart"
    ''' <summary>
    ''' Indexes IndexGrid, CubeData, Counts, Labels and DataGrid from 1 up to AppState.ClusterCount,
    ''' so each must hold entries at those indices.
    ''' </summary>
    Private Sub RefreshChart()

        Dim ln As Integer
        Dim iAnString1 As Short, j As Integer
        Dim annIndex As Short
        Dim tagTable As DataTable, countTable As DataTable

        ' The undo, defaults and apply buttons are switched off here and nothing in this method
        ' switches them back on.
        UndoButton.Enabled = False
        DefaultsButton.Enabled = False

        ApplyButton.Enabled = False

        IsBusy = True
        IsComplete = True
        If LogRadio.Checked Then
            GraphMenu.PePlot.PolyMode = 2
            ' Working selects which annotation table the next property applies to, so tables 0 and
            ' 1 are both hidden.
            GraphMenu.PeAnnotation.Table.Working = 0
            GraphMenu.PeAnnotation.Table.Show = False
            GraphMenu.PeAnnotation.Table.Working = 1
            GraphMenu.PeAnnotation.Table.Show = False
            ' The 3D chart is sized as a ClusterCount by ClusterCount grid, one subset and one
            ' point per cluster.
            GraphMenu.PeData.Subsets = AppState.ClusterCount
            GraphMenu.PeData.Points = AppState.ClusterCount
        End If
        ' Starts below any expected value so the first Y written replaces it; only the 3D branch
        ' updates MaxValue.
        MaxValue = -99999
        '*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*
        If LogRadio.Checked Then
            If LegendCombo.Text = StringTable2.GetString(858402430) Then
                For _rowIndex = 0 To AppState.ClusterCount - 1
                    For j = 0 To AppState.ClusterCount - 1
                        ' The grid is 0-based while IndexGrid is 1-based, so Y(0,0) takes
                        ' IndexGrid(1,1).
                        GraphMenu.PeData.Y(_rowIndex, j) = IndexGrid(_rowIndex + 1, j + 1)
                        If GraphMenu.PeData.Y(_rowIndex, j) > MaxValue Then MaxValue = GraphMenu.PeData.Y(_rowIndex, j)
                    Next
                Next
            Else
                iAnString1 = 0
                ' The query is built from StringTable2 entries and AppState.ekz(11); its rows are
                ' then scanned for one whose second column matches the trimmed legend text.
                AppState.ProbePath = StringTable2.GetString(858672231) & AppState.ekz(11) & StringTable2.GetString(858672167) & AppState.ekz(11) & StringTable2.GetString(858672141)
                tagTable = AppState.GetTable(AppState.ProbePath)
                ' With no match the loop ends with iAnString1 equal to the row count: with 3 rows
                ' it is 3, so index 4 is read from CubeData and later from LeftIndices and
                ' ColumnMap.
                For iAnString1 = 0 To CType(tagTable.Rows.Count - 1, Short)
                    If Trim(CStr(tagTable.Rows(iAnString1).Item(1))) = Trim(LegendCombo.Text) Then Exit For
                Next

                For _rowIndex = 0 To AppState.ClusterCount - 1
                    For j = 0 To AppState.ClusterCount - 1
                        ' The matched row position selects the first dimension of CubeData, so a
                        ' match at row 0 reads CubeData(1, r+1, c+1).
                        GraphMenu.PeData.Y(_rowIndex, j) = CubeData(iAnString1 + 1, _rowIndex + 1, j + 1)
                        If GraphMenu.PeData.Y(_rowIndex, j) > MaxValue Then MaxValue = GraphMenu.PeData.Y(_rowIndex, j)
                    Next
                Next
            End If

        Else
            If LegendCombo.Text = StringTable2.GetString(858402430) Then
                GraphControl.PeString.MainTitle = StringTable2.GetString(858693280)
                AppState.ProbePath = StringTable2.GetString(858496420)
                ln = 0
                ' QuerySum writes its total into ln, which is the divisor for every fraction below
                ' and is also stored in Limit.
                AppState.QuerySum(AppState.ProbePath, ln)
                Limit = ln

                AppState.ProbePath = StringTable2.GetString(858682652) & LTrim(Str(AppState.ClusterCount)) & _
                        StringTable2.GetString(858682818) & LTrim(Str(AppState.ClusterCount)) & _
                        StringTable2.GetString(858682785) & LTrim(Str(AppState.ClusterCount)) & _
                        StringTable2.GetString(858682814) & Trim(Str(AppState.ClusterCount)) & _
                        StringTable2.GetString(858682490) & Trim(Str(AppState.ClusterCount)) & _
                        String.Empty

                countTable = AppState.GetTable(AppState.ProbePath)
                For _rowIndex = 1 To countTable.Rows.Count
                    ' Each row's second column is a count divided by the total, so 25 of 200 plots
                    ' as 0.125; rows fill points in order, row k going to point k-1.
                    GraphControl.PeData.Z(0, _rowIndex - 1) = countTable.Rows(_rowIndex - 1).Item(1) / ln
                    Counts(_rowIndex) = countTable.Rows(_rowIndex - 1).Item(1)
                Next
            Else
                GraphControl.PeString.MainTitle = StringTable2.GetString(858672529) & UCase(LegendCombo.Text)

                iAnString1 = 0
                AppState.ProbePath = StringTable2.GetString(858672231) & AppState.ekz(11) & StringTable2.GetString(858672167) & AppState.ekz(11) & StringTable2.GetString(858672141)
                tagTable = AppState.GetTable(AppState.ProbePath)
                For iAnString1 = 0 To CType(tagTable.Rows.Count - 1, Short)
                    If Trim(CStr(tagTable.Rows(iAnString1).Item(1))) = Trim(LegendCombo.Text) Then Exit For
                Next


                ' Single quotes in the legend text are doubled so it can sit inside a quoted
                ' literal; CountRows then puts this entry's total into ln.
                AppState.ProbePath = StringTable2.GetString(858693304) & AppState.ekz(11) & StringTable2.GetString(858660153) & Replace(Trim(LegendCombo.Text), "'", "''") & StringTable2.GetString(858689822)
                ln = 0
                AppState.CountRows(AppState.ProbePath, ln)

                AppState.ProbePath = StringTable2.GetString(858682652) & Trim(Str(AppState.ClusterCount)) & _
                StringTable2.GetString(858682818) & Trim(Str(AppState.ClusterCount)) & _
                StringTable2.GetString(858682785) & Trim(Str(AppState.ClusterCount)) & _
                StringTable2.GetString(858690011) & AppState.ekz(11) & StringTable2.GetString(858660153) & Replace(Trim(LegendCombo.Text), "'", "''") & _
                StringTable2.GetString(858689609) & Trim(Str(AppState.ClusterCount)) & _
                String.Empty
                countTable = AppState.GetTable(AppState.ProbePath)

                ' Every point is zeroed first because the query may return rows for only some
                ' clusters, and the points it skips must read 0.
                For _rowIndex = 1 To AppState.ClusterCount
                    GraphControl.PeData.Z(0, _rowIndex - 1) = 0
                Next
                For _rowIndex = 1 To countTable.Rows.Count
                    ' Here the first column holds a 1-based cluster number that picks the point,
                    ' so rows need not arrive in cluster order.
                    GraphControl.PeData.Z(0, countTable.Rows(_rowIndex - 1).Item(0) - 1) = countTable.Rows(_rowIndex - 1).Item(1) / ln
                Next
            End If
            ' Both annotation tables are emptied, table 0 and then table 1, by selecting each with
            ' Working before setting its size.
            GraphControl.PeAnnotation.Table.Working = 0
            GraphControl.PeAnnotation.Table.Rows = 0
            GraphControl.PeAnnotation.Table.Columns = 0

            GraphControl.PeAnnotation.Table.Working = 1
            GraphControl.PeAnnotation.Table.Rows = 0
            GraphControl.PeAnnotation.Table.Columns = 0

            For _rowIndex = 1 To AppState.ClusterCount
                GraphControl.PeAnnotation.Graph.Type(_rowIndex - 1) = 37
                ' The fraction is multiplied by 100 before formatting, so 0.125 is passed to
                ' Format as 12.5.
                GraphControl.PeAnnotation.Graph.Text(_rowIndex - 1) = Labels(_rowIndex) & StringTable2.GetString(858410043) & Format(GraphControl.PeData.Z(0, _rowIndex - 1) * 100, StringTable2.GetString(858393336)) & StringTable2.GetString(858410212)
                GraphControl.PeAnnotation.Graph.InFront(_rowIndex - 1) = 2
                GraphControl.PeFont.GraphAnnotationTextSize = 1
                GraphControl.PeAnnotation.Graph.Bold(_rowIndex - 1) = True
                GraphControl.PeAnnotation.Graph.Color(_rowIndex - 1) = Color.FromArgb(255, 0, 0, 0)
            Next
            ' After the loop _rowIndex is ClusterCount + 1, so with 5 clusters the two extra
            ' annotations land at indices 7 and 8, and indices 5 and 6 are not set here.
            annIndex = _rowIndex + 1
            GraphControl.PeAnnotation.Graph.X(annIndex) = -4
            GraphControl.PeAnnotation.Graph.Y(annIndex) = -4
            GraphControl.PeAnnotation.Graph.Type(annIndex) = 41
            GraphControl.PeAnnotation.Graph.Color(annIndex) = Color.FromArgb(255, 0, 0, 255)
            GraphControl.PeAnnotation.Graph.Text(annIndex) = String.Empty
            GraphControl.PeAnnotation.Graph.InFront(annIndex) = 0

            annIndex += 1
            GraphControl.PeAnnotation.Graph.X(annIndex) = -4
            GraphControl.PeAnnotation.Graph.Y(annIndex) = -4
            GraphControl.PeAnnotation.Graph.Type(annIndex) = 185
            GraphControl.PeAnnotation.Graph.Color(annIndex) = Color.FromArgb(255, 0, 0, 255)
            GraphControl.PeAnnotation.Graph.Text(annIndex) = String.Empty
            GraphControl.PeAnnotation.Graph.InFront(annIndex) = 0

            GraphControl.PeAnnotation.Show = True
            GraphControl.PeFunction.ReinitializeResetImage()
            GraphControl.PePlot.Method = 7
            GraphControl.PeAnnotation.Graph.Show = True

        End If

        ' When no selection is active the legend text is recorded first, so the reset check below
        ' does not fire on this call.
        If SelectionState = 0 Then AppState.ekz(5) = LegendCombo.Text
        If LegendCombo.Text <> StringTable2.GetString(858402430) Then
            ' For a specific legend entry, SelectionState and Limit come from the per-entry arrays
            ' at the matched row plus one; for the special entry, a count query fills Limit
            ' instead.
            SelectionState = LeftIndices(iAnString1 + 1)
            Limit = ColumnMap(iAnString1 + 1)
        Else
            SelectionState = 0
            AppState.ProbePath = StringTable2.GetString(858689585) & Trim(Str(AppState.ClusterCount)) & StringTable2.GetString(858689772)
            Limit = 0
            AppState.CountRows(AppState.ProbePath, Limit)
        End If

        ' A legend text that differs from the one last recorded clears DataGrid and Counts and
        ' drops the selection.
        If AppState.ekz(5) <> LegendCombo.Text Then
            AppState.ekz(5) = LegendCombo.Text
            SelectionState = 0
            For _rowIndex = 1 To AppState.ClusterCount
                For j = 1 To AppState.ClusterCount
                    DataGrid(_rowIndex, j) = 0
                    Counts(_rowIndex) = 0
                Next
            Next
        End If

        Dim labelFlag As Short = 0
        ' Labels are reloaded only when the file at _filePaths(1) exists, using one of two queries
        ' chosen by AppState._isLocked; the annotation texts above were built from the Labels held
        ' before this reload.
        If AppState.FileExists(_filePaths(1)) Then labelFlag = 1
        If labelFlag = 1 Then
            If Not AppState._isLocked Then
                AppState.ProbePath = StringTable2.GetString(858690426)
            Else
                AppState.ProbePath = StringTable2.GetString(858691355)
            End If
            Dim labelTable As DataTable = AppState.GetTable(AppState.ProbePath)
            For _rowIndex = 1 To labelTable.Rows.Count
                Labels(_rowIndex) = CType(labelTable.Rows(_rowIndex - 1).Item(1), String)
            Next
        End If

        If LogRadio.Checked Then                                         ' Show 3D plot for report
            ' The 3D path applies the shared chart settings, rebuilds the polygons through the
            ' native handle and resets the image, then shows GraphMenu alone.
            ApplyChartSettings(GraphMenu, RefreshTimer)
            Api.PEreconstruct3dpolygons(GraphMenu.PeSpecial.HObject)
            GraphMenu.PeFunction.ResetImage(0, 0)
            GraphMenu.PeFunction.ReinitializeResetImage()
            GraphMenu.PeColor.QuickStyle = 12
            GraphControl.Visible = False
            MainGraph.Visible = False
            GetChartControl.Visible = False
            GraphMenu.Visible = True

        Else                                                             ' show plots on 2d plots

            ' The 2D path leaves the visibility of GetChartControl unchanged.
            GraphControl.PeFunction.ReinitializeResetImage()
            GraphControl.PePlot.Method = 7
            GraphControl.Visible = True
            MainGraph.Visible = False
            GraphMenu.Visible = False
        End If

        ' RefreshTimer is disabled once the chart is rebuilt; IsBusy, set at the start, is not
        ' cleared in this method.
        RefreshTimer.Enabled = False
    End Sub
#End Region

End Class
