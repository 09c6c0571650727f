' Event handlers that fill ResultsGrid with query results and switch the form between views. When
' a results table is absent, LoadReportData builds it from a numeric query: it computes a square
' matrix, ranks each row's entries, writes two tables through AppState and then displays one of
' them. The other grid loaders run a single query and style the grid; every loader hides the three
' chart views and enables ExportButton. Each query's text is first stored in AppState.ProbePath,
' which QueryTable or ExecuteQuery then receives. A cell click opens FormTabCharts modally, while
' AppState.ChartSettings entries and a temporary table exist only for the dialog's lifetime. The
' search box's shown state is carried by ToolbarButton.Height, 60 when shown and 20 when hidden.
Partial Friend NotInheritable Class MainForm9
    Inherits Form

#Region " Fields "

#End Region

#Region " Subs "

    ''' <summary>
    ''' Builds the tables of the closest items when missing and shows them in the grid
    ''' </summary>
    Private Sub LoadReportData(ByVal sender As Object, ByVal y As EventArgs) Handles CloseButton.Click

        ' The wait cursor is set back to the default at the end of the handler.
        Cursor.Current = Cursors.WaitCursor
        Dim K As Integer
        ' This is the same table name that is dropped and re-exported at the end of the build, so
        ' once a build succeeds, later clicks skip straight to the display.
        Dim mat As String = StringTable2.GetString(858406673)

        If Not AppState.TableExists(mat) Then

            Try
                AppState.ProbePath = StringTable2.GetString(858412758)
                ' A is dimensioned 0..aLen by 0..bLen but used 1-based, leaving row 0 and column 0
                ' empty; bLen counts only the columns from index 3 on. For example, 5 rows and 7
                ' columns give bLen 4, and columns 3..6 land in A(r,1..4).
                Dim dtC As DataTable = AppState.QueryTable(AppState.ProbePath),
                    aLen As Integer = dtC.Rows.Count, bLen As Integer = dtC.Columns.Count - 3,
                    A(aLen, bLen), B(aLen, aLen) As Double

                For _rowIndex = 0 To dtC.Rows.Count - 1
                    For ColumnIndex = 3 To bLen + 2
                        ' CDbl fails on a DBNull or non-numeric cell; the Catch below then shows
                        ' the message and no tables are written.
                        A(_rowIndex + 1, ColumnIndex - 2) = CDbl(dtC.Rows(_rowIndex)(ColumnIndex))
                    Next
                Next

                '-----------------------------
                Dim m As Long = aLen, n As Short = bLen
                ReportBuilder.ComputeCrossProducts(m, n, A, B)
                ' The lengths used below are read back from m and n after the call.
                bLen = n : aLen = m
                '-----------------------------

                For _rowIndex = 1 To aLen
                    For ColumnIndex = 1 To aLen
                        ' Each pass sets B(c,r) from B(r,c), so the upper triangle ends up copied
                        ' into the lower one. With B(1,3)=0.8, row 1 sets B(3,1)=0.8, and row 3
                        ' later writes that same 0.8 back into B(1,3).
                        B(ColumnIndex, _rowIndex) = B(_rowIndex, ColumnIndex)
                    Next
                Next

                ' Up to 20 ranks (0..19) are kept per row, fewer for small sets: aLen 5 gives lim
                ' 4.
                Dim lim = Math.Min(19, aLen - 1)
                Dim E(aLen, lim) As Integer
                For _rowIndex = 1 To aLen
                    ' D holds matrix columns 1..aLen at positions 0..aLen-1, so a position in D is
                    ' one less than its matrix column.
                    Dim D As New List(Of Double)
                    For ColumnIndex = 1 To aLen
                        D.Add(B(_rowIndex, ColumnIndex))
                    Next
                    ' OrderByDescending is a stable sort, so equal values keep their lower
                    ' position first; the row's own diagonal entry is ranked along with the
                    ' others.
                    Dim G = D.Select(Function(v, j) New KeyValuePair(Of Double, Double)(
                             v, j)).OrderByDescending(Function(vv) vv.Key).ToList ' >> Key = value, Value = index
                    Dim vals As List(Of Double) = (From pair In G Select pair.Key).ToList
                    Dim nums As List(Of Double) = (From pair In G Select pair.Value).ToList
                    ' E(r,k) holds the 0-based position of row r's k-th largest value. For a row
                    ' {0.2, 0.9, 0.5}, E(r,0)=1 (matrix column 2) and E(r,1)=2.
                    For K = 0 To lim
                        E(_rowIndex, K) = CInt(nums(K))
                    Next K
                Next

                Dim fNa As String = StringTable2.GetString(858406659)
                ' This table is dropped, the stored statement is run, and dtE is exported below
                ' under this same name.
                AppState.DropTable(fNa)

                AppState.ProbePath = StringTable2.GetString(858412688)
                AppState.ExecuteQuery(AppState.ProbePath)

                Dim dtE As New DataTable
                dtE.Columns.Add(StringTable2.GetString(858417453))
                dtE.Columns.Add(StringTable2.GetString(858417465))
                dtE.Columns.Add(StringTable2.GetString(858394493))

                AppState.ProbePath = StringTable2.GetString(858417418)
                Dim dtR As DataTable = AppState.QueryTable(AppState.ProbePath)
                ' Labels are stored 1-based to line up with matrix rows, which ties label i to the
                ' i-th row returned by the first query.
                Dim rowLab(aLen + 1) As String ' Row labels
                For _rowIndex = 0 To dtR.Rows.Count - 1
                    rowLab(_rowIndex + 1) = CStr(dtR.Rows(_rowIndex)(0))
                Next
                Dim mScale(aLen + 1) As String

                For _rowIndex = 1 To aLen
                    ' lim entries are written per row, for example 19 when there are 20 or more
                    ' items.
                    For ColumnIndex = 0 To lim - 1
                        Dim dt1 As DataRow = dtE.NewRow
                        dt1(StringTable2.GetString(858417453)) = UCase(rowLab(_rowIndex))
                        ' The +1 turns the 0-based position kept in E back into the matrix and
                        ' label index.
                        dt1(StringTable2.GetString(858417465)) = rowLab(E(_rowIndex, ColumnIndex) + 1)
                        dt1(StringTable2.GetString(858394493)) = B(_rowIndex, E(_rowIndex, ColumnIndex) + 1)
                        ' mScale(r) starts as Nothing, which &= treats as an empty string, and
                        ' collects each ranked label, separator and formatted value in descending
                        ' order.
                        mScale(_rowIndex) &= UCase(rowLab(E(_rowIndex, ColumnIndex) + 1)) & StringTable2.GetString(858410043) &
                            Format(B(_rowIndex, E(_rowIndex, ColumnIndex) + 1), StringTable2.GetString(858392567)) & StringTable2.GetString(858417657)
                        dtE.Rows.Add(dt1)
                    Next
                Next
                Dim tblE As String = StringTable2.GetString(858406659)
                AppState.ExportTableToFile(dtE, tblE)

                ' This drop-and-replace of the table checked at the top is the step that makes the
                ' rebuild one-off.
                fNa = StringTable2.GetString(858406673)
                AppState.DropTable(fNa)

                AppState.ProbePath = StringTable2.GetString(858417607)
                AppState.ExecuteQuery(AppState.ProbePath)

                Dim dtR2 As New DataTable
                dtR2.Columns.Add(StringTable2.GetString(858417556))
                dtR2.Columns.Add(StringTable2.GetString(858417248))
                For _rowIndex = 1 To aLen
                    Dim dt1 As DataRow = dtR2.NewRow
                    dt1(StringTable2.GetString(858417556)) = UCase(rowLab(_rowIndex))
                    ' Each row pairs an uppercased label with its accumulated ranking text.
                    dt1(StringTable2.GetString(858417248)) = mScale(_rowIndex)
                    dtR2.Rows.Add(dt1)
                Next
                Dim tblR As String = StringTable2.GetString(858406673)
                AppState.ExportTableToFile(dtR2, tblR)

            Catch ex As Exception : MessageBox.Show(ex.Message)
            Finally

            End Try

        End If

        ' This query and the styling below run whether the rebuild was skipped, succeeded or
        ' failed.
        AppState.ProbePath = StringTable2.GetString(858417271)
        Dim dtM As DataTable = AppState.QueryTable(AppState.ProbePath)
        ' DataSource is cleared before Rows.Clear because clearing the rows of a data-bound
        ' DataGridView throws.
        Me.ResultsGrid.DataSource = Nothing
        Me.ResultsGrid.Rows.Clear()
        Me.ResultsGrid.DataSource = dtM
        ' This assumes the query returns at least three columns.
        Me.ResultsGrid.Columns(2).HeaderText = StringTable2.GetString(858417339)
        With Me.ResultsGrid.Columns(0).DefaultCellStyle
            ' A column style's Font is Nothing until it is set, so the grid default serves as the
            ' base; OR keeps the existing style bits and adds bold.
            Dim fnt As Font = If(.Font, Me.ResultsGrid.DefaultCellStyle.Font)
            .Font = New Font(fnt, fnt.Style Or FontStyle.Bold)
        End With
        With Me.ResultsGrid.Columns(1).DefaultCellStyle
            Dim fnt As Font = If(.Font, Me.ResultsGrid.DefaultCellStyle.Font)
            .Font = New Font(fnt, fnt.Style Or FontStyle.Bold)
        End With
        With Me.ResultsGrid.Columns(2).DefaultCellStyle
            Dim fnt As Font = If(.Font, Me.ResultsGrid.DefaultCellStyle.Font)
            .Font = New Font(fnt, fnt.Style Or FontStyle.Bold)
        End With
        With Me.ResultsGrid
            ' The same format lookup is used when building mScale, so grid values match the
            ' ranking text.
            .Columns(1).DefaultCellStyle.Format = StringTable2.GetString(858392567)
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Lavender
        End With
        Me.ResultsGrid.Columns(0).Width = 180
        Me.ResultsGrid.Columns(1).Width = 80
        Me.ResultsGrid.Columns(2).Width = 1500

        ' The three chart views are hidden so that only the grid is visible.
        AnnotatedChart.Visible = False
        GraphView.Visible = False
        PlotView.Visible = False
        Me.ResultsGrid.Visible = True
        Me.ResultsGrid.Refresh()
        ExportButton.Enabled = True
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Fills the grid with the table that matches the current mode
    ''' </summary>
    Private Sub FillGridForMode(ByVal e As Object, ByVal y As EventArgs) Handles ExtraButton.Click

        Dim msg As String = String.Empty
        ' The lock flag picks the middle piece of the query text, which is then wrapped by a fixed
        ' prefix and suffix.
        If Not AppState._isLocked Then
            msg = StringTable2.GetString(858417767)
        Else
            msg = StringTable2.GetString(858417779)
        End If
        AppState.ProbePath = StringTable2.GetString(858417788) &
                     msg & StringTable2.GetString(858417699)
        Dim dtL As DataTable = AppState.QueryTable(AppState.ProbePath)
        With Me.ResultsGrid
            .DataSource = Nothing
            .Rows.Clear()
            .DataSource = dtL
            With .Columns(0).DefaultCellStyle
                Dim fnt As Font = If(.Font, Me.ResultsGrid.DefaultCellStyle.Font)
                .Font = New Font(fnt, fnt.Style Or FontStyle.Bold)
            End With
            With Me.ResultsGrid
                .RowsDefaultCellStyle.BackColor = Color.WhiteSmoke
                ' Both row colours are the same, so this grid shows no alternating band, unlike
                ' the other loaders.
                .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            End With
            .Columns(0).Width = 100
            ' Every column is right-aligned, column 0 included.
            For I As Integer = 0 To .Columns.Count - 1
                .Columns(I).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Next
            AnnotatedChart.Visible = False
            GraphView.Visible = False
            PlotView.Visible = False
            .Visible = True
            .Refresh()
            ExportButton.Enabled = True
        End With

    End Sub

    ''' <summary>
    ''' Fills the grid and sorts it by its third column, descending
    ''' </summary>
    Private Sub LoadSortedGrid(ByVal e As Object, ByVal y As EventArgs) Handles HelpButton.Click

        AppState.ProbePath = StringTable2.GetString(858418514)
        Dim dtB As DataTable = AppState.QueryTable(AppState.ProbePath)
        Me.ResultsGrid.DataSource = Nothing

        Me.ResultsGrid.Rows.Clear()
        Me.ResultsGrid.DataSource = dtB

        With Me.ResultsGrid.Columns(0).DefaultCellStyle
            Dim fnt As Font = If(.Font, Me.ResultsGrid.DefaultCellStyle.Font)
            .Font = New Font(fnt, fnt.Style Or FontStyle.Bold)
        End With
        With Me.ResultsGrid
            .RowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Lavender
        End With
        Me.ResultsGrid.Columns(0).Width = 150
        For i As Integer = 1 To Me.ResultsGrid.Columns.Count - 1
            Me.ResultsGrid.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Next
        ' Sorting requires at least three columns and orders the bound rows by their third column.
        Me.ResultsGrid.Sort(Me.ResultsGrid.Columns(2), System.ComponentModel.ListSortDirection.Descending)

        AnnotatedChart.Visible = False
        GraphView.Visible = False
        PlotView.Visible = False
        Me.ResultsGrid.Visible = True
        Me.ResultsGrid.Refresh()
        ExportButton.Enabled = True

    End Sub

    ''' <summary>
    ''' Handles the items of the row context menu
    ''' </summary>
    Private Sub OnToolStripItemClicked(ByVal e As Object, ByVal ac As ToolStripItemClickedEventArgs) Handles RowContextMenu.ItemClicked

        ' The clicked item's text is compared against message entries; Select Case True runs only
        ' the first match, and an unmatched item does nothing.
        Dim x As String = ac.ClickedItem.ToString()
        RowContextMenu.Hide()
        Select Case True

            Case x = AppState.Messages(1737)
                Dim item As String = StringTable2.GetString(858412929)
                Dim dgw As DataGridView = Me.ResultsGrid
                AppState.FilterGridRows(dgw, item)

            Case x = AppState.Messages(1736)
                Dim item As String = StringTable2.GetString(858418190)
                Dim dgw As DataGridView = Me.ResultsGrid
                AppState.HighlightGridRows(dgw, item)

            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' Shows the chart of the item in the clicked row
    ''' </summary>
    Private Sub OnGridCellClicked(ByVal e As Object, ByVal y As DataGridViewCellEventArgs) Handles ResultsGrid.CellClick

        Dim preLab As String
        Dim strArr As String()

        ' RowIndex -1 is the header row.
        If y.RowIndex = -1 Then Return ' click on column header

        ' Checks if the current grid shows the expected table
        If Me.ResultsGrid.Columns(0).HeaderCell.Value <> StringTable2.GetString(858417556) Then Return

        ' The label in column 0 of the clicked row drives both the query and the chart title
        ' setting.
        preLab = CStr(Me.ResultsGrid.Rows(y.RowIndex).Cells(0).Value)
        Dim tbl As String = StringTable2.GetString(858418200)
        ' The temporary table is dropped before being rebuilt by a query that embeds the label
        ' twice.
        AppState.DropTable(tbl)

        strArr = {StringTable2.GetString(858418417), preLab, StringTable2.GetString(858418322), preLab, StringTable2.GetString(858419049)}
        AppState.ProbePath = String.Concat(strArr)
        AppState.ExecuteQuery(AppState.ProbePath)

        ' Settings for the FormTabCharts form
        AppState.ChartSettings(4) = UCase(preLab)
        AppState.ChartSettings(12) = StringTable2.GetString(858419018)

        Dim f As New GalleFen.FormTabCharts
        f.ShowDialog()

        ' ShowDialog blocks until the dialog closes, so these entries stay set for as long as it
        ' is open and are cleared only afterwards.
        AppState.ChartSettings(12) = String.Empty
        AppState.ChartSettings(4) = String.Empty

        tbl = StringTable2.GetString(858418200)

        ' The temporary table is dropped again, so it exists only while the dialog is shown.
        AppState.DropTable(tbl)
    End Sub

    ''' <summary>
    ''' Shows the search box (60 pixels high)
    ''' </summary>
    Private Sub ShowSearchBox(ByVal e As Object, ByVal y As System.EventArgs)

        ' Height 60 is above the 30 threshold that ToggleSearchBox tests, marking the box as
        ' shown.
        ToolbarButton.Height = 60
        ToolbarButton.Visible = True
        WindowState = FormWindowState.Maximized

        ' Layout is recomputed after the height and visibility change so that the content accounts
        ' for the taller toolbar.
        ResizeContent(Me, New EventArgs)

        GetSearchBox.TextBox.Multiline = True
        ' The text box is moved to the top edge while keeping its X position.
        GetSearchBox.TextBox.Location = New Point(GetSearchBox.TextBox.Location.X, 0)

        Dim ttl As String = StringTable2.GetString(858405625), cnt As String = String.Empty
        AppState.LookupText(ttl, cnt, AppState.CurrentLabel)
        ' cnt starts empty; whatever it holds after LookupText is shown uppercased.
        GetSearchBox.TextBox.Text = UCase(cnt)

    End Sub

    ''' <summary>
    ''' Hides the search box and resets it to the default status
    ''' </summary>
    Private Sub HideSearchBox(ByVal e As Object, ByVal y As System.EventArgs)
        ' 20 falls below the toggle threshold, so the next toggle shows the box again.
        ToolbarButton.Height = 20
        GetSearchBox.TextBox.Text = String.Empty
        ToolbarButton.Visible = False

        ResizeContent(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Shows or hides the search box
    ''' </summary>
    Private Sub ToggleSearchBox(ByVal e As Object, ByVal y As System.EventArgs) Handles SecondToolbarButton.Click
        ' The current height serves as the shown or hidden state, and the toolbar image is swapped
        ' to match.
        If ToolbarButton.Height < 30 Then
            ShowSearchBox(Me, New EventArgs)
            GetToolbarButton.Image = ImageResources.CollapseImage
        Else
            HideSearchBox(Me, New EventArgs)
            GetToolbarButton.Image = ImageResources.ExpandImage
        End If
    End Sub

#End Region

End Class
