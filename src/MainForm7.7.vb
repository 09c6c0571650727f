' Exports query results to a text file and opens charts for rows of the results grid. The export
' button picks one of two exporters by AppState.ExportMode. Each exporter reads counts through
' AppState's probe fields, asks for a path with a save dialog, and writes a header, a body and a
' footer built from string-table lines. It then opens the finished file. The items button runs a
' chain of queries around an options dialog and refills the combo box. Grid clicks and the Next
' button pass row data to FormTabCharts through shared AppState fields, and AppState.ColumnCounter
' also serves as a marker (21) read by the radio handler.
Imports System.IO

Partial NotInheritable Class MainForm7
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filled only by OnLoadItemsClick, which clears it first, so it holds only the items from the
    ''' latest successful run.
    ''' </summary>
    Friend WithEvents itemsComboBox As ComboBox

    ''' <summary>
    ''' Writes one block per row of a single QueryTable result, with a header holding the profile
    ''' name, the export time and three counts. It exits without creating a file when the query
    ''' returns no rows or the dialog is cancelled.
    ''' </summary>
    Private Sub ExportDataTable()
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim baseName As String = StringTable2.GetString(858487901)

        ' Probe pattern: set ProbePath to the setting key, zero ProbeLength, call ReadSetting,
        ' then take ProbeLength. Both fields are shared scratch state, so every read must set both
        ' before the call. Zeroing keeps an earlier read's value from carrying over if ReadSetting
        ' leaves the field unchanged.
        AppState.ProbePath = StringTable2.GetString(858510655)
        AppState.ProbeLength = 0
        AppState.ReadSetting(AppState.ProbePath, AppState.ProbeLength)
        Dim threshold As Short = AppState.ProbeLength

        AppState.ProbePath = StringTable2.GetString(858369551)
        AppState.ProbeLength = 0
        AppState.ReadSetting(AppState.ProbePath, AppState.ProbeLength)
        Dim maxOccurrences As Integer = AppState.ProbeLength

        Dim rowCount As Integer
        Dim fileName As String
        Dim dialog As SaveFileDialog
        Dim cutLength As Short

        AppState.ProbePath = StringTable2.GetString(858643091)
        Dim table As DataTable = AppState.QueryTable(AppState.ProbePath)
        ' The row count is taken before the dialog, so an empty result never prompts the user.
        rowCount = table.Rows.Count

        If rowCount = 0 Then Exit Sub

        fileName = baseName & StringTable2.GetString(858471576)
        dialog = New SaveFileDialog With {.FileName = fileName, .Filter = StringTable2.GetString(858468505), .Title = StringTable2.GetString(858469232),
                                       .InitialDirectory = AppState.DefaultExportFolder}
        ' ShowDialog is the left operand, so it runs exactly once. Cancel or an empty path exits
        ' before RememberExportPath, so nothing is remembered for that attempt.
        If (dialog.ShowDialog <> DialogResult.OK) Or (dialog.FileName = String.Empty) Then Exit Sub

        Dim savedPath As String = dialog.FileName
        AppState.RememberExportPath(savedPath)

        ' The writer opens in append mode after RememberExportPath has removed an existing file.
        Using writer As New StreamWriter(dialog.FileName, True)
            writer.WriteLine(StringTable2.GetString(858472292))
            writer.WriteLine(StringTable2.GetString(858643872))
            writer.WriteLine(StringTable2.GetString(858472173))
            writer.WriteLine(StringTable2.GetString(858510381) & AppState.ProfileName & StringTable2.GetString(858510350))
            writer.WriteLine(StringTable2.GetString(858472173))
            writer.WriteLine(StringTable2.GetString(858479573))
            writer.WriteLine(StringTable2.GetString(858471939) & Today() & StringTable2.GetString(858417031) & TimeOfDay)
            writer.WriteLine(StringTable2.GetString(858510537))
            writer.WriteLine(StringTable2.GetString(858479573))
            ' Str adds a leading space to non-negative numbers (Str(12) gives " 12"), which
            ' separates each count from the text before it.
            writer.WriteLine(StringTable2.GetString(858643578) & Str(maxOccurrences) & StringTable2.GetString(858643511) & Str(rowCount) & StringTable2.GetString(858511224) & Str(threshold) & StringTable2.GetString(858511192))
            writer.WriteLine(StringTable2.GetString(858472173))
            writer.WriteLine(StringTable2.GetString(858472173))
            writer.WriteLine(StringTable2.GetString(858476168))
            writer.WriteLine(StringTable2.GetString(858643480))
            writer.WriteLine(StringTable2.GetString(858477703))

            ' Each row yields five lines: column 0 through Str, column 1 joined as text, column 2
            ' through Format with a string-table pattern, column 3 possibly shortened, then a
            ' closing line.
            For rowIndex = 0 To table.Rows.Count - 1
                writer.WriteLine(StringTable2.GetString(858682557) & Str(table.Rows(rowIndex)(0)) & StringTable2.GetString(858472557))
                writer.WriteLine(StringTable2.GetString(858483066) + table.Rows(rowIndex)(1) + StringTable2.GetString(858472557))
                writer.WriteLine(StringTable2.GetString(858682557) & Format(table.Rows(rowIndex)(2), StringTable2.GetString(858392567)) & StringTable2.GetString(858472557))
                ' Texts over 80 characters are cut at the first match of the string-table
                ' separator at or after position 40. For example, a 100-character text with the
                ' separator at position 52 keeps its first 52 characters. If there is no match,
                ' InStr returns 0 and Left writes an empty string. Texts of 80 characters or fewer
                ' are written whole.
                If Len(table.Rows(rowIndex)(3)) > 80 Then
                    cutLength = InStr(40, table.Rows(rowIndex)(3), StringTable2.GetString(858397869))
                Else
                    cutLength = Len(table.Rows(rowIndex)(3))
                End If
                writer.WriteLine(StringTable2.GetString(858644260) & Strings.Left(table.Rows(rowIndex)(3), cutLength) & StringTable2.GetString(858644233))
                writer.WriteLine(StringTable2.GetString(858482987))
            Next
            ' The footer lines close the document opened by the header lines, whether or not any
            ' rows were written.
            writer.WriteLine(StringTable2.GetString(858714233))
            writer.WriteLine(StringTable2.GetString(858472593))
            writer.WriteLine(StringTable2.GetString(858479573))
            writer.WriteLine(StringTable2.GetString(858479573))
            writer.WriteLine(StringTable2.GetString(858479573))
            writer.WriteLine(StringTable2.GetString(858479672))
            writer.Close()

            ' Start runs after Close, so the file is flushed and complete when it opens.
            System.Diagnostics.Process.Start(dialog.FileName)

        End Using

        Windows.Forms.Cursor.Current = Cursors.Default
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Shows a progress window, reads four settings and asks for a path. It writes a header, then
    ''' one section per level from 1 to ActiveLevelCount. Each section holds pair rows with a label,
    ''' a formatted number and a context line in which matching forms are wrapped in markup. The
    ''' progress window is closed on cancel and after the file is opened.
    ''' </summary>
    Private Sub ExportFilteredData()
        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' Only the header and message labels and the progress indicator stay visible. Refresh
        ' paints the window at once, because the export below runs on the UI thread.
        FormHost.Instance.ProgressWindow.Text = Trim(UCase(AppState.Messages(1528)))
        FormHost.Instance.ProgressWindow.HeaderLabel.Text = AppState.Messages(404)
        FormHost.Instance.ProgressWindow.MessageLabel.Text = UCase(AppState.Messages(219))

        FormHost.Instance.ProgressWindow.HeaderLabel.Visible = True
        FormHost.Instance.ProgressWindow.MessageLabel.Visible = True
        FormHost.Instance.ProgressWindow.InfoLabel.Visible = False
        FormHost.Instance.ProgressWindow.FirstOption.Visible = False
        FormHost.Instance.ProgressWindow.SecondOption.Visible = False
        FormHost.Instance.ProgressWindow.ThirdOption.Visible = False
        FormHost.Instance.ProgressWindow.OkButton.Visible = False
        FormHost.Instance.ProgressWindow.ProgressIndicator.Visible = True

        FormHost.Instance.ProgressWindow.Show()
        FormHost.Instance.ProgressWindow.Refresh()

        AppState.ProbePath = StringTable2.GetString(858509973)
        AppState.ProbeLength = 0
        AppState.ReadSetting(AppState.ProbePath, AppState.ProbeLength)
        Dim threshold As Integer = AppState.ProbeLength

        AppState.ProbePath = StringTable2.GetString(858510655)
        AppState.ProbeLength = 0
        AppState.ReadSetting(AppState.ProbePath, AppState.ProbeLength)
        ' Reads the same string-table key as threshold in ExportDataTable. The value is stored in
        ' AppState because it bounds the level loop and appears in the summary line.
        AppState.ActiveLevelCount = AppState.ProbeLength

        Dim profileName As String = AppState.ProfileName

        ' The default file name is the profile name, a string-table part and AppState.ekz(10),
        ' followed by another string-table suffix.
        Dim baseName As String = profileName & StringTable2.GetString(858392686) & AppState.ekz(10)
        Dim defaultFileName As String = baseName & StringTable2.GetString(858510833)

        Dim maxOccurrences As Integer
        Dim groupCount As Integer

        AppState.ProbePath = StringTable2.GetString(858510791)
        AppState.ProbeLength = 0
        AppState.ReadSetting(AppState.ProbePath, AppState.ProbeLength)
        maxOccurrences = AppState.ProbeLength

        AppState.ProbePath = StringTable2.GetString(858425573)
        AppState.ProbeLength = 0
        AppState.ReadSetting(AppState.ProbePath, AppState.ProbeLength)
        groupCount = AppState.ProbeLength

        Dim dialog As SaveFileDialog
        Dim fileName As String = defaultFileName
        dialog = New SaveFileDialog With {.FileName = fileName, .Filter = StringTable2.GetString(858468505), .Title = StringTable2.GetString(858469232),
                                       .InitialDirectory = AppState.DefaultExportFolder}

        ' The colon puts both statements in the single-line If body, so a cancel closes the
        ' progress window before leaving.
        If (dialog.ShowDialog <> DialogResult.OK) Or (dialog.FileName = String.Empty) Then FormHost.Instance.ProgressWindow.Close() : Exit Sub
        Dim savedPath As String = dialog.FileName
        AppState.RememberExportPath(savedPath)
        ' The wait cursor is set again after the modal dialog, whose message loop can reset
        ' Cursor.Current.
        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Using writer As New StreamWriter(dialog.FileName, True)
            writer.WriteLine(StringTable2.GetString(858472292))
            writer.WriteLine(StringTable2.GetString(858510751))
            writer.WriteLine(StringTable2.GetString(858510381) & profileName & StringTable2.GetString(858510350))
            writer.WriteLine(StringTable2.GetString(858472173))
            writer.WriteLine(StringTable2.GetString(858479573))
            writer.WriteLine(StringTable2.GetString(858471939) & Today() & StringTable2.GetString(858417031) & TimeOfDay)
            writer.WriteLine(StringTable2.GetString(858510537))
            writer.WriteLine(StringTable2.GetString(858479573))
            ' Summary line: groupCount, maxOccurrences and ActiveLevelCount, each spaced by Str's
            ' leading blank.
            writer.WriteLine(StringTable2.GetString(858510552) & Str(groupCount) & StringTable2.GetString(858510484) & Str(maxOccurrences) & StringTable2.GetString(858511224) & Str(AppState.ActiveLevelCount) & StringTable2.GetString(858511192))
            writer.WriteLine(StringTable2.GetString(858472173))
            writer.WriteLine(StringTable2.GetString(858472173))
            writer.WriteLine(StringTable2.GetString(858511148))
            writer.WriteLine(StringTable2.GetString(858472173))
            writer.WriteLine(StringTable2.GetString(858511359))
            writer.WriteLine(StringTable2.GetString(858472173))
            writer.WriteLine(StringTable2.GetString(858511240))
            writer.WriteLine(StringTable2.GetString(858472173))
            writer.WriteLine(StringTable2.GetString(858472173))

            Dim groupFlag As Short = 0

            ' groupFlag becomes 1 only when TableExists returns True. It is used only to choose
            ' the label fallback for each pair row.
            Dim query As String = StringTable2.GetString(858468364)
            Dim hasGroups As Boolean = AppState.TableExists(query)
            If hasGroups Then groupFlag = 1

            Dim level As Integer = 0
            ' An ActiveLevelCount of 0 or less skips every level section, leaving only the header
            ' and footer.
            For level = 1 To AppState.ActiveLevelCount

                AppState.ProbePath = StringTable2.GetString(858510907) & level & StringTable2.GetString(858440087)
                Dim levelTable As DataTable = AppState.QueryTable(AppState.ProbePath)
                ' The level name comes from the last row of a query whose text embeds the level
                ' number between two string-table parts.
                Dim lastRow As Integer = levelTable.Rows.Count - 1
                Dim levelName As String = levelTable.Rows(lastRow)(0)

                writer.WriteLine(StringTable2.GetString(858511020) & UCase(levelName) & StringTable2.GetString(858515833))
                writer.WriteLine(StringTable2.GetString(858472173))
                writer.WriteLine(StringTable2.GetString(858472173))

                ' Per level, each ExecuteQuery follows its own SetMode call: first a query built
                ' from the level and its name, then a second one for the level. Only after both is
                ' pairTable read.
                query = StringTable2.GetString(858435256)
                AppState.SetMode(query)

                AppState.ProbePath = StringTable2.GetString(858515789) & level & StringTable2.GetString(858515474) & levelName & StringTable2.GetString(858515701)
                AppState.ExecuteQuery(AppState.ProbePath)

                query = StringTable2.GetString(858515646)
                AppState.SetMode(query)

                AppState.ProbePath = StringTable2.GetString(858515595) & level & StringTable2.GetString(858516237)
                AppState.ExecuteQuery(AppState.ProbePath)

                AppState.ProbePath = StringTable2.GetString(858516458)
                Dim pairTable As DataTable = AppState.QueryTable(AppState.ProbePath)

                ' The mode is set again with the same key as before the second query, ahead of the
                ' per-pair item lookups.
                query = StringTable2.GetString(858515646)
                AppState.SetMode(query)
                Dim rowIndex, matchCount, itemIndex As Integer
                Dim label As String

                ' Pair row columns used: 0 is the formatted number, 1 the co-occurrence id, 2 the
                ' forms id and 3 the context text.
                For rowIndex = 0 To pairTable.Rows.Count - 1
                    Dim cooccurrenceId As Object
                    cooccurrenceId = pairTable.Rows(rowIndex)(1)
                    ' The id object is concatenated directly into the query text, so its string
                    ' form becomes part of the query.
                    AppState.ProbePath = StringTable2.GetString(858516059) & cooccurrenceId & String.Empty
                    Dim itemTable As DataTable = AppState.QueryTable(AppState.ProbePath)
                    matchCount = itemTable.Rows.Count
                    ' With more than one group name the co-occurrence id is a 1-based index, so id
                    ' 3 reads eqt(2) and ids must lie between 1 and eqt.Count.
                    ' Otherwise the raw id is shown when the group table exists, and the label
                    ' starts empty when it does not.
                    If AppState.eqt.Count > 1 Then
                        label = StringTable2.GetString(858479284) & Trim(AppState.eqt(cooccurrenceId - 1).ToString)
                    ElseIf groupFlag = 1 Then
                        label = StringTable2.GetString(858479238) & Trim(cooccurrenceId)
                    Else : label = String.Empty
                    End If

                    ' Each item row adds a string-table separator and its named column. With items
                    ' a, b and c, the label becomes prefix, sep, a, sep, b, sep, c.
                    For itemIndex = 0 To matchCount - 1
                        label = label & StringTable2.GetString(858515979) + itemTable.Rows(itemIndex)(StringTable2.GetString(858444171))
                    Next itemIndex

                    Dim formsId As Object
                    formsId = pairTable.Rows(rowIndex)(2)
                    Dim context As String = pairTable.Rows(rowIndex)(3)
                    writer.WriteLine(StringTable2.GetString(858479252) & label & StringTable2.GetString(858479994))
                    writer.WriteLine(StringTable2.GetString(858472173))
                    ' Column 0 is formatted with a string-table pattern, then one string-table
                    ' substring is replaced by another before the line is written.
                    writer.WriteLine(StringTable2.GetString(858479941) & Replace(Format(pairTable.Rows(rowIndex)(0), StringTable2.GetString(858459066)), StringTable2.GetString(858393101), StringTable2.GetString(858393109)) & StringTable2.GetString(858447751))
                    writer.WriteLine(StringTable2.GetString(858472173))
                    writer.WriteLine(StringTable2.GetString(858472173))

                    Dim formKey As Object
                    Dim formCount As Integer
                    formKey = formsId

                    ' The context block is written only when the forms query returns rows. Pairs
                    ' without forms produce just the label and number lines.
                    AppState.ProbePath = StringTable2.GetString(858515985) & formKey & StringTable2.GetString(858516809)
                    Dim formsTable As DataTable = AppState.QueryTable(AppState.ProbePath)
                    formCount = formsTable.Rows.Count

                    If formCount > 0 Then

                        ' mark every occurrence of each form in the context line
                        For itemIndex = 0 To formCount - 1

                            ' Both the uppercased context and the form are wrapped in the same
                            ' delimiter, so only forms bounded by the delimiter or by the text's
                            ' ends match. The leading padding shifts both strings equally, so mark
                            ' is the form's start in the unpadded context. A form at position 5 is
                            ' found at 5, and the context becomes Left(context, 4), then the open
                            ' markup, the form, the close markup and the rest. Binary compare is
                            ' case-sensitive against the uppercased context.
                            Dim mark As Integer = 0
                            Do
                                ' The padded context is rebuilt on every pass, so each search sees
                                ' the markup already inserted. Starting at mark + 1 resumes one
                                ' position past the last hit, and the loop ends when InStr returns
                                ' 0.
                                mark = InStr(mark + 1, StringTable2.GetString(858397869) & UCase(context) & StringTable2.GetString(858397869),
                                             StringTable2.GetString(858397869) & Trim(formsTable.Rows(itemIndex)(0)) & StringTable2.GetString(858397869),
                                             CompareMethod.Binary)
                                If mark > 0 Then
                                    context = Strings.Left(context, mark - 1) _
                            & StringTable2.GetString(858468817) _
                            & Mid(context, mark, Len(formsTable.Rows(itemIndex)(0))) _
                            & StringTable2.GetString(858468785) _
                            & Mid(context, mark + Len(formsTable.Rows(itemIndex)(0)))
                                End If
                            Loop While mark <> 0

                        Next

                        ' FormatMarkup receives the context after all forms are marked. The result
                        ' is written between two string-table lines.
                        AppState.FormatMarkup(context)
                        writer.WriteLine(StringTable2.GetString(858479704))
                        writer.WriteLine(context)
                        writer.WriteLine(StringTable2.GetString(858468785))

                        writer.WriteLine(StringTable2.GetString(858472173))
                        writer.WriteLine(StringTable2.GetString(858472173))

                    End If

                Next

            Next

            writer.WriteLine(StringTable2.GetString(858479573))
            writer.WriteLine(StringTable2.GetString(858479672))
            Windows.Forms.Cursor.Current = Cursors.Default
            writer.Close()
            ' The file is opened after Close, as in ExportDataTable, and the progress window is
            ' closed only after that.
            System.Diagnostics.Process.Start(dialog.FileName)
        End Using

        FormHost.Instance.ProgressWindow.Close()

        Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' ExportMode 1 selects the filtered export, and any other value selects the plain table
    ''' export.
    ''' </summary>
    Private Sub OnExportClick(sender As Object, e As EventArgs) Handles ExportButton.Click
        If AppState.ExportMode = 1 Then
            ExportFilteredData()
        Else : ExportDataTable()
        End If
    End Sub

    ''' <summary>
    ''' Runs an optional query when a setting is below 4, then a fixed sequence of SetMode and
    ''' ExecuteQuery calls. ReadMode is set to 31 before the last query and the options dialog. If
    ''' the dialog leaves ReadMode at 35, the handler resets it to 0 and stops, keeping the old
    ''' combo items. Otherwise it runs two more queries, refills the combo with trimmed first-column
    ''' values and resets ReadMode to 0.
    ''' </summary>
    Private Sub OnLoadItemsClick(sender As Object, e As EventArgs) Handles VariablesButton.Click

        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        AppState.ProbePath = StringTable2.GetString(858644448)
        AppState.ProbeLength = 0
        AppState.ReadSetting(AppState.ProbePath, AppState.ProbeLength)
        Dim columnSetting As Integer = AppState.ProbeLength

        If columnSetting < 4 Then
            AppState.ProbePath = StringTable2.GetString(858644426)
            AppState.ExecuteQuery(AppState.ProbePath)
        End If

        columnSetting = 0
        Dim query As String
        query = StringTable2.GetString(858435387)
        AppState.SetMode(query)
        AppState.ProbePath = StringTable2.GetString(858701145)
        AppState.ExecuteQuery(AppState.ProbePath)
        query = StringTable2.GetString(858435355)
        AppState.SetMode(query)

        AppState.ProbePath = StringTable2.GetString(858644414)
        AppState.ExecuteQuery(AppState.ProbePath)

        AppState.ReadMode = 31

        AppState.ProbePath = StringTable2.GetString(858644014)
        AppState.ExecuteQuery(AppState.ProbePath)

        Dim optionsForm As New OptionsDialog
        optionsForm.ShowDialog()
        ' Both statements sit in the single-line If, so ReadMode is 0 again on this exit path as
        ' well.
        If AppState.ReadMode = 35 Then AppState.ReadMode = 0 : Exit Sub

        AppState.ProbePath = StringTable2.GetString(858644107)
        AppState.ExecuteQuery(AppState.ProbePath)

        AppState.ProbePath = StringTable2.GetString(858640680)
        AppState.ExecuteQuery(AppState.ProbePath)
        ' Clearing before filling keeps repeated clicks from duplicating entries.
        itemsComboBox.Items.Clear()

        AppState.ProbePath = StringTable2.GetString(858640778)
        Dim itemsTable As DataTable = AppState.QueryTable(AppState.ProbePath)

        Dim rowIndex As Integer
        For rowIndex = 0 To itemsTable.Rows.Count - 1
            itemsComboBox.Items.Add(Trim(itemsTable.Rows(rowIndex)(0)))
        Next

        AppState.ReadMode = 0

    End Sub

    ''' <summary>
    ''' Charts one clicked row. Clicks are ignored while NextButton is enabled, which
    ''' OnMultiSelectChanged does for multi-select mode. Header clicks are ignored because their
    ''' RowIndex is -1.
    ''' </summary>
    Private Sub OnGridCellClick(sender As Object, e As DataGridViewCellEventArgs) Handles ResultsGrid.CellClick

        If NextButton.Enabled = True Then Exit Sub
        Dim rowIndex As Integer = e.RowIndex
        If rowIndex < 0 Then Exit Sub

        Dim itemKey As String = resultsGrid.Rows(e.RowIndex).Cells(0).Value
        AppState.ekz(7) = itemKey
        ' The ekz(12) value set here differs from the one OnChartSelectedClick sets before opening
        ' the same chart form.
        AppState.ekz(12) = StringTable2.GetString(858400443)

        AppState.ColumnCounter = 0
        ' ReDim gives indices 0 to ColumnCount, one more than the data columns: with 5 grid
        ' columns both arrays have 6 slots and only 1–4 are filled. Slot 0 stays unused because
        ' cell 0 holds the item key passed in ekz(7).
        ReDim AppState.RowValues(resultsGrid.ColumnCount)
        ReDim AppState.ColumnNames(resultsGrid.ColumnCount)

        ' load only the column headers
        Dim columnIndex As Integer
        ' ColumnCounter ends at ColumnCount - 1, so 5 grid columns give 4.
        For columnIndex = 1 To resultsGrid.ColumnCount - 1
            AppState.ColumnNames(columnIndex) = resultsGrid.Columns(columnIndex).Name
            AppState.ColumnCounter = AppState.ColumnCounter + 1
        Next

        For _columnIndex = 1 To resultsGrid.ColumnCount - 1
            AppState.RowValues(_columnIndex) = resultsGrid.Rows(e.RowIndex).Cells(_columnIndex).Value
        Next
        ' FormTabCharts draws the row from ChartVarNames, ChartValues and PointCount, as MainForm10.25 hands them on.
        AppState.ChartVarNames = AppState.ColumnNames : AppState.ChartValues = AppState.RowValues : AppState.PointCount = AppState.ColumnCounter

        ' After the modal chart closes, slots 1 to ColumnCounter are cleared and the counter is
        ' set back to 0. The 0 also keeps OnMultiSelectChanged from seeing its marker value of 21.
        Dim chartForm As New FormTabCharts()
        chartForm.ShowDialog()
        For columnIndex = 1 To AppState.ColumnCounter
            AppState.ColumnNames(columnIndex) = String.Empty
            AppState.RowValues(columnIndex) = String.Empty
        Next

        AppState.ColumnCounter = 0

    End Sub

    Private Sub OnMultiSelectChanged(sender As Object, e As EventArgs) Handles DisabledRadio.CheckedChanged, EnabledRadio.CheckedChanged
        ' Nothing happens until AppState.IsReady is True.
        If AppState.IsReady = False Then Exit Sub
        ' A call that finds ColumnCounter at 21 only resets it to 0 and returns, so the change
        ' event after multi-select is switched on is skipped.
        If AppState.ColumnCounter = 21 Then AppState.ColumnCounter = 0 : Exit Sub
        If DisabledRadio.Checked Then
            resultsGrid.MultiSelect = False : NextButton.Enabled = False
            AppState.IsMultiSelect = False
        Else : resultsGrid.MultiSelect = True
            NextButton.Enabled = True
            AppState.IsMultiSelect = True
            ' The step message is shown only when multi-select is turned on. Setting the counter
            ' to 21 then arms the skip above.
            ShowStepMessage(24)
            AppState.ColumnCounter = 21
        End If
    End Sub

    ''' <summary>
    ''' Charts several selected rows reshaped into a three-column table. Because selectedCount is
    ''' SelectedRows.Count - 1, from 3 to 21 selected rows proceed. Two or fewer exit silently, and
    ''' 22 or more show a message.
    ''' </summary>
    Private Sub OnChartSelectedClick(sender As Object, e As EventArgs) Handles NextButton.Click
        If EnabledRadio.Enabled = False Then Exit Sub
        If EnabledRadio.Checked = False Then Exit Sub
        Dim selectedCount, firstSelected As Integer
        selectedCount = resultsGrid.SelectedRows.Count - 1
        If selectedCount < 2 Then Exit Sub
        If selectedCount > 20 Then MsgBox(StringTable2.GetString(858640610)) : Exit Sub
        For firstSelected = 0 To resultsGrid.Rows.Count - 1
            If resultsGrid.Rows(firstSelected).Selected = True Then firstSelected = firstSelected + 1 : Exit For
        Next

        Dim modeKey As String = StringTable2.GetString(858281429)
        AppState.SetMode(modeKey)

        AppState.ProbePath = StringTable2.GetString(858640591)
        AppState.ExecuteQuery(AppState.ProbePath)

        ' Long format: for each selected row there is one data row per grid column from 1 onward,
        ' holding the key from cell 0, the column's header value and the cell value. For example,
        ' 3 selected rows and 5 columns give 12 rows.
        Dim dt As New DataTable()
        dt.Columns.Add(StringTable2.GetString(858475724))
        dt.Columns.Add(StringTable2.GetString(858513094))
        dt.Columns.Add(StringTable2.GetString(858456159))

        Dim rowIndex As Integer
        For rowIndex = 0 To resultsGrid.Rows.Count - 1
            If resultsGrid.Rows(rowIndex).Selected = True Then
                ' one row per column of the selected grid row
                Dim columnIndex As Integer
                For columnIndex = 1 To resultsGrid.Columns.Count - 1
                    Dim newRow As DataRow = dt.NewRow
                    newRow(StringTable2.GetString(858475724)) = resultsGrid.Rows(rowIndex).Cells(0).Value
                    newRow(StringTable2.GetString(858513094)) = resultsGrid.Columns(columnIndex).HeaderCell.Value
                    newRow(StringTable2.GetString(858456159)) = resultsGrid.Rows(rowIndex).Cells(columnIndex).Value
                    dt.Rows.Add(newRow)
                Next
            End If
        Next

        Dim tableName As String = StringTable2.GetString(858281429)
        ' The table is saved under the same string-table name that was used as the mode key.
        AppState.ExportTableToFile(dt, tableName)

        ' The name of column 0 is compared with Messages(1160) minus its last character, a
        ' string-table part and the uppercased Messages(1520). For example, a 6-character
        ' Messages(1160) contributes its first 5 characters. A match sets ReadMode 577 and turns
        ' multi-select off; otherwise multi-select is on.
        If resultsGrid.Columns(0).Name = Strings.Left(AppState.Messages(1160), Len(AppState.Messages(1160)) - 1) & StringTable2.GetString(858417031) & UCase(AppState.Messages(1520)) Then
            AppState.IsMultiSelect = False : AppState.ReadMode = 577
        Else
            AppState.IsMultiSelect = True
        End If

        AppState.ekz(12) = StringTable2.GetString(858585050)
        ' ekz(4) gets the same string used as the first column name of dt.
        AppState.ekz(4) = StringTable2.GetString(858475724)

        Dim chartForm As New FormTabCharts()
        chartForm.ShowDialog()
        ' After the modal chart closes, the counter is reset and the same mode key is applied
        ' again.
        AppState.ColumnCounter = 0
        modeKey = StringTable2.GetString(858281429)
        AppState.SetMode(modeKey)

    End Sub

End Class
