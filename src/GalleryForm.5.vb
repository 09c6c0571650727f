' Builds and filters the word co-occurrence data behind the gallery chart and chooses which chart
' to draw. The confirm click checks the grid and the checked words, then either rebuilds from the
' whole table through RefreshGrid or, after an options dialog, goes through FilterColumns, which
' trims the grid and then calls RefreshGrid itself with ReadMode set to 101. RefreshGrid runs a
' chain of SQL steps through AppState, fills word, weight and frequency arrays, passes them to the
' chart builders, resets the form controls and ends by calling OnModeChanged. OnModeChanged passes
' control to OnViewChanged, which uses the view combo's text to pick RunSelection or
' CheckForChanges. State is shared through AppState fields such as ReadMode, SubsetStage, WordList
' and ProbePath, and through the form fields ItemCount, KeyCount, RowCount2 and CurrentIndex.
Partial Friend NotInheritable Class GalleryForm
    Inherits Form


    ''===========================================================================================================
    ''' <summary> COLUMNS FROM DOC-BY-WORDS-TABLE: CO-OCCURRENCES OF A SELECTED WORD </summary>
    ''===========================================================================================================
    Private Sub OnConfirmClick(sender As Object, e As EventArgs) Handles GalleryButton.Click

        Dim index, checkedCount, listCount As Integer
        Dim columnCount As Integer
        ' Only set on the partial-selection path; it is passed ByRef so FilterColumns or
        ' RefreshGrid can point it at the grid's own table.
        Dim subsetTable As DataTable

        '-----------------------------------------------------------------
        ' 1. Check table structure
        '-----------------------------------------------------------------
        columnCount = DataGrid.ColumnCount

        ' The first grid column holds the word and the rest hold counts, so fewer than four
        ' columns is treated as a table too small to analyse.
        If columnCount < 4 Then

            MsgBox(StringTable2.Lookup(858316147), MsgBoxStyle.Exclamation, StringTable2.Lookup(858396743))
            ' The confirm button stays disabled after this warning, so the user cannot retry until
            ' another action enables it again.
            GalleryButton.Enabled = False
            '-----------------------------------------------------------------
        Else
            '-----------------------------------------------------------------
            GalleryButton.Border.BaseColor = Color.LightGray

            ' Set before the word-count check, so it stays True even when the check below exits
            ' early.
            AppState.SelectionActive = True

            '*******************************************************
            ' Check presence of at least 3 words
            '*******************************************************

            '--------------------------------------------------------------
            listCount = SeriesListView.Items.Count

            ' Counts checked series items; for example, 7 items with 4 checked gives checkedCount
            ' 4 and listCount 7.
            checkedCount = 0
            For index = 0 To listCount - 1

                If SeriesListView.Items(index).Checked = True Then
                    checkedCount = checkedCount + 1

                End If
            Next

            If checkedCount < 3 Then
                ' At least three checked words are needed, so with 2 checked this message is shown
                ' and nothing else changes.
                MsgBox(StringTable2.Lookup(858316277), MsgBoxStyle.OkOnly)
                Exit Sub

            End If
            '---------------------------------------------------------------

            '---------------------------------------------------------
            If checkedCount = listCount Then
                ' When every word is checked there is nothing to filter, so RefreshGrid rebuilds
                ' straight from the grid's current table and this new table is only a placeholder.
                Dim fullTable As DataTable = New DataTable
                '-----------------------------------------------------
                AppState.ReadMode = 0

                ' The word list is locked here so the checked set cannot change while the full
                ' rebuild runs.
                SeriesListView.Enabled = False

                '--------------------------------------------------------------------
                RefreshGrid(fullTable)
                '--------------------------------------------------------------------
            Else
                '-----------------------------------------------------
                AppState.ReadMode = 0
                ' Only a partial selection reaches this dialog; its labels and options are filled
                ' in before it is shown modally.
                FormHost.Forms.OptionsDialog.Text = AppState.Messages(1049)

                With FormHost.Forms.OptionsDialog.HeaderLabel
                    ' Strings.Left drops the last two characters of message 980, so "abcde"
                    ' becomes "abc"; the message must be at least two characters long, because a
                    ' negative length makes Left throw.
                    .Text = StringTable2.Lookup(858464935) & PaletteComboBox.Text & StringTable2.Lookup(858405935) & UCase(AppState.Messages(1559)) & StringTable2.Lookup(858464935) & Str(listCount) & StringTable2.Lookup(858316204) & _
                    Strings.Left(AppState.Messages(980), Len(AppState.Messages(980)) - 2)

                End With

                ' Each label and option text comes from the message table, and most are
                ' upper-cased before display.
                FormHost.Forms.OptionsDialog.MessageLabel.Text = UCase(AppState.Messages(1565))
                FormHost.Forms.OptionsDialog.InfoLabel.Text = UCase(AppState.Messages(1566))
                FormHost.Forms.OptionsDialog.FirstOption.Text = UCase(AppState.Messages(1567))
                FormHost.Forms.OptionsDialog.SecondOption.Text = UCase(AppState.Messages(1568))

                FormHost.Forms.OptionsDialog.HeaderLabel.Visible = True
                FormHost.Forms.OptionsDialog.MessageLabel.Visible = True
                FormHost.Forms.OptionsDialog.InfoLabel.Visible = True

                ' The third option's text is not upper-cased, unlike the first two.
                FormHost.Forms.OptionsDialog.ThirdOption.Text = AppState.Messages(1255)

                FormHost.Forms.OptionsDialog.FirstOption.Visible = True
                FormHost.Forms.OptionsDialog.SecondOption.Visible = True
                FormHost.Forms.OptionsDialog.ThirdOption.Visible = True
                FormHost.Forms.OptionsDialog.OkButton.Visible = True
                ' All three options and the OK button are shown and the progress indicator is
                ' hidden, so the dialog opens as a plain choice.
                FormHost.Forms.OptionsDialog.ProgressIndicator.Visible = False

                FormHost.Forms.OptionsDialog.ShowDialog()
                ' ShowDialog blocks until the dialog closes; the stage is then set to 3 whatever
                ' the user picked, before ReadMode is read.
                AppState.SubsetStage = 3
                '------------------------------------------------------------------
                FormHost.Forms.OptionsDialog.Close()
                ' ReadMode was 0 before the dialog, so the value read now is the result of the
                ' user's choice; 3 leaves without touching the grid.
                If AppState.ReadMode = 3 Then
                    Exit Sub

                End If
                '------------------------------------------------------------------

                subsetTable = New DataTable

                ' ReadMode 1 rebuilds from the whole grid just like the all-checked path; any
                ' other value removes the unchecked words first.
                If AppState.ReadMode = 1 Then
                    '---------------------------------
                    RefreshGrid(subsetTable)
                    '---------------------------------
                Else
                    '-----------------
                    AppState.RemovedWordCount = listCount - checkedCount
                    ' RemovedWordCount is recorded before filtering; with 7 items and 4 checked it
                    ' is 3.
                    FilterColumns(subsetTable)
                    AppState.SubsetStage = 3
                    '-----------------

                End If

            End If

            '-------------------------------------------
            PreviousButton.Enabled = True
            ' These navigation buttons are enabled on both the all-checked and the partial paths,
            ' but not on the early exits above.
            NextButton.Enabled = True
            ' The reset button enabled here is disabled again at the top of OnViewChanged.
            GalleryResetButton.Enabled = True
        End If

    End Sub


    ''' <summary>
    ''' build a co-occurrence table with a selected word
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RefreshGrid(ByRef table As DataTable)
        ' to be used twice: for Subsets with 3 or more words 
        ' and subsets after removal of less relevant words

        Dim weights(,) As Single
        ' Filled from index 1 up to ItemCount, so index 0 is never used.
        Dim words() As String
        Dim frequencies() As Single
        ' textLength is put into the co-occurrence SQL text next to the selected word.
        Dim textLength, extraColumns As Integer
        Dim exportName As String

        Dim sourceTable, wordTable As DataTable
        Dim newRow As DataRow
        Dim tableName As String
        ' Passed to BuildChartData as False; this method does not read it afterwards.
        Dim hasFlag As Boolean
        Dim probeCount As Integer

        ' The list and preview are hidden or locked for the whole rebuild; nothing in this method
        ' turns them back on.
        SeriesListView.Enabled = False
        PreviewPictureBox.Visible = False

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        '---------------------------------------------
        AppState.ProbePath = StringTable2.Lookup(858489933)
        AppState.ProbeLength = 0
        ' ProbeLength is reset to 0 first so the value read back comes only from this count query.
        AppState.CountTableRows(AppState.ProbePath, AppState.ProbeLength)
        '--------------------------------------------
        probeCount = AppState.ProbeLength
        '------------------------------------------------------

        '-------------------------------------------------
        If probeCount > 5 Then

            '-----------------------------------------------------------
            SearchText = PaletteComboBox.Text
            ' The search text and its length both come from the palette combo, which holds the
            ' selected word.
            textLength = Len(SearchText)
            '-----------------------------------------------------------

            tableName = StringTable2.Lookup(858316219)
            ' The working table is dropped before any rebuild so the SQL below starts fresh.
            AppState.DropTable(tableName)
            '-----------------------------------------------------------

            If PaletteComboBox.Text <> StringTable2.Lookup(858392990) Then

                ' 1 : extract the column with the co-occurrence of a selected word
                If AppState.ekz(1) = StringTable2.Lookup(858307077) Then
                    ' Two SQL variants are chosen by ekz(1); both embed the word's length and the
                    ' word itself between fixed fragments.
                    AppState.ProbePath = StringTable2.Lookup(858316177) & textLength & StringTable2.Lookup(858316662) & PaletteComboBox.Text & StringTable2.Lookup(858316610)
                Else
                    AppState.ProbePath = StringTable2.Lookup(858316597) & textLength & StringTable2.Lookup(858316662) & PaletteComboBox.Text & StringTable2.Lookup(858316610)

                End If

            Else

                If AppState.ekz(1) = StringTable2.Lookup(858307077) Then
                    ' When the combo shows the fixed lookup value instead of a word, a fixed query
                    ' without word text is used.
                    AppState.ProbePath = StringTable2.Lookup(858316314)
                Else
                    AppState.ProbePath = StringTable2.Lookup(858313129)

                End If

            End If
            '-------------------------------------------------------
            AppState.ExecuteSql(AppState.ProbePath)
            '-------------------------------------------------------

            '----------------------------------
            If AppState.ekz(1) = StringTable2.Lookup(858307077) Then
                '----------------------------------
                tableName = StringTable2.Lookup(858313581)
                ' This branch only runs in the ekz(1) mode and first clears two working tables so
                ' the following statements can recreate them.
                AppState.DropTable(tableName)
                '@@@
                tableName = StringTable2.Lookup(858313541)
                AppState.DropTable(tableName)
                '@@@
                AppState.ProbePath = StringTable2.Lookup(858313564) & AppState.ekz(2) & StringTable2.Lookup(858313491) & AppState.ekz(2) & StringTable2.Lookup(858313642) & AppState.ekz(2) &
                StringTable2.Lookup(858315267) & Replace(AppState.ekz(3), "'", "''") & StringTable2.Lookup(858392976)
                ' The statement built above doubles every single quote in ekz(3) so it can sit
                ' inside a quoted SQL literal, for example it's becomes it''s.
                AppState.ExecuteSql(AppState.ProbePath)
                '@@@
                AppState.ProbePath = StringTable2.Lookup(858313610)
                ' These statements run in a fixed order, each one working on what the previous one
                ' produced.
                AppState.ExecuteSql(AppState.ProbePath)
                '@@@
                AppState.ProbePath = StringTable2.Lookup(858313426)
                AppState.ExecuteSql(AppState.ProbePath)
                '@@@
                AppState.ProbePath = StringTable2.Lookup(858313362)
                AppState.ExecuteSql(AppState.ProbePath)

            End If


            tableName = StringTable2.Lookup(858314236)
            ' Both tables are dropped here and again once the arrays are filled, so they only live
            ' for this rebuild.
            AppState.DropTable(tableName)
            '@@@@@@@
            tableName = StringTable2.Lookup(858314201)
            AppState.DropTable(tableName)

            '@@@
            AppState.ProbePath = StringTable2.Lookup(858314166)
            ' Creates the intermediate data that the next query reads.
            AppState.ExecuteSql(AppState.ProbePath)


            '--------------------------------------------------------
            AppState.ProbePath = StringTable2.Lookup(858313799)
            ' Each row of this result supplies one word in its first column.
            sourceTable = AppState.QueryTable(AppState.ProbePath)

            ' RowCount2 and ItemCount are form fields, so the word count stays available after
            ' this method ends.
            RowCount2 = sourceTable.Rows.Count
            ItemCount = RowCount2

            '------------------------------------------------
            ReDim words(ItemCount) 'Words
            '------------------------------------------------

            wordTable = New DataTable
            wordTable.Columns.Add(StringTable2.Lookup(858444171))
            ' The second column holds the word's 1-based position, which matches its index in the
            ' words array.
            wordTable.Columns.Add(StringTable2.Lookup(858313929))

            ' Starts at 1 because words is indexed from 1; row CurrentIndex - 1 of the result goes
            ' to slot CurrentIndex, so row 0 lands in words(1).
            For CurrentIndex = 1 To RowCount2

                newRow = wordTable.NewRow

                newRow.Item(StringTable2.Lookup(858444171)) = sourceTable.Rows(CurrentIndex - 1).Item(0)
                newRow.Item(StringTable2.Lookup(858313929)) = CurrentIndex

                '-- co-occurrences of selected word -----------
                words(CurrentIndex) = sourceTable.Rows(CurrentIndex - 1).Item(0)

                wordTable.Rows.Add(newRow)
            Next

            exportName = StringTable2.Lookup(858314236)
            ' The word and position table is written out under the same name that is dropped
            ' below.
            AppState.ExportTableToFile(wordTable, exportName)

            ' *************************************************
            '@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@
            ' CO-OCCURRENCES
            '@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@
            '--------------------------------------------------------
            ReDim frequencies(ItemCount) 'Frequencies

            '----------------------------------
            If AppState.ekz(1) <> StringTable2.Lookup(858307077) Then
                '----------------------------------
                AppState.ProbePath = StringTable2.Lookup(858313944)
                AppState.ProbeLength = 0
                AppState.CountTableRows(AppState.ProbePath, AppState.ProbeLength)
                ' KeyCount comes from a row count; the ekz(1) mode counts a different table and
                ' then reads a different weights query.
                KeyCount = AppState.ProbeLength
                AppState.ProbePath = StringTable2.Lookup(858313867)
                '---------------------------------
            Else
                '---------------------------------
                AppState.ProbePath = StringTable2.Lookup(858314281)
                AppState.ProbeLength = 0
                AppState.CountTableRows(AppState.ProbePath, AppState.ProbeLength)
                KeyCount = AppState.ProbeLength
                AppState.ProbePath = StringTable2.Lookup(858314469)
                '---------------------------------
            End If

            sourceTable = AppState.QueryTable(AppState.ProbePath)
            ' Indices run from 0 to KeyCount and from 0 to ItemCount, so each row index in the
            ' result must be in those ranges or the assignment below throws.
            ReDim weights(KeyCount, ItemCount)

            For CurrentIndex = 0 To sourceTable.Rows.Count - 1

                ' Each result row is a (row, column, value) triple converted implicitly from
                ' Object; a row of 2, 5, 0.75 sets weights(2, 5) to 0.75.
                weights(sourceTable.Rows(CurrentIndex)(0), sourceTable.Rows(CurrentIndex)(1)) = sourceTable.Rows(CurrentIndex)(2)
            Next

            '-------------------------------------
            AppState.ProbePath = StringTable2.Lookup(858406822)
            wordTable = AppState.QueryTable(AppState.ProbePath)
            ' The first four columns are left out of the count; a 10-column result gives
            ' extraColumns 6.
            extraColumns = wordTable.Columns.Count - 4
            '-------------------------------------

            ReDim frequencies(ItemCount)
            '------------------------------------------------------
            ReportBuilder.ComputeWordFrequencies(ItemCount, KeyCount, frequencies, weights, extraColumns)
            '------------------------------------------------------

            '@@@
            tableName = StringTable2.Lookup(858314236)
            ' Drops the same two tables dropped before the rebuild, now that the data is held in
            ' the arrays.
            AppState.DropTable(tableName)
            '@@@@@@@
            tableName = StringTable2.Lookup(858314201)
            AppState.DropTable(tableName)

        End If
        '-------------------------------------------------


        '-------------------------------------------------------
        ' 1. Export: DataSource
        '-------------------------------------------------------
        If AppState.ReadMode <> 101 Then
            ' Outside ReadMode 101 the ByRef parameter is pointed at the grid's current table, so
            ' the caller's variable then refers to it too.
            table = TryCast(DataGrid.DataSource, DataTable)

            ' WordList is filled from index 1, so grid row 0 lands in WordList(1) and slot 0 stays
            ' empty.
            ReDim AppState.WordList(table.Rows.Count)
            For CurrentIndex = 0 To table.Rows.Count - 1
                AppState.WordList(CurrentIndex + 1) = table.Rows(CurrentIndex).Item(0)
            Next
        Else
            ' ReadMode 101 is set by FilterColumns; the source is cleared before Rows.Clear
            ' because a bound DataGridView does not allow its rows to be cleared directly.
            DataGrid.DataSource = Nothing
            DataGrid.Rows.Clear()
            DataGrid.DataSource = table
            ' The cell-state handler is called directly so it runs on the newly bound table.
            Call DataGrid_CellStateChanged(Me, New System.EventArgs)
        End If


        '----------------------------------
        hasFlag = False
        ' When probeCount was 5 or less, the block above was skipped, so weights, words and
        ' frequencies are still unassigned when passed on here.
        DataGrid.Refresh()
        '---------------------------------------------------
        DataProcessor.BuildChartData(table, weights, words, ItemCount, frequencies, StringTable2.Lookup(858319324), hasFlag)
        '-------------------------------------------------------
        AppState.TableReady = True
        ' BuildChartData is given the table before Dispose is called on it.
        table.Dispose()
        '-------------------------------------------------------

        NotesTextBox.Visible = False

        '------------------------------
        ScaleComboBox.Enabled = True
        ' From here the chart and option controls are re-enabled after the rebuild.
        ChartControl.Enabled = True
        ChartControl.Enabled = True
        '-------------------------------------------------------

        AxisGroupBox.Visible = True
        PaletteGroupBox.Visible = True
        LegendGroupBox.Visible = True
        MarkerGroupBox.Visible = True

        '------------------------------------------------------
        LegendComboBox.Enabled = True
        MarkerComboBox.Enabled = True
        ViewComboBox.Enabled = True

        SeriesComboBox.Enabled = True
        OptionsControl.Enabled = True
        '--------------------------------------------------
        If AppState.ExportEnabled = True Then
            ' Apply is enabled only when exporting is allowed; otherwise its state is left as it
            ' was.
            ApplyButton.Enabled = True
        End If

        '------------------------------
        GalleryButton.Enabled = False
        ' The confirm button is disabled and greyed until FilterColumns turns it green again.
        GalleryButton.Border.BaseColor = Color.LightGray
        '------------------------------------------
        RefreshButton.Enabled = False

        ' The wait cursor set at the start ends here, before the combos are refilled.
        System.Windows.Forms.Cursor.Current = Cursors.Default

        AxisComboBox.Enabled = True

        '------------------------------
        LegendComboBox.Items.Clear()
        MarkerComboBox.Items.Clear()
        AxisComboBox.Items.Clear()

        ' Each of the three combos gets the numbers 1 to FactorCount; Str adds a leading space, so
        ' 3 becomes " 3", and a FactorCount of 0 leaves them empty.
        For CurrentIndex = 1 To AppState.FactorCount

            LegendComboBox.Items.Add(Str(CurrentIndex))
            MarkerComboBox.Items.Add(Str(CurrentIndex))
            AxisComboBox.Items.Add(Str(CurrentIndex))

        Next

        ' Default selections come from the lookup table and are set only after the lists are
        ' filled.
        LegendComboBox.Text = StringTable2.Lookup(858406142)
        MarkerComboBox.Text = StringTable2.Lookup(858406086)
        AxisComboBox.Text = StringTable2.Lookup(858406142)
        '--------------------------------------------------------

        '--------------------------------------------------------

        ViewComboBox.Items.Clear()
        ' The four items are the same message texts that OnViewChanged compares against, and the
        ' first one is selected.
        ViewComboBox.Items.Add(AppState.Messages(1149))
        ViewComboBox.Items.Add(AppState.Messages(1247))
        ViewComboBox.Items.Add(AppState.Messages(672))
        ViewComboBox.Items.Add(AppState.Messages(667))
        ViewComboBox.Text = AppState.Messages(1149)

        ' Enabled a second time after the lists have been rebuilt.
        AxisComboBox.Enabled = True

        '-----------------------------------------------------
        OnModeChanged(SeriesComboBox, New EventArgs())

    End Sub

    ''' <summary>
    ''' filter a  doc-by-words table
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FilterColumns(ByRef table As DataTable)
        ' Create a doc-by-words table without the unchecked words

        ReDim AppState.RemovedWords(Math.Max(250, SeriesListView.Items.Count))

        ' Counts removed words; RemovedWords is filled from index 1 and sized to at least 250 or
        ' the number of list items.
        Dim removedCount As Integer = 0
        Dim index As Integer
        Dim rowValues() As Integer
        Dim lastRow As Long
        Dim wordTable As DataTable
        Dim newRow As DataRow
        Dim tableName As String

        ' Every unchecked item's text is recorded and then used as a column name below.
        For index = 0 To SeriesListView.Items.Count - 1

            If SeriesListView.Items(index).Checked = False Then
                removedCount = removedCount + 1
                AppState.RemovedWords(removedCount) = SeriesListView.Items(index).Text
            End If

        Next
        '--------------------------------------------------------------
        table = TryCast(DataGrid.DataSource, DataTable)
        '--------------------------------------------------------------

        ' Delete columns of unchecked words (listed in AppState.RemovedWords)
        For index = 1 To removedCount

            ' Columns are removed by name, so each unchecked word must match a column name exactly
            ' or Columns.Remove throws.
            table.Columns.Remove(AppState.RemovedWords(index))
        Next


        ' Delete rows with no words
        ReDim rowValues(table.Rows.Count)

        ' Column 0 holds the word and is skipped; for each row the last positive count seen in any
        ' other column is kept, and rows with none keep 0.
        For index = 1 To table.Columns.Count - 1

            For ColumnIndex = 0 To table.Rows.Count - 1

                If table.Rows(ColumnIndex).Item(index) > 0 Then

                    rowValues(ColumnIndex) = table.Rows(ColumnIndex).Item(index)
                End If

            Next

        Next

        ' Walks backward so that removing a row does not shift rows not yet checked; a row with
        ' counts 0, 2, 0 keeps 2 and stays, while an all-zero row is removed.
        For index = table.Rows.Count - 1 To 0 Step -1

            If rowValues(index) < 1 Then
                table.Rows.RemoveAt(index)
            End If

        Next

        '--------------------------------------------------
        ' 2. Prepare the list/tables of active words
        '--------------------------------------------------
        tableName = StringTable2.Lookup(858434333)
        ' The active-word table is dropped before it is recreated from the filtered grid.
        AppState.DropTable(tableName)
        '@@@
        AppState.ProbePath = StringTable2.Lookup(858319274)
        AppState.ExecuteSql(AppState.ProbePath)

        wordTable = New DataTable
        wordTable.Columns.Add(StringTable2.Lookup(858444171))
        wordTable.Columns.Add(StringTable2.Lookup(858456542))

        ' WordList is rebuilt from index 1 for the filtered rows, replacing the list set before.
        ReDim AppState.WordList(table.Rows.Count)

        ' The For bound is fixed when the loop starts, so lastRow is tracked separately as rows
        ' are removed.
        lastRow = table.Rows.Count - 1

        For index = 0 To lastRow

            ' Stops the loop once the index passes the shrinking lastRow, since the loop bound
            ' itself does not change.
            If index > lastRow Then
                Exit For
            End If

            ' RowTotal is a form field reset for each row and summed over every count column.
            RowTotal = 0

            For ColumnIndex = 1 To table.Columns.Count - 1

                ' Each cell value is added with implicit conversion from Object; counts of 1, 0
                ' and 3 give a total of 4.
                RowTotal = RowTotal + table.Rows(index).Item(ColumnIndex)

            Next

            If RowTotal > 0 Then
                ' A row with a positive total gets a WordList entry and a word/total row for
                ' export.
                AppState.WordList(index + 1) = table.Rows(index).Item(0)

                newRow = wordTable.NewRow
                newRow.Item(StringTable2.Lookup(858444171)) = table.Rows(index).Item(0)
                newRow.Item(StringTable2.Lookup(858456542)) = RowTotal

                '------------------------------
                wordTable.Rows.Add(newRow)

            Else
                ' AcceptChanges commits the removal at once, and lastRow is reduced so the loop
                ' ends before the last index.
                table.Rows.RemoveAt(index)
                table.AcceptChanges()
                lastRow = lastRow - 1
            End If

        Next

        '-------------------------------------------------------
        tableName = StringTable2.Lookup(858434333)
        ' Exported under the same name that was dropped above, so the SQL below reads the new word
        ' list.
        AppState.ExportTableToFile(wordTable, tableName)
        '-------------------------------------------------------
        AppState.ProbePath = StringTable2.Lookup(858318970)
        AppState.ExecuteSql(AppState.ProbePath)
        '@@@
        AppState.ProbePath = StringTable2.Lookup(858318899)
        AppState.ExecuteSql(AppState.ProbePath)

        AppState.ProbePath = StringTable2.Lookup(858319100)
        ' The three statements run in order on the exported active-word table.
        AppState.ExecuteSql(AppState.ProbePath)

        '========================================================
        ' USED WORDS
        '================================================================
        GalleryButton.Visible = True
        GalleryButton.Enabled = True
        ' The confirm button turns green and is enabled again, ready for another subset step.
        GalleryButton.Border.BaseColor = Color.Green

        '------------------------------------------------
        RefreshButton.Enabled = True
        System.Windows.Forms.Cursor.Current = Cursors.Default
        '------------------------------------------------
        AppState.ReadMode = 101 'signals that we are creating a subset from a subset

        ' ReadMode 101 was set just before this call, so RefreshGrid binds the grid to this
        ' filtered table instead of reading the grid's current source.
        RefreshGrid(table)
    End Sub

    ''' <summary>
    ''' Option 1
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OnModeChanged(sender As Object, e As EventArgs) Handles SeriesComboBox.SelectionChangeCommitted

        ' Only message 1495 turns series mode off; any other combo text turns it on.
        If SeriesComboBox.Text = AppState.Messages(1495) Then
            AppState.UseSeries = False
        Else
            AppState.UseSeries = True
        End If

        ' Passing ViewComboBox as the sender redraws the current view with the new mode.
        OnViewChanged(ViewComboBox, New EventArgs())
    End Sub

    ''' <summary>
    ''' Option 2
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OnViewChanged(sender As Object, e As EventArgs) Handles FormatComboBox.SelectionChangeCommitted

        ' Whatever the view, selection is marked active here; the last two branches set it back to
        ' False.
        AppState.SelectionActive = True
        '----------------------------------
        GalleryResetButton.Enabled = False
        ' The grid is hidden each time the view changes and is not shown again in this handler.
        DataGrid.Visible = False
        '----------------------------------
        Dim flag As Short
        ' The view is always read from ViewComboBox, whichever control raised the event.
        Dim viewText As String = ViewComboBox.Text
        Dim tableName As String

        '---------------------------------
        If viewText = AppState.Messages(1149) Then
            ' FirstOptionChosen is set just before the check below, so that condition depends only
            ' on whether the table exists.
            AppState.FirstOptionChosen = True
            '---------------------------------
            flag = 0
            tableName = StringTable2.Lookup(858405910)
            '---------------------------------
            If AppState.TableExists(tableName) = True Then
                ' Whether the table existed is noted before the other table is dropped, so the SQL
                ' below runs only if the table was there.
                flag = 1

            End If
            tableName = StringTable2.Lookup(858405888)
            AppState.DropTable(tableName)
            '@@@
            If flag = 1 And AppState.FirstOptionChosen = True Then
                AppState.ProbePath = StringTable2.Lookup(858411312)
                ' Runs only when the table checked above existed.
                AppState.ExecuteSql(AppState.ProbePath)
            End If

            ' The first view skips RunSelection's stage and row-count checks.
            RunSelection()
            '------------------------------------------------------------------------
        ElseIf viewText = AppState.Messages(1247) Then
            '-------------------------------------------------------------------
            AppState.FirstOptionChosen = False
            '------------------------------
            flag = 0
            ' Same steps as the first view, but with a different table and SQL and
            ' FirstOptionChosen set to False.
            tableName = StringTable2.Lookup(858406122)
            '---------------------------------
            If AppState.TableExists(tableName) = True Then
                flag = 1
            End If
            '@@@@@@@@@@@@@
            tableName = StringTable2.Lookup(858405888)
            AppState.DropTable(tableName)
            '@@@
            If flag = 1 And AppState.FirstOptionChosen = False Then
                ' Runs only when the table checked above existed.
                AppState.ProbePath = StringTable2.Lookup(858411505)
                AppState.ExecuteSql(AppState.ProbePath)
            End If

            ' For this view RunSelection checks SubsetStage and the row count before plotting.
            RunSelection()
            '------------------------------------------------------------------------
        ElseIf viewText = AppState.Messages(672) Then
            '------------------------------
            AppState.SelectionActive = False
            '------------------------------

            CheckForChanges()

            ' ShowBubbleChart runs only if the reset button is enabled at this point; it was
            ' disabled at the start of this handler.
            If GalleryResetButton.Enabled = True Then
                ' ekz(60) holds a lookup value only while the bubble chart is drawn and is cleared
                ' right after.
                AppState.ekz(60) = StringTable2.Lookup(858391784)
                '---------------------------------
                ShowBubbleChart()
                '---------------------------------
                AppState.ekz(60) = "" ' used to reset the value and avoid a OK value at the end of TAD
            End If

            '------------------------------------------------------------------------
        ElseIf viewText = AppState.Messages(667) Then
            ' Turns selection off and relies only on CheckForChanges, without the bubble chart
            ' step.
            AppState.SelectionActive = False

            ' Exits without drawing when the legend and marker combos hold the same value.
            CheckForChanges()

        End If

    End Sub

    ''' <summary>
    ''' Checks stage and data size for views other than the first, then plots or loads a chart
    ''' depending on ReadMode, and records view mode 1.
    ''' </summary>
    Private Sub RunSelection()
        Dim rowCount As Integer

        '--------------------------------------------------
        If ViewComboBox.Text = AppState.Messages(1149) Then
            'NO control here
        Else
            '-------------------------------------------
            If AppState.SubsetStage = 1 Then
                ' At SubsetStage 1 the user is warned and the view is reset to the first option;
                ' setting Text in code does not raise SelectionChangeCommitted, so no redraw
                ' follows.
                MsgBox(AppState.Messages(768), MsgBoxStyle.OkOnly)
                ViewComboBox.Text = AppState.Messages(1149)
                Exit Sub
                '---------------------------------
            End If

            '---------------------------------------------
            AppState.ProbePath = StringTable2.Lookup(858489933)
            AppState.ProbeLength = 0
            ' Uses the same count query as RefreshGrid and needs at least 6 rows, matching
            ' RefreshGrid's check that the count is above 5.
            AppState.CountTableRows(AppState.ProbePath, AppState.ProbeLength)
            rowCount = AppState.ProbeLength
            '---------------------------------------------
            If rowCount < 6 Then
                MsgBox(AppState.Messages(768), MsgBoxStyle.OkOnly)
                ' Exits after the warning without setting ViewMode.
                Exit Sub
                '---------------------------------------------
            End If
            '-----------------------------------------------
        End If
        '----------------------------------------------

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        '----------------------------
        If AppState.ReadMode <> 75 Then
            '--------------
            PlotResults()
            '----------------------
        Else
            '----------------------
            LoadAndShowChart()
            '----------------------------
            AppState.ekz(60) = "" ' used to reset the value and avoid a OK value at the end of TAD
        End If

        ' The cursor goes back to default after whichever chart path ran; ReadMode 75 loads a
        ' stored chart instead of plotting.
        System.Windows.Forms.Cursor.Current = Cursors.Default

        ' ViewMode 1 is only recorded when a chart path has run.
        AppState.ViewMode = 1
    End Sub

    ''' <summary>
    ''' Draws the secondary chart unless the legend and marker choices match, and then sets ViewMode
    ''' 2.
    ''' </summary>
    Private Sub CheckForChanges()


        ' The cursor is reset on both the early exit and the normal path.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' Values are trimmed before comparing, so " 2" and "2" count as the same choice and no
        ' chart is drawn.
        If Trim(LegendComboBox.Text) = Trim(MarkerComboBox.Text) Then
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Exit Sub
        End If

        '--------------
        BuildGraph()
        '--------------
        SecondaryChart.Visible = True
        ' The secondary chart is shown and refreshed after BuildGraph has filled it.
        SecondaryChart.Refresh()

        System.Windows.Forms.Cursor.Current = Cursors.Default

        ' ViewMode stays at its previous value when the early exit above is taken.
        AppState.ViewMode = 2
    End Sub
End Class
