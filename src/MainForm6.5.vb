' Builds a co-occurrence matrix and loads analysis tables through AppState's commands and SQL, and
' handles the results grid's menus, file saves and cell clicks. BuildCoMatrix and LoadTable run
' their statements strictly in sequence, each time reusing AppState.ProbePath as the text of the
' next statement or query. The menu handlers pick an action by comparing the clicked item's
' caption with captions built from the string table and AppState.Messages. Toggling the cell
' option calls HandleGridCellClick directly on cell (0,0), so the tool strip text updates without
' a real click.
Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class MainForm6
    Inherits Form

#Region "Research methods for authorship analysis"
    ''' <summary>
    ''' Matrix and ColumnCount are outputs. ColumnCount comes from a count query, Matrix is sized
    ''' from it, and then Matrix is filled by counting pairs of rows that share a group key.
    ''' </summary>
    Private Sub BuildCoMatrix(ByRef user As String, ByRef group As String, ByRef AnalyisUnit As String,
                     ByRef Matrix(,) As Long, ByRef ColumnCount As Long)

        Dim DT As DataTable
        Dim cmd As String

        cmd = StringTable2.GetString(858434795) : AppState.RunCommand(cmd)
        ' The extra statement runs only when the first entry of AppState.ekz equals a fixed
        ' string-table value; single quotes in group are doubled so the name can sit inside a SQL
        ' string literal.
        If AppState.ekz(1) = StringTable2.GetString(858601475) Then
            cmd = StringTable2.GetString(858429369) : AppState.RunCommand(cmd)
            AppState.ProbePath = StringTable2.GetString(858307784) & user & StringTable2.GetString(858602820) & user & StringTable2.GetString(858315267) & Replace(group, "'", "''") & StringTable2.GetString(858392976)
            AppState.ExecuteSql(AppState.ProbePath)
        End If

        ' IdMode picks one of two sets of four statements, one per analysis unit; with any other
        ' AnalyisUnit value ProbePath is not reassigned here before it is executed.
        If AppState.IdMode = 1 Then
            Select Case AnalyisUnit
                Case Is = StringTable2.GetString(858601500) : AppState.ProbePath = StringTable2.GetString(858602752)
                Case Is = StringTable2.GetString(858668133) : AppState.ProbePath = StringTable2.GetString(858602535)
                Case Is = StringTable2.GetString(858601700) : AppState.ProbePath = StringTable2.GetString(858603347)
                Case Is = StringTable2.GetString(858601708) : AppState.ProbePath = StringTable2.GetString(858603068)
            End Select
        Else
            Select Case AnalyisUnit
                Case Is = StringTable2.GetString(858601500) : AppState.ProbePath = StringTable2.GetString(858599695)
                Case Is = StringTable2.GetString(858668133) : AppState.ProbePath = StringTable2.GetString(858599469)
                Case Is = StringTable2.GetString(858601700) : AppState.ProbePath = StringTable2.GetString(858600280)
                Case Is = StringTable2.GetString(858601708) : AppState.ProbePath = StringTable2.GetString(858599941)
            End Select
        End If

        AppState.ExecuteSql(AppState.ProbePath)

        cmd = StringTable2.GetString(858600724) : AppState.RunCommand(cmd)
        AppState.ProbePath = StringTable2.GetString(858600935) : AppState.ExecuteSql(AppState.ProbePath)
        cmd = StringTable2.GetString(858434705) : AppState.RunCommand(cmd)
        AppState.ProbePath = StringTable2.GetString(858600836) : AppState.ExecuteSql(AppState.ProbePath)

        ' ___________________ PHASE_1 _______________________________
        ' Create an empty table
        Dim DT01 As DataTable
        ' DT01 pairs each value read from DT with a sequence number assigned in the loop below.
        DT01 = New DataTable
        DT01.Columns.Add(StringTable2.GetString(858600513))
        DT01.Columns.Add(StringTable2.GetString(858391540))

        ' Two of the four analysis units share one query and the other two share another; the same
        ' split returns before the count query.
        If AnalyisUnit = StringTable2.GetString(858668133) Or AnalyisUnit = StringTable2.GetString(858601708) Then
            AppState.ProbePath = StringTable2.GetString(858600530)  ' sentences and files share the same algorithm
        Else
            AppState.ProbePath = StringTable2.GetString(858601326)
        End If

        DT = AppState.GetTable(AppState.ProbePath)

        ' read DT with SQL to get distinct values
        Dim nn As Integer = 0
        Dim found As Boolean = False

        ' Numbers are given by runs of equal values: the first row gets 1, each later row keeps
        ' the previous number when its column-1 value compares equal to the row before, otherwise
        ' it takes the next number. Example: A, A, B, A gives 1, 1, 2, 3. Because only adjacent
        ' rows are compared, equal values get one number only when they arrive next to each other.
        For _rowIndex = 0 To DT.Rows.Count - 1 Step +1

            Dim dr01 As DataRow = DT01.NewRow
            dr01(StringTable2.GetString(858600513)) = DT.Rows(_rowIndex).Item(0)

            If _rowIndex = 0 Then
                dr01(StringTable2.GetString(858391540)) = nn + 1
                nn = nn + 1
                DT01.Rows.Add(dr01)

            Else
                ' LateGet calls, at run time, the Strings function whose name comes from the
                ' string table on each of the two values, and the results are compared with VB's
                ' Object equality.
                If NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), New Object() {DT.Rows(_rowIndex).Item(1)}, Nothing, Nothing, Nothing) = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), New Object() {DT.Rows(_rowIndex - 1).Item(1)}, Nothing, Nothing, Nothing) Then
                    found = True
                Else
                    found = False
                End If

                If found = False Then
                    nn = nn + 1
                    dr01(StringTable2.GetString(858391540)) = nn
                Else
                    dr01(StringTable2.GetString(858391540)) = nn
                End If

                DT01.Rows.Add(dr01)
            End If
        Next

        ' order by key
        cmd = StringTable2.GetString(858434705) : AppState.SortTable(DT01, cmd)

        cmd = StringTable2.GetString(858600724) : AppState.RunCommand(cmd)

        If AnalyisUnit = StringTable2.GetString(858668133) Or AnalyisUnit = StringTable2.GetString(858601708) Then
            AppState.ProbePath = StringTable2.GetString(858601401)  ' sentences and files share the same algorithm
        Else
            AppState.ProbePath = StringTable2.GetString(858600969)
        End If

        ' ProbeLength is zeroed and passed to GetCount; the count it holds afterwards becomes
        ' ColumnCount and sets the size of Matrix.
        AppState.ProbeLength = 0 : AppState.GetCount(AppState.ProbePath, AppState.ProbeLength) : ColumnCount = AppState.ProbeLength
        ' ReDim without Preserve drops any earlier contents, so every cell starts at zero; both
        ' dimensions run from 0 to ColumnCount.
        ReDim Matrix(ColumnCount, ColumnCount)

        AppState.ProbePath = StringTable2.GetString(858605900) : DT = AppState.GetTable(AppState.ProbePath)

        ' __________________________________________
        ' COMPILE THE MATRIX (TRIANGULAR RECTTANGLE)
        Dim block As Integer = 2000
        ' Rows sharing a column-0 value must be adjacent. Each row is paired with up to 2000
        ' following rows, and the pairing stops at the first following row whose column 0 differs.
        Dim lastRow As Long = DT.Rows.Count - 1
        For _rowIndex = 0 To lastRow   ' For each word 

            For _colIndex = 1 To block

                ' Near the end of DT this check skips indices past lastRow, but the inner loop
                ' still runs out its remaining steps without doing anything.
                If _rowIndex + _colIndex <= lastRow Then
                    ' For a pair in the same group, the cell indexed by the column-1 numbers of
                    ' the earlier and later row is incremented. Example: a group whose rows carry
                    ' 3, 5, 3 adds 1 to (3,5), (3,3) and (5,3).
                    If DT.Rows(_rowIndex + _colIndex).Item(0) = DT.Rows(_rowIndex).Item(0) Then
                        Matrix(DT.Rows(_rowIndex).Item(1), DT.Rows(_rowIndex + _colIndex).Item(1)) = Matrix(DT.Rows(_rowIndex).Item(1), DT.Rows(_rowIndex + _colIndex).Item(1)) + 1
                    Else
                        Exit For  ' as you exit from the for loop, you jump to the next word of the cycle
                    End If
                End If

            Next
        Next

        ' Folds the lower triangle into the upper: every cell (r,c) with c greater than r gets
        ' (c,r) added, merging both orders of a pair; in the example (3,5) becomes 2. The diagonal
        ' is left as counted.
        For _rowIndex = 1 To ColumnCount
            For _colIndex = _rowIndex + 1 To ColumnCount
                Matrix(_rowIndex, _colIndex) = Matrix(_rowIndex, _colIndex) + Matrix(_colIndex, _rowIndex)
            Next
        Next
        ' COPY THE (TRIANGULAR RECTTANGLE) UP SIDE DOWN
        For _rowIndex = 1 To ColumnCount
            ' Mirrors the upper triangle into the lower. A cell below the diagonal is first
            ' written from its upper partner, so the reverse copy later in the loop leaves both
            ' equal; in the example (5,3) also becomes 2.
            For _colIndex = 1 To ColumnCount
                Matrix(_colIndex, _rowIndex) = Matrix(_rowIndex, _colIndex)
            Next
        Next

    End Sub
    ''' <summary>
    ''' Returns the table read from AppState.QueryText after running a statement chosen by
    ''' VariableOnCols. Null cells outside column 0 become 0. The same two commands run at the start
    ''' and at the end, and the wait cursor is shown in between.
    ''' </summary>
    Private Function LoadTable(ByRef user As String, ByRef group As String,
                              ByRef AnalyisUnit As String, ByRef VariableOnCols As String) As DataTable

        Dim cmd As String
        cmd = StringTable2.GetString(858435051) : AppState.RunCommand(cmd)
        cmd = StringTable2.GetString(858304863) : AppState.RunCommand(cmd)

        Cursor.Current = Cursors.WaitCursor

        ' Same conditional statement as in BuildCoMatrix, with group quotes doubled the same way.
        If AppState.ekz(1) = StringTable2.GetString(858601475) Then
            cmd = StringTable2.GetString(858429369) : AppState.RunCommand(cmd)
            AppState.ProbePath = StringTable2.GetString(858307784) & user & StringTable2.GetString(858602820) & user & StringTable2.GetString(858315267) & Replace(group, "'", "''") & StringTable2.GetString(858392976)
            AppState.ExecuteSql(AppState.ProbePath)
        End If

        ' select its own vector
        Dim vector As String = String.Empty
        ' IdMode selects the vector text that is spliced into every statement built below.
        If AppState.IdMode = 1 Then
            vector = StringTable2.GetString(858304818)
        Else
            vector = StringTable2.GetString(858304829)
        End If

        ' The first two values build a statement around user. The last two first run a statement
        ' with user and group and then build one around AnalyisUnit. Any other value leaves
        ' ProbePath unchanged before it is executed.
        Select Case VariableOnCols
            Case StringTable2.GetString(858328033)

                AppState.ProbePath = StringTable2.GetString(858304780) & user &
                    StringTable2.GetString(858304969) & vector &
                    StringTable2.GetString(858304543) & user &
                    StringTable2.GetString(858304765)
            Case StringTable2.GetString(858328041)
                AppState.ProbePath = StringTable2.GetString(858305769) & user &
                    StringTable2.GetString(858304969) & vector &
                    StringTable2.GetString(858304543) & user &
                    StringTable2.GetString(858605983)

            Case StringTable2.GetString(858261368)

                AppState.ProbePath = StringTable2.GetString(858307784) & user & StringTable2.GetString(858304700) & user &
                    StringTable2.GetString(858305406) & Replace(group, "'", "''") & StringTable2.GetString(858392976)
                AppState.ExecuteSql(AppState.ProbePath)

                AppState.ProbePath = StringTable2.GetString(858304780) & AnalyisUnit &
                    StringTable2.GetString(858305349) & vector &
                    StringTable2.GetString(858304543) & AnalyisUnit &
                    StringTable2.GetString(858305095)

            Case StringTable2.GetString(858601531)

                AppState.ProbePath = StringTable2.GetString(858307784) & user & StringTable2.GetString(858304700) & user &
                    StringTable2.GetString(858305406) & Replace(group, "'", "''") & StringTable2.GetString(858392976)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858305769) & AnalyisUnit &
                    StringTable2.GetString(858305349) & vector &
                    StringTable2.GetString(858304543) & AnalyisUnit &
                    StringTable2.GetString(858311384)

        End Select

        AppState.ExecuteSql(AppState.ProbePath)

        ' PrepareQuery receives AppState.QueryText and an empty command string, and the table is
        ' then read from QueryText.
        cmd = String.Empty : AppState.PrepareQuery(AppState.QueryText, cmd)
        Dim DT As DataTable = AppState.GetTable(AppState.QueryText)

        ' Column 0 is skipped, so only the value columns have nulls replaced by 0.
        For _rowIndex = 0 To DT.Rows.Count - 1
            For _colIndex = 1 To DT.Columns.Count - 1
                If IsDBNull(DT.Rows(_rowIndex).Item(_colIndex)) = True Then
                    DT.Rows(_rowIndex).Item(_colIndex) = 0
                End If
            Next
        Next

        cmd = StringTable2.GetString(858435051) : AppState.RunCommand(cmd)
        cmd = StringTable2.GetString(858304863) : AppState.RunCommand(cmd)

        Cursor.Current = Cursors.Default
        Return DT

    End Function
    ''' <summary>
    ''' Actions are chosen by exact caption text, so a caption that matches none of the cases does
    ''' nothing. Only the export cases use dgv_Grid; the dialog created here is not shown.
    ''' </summary>
    Private Sub HandleFormatMenuClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles CellMenu.ItemClicked

        F01_BiblioAnalysis_Menu.Hide()
        Dim selectedOperation As String
        selectedOperation = e.ClickedItem.ToString

        Dim dgv_Grid As DataGridView : dgv_Grid = Me.ResultsGrid
        Dim defaultFileName As String
        Dim defaultFileNameExcel As String
        Dim saveFileDialog01 As New SaveFileDialog

        defaultFileName = StringTable2.GetString(858322164)

        Select Case selectedOperation

            ' cell menu
            Case Is = StringTable2.GetString(858307564) & AppState.Messages(744) & StringTable2.GetString(858397353) : F01_BiblioAnalysis_Menu.Items(1).Text = StringTable2.GetString(858307564) & AppState.Messages(953) & StringTable2.GetString(858397353)
                ' The first two cases form a toggle: item 1's caption is swapped to the other
                ' message so the next click lands in the other case, and the cell handler is
                ' called on cell (0,0) to refresh the tool strip text.
                AppState.CellMenuOption = False : HandleGridCellClick(Me, New DataGridViewCellEventArgs(0, 0))      ' set to no

            Case Is = StringTable2.GetString(858307564) & AppState.Messages(953) & StringTable2.GetString(858397353) : F01_BiblioAnalysis_Menu.Items(1).Text = StringTable2.GetString(858307564) & AppState.Messages(744) & StringTable2.GetString(858397353)
                AppState.CellMenuOption = True : HandleGridCellClick(Me, New DataGridViewCellEventArgs(0, 0)) ' set to yes

            ' This case value is read when the Select runs, so it matches whatever text item 0
            ' shows at that moment.
            Case F01_BiblioAnalysis_Menu.Items(0).Text

                ' Column 0 keeps its format; every other column gets the string-table format and,
                ' below, right alignment.
                For _rowIndex = 1 To ResultsGrid.Columns.Count - 1
                    ResultsGrid.Columns.Item(_rowIndex).DefaultCellStyle.Format = StringTable2.GetString(858327331)
                Next

                ' Column 0 takes 40 percent of the grid width, for example 200 pixels of a
                ' 500-pixel grid.
                ResultsGrid.Columns(0).Width = ResultsGrid.Width * 40 / 100
                For i As Integer = 1 To ResultsGrid.Columns.Count - 1
                    ResultsGrid.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                Next

                ResultsGrid.Refresh()
                ResultsGrid.Show()

            ' One message caption exports through ExportGrid with a default name from the string
            ' table, the other through ExportGridToExcel with its own default name.
            Case AppState.Messages(1735)
                AppState.ExportGrid(dgv_Grid, defaultFileName)

            Case AppState.Messages(1734)
                defaultFileNameExcel = StringTable2.GetString(858322129)
                AppState.ExportGridToExcel(dgv_Grid, defaultFileNameExcel)

        End Select
        Return

    End Sub

    ''' <summary>
    ''' With no rows in the grid, a message box is shown and the handler returns before the menu is
    ''' hidden or an export starts.
    ''' </summary>
    Private Sub HandleExportMenuClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles RowMenu.ItemClicked

        ' check how many records you have
        If ResultsGrid.Rows.Count < 1 Then
            MsgBox(StringTable2.GetString(858605662))
            Return
        End If


        Dim selectedOperation As String
        selectedOperation = e.ClickedItem.ToString
        Dim dgv_Grid As DataGridView : dgv_Grid = Me.ResultsGrid
        RowMenu.Hide()

        Dim defaultFileName As String
        defaultFileName = StringTable2.GetString(858322164)

        Dim defaultFileNameExcel As String
        Dim saveFileDialog01 As New SaveFileDialog

        Select Case selectedOperation


            Case AppState.Messages(1735)
                AppState.ExportGrid(dgv_Grid, defaultFileName)

            Case AppState.Messages(1734)
                defaultFileNameExcel = StringTable2.GetString(858322129)
                AppState.ExportGridToExcel(dgv_Grid, defaultFileNameExcel)

        End Select

    End Sub
    Private Sub ShowContextMenu(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ActionButton.MouseClick

        ' The row menu opens at the click point, relative to the button that raised the event.
        RowMenu.Show(CType(sender, Control), e.Location)

    End Sub
    ' ___________________ EXPORT THE REPORT TO A FILE
    Private Sub SaveGridToFiles(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButton.Click

        ' Two saves are offered in turn, each with its own dialog and query; cancelling the first
        ' still shows the second.
        Dim save As New SaveFileDialog
        save.FileName = StringTable2.GetString(858474257)
        save.Filter = StringTable2.GetString(858451330)
        save.Title = StringTable2.GetString(858451351)
        save.InitialDirectory = AppState.DefaultExportFolder

        ' And evaluates both sides; a file is written only after OK with a non-empty name.
        If save.ShowDialog() = DialogResult.OK And save.FileName <> String.Empty Then

            AppState.ProbePath = StringTable2.GetString(858605627) : Dim DT As DataTable = AppState.GetTable(AppState.ProbePath)

            Try

                ' PrepareOutputFile is called before the StreamWriter opens the file for appending
                ' in UTF-8. A header line is written, then one line per row.
                AppState.PrepareOutputFile(save.FileName)
                Using SW As New IO.StreamWriter(save.FileName, True, System.Text.Encoding.UTF8)

                    SW.WriteLine(StringTable2.GetString(858386408))
                    Dim ln As String

                    For _rowIndex = 0 To DT.Rows.Count - 1

                        ln = Nothing
                        ' Str puts a leading space before a non-negative number. Each row gives
                        ' three fields, each followed by the separator, so every line ends with a
                        ' separator.
                        ln = Str(DT.Rows(_rowIndex).Item(0)) & StringTable2.GetString(858451712) & Str(DT.Rows(_rowIndex).Item(1)) & StringTable2.GetString(858451712) & Str(DT.Rows(_rowIndex).Item(2)) & StringTable2.GetString(858451712)
                        SW.WriteLine(ln)

                    Next

                    SW.Close()
                End Using

            Catch ex As Exception
                ' Errors while preparing or writing the file are shown as a message; the query
                ' runs before the Try.
                MessageBox.Show(ex.Message)
            Finally

            End Try

        End If

        Dim save01 As New SaveFileDialog
        save01.FileName = StringTable2.GetString(858386000)
        save01.Filter = StringTable2.GetString(858451330)
        save01.Title = StringTable2.GetString(858451351)
        save01.InitialDirectory = AppState.DefaultExportFolder

        If save01.ShowDialog() = DialogResult.OK And save01.FileName <> String.Empty Then
            AppState.ProbePath = StringTable2.GetString(858606387) : Dim DT As DataTable = AppState.GetTable(AppState.ProbePath)

            Try
                AppState.PrepareOutputFile(save01.FileName)
                Using SW As New IO.StreamWriter(save01.FileName, True, System.Text.Encoding.UTF8)

                    SW.WriteLine(StringTable2.GetString(858382686))
                    Dim ln As String

                    For _rowIndex = 0 To DT.Rows.Count - 1

                        ln = Nothing
                        ' The second file writes Str of column 0, then the separator, then column
                        ' 1 as it stands, with no trailing separator.
                        ln = Str(DT.Rows(_rowIndex).Item(0)) + StringTable2.GetString(858451712)

                        ln = ln + DT.Rows(_rowIndex).Item(1)
                        SW.WriteLine(ln)

                    Next

                    SW.Close()
                End Using

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally

            End Try

        End If

    End Sub
    ''' <summary>
    ''' A click on a cell of the results grid (also made by the code on the first cell): with the
    ''' cell-menu option set, the tool strip text shows the row, column and value of the cell.
    ''' </summary>
    Private Sub HandleGridCellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles ResultsGrid.CellClick
        ' Header clicks (negative indices) return early, as does any row index past the grid's
        ' rows, which also covers the (0,0) call on an empty grid.
        If e.RowIndex < 0 Or e.ColumnIndex < 0 Or e.RowIndex >= ResultsGrid.Rows.Count Then Exit Sub
        GetToolStripTextBox.Text = String.Empty
        ' The box is cleared first, so with the option off it stays empty. UCase upper-cases the
        ' whole text, including the cell value.
        If AppState.CellMenuOption Then GetToolStripTextBox.Text = UCase(ResultsGrid.Rows(e.RowIndex).Cells(0).Value & " - " & ResultsGrid.Columns(e.ColumnIndex).HeaderText & ": " & ResultsGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
    End Sub
#End Region

End Class
