Partial Friend NotInheritable Class GalleryForm
    Inherits System.Windows.Forms.Form

#Region " Controls under the names the code uses "

    ' The analysis list (Messages 1149, 1247, 672, 667) that OnFormLoad and RefreshGrid fill and
    ' the charts read: the third list of PaletteGroupBox.
    Private Function ViewComboBox() As ComboBox
        Return FormatComboBox
    End Function

    Private Function StyleComboBox() As ComboBox
        Return FormatComboBox
    End Function

    Private Function AnalysisTypeComboBox() As ComboBox
        Return FormatComboBox
    End Function

    Private Function Combo0() As ComboBox
        Return FormatComboBox
    End Function

    Private Function AnalysisTitle() As ComboBox
        Return FormatComboBox
    End Function

    Private Function CorpusViewButton() As ComboBox
        Return FormatComboBox
    End Function

    ' The third factor list, filled beside LegendComboBox and MarkerComboBox.
    Private Function LabelComboBox() As ComboBox
        Return AxisComboBox
    End Function

    ' The option button enabled with the factor lists (AxisGroupBox).
    Private Function OptionToggle() As Button
        Return ApplyButton2
    End Function

    Private Function OptionsControl() As Button
        Return ApplyButton2
    End Function

    ' FooterPanel's twin of CancelButton2: same caption, same tooltips.
    Private Function AlternateButton() As Button
        Return ClearButton
    End Function

    ' The button beside PreviousButton in PreviewGroup.
    Private Function ForwardButton() As Button
        Return SelectButton
    End Function

    Private Function NextButton() As Button
        Return SelectButton
    End Function

    ' Enabled with GalleryResetButton once a chart is drawn.
    Private Function ChartOptionsButton() As Button
        Return DiscardButton
    End Function

    Private Function backButton() As Button
        Return DiscardButton
    End Function

    Private Function DetailsButton() As Button
        Return PrintButton
    End Function

    Private Function InfoButton() As Button
        Return DiscardButton
    End Function

    Private Function DefaultsButton() As Button
        Return CancelButton2
    End Function

    ' The fifth group box of ToolPanel.
    Private Function GetGroupSlot05() As GroupBox
        Return SummaryGroupBox
    End Function

    ' The list whose import item is UCase(Messages(1477)).
    Private Function NButtonImportTxtFromExt() As ComboBox
        Return ModeComboBox
    End Function

    Private Function NButtonCorpusSave() As Button
        Return DiscardButton
    End Function

    Private Function NButtonSeeDictionary() As ComboBox
        Return PaletteComboBox
    End Function

    Private Function NButtonEditWord() As ListView
        Return SeriesListView
    End Function

#End Region

#Region " Steps the code calls "

    ''' <summary>The gallery column is shown while the arrow points left, folded away otherwise.</summary>
    Private Sub UpdatePanelLayout(ByVal sender As Object, ByVal e As EventArgs)
        ContentPanel.Visible = _isInitialized
    End Sub

    ''' <summary>After a table is loaded into the grid, the table group shows its row count.</summary>
    Private Sub DataGrid_CellStateChanged(ByVal sender As Object, ByVal e As EventArgs)
        GetGroupSlot03.Text = AppState.Messages(601) & StringTable2.GetString(858308165) & Str(DataGrid.Rows.Count) & StringTable2.GetString(858397353)
    End Sub

    ''' <summary>A click on a cell (simulated on cell 0,0 after a load) makes it the current cell.</summary>
    Private Sub DataGrid_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGrid.CellClick
        If e.RowIndex >= 0 And e.RowIndex < DataGrid.Rows.Count And e.ColumnIndex >= 0 And e.ColumnIndex < DataGrid.Columns.Count Then
            DataGrid.CurrentCell = DataGrid.Rows(e.RowIndex).Cells(e.ColumnIndex)
        End If
    End Sub

    ''' <summary>Asks for a text corpus and shows it in place of the grid and the charts.</summary>
    Private Sub ImportNewCorpus()
        Dim dialog As New OpenFileDialog
        dialog.InitialDirectory = AppState.DefaultExportFolder
        If dialog.ShowDialog() <> DialogResult.OK Then Exit Sub
        AppState.CorpusFilePath = dialog.FileName
        DataGrid.Visible = False
        SecondaryChart.Visible = False
        ChartControl.Visible = False
        PrimaryChart.Visible = False
        NotesTextBox.LoadFile(AppState.CorpusFilePath, RichTextBoxStreamType.PlainText)
        NotesTextBox.Visible = True
    End Sub

    Private Sub NButtonImportTxtFromExt_Click(ByVal sender As Object, ByVal e As EventArgs)
        ImportNewCorpus()
    End Sub

    ''' <summary>The toolbar's close button (ResetButton: the close ids, image and tooltip Messages(185) of ChartForm's
    ''' ResizeButton) closes the window, as MainForm10's CloseButton does and as its close box does.</summary>
    Private Sub ResetButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ResetButton.Click
        Me.Close()
    End Sub

    ''' <summary>The 3-D button: the bubble chart of the chosen periods.</summary>
    Private Sub GalleryResetButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GalleryResetButton.Click
        ShowBubbleChart()
    End Sub

    ''' <summary>Shows the word list of the chosen table again; with the table list off (no database), the
    ''' load's list stays.</summary>
    Private Sub NButtonSeeDictionary_Click(ByVal sender As Object, ByVal e As EventArgs)
        If PaletteComboBox.Enabled Then OnPaletteSelected(PaletteComboBox, e)
    End Sub

    ''' <summary>Opens the selected word of the list for editing.</summary>
    Private Sub NButtonEditWord_Click(ByVal sender As Object, ByVal e As EventArgs)
        If SeriesListView.SelectedItems.Count > 0 Then SeriesListView.SelectedItems(0).BeginEdit()
    End Sub

    ''' <summary>Back one step: the word list and the confirm button are free again; the words whose columns a subset
    ''' took out of the grid's table (FilterColumns) leave the list, so the next subset starts from the table's words;
    ''' it runs only while the button is on (after a subset), as the button itself can raise it.</summary>
    Private Sub PreviousButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PreviousButton.Click
        If Not PreviousButton.Enabled Then Exit Sub
        Dim table As DataTable = TryCast(DataGrid.DataSource, DataTable)
        For index As Integer = SeriesListView.Items.Count - 1 To 0 Step -1
            If table IsNot Nothing AndAlso Not table.Columns.Contains(SeriesListView.Items(index).Text) Then SeriesListView.Items.RemoveAt(index)
        Next
        SeriesListView.Enabled = True
        GalleryButton.Enabled = True
    End Sub

    ''' <summary>A table chosen in the list: its rows become the words to check.</summary>
    Private Sub OnPaletteSelected(ByVal sender As Object, ByVal e As EventArgs) Handles PaletteComboBox.SelectedIndexChanged
        If Not AppState.EventsEnabled Then Exit Sub
        SeriesListView.Items.Clear()
        SeriesListView.Columns.Clear()
        Dim loader As New ColumnLoader()
        loader.LoadColumns(SeriesListView, "SELECT * FROM [" & Trim(PaletteComboBox.Text) & "]", String.Empty)
        SeriesListView.Enabled = True
        GalleryButton.Enabled = True
    End Sub

    ''' <summary>The series option (Messages 1495 or 1496) into AppState.UseSeries.</summary>
    Private Sub OnOptionsChanged(ByVal sender As Object, ByVal e As EventArgs)
        AppState.UseSeries = SeriesComboBox.Text <> AppState.Messages(1495)
    End Sub

    ''' <summary>The variables of the chosen table become the items to check, in the one column
    ''' a details list needs to show them (as wide as the list, as SeriesListView's); then the
    ''' list's check guard is armed, as MainForm7's FillListView arms it after filling its list.</summary>
    Private Sub PrepareGrid()
        ItemsView.Items.Clear()
        ItemsView.Columns.Clear()
        ItemsView.Columns.Add(Trim(ThemeComboBox.Text), ItemsView.Width)
        For Each column As DataColumn In AppState.QueryTable("SELECT TOP 0 * FROM [" & Trim(ThemeComboBox.Text) & "]").Columns
            ItemsView.Items.Add(column.ColumnName)
        Next
        AppState.ItemCheckEnabled = True
    End Sub

    ''' <summary>The first row of the new table becomes the current one.</summary>
    Private Sub SelectCorpus()
        If DataGrid.Rows.Count > 0 Then DataGrid.CurrentCell = DataGrid.Rows(0).Cells(0)
    End Sub

    ''' <summary>The table shown is stored in the database under the form's table name.</summary>
    Private Sub CreateTableOnline()
        AppState.ExportTableToFile(CType(DataGrid.DataSource, DataTable), Name)
    End Sub

    ''' <summary>Each row header shows the name in the row's first column.</summary>
    Private Sub ShowFilenames(ByVal sender As Object, ByVal e As EventArgs)
        For Each row As DataGridViewRow In DataGrid.Rows
            row.HeaderCell.Value = CStr(row.Cells(0).Value)
        Next
    End Sub

    ''' <summary>The expanded view sizes every column to its cells; the normal view keeps the set widths.</summary>
    Private Sub ApplyDisplayMode(ByVal sender As Object, ByVal e As EventArgs)
        If AppState.ExpandedView Then
            DataGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        Else
            DataGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        End If
    End Sub

    ''' <summary>After a large comparison plot the chart options are offered once.</summary>
    Private Sub ShowFollowUp()
        ShowOptionsDialog()
    End Sub

    ''' <summary>The variable selection dialog, then the chart is rebuilt if the choice changed.</summary>
    Private Sub ShowSelectionForm()
        FormHost.Forms.VariableSelection.ShowDialog()
        CheckForChanges()
    End Sub

    ''' <summary>The table shown in the grid, written to a file the user picks.</summary>
    Private Sub CompareMeansWrite()
        AppState.SaveAsExcelFile(DataGrid, String.Empty)
    End Sub

#End Region

End Class
