' Sets up a keyword and context selection form: on load it fills captions from localized message
' tables, probes several data sources through AppState (line counts, entry counts and one data
' table) and uses those counts to decide which scope, format and mode options are shown, enabled
' or checked. AppState.FormReady stays False while load configures controls, so the resize and
' CheckedChanged handlers return early. It becomes True only at the end of load. The radio
' handlers react to a button becoming checked, clear dependent combos, call UpdateControlStates
' and keep selections within a 5000-item limit by switching to the other option with a message.
' Closing resets module flags and drops two tables.
Partial Friend NotInheritable Class MainForm6
    Inherits Form

    ' ------------------
    '   FORM LOAD
    ' ------------------
    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim id As String = String.Empty
        Dim tx1 As String = String.Empty
        Dim al As Integer
        Dim ap As Integer
        Dim n_contexts As Integer
        Dim n_words As Integer
        ' Stays 0 unless a line count is taken below; a value under 1 later disables
        ' FormatRadioOne.
        Dim badi As Integer
        Dim d1 As DataTable
        Dim dTotKeywords As DataTable
        Dim campiVuoti As Short = 0

        ' In dark mode, panel and alternate fore colours are applied to the form before any
        ' captions are set.
        If AppState.DarkModeEnabled Then AppState.ApplyAlternateColors(Me, AppState.PanelColor, AppState.AlternateForeColor)

        ' Multiline is set first so the toolstrip text box can be placed at the top of its strip;
        ' only Y is moved to 0, X is kept.
        GetToolStripTextBox.TextBox.Multiline = True
        GetToolStripTextBox.TextBox.Location = New Point(GetToolStripTextBox.TextBox.Location.X, 0)

        id = StringTable2.GetText(858597298)
        ' ReadSetting is the only source of tx1 here; if nothing is read, the box shows an empty
        ' string.
        AppState.ReadSetting(id, tx1, AppState.CurrentLabel)
        GetToolStripTextBox.TextBox.Text = UCase(tx1)

        ' Allowed range is 1 to 10 in steps of 1, starting at 1; the control stays disabled at
        ' load.
        NumericUpDown1.Maximum = 10
        NumericUpDown1.Minimum = 1
        NumericUpDown1.Increment = 1
        NumericUpDown1.Value = 1
        NumericUpDown1.Enabled = False

        GetMinColLabel.Enabled = False
        ' While False, OnResize and both CheckedChanged handlers exit at once, so the checks and
        ' sizes set during load don't run their logic.
        AppState.FormReady = False

        ' Form Icon
        Me.Icon = FormHost.Current.MainWindow.Icon
        AppState.WindowOpened = True

        ' The form stays invisible while it is configured and is shown again only at the end of a
        ' completed load.
        Me.Opacity = 0

        ' inizializza
        AppState.VerifyInstallation()

        ' Assumes the combo already holds at least five items; indexes 0 to 4 are relabelled in
        ' place.
        Cmb_CT_Keywords_choice.Items.Item(0).Text = AppState.Messages(1743)
        Cmb_CT_Keywords_choice.Items.Item(1).Text = StringTable2.GetText(858307564) & AppState.Messages(744) & StringTable2.GetText(858397353)
        Cmb_CT_Keywords_choice.Items.Item(2).Text = AppState.Messages(1735)
        Cmb_CT_Keywords_choice.Items.Item(3).Text = AppState.Messages(1734)
        Cmb_CT_Keywords_choice.Items.Item(4).Text = AppState.Messages(1713)

        RowMenu.Items.Item(0).Text = AppState.Messages(1735)
        RowMenu.Items.Item(1).Text = AppState.Messages(1734)

        '-- titolo maschera
        Me.Text = StringTable2.GetText(858745649) & UCase(AppState.Messages(50))

        HelpToolTip.SetToolTip(SaveButton, AppState.Messages(439))

        OptionsGroup.Text = AppState.Messages(1147)
        WarningLabel.Text = AppState.Messages(1159)
        HelpToolTip.SetToolTip(CancelButton, AppState.Messages(185))

        ActionGroup.Text = AppState.Messages(317)

        ScopeRadioOne.Text = AppState.Messages(322)
        ScopeRadioTwo.Text = LCase(AppState.Messages(785))

        DetailLabel.Text = AppState.Messages(322)

        TitleLabel.Text = LCase(Trim(AppState.Messages(478)))

        StatusLabel.Text = LCase(AppState.Messages(672))

        CountLabel.Text = LCase(AppState.Messages(785))
        FilterGroup.Text = AppState.Messages(876)

        HelpToolTip.SetToolTip(ActionButton, AppState.Messages(906))

        FormatRadioOne.Text = AppState.Messages(979)
        NoteLabel.Text = AppState.Messages(979)
        CaptionLabel.Text = AppState.Messages(1152)

        ErrorLabel.Text = UCase(AppState.Messages(979))

        HelpToolTip.SetToolTip(TargetCombo, AppState.Messages(1404))
        HelpToolTip.SetToolTip(Cmb_SingleTexts_Semantic, AppState.Messages(1404))
        HelpToolTip.SetToolTip(SourceCombo, AppState.Messages(1404))

        HelpToolTip.SetToolTip(Btn_Allarga_Chiavi, UCase(AppState.Messages(443)))
        Btn_Allarga_Chiavi.Text = UCase(AppState.Messages(443))

        ApplyButton.Text = AppState.Messages(1654)

        ' Placeholders until the real counts are written below.
        GetFormCountBox.Text = 0
        GetLemmaCountBox.Text = 0

        ' ProbePath and ProbeLength are shared scratch fields: each probe sets the path, zeroes
        ' the length and reads the result back, so a count that finds nothing leaves 0. Fewer than
        ' 2 lines disables ApplyButton.
        AppState.ProbePath = StringTable2.GetText(858489933)
        AppState.ProbeLength = 0
        AppState.CountLines(AppState.ProbePath, AppState.ProbeLength)
        If AppState.ProbeLength < 2 Then ApplyButton.Enabled = False

        AppState.ProbePath = StringTable2.GetText(858313944)
        AppState.ProbeLength = 0
        AppState.CountLines(AppState.ProbePath, AppState.ProbeLength)
        ' Shown later in GetLemmaCountBox and tested against 5000 to enable ScopeRadioOne.
        n_words = AppState.ProbeLength

        AppState.ProbePath = StringTable2.GetText(858597311)
        AppState.ProbeLength = 0
        ' Counted with CountEntries rather than CountLines; shown in GetFormCountBox and compared
        ' with 5000 by the handlers.
        AppState.CountEntries(AppState.ProbePath, AppState.ProbeLength)
        n_contexts = AppState.ProbeLength

        AppState.ProbePath = StringTable2.GetText(858406822)
        d1 = AppState.LoadDataTable(AppState.ProbePath)
        ' ap holds the row count. With more than one row but 4 or fewer columns it is forced to 1,
        ' which treats the table as unusable. For example, 10 rows and 3 columns give ap = 1. An
        ' empty table leaves ap at 0, and the later ap <> 1 tests treat 0 like the multi-row case.
        ap = d1.Rows.Count
        If ap > 1 Then
            al = d1.Columns.Count
            If al > 4 Then
                ' badi is counted only when the table has more than 4 columns; otherwise it stays
                ' 0.
                AppState.ProbePath = StringTable2.GetText(858411340)
                AppState.ProbeLength = 0
                AppState.CountLines(AppState.ProbePath, AppState.ProbeLength)
                badi = AppState.ProbeLength
            Else
                ap = 1
                AppState.ValidationCode = 1
            End If

        End If

        ' For an unusable table, the selection controls are made visible but disabled, the user
        ' gets a five-part message and the second scope option is turned off.
        If ap = 1 Then
            WarningLabel.Visible = False
            Cmb_SingleTexts_Semantic.Visible = False

            WarningLabel.Visible = True
            Cmb_SingleTexts_Semantic.Visible = True
            ErrorLabel.Visible = True
            TargetCombo.Visible = True
            CaptionLabel.Visible = True
            SourceCombo.Visible = True

            WarningLabel.Enabled = False
            Cmb_SingleTexts_Semantic.Enabled = False
            ErrorLabel.Enabled = False
            TargetCombo.Enabled = False
            CaptionLabel.Enabled = False
            SourceCombo.Enabled = False

            Dim wlm(4) As String
            wlm(0) = AppState.Messages(513)
            wlm(1) = StringTable2.GetText(858402043)
            wlm(2) = AppState.Messages(860)
            wlm(3) = StringTable2.GetText(858402043)
            wlm(4) = AppState.Messages(851)
            MsgBox(String.Concat(wlm), MsgBoxStyle.Information, Nothing)

            ScopeRadioTwo.Enabled = False
            ScopeRadioTwo.Checked = False
            WarningLabel.Visible = False
            Cmb_SingleTexts_Semantic.Visible = False
            ' With more than 5000 contexts, the first mode option is disabled.
            If n_contexts > 5000 Then
                ModeRadioOne.Enabled = False
            End If

        End If

        ' Str puts a leading space before non-negative numbers, for example " 42". Val in the
        ' handlers ignores that space when it reads the boxes back.
        GetLemmaCountBox.Text = Str(n_words)
        GetFormCountBox.Text = Str(n_contexts)

        GetMaxColLabel.Text = StringTable2.GetText(858597094) & AppState.Messages(271)

        ' Order matters: FormatRadioOne is enabled for multi-row tables first, then disabled again
        ' if badi is below 1, so badi wins.
        If ap > 1 Then
            FormatRadioOne.Enabled = True
        End If

        If badi < 1 Then
            FormatRadioOne.Enabled = False
        End If

        ' Only enables; nothing here disables ScopeRadioOne when the count exceeds 5000.
        If n_words <= 5000 Then
            ScopeRadioOne.Enabled = True
        End If

        If ap <> 1 Then
            Cmb_SingleTexts_Semantic.Enabled = True
        End If

        ' Starts as an empty table so the column checks below see 0 columns when ap = 1.
        dTotKeywords = New DataTable
        If ap <> 1 Then
            Cmb_SingleTexts_Semantic.Items.Clear()
            AppState.ProbePath = StringTable2.GetText(858406822)
            dTotKeywords = AppState.LoadDataTable(AppState.ProbePath)

            ' Skips column 0 and the last three columns. With 7 columns, indexes 1 to 3 are
            ' examined. A column name is offered only when its related source has between 2 and
            ' 150 rows.
            For _rowIndex = 1 To dTotKeywords.Columns.Count - 4
                Dim tx As String = dTotKeywords.Columns(_rowIndex).ColumnName
                AppState.ProbePath = StringTable2.GetText(858597110) & tx & StringTable2.GetText(858392976)
                AppState.ProbeLength = 0
                AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                Dim it As Object = AppState.ProbeLength
                If it > 1 And it <= 150 Then
                    Cmb_SingleTexts_Semantic.Items.Add(tx)
                End If
            Next

            ' Column 1's name becomes the initial selection whether or not it passed the row
            ' filter.
            Cmb_SingleTexts_Semantic.Text = dTotKeywords.Columns(1).ColumnName

        Else
            Cmb_SingleTexts_Semantic.Enabled = False
        End If

        Dim ciao As Short = 0
        Dim mb As String = StringTable2.GetText(858401780)
        ' ciao is 1 when that item exists. ncolonneDC collapses to 1 for tables with 4 or fewer
        ' columns, so the missing-item report fires only when the item is absent and the table has
        ' more than 4 columns.
        If AppState.CheckExists(mb) Then ciao = 1
        Dim ncolonneDC As Integer = dTotKeywords.Columns.Count
        If dTotKeywords.Columns.Count <= 4 Then ncolonneDC = 1

        If ciao = 0 And ncolonneDC <> 1 Then
            AppState.ProbePath = StringTable2.GetText(858358516)
            AppState.ReportMissing(AppState.ProbePath)
        End If

        If ap <> 1 Then
            ' In selection mode 4, the initial selection is replaced by the first line read from
            ' another source.
            If AppState.SelectionMode = 4 Then
                AppState.ProbePath = StringTable2.GetText(858597019)
                Dim num As String = String.Empty
                AppState.ReadFirstLine(AppState.ProbePath, num)
                Cmb_SingleTexts_Semantic.Text = num
            End If
        End If

        TargetCombo.Enabled = False

        If ap <> 1 Then
            ' Checked while FormReady is still False, so OnOptionChecked does not run its logic
            ' here.
            ModeRadioTwo.Checked = True
            WarningLabel.Text = AppState.Messages(1152)
        End If

        ' Overrides any ValidationCode set earlier: 1 when the item is absent, 2 when it exists
        ' and the counted source has exactly one line, 3 otherwise (including 0 lines).
        mb = StringTable2.GetText(858425178)
        If AppState.CheckExists(mb) Then
            campiVuoti = 1
        End If
        If campiVuoti = 1 Then
            AppState.ProbePath = StringTable2.GetText(858411340)
            AppState.ProbeLength = 0
            AppState.CountLines(AppState.ProbePath, AppState.ProbeLength)
            badi = AppState.ProbeLength
            If badi = 1 Then
                AppState.ValidationCode = 2
            Else
                AppState.ValidationCode = 3
            End If
        Else
            AppState.ValidationCode = 1
        End If

        ' A non-empty selection calls UpdateSuggestions directly with a fresh EventArgs. An empty
        ' one falls back to ScopeRadioOne.
        If Cmb_SingleTexts_Semantic.Text <> String.Empty Then
            Cmb_SingleTexts_Semantic.Visible = True
            UpdateSuggestions(Cmb_SingleTexts_Semantic, New EventArgs)
        Else
            ScopeRadioOne.Checked = True
            ' ReadMode 759 is consumed here, and load stops early. FormReady stays False, the form
            ' stays at zero opacity and the wait window is not closed.
            If AppState.ReadMode = 759 Then
                AppState.ReadMode = 0
                Exit Sub
            End If
        End If

        ' Repeats the visible-but-disabled layout for unusable tables, since the steps above may
        ' have changed it, and enables the two keyword buttons.
        If ap = 1 Then

            ScopeRadioTwo.Enabled = False
            ScopeRadioOne.Checked = True

            WarningLabel.Visible = True
            Cmb_SingleTexts_Semantic.Visible = True
            ErrorLabel.Visible = True
            TargetCombo.Visible = True
            CaptionLabel.Visible = True
            SourceCombo.Visible = True

            WarningLabel.Enabled = False
            Cmb_SingleTexts_Semantic.Enabled = False
            ErrorLabel.Enabled = False
            TargetCombo.Enabled = False
            CaptionLabel.Enabled = False
            SourceCombo.Enabled = False

            Btn_Allarga_Chiavi.Enabled = True
            Btn_Run_CT_Keywords.Enabled = True

        End If

        ' FormReady becomes True only after the wait window closes, so later resizes and checks
        ' take effect.
        FormHost.Current.WaitWindow.Close()
        AppState.FormReady = True
        FormHost.Current.MainWindow.WindowState = FormWindowState.Minimized

        Me.Visible = True
        Me.Opacity = 100

        ' Called directly because Resize events during load were ignored. Maximizing afterwards
        ' raises Resize again with the final size.
        OnResize(Me, New EventArgs)

        Me.WindowState = FormWindowState.Maximized

    End Sub

    '----------------------------------
    '   FORM_CLOSING
    '----------------------------------
    Private Sub OnFormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        AppState.ModuleActive = False ' active_module
        ' cancelClose is forced to False, so closing always proceeds after the flags are reset and
        ' the two tables are dropped.
        Dim cancelClose As Boolean = e.Cancel
        cancelClose = False
        AppState.ReadMode = 0
        AppState.StopListChanged = False
        Dim id As String = StringTable2.GetText(858434795)
        AppState.DropTable(id)
        id = StringTable2.GetText(858429369)
        AppState.DropTable(id)
        e.Cancel = cancelClose
    End Sub

    Private Sub OnResize(sender As Object, e As EventArgs) Handles Me.Resize

        ' Panels are placed below Panel1 even before FormReady, so they are positioned during
        ' load.
        FooterPanel.Top = Panel1.Height + 10
        HeaderPanel.Top = Panel1.Height + 10

        If AppState.FormReady = False Then
            Me.Opacity = 0
            Exit Sub
        End If

        ' At widths between 500 and 1300, TextBox1 is hidden and the toolstrip text is cleared.
        If Me.Width > 500 And Me.Width < 1300 Then
            Me.TextBox1.Height = 20
            Me.GetToolStripTextBox.TextBox.Text = String.Empty
            Me.TextBox1.Visible = False
        End If

        If Me.Width > 350 Then
            ' The header keeps a 293-pixel margin; for example, width 1000 gives a header 707
            ' wide.
            HeaderPanel.Width = Me.Width - 293
            SearchTextBox.Width = Me.Width
        End If

        If Me.Height > 120 Then
            ' The result is converted to an Integer. With height 800 and Panel1 at 100, 608.5
            ' rounds to even and gives 608. The search box Top set here is replaced below.
            HeaderPanel.Height = Me.Height - 91.5 - Panel1.Height
            SearchTextBox.Top = Me.Height - 24
        End If

        SearchTextBox.Text = UCase(AppState.ResultText)
        SearchTextBox.Top = HeaderPanel.Top + HeaderPanel.Height + 12
        SearchTextBox.Left = 0
        SearchTextBox.Width = Me.Width

        ' SidePanel sits 40 pixels above the search box, and ApplyButton 25 pixels above
        ' SidePanel.
        SidePanel.Top = SearchTextBox.Top - 40
        ApplyButton.Top = SidePanel.Top - 25

        SearchTextBox.Visible = True

    End Sub

    ''' <summary>
    ''' Shared by four radio buttons. The main body runs only when the sender property read by name
    ''' is true. The resets at the end run for every event once FormReady is set.
    ''' </summary>
    Private Sub OnSearchClick(sender As Object, e As EventArgs) Handles FormatRadioOne.CheckedChanged, FormatRadioTwo.CheckedChanged, ScopeRadioOne.CheckedChanged, ScopeRadioTwo.CheckedChanged
        Dim tx3 As String
        Dim selezione, kb_selezione As Long
        Dim anteprima As String
        Dim d5 As DataTable
        Dim completo As String

        If AppState.FormReady = False Then Exit Sub

        If CBool(CallByName(sender, StringTable2.GetText(858260624), CallType.Get)) Then

            Btn_Allarga_Chiavi.Enabled = False
            Btn_Run_CT_Keywords.Enabled = False
            AppState.ReadMode = 0
            AppState.StopListChanged = False

            ErrorLabel.Enabled = False
            TargetCombo.Enabled = False
            CaptionLabel.Enabled = False
            SourceCombo.Enabled = False

            TargetCombo.Text = String.Empty
            SourceCombo.Text = String.Empty
            TargetCombo.Enabled = False
            SourceCombo.Enabled = False

            ' Refreshes control states after the target and source combos are cleared and before
            ' the option combination is checked.
            UpdateControlStates()

            If FormatRadioOne.Checked And ScopeRadioTwo.Checked And SourceCombo.Text = String.Empty Then

                completo = AppState.Messages(947) & StringTable2.GetText(858601974) _
                      & AppState.Messages(1159) & StringTable2.GetText(858601920) _
                      & AppState.Messages(982) & StringTable2.GetText(858601935) _
                      & AppState.Messages(1152)
                MsgBox(completo, MsgBoxStyle.Information, AppState.Messages(1109))
                Exit Sub

            End If

            ' Fills TargetCombo from the first column of a table whose path is built from the
            ' trimmed selection, used twice, and preselects the first entry.
            If ScopeRadioOne.Checked And Cmb_SingleTexts_Semantic.Enabled And Cmb_SingleTexts_Semantic.Text <> String.Empty Then

                Cmb_SingleTexts_Semantic.Enabled = True
                TargetCombo.Items.Clear()
                anteprima = Trim(Cmb_SingleTexts_Semantic.Text)

                completo = StringTable2.GetText(858284942) & anteprima & StringTable2.GetText(858314829) & anteprima & StringTable2.GetText(858416017)
                AppState.ProbePath = completo
                d5 = AppState.LoadDataTable(AppState.ProbePath)

                For _rowIndex = 0 To d5.Rows.Count - 1
                    tx3 = d5.Rows(_rowIndex).Item(0)
                    TargetCombo.Items.Add(tx3)
                Next
                If TargetCombo.Items.Count > 0 Then TargetCombo.Text = TargetCombo.Items(0).ToString
            End If

            AppState.ProbePath = StringTable2.GetText(858313944)
            AppState.ProbeLength = 0
            AppState.CountLines(AppState.ProbePath, AppState.ProbeLength)
            kb_selezione = AppState.ProbeLength

            AppState.ProbePath = StringTable2.GetText(858411340)
            AppState.ProbeLength = 0
            AppState.CountLines(AppState.ProbePath, AppState.ProbeLength)
            selezione = AppState.ProbeLength

            ' Over 5000 lines with a single-line selection forces FormatRadioTwo and
            ' ScopeRadioTwo. FormReady is dropped around these assignments so they don't re-enter
            ' this handler.
            If kb_selezione > 5000 And selezione = 1 Then

                AppState.FormReady = False
                FormatRadioTwo.Checked = True
                ScopeRadioTwo.Checked = True
                AppState.FormReady = True
                completo = AppState.Messages(284) & StringTable2.GetText(858772959) _
                           & Str(selezione) _
                           & AppState.Messages(148) & Str(kb_selezione) _
                           & AppState.Messages(135) & StringTable2.GetText(858402043) _
                           & AppState.Messages(964)

                MsgBox(completo, MsgBoxStyle.Information, AppState.Messages(1110))

            End If

            If FormatRadioTwo.Checked Then
                Cmb_SingleTexts_Semantic.Enabled = True
            End If
        End If

        ' Runs for unchecked senders too, so the keyword buttons and source list are reset on
        ' every change.
        Btn_Allarga_Chiavi.Enabled = False
        Btn_Run_CT_Keywords.Enabled = False
        SourceCombo.Items.Clear()
        UpdateControlStates()
    End Sub

    ''' <summary>
    ''' Both mode buttons share this handler, and only the newly checked one does the work. Limit
    ''' messages are built from seven parts.
    ''' </summary>
    Private Sub OnOptionChecked(sender As Object, e As EventArgs) Handles ModeRadioOne.CheckedChanged, ModeRadioTwo.CheckedChanged

        Dim wlm(6) As String

        If AppState.FormReady = False Then Exit Sub

        If CBool(CallByName(sender, StringTable2.GetText(858260624), CallType.Get)) Then

            AppState.ReadMode = 0
            AppState.StopListChanged = False

            UpdateControlStates()

            ' GetFormCountBox holds the entry count. Above 5000 with the first scope and first
            ' mode, ScopeRadioTwo is checked. Because FormReady is True, this raises OnSearchClick
            ' before returning.
            If ScopeRadioOne.Checked And ModeRadioOne.Checked And Val(GetFormCountBox.Text) > 5000 Then
                ScopeRadioTwo.Checked = True
                Exit Sub
            End If

            ' When neither alternative scope nor format is available, the first mode is refused
            ' and ModeRadioTwo is checked, which re-enters this handler for that button.
            If ModeRadioOne.Checked And
               Not ScopeRadioTwo.Enabled And
               Not FormatRadioOne.Enabled And
               Val(GetFormCountBox.Text) > 5000 Then

                wlm(0) = AppState.Messages(552)
                wlm(1) = GetFormCountBox.Text
                wlm(2) = StringTable2.GetText(858601946)
                wlm(3) = AppState.Messages(408)
                wlm(4) = Str(5000)
                wlm(5) = StringTable2.GetText(858402043)
                wlm(6) = AppState.Messages(862)
                MsgBox(String.Concat(wlm), MsgBoxStyle.Information, Nothing)

                ModeRadioTwo.Checked = True
                ModeRadioOne.Checked = False

                Exit Sub

            End If

            ' Selection mode 4 skips both limit checks.
            If AppState.SelectionMode <> 4 Then

                If ModeRadioOne.Checked And
                   ScopeRadioOne.Enabled And
                   Val(GetFormCountBox.Text) > 5000 Then

                    wlm(0) = AppState.Messages(552)
                    wlm(1) = GetFormCountBox.Text
                    wlm(2) = StringTable2.GetText(858601946)
                    wlm(3) = AppState.Messages(408)
                    wlm(4) = Str(5000)
                    wlm(5) = StringTable2.GetText(858402043)
                    wlm(6) = AppState.Messages(862)
                    MsgBox(String.Concat(wlm), MsgBoxStyle.Information, Nothing)

                    ScopeRadioTwo.Checked = True
                    ScopeRadioOne.Checked = False

                End If

                ' The second mode is limited by the word count in GetLemmaCountBox rather than the
                ' entry count.
                If ModeRadioTwo.Checked And
                   ScopeRadioOne.Enabled And
                   Val(GetLemmaCountBox.Text) > 5000 Then

                    wlm(0) = AppState.Messages(552)
                    wlm(1) = GetLemmaCountBox.Text
                    wlm(2) = StringTable2.GetText(858601946)
                    wlm(3) = AppState.Messages(408)
                    wlm(4) = Str(5000)
                    wlm(5) = StringTable2.GetText(858402043)
                    wlm(6) = AppState.Messages(862)
                    MsgBox(String.Concat(wlm), MsgBoxStyle.Information, Nothing)

                    ScopeRadioTwo.Checked = True
                    ScopeRadioOne.Checked = False

                End If

            End If

        End If

        ' Always resets the dependent combos and keyword buttons, then refreshes control states.
        TargetCombo.Enabled = False
        SourceCombo.Enabled = False
        Btn_Allarga_Chiavi.Enabled = False
        Btn_Run_CT_Keywords.Enabled = False

        SourceCombo.Items.Clear()
        UpdateControlStates()

    End Sub

End Class
