' Fills and exports the views of a chart form. A combo selection shows one of three things: a
' report produced by GenerateReport, a grid built from tables that AppState.glf returns, or a
' plain-text file in a rich text box. Clicks on grid cells, by column and header, do one of three
' things: export a two-item text report, open FormTabCharts for one row through shared AppState
' arrays, or offer a filtered text export. The handlers share state in AppState: DialogsEnabled,
' epm and _isLocked decide whether they act, and ProbePath is always set just before the glf call
' that reads it.
Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both radio handlers do the same thing: when DialogsEnabled allows it, they rebuild the view
    ''' through RefreshView.
    ''' </summary>
    Private Sub HandleRefreshRequest(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogRadio.CheckedChanged

        If AppState.DialogsEnabled = False Then Exit Sub

        Call RefreshView()


    End Sub
    Private Sub HandleReloadRequest(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinearRadio.CheckedChanged

        If AppState.DialogsEnabled = False Then Exit Sub

        Call RefreshView()

    End Sub


    ''' <summary>
    ''' DISPLAY THE SELECTED ITEMS-LIST
    ''' </summary>
    Private Sub LoadTabData(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FontCombo.SelectionChangeCommitted

        ' The flag is cleared before the DialogsEnabled check, so it is reset even when the load exits early.
        ' Cell clicks and tooltips are skipped while it is True.
        AppState.epm = False

        If AppState.DialogsEnabled = False Then Exit Sub

        ' Every action button and the refresh timer are switched off before any branch runs. The
        ' grid and text branches switch back on only the buttons they need.
        RefreshTimer.Enabled = False
        ResetColorButton.Enabled = False
        ColorButton.Enabled = False
        FontButton.Enabled = False
        ResetColorButton.Enabled = False
        DefaultsButton.Enabled = False
        UndoButton.Enabled = False
        ApplyButton.Enabled = False

        ' The branch is chosen by comparing the combo text with upper-cased names, so the combo
        ' entries must be stored in upper case for a match.
        If FontCombo.Text = UCase(_activeTabName) Then

            Call GenerateReport()

        ElseIf FontCombo.Text = UCase(AppState.Messages(1477)) Then

            GetFirstButton.Enabled = True
            GetGridView.Visible = True
            GraphControl.Visible = False
            MainGraph.Visible = False
            GraphMenu.Visible = False
            GetRichTextBox.Visible = False

            RotateButton.Enabled = True
            RotateButton.Focus()

            ' When this radio is checked and gle accepts the check path, one fixed table is shown
            ' as it is. The method exits here, so the renaming of headers below is skipped.
            If GetSecondRadioButton.Checked = True Then
                Dim checkPath As String = StringTable2.awk(858377806)
                If AppState.gle(checkPath) = True Then
                    AppState.ProbePath = StringTable2.awk(858711935)
                    Dim dtb As DataTable = AppState.glf(AppState.ProbePath)
                    GetGridView.DataSource = dtb
                    GetGridView.Columns(0).HeaderCell.Value = StringTable2.awk(858308467)
                    GetGridView.Columns(0).Frozen = True
                    AppState.ColorizeZScoreCells(GetGridView)
                    GetGridView.Refresh()
                    GetGridView.Visible = True
                    FormatGridColumns()
                    Exit Sub
                End If
            End If

            ' hasHeaders is 1 only when gle accepts the first entry of _filePaths. In that case
            ' the grid columns are named from a second table rather than numbered.
            Dim hasHeaders As Int16 = 0
            If AppState.gle(_filePaths(1)) = True Then hasHeaders = 1
            If hasHeaders = 1 Then

                If AppState._isLocked = False Then
                    AppState.ProbePath = StringTable2.awk(858666504)
                Else
                    AppState.ProbePath = StringTable2.awk(858666668)
                End If
                ' dtfirst supplies the column names for dt. For each entry, its second column
                ' (item 1) holds the name.
                Dim dtfirst As DataTable = AppState.glf(AppState.ProbePath)
                Dim rowCount As Integer = dtfirst.Rows.Count

                ' The value of elr(15) decides which table is shown. The same choice is repeated
                ' in the numbered branch below.
                If AppState.elr(15) = 2 Then
                    AppState.ProbePath = StringTable2.awk(858711816)
                Else
                    AppState.ProbePath = StringTable2.awk(858712454)
                End If
                Dim dt As DataTable = AppState.glf(AppState.ProbePath)
                ' Column i takes its name from row i-1 of dtfirst. For a table with 4 columns,
                ' columns 1, 2 and 3 are named from rows 0, 1 and 2, so dtfirst needs at least
                ' Columns.Count-1 rows. The names must also be distinct, because a DataTable
                ' rejects duplicate column names.
                For _rowIndex = 1 To dt.Columns.Count - 1
                    dt.Columns(_rowIndex).ColumnName = dtfirst.Rows(_rowIndex - 1).Item(1)
                Next

                ' Unbinding first and then clearing the rows removes whatever the grid held before
                ' the new table is bound.
                GetGridView.DataSource = Nothing
                GetGridView.Rows.Clear()
                GetGridView.DataSource = dt

                GetGridView.Columns(0).HeaderCell.Value = StringTable2.awk(858412948)
                GetGridView.Columns(0).Frozen = True
                AppState.ColorizeZScoreCells(GetGridView)
                GetGridView.Refresh()
                GetGridView.Visible = True
                FormatGridColumns()

            Else

                If AppState.elr(15) = 2 Then
                    AppState.ProbePath = StringTable2.awk(858711816)
                Else
                    AppState.ProbePath = StringTable2.awk(858712454)
                End If
                Dim dt As DataTable = AppState.glf(AppState.ProbePath)
                For _rowIndex = 1 To dt.Columns.Count - 1
                    ' Str puts a leading space before a positive number. Column 3 is therefore
                    ' named with the prefix followed by " 3".
                    dt.Columns(_rowIndex).ColumnName = StringTable2.awk(858391414) & Str(_rowIndex)
                Next

                GetGridView.DataSource = Nothing
                GetGridView.Rows.Clear()
                GetGridView.DataSource = dt
                GetGridView.Columns(0).HeaderCell.Value = StringTable2.awk(858412948)
                GetGridView.Columns(0).Frozen = True

                AppState.ColorizeZScoreCells(GetGridView)
                GetGridView.Refresh()
                GetGridView.Visible = True

                FormatGridColumns()

            End If
        Else

            ' Any other combo entry shows the plain-text file at AppState.enh in the rich text
            ' box, and the grid and graphs are hidden.
            GetGridView.Visible = False
            GraphControl.Visible = False
            MainGraph.Visible = False
            GraphMenu.Visible = False
            GetFirstButton.Enabled = False

            GetRichTextBox.LoadFile(AppState.enh, RichTextBoxStreamType.PlainText)
            GetRichTextBox.Visible = True
            GetFirstButton.Enabled = True
            GetFirstButton.Focus()

        End If

    End Sub


    ''' <summary>
    ''' EXPORT THE SELECTED ITEMS-LIST
    ''' </summary>
    Private Sub ExportReport(ByRef firstItem As String, ByRef secondItem As String, ByRef extraItem As String)

        ' Builds a text report that lists up to five results for each of two items, writes it to a
        ' file the user picks, and opens it. The ByRef parameters are only read here.
        Dim reportName As String
        Dim isTruncated As Boolean = False
        Dim firstResults As String = String.Empty
        Dim secondResults As String = String.Empty


        Dim secondHeader As String = StringTable2.awk(858712020) & extraItem _
                             & StringTable2.awk(858711984) & secondItem

        ' maxRows caps each list at 5 lines.
        Dim maxRows As Int16 = 5
        Dim firstHeader As String = UCase(AppState.Messages(499)) _
                           & StringTable2.awk(858711955) & firstItem


        Dim dt As DataTable

        ' The count of eqt chooses between two query forms. The chosen form is wrapped around the
        ' item name to make the probe path.
        If AppState.eqt.Count > 1 Then
            AppState.ProbePath = StringTable2.awk(858711649) & firstItem & StringTable2.awk(858711755)
        Else
            AppState.ProbePath = StringTable2.awk(858711717) & firstItem & StringTable2.awk(858716487)
        End If
        dt = AppState.glf(AppState.ProbePath)

        ' A table with 3 rows gives 3 lines and no flag. A table with 5 or 8 rows gives 5 lines
        ' and sets isTruncated, so an exact 5 also counts as truncated.
        If dt.Rows.Count < maxRows Then
            maxRows = dt.Rows.Count
        Else
            isTruncated = True   ' attention: the result should be split into 2 pages
        End If

        ' Each result line is a separator followed by the value in column 2 of that row.
        For _rowIndex = 0 To maxRows - 1
            firstResults = firstResults & (StringTable2.awk(858397869) + dt.Rows(_rowIndex)(2))
        Next


        If AppState.eqt.Count > 1 Then
            AppState.ProbePath = StringTable2.awk(858711649) & secondItem & StringTable2.awk(858711755)
        Else
            AppState.ProbePath = StringTable2.awk(858711717) & secondItem & StringTable2.awk(858716487)
        End If
        Dim dtb As DataTable = AppState.glf(AppState.ProbePath)

        maxRows = 5
        If dtb.Rows.Count < maxRows Then
            maxRows = dtb.Rows.Count
        Else
            ' isTruncated is shared by both lists. If either list is cut, the marker line is
            ' written after both sections.
            isTruncated = True   ' attention: the result should be split into 2 pages
        End If

        For _rowIndex = 0 To maxRows - 1
            secondResults = secondResults & (StringTable2.awk(858397869) + dtb.Rows(_rowIndex)(2))
        Next

        '    Save As....
        Dim oSFD1 As SaveFileDialog

        reportName = StringTable2.awk(858716449)
        reportName &= StringTable2.awk(858471576)
        oSFD1 = New SaveFileDialog()
        oSFD1.FileName = reportName
        oSFD1.Filter = StringTable2.awk(858468505)
        oSFD1.Title = StringTable2.awk(858469232)
        oSFD1.InitialDirectory = AppState.DefaultExportFolder

        ' The report is written only if the dialog returns OK with a non-empty file name.
        If oSFD1.ShowDialog() <> DialogResult.OK Or oSFD1.FileName = String.Empty Then
            Exit Sub
        End If
        Dim fileName As String = oSFD1.FileName
        AppState.ers(fileName)
        ' ers has removed an existing file, so the appending writer starts it anew.
        Using sw As New IO.StreamWriter(oSFD1.FileName, True)

            sw.WriteLine(StringTable2.awk(858472292))

            sw.WriteLine(StringTable2.awk(858716473) & reportName _
                         & StringTable2.awk(858469192))
            sw.WriteLine(String.Empty)
            sw.WriteLine(String.Empty)

            ' The run date and time come from Today and TimeOfDay at the moment of writing.
            sw.WriteLine(StringTable2.awk(858471939) & Today & _
                         StringTable2.awk(858417031) & TimeOfDay)

            sw.WriteLine(StringTable2.awk(858472173))
            sw.WriteLine(StringTable2.awk(858716432))
            sw.WriteLine(firstHeader)
            sw.WriteLine(StringTable2.awk(858716657))
            sw.WriteLine(firstResults)
            sw.WriteLine(StringTable2.awk(858472173))
            If isTruncated = True Then
                sw.WriteLine(StringTable2.awk(858716619))
            End If
            sw.WriteLine(StringTable2.awk(858716432))
            sw.WriteLine(secondHeader)
            sw.WriteLine(StringTable2.awk(858716657))
            sw.WriteLine(secondResults)
            If isTruncated = True Then
                sw.WriteLine(StringTable2.awk(858716619))
            End If
            sw.WriteLine(StringTable2.awk(858472173))
            sw.WriteLine(StringTable2.awk(858472173))

            sw.WriteLine(StringTable2.awk(858468785))

            sw.WriteLine(StringTable2.awk(858472173))

            sw.WriteLine(StringTable2.awk(858472173))
            sw.WriteLine(StringTable2.awk(858479672))

            Cursor.Current = Cursors.Default

        End Using

        ' Process.Start on a file path opens the finished report with the program the shell
        ' associates with that file type.
        System.Diagnostics.Process.Start(oSFD1.FileName)   ' open the file

    End Sub
    ''' <summary>
    ''' The header text of column 0 identifies which table the grid is showing. That header decides
    ''' what a click does.
    ''' </summary>
    Private Sub GridCellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridView.CellClick

        ' In this table each row holds the two items and the extra item for ExportReport. This
        ' check comes before the epm test, so the export runs even while epm is set.
        If GetGridView.Columns(0).HeaderCell.Value = StringTable2.awk(858716596) Then
            If e.RowIndex < 0 Then Exit Sub

            Dim firstItem As String = GetGridView.Rows(e.RowIndex).Cells(0).Value.ToString
            Dim secondItem As String = GetGridView.Rows(e.RowIndex).Cells(1).Value.ToString
            Dim extraItem As String = GetGridView.Rows(e.RowIndex).Cells(2).Value.ToString
            ExportReport(firstItem, secondItem, extraItem)

            Exit Sub
        End If

        ' While epm is set, or while either of these tables is shown, the row and cell actions
        ' below are skipped.
        If AppState.epm = True Or GetGridView.Columns(0).HeaderCell.Value = StringTable2.awk(858417779) _
            Or GetGridView.Columns(0).HeaderCell.Value = StringTable2.awk(858716596) Then Exit Sub

        Dim CellRow As Integer = e.RowIndex
        If CellRow < 0 Then Exit Sub

        Dim CellColumn As Integer = e.ColumnIndex

        ' Column 0 holds the row's variable name. A click on it charts the whole row.
        If CellColumn < 1 Then  ' first column

            Dim s0 As String = Str(GetGridView.Rows(e.RowIndex).Cells(2).Value)
            ' Rows whose third cell contains this marker are not charted.
            If s0.Contains(StringTable2.awk(858393109)) Then Exit Sub

            ' fill the shared arrays and open a new dialog
            Dim VarName As String = GetGridView.Rows(e.RowIndex).Cells(0).Value
            AppState.ekz(7) = VarName
            AppState.ekz(12) = StringTable2.awk(858400443)
            AppState.elp = 0
            ' The arrays get ColumnCount+1 slots, but only slots 1 to ColumnCount-1 are filled.
            ' With 4 columns they have 5 slots, slots 1 to 3 are filled, and elp ends at 3.
            ReDim AppState.[end](GetGridView.ColumnCount)
            ReDim AppState.emw(GetGridView.ColumnCount)
            For _rowIndex = 1 To GetGridView.ColumnCount - 1
                AppState.emw(_rowIndex) = GetGridView.Columns(_rowIndex).Name
                AppState.elp += 1
            Next
            For col As Integer = 1 To GetGridView.ColumnCount - 1
                AppState.[end](col) = Str(GetGridView.Rows(e.RowIndex).Cells(col).Value)
            Next
            ' FormTabCharts draws the row from ChartVarNames, ChartValues and PointCount, as MainForm10.25 hands them on.
            AppState.ChartVarNames = AppState.emw : AppState.ChartValues = AppState.[end] : AppState.PointCount = AppState.elp
            Dim oBHF As New FormTabCharts
            ' ShowDialog is modal, so the clearing below runs only after the chart dialog closes.
            oBHF.ShowDialog()

            ' reset for background work
            For _rowIndex = 1 To AppState.elp
                AppState.emw(_rowIndex) = String.Empty
                AppState.[end](_rowIndex) = String.Empty
            Next
            ' Only slots 1 to elp are cleared. Resetting elp to 0 leaves the shared arrays empty
            ' for the next row.
            AppState.elp = 0

        Else  ' >= second column

            ' Clicks on data cells do nothing while _isLocked is set.
            If AppState._isLocked = True Then Exit Sub

            If GetGridView.Columns(CellColumn).Name = StringTable2.awk(858444171) Then Exit Sub

            ' The cell value is converted to Integer. Zero and negative counts end the click, so a
            ' filtered export is offered only for a positive value.
            Dim CellValue As Integer = GetGridView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            If CellValue <= 0 Then Exit Sub

            Dim s0 As String = Str(GetGridView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
            If s0.Contains(StringTable2.awk(858393109)) Then Exit Sub

            Dim VarNameRow As String = GetGridView.Rows(e.RowIndex).Cells(0).Value
            AppState.ekz(4) = Trim(GetGridView.Rows(e.RowIndex).Cells(0).Value)

            Dim CellColumn0 As Integer = e.ColumnIndex
            Dim VarName0 As String = GetGridView.Columns(e.ColumnIndex).Name

            ' The prompt shows the row name, the column name and the count, so the user can
            ' confirm before the export.
            Dim prompt As String = AppState.Messages(499) & StringTable2.awk(858468978) & UCase(AppState.ekz(4)) & StringTable2.awk(858468985) _
                               & LCase(AppState.Messages(979)) & StringTable2.awk(858468978) & VarName0 & StringTable2.awk(858468933) _
                               & LCase(AppState.Messages(785)) & StringTable2.awk(858431201) & Str(CellValue) & StringTable2.awk(858402043) _
                               & AppState.Messages(1207) & StringTable2.awk(858391109) & AppState.Messages(1466) & StringTable2.awk(858397869) & LCase(AppState.Messages(313)) & StringTable2.awk(858468951)
            If MsgBox(prompt, vbYesNo + vbQuestion) = vbYes Then
                Dim s1 As String = StringTable2.awk(858380341)
                ' The column name and its index tell ExportFilteredTextReport which column to
                ' filter on.
                DataImportModule.ExportFilteredTextReport(s1, VarName0, CellColumn0)
            End If

        End If

    End Sub
    ''' <summary>
    ''' A click raises this event as well as CellClick. It shows the row and column names of a data
    ''' cell as a tooltip.
    ''' </summary>
    Private Sub ShowCellTooltip(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles GridView.CellMouseClick

        If AppState.epm = True Then Exit Sub
        If AppState._isLocked = True Then Exit Sub

        Dim CellRow As Integer = e.RowIndex
        If CellRow < 0 Then Exit Sub

        Dim Cellcolumn As Integer = e.ColumnIndex
        If Cellcolumn < 0 Then Exit Sub
        ' Column 0 and column 1 get no tooltip. Row header clicks are already excluded by the
        ' check on values below zero.
        If Cellcolumn <= 1 Then Exit Sub

        Dim VarRow As String = GetGridView.Rows(e.RowIndex).Cells(0).Value
        Dim VarColumn As String = GetGridView.Columns(e.ColumnIndex).Name

        HelpToolTip.Show(UCase(VarRow) & StringTable2.awk(858392945) & UCase(VarColumn) & StringTable2.awk(858322501), GetGridView)

    End Sub


    ''' <summary>
    ''' Whether _isLocked is set decides which table name is passed to ern, together with this form.
    ''' </summary>
    Private Sub ComputeStatistics(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopButton.Click

        Dim tableName As String
        If AppState._isLocked = True Then
            tableName = StringTable2.awk(858716544)
        Else
            tableName = StringTable2.awk(858380740)
        End If
        AppState.ern(tableName, Me)

    End Sub

    ''' <summary>
    ''' MENU - EXPORT AS TXT
    ''' </summary>
    Private Sub SaveDisplayedContent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RotateButton.Click, FirstButton.Click

        ' What gets saved depends on what is visible. Visible text is written straight to a file.
        ' A visible grid opens the export menu instead. When neither is visible, nothing happens.
        If GetRichTextBox.Visible = True Then
            ' Export as TXT
            Dim sa As Int16 = MsgBox(AppState.Messages(1206), MsgBoxStyle.YesNo + MsgBoxStyle.Question)

            If sa = vbYes Then

                Dim oSFD1 As SaveFileDialog
                oSFD1 = New SaveFileDialog()
                oSFD1.FileName = StringTable2.awk(858412561)
                oSFD1.Filter = StringTable2.awk(858412778)
                oSFD1.Title = StringTable2.awk(858412799)
                oSFD1.InitialDirectory = AppState.DefaultExportFolder
                If oSFD1.ShowDialog() = System.Windows.Forms.DialogResult.OK _
                    And Not oSFD1.FileName = String.Empty Then

                    Dim fileName As String = oSFD1.FileName
                    ' ers is given the chosen path before the write, as in the report export.
                    AppState.ers(fileName)
                    ' WriteAllText replaces an existing file, as the report export does.
                    IO.File.WriteAllText(oSFD1.FileName, GetRichTextBox.Text)

                End If

            End If
        ElseIf GetGridView.Visible = False Then
        Else
            ' MousePosition is in screen coordinates, and PointToClient converts it so the menu
            ' opens at the pointer relative to this form.
            GetFirstContextMenu.Show(Me, Me.PointToClient(MousePosition))
        End If
    End Sub
    ''' <summary>
    ''' Menu items are matched by their text. Each item's text must equal Messages(1735) or
    ''' Messages(1734) exactly, and any other item does nothing.
    ''' </summary>
    Private Sub ContextMenuItemClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles FirstContextMenu.ItemClicked

        Dim ItemMnu As String = e.ClickedItem.ToString
        GetFirstContextMenu.Hide()
        Dim dtg As DataGridView = GetGridView
        Dim saveFileDialogSet As New SaveFileDialog()
        Dim wname As String = StringTable2.awk(858412929)
        If AppState.epm = True Then wname = StringTable2.awk(858412929)

        Select Case ItemMnu
            Case AppState.Messages(1735)
                ' Passes the grid and the name held in wname to ero.
                AppState.ero(dtg, wname)
            Case AppState.Messages(1734)
                Dim qua As String = StringTable2.awk(858322129)
                ' For this item the grid is passed to ern together with a fixed string, which is a
                ' different call from the table-name call in ComputeStatistics.
                AppState.ern(dtg, qua)
        End Select

    End Sub
End Class
