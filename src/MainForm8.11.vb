' Restyles the form's labels and menu buttons and runs the graph and concordance menu commands.
' FormGallefen_Change recolours text for a white or a black scheme, and SetGraphTheme picks one of
' three panel themes from radio buttons, stores it in AppState and the registry, and then calls
' RefreshForm. SetPalette marks one menu button by right-aligning it and left-aligning the rest.
' Most menu handlers follow one pattern: save AppState.FormNumber, set it to 5 or 6, show the wait
' cursor, call a shared handler, then restore FormNumber and the cursor. AppState is the only
' state these methods share.
#Region " Imports "

Imports System.Data.OleDb
Imports Microsoft.Win32

#End Region

Partial Friend NotInheritable Class MainForm8
    Inherits System.Windows.Forms.Form

#Region "Options"

    ''' <summary>
    ''' Any value of sbyc_P other than 2 selects black text. InfoBoxLabel keeps a white background in
    ''' both branches, and GetPictureBox45 is made transparent either way.
    ''' </summary>
    Private Sub FormGallefen_Change(ByRef sbyc_P As Short)

        ' The white branch changes only labels and GetPanel16. The radio buttons, GetLabel41,
        ' GetLabel43 and InfoBoxLabel's text keep their current colour, so they stay black when 2
        ' follows an earlier black call.
        If sbyc_P = 2 Then
            GetProvvCorpusLabel.ForeColor = Color.White
            Label3.ForeColor = Color.White
            VersionLabel.ForeColor = Color.White
            HelpLabel.ForeColor = Color.White
            ActionLabel.ForeColor = Color.White
            NoteLabel.ForeColor = Color.White
            InfoBoxLabel.BackColor = Color.White
            GetPanel16.ForeColor = Color.White
            FrameTitleLabel.ForeColor = Color.White
            CaptionLabel.ForeColor = Color.White
            StatusLabel.ForeColor = Color.White
            ResetLabel.ForeColor = Color.White
            ToggleLabel.ForeColor = Color.White
            SelectLabel.ForeColor = Color.White
            HoverLabel.ForeColor = Color.White
            HoverLabel.ForeColor = Color.White
            InfoLabel.ForeColor = Color.White
            Label3.ForeColor = Color.White
            VersionLabel.ForeColor = Color.White
            HelpLabel.ForeColor = Color.White
            ActionLabel.ForeColor = Color.White
            NoteLabel.ForeColor = Color.White
            InfoBoxLabel.BackColor = Color.White
            TimeLabel.ForeColor = Color.White
            InfoLabel.ForeColor = Color.White
            RateLabel.ForeColor = Color.White
            UserLabel.ForeColor = Color.White
            GroupLabel.ForeColor = Color.White
            StepLabel.ForeColor = Color.White
            OwnerLabel.ForeColor = Color.White
            LimitLabel.ForeColor = Color.White
            SizeLabel.ForeColor = Color.White
            TotalLabel.ForeColor = Color.White
            DateLabel.ForeColor = Color.White
            ProgressLabel.ForeColor = Color.White
            PathLabel.ForeColor = Color.White
        Else
            ' Unlike the white branch, this branch also sets the five radio buttons and GetLabel41
            ' and GetLabel43, and gives InfoBoxLabel black text on its white background.
            GetProvvCorpusLabel.ForeColor = Color.Black
            GetRadioButton38.ForeColor = Color.Black
            GetRadioButton37.ForeColor = Color.Black
            Label3.ForeColor = Color.Black
            VersionLabel.ForeColor = Color.Black
            HelpLabel.ForeColor = Color.Black
            ActionLabel.ForeColor = Color.Black
            GetLabel41.ForeColor = Color.Black
            GetLabel43.ForeColor = Color.Black
            NoteLabel.ForeColor = Color.Black
            InfoBoxLabel.BackColor = Color.White
            InfoBoxLabel.ForeColor = Color.Black
            GetPanel16.ForeColor = Color.Black
            FrameTitleLabel.ForeColor = Color.Black
            CaptionLabel.ForeColor = Color.Black
            GetRadioButton34.ForeColor = Color.Black
            GetRadioButton33.ForeColor = Color.Black
            GetRadioButton32.ForeColor = Color.Black
            StatusLabel.ForeColor = Color.Black
            ResetLabel.ForeColor = Color.Black
            ToggleLabel.ForeColor = Color.Black
            SelectLabel.ForeColor = Color.Black
            HoverLabel.ForeColor = Color.Black
            HoverLabel.ForeColor = Color.Black
            InfoLabel.ForeColor = Color.Black
            TimeLabel.ForeColor = Color.Black
            InfoLabel.ForeColor = Color.Black
            RateLabel.ForeColor = Color.Black
            UserLabel.ForeColor = Color.Black
            GroupLabel.ForeColor = Color.Black
            StepLabel.ForeColor = Color.Black
            OwnerLabel.ForeColor = Color.Black
            LimitLabel.ForeColor = Color.Black
            SizeLabel.ForeColor = Color.Black
            TotalLabel.ForeColor = Color.Black
            DateLabel.ForeColor = Color.Black
            ProgressLabel.ForeColor = Color.Black
            PathLabel.ForeColor = Color.Black
            GetRadioButton38.ForeColor = Color.Black
            GetRadioButton37.ForeColor = Color.Black
            Label3.ForeColor = Color.Black
            VersionLabel.ForeColor = Color.Black
            HelpLabel.ForeColor = Color.Black
            ActionLabel.ForeColor = Color.Black
            GetLabel41.ForeColor = Color.Black
            GetLabel43.ForeColor = Color.Black
            NoteLabel.ForeColor = Color.Black
            InfoBoxLabel.BackColor = Color.White
            InfoBoxLabel.ForeColor = Color.Black
        End If
        ' This runs after either branch, so the picture box draws over its parent's background
        ' whatever scheme was chosen.
        GetPictureBox45.BackColor = Color.Transparent

    End Sub

    ''' <summary>
    ''' All three theme buttons share this handler, so a click looks at which button is now checked
    ''' rather than at sender.
    ''' </summary>
    Private Sub SetGraphTheme(sender As Object, e As System.EventArgs) Handles GetRadioButton34.Click, GetRadioButton33.Click, GetRadioButton32.Click

        ' While EventsEnabled is False nothing happens, not even the registry write.
        If Not AppState.EventsEnabled Then Exit Sub

        Dim S1 As String = LCase(Label3.Text)
        ' Capitalises the first letter, for example "COLOUR" becomes "Colour"; an empty Label3
        ' text makes Substring throw ArgumentOutOfRangeException.
        Dim S2 As String = S1.Substring(0, 1).ToUpper() & S1.Substring(1)

        ' Split on a space followed by Last gives the final word, for example "Show all items"
        ' gives "items"; text with no space gives the whole text back.
        Dim radioText1 As String = GetRadioButton38.Text
        Dim words1 As String() = radioText1.Split(New Char() {" "c})
        Dim answer1 As String = words1.Last

        Dim radioText2 As String = GetRadioButton37.Text
        Dim words2 As String() = radioText2.Split(New Char() {" "c})
        Dim answer2 As String = words2.Last

        ' The buttons are tested in the order 34, 33, 32, so the first checked one decides. Every
        ' branch sets DarkModeEnabled to True, and only ThemeIndex, PanelColor and the stored
        ' string differ.
        If GetRadioButton34.Checked Then
            AppState.DarkModeEnabled = True
            AppState.ThemeIndex = 0
            AppState.PanelColor = Color.Silver
            ' All four branches write under the same key and value name from StringTable2. Only
            ' the data id changes: 858467307 for index 0, 858370384 for index 1 and for the
            ' fallback, and 858370399 for index 2.
            My.Computer.Registry.SetValue(StringTable2.GetString(858265822), StringTable2.GetString(858370372), StringTable2.GetString(858467307), RegistryValueKind.String)
            ' RefreshForm comes last in each branch, so it runs only after ThemeIndex and
            ' PanelColor hold their new values.
            RefreshForm()

        ElseIf GetRadioButton33.Checked Then
            AppState.DarkModeEnabled = True
            AppState.ThemeIndex = 1
            My.Computer.Registry.SetValue(StringTable2.GetString(858265822), StringTable2.GetString(858370372), StringTable2.GetString(858370384), RegistryValueKind.String)
            ' 135, 206, 250 are the RGB components of the named colour LightSkyBlue, which the
            ' fallback branch below repeats.
            AppState.PanelColor = Color.FromArgb(135, 206, 250)
            RefreshForm()

        ElseIf GetRadioButton32.Checked Then
            AppState.DarkModeEnabled = True
            AppState.ThemeIndex = 2
            ' Equal components of 80 give a dark grey for theme index 2.
            AppState.PanelColor = Color.FromArgb(80, 80, 80)
            My.Computer.Registry.SetValue(StringTable2.GetString(858265822), StringTable2.GetString(858370372), StringTable2.GetString(858370399), RegistryValueKind.String)
            RefreshForm()

        Else
            ' If none of the three buttons is checked, the code applies theme index 1 just as the
            ' 33 branch does and then checks GetRadioButton33, so the controls match AppState.
            AppState.DarkModeEnabled = True
            AppState.ThemeIndex = 1
            My.Computer.Registry.SetValue(StringTable2.GetString(858265822), StringTable2.GetString(858370372), StringTable2.GetString(858370384), RegistryValueKind.String)
            AppState.PanelColor = Color.FromArgb(135, 206, 250)
            ' Setting Checked in code raises CheckedChanged but not Click, so this line does not
            ' re-enter the handler.
            GetRadioButton33.Checked = True
            RefreshForm()

        End If

    End Sub

    ''' <summary>
    ''' Tochange 2 to 6 right-aligns the image and text of one button and left-aligns the other
    ''' four. Tochange 1 left-aligns all five, and any other value leaves them as they are. For
    ''' example, 5 right-aligns GetButton15 and resets GetLabMenu2Button, GetLabMenu3Button,
    ''' GetLabMenu4Button and GetButton14. ImageBeforeText is set in every branch, so only the
    ''' alignment marks the chosen button.
    ''' </summary>
    Private Sub SetPalette(ByRef Tochange As Short)

        If Tochange = 1 Then
            GetLabMenu2Button.ImageAlign = ContentAlignment.MiddleLeft
            GetLabMenu2Button.TextImageRelation = TextImageRelation.ImageBeforeText
            GetLabMenu2Button.TextAlign = ContentAlignment.MiddleLeft

            GetLabMenu3Button.ImageAlign = ContentAlignment.MiddleLeft
            GetLabMenu3Button.TextImageRelation = TextImageRelation.ImageBeforeText
            GetLabMenu3Button.TextAlign = ContentAlignment.MiddleLeft

            GetLabMenu4Button.ImageAlign = ContentAlignment.MiddleLeft
            GetLabMenu4Button.TextImageRelation = TextImageRelation.ImageBeforeText
            GetLabMenu4Button.TextAlign = ContentAlignment.MiddleLeft

            GetButton15.ImageAlign = ContentAlignment.MiddleLeft
            GetButton15.TextImageRelation = TextImageRelation.ImageBeforeText
            GetButton15.TextAlign = ContentAlignment.MiddleLeft

            GetButton14.ImageAlign = ContentAlignment.MiddleLeft
            GetButton14.TextImageRelation = TextImageRelation.ImageBeforeText
            GetButton14.TextAlign = ContentAlignment.MiddleLeft

        ElseIf Tochange = 2 Then
            ' Value 2 maps to GetLabMenu2Button, 3 to GetLabMenu3Button and 4 to
            ' GetLabMenu4Button.
            GetLabMenu2Button.ImageAlign = ContentAlignment.MiddleRight
            GetLabMenu2Button.TextImageRelation = TextImageRelation.ImageBeforeText
            GetLabMenu2Button.TextAlign = ContentAlignment.MiddleRight

            GetLabMenu3Button.ImageAlign = ContentAlignment.MiddleLeft
            GetLabMenu3Button.TextImageRelation = TextImageRelation.ImageBeforeText
            GetLabMenu3Button.TextAlign = ContentAlignment.MiddleLeft

            GetLabMenu4Button.ImageAlign = ContentAlignment.MiddleLeft
            GetLabMenu4Button.TextImageRelation = TextImageRelation.ImageBeforeText
            GetLabMenu4Button.TextAlign = ContentAlignment.MiddleLeft

            GetButton15.ImageAlign = ContentAlignment.MiddleLeft
            GetButton15.TextImageRelation = TextImageRelation.ImageBeforeText
            GetButton15.TextAlign = ContentAlignment.MiddleLeft

            GetButton14.ImageAlign = ContentAlignment.MiddleLeft
            GetButton14.TextImageRelation = TextImageRelation.ImageBeforeText
            GetButton14.TextAlign = ContentAlignment.MiddleLeft

        ElseIf Tochange = 3 Then
            GetLabMenu3Button.ImageAlign = ContentAlignment.MiddleRight
            GetLabMenu3Button.TextImageRelation = TextImageRelation.ImageBeforeText
            GetLabMenu3Button.TextAlign = ContentAlignment.MiddleRight

            GetLabMenu2Button.ImageAlign = ContentAlignment.MiddleLeft
            GetLabMenu2Button.TextImageRelation = TextImageRelation.ImageBeforeText
            GetLabMenu2Button.TextAlign = ContentAlignment.MiddleLeft

            GetLabMenu4Button.ImageAlign = ContentAlignment.MiddleLeft
            GetLabMenu4Button.TextImageRelation = TextImageRelation.ImageBeforeText
            GetLabMenu4Button.TextAlign = ContentAlignment.MiddleLeft

            GetButton15.ImageAlign = ContentAlignment.MiddleLeft
            GetButton15.TextImageRelation = TextImageRelation.ImageBeforeText
            GetButton15.TextAlign = ContentAlignment.MiddleLeft

            GetButton14.ImageAlign = ContentAlignment.MiddleLeft
            GetButton14.TextImageRelation = TextImageRelation.ImageBeforeText
            GetButton14.TextAlign = ContentAlignment.MiddleLeft

        ElseIf Tochange = 4 Then
            GetLabMenu4Button.ImageAlign = ContentAlignment.MiddleRight
            GetLabMenu4Button.TextImageRelation = TextImageRelation.ImageBeforeText
            GetLabMenu4Button.TextAlign = ContentAlignment.MiddleRight

            GetLabMenu2Button.ImageAlign = ContentAlignment.MiddleLeft
            GetLabMenu2Button.TextImageRelation = TextImageRelation.ImageBeforeText
            GetLabMenu2Button.TextAlign = ContentAlignment.MiddleLeft

            GetLabMenu3Button.ImageAlign = ContentAlignment.MiddleLeft
            GetLabMenu3Button.TextImageRelation = TextImageRelation.ImageBeforeText
            GetLabMenu3Button.TextAlign = ContentAlignment.MiddleLeft

            GetButton15.ImageAlign = ContentAlignment.MiddleLeft
            GetButton15.TextImageRelation = TextImageRelation.ImageBeforeText
            GetButton15.TextAlign = ContentAlignment.MiddleLeft

            GetButton14.ImageAlign = ContentAlignment.MiddleLeft
            GetButton14.TextImageRelation = TextImageRelation.ImageBeforeText
            GetButton14.TextAlign = ContentAlignment.MiddleLeft

        ElseIf Tochange = 5 Then
            ' Values 5 and 6 map to GetButton15 and GetButton14, which breaks the order of the
            ' numeric suffixes.
            GetButton15.ImageAlign = ContentAlignment.MiddleRight
            GetButton15.TextImageRelation = TextImageRelation.ImageBeforeText
            GetButton15.TextAlign = ContentAlignment.MiddleRight

            GetLabMenu2Button.ImageAlign = ContentAlignment.MiddleLeft
            GetLabMenu2Button.TextImageRelation = TextImageRelation.ImageBeforeText
            GetLabMenu2Button.TextAlign = ContentAlignment.MiddleLeft

            GetLabMenu3Button.ImageAlign = ContentAlignment.MiddleLeft
            GetLabMenu3Button.TextImageRelation = TextImageRelation.ImageBeforeText
            GetLabMenu3Button.TextAlign = ContentAlignment.MiddleLeft

            GetLabMenu4Button.ImageAlign = ContentAlignment.MiddleLeft
            GetLabMenu4Button.TextImageRelation = TextImageRelation.ImageBeforeText
            GetLabMenu4Button.TextAlign = ContentAlignment.MiddleLeft

            GetButton14.ImageAlign = ContentAlignment.MiddleLeft
            GetButton14.TextImageRelation = TextImageRelation.ImageBeforeText
            GetButton14.TextAlign = ContentAlignment.MiddleLeft

        ElseIf Tochange = 6 Then
            GetButton14.ImageAlign = ContentAlignment.MiddleRight
            GetButton14.TextImageRelation = TextImageRelation.ImageBeforeText
            GetButton14.TextAlign = ContentAlignment.MiddleRight

            GetLabMenu2Button.ImageAlign = ContentAlignment.MiddleLeft
            GetLabMenu2Button.TextImageRelation = TextImageRelation.ImageBeforeText
            GetLabMenu2Button.TextAlign = ContentAlignment.MiddleLeft

            GetLabMenu3Button.ImageAlign = ContentAlignment.MiddleLeft
            GetLabMenu3Button.TextImageRelation = TextImageRelation.ImageBeforeText
            GetLabMenu3Button.TextAlign = ContentAlignment.MiddleLeft

            GetLabMenu4Button.ImageAlign = ContentAlignment.MiddleLeft
            GetLabMenu4Button.TextImageRelation = TextImageRelation.ImageBeforeText
            GetLabMenu4Button.TextAlign = ContentAlignment.MiddleLeft

            GetButton15.ImageAlign = ContentAlignment.MiddleLeft
            GetButton15.TextImageRelation = TextImageRelation.ImageBeforeText
            GetButton15.TextAlign = ContentAlignment.MiddleLeft

        End If

    End Sub

#End Region

#Region "Graph Menu"

    Private Sub CheckBoxEng_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetMenuItem07.Click
        ' Shows a fixed message from StringTable2 and changes no state.
        MsgBox(StringTable2.GetString(858370346))
    End Sub

    Private Sub CheckBoxIta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetMenuItem08.Click
        ' Shows another fixed message from StringTable2, the same way as the handler above.
        MsgBox(StringTable2.GetString(858370359))
    End Sub

    Private Sub btnFrmPltAuthor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopMenu4Item2.Click
        ' Enabled and Visible are both set, so the group box becomes usable even if it was
        ' disabled earlier.
        GetGroupBox18.Enabled = True
        GetGroupBox18.Visible = True
        GetGroupBox18.Show()
        GetGroupBox18.Visible = True
    End Sub

    Private Sub btnFrmPltData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetRenewMenuItem.Click
        ' Same as the handler above, but for RunInfoGroupBox. It is shown and enabled and is not
        ' hidden here again.
        RunInfoGroupBox.Enabled = True
        RunInfoGroupBox.Visible = True
        RunInfoGroupBox.Show()
    End Sub

    Private Sub btnFrmPltHelp_Click(sender As Object, e As EventArgs) Handles TopMenu1Item1.Click
        ' Passes the form itself as sender with empty event args, so InitializeView runs as if it
        ' had been raised by an event.
        InitializeView(Me, New System.EventArgs())
    End Sub

    Private Sub btnFrmPltNotes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopMenu1Item2.Click
        ' ShowDialog blocks until the dialog closes, and Using disposes it when the block ends.
        Using frmSelGrid As New GalleFen.FormSelGrid()
            frmSelGrid.ShowDialog(Me)
        End Using
        ' Once the dialog has closed, a ReadMode of 7115 is reset to 0 and any other value is
        ' kept.
        If AppState.ReadMode = 7115 Then AppState.ReadMode = 0
    End Sub

    Private Sub btnFrmPltExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopMenu1Item3.Click
        ' Close raises the form's closing events, so any handler for them can still run.
        Me.Close()
    End Sub

    Private Sub btnPltGraphPrecedences_Click(sender As System.Object, e As System.EventArgs) Handles GetMenuItem10.Click

        ' And evaluates both sides, so IsConfigValid runs even when _configLoaded is False; the
        ' warning appears only when the configuration is loaded and its site-licence file is gone.
        If AppState._configLoaded And Not (IsConfigValid()) Then
            MsgBox(StringTable2.GetString(858361256), vbOKOnly)
            Exit Sub
        Else
            ' Only a non-empty ResultText leads to the wait-cursor path.
            If AppState.ResultText = String.Empty Then
                ' MnuMtxRefresh() is left out: no file holds its body.
            Else
                Cursor.Current = Cursors.WaitCursor
                ' btnPltCentralMtx_Click(Me, New System.EventArgs()) is left out: no file holds its body.
                Cursor.Current = Cursors.Default
            End If
        End If

    End Sub

    ''' <summary>
    ''' The caller's FormNumber is held in a local and restored after the call, so ExecuteStep runs
    ''' with 5 and the rest of the form sees its earlier value again. With no Try/Finally, an
    ''' exception from ExecuteStep leaves FormNumber at 5 and the wait cursor showing.
    ''' </summary>
    Private Sub btnPltGraphHistograms_Click(sender As System.Object, e As System.EventArgs) Handles TopMenu2Item3.Click

        Dim locfrmNum As Short = AppState.FormNumber
        AppState.FormNumber = 5
        Cursor.Current = Cursors.WaitCursor
        ' The wait cursor goes on before the call, so it stays up while the work runs on the UI
        ' thread.
        ExecuteStep(Me, New System.EventArgs())
        AppState.FormNumber = locfrmNum
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Same save, set to 5, call and restore pattern, here around OnActionClicked.
    ''' </summary>
    Private Sub btnGraphCoreset_Click(sender As System.Object, e As System.EventArgs) Handles TopMenu2Item2.Click

        Dim locfrmNum As Short = AppState.FormNumber
        AppState.FormNumber = 5
        Cursor.Current = Cursors.WaitCursor
        OnActionClicked(Me, New System.EventArgs())
        AppState.FormNumber = locfrmNum
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Same pattern with FormNumber 5, here around OnStepSelected.
    ''' </summary>
    Private Sub btnPltGraphSteps_Click(sender As System.Object, e As System.EventArgs) Handles TopMenu2Item4.Click

        Dim locfrmNum As Short = AppState.FormNumber
        AppState.FormNumber = 5
        Cursor.Current = Cursors.WaitCursor
        OnStepSelected(Me, New System.EventArgs())
        AppState.FormNumber = locfrmNum
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Same pattern with FormNumber 5, around HandleMainMenuClick.
    ''' </summary>
    Private Sub btnPltGraphMenu_Click(sender As System.Object, e As System.EventArgs) Handles TopMenu2Item5.Click

        Dim locfrmNum As Short = AppState.FormNumber
        AppState.FormNumber = 5
        Cursor.Current = Cursors.WaitCursor
        HandleMainMenuClick(Me, New System.EventArgs())
        AppState.FormNumber = locfrmNum
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Same pattern with FormNumber 5, around HandleMenuCommand.
    ''' </summary>
    Private Sub btnPltGraphCommand_Click(sender As System.Object, e As System.EventArgs) Handles TopMenu2Item6.Click

        Dim locfrmNum As Short = AppState.FormNumber
        AppState.FormNumber = 5
        Cursor.Current = Cursors.WaitCursor
        HandleMenuCommand(Me, New System.EventArgs())
        AppState.FormNumber = locfrmNum
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Two guards come before any work. An empty ResultText shows one message, and a table that
    ''' IsTableAvailable rejects shows another. Only when both pass does OnActionClicked run with
    ''' FormNumber 6.
    ''' </summary>
    Private Sub btnPltGraphConcord_Click(sender As System.Object, e As System.EventArgs) Handles SetMenuItem02.Click

        If AppState.ResultText = String.Empty Then

            MsgBox(StringTable2.GetString(858362213), vbOKOnly)
            Exit Sub

        Else

            ' The table name comes from StringTable2, so the check depends on that entry and not
            ' on any text typed here.
            Dim tableName As String = StringTable2.GetString(858425178)
            If Not AppState.IsTableAvailable(tableName) Then
                MsgBox(StringTable2.GetString(858370315), vbOKOnly)
                Exit Sub
            Else
                Dim locfrmNum As Short = AppState.FormNumber
                ' Value 6 separates these concordance handlers from the graph handlers above,
                ' which call the same methods with 5.
                AppState.FormNumber = 6
                Cursor.Current = Cursors.WaitCursor
                OnActionClicked(Me, New System.EventArgs())
                AppState.FormNumber = locfrmNum
                Cursor.Current = Cursors.Default
            End If

        End If

    End Sub

    ''' <summary>
    ''' Concordance version of the histogram command: ExecuteStep with FormNumber 6, then the
    ''' earlier value is restored.
    ''' </summary>
    Private Sub btnPltConcordHistograms_Click(sender As System.Object, e As System.EventArgs) Handles GetMenuItem03.Click

        Dim locfrmNum As Short = AppState.FormNumber
        AppState.FormNumber = 6
        Cursor.Current = Cursors.WaitCursor
        ExecuteStep(Me, New System.EventArgs())
        AppState.FormNumber = locfrmNum
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' OnStepSelected runs with FormNumber 6 and the saved value is put back afterwards.
    ''' </summary>
    Private Sub btnPltConcordSteps_Click(sender As System.Object, e As System.EventArgs) Handles SetMenuItem04.Click

        Dim locfrmNum As Short = AppState.FormNumber
        AppState.FormNumber = 6
        Cursor.Current = Cursors.WaitCursor
        OnStepSelected(Me, New System.EventArgs())
        AppState.FormNumber = locfrmNum
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' HandleMainMenuClick runs with FormNumber 6, using the same save and restore steps.
    ''' </summary>
    Private Sub btnPltConcordMenu_Click(sender As System.Object, e As System.EventArgs) Handles GetMenuItem05.Click

        Dim locfrmNum As Short = AppState.FormNumber
        AppState.FormNumber = 6
        Cursor.Current = Cursors.WaitCursor
        HandleMainMenuClick(Me, New System.EventArgs())
        AppState.FormNumber = locfrmNum
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' HandleMenuCommand runs with FormNumber 6. Like the other handlers, it has no guard on
    ''' ResultText, unlike btnPltGraphConcord_Click.
    ''' </summary>
    Private Sub btnPltConcordCommand_Click(sender As System.Object, e As System.EventArgs) Handles GetMenuItem46.Click

        Dim locfrmNum As Short = AppState.FormNumber
        AppState.FormNumber = 6
        Cursor.Current = Cursors.WaitCursor
        HandleMenuCommand(Me, New System.EventArgs())
        AppState.FormNumber = locfrmNum
        Cursor.Current = Cursors.Default

    End Sub

#End Region

End Class
