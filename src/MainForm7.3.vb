' Arranges and resets a form whose panels switch between two layouts and three analysis modes,
' backed by named tables reached through AppState. LayoutControls repositions controls on every
' resize and picks the arrangement from AppState.CompactLayout. HandleModeChange reacts to the
' three mode menu items: it calls ReloadSelection, which may drop the working tables and reset the
' controls, and in co-occurrence mode it also calls PopulateItems, which rebuilds a variables
' table and fills the list. The methods share flags. UiReady is cleared while ReloadSelection
' works, so resize and mode events return early. ReadMode and ResetCode hold sentinel values that
' one call sets and a later call reads and resets to 0.
Partial Friend NotInheritable Class MainForm7
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resize handler that places every panel and button for the current width and height, using
    ''' either the compact or the full arrangement.
    ''' </summary>
    Private Sub LayoutControls(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    Me.Resize

        ' These two positions are set before the UiReady guard, so they follow the form's size
        ' even while ReloadSelection is running and the rest of the layout is skipped.
        Me.FooterPanel.Top = Me.ContextControl.Height - 10
        Me.ButtonsPanel.Top = Me.ContextControl.Height - 20

        If AppState.UiReady = False Then Return

        ' Both bounds are strict. A width of 800 hides and clears the search bar, but a width of
        ' exactly 1300 or 500 leaves it alone.
        If Me.Width > 500 And Me.Width < 1300 Then
            Me.SearchBar.Height = 20
            Me.SearchToolBox.TextBox.Text = String.Empty
            Me.SearchBar.Visible = False
        End If

        If AppState.CompactLayout = False Then
            Me.ButtonsPanel.Visible = False
            Me.StopListPicture.Visible = False
            Me.StopListLabel.Visible = False
        Else
            Me.FooterPanel.Visible = False
            Me.SaveButton.Visible = False
            Me.CloseButton.Visible = False
            Me.VariablesComboBox.Visible = False
        End If

        ' This button placement holds in compact mode. In the full layout both buttons are placed
        ' again below, after RightPanel has its new height.
        Me.SaveButton.Top = Me.RightPanel.Top + Me.RightPanel.Height + 10
        Me.CloseButton.Top = Me.SaveButton.Top + Me.SaveButton.Height + 5

        If AppState.CompactLayout = False Then
            Me.HeaderPanel.Top = Me.FooterPanel.Top + Me.FooterPanel.Height
            Me.VariablesComboBox.Top = Me.HeaderPanel.Top
            Me.RightPanel.Top = Me.VariablesComboBox.Top + Me.VariablesComboBox.Height
            ' The right panel fills what is left after the footer, the context control and three
            ' results-view heights. For example, 800 - 40 - 100 - 3*50 gives 510, and LeftPanel
            ' then gets 530.
            Me.RightPanel.Height = Me.Height - Me.FooterPanel.Height - Me.ContextControl.Height - (Me.ResultsView.Height * 3)
            Me.LeftPanel.Height = Me.RightPanel.Height + 20
            ' LeftPanel's width is the form width minus RightPanel's width minus 250. A 1000-wide
            ' form with a 230-wide right panel gives 520.
            Me.LeftPanel.Width = Me.Width - Me.RightPanel.Width - 250
            Me.SaveButton.Top = Me.RightPanel.Top + Me.RightPanel.Height
            Me.CloseButton.Top = Me.SaveButton.Top + Me.SaveButton.Height + 2
            Me.ButtonsPanel.Visible = False
            Me.LeftPanel.Top = Me.HeaderPanel.Top
            Me.ResultsView.Top = Me.SaveButton.Top
            Me.ResultsView.Left = Me.LeftPanel.Left

        Else
            ' In compact mode the right panel starts at the form height minus 250, so 800 gives
            ' 550 and LeftPanel gets 570. RightPanel is later raised to LeftPanel's height, so
            ' both end at 570.
            Me.RightPanel.Height = Me.Height - 250
            Me.LeftPanel.Height = Me.RightPanel.Height + 20
            ' This reads RightPanel.Width before it is set to 230 a few lines down. On the first
            ' compact resize the result therefore uses the earlier width.
            Me.LeftPanel.Width = Me.Width - Me.RightPanel.Width - 250
            Me.HeaderPanel.Top = Me.ButtonsPanel.Top + Me.ButtonsPanel.Height - 10
            Me.LeftPanel.Top = Me.HeaderPanel.Top
            Me.RightPanel.Top = Me.HeaderPanel.Top
            Me.LeftPanel.Visible = True
            Me.HeaderPanel.Visible = False
            Me.RightPanel.Width = 230
            Me.ButtonsPanel.Left = 10
            Me.ButtonsPanel.Visible = True
            ' The stop-list label and picture stack down the column to the right of ItemsList, and
            ' ResultsView is placed under the picture. These lines must stay in this order,
            ' because each position is computed from the one before.
            Me.StopListLabel.Top = Me.LeftPanel.Top
            Me.StopListLabel.Left = Me.ItemsList.Left + Me.ItemsList.Width + 16
            Me.StopListLabel.Height = Me.ItemsList.Height
            Me.StopListLabel.Visible = True
            Me.StopListPicture.Left = Me.StopListLabel.Left
            Me.StopListPicture.Top = Me.StopListLabel.Top + Me.StopListLabel.Height + 5
            Me.StopListPicture.Visible = True
            Me.ResultsView.Top = Me.StopListPicture.Top + Me.StopListPicture.Height + 5
            Me.ResultsView.Left = Me.RightPanel.Left
            Me.ResultsView.Visible = True
            Me.RightPanel.Height = Me.LeftPanel.Height
            Me.ResetButton.Enabled = True
        End If

        Me.NameTextBox.Text = UCase(AppState.ResultText)
        Me.NameTextBox.Width = Me.Width

        If AppState.CompactLayout = False Then
            Me.NameTextBox.Top = Me.ResultsView.Top + Me.ResultsView.Height + 5
        Else
            Me.NameTextBox.Top = Me.ResultsView.Top + Me.ResultsView.Height
            ' In compact mode LeftPanel is moved right of the stop-list label, which was itself
            ' placed from ItemsList's right edge above.
            Me.LeftPanel.Left = Me.StopListLabel.Left + Me.StopListLabel.Width + 5
        End If
    End Sub

    ''' <summary>
    ''' Sorts ItemsList by the clicked column. First it removes a two-character marker from every
    ''' other header, so only the clicked column keeps one after ColumnLoader.SortItems runs.
    ''' </summary>
    Private Sub SortByColumn(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ItemsList.ColumnClick

        Dim clicked As ColumnHeader = Me.ItemsList.Columns(e.Column)
        Dim sorter As ColumnLoader = New ColumnLoader
        Dim ordina As ColumnHeader = Me.ItemsList.Columns.Item(e.Column)
        Dim n As Short

        For n = 0 To Me.ItemsList.Columns.Count - 1

            ' The clicked column is skipped, so ColumnLoader sees its current header text when it
            ' decides the sort order.
            If ordina.Index <> n Then

                ' Only a header whose first two characters equal one of the two string-table
                ' entries is changed. A header shorter than two characters cannot match, so the
                ' Len - 2 below stays non-negative.
                If Strings.Left(Me.ItemsList.Columns(n).Text, 2) = StringTable2.GetText(858447806) _
                Or Strings.Left(Me.ItemsList.Columns(n).Text, 2) = StringTable2.GetText(858464935) Then

                    ' This keeps everything after the first two characters. A 7-character header
                    ' becomes its last 5.
                    Me.ItemsList.Columns(n).Text = Strings.Right(Me.ItemsList.Columns(n).Text, (Len(Me.ItemsList.Columns(n).Text) - 2))

                End If

            End If

        Next

        sorter.SortItems(Me.ItemsList, sender, e, ordina)

    End Sub

    ''' <summary>
    ''' Handles clicks on all three mode menu items. After the guards, it resets shared controls
    ''' through ReloadSelection and then configures the form for whichever item is checked.
    ''' </summary>
    Private Sub HandleModeChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles SingleWordsMenuItem.Click, CoOccurrenceMenuItem.Click, ContextWordsMenuItem.Click

        If AppState.UiReady = False Then Exit Sub
        ' A LastKey of 112 is consumed here: it is reset to 0 and this one click is ignored.
        If AppState.LastKey = 112 Then AppState.LastKey = 0 : Exit Sub
        If AppState.UiReady = False Then Exit Sub
        ' ReloadSelection leaves ReadMode at 1144 after clearing, so a click that arrives in that
        ' state does nothing here. ReloadSelection reads that value itself and resets it on its
        ' next call.
        If AppState.ReadMode = 1144 Then Exit Sub

        ' Runs before any mode branch, so every mode starts from the cleared controls and dropped
        ' tables that ReloadSelection produces when it goes ahead.
        ReloadSelection()
        Me.DisabledRadio.Checked = True
        Me.EnabledRadio.Enabled = False
        Me.DisabledRadio.Enabled = False
        Me.NextButton.Enabled = False

        Me.VariablesComboBox.Items.Clear()
        Me.VariablesComboBox.Refresh()

        If Me.SingleWordsMenuItem.Checked = True Then
            AppState.ReadMode = 0
            Me.PreviewButton.Enabled = True
            Me.PreviewButton.Text = UCase(AppState.Messages(1516))
            Me.NeighborLemmaMenuItem.Enabled = False
            Me.ComputeDataMenuItem.Enabled = False
            Me.UndoButton.Enabled = False
            Me.PreviousButton.Enabled = False
            Me.ReplaceTextBox.Text = String.Empty
            Me.SaveButton.Enabled = False
            Me.ReplaceTextBox.Enabled = False
            Me.ItemsList.Enabled = False
            Me.CloseButton.Enabled = False
            Me.TokensComboBox.Enabled = False
            Me.RefreshButton.Enabled = False
            Me.VariablesComboBox.Enabled = False
            Me.ResetButton.Enabled = False
        End If

        If Me.CoOccurrenceMenuItem.Checked = True Then
            ' ReloadSelection ends with ReadMode 745 when the answer to its step message was not
            ' Yes. The value is reset here, and the switch to co-occurrence is abandoned.
            If AppState.ReadMode = 745 Then AppState.ReadMode = 0 : Exit Sub
            AppState.ReadMode = 0
            Me.PreviewButton.Enabled = True
            Me.PreviewButton.Text = UCase(AppState.Messages(1412)) & StringTable2.GetText(858397869) & UCase(AppState.Messages(1134))
            Me.NeighborLemmaMenuItem.Enabled = False
            Me.ComputeDataMenuItem.Enabled = False
            Me.UndoButton.Enabled = False
            Me.PreviousButton.Enabled = False
            Me.ReplaceTextBox.Text = String.Empty
            Me.SaveButton.Enabled = False
            Me.ReplaceTextBox.Enabled = False
            Me.ItemsList.Enabled = True
            Me.CloseButton.Enabled = True
            Me.TokensComboBox.Enabled = False
            Me.RefreshButton.Enabled = False
            Me.VariablesComboBox.Enabled = False
            Me.TokensComboBox.Visible = False
            Me.ResetButton.Enabled = False
            ' This second ReloadSelection call repeats the reset. The table name whose existence
            ' gates its clearing block is among the names the first call passed to DropTable.
            ReloadSelection()

            If AppState.ReadMode = 745 Then AppState.ReadMode = 0 : Exit Sub
            ' 8754 is set below, just before the programmatic SingleWordsMenuItem click. A
            ' re-entry that reaches this point with that value resets it and stops.
            If AppState.ReadMode = 8754 Then AppState.ReadMode = 0 : Exit Sub
            AppState.ReadMode = 0

            Dim oki As Short = 0
            Dim aki As String
            aki = StringTable2.GetText(858425178)
            ' The input dialog opens only when this table exists. Otherwise the user sees message
            ' 571 and the form falls back to single-words mode.
            If AppState.TableExists(aki) = True Then oki = 1
            If oki = 1 Then

                Me.TokensComboBox.Visible = True
                Dim frm2 As InputForm = New InputForm
                frm2.ShowDialog()

            Else
                MsgBox(AppState.Messages(571), , Nothing)
                Me.SingleWordsMenuItem.PerformClick()
                Exit Sub
            End If

            ' An empty Selections(2) after the dialog means nothing was chosen. The form returns
            ' to single-words mode, and ItemsList and TokensComboBox stay usable.
            If AppState.Selections(2) = String.Empty Then

                AppState.ReadMode = 8754
                Me.SingleWordsMenuItem.PerformClick()
                Me.ItemsList.Enabled = True
                Me.TokensComboBox.Visible = True

            Else

                _dialogResult = MsgBox(AppState.Messages(301) & StringTable2.GetText(858402043) _
                & UCase(AppState.Messages(1228)) & StringTable2.GetText(858397869) & AppState.Selections(2) _
                & StringTable2.GetText(858635526), _
                MsgBoxStyle.Question + MsgBoxStyle.YesNo)

                ' MsgBox returns MsgBoxResult, where 6 is Yes. Any other answer disables
                ' WordFreqPanel, reverts to single-words mode and clears the selection.
                If _dialogResult <> 6 Then

                    CType(Me.WordFreqPanel, Control).Enabled = False
                    Me.SingleWordsMenuItem.PerformClick()
                    AppState.Selections(2) = String.Empty
                    Me.ItemsList.Enabled = True
                    Exit Sub
                End If

                ' The chosen selection is stored in _accountName before PopulateItems reads
                ' Selections(2) to build its queries.
                _accountName = AppState.Selections(2)
                CType(Me.WordFreqPanel, Control).Enabled = True
                PopulateItems()
                Me.PrintButton.Enabled = True

            End If

        Else

            If Me.ContextWordsMenuItem.Checked = True Then
                AppState.ReadMode = 0
                Me.PreviewButton.Enabled = True
                Me.PreviewButton.Text = UCase(AppState.Messages(1518))
                Me.NeighborLemmaMenuItem.Enabled = False
                Me.PrintButton.Enabled = True
                Me.ComputeDataMenuItem.Enabled = False
                Me.UndoButton.Enabled = False
                Me.PreviousButton.Enabled = False
                Me.SaveButton.Enabled = False
                Me.ReplaceTextBox.Visible = True
                Me.ReplaceTextBox.Enabled = True
                Me.ItemsList.Enabled = True
                Me.CloseButton.Enabled = True
                Me.TokensComboBox.Enabled = False
                Me.RefreshButton.Enabled = False
                Me.VariablesComboBox.Enabled = False
                Me.TokensComboBox.Visible = False
                Me.ResetButton.Enabled = False
                AppState.ContextActive = False
            End If

            ' In context mode ReloadSelection has already run at the top, so it is called again
            ' only for the other modes.
            If Me.ContextWordsMenuItem.Checked = False Then ReloadSelection()

            If AppState.ReadMode = 745 Then AppState.ReadMode = 0

        End If
    End Sub

    ''' <summary>
    ''' Resets the working state when a particular table exists and the step message is answered
    ''' with Yes. It then prepares mode-specific state. UiReady is restored to True on each of its
    ''' exit paths.
    ''' </summary>
    Private Sub ReloadSelection()

        ' Clearing UiReady makes LayoutControls and HandleModeChange return early while tables and
        ' controls are changing.
        AppState.UiReady = False

        ' ResetCode 41, set below in context mode or on refusal, makes the next call return at
        ' once and resets the code. That way one following call is skipped.
        If AppState.ResetCode = 41 Then AppState.ResetCode = 0 : AppState.UiReady = True : Exit Sub
        If AppState.ReadMode = 1144 Then AppState.ReadMode = 0 : AppState.UiReady = True : Exit Sub

        Me.VariablesComboBox.DropDownStyle = ComboBoxStyle.DropDownList

        Dim sss As Short = 0
        Dim aj As String = StringTable2.GetText(858435292)
        Dim lst As String
        If AppState.TableExists(aj) = True Then sss = 1
        If sss = 1 Then

            ShowStepMessage(10)
            ' _dialogResult is compared with 6, MsgBoxResult.Yes. Any other value records refusal
            ' codes and re-checks the menu item that matches _minSteps.
            If _dialogResult <> 6 Then

                AppState.ResetCode = 41
                AppState.ReadMode = 1144
                ' _minSteps 0 or 1 maps to single words, 2 to context words and 3 to
                ' co-occurrence. PopulateItems sets 3, so refusing after a co-occurrence load
                ' keeps that item checked.
                If _minSteps = 0 Then Me.SingleWordsMenuItem.Checked = True
                If _minSteps = 1 Then Me.SingleWordsMenuItem.Checked = True
                If _minSteps = 2 Then Me.ContextWordsMenuItem.Checked = True
                If _minSteps = 3 Then Me.CoOccurrenceMenuItem.Checked = True
                ' The final ReadMode here is 745, which HandleModeChange reads and resets to 0 to
                ' stop its current branch.
                AppState.ReadMode = 745 : AppState.UiReady = True
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor
            Me.ViewTabControl.SelectedIndex = 0
            ToggleTabRenderer(Me.ViewTabControl, New System.EventArgs)
            AppState.GridLoaded = False
            CType(Me.WordFreqPanel, Control).Enabled = False
            CType(Me.WordFreqPanel, Control).Enabled = False

            Me.ItemsList.Items.Clear()
            Me.ItemsList.Columns.Clear()
            Me.ReplaceTextBox.Text = String.Empty
            ' Drops twenty tables by name. The first fourteen are the same names, in the same
            ' order, that PopulateItems drops.
            lst = StringTable2.GetText(858435081)
            AppState.DropTable(lst)
            lst = StringTable2.GetText(858435303)
            AppState.DropTable(lst)
            lst = StringTable2.GetText(858435327)
            AppState.DropTable(lst)
            lst = StringTable2.GetText(858435273)
            AppState.DropTable(lst)
            lst = StringTable2.GetText(858435292)
            AppState.DropTable(lst)
            lst = StringTable2.GetText(858435247)
            AppState.DropTable(lst)
            lst = StringTable2.GetText(858435256)
            AppState.DropTable(lst)
            lst = StringTable2.GetText(858406747)
            AppState.DropTable(lst)
            lst = StringTable2.GetText(858435212)
            AppState.DropTable(lst)
            lst = StringTable2.GetText(858431841)
            AppState.DropTable(lst)
            lst = StringTable2.GetText(858431865)
            AppState.DropTable(lst)
            lst = StringTable2.GetText(858431817)
            AppState.DropTable(lst)
            lst = StringTable2.GetText(858431776)
            AppState.DropTable(lst)
            lst = StringTable2.GetText(858431807)
            AppState.DropTable(lst)
            lst = StringTable2.GetText(858377844)
            AppState.DropTable(lst)
            lst = StringTable2.GetText(858388616)
            AppState.DropTable(lst)
            lst = StringTable2.GetText(858425307)
            AppState.DropTable(lst)
            lst = StringTable2.GetText(858624273)
            AppState.DropTable(lst)
            lst = StringTable2.GetText(858429116)
            AppState.DropTable(lst)
            lst = StringTable2.GetText(858435051)
            AppState.DropTable(lst)

            Me.UnitMenuItem.Enabled = False
            Me.NeighborLemmaMenuItem.Enabled = False
            Me.PreviousButton.Enabled = False
            Me.ComputeDataMenuItem.Enabled = False
            Me.UndoButton.Enabled = False
            Me.SaveButton.Enabled = False
            Me.VocabularyMenuItem.Enabled = False
            Me.CategoriesMenuItem.Enabled = False
            Me.TimeMenuItem.Enabled = False
            Me.ExportButton.Enabled = False
            Me.StartButton.Enabled = False
            Me.StopButton.Enabled = False
            Me.LanguageComboBox.Enabled = False
            Me.RefreshButton.Enabled = False
            Me.RemoveButton.Enabled = False
            Me.MoveDownButton.Enabled = False
            Me.EnabledRadio.Enabled = False
            Me.DisabledRadio.Enabled = False
            Me.DisabledRadio.Checked = True
            Me.NextButton.Enabled = False
            Me.VariablesComboBox.Items.Clear()
            Me.PreviewButton.Enabled = True
            AppState.FilterIndex = 0
            Me.GenderPicture.Visible = False
            Me.GenderLabel.Visible = False
            Me.InfoLabel.Text = String.Empty
            Dim klm As Integer
            ' Only slots 1 to 50 of _buffer are cleared. Slot 0 keeps its value.
            For klm = 1 To 50

                _buffer(klm) = String.Empty

            Next klm
            _groupCount = 0
            _groupIndex = 0
            Me.TokensComboBox.DataSource = Nothing
            Me.TokensComboBox.Refresh()
            Me.CValueComboBox.DataSource = Nothing
            Me.CValueComboBox.Refresh()
            Me.VariablesListBox.DataSource = Nothing
            Me.VariablesListBox.Refresh()

            Call RefreshListView()
            ' Leaving ReadMode at 1144 makes the next HandleModeChange click return early, or the
            ' next ReloadSelection call reset it and return.
            AppState.ReadMode = 1144
            Cursor.Current = Cursors.Default

        End If

        ' For any mode other than single words, the stored statement runs only when this table is
        ' absent, so an existing table is left unchanged.
        If Me.SingleWordsMenuItem.Checked = False Then

            sss = 0
            Dim aji As String = StringTable2.GetText(858431817)
            If AppState.TableExists(aji) = True Then sss = 1
            If sss = 0 Then
                AppState.ProbePath = StringTable2.GetText(858513106)
                AppState.ExecuteSql(AppState.ProbePath)

            End If
        End If

        If Me.ContextWordsMenuItem.Checked = True Then

            Me.TokensComboBox.Visible = False
            Me.ReplaceTextBox.Visible = True
            Me.ReplaceTextBox.Enabled = True
            Me.ReplaceTextBox.BackColor = Color.FromArgb(255, 255, 224)
            MsgBox(AppState.Messages(1501) & StringTable2.GetText(858410043) & AppState.Messages(1510) & StringTable2.GetText(858635535) & AppState.Messages(1502) & StringTable2.GetText(858393109), MsgBoxStyle.OkOnly, Nothing)
            ' After the context-mode prompt, ResetCode 41 makes the next ReloadSelection call
            ' return immediately without clearing.
            AppState.ResetCode = 41

        End If

        AppState.UiReady = True
    End Sub

    ''' <summary>
    ''' Rebuilds the co-occurrence data for Selections(2). It runs the stored statements, writes one
    ''' numbered row per result into a three-column table saved under a fixed name, fills
    ''' VariablesComboBox, and then loads the grid and list view.
    ''' </summary>
    Private Sub PopulateItems()

        Cursor.Current = Cursors.WaitCursor

        Dim lst As String

        lst = StringTable2.GetText(858435081)
        AppState.DropTable(lst)

        lst = StringTable2.GetText(858435303)
        AppState.DropTable(lst)

        lst = StringTable2.GetText(858435327)
        AppState.DropTable(lst)

        lst = StringTable2.GetText(858435273)
        AppState.DropTable(lst)

        lst = StringTable2.GetText(858435292)
        AppState.DropTable(lst)

        lst = StringTable2.GetText(858435247)
        AppState.DropTable(lst)

        lst = StringTable2.GetText(858435256)
        AppState.DropTable(lst)

        lst = StringTable2.GetText(858406747)
        AppState.DropTable(lst)

        lst = StringTable2.GetText(858435212)
        AppState.DropTable(lst)

        lst = StringTable2.GetText(858431841)
        AppState.DropTable(lst)

        lst = StringTable2.GetText(858431865)
        AppState.DropTable(lst)

        lst = StringTable2.GetText(858431817)
        AppState.DropTable(lst)

        lst = StringTable2.GetText(858431776)
        AppState.DropTable(lst)

        lst = StringTable2.GetText(858431807)
        AppState.DropTable(lst)

        ' Selections(0) receives the current selection before the statements below are built from
        ' Selections(2).
        AppState.Selections(0) = AppState.Selections(2)

        ' Both branches put Selections(2) in the same two places. Only the closing fragment
        ' changes, depending on whether the selection equals this string-table entry.
        If AppState.Selections(2) = StringTable2.GetText(858392990) Then
            AppState.ProbePath = StringTable2.GetText(858284942) & AppState.Selections(2) _
            & StringTable2.GetText(858635751) & AppState.Selections(2) _
            & StringTable2.GetText(858635461)
        Else
            AppState.ProbePath = StringTable2.GetText(858284942) & AppState.Selections(2) _
            & StringTable2.GetText(858635751) & AppState.Selections(2) _
            & StringTable2.GetText(858635405)
        End If

        AppState.ExecuteSql(AppState.ProbePath)

        lst = StringTable2.GetText(858431817)
        ' This is the name that idp is saved under below, so the table is written fresh from the
        ' rows built in this loop.
        AppState.DropTable(lst)

        Me.VariablesComboBox.Items.Clear()

        AppState.ProbePath = StringTable2.GetText(858636137)
        AppState.ExecuteSql(AppState.ProbePath)

        AppState.ProbePath = StringTable2.GetText(858307234)
        ' Each row's first column supplies both the combo box entry and idp's second column, in
        ' query order.
        Dim dt As DataTable = AppState.GetTable(AppState.ProbePath)
        Dim dr As DataRow

        Dim idp As DataTable = New DataTable

        idp.Columns.Add(StringTable2.GetText(858444171))
        idp.Columns.Add(StringTable2.GetText(858392344))
        idp.Columns.Add(StringTable2.GetText(858509676))

        Dim row As Integer
        Dim id As String

        For row = 0 To dt.Rows.Count - 1

            ' Rows 0 to 8 get an extra string-table prefix before their one-based number. Row 4
            ' gets the prefix plus "5", while row 11 gives a bare "12".
            If row < 9 Then
                id = StringTable2.GetText(858418117) & Format(Trim(Str(row + 1)), String.Empty)
            Else
                id = Format(Trim(Str(row + 1)), String.Empty)
            End If

            dr = idp.NewRow
            dr(StringTable2.GetText(858444171)) = StringTable2.GetText(858482030) & id
            dr(StringTable2.GetText(858392344)) = dt.Rows(row).Item(0)
            ' Str adds a leading space for positive numbers, so the third column holds " 1", " 2"
            ' and so on, unlike the trimmed id above.
            dr(StringTable2.GetText(858509676)) = Str(row + 1)

            Me.VariablesComboBox.Items.Add(dt.Rows(row).Item(0))
            idp.Rows.Add(dr)

        Next

        lst = StringTable2.GetText(858431817)
        AppState.SaveTable(idp, lst)

        AppState.ReadMode = 1578
        ' Items(0) is read directly, so the query above is expected to return at least one row.
        Me.VariablesComboBox.Text = Me.VariablesComboBox.Items(0).ToString
        Me.VariablesComboBox.Enabled = True
        ShowStepMessage(31)

        Me.ReplaceTextBox.Visible = False
        Me.ViewTabControl.SelectedIndex = 0
        ToggleTabRenderer(Me.ViewTabControl, New System.EventArgs)

        Me.TokensComboBox.Visible = True
        Me.TypesMenuItem.Checked = True
        Me.TypesMenuItem.Enabled = True
        Me.MultiwordMenuItem.Enabled = False
        Me.InfoLabel.Text = UCase(AppState.Messages(1520)) & StringTable2.GetText(858392945) & UCase(AppState.Messages(1427))
        Me.FindTextBox.Visible = False
        ' _minSteps 3 tells ReloadSelection to re-check CoOccurrenceMenuItem if the user later
        ' declines a reset.
        _minSteps = 3
        Me.MoveDownButton.Enabled = True
        Me.CategoriesMenuItem.Enabled = True
        Me.TimeMenuItem.Enabled = True
        Me.TokensComboBox.Enabled = True
        Me.ComputeDataMenuItem.Enabled = True
        Me.PreviousButton.Enabled = False
        ' LoadGrid is called directly with ComputeDataMenuItem as the sender, followed by
        ' FillListView. The preview button is then disabled until the next mode change re-enables
        ' it.
        LoadGrid(Me.ComputeDataMenuItem, New System.EventArgs)
        FillListView()
        Me.PreviewButton.Enabled = False

        Cursor.Current = Cursors.Default
        Me.EnabledRadio.Enabled = True
        Me.DisabledRadio.Enabled = True
        Me.NextButton.Enabled = False
        Me.MoveDownButton.BackColor = Color.White

    End Sub

End Class
