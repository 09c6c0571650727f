' A two-choice dialog that reads its setup from AppState and reports the user's choice back only
' through AppState fields (ReadMode, ekz(19), LabelCount, LabelOutput). On load it fills
' ComboInput, either with distinct values from AppState.GetDistinctValues in modes 3 and 5 or with
' row numbers otherwise. It then captions the two radio buttons from StringTable2 by UnitIndex,
' and lets LabelOutput or ReadMode override captions, visibility and layout. The confirm button
' turns the checked option and combo text into ReadMode 1 or 2, and cancel sets ReadMode 3. The
' CheckedChanged handler only warns about option 0 and changes no state.
Partial Friend Class OptionsDialog2
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Load works in three ordered phases: fill the combo, set captions by UnitIndex, then apply
    ''' the mode-specific overrides. Because later branches overwrite captions set earlier, moving a
    ''' phase changes which text the user sees.
    ''' </summary>
    Private Sub OptionsDialog2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim j, k As Integer
        Dim mpt As String
        Dim K1, K2 As String

        Dim lp, nrow As Integer

        ComboInput.Visible = True

        ' The first row becomes the default combo text, so the distinct-value query is expected to
        ' return at least one row.
        If AppState.emn = 3 Then
            ComboInput.Width = 100
            AppState.ProbePath = StringTable2.GetString(858743439)
            Dim table_T_cat = AppState.GetDistinctValues(AppState.ProbePath)
            For i = 0 To table_T_cat.Rows.Count - 1
                ComboInput.Items.Add(table_T_cat.Rows(i).Item(0))
            Next i
            ComboInput.Text = CStr(table_T_cat.Rows(0).Item(0))
        ElseIf AppState.emn = 5 Then
            ' In mode 5, option 0 can be chosen only when ReadMode is 544 on entry.
            If AppState.ReadMode = 544 Then : _Option1_0.Enabled = True : Else : _Option1_0.Enabled = False : End If
            ComboInput.Width = 110
            AppState.ProbePath = StringTable2.GetString(858744134)
            Dim table_UW = AppState.GetDistinctValues(AppState.ProbePath)
            ' nrow keeps the row count for the option 0 caption built in the ReadMode 544 branch
            ' further down.
            nrow = table_UW.Rows.Count
            For i = 0 To table_UW.Rows.Count - 1
                ComboInput.Items.Add(table_UW.Rows(i).Item(0))

            Next i
            ComboInput.Text = CStr(table_UW.Rows(0).Item(0))

        Else
            ' Str pads positive numbers with a leading space, so the items read " 1", " 2" and so
            ' on. Val in TastoAbilita_Click ignores that space. With TextRowCount 0 the list stays
            ' empty but the text is still " 1".
            For i = 1 To AppState.TextRowCount
                ComboInput.Items.Add(Str(i))
            Next i
            ComboInput.Text = Str(1)
        End If

        Text = StringTable2.GetString(858419389)

        Dim rstr As String = Nothing

        ' UnitIndex picks one of four caption sets. Any other value leaves the designer captions
        ' in place.
        Select Case AppState.UnitIndex
            Case 1
                If AppState.emn = 3 Then
                    _Option1_0.Text = StringTable2.GetString(858744116)
                Else
                    _Option1_0.Text = StringTable2.GetString(858744093)
                End If
                _Option1_1.Text = StringTable2.GetString(858744318)
            Case 2
                If AppState.emn = 3 Then
                    _Option1_0.Text = StringTable2.GetString(858744239)
                Else
                    _Option1_0.Text = StringTable2.GetString(858743905)
                End If
                _Option1_1.Text = StringTable2.GetString(858743872)
            Case 3
                If AppState.emn = 3 Then
                    _Option1_0.Text = StringTable2.GetString(858743863)
                Else
                    _Option1_0.Text = StringTable2.GetString(858744041)
                End If
                _Option1_1.Text = StringTable2.GetString(858744008)
            Case 4
                If AppState.emn = 3 Then
                    _Option1_0.Text = StringTable2.GetString(858743994)
                Else
                    _Option1_0.Text = StringTable2.GetString(858744686)
                End If
                _Option1_1.Text = StringTable2.GetString(858744655)
        End Select

        ' LabelOutput 335 shows both options with option 1 checked, so the combo value is used
        ' unless the user switches.
        If AppState.emn = 3 And AppState.LabelOutput = 335 Then
            Text = StringTable2.GetString(858744633)
            Select Case AppState.UnitIndex
                Case 1
                    _Option1_0.Text = StringTable2.GetString(858519774)
                    _Option1_1.Text = StringTable2.GetString(858744591)
                Case 2
                    _Option1_0.Text = StringTable2.GetString(858519689)
                    _Option1_1.Text = StringTable2.GetString(858744770)
                Case 3
                    _Option1_0.Text = StringTable2.GetString(858520443)
                    _Option1_1.Text = StringTable2.GetString(858744762)
                Case 4
                    _Option1_0.Text = StringTable2.GetString(858520362)
                    _Option1_1.Text = StringTable2.GetString(858744430)
            End Select

            _Option1_1.Visible = True
            ComboInput.Visible = True
            _Option1_1.Checked = True
            ComboInput.Left = _Option1_1.Left + _Option1_1.Width + 10

        ElseIf AppState.emn = 3 And AppState.LabelOutput = 331 Then
            ' The 335 and 331 branches skip the theming and RestrictedMode check that run at the
            ' end of the Else branch.
            Text = StringTable2.GetString(858744633)
            ' This also raises CheckedChanged, but that handler returns at once in MainForm10's
            ' mode 3.
            _Option1_0.Checked = True
            Select Case AppState.UnitIndex
                Case 1
                    _Option1_0.Text = StringTable2.GetString(858519774)
                    _Option1_1.Text = StringTable2.GetString(858744591)
                Case 2
                    _Option1_0.Text = StringTable2.GetString(858519689)
                    _Option1_1.Text = StringTable2.GetString(858744770)
                Case 3
                    _Option1_0.Text = StringTable2.GetString(858520443)
                    _Option1_1.Text = StringTable2.GetString(858744762)
                Case 4
                    _Option1_0.Text = StringTable2.GetString(858520362)
                    _Option1_1.Text = StringTable2.GetString(858744430)
            End Select

            ' With option 1 and the combo hidden, option 0 is moved down 20 pixels to stand alone.
            _Option1_0.Top = _Option1_0.Top + 20
            _Option1_1.Visible = False
            ComboInput.Visible = False
            ComboInput.Left = _Option1_1.Left + _Option1_1.Width + 10

        Else
            ' These three Ifs are independent, but they test different emn and LabelOutput values,
            ' so at most one of them runs.
            If AppState.emn = 3 And AppState.LabelOutput = 332 Then
                Text = StringTable2.GetString(858743478)
                _Option1_0.Enabled = True
                _Option1_1.Checked = True
                Select Case AppState.UnitIndex
                    Case 1
                        _Option1_1.Text = StringTable2.GetString(858744356)
                        K1 = StringTable2.GetString(858744331)
                        K2 = StringTable2.GetString(858744560)
                    Case 2
                        _Option1_1.Text = StringTable2.GetString(858744512)
                        K1 = StringTable2.GetString(858744486)
                        K2 = StringTable2.GetString(858744465)
                    Case 3
                        _Option1_1.Text = StringTable2.GetString(858749284)
                        K1 = StringTable2.GetString(858749259)
                        K2 = StringTable2.GetString(858749241)
                    Case 4
                        _Option1_1.Text = StringTable2.GetString(858749212)
                        K1 = StringTable2.GetString(858749437)
                        K2 = StringTable2.GetString(858749361)
                End Select
                AppState.ProbePath = StringTable2.GetString(858426660)
                ' ProbeLength is zeroed before LoadHeaders and again after, so any value it holds
                ' after the call is discarded.
                AppState.ProbeLength = 0
                AppState.LoadHeaders(AppState.ProbePath, AppState.ProbeLength)
                AppState.PrepareMessage(AppState.Messages(1489)) : AppState.PrepareMessage(AppState.Messages(855))
                mpt = Strings.Left(AppState.Messages(600), Len(AppState.Messages(600)) - 1)
                _Option1_0.Text = K1 & StringTable2.GetString(858749323)
                AppState.ProbeLength = 0

            End If

            If AppState.emn = 3 And AppState.LabelOutput = 333 Then
                Text = StringTable2.GetString(858749343)
                _Option1_1.Checked = True
                _Option1_0.Enabled = True
                ' lp starts at 0 and is read after LoadHeaders to choose the caption. If it is
                ' still 0, the K2 form is used.
                lp = 0
                AppState.ProbePath = StringTable2.GetString(858313944)
                AppState.LoadHeaders(AppState.ProbePath, lp)
                Select Case AppState.UnitIndex
                    Case 1
                        _Option1_1.Text = StringTable2.GetString(858749043)
                        K1 = StringTable2.GetString(858744331)
                        K2 = StringTable2.GetString(858744560)
                    Case 2
                        _Option1_1.Text = StringTable2.GetString(858749005)
                        K1 = StringTable2.GetString(858744486)
                        K2 = StringTable2.GetString(858744465)
                    Case 3
                        _Option1_1.Text = StringTable2.GetString(858748974)
                        K1 = StringTable2.GetString(858749259)
                        K2 = StringTable2.GetString(858749241)
                    Case 4
                        _Option1_1.Text = StringTable2.GetString(858748942)
                        K1 = StringTable2.GetString(858749437)
                        K2 = StringTable2.GetString(858749361)
                End Select
                AppState.ProbePath = StringTable2.GetString(858426660)
                AppState.ProbeLength = 0
                AppState.LoadHeaders(AppState.ProbePath, AppState.ProbeLength)
                AppState.PrepareMessage(AppState.Messages(1489)) : AppState.PrepareMessage(AppState.Messages(855))

                ' For example, lp 600 gives K1 plus the fixed suffix. lp 120 gives K2, a fixed
                ' text, "120" and another text, with Trim removing the leading space Str adds.
                If lp > 500 Then
                    _Option1_0.Text = K1 & StringTable2.GetString(858749323)
                Else
                    _Option1_0.Text = K2 & StringTable2.GetString(858410043) & Trim(Str(lp)) & StringTable2.GetString(858397353)
                End If
                AppState.ProbeLength = 0

            End If

            ' The caption embeds nrow, for example 12 when the distinct-value table had 12 rows.
            ' Both options move 10 pixels left, and the combo is later placed flush against option
            ' 1 without the usual 10-pixel gap.
            If AppState.emn = 5 And AppState.ReadMode = 544 Then
                Text = AppState.Messages(1410)
                _Option1_1.Text = StringTable2.GetString(858749163)
                _Option1_0.Text = StringTable2.GetString(858749151) & nrow & StringTable2.GetString(858749109)
                _Option1_1.Left = _Option1_1.Left - 10
                _Option1_0.Left = _Option1_0.Left - 10
            End If
            ' Theming runs before the RestrictedMode check, so the restriction has the final say
            ' and disables option 0 even where it was enabled above.
            Call AppState.ApplyTheme(Me)
            If AppState.RestrictedMode Then _Option1_0.Enabled = False

            If AppState.emn = 5 And AppState.ReadMode = 544 Then
                ComboInput.Left = _Option1_1.Left + _Option1_1.Width
            Else
                ComboInput.Left = _Option1_1.Left + _Option1_1.Width + 10
            End If
        End If
    End Sub

    Private Sub Annulla_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Annulla.Click

        ' ReadMode 3 is the result for cancel. No other AppState field is changed.
        AppState.ReadMode = 3
        Me.Close() : Me.Dispose()
    End Sub

    Private Sub TastoAbilita_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TastoAbilita.Click
        ' ReadMode 544 is overwritten here with 1 or 2, so this branch applies only to the first
        ' confirm of such a session.
        If AppState.emn = 5 And AppState.ReadMode = 544 Then
            If _Option1_1.Checked Then
                AppState.ekz(19) = Trim(ComboInput.Text)
                AppState.ReadMode = 1
            Else
                AppState.ReadMode = 2
            End If
            Me.Close() : Me.Dispose() : Exit Sub
        End If

        ' In the other mode 3 and mode 5 cases the dialog clears LabelOutput and always reports
        ' ReadMode 2. Only ekz(19) tells the two choices apart.
        If AppState.emn = 3 Or AppState.emn = 5 Then
            AppState.LabelOutput = 0

            If _Option1_1.Checked Then
                AppState.ekz(19) = Trim(ComboInput.Text)
            Else
                ' An empty ekz(19) means the whole set. ReadMode is 2 for both choices in
                ' these modes.
                AppState.ekz(19) = String.Empty
            End If
            AppState.ReadMode = 2
            Me.Close() : Me.Dispose() : Exit Sub

        End If

        ' In the remaining modes, option 0 means ReadMode 1. When NumericOptions(13) is 3 that
        ' choice is refused with a message and the dialog stays open.
        If _Option1_0.Checked Then

            If AppState.NumericOptions(13) = 3 Then
                MsgBox(StringTable2.GetString(858380605))
            Else
                AppState.ReadMode = 1
                Me.Close() : Me.Dispose()
            End If

        Else

            ' Val(" 3") gives 3. An entry that is empty, non-numeric or below 1 gives a value
            ' under 1, so the click is ignored and the dialog stays open without a message.
            If Val(ComboInput.Text) < 1 Then Exit Sub
            ' LabelCount takes the numeric combo value, for example 3 from " 3".
            AppState.LabelCount = Val(ComboInput.Text)
            AppState.ReadMode = 2
            Me.Close() : Me.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' CheckedChanged fires on both checking and unchecking, but only the checked case warns. The
    ''' warning leaves option 0 checked, and TastoAbilita_Click repeats the NumericOptions(13) test
    ''' on confirm.
    ''' </summary>
    Private Sub Option1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Option1_0.CheckedChanged
        If AppState.emn = 3 Then
            Exit Sub
        End If
        If _Option1_0.Checked Then
            If AppState.NumericOptions(13) = 3 Then
                MsgBox(StringTable2.GetString(858380605))
                Exit Sub
            End If
        End If
    End Sub

End Class
