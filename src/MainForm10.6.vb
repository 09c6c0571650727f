' RefreshView rebuilds the form's captions and lists in the language chosen by AppState.UnitIndex,
' then picks a query text, loads its rows into EntryGrid and hands over to BuildGraph. The _labels
' array is filled first because SortCombo, TypeComboBox, CategoryCombo and ThemeComboBox are all
' built from it. AppState.ProbePath must be set before the data adapter runs. The first cell of
' the loaded grid is stored in AppState.ekz(4) before BuildGraph reads it. AppState.GridReady is
' False while the controls are rebuilt and True again once the grid is loaded.
Partial Friend NotInheritable Class MainForm10
    Inherits Form

    Private Sub RefreshView()

        FrequencyGroup.Text = AppState.Messages(1016)

        ' Subtracting one makes UnitIndex 1 pick Case 0 and 4 pick Case 3; 0, negative values and
        ' 5 or more all fall to Case Else. Case Else shares most keys with Case 0 and differs only
        ' for labels 1 and 13.
        Select Case AppState.UnitIndex - 1
            Case 0 ' italiano
                _labels(1) = UCase(StringTable2.Lookup(858427862))
                _labels(2) = UCase(StringTable2.Lookup(858427823))
                _labels(3) = UCase(StringTable2.Lookup(858427838))
                _labels(7) = UCase(StringTable2.Lookup(858427792))
                _labels(11) = UCase(StringTable2.Lookup(858427507))
                _labels(13) = UCase(StringTable2.Lookup(858427457))
                _labels(9) = UCase(StringTable2.Lookup(858427473))
                _labels(12) = UCase(StringTable2.Lookup(858427438))
                _labels(4) = UCase(StringTable2.Lookup(858427400))
            Case 1 ' inglese
                _labels(1) = UCase(StringTable2.Lookup(858427421))
                _labels(2) = UCase(StringTable2.Lookup(858427643))
                _labels(3) = UCase(StringTable2.Lookup(858427594))
                _labels(7) = UCase(StringTable2.Lookup(858427554))
                _labels(11) = UCase(StringTable2.Lookup(858427520))
                _labels(13) = UCase(StringTable2.Lookup(858427542))
                _labels(9) = UCase(StringTable2.Lookup(858428261))
                _labels(12) = UCase(StringTable2.Lookup(858428224))
                _labels(4) = UCase(StringTable2.Lookup(858428252))
            Case 2 ' francese
                _labels(1) = UCase(StringTable2.Lookup(858428218))
                _labels(2) = UCase(StringTable2.Lookup(858428177))
                _labels(3) = UCase(StringTable2.Lookup(858428392))
                _labels(7) = UCase(StringTable2.Lookup(858428355))
                _labels(11) = UCase(StringTable2.Lookup(858428320))
                _labels(13) = UCase(StringTable2.Lookup(858428343))
                _labels(9) = UCase(StringTable2.Lookup(858428296))
                _labels(12) = UCase(StringTable2.Lookup(858428004))
                _labels(4) = UCase(StringTable2.Lookup(858427972))
            Case 3 ' spagnolo
                _labels(1) = UCase(StringTable2.Lookup(858427936))
                _labels(2) = UCase(StringTable2.Lookup(858427966))
                _labels(3) = UCase(StringTable2.Lookup(858427922))
                _labels(7) = UCase(StringTable2.Lookup(858428132))
                _labels(11) = UCase(StringTable2.Lookup(858428100))
                _labels(13) = UCase(StringTable2.Lookup(858428122))
                _labels(9) = UCase(StringTable2.Lookup(858428082))
                _labels(12) = UCase(StringTable2.Lookup(858428043))
                _labels(4) = UCase(StringTable2.Lookup(858428773))
            Case Else ' altre lingue
                _labels(1) = UCase(StringTable2.Lookup(858428737))
                _labels(2) = UCase(StringTable2.Lookup(858427823))
                _labels(3) = UCase(StringTable2.Lookup(858427838))
                _labels(7) = UCase(StringTable2.Lookup(858427792))
                _labels(11) = UCase(StringTable2.Lookup(858427507))
                _labels(13) = UCase(StringTable2.Lookup(858428759))
                _labels(9) = UCase(StringTable2.Lookup(858427473))
                _labels(12) = UCase(StringTable2.Lookup(858427438))
                _labels(4) = UCase(StringTable2.Lookup(858427400))
        End Select
        ' Labels 5, 6 and 10 are the same in every language, and all three are set after the
        ' Select.
        _labels(5) = UCase(AppState.Messages(1530))
        _labels(6) = UCase(AppState.Messages(1524))
        _labels(10) = UCase(StringTable2.Lookup(858428719))

        ' Strings.Left keeps at most four characters, so a message shorter than four is taken
        ' whole.
        Dim sourceA As String = Strings.Left(AppState.Messages(796), 4)
        Dim sourceB As String = Strings.Left(AppState.Messages(890), 4)

        ' Label 15 wraps the two four-character abbreviations in three lookup pieces. It becomes
        ' the first item and the starting text of CategoryCombo, and of ThemeComboBox when
        ' DualLegend is on.
        _labels(15) = StringTable2.Lookup(858428682) + sourceA + StringTable2.Lookup(858428696) + sourceB + StringTable2.Lookup(858397353)

        ' Clearing first keeps repeated refreshes from stacking items. ButtonCaption is the only
        ' item added without UCase.
        SortCombo.Items.Clear()
        ' carica una volta per tutte le sottoliste
        SortCombo.Items.Add(UCase(_labels(1)))
        SortCombo.Items.Add(UCase(_labels(13)))
        'inserisce il file scelto dall'utente
        SortCombo.Items.Add(ButtonCaption)
        SortCombo.Items.Add(UCase(_labels(9)))

        ' indexSelected ends as 0 or 1, so the test below reduces to whether the key is marked as
        ' selected.
        Dim indexSelected As Short = 0
        Dim selectionKey As String = StringTable2.Lookup(858428896)
        If AppState.IsSelected(selectionKey) Then
            indexSelected = 1
        End If

        ' The five extra sort items appear only when RestrictedMode is 0 and the key is selected;
        ' otherwise SortCombo keeps its four base items.
        If AppState.RestrictedMode = 0 And indexSelected = 1 Then
            If SortCombo.Items.Count < 5 Then
                SortCombo.Items.Add(UCase(_labels(3)))
                SortCombo.Items.Add(UCase(_labels(12)))
                SortCombo.Items.Add(UCase(_labels(4)))
                SortCombo.Items.Add(UCase(_labels(5)))
                SortCombo.Items.Add(UCase(_labels(6)))
            End If
        End If
        ' The starting text matches the first item, so the first sort choice shows as current
        ' after every refresh.
        SortCombo.Text = UCase(_labels(1))

        ' The side legend offers only the first two sort choices, not the file caption or the
        ' later items.
        If AppState.DualLegend Then ' con le due legende attive aggiunge alla legenda LATERALE
            TypeComboBox.Items.Clear()
            TypeComboBox.Items.Add(UCase(_labels(1)))
            TypeComboBox.Items.Add(UCase(_labels(13)))
            TypeComboBox.Text = UCase(_labels(1))
        End If

        AppState.GridReady = False

        FrequencyGroup.Visible = True
        FilterOptionsGroup.Visible = False
        FilterGroup.Visible = True

        ClearButton.Visible = False

        ' When ReadMode is 91 the three controls keep their positions and these captions and
        ' tooltips are not reassigned. Otherwise the controls are stacked 27 pixels apart, at 30,
        ' 57 and 84.
        If AppState.ReadMode <> 91 Then
            FrequencyGroup.Location = New Point(3, 30)
            BrowseButton.Location = New Point(3, 57)
            SubmitButton.Location = New Point(3, 84)
            If AppState.DualLegend = False Then Text = AppState.Messages(1030)
            HelpToolTip.SetToolTip(RefreshButton2, AppState.Messages(1112))
            SubmitButton.Text = AppState.Messages(164)
            HelpToolTip.SetToolTip(CloseButton, AppState.Messages(185))
            HelpToolTip.SetToolTip(DragHandleButton, AppState.Messages(891))
            HelpToolTip.SetToolTip(MoveUpButton, StringTable2.Lookup(858405518) + AppState.Messages(1478))
            FilterGroup.Text = AppState.Messages(485)
            ContextsLabel.Text = UCase(AppState.ContextCaption)
            FilterOptionsGroup.Text = AppState.Messages(49)
        End If

        ' Only the other branch adds ekz(3) to the title, and it sets the title even when
        ' DualLegend is on.
        If AppState.ekz(1) <> StringTable2.Lookup(858428922) Then
            TitleSuffix = UCase(AppState.ProfileName)
            If AppState.DualLegend = False Then Text = AppState.Messages(1030) & StringTable2.Lookup(858405973) + UCase(AppState.Messages(324)) + StringTable2.Lookup(858405921) + UCase(TitleSuffix) + StringTable2.Lookup(858405935)
        Else
            TitleSuffix = UCase(AppState.ProfileName)
            Text = AppState.Messages(1030) & StringTable2.Lookup(858405973) + UCase(AppState.Messages(324)) + StringTable2.Lookup(858405921) + UCase(TitleSuffix) + StringTable2.Lookup(858405940) + UCase(AppState.Messages(979)) + StringTable2.Lookup(858405921) + CStr(AppState.ekz(3)) + StringTable2.Lookup(858405935)
        End If

        BrowseButton.Text = StringTable2.Lookup(858419389)
        BrowseButton.Image = ImageResources.ClusterIcon()
        BrowseButton.ImageAlign = ContentAlignment.MiddleLeft

        AddButton.Text = StringTable2.Lookup(858428869)
        ' The wait cursor covers the list building and the query; it is set back to the default
        ' after the grid is filled.
        Cursor.Current = Cursors.WaitCursor

        CategoryCombo.Items.Clear() ' l'area delle legende viene riempita dopo aver creato la lista di parole
        CategoryCombo.Items.Add(_labels(15))
        CategoryCombo.Items.Add(UCase(AppState.Messages(796)))
        CategoryCombo.Items.Add(UCase(AppState.Messages(890)))
        ' CategoryCombo gets five items, while ThemeComboBox below gets only the first four.
        CategoryCombo.Items.Add(StringTable2.Lookup(858425909))
        CategoryCombo.Items.Add(StringTable2.Lookup(858425867))
        CategoryCombo.Text = _labels(15)
        If AppState.DualLegend Then
            ThemeComboBox.Items.Clear()
            ThemeComboBox.Items.Add(_labels(15))
            ThemeComboBox.Items.Add(UCase(AppState.Messages(796)))
            ThemeComboBox.Items.Add(UCase(AppState.Messages(890)))
            ThemeComboBox.Items.Add(StringTable2.Lookup(858425909))
            ThemeComboBox.Text = _labels(15)
        End If

        ' With OwnerDrawFixed the combos do not paint their own items; each item is shown only
        ' through a DrawItem handler.
        CategoryCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        SortCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        AddButton.Text = Trim(UCase(AppState.Messages(32)))
        HelpToolTip.SetToolTip(AddButton, StringTable2.Lookup(858424385))
        SubmitButton.Enabled = False

        If AppState.AnalysisMode <> 1 Then
            SubmitButton.Enabled = False
        Else
            SubmitButton.Enabled = True
        End If

        ' This test sets the button's final state: it is enabled only when ekz(1) matches the
        ' lookup.
        If AppState.ekz(1) = StringTable2.Lookup(858428922) Then
            SubmitButton.Enabled = True
        Else
            SubmitButton.Enabled = False
        End If

        Dim tableName As String = StringTable2.Lookup(858428890)
        Dim collectionName As String = StringTable2.Lookup(858428841)
        Dim found As Boolean
        ' Three outcomes are possible. A match on ekz(1) uses the first query. With no match,
        ' AnalysisMode other than 1, SourceMode 1 and the table containing the collection, the
        ' second query is used. Every other case falls back to the first query.
        If AppState.ekz(1) = StringTable2.Lookup(858428922) Then
            AppState.ProbePath = StringTable2.Lookup(858428859)
        Else
            If AppState.AnalysisMode <> 1 And AppState.SourceMode = 1 Then
                found = AppState.TableContains(tableName, collectionName)
                If found = True Then
                    AppState.ProbePath = StringTable2.Lookup(858428478)
                Else
                    AppState.ProbePath = StringTable2.Lookup(858428859)
                End If
            Else
                AppState.ProbePath = StringTable2.Lookup(858428859)
            End If
        End If

        ' The DataSource is cleared before Rows.Clear because a DataGridView throws when rows of a
        ' bound grid are cleared.
        EntryGrid.DataSource = Nothing
        EntryGrid.Rows.Clear()
        Try
            ' ProbePath serves as the SELECT command text. Fill opens the connection itself and
            ' closes it afterwards. Only SqlException is caught, so any other failure leaves this
            ' method.
            Dim adapter As New System.Data.SqlClient.SqlDataAdapter(AppState.ProbePath, AppState.ConnectionString)
            Dim dt As New DataTable
            adapter.Fill(dt)

            ' The add button needs at least 100 rows: 99 rows disable it and 100 enable it.
            If dt.Rows.Count < 100 Then
                AddButton.Enabled = False
            Else
                AddButton.Enabled = True
            End If

            ' intestazione prima colonna
            dt.Columns(0).ColumnName = StringTable2.Lookup(858430992) + Str(dt.Rows.Count) + StringTable2.Lookup(858397353)
            ' The first column was renamed before binding, so its header shows the row count. Str
            ' puts a leading space before a positive number, so 42 rows give " 42".
            EntryGrid.DataSource = dt
        Catch ex As System.Data.SqlClient.SqlException
            ' After the message the grid stays empty and the method goes on, so the layout and
            ' BuildGraph still run.
            MessageBox.Show(ex.Message)
        End Try

        ' This runs even after a caught SQL error. It stores the first cell of the first row in
        ' ekz(4), or nothing when the grid has no row, so BuildGraph gives its message.
        If EntryGrid.Rows.Count > 0 Then AppState.ekz(4) = EntryGrid.Rows(0).Cells(0).Value.ToString Else AppState.ekz(4) = String.Empty

        ' These panels are shown only after the grid has been filled or the error has been
        ' reported.
        MainLayout.Visible = True
        HeaderPanel.Visible = True
        ContextsLabel.Visible = True
        SearchCaptionLabel.Visible = True

        AppState.GridReady = True
        Cursor.Current = Cursors.Default
        EntryGrid.Refresh()

        ' Dividing with / gives a Double that is rounded on assignment. A width of 401 gives 301
        ' and 80. A failed fill leaves the grid with no column to lay out.
        If EntryGrid.Columns.Count > 1 Then
            EntryGrid.Columns(0).Width = EntryGrid.Width * 75 / 100
            EntryGrid.Columns(1).Width = EntryGrid.Width * 20 / 100

            ' Both columns are read-only, so the grid only displays the query result and its cells
            ' cannot be edited.
            EntryGrid.Columns(0).ReadOnly = True
            EntryGrid.Columns(1).ReadOnly = True

            EntryGrid.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            EntryGrid.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End If
        EntryGrid.Cursor = Cursors.Hand

        ' The progress window is disposed only after the grid is loaded and laid out, so it stays
        ' up during the query.
        FormHost.MainWindow().ProgressWindow().Dispose() ' ferma il progress bar

        AppState.GridReady = True

        ' These values and flags are reset on every refresh, so BuildGraph starts from the same
        ' settings each time.
        AppState.ekz(11) = StringTable2.Lookup(858395886)
        AppState.ekz(7) = StringTable2.Lookup(858391784)
        AppState.FullTextQuery = False
        AppState.ContextsReserved = False

        _loadStage = 1 ' stato di default
        BuildGraph()

        ' Refresh repaints the form after BuildGraph has run, so the new grid and controls are
        ' drawn together.
        Refresh()
        AppState.GridReady = True
        Opacity = 100
    End Sub

End Class
