' Handles this form's gallery, button and picture events, sending each selection to other handlers
' on the form. Shared state lives in AppState (ekz, SelectionFilter, ReadMode, Messages) and in
' _imageToggled. GenerateReport reloads the grid and copies its numeric cells into arrays. It
' hands those arrays to ReportBuilder, then rebinds the grid to a text-typed copy holding the
' formatted results.
Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form


    Private Structure SelectionInfo
        Dim Anchor As CellPosition
        Dim Index As Integer
        Dim Length As Integer
        Dim Offset As Integer
    End Structure

    Private Structure CellPosition
        Dim Row As Integer
        Dim Column As Integer
    End Structure

    ''' <summary>
    ''' Only two groups of combo text do anything, and both set ekz(7) to the same string first.
    ''' Messages(672) starts the sort. Messages(266) or Messages(1223) runs the analysis. Any other
    ''' text leaves state untouched.
    ''' </summary>
    Private Sub OnModeSelected(sender As Object, e As EventArgs) Handles NButton.Click
        If CB_UPDATER_Situation.Text = AppState.Messages(672) Then
            AppState.ekz(7) = StringTable2.GetString(858389468)
            StartBubbleSort()
        ElseIf CB_UPDATER_Situation.Text = AppState.Messages(266) Or CB_UPDATER_Situation.Text = AppState.Messages(1223) Then
            AppState.ekz(7) = StringTable2.GetString(858389468)
            RunBubbleAnalysis()
        End If
    End Sub

#Region "cmsCellMenu (menu)"


    ''' <summary>
    ''' Dispatches on the selected item's index. Deselection events skip the dispatch but still
    ''' restore the cursor. Items 3, 9 and 10, and item 12 when locked, exit early, so the wait
    ''' cursor is not reset here.
    ''' </summary>
    Private Sub OnGalleryItemSelectionChanged(ByVal sender As Object, ByVal e As Nevron.UI.WinForm.Controls.NGalleryItemSelectionChangedEventArgs) Handles GalleryPanel1.SelectionChanged
        Dim TEMP() As String
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        If e.Change = Nevron.UI.WinForm.Controls.GalleryItemSelectionChange.Selected Then
            If e.Item.Index = 0 Then
                TablesToolClick(CB_UPDATER_Situation, New EventArgs)

            ElseIf e.Item.Index = 1 Then
                ' When ekz(1) is empty, the filter is just the upper-cased profile name between
                ' two fixed strings. Otherwise ekz(3) and an extra separator string are inserted
                ' before the closing string.
                If AppState.ekz(1) = String.Empty Then
                    AppState.SelectionFilter = StringTable2.GetString(858457331) & UCase(AppState.ProfileName) & StringTable2.GetString(858715266)
                Else
                    ReDim TEMP(4)
                    TEMP(0) = StringTable2.GetString(858457331)
                    TEMP(1) = UCase(AppState.ProfileName)
                    TEMP(2) = StringTable2.GetString(858392945)
                    TEMP(3) = AppState.ekz(3)
                    TEMP(4) = StringTable2.GetString(858715266)
                    AppState.SelectionFilter = String.Concat(TEMP)
                End If
                LoadGrid()

            ElseIf e.Item.Index = 2 Then
                ' Reuses the button handler, so the result depends on whatever
                ' CB_UPDATER_Situation currently shows.
                OnModeSelected(GetNButton, New EventArgs)

            ElseIf e.Item.Index = 3 Then
                BuildReport()
                Exit Sub

            ElseIf e.Item.Index = 4 Then
                DrawMatrixToolClick(GetQuinaryComboBox, New EventArgs)

            ElseIf e.Item.Index = 5 Then
                ' The combo is set to its first item before the handler runs, so the handler
                ' starts from that chart type.
                ChartTypeCombo.Text = ChartTypeCombo.Items(0).ToString
                OnExportClick(ChartTypeCombo, New EventArgs)

            ElseIf e.Item.Index = 6 Then
                FontCombo.Text = UCase(AppState.Messages(1477))
                LoadTabData(FontCombo, New EventArgs)

            ElseIf e.Item.Index = 7 Then
                ExportReport(BrowseButton, New EventArgs)

            ElseIf e.Item.Index = 8 Then
                ExportButtonClick(ExportButton, New EventArgs)

            ElseIf e.Item.Index = 9 Then
                ' When elr(13) is 3, a message is shown instead of the action used for item 7.
                If AppState.elr(13) = 3 Then
                    MsgBox(StringTable2.GetString(858380605))
                Else
                    ExportReport(BrowseButton, New EventArgs)
                End If
                Exit Sub

            ElseIf e.Item.Index = 10 Then
                GenerateReport()
                Exit Sub

            ElseIf e.Item.Index = 11 Then
                ' Forces the same text that OnModeSelected compares against Messages(672) before
                ' calling the tables handler.
                CB_UPDATER_Situation.Text = AppState.Messages(672)
                TablesToolClick(CB_UPDATER_Situation, New EventArgs)

            ElseIf e.Item.Index = 12 Then
                If AppState._isLocked = True Then MsgBox(StringTable2.GetString(858720878)) : Exit Sub
                RunWorkflow(RunButton, New EventArgs)

            ElseIf e.Item.Index = 13 Then
                FontCombo.Text = AppState.Messages(1013)
                LoadTabData(FontCombo, New EventArgs)
            End If
        End If

        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
#End Region

    Private Sub OnToggleImageClick(sender As System.Object, e As System.EventArgs) Handles PictGallery.Click

        ' Flips the flag and image together; the panel's visibility follows the new flag value.
        ' Starting from False, one click shows ToggleImageOn and reveals FifthPanel.
        If _imageToggled Then
            GetPictGallery.Image = ImageResources.ToggleImageOff
            _imageToggled = False
        Else
            GetPictGallery.Image = ImageResources.ToggleImageOn
            _imageToggled = True
        End If

        FifthPanel.Visible = _imageToggled
    End Sub


    Private Sub OnSelectGalleryItem(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim gallaB As Nevron.UI.WinForm.Controls.NGalleryPanel = GetGalleryPanel1
        ' Runs on Shown, which fires once when the form is first displayed.
        GetFirstGalleryItem.Selected = True
    End Sub

    Private Sub GenerateReport()
        FontCombo.Text = UCase(AppState.Messages(1477))
        LoadTabData(FontCombo, New EventArgs)

        Dim qtab, _dtbSource As DataTable
        ' The grid's DataSource must be a DataTable; otherwise TryCast yields Nothing and the next
        ' line throws.
        _dtbSource = TryCast(GetGridView.DataSource, DataTable)

        ' Per-column sums, indexed by column number, so the table can have at most 251 columns.
        Dim TEMPO(250) As Integer
        Dim CO As Integer = _dtbSource.Columns.Count - 1
        Dim Rn As Integer = _dtbSource.Rows.Count
        ' Column 0 and row 0 stay unused. Table row r is stored at r+1. With 3 rows and 4 columns
        ' the array is 4×4, and data fills indices 1..3 in both dimensions.
        Dim TEMPO_tt(CO, Rn) As Single
        For _rowIndex = 0 To _dtbSource.Rows.Count - 1
            For j = 1 To _dtbSource.Columns.Count - 1
                TEMPO(j) += _dtbSource.Rows(_rowIndex).Item(j)
                TEMPO_tt(j, _rowIndex + 1) = _dtbSource.Rows(_rowIndex).Item(j)
            Next
        Next

        AppState.ReadMode = 1911
        ' The results are read back from TEMPO_tt afterwards, so whatever this call writes into
        ' that array is what the grid shows.
        Call ReportBuilder.NormalizePercentage_MEANS_FREQ_ITEMS_STDEV(TEMPO, TEMPO_tt, Rn, CO, False)

        ' Clone copies only the schema. The column types are changed before any rows are imported,
        ' because a DataColumn's type cannot be changed once it holds data.
        qtab = _dtbSource.Clone
        For j = 1 To _dtbSource.Columns.Count - 1
            qtab.Columns(j).DataType = Type.GetType(StringTable2.GetString(858506969))
        Next

        For Each R As DataRow In _dtbSource.Rows
            qtab.ImportRow(R)
        Next

        For _rowIndex = 0 To qtab.Rows.Count - 1
            For j = 1 To qtab.Columns.Count - 1
                ' Uses the same +1 row offset that was used when filling TEMPO_tt.
                qtab.Rows(_rowIndex).Item(j) = Format(TEMPO_tt(j, _rowIndex + 1), StringTable2.GetString(858393088))
            Next
        Next

        ' Unbinds and hides the grid while it is rebound and restyled, then shows it again after
        ' sorting.
        GetGridView.DataSource = Nothing
        GetGridView.Rows.Clear()
        GetGridView.Visible = False
        GetGridView.DataSource = qtab
        ' The first column gets a fifth of the grid width, for example 100 pixels of a 500-pixel
        ' grid.
        GetGridView.Columns(0).Width = GetGridView.Width * 20 / 100
        GetGridView.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        For _rowIndex = 1 To GetGridView.ColumnCount - 1
            GetGridView.Columns(_rowIndex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Next

        GetGridView.Sort(GetGridView.Columns(1), System.ComponentModel.ListSortDirection.Descending)
        GetGridView.Visible = True

        MsgBox(StringTable2.GetString(858259638))

    End Sub

End Class
