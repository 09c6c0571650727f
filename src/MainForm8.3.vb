' Switches the form between three analysis modes, one handler per menu button. Each handler writes
' its mode number to AppState.FormNumber, relabels the same five option labels and their tooltips,
' recolours the five marker boxes and ends with SetPalette for that mode. Mode 1 enables
' everything without checks. Modes 2 and 3 first refuse the switch when a loaded config fails
' IsConfigValid, and grey out all options when AppState.ResultText is empty. Otherwise they probe
' worksheet row counts through the shared AppState.ProbePath and ProbeLength and disable single
' options whose count falls outside a range. Label texts come from AppState.Messages and
' StringTable2, chosen by AppState.UnitIndex (1 to 4).
Partial Friend NotInheritable Class MainForm8
    Inherits Form

    ''' <summary>
    ''' Mode 1 needs no config or result check. It enables all five labels, paints the markers green
    ''' and sets the Reset, Select and Hover tooltips to an empty string, which replaces any tooltip
    ''' text left by modes 2 and 3.
    ''' </summary>
    Private Sub InitializeView(e As Object, [as] As EventArgs) Handles GetLabMenu1Button.Click
        B_Rows.Visible = False
        GetButton15.TextAlign = ContentAlignment.MiddleLeft
        GetButton14.TextAlign = ContentAlignment.MiddleLeft
        ' This mode number matches the argument passed to SetPalette at the end.
        AppState.FormNumber = 1

        ' These texts depend only on UnitIndex. For a UnitIndex outside 1 to 4 the Select assigns
        ' nothing, so the first seven stay Nothing. VB concatenation treats Nothing as an empty
        ' string, which leaves the labels with only their fixed suffixes.
        Dim TuoTitolo As String
        Dim tuoTitoloMedio As String
        Dim tuoSottoTitoloMedio As String
        Dim tuoPrimoTitolo As String
        Dim tuoSottoTitoloCombo As String
        Dim tuoSottotitolo As String
        Dim tuoTitoloLista As String
        Dim TitoloTabella As String = String.Empty
        Dim tuoTitoloAiuto As String = Nothing

        Select Case AppState.UnitIndex
            Case 1
                tuoPrimoTitolo = StringTable2.GetString(858354313)
                tuoTitoloMedio = StringTable2.GetString(858355048)
                tuoSottoTitoloMedio = StringTable2.GetString(858355183)
                tuoSottoTitoloCombo = StringTable2.GetString(858355146)
                tuoSottotitolo = StringTable2.GetString(858355120)
                tuoTitoloLista = StringTable2.GetString(858355076)
                ' Units 1, 3 and 4 build the Toggle tooltip by putting the lowercased
                ' Messages(213) between two table strings, while unit 2 uses a single string.
                TuoTitolo = StringTable2.GetString(858354792) & LCase(AppState.Messages(213)) & StringTable2.GetString(858354761)
                TitoloTabella = StringTable2.GetString(858354882)
                tuoTitoloAiuto = StringTable2.GetString(858354906)
            Case 2
                tuoPrimoTitolo = StringTable2.GetString(858354873)
                tuoTitoloMedio = StringTable2.GetString(858355554)
                tuoSottoTitoloMedio = StringTable2.GetString(858355686)
                tuoSottoTitoloCombo = StringTable2.GetString(858355654)
                tuoSottotitolo = StringTable2.GetString(858355635)
                tuoTitoloLista = StringTable2.GetString(858355595)
                TuoTitolo = StringTable2.GetString(858355309)
                TitoloTabella = StringTable2.GetString(858355338)
                tuoTitoloAiuto = StringTable2.GetString(858360160)
            Case 3
                tuoPrimoTitolo = StringTable2.GetString(858360133)
                tuoTitoloMedio = StringTable2.GetString(858360126)
                tuoSottoTitoloMedio = StringTable2.GetString(858360199)
                tuoSottoTitoloCombo = StringTable2.GetString(858359908)
                tuoSottotitolo = StringTable2.GetString(858359897)
                tuoTitoloLista = StringTable2.GetString(858359859)
                TuoTitolo = StringTable2.GetString(858359830) & LCase(AppState.Messages(213)) & StringTable2.GetString(858360052)
                TitoloTabella = StringTable2.GetString(858360692)
                tuoTitoloAiuto = StringTable2.GetString(858360658)
            Case 4
                tuoPrimoTitolo = StringTable2.GetString(858360629)
                tuoTitoloMedio = StringTable2.GetString(858360806)
                tuoSottoTitoloMedio = StringTable2.GetString(858360431)
                tuoSottoTitoloCombo = StringTable2.GetString(858360399)
                tuoSottotitolo = StringTable2.GetString(858360377)
                tuoTitoloLista = StringTable2.GetString(858360336)
                TuoTitolo = StringTable2.GetString(858360564) & LCase(AppState.Messages(213)) & StringTable2.GetString(858360538)
                TitoloTabella = StringTable2.GetString(858361171)
                tuoTitoloAiuto = StringTable2.GetString(858361134)
        End Select

        SubtitleLabel.Text = TitoloTabella & StringTable2.GetString(858361110)
        LegendLabel.Text = tuoPrimoTitolo
        ResetLabel.Text = tuoSottoTitoloMedio & StringTable2.GetString(858361312)
        ToggleLabel.Text = tuoSottoTitoloCombo & StringTable2.GetString(858361291)
        ' Select and Hover texts both start with Messages(1578) and the same separator, followed
        ' by the unit's subtitle or list title.
        SelectLabel.Text = AppState.Messages(1578) & StringTable2.GetString(858397869) & tuoSottotitolo
        HoverLabel.Text = AppState.Messages(1578) & StringTable2.GetString(858397869) & tuoTitoloLista
        LegendLabel.Enabled = True
        ResetLabel.Enabled = True
        ToggleLabel.Enabled = True
        SelectLabel.Enabled = True
        HoverLabel.Visible = True
        HoverLabel.Enabled = True
        MarkerPictureBox2.Visible = True

        ' Green markers belong to mode 1. Mode 2 uses blue, mode 3 uses orange, and both use grey
        ' (169, 169, 169) when their options are disabled.
        MarkerPictureBox5.BackColor = Color.FromArgb(52, 153, 70)
        MarkerPictureBox1.BackColor = Color.FromArgb(52, 153, 70)
        MarkerPictureBox4.BackColor = Color.FromArgb(52, 153, 70)
        MarkerPictureBox3.BackColor = Color.FromArgb(52, 153, 70)
        MarkerPictureBox2.BackColor = Color.FromArgb(52, 153, 70)
        MarkerPictureBox2.Visible = True

        MainToolTip.UseFading = True
        MainToolTip.UseAnimation = True
        MainToolTip.IsBalloon = True
        MainToolTip.ShowAlways = True
        MainToolTip.AutoPopDelay = 3000
        MainToolTip.InitialDelay = 100
        ' The Legend tooltip repeats the label's own text, appends the help title and a table
        ' string, and then puts the medium title on a new line.
        MainToolTip.SetToolTip(LegendLabel, LegendLabel.Text & tuoTitoloAiuto & StringTable2.GetString(858361251) & Environment.NewLine & tuoTitoloMedio)

        MainToolTip.SetToolTip(ResetLabel, String.Empty)
        MainToolTip.SetToolTip(ToggleLabel, TuoTitolo)
        MainToolTip.SetToolTip(SelectLabel, String.Empty)
        MainToolTip.SetToolTip(HoverLabel, String.Empty)
        ' This tooltip copies GetButton13's text as it is at this moment.
        MainToolTip.SetToolTip(GetPictureBox45, GetButton13.Text)

        ' Mode 1 aligns this button's image and text to the right, and modes 2 and 3 put them back
        ' to the left, so the alignment follows the active mode.
        GetLabMenu1Button.ImageAlign = ContentAlignment.MiddleRight
        GetLabMenu1Button.TextImageRelation = TextImageRelation.ImageBeforeText
        GetLabMenu1Button.TextAlign = ContentAlignment.MiddleRight

        SetPalette(1)

    End Sub

    Friend Sub HandleModeTwoClick(e As Object, [as] As EventArgs) Handles GetLabMenu2Button.Click
        ' VB's And evaluates both sides, so IsConfigValid runs even when _configLoaded is False. The
        ' switch is refused only when the config is loaded and the data is not ready.
        If AppState._configLoaded And Not IsConfigValid() Then
            ' The switch is refused here before FormNumber or any label changes, so the previous
            ' mode stays fully in place.
            MsgBox(StringTable2.GetString(858361256))
        Else
            GetButton15.TextAlign = ContentAlignment.MiddleLeft
            GetButton14.TextAlign = ContentAlignment.MiddleLeft
            ' PopTable, RIGHE_Cont and B_Rows are hidden before any data check, so they stay
            ' hidden even when the switch later stops at the empty-result or low-row check.
            PopTable.Visible = False
            RIGHE_Cont.Visible = False
            B_Rows.Visible = False
            ' This undoes the table title that mode 1 writes to SubtitleLabel.
            SubtitleLabel.Text = _baseTitle
            AppState.FormNumber = 2
            LegendLabel.Text = Trim(AppState.Messages(29))
            ToggleLabel.Text = Trim(AppState.Messages(34))

            ' Only the ResetLabel text varies by unit here, and units 1 and 2 share the same
            ' string.
            Select Case AppState.UnitIndex
                Case 1
                    ResetLabel.Text = StringTable2.GetString(858360956)
                Case 2
                    ResetLabel.Text = StringTable2.GetString(858360956)
                Case 3
                    ResetLabel.Text = StringTable2.GetString(858360919)
                Case 4
                    ResetLabel.Text = StringTable2.GetString(858360887)
            End Select

            SelectLabel.Text = Trim(AppState.Messages(1579))

            HoverLabel.Text = Trim(AppState.Messages(33))
            HoverLabel.Visible = True

            ' An empty ResultText greys out all five options and shows the unit's message.
            ' FormNumber stays 2, but neither the tooltips nor SetPalette(2) run.
            If AppState.ResultText = String.Empty Then
                LegendLabel.Enabled = False
                ResetLabel.Enabled = False
                ToggleLabel.Enabled = False
                SelectLabel.Enabled = False
                HoverLabel.Enabled = False
                MarkerPictureBox5.BackColor = Color.FromArgb(169, 169, 169)
                MarkerPictureBox1.BackColor = Color.FromArgb(169, 169, 169)
                MarkerPictureBox4.BackColor = Color.FromArgb(169, 169, 169)
                MarkerPictureBox3.BackColor = Color.FromArgb(169, 169, 169)
                MarkerPictureBox2.BackColor = Color.FromArgb(169, 169, 169)
                MarkerPictureBox2.Visible = True
                Select Case AppState.UnitIndex
                    Case 1
                        MsgBox(StringTable2.GetString(858360849))
                    Case 2
                        MsgBox(StringTable2.GetString(858361071))
                    Case 3
                        MsgBox(StringTable2.GetString(858361039))
                    Case 4
                        MsgBox(StringTable2.GetString(858361007))
                End Select

            Else

                LegendLabel.Enabled = True
                ResetLabel.Enabled = True
                ToggleLabel.Enabled = True
                SelectLabel.Enabled = True
                HoverLabel.Enabled = True
                ' Blue markers stay even when single labels are disabled by the row-count checks
                ' below.
                MarkerPictureBox5.BackColor = Color.FromArgb(66, 133, 244)
                MarkerPictureBox1.BackColor = Color.FromArgb(66, 133, 244)
                MarkerPictureBox4.BackColor = Color.FromArgb(66, 133, 244)
                MarkerPictureBox3.BackColor = Color.FromArgb(66, 133, 244)
                MarkerPictureBox2.BackColor = Color.FromArgb(66, 133, 244)
                MarkerPictureBox2.Visible = True

                Dim numerodoc As Long
                Dim DBProvv As DataTable
                Dim TitCol As String
                ' The table names are loaded before any probe. ProbeLength is zeroed before each
                ' count and read back afterwards, so each comparison sees only the count from its
                ' own call.
                DataBootstrap.LoadTableNames()
                AppState.ProbePath = StringTable2.GetString(858360979)
                AppState.ProbeLength = 0
                AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)

                ' The small-data check runs only when this count is below 10000. A count of 9999
                ' loads the sheet and counts its rows, while 10000 skips straight to the next
                ' probe with no row minimum.
                If AppState.ProbeLength < 10000 Then
                    ' WKN picks which sheet path is loaded: a value of 1 selects one path and any
                    ' other value selects the other.
                    If AppState.WKN = 1 Then
                        AppState.ProbePath = StringTable2.GetString(858361673)
                    Else
                        AppState.ProbePath = StringTable2.GetString(858361409)
                    End If
                    DBProvv = AppState.LoadSheet(AppState.ProbePath)
                    numerodoc = DBProvv.Rows.Count
                    ' Fewer than 10 rows ends the switch: 9 rows blocks it and 10 passes.
                    ' Everything is greyed out and the method exits before the tooltips and
                    ' SetPalette(2) run, although FormNumber is already 2.
                    If numerodoc < 10 Then
                        MsgBox(StringTable2.GetString(858358137), MsgBoxStyle.Exclamation, StringTable2.GetString(858396743))

                        LegendLabel.Enabled = False
                        ResetLabel.Enabled = False
                        ToggleLabel.Enabled = False
                        SelectLabel.Enabled = False
                        HoverLabel.Enabled = False
                        MarkerPictureBox5.BackColor = Color.FromArgb(169, 169, 169)
                        MarkerPictureBox1.BackColor = Color.FromArgb(169, 169, 169)
                        MarkerPictureBox4.BackColor = Color.FromArgb(169, 169, 169)
                        MarkerPictureBox3.BackColor = Color.FromArgb(169, 169, 169)
                        MarkerPictureBox2.BackColor = Color.FromArgb(169, 169, 169)
                        MarkerPictureBox2.Visible = True
                        AppState.Scrivi_analisi_effettuata()
                        Cursor.Current = Cursors.Default
                        Exit Sub
                    End If
                    AppState.ProbeLength = 0
                End If

                TitCol = StringTable2.GetString(858435355)
                ' This second probe runs only when the named sheet exists. Without that sheet,
                ' every label keeps the enabled state set above.
                If AppState.SheetExists(TitCol) Then
                    AppState.ProbePath = StringTable2.GetString(858313944)
                    AppState.ProbeLength = 0
                    AppState.CountSheetRows(AppState.ProbePath, AppState.ProbeLength)
                    ' Or evaluates both sides. A count of 7 disables Legend, Reset and Toggle, and
                    ' the next check also disables Hover. A count of 6000 disables the first three
                    ' and leaves Hover enabled. SelectLabel is not affected by these counts.
                    If AppState.ProbeLength < 10 Or AppState.ProbeLength > 5000 Then
                        LegendLabel.Enabled = False
                        ResetLabel.Enabled = False
                        ToggleLabel.Enabled = False
                    End If

                    If AppState.ProbeLength < 10 Then
                        HoverLabel.Enabled = False
                    End If

                End If

                MainToolTip.UseFading = True
                MainToolTip.UseAnimation = True
                MainToolTip.IsBalloon = True
                MainToolTip.ShowAlways = True
                MainToolTip.AutoPopDelay = 3000
                MainToolTip.InitialDelay = 100

                ' Tooltips are assigned only when the switch completes. After either early stop,
                ' the tooltips of the previous mode remain.
                MainToolTip.SetToolTip(LegendLabel, AppState.Messages(451))
                MainToolTip.SetToolTip(ResetLabel, AppState.Messages(452))


                ' Unit 1 gets a table string for the Toggle tooltip, and the other units get
                ' Messages(304).
                If AppState.UnitIndex = 1 Then
                    MainToolTip.SetToolTip(ToggleLabel, StringTable2.GetString(858358219))
                Else
                    MainToolTip.SetToolTip(ToggleLabel, AppState.Messages(304))
                End If


                MainToolTip.SetToolTip(SelectLabel, AppState.Messages(170) & StringTable2.GetString(858358206))
                MainToolTip.SetToolTip(HoverLabel, AppState.Messages(1172))


                GetLabMenu1Button.ImageAlign = ContentAlignment.MiddleLeft
                GetLabMenu1Button.TextImageRelation = TextImageRelation.ImageBeforeText
                GetLabMenu1Button.TextAlign = ContentAlignment.MiddleLeft
                SetPalette(2)
            End If
        End If
    End Sub

    Private Sub HandleModeThreeClick(e As Object, [as] As EventArgs) Handles LabMenu3Button.Click
        ' Mode 3 uses the same guard, control hiding and empty-result check as mode 2, then adds
        ' more row-count probes and can delete a set of worksheets.
        If AppState._configLoaded And Not IsConfigValid() Then
            MsgBox(StringTable2.GetString(858361256))
        Else
            GetButton15.TextAlign = ContentAlignment.MiddleLeft
            GetButton14.TextAlign = ContentAlignment.MiddleLeft
            PopTable.Visible = False
            RIGHE_Cont.Visible = False
            B_Rows.Visible = False
            SubtitleLabel.Text = _baseTitle
            AppState.FormNumber = 3

            LegendLabel.Text = Trim(AppState.Messages(24))
            ResetLabel.Text = Trim(AppState.Messages(1430))
            ToggleLabel.Text = Trim(AppState.Messages(30))
            SelectLabel.Text = Trim(AppState.Messages(1528))
            HoverLabel.Text = StringTable2.GetString(858358169)

            ' The unit-specific Hover text replaces the default assigned just above. For a
            ' UnitIndex outside 1 to 4 the default stays.
            Select Case AppState.UnitIndex
                Case 1
                    HoverLabel.Text = StringTable2.GetString(858358169)
                Case 2
                    HoverLabel.Text = StringTable2.GetString(858357835)
                Case 3
                    HoverLabel.Text = StringTable2.GetString(858357812)
                Case 4
                    HoverLabel.Text = StringTable2.GetString(858357995)
            End Select
            HoverLabel.Visible = True
            ' Slot 40 of Xls_simboli_tabella receives the uppercased Hover text. It is written
            ' after the unit Select, so it holds the final label, and it is written even when the
            ' switch later stops.
            AppState.Xls_simboli_tabella(40) = UCase(HoverLabel.Text)


            ' For unit 3 the Legend text from Messages(24) is replaced by a table string.
            If AppState.UnitIndex = 3 Then LegendLabel.Text = StringTable2.GetString(858357976)

            If AppState.ResultText = String.Empty Then
                LegendLabel.Enabled = False
                ResetLabel.Enabled = False
                ToggleLabel.Enabled = False
                SelectLabel.Enabled = False
                HoverLabel.Enabled = False
                MarkerPictureBox2.Visible = True
                MarkerPictureBox5.BackColor = Color.FromArgb(169, 169, 169)
                MarkerPictureBox1.BackColor = Color.FromArgb(169, 169, 169)
                MarkerPictureBox4.BackColor = Color.FromArgb(169, 169, 169)
                MarkerPictureBox3.BackColor = Color.FromArgb(169, 169, 169)
                MarkerPictureBox2.BackColor = Color.FromArgb(169, 169, 169)

                Select Case AppState.UnitIndex
                    Case 1
                        MsgBox(StringTable2.GetString(858360849))
                    Case 2
                        MsgBox(StringTable2.GetString(858361071))
                    Case 3
                        MsgBox(StringTable2.GetString(858361039))
                    Case 4
                        MsgBox(StringTable2.GetString(858361007))
                End Select
            Else
                LegendLabel.Enabled = True
                ResetLabel.Enabled = True
                ToggleLabel.Enabled = True
                SelectLabel.Enabled = True
                HoverLabel.Enabled = True
                MarkerPictureBox2.Visible = True
                ' Orange markers stay even when single labels are disabled by the row-count checks
                ' below.
                MarkerPictureBox5.BackColor = Color.FromArgb(247, 153, 32)
                MarkerPictureBox1.BackColor = Color.FromArgb(247, 153, 32)
                MarkerPictureBox4.BackColor = Color.FromArgb(247, 153, 32)
                MarkerPictureBox3.BackColor = Color.FromArgb(247, 153, 32)
                MarkerPictureBox2.BackColor = Color.FromArgb(247, 153, 32)

                Dim wks As Short
                Dim DBProvv As DataTable
                Dim numerodoc As Long
                Dim ValoreVariabileNumerica As Boolean
                Dim nomeFoglio As String
                Dim sheetName As String
                Dim DB_Res As DataTable
                Dim Test_DoubleSplit_Multivariata As String

                DataBootstrap.LoadTableNames()

                AppState.ProbePath = StringTable2.GetString(858360979)
                AppState.ProbeLength = 0
                AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                If AppState.ProbeLength < 10000 Then
                    ' The wait cursor is set only when this count is below 10000, that is, just
                    ' before the sheet is loaded. The early exit below restores the default
                    ' cursor.
                    Cursor.Current = Cursors.WaitCursor
                    If AppState.WKN = 1 Then
                        AppState.ProbePath = StringTable2.GetString(858361673)
                    Else
                        AppState.ProbePath = StringTable2.GetString(858361409)
                    End If
                    DBProvv = AppState.LoadSheet(AppState.ProbePath)
                    numerodoc = DBProvv.Rows.Count
                    If numerodoc < 10 Then
                        MsgBox(StringTable2.GetString(858357900), MsgBoxStyle.Exclamation, StringTable2.GetString(858396743))
                        LegendLabel.Enabled = False
                        ResetLabel.Enabled = False
                        ToggleLabel.Enabled = False
                        SelectLabel.Enabled = False
                        HoverLabel.Enabled = False
                        MarkerPictureBox5.BackColor = Color.FromArgb(169, 169, 169)
                        MarkerPictureBox1.BackColor = Color.FromArgb(169, 169, 169)
                        MarkerPictureBox4.BackColor = Color.FromArgb(169, 169, 169)
                        MarkerPictureBox3.BackColor = Color.FromArgb(169, 169, 169)
                        MarkerPictureBox2.BackColor = Color.FromArgb(169, 169, 169)
                        MarkerPictureBox2.Visible = True
                        AppState.Scrivi_analisi_effettuata()
                        Cursor.Current = Cursors.Default
                        Exit Sub
                    End If
                    AppState.ProbeLength = 0
                End If

                AppState.ProbePath = StringTable2.GetString(858489933)
                AppState.ProbeLength = 0
                ' This count only feeds ValoreVariabileNumerica, which decides ToggleLabel further
                ' down.
                AppState.CountSheetRows(AppState.ProbePath, AppState.ProbeLength)

                ValoreVariabileNumerica = False
                ' The range is inclusive: 19 gives False, 20 and 99999 give True, and 100000 gives
                ' False.
                If AppState.ProbeLength >= 20 And AppState.ProbeLength <= 99999 Then
                    ValoreVariabileNumerica = True
                End If

                nomeFoglio = StringTable2.GetString(858435355)
                ' Without this sheet, Legend, Reset and Toggle keep the enabled state from above
                ' until the later checks.
                If AppState.SheetExists(nomeFoglio) Then
                    AppState.ProbePath = StringTable2.GetString(858313944)
                    AppState.ProbeLength = 0
                    AppState.CountSheetRows(AppState.ProbePath, AppState.ProbeLength)
                    ' In this mode LegendLabel and ToggleLabel need 30 to 5000 rows, while
                    ' ResetLabel needs 50 to 5000. ResetLabel is enabled again explicitly when the
                    ' count is in range.
                    If AppState.ProbeLength < 30 Or AppState.ProbeLength > 5000 Then
                        LegendLabel.Enabled = False
                        ToggleLabel.Enabled = False
                    End If

                    If AppState.ProbeLength < 50 Or AppState.ProbeLength > 5000 Then
                        ResetLabel.Enabled = False
                    Else
                        ResetLabel.Enabled = True
                    End If

                End If
                ' This line decides ToggleLabel on its own and overrides every earlier setting.
                ' ProbeLength here is the sheet count from above when that sheet exists; otherwise
                ' it still holds the count behind ValoreVariabileNumerica. With the flag True, 30
                ' enables the label and 29 disables it. With the flag False it is disabled
                ' whatever the count.
                If ValoreVariabileNumerica And AppState.ProbeLength >= 30 And AppState.ProbeLength <= 5000 Then ToggleLabel.Enabled = True Else ToggleLabel.Enabled = False
                ' This third probe feeds only the LegendLabel check that follows.
                AppState.ProbePath = StringTable2.GetString(858506473)
                AppState.ProbeLength = 0
                AppState.CountSheetRows(AppState.ProbePath, AppState.ProbeLength)
                ' This line only ever disables LegendLabel, so a disable from the earlier range
                ' checks still holds. A count of 40 or of 300001 disables it, while 50 and 300000
                ' both pass.
                If AppState.ProbeLength < 50 Or AppState.ProbeLength > 300000 Then LegendLabel.Enabled = False
                ' wks stays 0 unless the stored sheets fail the checks below. A value of 3 deletes
                ' four sheets, including the one whose existence starts this check.
                wks = 0
                nomeFoglio = StringTable2.GetString(858401371)
                If AppState.SheetExists(nomeFoglio) Then

                    sheetName = StringTable2.GetString(858492249)
                    ' When the first sheet exists but this second one does not, wks becomes 3 and
                    ' the set is deleted.
                    If AppState.SheetExists(sheetName) Then
                        AppState.ProbePath = StringTable2.GetString(858401446)
                        DB_Res = AppState.LoadSheet(AppState.ProbePath)

                        ' The test compares the name of the third column (zero-based index 2) with
                        ' an expected string, so the loaded table must have at least three
                        ' columns. Any other name sets wks to 3.
                        If DB_Res.Columns(2).ColumnName.ToString <> StringTable2.GetString(858392959) Then
                            wks = 3
                        End If
                    Else

                        wks = 3
                    End If

                    If wks = 3 Then
                        sheetName = StringTable2.GetString(858492177)
                        AppState.Delete_Worksheet(sheetName)
                        sheetName = StringTable2.GetString(858492249)
                        AppState.Delete_Worksheet(sheetName)
                        sheetName = StringTable2.GetString(858492209)
                        AppState.Delete_Worksheet(sheetName)
                        sheetName = StringTable2.GetString(858401371)
                        AppState.Delete_Worksheet(sheetName)
                    End If

                End If

                ' A table string is appended to Messages(1431) to form the Reset tooltip.
                Test_DoubleSplit_Multivariata = StringTable2.GetString(858358554)
                MainToolTip.UseFading = True
                MainToolTip.UseAnimation = True
                MainToolTip.IsBalloon = True
                MainToolTip.ShowAlways = True
                MainToolTip.AutoPopDelay = 3000
                MainToolTip.InitialDelay = 100

                MainToolTip.SetToolTip(LegendLabel, AppState.Messages(450))
                MainToolTip.SetToolTip(ResetLabel, AppState.Messages(1431) & Test_DoubleSplit_Multivariata)
                MainToolTip.SetToolTip(ToggleLabel, AppState.Messages(329))
                MainToolTip.SetToolTip(SelectLabel, AppState.Messages(1529))
                MainToolTip.SetToolTip(HoverLabel, StringTable2.GetString(858358750))
                GetLabMenu1Button.ImageAlign = ContentAlignment.MiddleLeft
                GetLabMenu1Button.TextImageRelation = TextImageRelation.ImageBeforeText
                GetLabMenu1Button.TextAlign = ContentAlignment.MiddleLeft
                ' The mode 3 palette is applied only on this completed path. The early stops leave
                ' the previous palette in place.
                SetPalette(3)
            End If
        End If
    End Sub
End Class
