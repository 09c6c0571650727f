' Each handler on this form reads a table through AppState.GetTable and binds it to RecordsGrid,
' or opens the shared settings dialog, or writes a text export. AppState.ProbePath is the shared
' input for every AppState call, so each method sets it right before CountRecords, GetTable or
' TableExists and changes it again between the calls. The dialog handlers set AppState.DialogMode
' before the modal ShowDialog, put it back to 0 afterwards and only then rebuild the chart. The
' grid views hide PrimaryChart and show SpacerPanel, and the two document views also size
' PreviewBrowser from the grid's column widths and fill it with HTML built from string-table
' pieces.
#Region "Imports"
Imports System.IO
Imports System.Math
Imports System.Reflection

#End Region

Partial Friend NotInheritable Class MainForm10
    Inherits System.Windows.Forms.Form

    Private Sub CheckSelectionAndShowDialog()
        ' ProbeLength is set to 0 first, so the count check below reflects only this call and not
        ' a value left in AppState by an earlier one.
        AppState.ProbePath = StringTable2.GetString(858506276)
        AppState.ProbeLength = 0
        AppState.CountRecords(AppState.ProbePath, AppState.ProbeLength)
        ' Fewer than two records stops the method here, so neither the dialog nor the graph
        ' rebuild runs.
        If AppState.ProbeLength < 2 Then
            MsgBox(StringTable2.GetString(858506254))
            Return
        End If
        ' DialogMode stays 77 only while the modal dialog is open, because it goes back to 0 right
        ' after ShowDialog returns and before BuildGraph runs.
        AppState.DialogMode = 77 : AppState.eng = False
        FormHost.Instance.SettingsDialog.ShowDialog()
        AppState.DialogMode = 0
        BuildGraph()
    End Sub

    ''' <summary>
    ''' This follows the same pattern as CheckSelectionAndShowDialog with mode 78 but has no
    ''' record-count check, and it rebuilds through BuildGraph2.
    ''' </summary>
    Private Sub ApplySearchFilter()
        AppState.DialogMode = 78 : AppState.eng = False
        ' The dialog reads the uppercased texts of the two buttons from ekz 5 and 6.
        AppState.ekz(5) = UCase(NewButton.Text) : AppState.ekz(6) = UCase(DeleteButton2.Text)
        FormHost.Instance.SettingsDialog.ShowDialog()
        AppState.DialogMode = 0
        BuildGraph2()
    End Sub


    ''' <summary>
    ''' The overall total r1 is counted from one source, and the table is then read from a second
    ''' ProbePath. Each row gets a standardized score from its counts in columns 2 to 4 and a
    ''' bell-shaped weight derived from that score, and the rows are then sorted by score.
    ''' </summary>
    Private Sub LoadStatisticsGrid()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim tr1, dtc2 As DataColumn, dt As New DataTable, r1, nr, n1r, n2r As Integer
        Dim p1, p2 As Single, g2 As Single, pg2 As Double
        Dim g As Single
        r1 = 0
        ' SourceMode 1 takes the count from CountRecords3, and any other mode takes it from
        ' CountRecords2. ProbePath is then switched to the path of the table that is read.
        If AppState.SourceMode = 1 Then
            AppState.ProbePath = StringTable2.GetString(858506473) : AppState.CountRecords3(AppState.ProbePath, r1) : AppState.ProbePath = StringTable2.GetString(858506445)
        Else
            AppState.ProbePath = StringTable2.GetString(858507258) : AppState.CountRecords2(AppState.ProbePath, r1) : AppState.ProbePath = StringTable2.GetString(858507177)
        End If
        dt = AppState.GetTable(AppState.ProbePath)
        tr1 = New DataColumn
        tr1.ColumnName = StringTable2.GetString(858420007)
        tr1.DataType = System.Type.GetType(StringTable2.GetString(858506969))
        ' Both new columns are added after the loaded ones. The loop writes to indexes 5 and 6,
        ' which lines up when GetTable returns five columns.
        dt.Columns.Add(tr1)

        dtc2 = New DataColumn
        dtc2.ColumnName = StringTable2.GetString(858506930)
        dtc2.DataType = System.Type.GetType(StringTable2.GetString(858506969))
        dt.Columns.Add(dtc2)

        For _rowIndex = 0 To dt.Rows.Count - 1
            n1r = dt.Rows(_rowIndex).Item(2)
            n2r = dt.Rows(_rowIndex).Item(3)
            nr = dt.Rows(_rowIndex).Item(4)
            ' p1 is the row's share of the overall total and p2 is its own ratio. The / operator
            ' divides in floating point, so r1 = 0 or n2r = 0 give non-finite values here instead
            ' of an exception, and r1 = 1 makes the correction term divide by zero.
            p1 = nr / r1
            p2 = n1r / n2r
            ' The score is sqrt(n2r) times (p2 - p1) divided by the spread p1(1 - p1), scaled by
            ' the finite-population factor (r1 - n2r)/(r1 - 1). Only its magnitude is kept.
            g = Sqrt(n2r) * ((p2 - p1) / Sqrt((r1 - n2r) / (r1 - 1) * p1 * (1 - p1)))
            g = Abs(g)
            ' g2 = 2.15 * exp(-g²/2) / (2π). For example, g = 0 gives about 0.342 and g = 2 gives
            ' 2.15 * 0.1353 / 6.2832 ≈ 0.0463.
            g2 = 0 : pg2 = PI : g2 = CSng(g) : g2 = g2 * g2 * (-1) / 2 : g2 = CDbl(1 / (2 * pg2)) * Exp(g2) * 2.15
            ' Large scores make the exponential close to zero, so the weight is floored at 0.0001.
            If g2 <= 0.0001 Then g2 = 0.0001
            dt.Rows(_rowIndex).Item(5) = Format(g, StringTable2.GetString(858393088))
            dt.Rows(_rowIndex).Item(6) = Format(g2, StringTable2.GetString(858393088))
        Next
        RecordsGrid.DataSource = Nothing : RecordsGrid.Rows.Clear() : RecordsGrid.DataSource = dt
        ' HandleFormResize runs first, so the widths below are taken from SpacerPanel's width as
        ' it stands after that layout pass.
        HandleFormResize(Me, New System.EventArgs)
        RecordsGrid.Width = SpacerPanel.Width
        ' Together the seven columns take 20 + 20 + 5 × 7 = 75 percent of the grid width.
        RecordsGrid.Columns(0).Width = RecordsGrid.Width * 20 / 100
        RecordsGrid.Columns(1).Width = RecordsGrid.Width * 20 / 100
        RecordsGrid.Columns(2).Width = RecordsGrid.Width * 7 / 100
        RecordsGrid.Columns(3).Width = RecordsGrid.Width * 7 / 100
        RecordsGrid.Columns(4).Width = RecordsGrid.Width * 7 / 100
        RecordsGrid.Columns(5).Width = RecordsGrid.Width * 7 / 100
        RecordsGrid.Columns(6).Width = RecordsGrid.Width * 7 / 100
        RecordsGrid.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        RecordsGrid.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        RecordsGrid.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        RecordsGrid.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        RecordsGrid.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        RecordsGrid.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        RecordsGrid.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' The largest scores come first because the grid is sorted on the score column.
        RecordsGrid.Sort(RecordsGrid.Columns(5), System.ComponentModel.ListSortDirection.Descending)

        RecordsGrid.Refresh()
        PrimaryChart.Visible = False : GetSecondaryChart.Visible = False : PreviewBrowser.Visible = False
        SpacerPanel.Visible = True
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        MsgBox(StringTable2.GetString(858506936))
    End Sub

    ''' <summary>
    ''' Binds a three-column table to a fixed-size grid. PreviewBrowser is placed to the right of
    ''' the grid and filled with an HTML document assembled from string-table pieces.
    ''' </summary>
    Private Sub ShowSummaryDocument()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim dt As New DataTable : AppState.ProbePath = StringTable2.GetString(858511696)
        dt = AppState.GetTable(AppState.ProbePath)
        RecordsGrid.DataSource = Nothing : RecordsGrid.Rows.Clear() : RecordsGrid.DataSource = dt
        RecordsGrid.Columns(0).Width = 120 : RecordsGrid.Columns(1).Width = 120 : RecordsGrid.Columns(2).Width = 50
        RecordsGrid.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' The grid's height is twice the toolbar panel's Top offset.
        RecordsGrid.Width = 350 : RecordsGrid.Height = ToolbarPanel.Top + ToolbarPanel.Top
        RecordsGrid.Dock = System.Windows.Forms.DockStyle.None : RecordsGrid.Refresh()
        PrimaryChart.Visible = False : GetSecondaryChart.Visible = False
        ' SpacerPanel's width is set before the browser is sized, because the browser width below
        ' is derived from it.
        SpacerPanel.Width = (Me.Width - EntryGrid.Width - RecordsGrid.Width)
        SpacerPanel.Visible = True
        ' web browser
        Dim u As Double
        ' u scales the grid's right edge by 82/72. For example, with Left = 0 the columns sum to
        ' 290 and u = 290 / 72 * 82 ≈ 330.3, so the browser's Left becomes about 355.
        u = ((RecordsGrid.Left + RecordsGrid.Columns(0).Width + RecordsGrid.Columns(1).Width + RecordsGrid.Columns(2).Width) / 72) * 82
        PreviewBrowser.Left = u + 25 : PreviewBrowser.Height = RecordsGrid.Height
        PreviewBrowser.Width = SpacerPanel.Width - u - SpacerPanel.Width * 7 / 100
        PreviewBrowser.ScrollBarsEnabled = True : PreviewBrowser.Refresh() : PreviewBrowser.Visible = True
        Dim s As String = String.Empty
        ' ShowReportDocument appends the same first nine pieces, and the pieces after the
        ' String.Empty append differ between the two documents.
        s += StringTable2.GetString(858511769)
        s += StringTable2.GetString(858511439)
        s += StringTable2.GetString(858472222)
        s += StringTable2.GetString(858511401)
        s += StringTable2.GetString(858472393)
        s += StringTable2.GetString(858472360)
        s += StringTable2.GetString(858472033)
        s += StringTable2.GetString(858472047)
        s += StringTable2.GetString(858511379)
        s += String.Empty

        s += StringTable2.GetString(858511587)
        s += StringTable2.GetString(858511576)
        s += StringTable2.GetString(858511489)
        s += StringTable2.GetString(858512246)
        s += StringTable2.GetString(858512174)
        s += StringTable2.GetString(858512140)
        s += StringTable2.GetString(858512330)
        s += StringTable2.GetString(858472173)
        s += StringTable2.GetString(858468537)
        s += StringTable2.GetString(858468489)
        PreviewBrowser.DocumentText = s
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' ViewMode 0 reads one table and shows the browser. Any other ViewMode reads a different
    ''' table, leaves the browser's position unchanged and does not set its document, although the
    ''' HTML string is still built.
    ''' </summary>
    Private Sub ShowReportDocument()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim dt As New DataTable
        If AppState.ViewMode = 0 Then AppState.ProbePath = StringTable2.GetString(858512303) Else AppState.ProbePath = StringTable2.GetString(858512091)
        dt = AppState.GetTable(AppState.ProbePath)
        RecordsGrid.DataSource = Nothing : RecordsGrid.Rows.Clear() : RecordsGrid.DataSource = dt
        RecordsGrid.Columns(0).Width = 120 : RecordsGrid.Columns(1).Width = 120 : RecordsGrid.Columns(2).Width = 50
        RecordsGrid.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        RecordsGrid.Width = 350 : RecordsGrid.Height = ToolbarPanel.Top + ToolbarPanel.Top
        RecordsGrid.Dock = System.Windows.Forms.DockStyle.None : RecordsGrid.Refresh()
        PrimaryChart.Visible = False
        SpacerPanel.Visible = True
        If AppState.ViewMode = 0 Then
            Dim u As Double
            u = ((RecordsGrid.Left + RecordsGrid.Columns(0).Width + RecordsGrid.Columns(1).Width + RecordsGrid.Columns(2).Width) / 72) * 82
            PreviewBrowser.Left = u + 25 : PreviewBrowser.Height = RecordsGrid.Height
            PreviewBrowser.Width = SpacerPanel.Width - u - SpacerPanel.Width * 7 / 100
            PreviewBrowser.ScrollBarsEnabled = True : PreviewBrowser.Refresh() : PreviewBrowser.Visible = True
        End If
        Dim s As String = String.Empty
        s += StringTable2.GetString(858511769)
        s += StringTable2.GetString(858511439)
        s += StringTable2.GetString(858472222)
        s += StringTable2.GetString(858511401)
        s += StringTable2.GetString(858472393)
        s += StringTable2.GetString(858472360)
        s += StringTable2.GetString(858472033)
        s += StringTable2.GetString(858472047)
        s += StringTable2.GetString(858511379)
        s += String.Empty

        s += StringTable2.GetString(858511587)
        s += StringTable2.GetString(858511576)
        s += StringTable2.GetString(858512826)
        s += StringTable2.GetString(858512246)
        s += StringTable2.GetString(858512174)
        s += StringTable2.GetString(858472173)
        s += StringTable2.GetString(858512508)
        s += StringTable2.GetString(858512395)
        s += StringTable2.GetString(858512586)
        s += StringTable2.GetString(858468537)
        s += StringTable2.GetString(858468489)
        If AppState.ViewMode = 0 Then PreviewBrowser.DocumentText = s
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The method stops with a message if the required table is missing. Otherwise it rewrites the
    ''' first two columns of each row, adds twenty blank columns and highlights a leading run of
    ''' rows.
    ''' </summary>
    Private Sub LoadAndHighlightRows()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim dt As DataTable, ris As Boolean, cat1 As String = StringTable2.GetString(858434219)
        ' The early exit restores the default cursor itself, because the reset at the end of the
        ' method is skipped.
        If AppState.TableExists(cat1) = False Then MsgBox(StringTable2.GetString(858512516)) : System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default : Exit Sub
        AppState.ProbePath = StringTable2.GetString(858512541)
        dt = AppState.GetTable(AppState.ProbePath)
        Dim r As DataRow, colpos As Integer
        For _rowIndex = 0 To dt.Rows.Count - 1
            r = dt.Rows(_rowIndex)
            colpos = 0 ' if you want the column in "first" position.
            ' A public shared method of the Strings module, named in the string table, is called
            ' by reflection with the cell's current value, and its result replaces that value in
            ' the same cell.
            r(colpos) = GetType(Strings).InvokeMember(StringTable2.GetString(858401983), BindingFlags.InvokeMethod Or BindingFlags.Public Or BindingFlags.Static, Nothing, Nothing, New Object() {dt.Rows(_rowIndex).Item(0)})
            colpos = 1
            r(colpos) = GetType(Strings).InvokeMember(StringTable2.GetString(858401983), BindingFlags.InvokeMethod Or BindingFlags.Public Or BindingFlags.Static, Nothing, Nothing, New Object() {dt.Rows(_rowIndex).Item(1)})
        Next
        Dim nc As Integer
        ' A For bound is evaluated once, so columns added inside the loop do not extend it. With 3
        ' columns the loop adds 20 columns named " 4" to " 23", because Str puts a leading space
        ' before positive numbers.
        nc = dt.Columns.Count + 1
        For _rowIndex = nc To dt.Columns.Count + 20
            dt.Columns.Add(Str(_rowIndex))
        Next
        RecordsGrid.DataSource = Nothing : RecordsGrid.Rows.Clear() : RecordsGrid.DataSource = dt
        RecordsGrid.Columns(0).Width = 150 : RecordsGrid.Columns(1).Width = 150 : RecordsGrid.Columns(2).Width = 50
        ' Rows are coloured yellow from the top. The run ends after the first row whose column-2
        ' value is more than 20 percent above the next row's value, for example 150 against 100
        ' (limit 120). Otherwise it ends after row index 6, so at most seven rows are coloured.
        For _rowIndex = 0 To RecordsGrid.Rows.Count - 1
            ris = True : RecordsGrid.Rows(_rowIndex).DefaultCellStyle.BackColor = Color.Yellow
            ' The last two rows are never compared with a following row.
            If _rowIndex < RecordsGrid.Rows.Count - 2 Then
                If RecordsGrid.Rows(_rowIndex).Cells(2).Value > RecordsGrid.Rows(_rowIndex + 1).Cells(2).Value + (RecordsGrid.Rows(_rowIndex + 1).Cells(2).Value * 20 / 100) Then
                    ris = False ' break
                End If
            End If
            If ris = False Or _rowIndex > 5 Then Exit For
        Next
        RecordsGrid.MultiSelect = False : RecordsGrid.MultiSelect = True
        ' Row index 5 is selected when there are more than five rows. Otherwise the last row is
        ' selected.
        If RecordsGrid.Rows.Count > 5 Then RecordsGrid.Rows(5).Selected = True Else RecordsGrid.Rows(RecordsGrid.Rows.Count - 1).Selected = True
        RecordsGrid.Refresh()
        PrimaryChart.Visible = False : SpacerPanel.Visible = True
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' The record count is part of the suggested file name. After the user confirms a path, one
    ''' line is written per row: the uppercased column 1, a separator, column 0, another separator,
    ''' and the column-2 value rounded and capped.
    ''' </summary>
    Private Sub ExportToTextFile()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        AppState.ProbeLength = 0 : AppState.ProbePath = StringTable2.GetString(858513159) : AppState.CountRecords3(AppState.ProbePath, AppState.ProbeLength)
        Dim fty, fuy As String, rcc As String = StringTable2.GetString(858392686) & Trim(Str(AppState.ProbeLength)) & StringTable2.GetString(858513385)
        fty = UCase(AppState.ProfileName) & rcc
        fuy = fty & StringTable2.GetString(858513401)
        With New SaveFileDialog()
            .FileName = fuy
            .Filter = StringTable2.GetString(858495627)
            .Title = StringTable2.GetString(858496358)
            .InitialDirectory = AppState.DefaultExportFolder
            ' Or evaluates both tests, and cancelling or an empty name leaves the method here
            ' without writing anything.
            If .ShowDialog() <> Windows.Forms.DialogResult.OK Or .FileName = String.Empty Then Exit Sub
            AppState.ProbePath = StringTable2.GetString(858513359) : Dim dt As DataTable = AppState.GetTable(AppState.ProbePath)
            Try
                Dim fn As String = .FileName : AppState.PrepareFile(fn)
                ' The writer opens in append mode after PrepareFile has removed an existing file.
                Using sw As New StreamWriter(.FileName, True)
                    Dim qta As String, gi As Integer
                    For _rowIndex = 0 To dt.Rows.Count - 1
                        qta = Nothing
                        qta = UCase(Trim(dt.Rows(_rowIndex).Item(1))) & StringTable2.GetString(858451712)
                        qta += Trim(dt.Rows(_rowIndex).Item(0)) & StringTable2.GetString(858451712)
                        ' Val reads text that is not a number as 0, and Round rounds halves to
                        ' even. For example, "12.5" gives 12, "1234.6" gives 1235 and is capped to
                        ' 999, and negative values are not limited.
                        If Int(Round(Val(dt.Rows(_rowIndex).Item(2)))) > 999 Then gi = 999 Else gi = Int(Round(Val(dt.Rows(_rowIndex).Item(2))))
                        qta += Trim(Str(gi))
                        sw.WriteLine(qta)
                    Next
                End Using
            Catch ex As Exception : MessageBox.Show(ex.Message)
            Finally : MessageBox.Show(AppState.Messages(1709))
            End Try
        End With
        Cursor.Current = Cursors.Default
    End Sub

End Class
