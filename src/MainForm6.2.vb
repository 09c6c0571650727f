' Drives a search dialog whose combo boxes cascade: with FormatRadioOne checked, a committed
' LimitCombo choice or a timer tick fills TargetCombo from a query built around the term1_GW text,
' committing TargetCombo runs RunSearch, and committing SourceCombo enables the execute buttons.
' RunSearch checks counts through AppState and then fills or locks SourceCombo. Each probe puts
' its query text in AppState.ProbePath, zeroes AppState.ProbeLength and reads ProbeLength back
' after the call. The search handlers first reset AppState.ReadMode to 0 and AppState.Temp to
' False. Closing the form disposes it and shows the host's barra again.
Partial Friend NotInheritable Class MainForm6
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripSplitButton As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ReduceItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnlargeItem As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents ToolStripTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Private WithEvents ExecuteButton As Nevron.UI.WinForm.Controls.NButton
    Public WithEvents MaxColLabel As System.Windows.Forms.Label
    Public WithEvents FormCountBox As System.Windows.Forms.TextBox
    Public WithEvents LemmaCountBox As System.Windows.Forms.TextBox
    Public WithEvents MinColLabel As System.Windows.Forms.Label
    Friend WithEvents TopicNumeric As System.Windows.Forms.NumericUpDown

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            ' The extended style makes Windows paint the form and all its child controls in one
            ' double-buffered pass, which cuts flicker when many controls repaint together.
            Dim cp As CreateParams = MyBase.CreateParams
            'Turn on WS_EX_COMPOSITED
            cp.ExStyle = (cp.ExStyle Or &H2000000)
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' Save and Cancel share this handler, so neither button runs any save logic here; both just
    ''' close the form.
    ''' </summary>
    Private Sub OnCancelClick(ByVal sender As Object, ByVal e As EventArgs) Handles SaveButton.Click, CancelButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' A committed TargetCombo choice reruns the whole search check with TargetCombo as sender.
    ''' </summary>
    Private Sub OnRunSearchClick(ByVal sender As Object, ByVal e As EventArgs) Handles TargetCombo.SelectionChangeCommitted
        Call RunSearch(TargetCombo, New EventArgs)
    End Sub

    Private Sub RunSearch(ByVal sender As Object, ByVal e As EventArgs)
        AppState.ReadMode = 0
        AppState.Temp = False
        If FormatRadioOne.Checked = True Then
            AppState.ekz(2) = term1_GW.Text
            AppState.ekz(3) = TargetCombo.Text
            If AppState.ekz(2) <> vbNullString And AppState.ekz(3) <> vbNullString Then
                ' Single quotes in the target text are doubled so the text can sit inside a quoted
                ' literal in the query.
                AppState.ProbePath = StringTable2.GetString(858596726) + AppState.ekz(2) + StringTable2.GetString(858315267) + Replace(AppState.ekz(3), "'", "''") + StringTable2.GetString(858596448)
                AppState.ProbeLength = 0
                Call AppState.GetRecordCount(AppState.ProbePath, AppState.ProbeLength)
                ' The pair needs at least three records; with a count of 2 the user is told the
                ' count, both ekz slots are cleared and SourceCombo and both execute buttons are
                ' disabled before leaving.
                If AppState.ProbeLength < 3 Then
                    MsgBox(StringTable2.GetString(858464935) + UCase(AppState.ekz(3)) + StringTable2.GetString(858327284) + AppState.Messages(672) + StringTable2.GetString(858327232) + Str(AppState.ProbeLength) + StringTable2.GetString(858327246) + AppState.Messages(542), MsgBoxStyle.Exclamation, StringTable2.GetString(858396743))
                    AppState.ekz(2) = ""
                    AppState.ekz(3) = ""
                    SourceCombo.Enabled = False
                    Me.ExecuteButton.Enabled = False
                    ExecuteToolButton.Enabled = False
                    Exit Sub
                End If
            End If
        End If
        If term1_GW.Text = vbNullString Then
            MsgBox(AppState.Messages(833) + StringTable2.GetString(858402043) + AppState.Messages(1152), MsgBoxStyle.Information)
            Exit Sub
        End If
        If FormatRadioOne.Checked = True And term1_GW.Text <> vbNullString Then
            Dim Ctool_0 As Int16
            ' Only a ValidationCode of 3 runs the count and source lookup below; any other value
            ' skips straight to enabling SourceCombo.
            If AppState.ValidationCode = 3 Then Ctool_0 = 1 Else Ctool_0 = 0
            If Ctool_0 = 1 Then
                Dim qTotDoc As Integer
                AppState.ProbePath = StringTable2.GetString(858411340)
                AppState.ProbeLength = 0
                Call AppState.GetCountValue(AppState.ProbePath, AppState.ProbeLength)
                qTotDoc = AppState.ProbeLength
                AppState.ProbePath = StringTable2.GetString(858596428)
                AppState.ProbeLength = 0
                Call AppState.GetRecordCount(AppState.ProbePath, AppState.ProbeLength)
                Dim qTotLem As Integer = AppState.ProbeLength
                AppState.ProbePath = StringTable2.GetString(858313944)
                AppState.ProbeLength = 0
                Call AppState.GetCountValue(AppState.ProbePath, AppState.ProbeLength)
                Dim QMaxCol As Integer = AppState.ProbeLength
                ' Fewer than two from the first count or no records from the second leaves
                ' SourceCombo empty and locked.
                If qTotDoc < 2 Or qTotLem < 1 Then
                    SourceCombo.Items.Clear()
                    SourceCombo.Enabled = False
                    Exit Sub
                End If

                AppState.ProbePath = StringTable2.GetString(858596546) + term1_GW.Text + StringTable2.GetString(858597231)
                Dim VetLab As DataTable
                VetLab = AppState.GetDataTable(AppState.ProbePath)
                Dim z As Integer = VetLab.Rows.Count
                If z <> 0 Then
                    SourceCombo.Items.Clear()

                    ' Each row's first column becomes a SourceCombo entry, and the first row is
                    ' preselected.
                    For i As Integer = 0 To VetLab.Rows.Count - 1
                        SourceCombo.Items.Add(VetLab.Rows(i).Item(0))
                    Next
                    SourceCombo.Text = VetLab.Rows(0).Item(0)


                End If
                ' With zero or one row, SourceCombo instead shows the upper-cased scalar text and
                ' is locked. For one row this replaces the preselected entry.
                If z <= 1 Then
                    AppState.ProbePath = StringTable2.GetString(858597205) + Replace(term1_GW.Text, "'", "''") + StringTable2.GetString(858392976)

                    Dim zText As String = ""
                    Call AppState.GetScalarText(AppState.ProbePath, zText)
                    SourceCombo.Text = UCase(zText)
                    SourceCombo.Enabled = False

                    ' The empty branch means ErrorLabel and TargetCombo are enabled unless
                    ' ErrorLabel is already enabled and a target is chosen.
                    If ErrorLabel.Enabled = True And TargetCombo.Text <> vbNullString Then
                    Else
                        ErrorLabel.Enabled = True
                        TargetCombo.Enabled = True
                    End If
                    Exit Sub
                End If
            End If
            SourceCombo.Enabled = True
            ' A CancelButton font of 20 points or more keeps SourceCombo locked.
            If CancelButton.Font.SizeInPoints >= 20 Then SourceCombo.Enabled = False
        Else
            SourceCombo.Items.Clear()
            SourceCombo.Enabled = False

        End If

        ' With both first radios checked, both execute buttons are enabled whatever SourceCombo's
        ' state.
        If FormatRadioOne.Checked = True And ScopeRadioOne.Checked = True Then
            If SourceCombo.Enabled = False Then
                Me.ExecuteButton.Enabled = True
                ExecuteToolButton.Enabled = True
            End If
            Me.ExecuteButton.Enabled = True
            ExecuteToolButton.Enabled = True
        End If
        ' ScopeRadioOne always leaves SourceCombo locked, even after it was enabled above.
        If ScopeRadioOne.Checked = True Then SourceCombo.Enabled = False
    End Sub

    ''' <summary>
    ''' Buttons are only ever enabled here, never disabled, and only when all three texts are
    ''' non-empty.
    ''' </summary>
    Private Sub EnableActionButtons(ByVal sender As Object, ByVal e As System.EventArgs) Handles SourceCombo.SelectionChangeCommitted
        AppState.ReadMode = 0
        AppState.Temp = False
        If FormatRadioOne.Checked = True Then
            If term1_GW.Text <> vbNullString And TargetCombo.Text <> vbNullString And SourceCombo.Text <> vbNullString Then
                Me.ExecuteButton.Enabled = True
                ExecuteToolButton.Enabled = True
            End If

        End If
    End Sub


    Private Sub OnMouseHandled(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Marking the wheel event handled stops the control's default reaction; the cast throws if
        ' the arguments are not HandledMouseEventArgs.
        CType(e, System.Windows.Forms.HandledMouseEventArgs).Handled = True
    End Sub

    Private Sub OnInputIdle(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshTimer.Tick
        ' The tick refreshes suggestions only while CampioneSpezzoni is set and Temp is False.
        ' Since UpdateSuggestions resets Temp to False, ticks keep refreshing until other code
        ' sets Temp.
        If Not AppState.CampioneSpezzoni Then Exit Sub
        If AppState.Temp = True Then Exit Sub
        Call UpdateSuggestions(term1_GW, New EventArgs)
        Return
    End Sub

    Private Sub UpdateSuggestions(ByVal sender As Object, ByVal e As EventArgs) Handles LimitCombo.SelectionChangeCommitted
        AppState.ReadMode = 0
        AppState.Temp = False
        If term1_GW.Text = vbNullString Then Exit Sub
        ' Any earlier source choice is dropped because the target list is about to be rebuilt.
        SourceCombo.Items.Clear()
        SourceCombo.Enabled = False


        If term1_GW.Text = vbNullString Then Exit Sub
        If FormatRadioOne.Checked = True Then
            TargetCombo.Items.Clear()
            Dim LevaApici As String = Trim(term1_GW.Text)

            Dim VetLab As DataTable
            ' The trimmed term is placed into the query twice, between three string-table pieces.
            AppState.ProbePath = StringTable2.GetString(858284942) + LevaApici + StringTable2.GetString(858597313) + LevaApici + StringTable2.GetString(858416017)
            VetLab = AppState.GetDataTable(AppState.ProbePath)

            Dim ContaNumField As String
            ' Each row's first column becomes a TargetCombo entry; an empty result leaves the list
            ' empty but still enabled.
            For _rowIndex = 0 To VetLab.Rows.Count - 1
                ContaNumField = VetLab.Rows(_rowIndex).Item(0)
                TargetCombo.Items.Add(ContaNumField)
            Next
            TargetCombo.Enabled = True
            TargetCombo.Enabled = True

        End If

        term1_GW.Visible = True
        ' FormatRadioTwo needs no target or source choice, so the execute buttons are enabled as
        ' soon as a term exists.
        If FormatRadioTwo.Checked = True Then
            Me.ExecuteButton.Enabled = True
            ExecuteToolButton.Enabled = True
        End If

    End Sub



    Private Sub OnFormClosedCleanup(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The form is disposed inside its own closed event, then the host's barra is made visible
        ' again.
        Me.Dispose()
        FormHost.form_1_T.barra.Visible = True
    End Sub

End Class
