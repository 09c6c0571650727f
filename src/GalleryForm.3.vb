' Prepares the gallery window when it loads. It registers a chart licence and rebuilds the gallery
' items, then fills captions and tooltips from AppState.Messages and StringTable2, choosing some
' of them by AppState.UnitIndex. The lists are filled from database tables when
' AppState.HasDatabase is set, and otherwise from a probe query picked by AnalysisType. When
' ViewMode is 2, a theme list and a grid are added and RunReport runs, and a ReadMode of 1999
' makes the form close. AppState.EventsEnabled stays false for most of the setup and is set true
' again before each normal exit and each early close, except the _showTrees return.
Imports Nevron

Friend NotInheritable Partial Class GalleryForm
    Inherits Form

    ''' <summary>
    ''' The licence is set and locked before RebuildGalleryItems, so the gallery items are built
    ''' after registration. Control visibility, list contents and the final title all depend on
    ''' flags in AppState: HasDatabase, ViewMode, AnalysisType, UnitIndex and ekz(1).
    ''' </summary>
    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim sectionName As String
        Dim license As New NLicense(StringTable2.GetString(858395768))
        NLicenseManager.Instance.SetLicense(license)
        NLicenseManager.Instance.LockLicense = True
        RebuildGalleryItems()
        Dim labelText As String
        Dim countValue As Object
        Dim paletteTable As DataTable
        Dim loader As ColumnLoader
        Dim filterText As String
        Dim header As ColumnHeader
        Dim themeTable As DataTable
        Dim cellArgs As DataGridViewCellEventArgs

        ' In dark mode the form and its children are recoloured before any caption is set, using
        ' the shared panel and alternate fore colours.
        If AppState.DarkModeEnabled Then
            AppState.ApplyAlternateColors(Me, AppState.PanelColor, AppState.AlternateForeColor)
        End If
        ' The search box is made multiline and moved to a Y of 0. The same block runs again near
        ' the end, after CurrentLabel has been reassigned, so this first lookup uses whatever
        ' CurrentLabel held before the form opened.
        SearchBox.TextBox.Multiline = True
        SearchBox.TextBox.Location = New Point(SearchBox.TextBox.Location.X, 0)
        sectionName = StringTable2.GetString(858307408)
        ' labelText starts empty and is given to LookupText together with the section name. If the
        ' lookup leaves it unchanged, the search box shows an empty string.
        labelText = String.Empty
        AppState.LookupText(sectionName, labelText, AppState.CurrentLabel)
        SearchBox.TextBox.Text = UCase(labelText)
        Icon = FormHost.Forms.MainForm.Icon
        AppState.GalleryOpen = True
        ' EventsEnabled is cleared while the controls are filled. It is set true again before each
        ' close and each normal exit, and briefly around the direct handler call below.
        AppState.EventsEnabled = False
        AppState.RefreshPending = True
        AppState.VerifyInstallation()
        Cursor.Current = Cursors.WaitCursor
        ' UnitIndex 1 and any value outside 1 to 4 get the same strings. Both buttons always share
        ' one tooltip, and the preview group caption follows the same choice.
        Select Case AppState.UnitIndex
            Case 1
                HelpToolTip.SetToolTip(CancelButton2, StringTable2.GetString(858424224))
                HelpToolTip.SetToolTip(AlternateButton, StringTable2.GetString(858424224))
                PreviewGroup.Text = StringTable2.GetString(858307420)
            Case 2
                HelpToolTip.SetToolTip(CancelButton2, StringTable2.GetString(858423882))
                HelpToolTip.SetToolTip(AlternateButton, StringTable2.GetString(858423882))
                PreviewGroup.Text = StringTable2.GetString(858307376)
            Case 3
                HelpToolTip.SetToolTip(CancelButton2, StringTable2.GetString(858424059))
                HelpToolTip.SetToolTip(AlternateButton, StringTable2.GetString(858424059))
                PreviewGroup.Text = StringTable2.GetString(858307335)
            Case 4
                HelpToolTip.SetToolTip(CancelButton2, StringTable2.GetString(858424683))
                HelpToolTip.SetToolTip(AlternateButton, StringTable2.GetString(858424683))
                PreviewGroup.Text = StringTable2.GetString(858307354)
            Case Else
                HelpToolTip.SetToolTip(CancelButton2, StringTable2.GetString(858424224))
                HelpToolTip.SetToolTip(AlternateButton, StringTable2.GetString(858424224))
                PreviewGroup.Text = StringTable2.GetString(858307420)
        End Select
        ForwardButton.Text = UCase(AppState.Messages(1474))
        PreviousButton.Text = UCase(AppState.Messages(1298))
        ' ItemContextMenu must hold at least five items and RowContextMenu at least two, or these
        ' index assignments raise. Item 0's caption is later copied into AppState.CurrentLabel.
        ItemContextMenu.Items(0).Text = AppState.Messages(1743)
        ItemContextMenu.Items(1).Text = StringTable2.GetString(858307564) & AppState.Messages(744) & StringTable2.GetString(858397353)
        ItemContextMenu.Items(2).Text = AppState.Messages(1735)
        ItemContextMenu.Items(3).Text = AppState.Messages(1734)
        ItemContextMenu.Items(4).Text = AppState.Messages(1713)
        RowContextMenu.Items(0).Text = AppState.Messages(1735)
        RowContextMenu.Items(1).Text = AppState.Messages(1734)
        ' ReadMode is reset to 0 here because RunReport may set it to 1999 to request a close.
        ' ItemCount starts at 1.
        AppState.ReadMode = 0
        ItemCount = 1
        HelpToolTip.SetToolTip(DetailsButton, AppState.Messages(1112))
        HelpToolTip.SetToolTip(ModeComboBox, AppState.Messages(1182))
        HelpToolTip.SetToolTip(GalleryButton, AppState.Messages(165))
        PaletteGroupBox.Text = AppState.Messages(49)
        GalleryButton.Text = UCase(AppState.Messages(168))
        ' For UnitIndex 4 only, a trimmed suffix is added after the uppercased gallery button
        ' caption.
        If AppState.UnitIndex = 4 Then
            GalleryButton.Text = GalleryButton.Text & Trim(StringTable2.GetString(858307581))
        End If
        HelpToolTip.SetToolTip(ResetButton, AppState.Messages(185))
        LegendGroupBox.Text = AppState.Messages(210)
        MarkerGroupBox.Text = AppState.Messages(211)
        HelpToolTip.SetToolTip(LabelComboBox, AppState.Messages(243))
        HelpToolTip.SetToolTip(PaletteComboBox, AppState.Messages(1404))
        OptionsGroupBox.Text = AppState.Messages(1161)
        OptionToggle.Text = AppState.Messages(486)
        HelpToolTip.SetToolTip(SeriesComboBox, AppState.Messages(1404))
        HelpToolTip.SetToolTip(OptionToggle, AppState.Messages(592))
        AxisGroupBox.Text = AppState.Messages(41)
        HelpToolTip.SetToolTip(InfoButton, StringTable2.GetString(858405518) & AppState.Messages(1478))
        HelpToolTip.SetToolTip(ExportButton, AppState.Messages(891))
        HelpToolTip.SetToolTip(LegendComboBox, AppState.Messages(1404))
        HelpToolTip.SetToolTip(MarkerComboBox, AppState.Messages(1404))
        HelpToolTip.SetToolTip(StyleComboBox, AppState.Messages(1404))
        HelpToolTip.SetToolTip(ScaleComboBox, AppState.Messages(1404))
        ' This second tooltip for LabelComboBox replaces the one set earlier, so Messages(1404) is
        ' what the user sees.
        HelpToolTip.SetToolTip(LabelComboBox, AppState.Messages(1404))
        ApplyButton.Text = Trim(UCase(AppState.Messages(32)))
        TitleTextBox.Text = UCase(AppState.CorpusTitle)
        ' The database branch drops two working tables and checks the installation again. It sets
        ' Tokens(1) for the palette query, which is built from TableIndex. Tokens(1) is cleared
        ' right after the block.
        If AppState.HasDatabase Then
            AppState.DropTable(StringTable2.GetString(858406757))
            AppState.DropTable(StringTable2.GetString(858406747))
            AppState.VerifyInstallation()
            AppState.Tokens(1) = StringTable2.GetString(858395886)
            PaletteComboBox.Items.Clear()
            AppState.ProbePath = StringTable2.GetString(858307525) & AppState.TableIndex & StringTable2.GetString(858307138)
            paletteTable = AppState.GetTable(AppState.ProbePath)
            ' Column 0 of each row becomes a palette entry, and the first one also becomes the
            ' shown text. An empty table leaves the list empty, which the check further down
            ' treats as a reason to close outside ViewMode 2. CurrentIndex is not declared in this
            ' method, so its last value remains set after the loop.
            For CurrentIndex = 0 To paletteTable.Rows.Count - 1
                _currentItemText = CStr(paletteTable.Rows(CurrentIndex)(0))
                PaletteComboBox.Items.Add(_currentItemText)
                If PaletteComboBox.Text = String.Empty Then
                    PaletteComboBox.Text = _currentItemText
                End If
            Next
        End If
        AppState.Tokens(1) = String.Empty
        ' Both option lists get two fixed entries, and the first entry is selected. Here this
        ' happens whether or not a database is present.
        ScaleComboBox.Items.Clear()
        ScaleComboBox.Items.Add(StringTable2.GetString(858405392))
        ScaleComboBox.Items.Add(StringTable2.GetString(858405961))
        ScaleComboBox.Text = StringTable2.GetString(858405392)
        SeriesComboBox.Items.Clear()
        SeriesComboBox.Items.Add(AppState.Messages(1495))
        SeriesComboBox.Items.Add(AppState.Messages(1496))
        SeriesComboBox.Text = AppState.Messages(1495)
        AppState.SelectionDirty = False
        ' Without a database, the mode list gets only its first entry, and the palette, series,
        ' gallery and refresh controls are disabled. The preview image is also hidden.
        If AppState.HasDatabase Then
            ModeComboBox.Items.Clear()
            ModeComboBox.Items.Add(AppState.Messages(1013))
            ModeComboBox.Items.Add(UCase(AppState.Messages(1477)))
            ModeComboBox.Text = AppState.Messages(1013)
        Else
            ModeComboBox.Items.Clear()
            ModeComboBox.Items.Add(AppState.Messages(1013))
            ModeComboBox.Text = AppState.Messages(1013)
            PaletteComboBox.Enabled = False
            SeriesListView.Enabled = False
            GalleryButton.Enabled = False
            GalleryButton.Border.BaseColor = Color.LightGray
            RefreshButton.Enabled = False
            PreviewPictureBox.Visible = False
        End If
        AppState.DropTable(StringTable2.GetString(858405888))
        AppState.DropTable(StringTable2.GetString(858405910))
        AppState.DropTable(StringTable2.GetString(858406122))
        Cursor.Current = Cursors.WaitCursor
        If AppState.HasDatabase Then
            Try
                ' When ekz(1) equals the marker string, the palette entry matching ekz(2) after
                ' trimming is removed and the first remaining entry is shown. Exit For follows the
                ' removal, so the shifted indexes are never read. If that entry was the only one,
                ' Items(0) raises and the Catch shows the message.
                If AppState.ekz(1) = StringTable2.GetString(858307077) Then
                    countValue = PaletteComboBox.Items.Count
                    For CurrentIndex = 0 To countValue - 1
                        If Trim(PaletteComboBox.Items(CurrentIndex).ToString()) = AppState.ekz(2) Then
                            _matchedValue = AppState.ekz(2)
                            PaletteComboBox.Items.RemoveAt(CurrentIndex)
                            PaletteComboBox.Text = Trim(PaletteComboBox.Items(0).ToString())
                            FormHost.Forms.ProgressForm.Close()
                            Exit For
                        End If
                    Next
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            ' Outside ViewMode 2, an empty palette list closes the form. For example, a palette
            ' table with no rows gives a count of 0, so events are re-enabled, Close is called,
            ' the message box is shown and the load stops.
            If AppState.ViewMode <> 2 Then
                If PaletteComboBox.Items.Count < 1 Then
                    AppState.EventsEnabled = True
                    Close()
                    MsgBox(AppState.Messages(821) & StringTable2.GetString(858402043) & AppState.Messages(951), MsgBoxStyle.Exclamation, StringTable2.GetString(858396743))
                    Exit Sub
                End If
            End If
            If AppState.ViewMode = 2 Then
                ToolPanel.Visible = True
                ToolPanel.Refresh()
            Else
                FooterPanel.Visible = True
                FooterPanel.Refresh()
            End If
            ' All three charts are hidden and the gallery and refresh buttons are disabled. This
            ' leaves OnPaletteSelected as the only step that can reveal them.
            GalleryButton.Enabled = False
            GalleryButton.Border.BaseColor = Color.LightGray
            RefreshButton.Enabled = False
            SecondaryChart.Visible = False
            ChartControl.Visible = False
            PrimaryChart.Visible = False
            GalleryButton.Enabled = False
            GalleryButton.Border.BaseColor = Color.LightGray
            RefreshButton.Enabled = False
            PaletteComboBox.Focus()
            ' EventsEnabled is true only for this direct call to OnPaletteSelected, with the
            ' palette list as sender. It is set false again afterwards for the rest of the setup.
            AppState.EventsEnabled = True
            OnPaletteSelected(PaletteComboBox, New EventArgs())
            AppState.EventsEnabled = False
        Else
            AppState.DropTable(StringTable2.GetString(858405888))
            AppState.DropTable(StringTable2.GetString(858405910))
            AppState.DropTable(StringTable2.GetString(858406122))
            ' ProbePath is set only for AnalysisType 13, 14 and 15, and any other type keeps the
            ' value it already held. For 15, ekz(2) is placed six times between fixed fragments.
            Select Case AppState.AnalysisType
                Case 13
                    AppState.ProbePath = StringTable2.GetString(858307093)
                Case 14
                    AppState.ProbePath = StringTable2.GetString(858307234)
                Case 15
                    AppState.ProbePath = StringTable2.GetString(858307960) & AppState.ekz(2) & StringTable2.GetString(858307929) & AppState.ekz(2) & StringTable2.GetString(858307895) & AppState.ekz(2) & StringTable2.GetString(858307929) & AppState.ekz(2) & StringTable2.GetString(858308084) & AppState.ekz(2) & StringTable2.GetString(858307929) & AppState.ekz(2) & StringTable2.GetString(858308061)
            End Select
            SeriesListView.Items.Clear()
            SeriesListView.Refresh()
            SeriesListView.Columns.Clear()
            PaletteComboBox.Text = StringTable2.GetString(858308009)
            PaletteComboBox.Enabled = False
            filterText = String.Empty
            ' ColumnLoader fills SeriesListView from the query in ProbePath with an empty filter.
            ' The header below only renames column 0, which must exist after loading.
            loader = New ColumnLoader()
            loader.LoadColumns(SeriesListView, AppState.ProbePath, filterText)
            header = New ColumnHeader()
            ' For type 13, the column title is either a fixed string or ekz(2), chosen by
            ' UseCustomLabel. Every other type drops the last two characters of Messages(980): a
            ' 10-character message gives its first 8. A message shorter than 2 characters makes
            ' the length negative, and Strings.Left raises.
            If AppState.AnalysisType = 13 Then
                If Not AppState.UseCustomLabel Then
                    header.Text = StringTable2.GetString(858474244)
                Else
                    header.Text = AppState.ekz(2)
                End If
            Else
                header.Text = Strings.Left(AppState.Messages(980), Len(AppState.Messages(980)) - 2)
            End If
            SeriesListView.Columns(0).Text = header.Text
            SeriesListView.Columns(0).Width = SeriesListView.Width
            FooterPanel.Visible = True
            SecondaryChart.Visible = False
            ChartControl.Visible = False
            PrimaryChart.Visible = False
            ScaleComboBox.Enabled = True
            ModeComboBox.Enabled = True
            ModeComboBox.Enabled = True
            LegendComboBox.Enabled = True
            MarkerComboBox.Enabled = True
            StyleComboBox.Enabled = True
            SeriesComboBox.Enabled = True
            OptionToggle.Enabled = True
            If AppState.HasDatabase Then
                ApplyButton.Enabled = True
            End If
            Cursor.Current = Cursors.Default
            LegendComboBox.Items.Clear()
            MarkerComboBox.Items.Clear()
            LabelComboBox.Items.Clear()
            ' Each factor number is added with Str, which puts a space in front of non-negative
            ' numbers. With FactorCount 3 the entries are " 1", " 2" and " 3", and with 0 or less
            ' the lists stay empty.
            For CurrentIndex = 1 To AppState.FactorCount
                LegendComboBox.Items.Add(Str(CurrentIndex))
                MarkerComboBox.Items.Add(Str(CurrentIndex))
                LabelComboBox.Items.Add(Str(CurrentIndex))
            Next
            LabelComboBox.Enabled = True
            LegendComboBox.Text = StringTable2.GetString(858406142)
            MarkerComboBox.Text = StringTable2.GetString(858406086)
            LabelComboBox.Text = StringTable2.GetString(858406142)
            LabelComboBox.Refresh()
            StyleComboBox.Items.Clear()
            StyleComboBox.Items.Add(AppState.Messages(1149))
            StyleComboBox.Items.Add(AppState.Messages(1247))
            StyleComboBox.Items.Add(AppState.Messages(672))
            StyleComboBox.Items.Add(AppState.Messages(667))
            StyleComboBox.Text = AppState.Messages(1149)
            ' OnOptionsChanged is called directly so the option-dependent state is set up once
            ' here. It is called again just before the form is shown.
            Me.OnOptionsChanged(Me, New EventArgs())
        End If
        ' In ViewMode 2 the theme list is filled from a second query built from TableIndex. It is
        ' not cleared first, so the rows are added after any entries it already holds.
        If AppState.ViewMode = 2 Then
            Text = AppState.Messages(1052)
            ToolPanel.Visible = True
            AppState.ProbePath = StringTable2.GetString(858308030) & AppState.TableIndex & StringTable2.GetString(858307639)
            themeTable = AppState.GetTable(AppState.ProbePath)
            For CurrentIndex = 0 To themeTable.Rows.Count - 1
                _currentItemText = CStr(themeTable.Rows(CurrentIndex)(0))
                ThemeComboBox.Items.Add(_currentItemText)
                If ThemeComboBox.Text = String.Empty Then
                    ThemeComboBox.Text = _currentItemText
                End If
            Next
            Try
                If AppState.ekz(1) = StringTable2.GetString(858307832) Then
                    countValue = ThemeComboBox.Items.Count
                    ' The entry equal to ekz(2) is removed, and the first remaining entry is
                    ' then shown. If nothing remains, Items(0) raises and the Catch below shows
                    ' the message.
                    For CurrentIndex = 0 To countValue - 1
                        If Trim(ThemeComboBox.Items(CurrentIndex).ToString()) = AppState.ekz(2) Then
                            _matchedValue = AppState.ekz(2)
                            ThemeComboBox.Items.RemoveAt(CurrentIndex)
                            Exit For
                        End If
                    Next
                    ThemeComboBox.Text = ThemeComboBox.Items(0).ToString()
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            ' When ekz(1) matches, a table is dropped and rebuilt by a query built from ekz(2) and
            ' ekz(3). Single quotes in ekz(3) are doubled, so a value like it's becomes it''s
            ' inside the quoted literal.
            If AppState.ekz(1) = StringTable2.GetString(858307832) Then
                AppState.DropTable(StringTable2.GetString(858429369))
                AppState.ProbePath = StringTable2.GetString(858307784) & AppState.ekz(2) & StringTable2.GetString(858307767) & AppState.ekz(2) & StringTable2.GetString(858406293) & Replace(AppState.ekz(3), "'", "''") & StringTable2.GetString(858392976)
                AppState.ExecuteQuery(AppState.ProbePath)
            End If
            ' The preview image is placed at a fixed Y of 228 and moved 3 pixels left for this
            ' layout.
            PreviewPictureBox.Top = 228
            PreviewPictureBox.Left = PreviewPictureBox.Left - 3
            GetRadioSlot02.Text = AppState.Messages(1298)
            GetRadioSlot01.Text = AppState.Messages(1297)
            GetRadioSlot04.Text = AppState.Messages(803)
            GetRadioSlot03.Text = AppState.Messages(1114)
            GetGroupSlot03.Text = AppState.Messages(601)
            GetRadioSlot05.Text = UCase(AppState.Messages(801))
            ' The first character of Messages(672) is dropped and the rest uppercased behind a
            ' fixed prefix. For example, a 5-character message gives its last 4 letters in
            ' capitals.
            GetRadioSlot06.Text = StringTable2.GetString(858293960) & UCase(Strings.Right(AppState.Messages(672), Len(AppState.Messages(672)) - 1))
            ' When _showTrees is set, the load ends here. That skips the button captions, the
            ' grid, the report, the title, re-enabling EventsEnabled and maximizing the window.
            If _showTrees Then
                Exit Sub
            End If
            CancelButton.Text = UCase(AppState.Messages(1530))
            OkButton.Text = UCase(AppState.Messages(1524))
            DefaultsButton.Text = UCase(AppState.Messages(785))
            ' There is no Case Else here, so a UnitIndex outside 1 to 4 leaves these group
            ' captions as they were.
            Select Case AppState.UnitIndex
                Case 1
                    ThemeGroupBox.Text = StringTable2.GetString(858308467)
                    GetGroupSlot01.Text = StringTable2.GetString(858308418)
                    GetGroupSlot02.Text = StringTable2.GetString(858308428)
                    GetGroupSlot05.Text = StringTable2.GetString(858308445)
                    GetGroupSlot04.Text = StringTable2.GetString(858308396)
                Case 2
                    ThemeGroupBox.Text = StringTable2.GetString(858308413)
                    GetGroupSlot01.Text = StringTable2.GetString(858392554)
                    GetGroupSlot02.Text = StringTable2.GetString(858308365)
                    GetGroupSlot05.Text = StringTable2.GetString(858308381)
                    GetGroupSlot04.Text = StringTable2.GetString(858308590)
                Case 3
                    ThemeGroupBox.Text = StringTable2.GetString(858308467)
                    GetGroupSlot01.Text = StringTable2.GetString(858308605)
                    GetGroupSlot02.Text = StringTable2.GetString(858308558)
                    GetGroupSlot05.Text = StringTable2.GetString(858308572)
                    GetGroupSlot04.Text = StringTable2.GetString(858308526)
                Case 4
                    ThemeGroupBox.Text = StringTable2.GetString(858308467)
                    GetGroupSlot01.Text = StringTable2.GetString(858308487)
                    GetGroupSlot02.Text = StringTable2.GetString(858308496)
                    GetGroupSlot05.Text = StringTable2.GetString(858308198)
                    GetGroupSlot04.Text = StringTable2.GetString(858308208)
            End Select
            GetButtonSlot01.Text = UCase(AppState.Messages(1539) & StringTable2.GetString(858410043) & AppState.Messages(328) & StringTable2.GetString(858397353))
            ' PrepareGrid runs before RunReport, and RunReport may set ReadMode to 1999.
            PrepareGrid()
            RunReport()
            ' RunReport uses 1999 to ask the form to close. It is reset to 0 first so the next
            ' opening does not close at once, and events are enabled again as at the load's end.
            If AppState.ReadMode = 1999 Then
                AppState.ReadMode = 0
                AppState.EventsEnabled = True
                Close()
                Exit Sub
            End If
            ' The caption shows the grid's row count through Str, so 12 rows appear as " 12"
            ' between the fixed fragments.
            GetGroupSlot03.Text = AppState.Messages(601) & StringTable2.GetString(858308165) & Str(DataGrid.Rows.Count) & StringTable2.GetString(858397353)
            AppState.EventsEnabled = True
        Else
            Text = AppState.Messages(1029)
            ' Outside ViewMode 2, a saved query rebuilds its table, and the previous and forward
            ' buttons become enabled. Without a saved query they keep their designed state.
            If AppState.HasSavedQuery Then
                AppState.DropTable(StringTable2.GetString(858435051))
                AppState.ProbePath = StringTable2.GetString(858308176)
                AppState.ExecuteQuery(AppState.ProbePath)
                PreviousButton.Enabled = True
                ForwardButton.Enabled = True
            End If
        End If
        ' Both titles share the same prefix. Only when ekz(1) matches one of the two markers
        ' is ekz(3) appended.
        If Not (AppState.ekz(1) = StringTable2.GetString(858307077)) And Not (AppState.ekz(1) = StringTable2.GetString(858307832)) Then
            ' Both branches start with the same title prefix, which ends with the uppercased
            ' ProfileName. _languageCode holds that uppercased profile name for other members.
            _languageCode = UCase(AppState.ProfileName)
            Me.Text = Text & StringTable2.GetString(858405973) & UCase(AppState.Messages(324)) & StringTable2.GetString(858405921) & UCase(_languageCode) & StringTable2.GetString(858405935)
        Else
            _languageCode = UCase(AppState.ProfileName)
            Me.Text = Text & StringTable2.GetString(858405973) & UCase(AppState.Messages(324)) & StringTable2.GetString(858405921) & UCase(_languageCode) & StringTable2.GetString(858405940) & UCase(AppState.Messages(979)) & StringTable2.GetString(858405921) & AppState.ekz(3) & StringTable2.GetString(858405935)
        End If
        SearchBox.TextBox.Multiline = True
        SearchBox.TextBox.Location = New Point(SearchBox.TextBox.Location.X, 0)
        sectionName = StringTable2.GetString(858307408)
        labelText = String.Empty
        ' CurrentLabel now takes the caption of the first context menu item. The second lookup is
        ' therefore keyed on Messages(1743), unlike the first one.
        AppState.CurrentLabel = ItemContextMenu.Items(0).Text
        AppState.LookupText(sectionName, labelText, AppState.CurrentLabel)
        SearchBox.TextBox.Text = UCase(labelText)
        AppState.EventsEnabled = True
        ' The main form is minimized and removed from the taskbar, so this window is the only one
        ' shown there while it is open.
        FormHost.Forms.MainForm.WindowState = FormWindowState.Minimized
        FormHost.Forms.MainForm.ShowInTaskbar = False
        Me.OnOptionsChanged(Me, New EventArgs())
        Me.Visible = True
        ShowInTaskbar = True
        WindowState = FormWindowState.Maximized
        PreviewPictureBox.Visible = False
        ' In ViewMode 2, a grid with fewer than 25 columns gets a simulated click on cell (0, 0),
        ' with column and row both 0. This runs the same handler as a user click on the first
        ' cell.
        If AppState.ViewMode = 2 And DataGrid.Columns.Count < 25 Then
            cellArgs = New DataGridViewCellEventArgs(0, 0)
            Me.DataGrid_CellClick(Me, cellArgs)
        End If
    End Sub

End Class
