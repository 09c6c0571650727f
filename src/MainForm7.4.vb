' Runs a step-by-step workflow over database tables reached through AppState: it probes record
' counts and whether tables exist, builds and shows a result grid, fills a list view of items, and
' lets the user add, remove and save profiles. AppState.ProbePath and ProbeLength work as a shared
' in/out pair; each count or scalar probe sets the path, zeroes the length, calls CountRecords or
' GetScalar, then reads the length back. The preview button leads to LoadItemsFromTable, which
' imports a CSV, fills ProfileComboBox, then calls LoadGrid and then FillListView. ConfirmButton
' prepares a new profile, and ExportCheckedItems stores the checked items as a saved group.
' Handlers toggle Enabled and BackColor on many buttons to steer which step the user can take
' next.
Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class MainForm7
    Inherits System.Windows.Forms.Form

    Friend WithEvents ResultsGrid As DataGridView
    Friend WithEvents ProfileTextBox As TextBox
    Friend WithEvents OptionRadio1 As RadioButton
    Friend WithEvents OptionRadio2 As RadioButton
    Friend WithEvents ProfileComboBox As ComboBox
    Friend WithEvents GridButton As Button
    Friend WithEvents ChartButton As Button
    Friend WithEvents TableButton As Button
    Friend WithEvents ReportButton As Button
    Friend WithEvents InfoLabel As Label
    Friend WithEvents HintLabel As Label
    ''' <summary>
    ''' When checked and ProfileTextBox has text, RemoveButton drops the last combo entry; otherwise
    ''' it reloads the selection.
    ''' </summary>
    Friend WithEvents RemoveLastCheck As CheckBox
    ''' <summary>
    ''' Turned on and gold by any ProfileTextBox text change, and turned off again after a remove,
    ''' add or export.
    ''' </summary>
    Friend WithEvents ConfirmButton As Button

    ''' <summary>
    ''' Also runs directly from LoadItemsFromTable. It probes three counts to gate ExportButton and
    ''' StartButton, then rebuilds a table through SQL, loads the query result, turns blank cells
    ''' into 0 and binds the result to ResultsGrid.
    ''' </summary>
    Private Sub LoadGrid(sender As Object, e As EventArgs) Handles GridButton.Click, ComputeDataMenuItem.Click
        AppState.StepFlag = 0
        ResultsGrid.Visible = False
        AppState.ProbePath = StringTable2.GetString(858636046)
        AppState.ProbeLength = 0
        AppState.CountRecords(AppState.ProbePath, AppState.ProbeLength)
        Dim k, keywordCount As Integer
        ' ProbeLength now holds the count written back by the first probe; the next two probes
        ' overwrite it, so it is copied out first.
        Dim profileCount As Integer = CInt(AppState.ProbeLength)
        AppState.ProbePath = StringTable2.GetString(858636236)
        AppState.ProbeLength = 0
        AppState.CountRecords(AppState.ProbePath, AppState.ProbeLength)
        keywordCount = CInt(AppState.ProbeLength)
        AppState.ProbePath = StringTable2.GetString(858636174)
        AppState.ProbeLength = 0
        AppState.CountRecords(AppState.ProbePath, AppState.ProbeLength)
        k = CInt(AppState.ProbeLength)
        Dim table As DataTable
        Dim r, c As Integer

        ' Operands use And, so all three comparisons run. For example, counts 3, 6 and 10 enable
        ' both buttons, while 3, 6 and 9 disable them, because k must reach 10 while the others
        ' must exceed 2 and 5.
        If profileCount > 2 And keywordCount > 5 And k >= 10 Then
            ExportButton.Enabled = True
            StartButton.Enabled = True
        Else
            ExportButton.Enabled = False
            StartButton.Enabled = False
        End If

        ' The same table name is dropped before the SQL runs and again after the result is loaded
        ' into memory, so it exists only during this load.
        AppState.DropTable(StringTable2.GetString(858435051))
        AppState.ProbePath = StringTable2.GetString(858635855)
        AppState.ExecuteSql(AppState.ProbePath)
        ' LoadTable reads whatever QueryText holds after BuildQuery has been given it.
        AppState.BuildQuery(AppState.QueryText, Nothing)
        table = AppState.LoadTable(AppState.QueryText)

        ' k is reused as the column index; its count was only needed for the test above. Column 0
        ' is skipped because it holds the labels. Convert.ToString returns an empty string for
        ' DBNull too, so nulls also become 0.
        For r = 0 To table.Rows.Count - 1
            For k = 1 To table.Columns.Count - 1
                If Convert.ToString(table.Rows(r)(k)) = String.Empty Then
                    table.Rows(r)(k) = 0
                End If
            Next
        Next

        AppState.DropTable(StringTable2.GetString(858435051))

        ' DataSource is cleared first because Rows.Clear throws on a data-bound DataGridView.
        ResultsGrid.DataSource = Nothing
        ResultsGrid.Rows.Clear()
        ResultsGrid.Visible = False
        ResultsGrid.DataSource = table
        ' Indexing Columns(0) means the loaded table must have at least one column.
        ResultsGrid.Columns(0).Width = 250
        For c = 1 To ResultsGrid.Columns.Count - 1
            ResultsGrid.Columns(c).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Next
        ResultsGrid.Columns(0).Frozen = True
        ' Colouring runs after binding, so the cells exist, and before the grid is shown.
        AppState.ColorizeZScoreCells(ResultsGrid)
        ResultsGrid.Visible = True
        ResultsGrid.Refresh()

        ShowStepMessage(19)

        ProfileTextBox.Visible = False
        ResultsGrid.Visible = True
        ResetButton.Enabled = True
        EnabledRadio.Enabled = True
        DisabledRadio.Enabled = True

        ' HandleRemoveClick's reload branch sets HighlightCode back to 0 and MoveDownButton back
        ' to white.
        AppState.HighlightCode = 112
        MoveDownButton.BackColor = Color.Gold
    End Sub

    ''' <summary>
    ''' ListReady is false while this runs and becomes true only at the end, so each early Exit Sub
    ''' leaves it false. With neither option radio checked, the source needs one table and at least
    ''' 5 records. Otherwise it needs another table, and the query embeds the combo text.
    ''' </summary>
    Private Sub FillListView()
        AppState.ListReady = False
        Dim item As ListViewItem
        Dim loader As ColumnLoader
        Dim withCheckBoxes As Boolean = False
        Dim columnFilter As String
        Dim found As Short

        If Not OptionRadio1.Checked And Not OptionRadio2.Checked Then
            withCheckBoxes = False
            found = 0
            If AppState.TableExists(StringTable2.GetString(858435247)) Then
                found = 1
            End If
            If found <> 1 Then Exit Sub

            AppState.ProbePath = StringTable2.GetString(858635951)
            AppState.ProbeLength = 0
            AppState.CountRecords(AppState.ProbePath, AppState.ProbeLength)
            ' For example, a count of 4 shows step message 5, resets the combo text and leaves the
            ' list untouched.
            If AppState.ProbeLength < 5 Then
                ShowStepMessage(5)
                ProfileComboBox.Text = StringTable2.GetString(858406086)
                Exit Sub
            End If
            AppState.ProbePath = StringTable2.GetString(858632469)
        Else
            withCheckBoxes = True
            found = 0
            If AppState.TableExists(StringTable2.GetString(858435292)) Then
                found = 1
            End If
            If found <> 1 Then Exit Sub

            ' ProfileComboBox.Text is concatenated directly into the query text, so the current
            ' combo text selects what gets loaded.
            AppState.ProbePath = StringTable2.GetString(858632619) & ProfileComboBox.Text & StringTable2.GetString(858632257)
        End If

        ItemsList.Clear()
        loader = New ColumnLoader()
        columnFilter = String.Empty
        loader.LoadColumns(ItemsList, AppState.ProbePath, columnFilter)

        ItemsList.Columns(0).Text = StringTable2.GetString(858412948)
        ' Widths are 70% and 20% of the list. For example, a width of 415 gives 290.5, which CInt
        ' rounds to the even 290, and 20% gives 83. Columns(1) needs the loader to have produced
        ' at least two columns.
        ItemsList.Columns(0).Width = CInt(ItemsList.Width * 70 / 100)
        ItemsList.Columns(1).Width = CInt(ItemsList.Width * 20 / 100)

        If withCheckBoxes Then
            ItemsList.CheckBoxes = True
        Else
            ItemsList.CheckBoxes = False
        End If

        ' _columnIndex is a form-level field used as the position counter. Every item is marked
        ' checked even when CheckBoxes is off, so ExportCheckedItems would count all of them.
        _columnIndex = 0
        For Each item In ItemsList.Items
            ItemsList.Items(_columnIndex).Checked = True
            ItemsList.Items(_columnIndex).ForeColor = Color.Black
            _columnIndex += 1
        Next

        ItemsList.Refresh()
        ProfileComboBox.Enabled = True
        ItemsList.Enabled = True
        CloseButton.Enabled = True
        AppState.ListReady = True
    End Sub

    ''' <summary>
    ''' Disables nearly every action control and forces DisabledRadio, then branches on
    ''' PreviewButton's caption, compared with upper-cased messages. Controls disabled here stay off
    ''' unless the chosen branch turns them back on.
    ''' </summary>
    Private Sub HandleFormStateChanged(sender As Object, e As EventArgs) Handles PreviewButton.Click
        DisabledRadio.Checked = True
        EnabledRadio.Enabled = False
        DisabledRadio.Enabled = False
        NextButton.Enabled = False
        GridButton.Enabled = False
        UndoButton.Enabled = False
        PreviousButton.Enabled = False
        NextButton.Enabled = False
        StopButton.Enabled = False
        LanguageComboBox.Enabled = False
        RemoveButton.Enabled = False
        ChartButton.Enabled = False
        TableButton.Enabled = False
        ReportButton.Enabled = False
        ExportButton.Enabled = False
        StartButton.Enabled = False

        If PreviewButton.Text = UCase(AppState.Messages(1516)) Then
            LoadItemsFromTable()
            ' LoadItemsFromTable sets this label and hides HintLabel whenever ValidationCode is
            ' not 99, which is what usually makes this test pass.
            If InfoLabel.Text <> String.Empty And Not HintLabel.Visible Then
                InfoLabel.Text = UCase(AppState.Messages(1520)) & StringTable2.GetString(858392945) & UCase(AppState.Messages(1427))
                PrintButton.Enabled = True
            End If
        ElseIf PreviewButton.Text = UCase(AppState.Messages(1412)) & StringTable2.GetString(858397869) & UCase(AppState.Messages(1134)) Then
            ' This branch and the next both call HandleModeChange with OptionRadio2 as the sender;
            ' the caption match also applies when OptionRadio2 is unchecked.
            HandleModeChange(OptionRadio2, New EventArgs())
        ElseIf OptionRadio2.Checked Then
            HandleModeChange(OptionRadio2, New EventArgs())
        End If
    End Sub

    ''' <summary>
    ''' ValidationCode is set to 1 before the import runs. A value of 99 afterwards skips the label
    ''' update, and any value other than 1 is reset to 0 and stops the load.
    ''' </summary>
    Private Sub LoadItemsFromTable()
        AppState.ValidationCode = 1
        ProfileComboBox.Items.Clear()
        DataImportModule.ImportCsvFile()
        Dim table As DataTable
        Dim i As Integer

        If AppState.ValidationCode <> 99 Then
            InfoLabel.Text = UCase(AppState.Messages(1520)) & StringTable2.GetString(858392945) & UCase(AppState.Messages(1427))
            HintLabel.Visible = False
        End If

        If AppState.ValidationCode = 1 Then
            _minSteps = 1
            _groupIndex = 0
            AppState.ProbePath = StringTable2.GetString(858307234)
            table = AppState.LoadTable(AppState.ProbePath)
            For i = 0 To table.Rows.Count - 1
                ' Only the first column of each row becomes a combo entry.
                ProfileComboBox.Items.Add(table.Rows(i)(0))
            Next
            ' Items(0) requires the loaded table to have at least one row; an empty result throws
            ' here.
            ProfileComboBox.Text = ProfileComboBox.Items(0).ToString()
            ProfileComboBox.Enabled = True
        Else
            AppState.ValidationCode = 0
            Exit Sub
        End If

        MoveDownButton.Enabled = True
        ChartButton.Enabled = True
        TableButton.Enabled = True
        GridButton.Enabled = True
        PreviousButton.Enabled = False

        ' LoadGrid runs first because it hides ProfileTextBox and resets the grid. FillListView
        ' then uses the combo text set above when it runs in checkbox mode.
        LoadGrid(GridButton, New EventArgs())
        FillListView()

        PreviewButton.Enabled = False
        Cursor.Current = Cursors.Default
        EnabledRadio.Enabled = True
        DisabledRadio.Enabled = True
        NextButton.Enabled = False
    End Sub

    Private Sub HandleRefreshClick(sender As Object, e As EventArgs) Handles RefreshButton.Click
        ' ReadMode 1578 is consumed once: that click only resets it to 0, and later clicks refill
        ' the list.
        If AppState.ReadMode = 1578 Then
            AppState.ReadMode = 0
        Else
            FillListView()
        End If
    End Sub

    Private Sub HandleRemoveClick(sender As Object, e As EventArgs) Handles RemoveButton.Click
        Dim found As Short

        If RemoveLastCheck.Checked And ProfileTextBox.Text <> String.Empty Then
            ShowStepMessage(2)
            ' Continues only when _dialogResult equals 6 after ShowStepMessage(2).
            If _dialogResult <> 6 Then Exit Sub

            ' _dialogResult is reused as the last index. For example, 4 items give 3, and an empty
            ' combo gives -1, so nothing is removed.
            _dialogResult = ProfileComboBox.Items.Count - 1
            If _dialogResult >= 0 Then
                ProfileComboBox.Items.RemoveAt(_dialogResult)
            End If
            ProfileComboBox.Text = String.Empty
            SaveButton.Enabled = False
            ' Clearing non-empty text fires TextChanged, which re-enables ConfirmButton; the next
            ' line disables it again, so this order matters.
            ProfileTextBox.Text = String.Empty
            ConfirmButton.Enabled = False
            ItemsList.Items.Clear()
            PreviewButton.Enabled = True
            AppState.ProfilePending = False
        Else
            found = 0
            If AppState.TableExists(StringTable2.GetString(858435292)) Then
                found = 1
            End If
            If found = 1 Then
                ReloadSelection()
            End If
            AppState.ListReady = True
            AppState.HighlightCode = 0
            AppState.ReadMode = 0
            MoveDownButton.BackColor = Color.White
        End If
    End Sub

    Private Sub ShowHighlightedButton(sender As Object, e As EventArgs) Handles ProfileTextBox.TextChanged
        ' This fires for text set in code as well as for typing.
        ConfirmButton.Enabled = True
        ConfirmButton.BackColor = Color.Gold
    End Sub

    ''' <summary>
    ''' ReadMode is 8 only while NormalizeText runs. The add continues only when the prepared table
    ''' exists and a scalar check reaches 20; either failure exits before the list is filled.
    ''' </summary>
    Private Sub HandleAddClick(sender As Object, e As EventArgs) Handles ConfirmButton.Click
        AppState.ReadMode = 8
        Dim lastNumber As Short
        Dim exists As Integer
        Dim found As Short
        Dim suffix As String

        DataImportModule.NormalizeText(ProfileTextBox.Text)
        AppState.ReadMode = 0

        found = 0
        If AppState.TableExists(StringTable2.GetString(858435327)) Then
            found = 1
        End If

        If found = 1 Then
            AppState.DropTable(StringTable2.GetString(858435247))
            AppState.DropTable(StringTable2.GetString(858632203))
            AppState.DropTable(StringTable2.GetString(858632213))
            AppState.DropTable(StringTable2.GetString(858632421))
            AppState.ProbePath = StringTable2.GetString(858632439)
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(858633010)
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(858632808)
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(858632740)
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(858632914)
            AppState.ExecuteSql(AppState.ProbePath)
            ' The three intermediate tables are dropped before and after the SQL batch, so none
            ' survive into the next add.
            AppState.DropTable(StringTable2.GetString(858632203))
            AppState.DropTable(StringTable2.GetString(858632213))
            AppState.DropTable(StringTable2.GetString(858632421))

            AppState.ProbePath = StringTable2.GetString(858780187)
            AppState.ProbeLength = 0
            AppState.GetScalar(AppState.ProbePath, AppState.ProbeLength)
            ' For example, a value of 19 shows step message 3 and drops both tables, so a later
            ' attempt must prepare again.
            If AppState.ProbeLength < 20 Then
                ShowStepMessage(3)
                AppState.DropTable(StringTable2.GetString(858435327))
                AppState.DropTable(StringTable2.GetString(858435247))
                Exit Sub
            End If
        Else
            Exit Sub
        End If

        FillListView()
        AppState.ProfilePending = True

        exists = 0
        If AppState.TableExists(StringTable2.GetString(858431817)) Then
            exists = 1
        End If

        If exists = 1 Then
            AppState.ReadMode = 315
            AppState.ProbePath = StringTable2.GetString(858633509)
            AppState.ProbeLength = 0
            AppState.GetScalar(AppState.ProbePath, AppState.ProbeLength)
            ' CShort throws an OverflowException if the scalar exceeds 32767.
            lastNumber = CShort(AppState.ProbeLength)
            suffix = Nothing
            ' Numbers below 10 get a prefix string in front; for example, a last number of 4 gives
            ' the prefix followed by 5, and 11 gives 12. Str puts a leading space before positive
            ' numbers, which Trim removes.
            If lastNumber + 1 < 10 Then
                suffix = StringTable2.GetString(858418117) & Format(Trim(Str(lastNumber + 1)), String.Empty)
            Else
                suffix = Format(Trim(Str(lastNumber + 1)), String.Empty)
            End If
            ProfileComboBox.Items.Add(StringTable2.GetString(858482030) & suffix)
            ProfileComboBox.Text = StringTable2.GetString(858482030) & suffix
        End If

        ShowStepMessage(4)

        ConfirmButton.Enabled = False
        SaveButton.Enabled = True
        HelpButton.Enabled = True
        InfoLabel.Text = UCase(AppState.Messages(1520)) & StringTable2.GetString(858392945) & UCase(AppState.Messages(1427))
        HintLabel.Visible = False
        SaveButton.BackColor = Color.Gold
        ConfirmButton.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Needs at least 5 checked items and a confirmation. It builds a text signature of the new
    ''' group and rejects it if it matches an earlier group. Otherwise it saves the checked items,
    ''' resets the UI and registers the next profile name through SQL.
    ''' </summary>
    Private Sub ExportCheckedItems(sender As Object, e As EventArgs)
        Dim lastNumber As Short
        Dim table As DataTable
        Dim n As Integer
        Dim item As ListViewItem
        Dim index As Integer = 0
        n = 0
        Dim suffix As String
        Dim nextNumber As Integer
        Dim profileName, tableName As String
        Dim lastIndex As Short
        Dim source As DataTable
        Dim newRow As DataRow
        Dim sourceRow As DataRow

        ' index follows the For Each position, so Items(index) is the same item as item.
        For Each item In ItemsList.Items
            If ItemsList.Items(index).Checked Then
                n += 1
            End If
            index += 1
        Next

        If n < 5 Then
            ShowStepMessage(5)
        Else
            ShowStepMessage(6)
            If _dialogResult <> 6 Then Exit Sub

            AppState.ReadMode = 315
            _minSteps = 2
            AppState.ProfilePending = False
            ' The new group takes the next _buffer slot, and _groupCount goes down by one for each
            ' group saved.
            _groupCount -= 1S
            _groupIndex += 1S

            AppState.ProbePath = StringTable2.GetString(858633489)
            source = AppState.LoadTable(AppState.ProbePath)
            _buffer(_groupIndex) = String.Empty
            For n = 0 To source.Rows.Count - 1
                sourceRow = source.Rows(n)
                Dim args As Object() = New Object() {sourceRow(0)}
                Dim copyBack As Boolean() = New Boolean() {True}
                ' Calls a Strings-module function chosen by name at run time on the first column.
                ' The copyBack flag lets a ByRef parameter write its value back into the row.
                Dim value As Object = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), args, Nothing, Nothing, copyBack)
                If copyBack(0) Then
                    sourceRow(0) = args(0)
                End If
                ' The signature joins each row's converted value, Str of column 1 and a separator,
                ' in row order, so the same rows in a different order give a different string.
                _buffer(_groupIndex) = _buffer(_groupIndex) & value & Str(source.Rows(n)(1)) & StringTable2.GetString(858451712)
            Next

            ' Compares every pair of stored signatures; for example, a _groupIndex of 3 checks
            ' (1,2), (1,3) and (2,3). _rowIndex is a form field used as the inner loop variable.
            For n = 1 To _groupIndex
                For _rowIndex = n + 1 To _groupIndex
                    If _buffer(n) = _buffer(_rowIndex) Then
                        ' A UnitIndex outside 1 to 4 shows no message, but the rollback below
                        ' still runs.
                        Select Case AppState.UnitIndex
                            Case 1
                                MsgBox(StringTable2.GetString(858633719) & Str(n) & StringTable2.GetString(858633686) & Str(_rowIndex) & StringTable2.GetString(858633638))
                            Case 2
                                MsgBox(StringTable2.GetString(858633625) & Str(n) & StringTable2.GetString(858633686) & Str(_rowIndex) & StringTable2.GetString(858633333))
                            Case 3
                                MsgBox(StringTable2.GetString(858633271) & Str(n) & StringTable2.GetString(858633686) & Str(_rowIndex) & StringTable2.GetString(858633240))
                            Case 4
                                MsgBox(StringTable2.GetString(858633435) & Str(n) & StringTable2.GetString(858633686) & Str(_rowIndex) & StringTable2.GetString(858633401))
                        End Select

                        ' Whichever pair matched, the rollback clears only the newest slot and
                        ' steps _groupIndex back.
                        _buffer(_groupIndex) = String.Empty
                        _groupIndex -= 1S
                        lastIndex = CShort(ProfileComboBox.Items.Count - 1)
                        ' The test lastIndex > 0 means the first combo entry is never removed on
                        ' this path.
                        If lastIndex > 0 Then
                            ProfileComboBox.Items.RemoveAt(lastIndex)
                        End If
                        ProfileComboBox.Text = String.Empty
                        ' The ConfirmButton line below runs after the text clears, so the button
                        ' ends up disabled despite TextChanged.
                        ProfileTextBox.Text = String.Empty
                        ItemsList.Items.Clear()
                        ItemsList.Refresh()
                        ConfirmButton.Enabled = False
                        SaveButton.Enabled = False
                        PreviewButton.Enabled = True
                        Exit Sub
                    End If
                Next
            Next

            lastIndex = 0
            If AppState.TableExists(StringTable2.GetString(858435292)) Then
                lastIndex = 1
            End If
            ' The target table is created by SQL only when it does not exist yet; an existing
            ' table is reused.
            If lastIndex = 0 Then
                AppState.ProbePath = StringTable2.GetString(858512947)
                AppState.ExecuteSql(AppState.ProbePath)
            End If

            ' Each saved row holds the profile name from the combo, the item text and its first
            ' subitem, so every item needs at least one subitem.
            table = New DataTable()
            table.Columns.Add(StringTable2.GetString(858513094))
            table.Columns.Add(StringTable2.GetString(858475724))
            table.Columns.Add(StringTable2.GetString(858456159))

            index = 0
            For Each item In ItemsList.Items
                If ItemsList.Items(index).Checked Then
                    newRow = table.NewRow()
                    newRow(StringTable2.GetString(858513094)) = ProfileComboBox.Text
                    newRow(StringTable2.GetString(858475724)) = item.Text
                    newRow(StringTable2.GetString(858456159)) = item.SubItems(1).Text
                    table.Rows.Add(newRow)
                End If
                index += 1
            Next

            tableName = StringTable2.GetString(858435292)
            AppState.SaveTable(table, tableName)

            ProfileTextBox.Text = String.Empty
            ConfirmButton.Enabled = False
            ItemsList.Items.Clear()
            ItemsList.Refresh()
            ItemsList.Columns.Clear()
            SaveButton.Enabled = False

            AppState.ProbePath = StringTable2.GetString(858636046)
            AppState.ProbeLength = 0
            AppState.CountRecords(AppState.ProbePath, AppState.ProbeLength)
            ' When the stored count reaches ProfileTotal, preview is turned off. Otherwise the
            ' label shows the next number; for example, 2 saved profiles display 3.
            If AppState.ProbeLength = AppState.ProfileTotal Then
                ShowStepMessage(7)
                PreviewButton.Enabled = False
            Else
                InfoLabel.Text = UCase(AppState.Messages(1514)) & StringTable2.GetString(858451308) & Str(AppState.ProbeLength + 1L)
                InfoLabel.Refresh()
                ShowStepMessage(8)
                PreviewButton.Enabled = True
            End If

            AppState.ProbePath = StringTable2.GetString(858634101)
            AppState.ProbeLength = 0
            AppState.CountRecords(AppState.ProbePath, AppState.ProbeLength)
            lastNumber = CShort(AppState.ProbeLength)
            suffix = Nothing
            If lastNumber + 1 < 10 Then
                suffix = StringTable2.GetString(858418117) & Format(Trim(Str(lastNumber + 1)), String.Empty)
            Else
                suffix = Format(Trim(Str(lastNumber + 1)), String.Empty)
            End If

            ' nextNumber equals the numeric part used in the suffix, but without the prefix used
            ' for numbers below 10.
            nextNumber = lastNumber + 1
            profileName = StringTable2.GetString(858482030) & suffix
            AppState.ProbePath = StringTable2.GetString(858634029) & profileName & StringTable2.GetString(858634230) & profileName & StringTable2.GetString(858301154) & CStr(nextNumber) & StringTable2.GetString(858397353)
            AppState.ExecuteSql(AppState.ProbePath)

            ProfileComboBox.Text = String.Empty
            ' Requires that the new number is at least 2, so the extra buttons turn on once the
            ' second profile onward is registered.
            If lastNumber + 1 >= 2 Then
                MoveDownButton.Enabled = True
                ChartButton.Enabled = True
                TableButton.Enabled = True
                RefreshButton.Enabled = True
                GridButton.Enabled = True
                PreviousButton.Enabled = False
            End If
            SaveButton.BackColor = Color.White
        End If
    End Sub

End Class
