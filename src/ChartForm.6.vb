' Runs one load-and-report pass on the form through LoadAndReport. Nearly every step branches on
' AppState._isLocked, and it applies settings and actions looked up by number in StringTable2.
' AppState carries all shared state: ProbePath, ProbeLength and ResultValue are reused as scratch
' for each probe, so each path must be set right before the call that reads it. The order is a
' length probe and range check, then a level lookup, GenerateReport, a refill of three combo boxes
' with cluster numbers, revealing the working controls and a closing message. The FormHost
' progress form is closed on each of the method's three exits.
Partial Friend NotInheritable Class ChartForm
  Inherits Form

#Region "Data"

#End Region

#Region "Pulsante OK"

  ''' <summary>
  ''' Fields the results of GenerateReport: the checks before the call decide whether it runs at
  ''' all, and the steps after it rebuild the combos and show the controls that depend on the
  ''' report.
  ''' </summary>
  Private Sub LoadAndReport()
    Dim Strtemp As String = Nothing
    Dim GaretaY As Short
    Dim ByScomponi As String
    Dim boolTemp2 As Boolean
    Dim ixpu As Integer
    Dim igiu As Integer
    Dim TavUni As Integer
    Dim TavUnis As Integer

    ' In locked mode, an elm of 1414 (which GenerateReport leaves) or 228 is reset to 0 and the
    ' method returns before any control changes, closing the progress form as its other exits do.
    If AppState._isLocked = True Then
      If AppState.elm = 1414 Or AppState.elm = 228 Then
        AppState.elm = 0
        FormHost.GetInstance().GetProgressForm().Close()
        Exit Sub
      ElseIf AppState.elr(13) = 3 Then
        ' In locked mode with elr(13) equal to 3, saving, file selection and color are turned off
        ' before the pass begins.
        SaveButton.Enabled = False
        Btn_Files_Select.Enabled = False
        ColorButton.Enabled = False
        AppState.elr(13) = 3
      End If
    End If

    ' Unlocked mode clears ekz(11) and stops RefreshTimer so no refresh fires during the load.
    ' Locked mode instead applies two settings.
    If AppState._isLocked = False Then
      AppState.ekz(11) = String.Empty
      RefreshTimer.Enabled = False
    Else
      ByScomponi = StringTable2.GetString(858389307)
      AppState.ApplySetting(ByScomponi)
      ByScomponi = StringTable2.GetString(858389266)
      AppState.ApplySetting(ByScomponi)
    End If
    SaveButton.Enabled = False

    Cursor.Current = Cursors.WaitCursor
    BrowseButton.Visible = False

    Dim avfw(AppState.UnitCount) As Integer
    Dim prq(1, AppState.UnitCount) As String
    ShowResults()

    Lbl_UNDER_Construction.Visible = True
    GetFirstPictureBox.Visible = True
    ColorButton.Visible = False
    ExitButton.Visible = False
    ByScomponi = StringTable2.GetString(858664115)
    AppState.ApplySetting(ByScomponi)
    ' GaretaY works as a 0/1 flag. When the option is set, GaretaY is 1 and the mode-specific
    ' actions below are skipped. When it is not set, GaretaY stays 0 and they run.
    GaretaY = 0
    ByScomponi = StringTable2.GetString(858406747)
    If AppState.IsOptionSet(ByScomponi) Then GaretaY = 1
    If GaretaY <> 1 Then
      If AppState._isLocked = False Then
        AppState.ProbePath = StringTable2.GetString(858664074)
        AppState.ApplyAction(AppState.ProbePath)
      Else
        ByScomponi = StringTable2.GetString(858381231)
        AppState.ApplySetting(ByScomponi)
        AppState.ProbePath = StringTable2.GetString(858381241)
        AppState.ApplyAction(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(858664705)
        AppState.ApplyAction(AppState.ProbePath)
      End If
    End If

    ' ProbeLength is zeroed before the probe, so if the call leaves it unchanged, the checks below
    ' see 0 and not a length from an earlier probe.
    AppState.ApplySetting(_filePaths(3))
    AppState.ProbePath = StringTable2.GetString(858429628)
    AppState.ProbeLength = 0
    AppState.GetProbeLength(AppState.ProbePath, AppState.ProbeLength)

    If AppState._isLocked = False Then
      LegendGroup.Visible = False
      ' Exit is enabled only for a length of at most 100000 and when ekz(1) differs from
      ' the listed string.
      If AppState.ProbeLength <= 100000 And AppState.ekz(1) <> StringTable2.GetString(858377767) Then
        ExitButton.Enabled = True
      Else
        ExitButton.Enabled = False
      End If

      LegendCombo.Items.Clear()
      LegendCombo.Items.Add(StringTable2.GetString(858402430))

      AppState.IsReady = False
      LegendCombo.Text = StringTable2.GetString(858402430)
      ' Unlocked data outside 50 to 300000 is rejected: 49 fails, while 50 and 300000 pass. The
      ' progress form is closed here as well, as on the normal path, StatusCode becomes 69 and the
      ' form closes. The openers' ReadMode 69 is not set: their 69 branch does not restore the main
      ' window, which the load this exit returns into minimizes.
      If AppState.ProbeLength < 50 Or AppState.ProbeLength > 300000 Then
        MsgBox(AppState.Messages(541) + StringTable2.GetString(858431201) + Str(AppState.ProbeLength) + StringTable2.GetString(858487285) + AppState.Messages(750), MsgBoxStyle.Exclamation, StringTable2.GetString(858396743))
        FormHost.GetInstance().GetProgressForm().Close()
        Cursor.Current = Cursors.Default
        AppState.StatusCode = 69
        Me.Close()
        Exit Sub
      End If
    End If

    If AppState._isLocked = False Then
      ' A level below 1, such as 0, is fetched through QueryValue and narrowed with CShort. A
      ' queried value above 32767 would overflow and throw.
      If AppState.CurrentLevel < 1 Then
        AppState.ProbePath = StringTable2.GetString(858664842)
        AppState.ProbeLength = 0
        AppState.QueryValue(AppState.ProbePath, AppState.ProbeLength)
        AppState.CurrentLevel = CShort(AppState.ProbeLength)
      End If
      ' Strtemp is only built in unlocked mode. In locked mode it is still Nothing when it reaches
      ' GenerateReport.
      Strtemp = StringTable2.GetString(858392175) + Trim(Str(AppState.CurrentLevel))
      GaretaY = 0
      GaretaY = 0
      ByScomponi = StringTable2.GetString(858392515)
      If AppState.IsOptionSet(ByScomponi) Then GaretaY = 1
      Cursor.Current = Cursors.WaitCursor
      GetThirdLabel.ForeColor = Color.White
      GetThirdLabel.Refresh()
    Else
      Cursor.Current = Cursors.WaitCursor
      GetThirdLabel.ForeColor = Color.White
      GetThirdLabel.Refresh()
      ByScomponi = StringTable2.GetString(858381231)
      AppState.ApplySetting(ByScomponi)
      AppState.ProbePath = StringTable2.GetString(858381241)
      AppState.ApplyAction(AppState.ProbePath)
      ByScomponi = StringTable2.GetString(858382138)
      AppState.ApplySetting(ByScomponi)
    End If

    boolTemp2 = False
    ' The report is produced here with the lock flag, a False boolTemp2, Strtemp and the current
    ' level. IsReady, set False earlier in unlocked mode, turns True only after this returns.
    Me.GenerateReport(AppState._isLocked, boolTemp2, Strtemp, AppState.CurrentLevel)

    AppState.IsReady = True

    ' The item count is read once when the loop starts, so removing index 0 that many times
    ' empties the list. With no items, the body never runs.
    For _rowIndex = 1 To GetQuinaryComboBox.Items.Count Step 1
      GetQuinaryComboBox.Items.RemoveAt(0)
    Next

    GetTertiaryComboBox.Items.Clear()
    GetQuaternaryComboBox.Items.Clear()
    GetQuinaryComboBox.Items.Clear()
    ' Each combo gets entries for 1 to ClusterCount. Str gives non-negative numbers a leading
    ' space, so 3 becomes " 3". A ClusterCount of 0 or less leaves all three lists empty.
    For _rowIndex = 1 To AppState.ClusterCount
      GetTertiaryComboBox.Items.Add(Str(_rowIndex))
      GetQuaternaryComboBox.Items.Add(Str(_rowIndex))
      GetQuinaryComboBox.Items.Add(Str(_rowIndex))
    Next

    GetTertiaryComboBox.Text = StringTable2.GetString(858406142)
    GetQuaternaryComboBox.Text = StringTable2.GetString(858406086)
    GetQuinaryComboBox.Text = StringTable2.GetString(858406142)

    ' Unlocked mode compares elr(13) with 3 and locked mode compares ValidationCode with
    ' 99. The two actions run only when they differ.
    If AppState._isLocked = False Then
      ixpu = CInt(AppState.elr(13))
      igiu = 3
    Else
      ixpu = AppState.ValidationCode
      igiu = 99
    End If
    If ixpu <> igiu Then
      AppState.ProbePath = StringTable2.GetString(858287253)
      AppState.ApplyAction(AppState.ProbePath)
      ' The action path is the level number placed between two table strings. For example,
      ' CurrentLevel 4 yields prefix + "4" + suffix.
      AppState.ProbePath = StringTable2.GetString(858664532) + CStr(AppState.CurrentLevel) + StringTable2.GetString(858397353)
      AppState.ApplyAction(AppState.ProbePath)
    End If

    ' In locked mode, About is enabled and shown only when ekz(13) matches the listed string. The
    ' other controls shown in this branch are also shown unconditionally below.
    If AppState._isLocked = True Then
      If AppState.ekz(13) = StringTable2.GetString(858391784) Then
        AboutButton.Enabled = True
        AboutButton.Visible = True
      End If
      SaveButton.Visible = True
      ResetButton.Visible = True
      ExportButton.Visible = True
      GetQuinaryComboBox.Visible = True
      StopButton.Visible = True
      Btn_Files_Select.Visible = True
    Else
      ExitButton.Visible = True
      ByScomponi = StringTable2.GetString(858405888)
      AppState.ApplySetting(ByScomponi)
      ByScomponi = StringTable2.GetString(858405910)
      AppState.ApplySetting(ByScomponi)
      ByScomponi = StringTable2.GetString(858406122)
      AppState.ApplySetting(ByScomponi)
    End If

    ResizeButton.Enabled = True
    RotateButton.Enabled = True
    ZoomButton.Enabled = True
    GetFirstLabel.Visible = False
    GetFifthLabel.Visible = False
    GetSecondLabel.Visible = False
    GetThirdLabel.Visible = False
    GetFourthLabel.Visible = False

    GetQuinaryComboBox.Visible = True
    OptionsGroup.Visible = True
    ThemeCombo.Visible = True
    SaveButton.Visible = True
    Btn_Clear.Visible = True
    ResetButton.Visible = True
    ExportButton.Visible = True
    Btn_New_Study_Browse.Visible = True
    FontCombo.Visible = True
    StopButton.Visible = True
    Btn_Files_Select.Visible = True
    GetFirstGroupBox.Visible = True
    GetSecondGroupBox.Visible = True
    ThirdGroupBox.Visible = True
    GetTertiaryComboBox.Visible = True
    GetQuaternaryComboBox.Visible = True
    LineStyleCombo.Visible = True
    RunButton.Visible = True
    CB_UPDATER_Situation.Visible = True
    BrowseButton.Visible = True
    Lbl_UNDER_Construction.Visible = False
    GetFirstPictureBox.Visible = True

    ' This is the normal-path close of the progress form, done before the default cursor is
    ' restored and any closing message appears.
    FormHost.GetInstance().GetProgressForm().Close()
    Cursor.Current = Cursors.Default
    GetRichTextBox.Visible = False
    ColorButton.Visible = True

    RefreshView()
    RefreshView()

    ' In unlocked mode with the option set, two more actions run after the view has been
    ' refreshed.
    If AppState._isLocked = False Then
      ByScomponi = StringTable2.GetString(858492177)
      If AppState.IsOptionSet(ByScomponi) Then
        AppState.ProbePath = StringTable2.GetString(858664474)
        AppState.ApplyAction(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(858661243)
        AppState.ApplyAction(AppState.ProbePath)
      End If
    End If
    ' Any ValidationCode other than 99 ends with a four-part notice built from Messages joined by
    ' one separator. Only a code of 99 reads the counts.
    If AppState.ValidationCode <> 99 Then
      MsgBox(AppState.Messages(1125) + StringTable2.GetString(858402043) + AppState.Messages(413) + StringTable2.GetString(858402043) + AppState.Messages(347) + StringTable2.GetString(858402043) + AppState.Messages(671), MsgBoxStyle.Information, StringTable2.GetString(858396743))
    Else
      AppState.ProbePath = StringTable2.GetString(858661281)
      AppState.ResultValue = 0
      AppState.ReadCount(AppState.ProbePath, AppState.ResultValue)
      TavUni = CInt(AppState.ResultValue)
      If AppState._isLocked = False Then
        AppState.ProbePath = StringTable2.GetString(858661261)
        AppState.ResultValue = 0
        AppState.ReadCount(AppState.ProbePath, AppState.ResultValue)
        TavUnis = CInt(AppState.ResultValue)
        ' The percentage is floating-point: TavUni 30 and TavUnis 120 give 30 / 120 * 100 = 25. It
        ' is formatted with the table's pattern and converted back with CDbl before Str.
        MsgBox(AppState.Messages(1603) + StringTable2.GetString(858405921) + Str(TavUni) + StringTable2.GetString(858383194) + Str(CDbl(Format(CDbl((TavUni / TavUnis) * 100), StringTable2.GetString(858383142)))) + StringTable2.GetString(858383154) + AppState.Messages(1604) + StringTable2.GetString(858405921) + Str(TavUnis) + StringTable2.GetString(858383161) + AppState.Messages(1605) + StringTable2.GetString(858660977) + Str(AppState.UnitCount) + StringTable2.GetString(858397869) + AppState.Messages(1606), MsgBoxStyle.Information, AppState.Messages(1610))
      Else
        AppState.ProbePath = StringTable2.GetString(858659946)
        AppState.ResultValue = 0
        AppState.ReadCount(AppState.ProbePath, AppState.ResultValue)
        TavUnis = CInt(AppState.ResultValue)
      End If
    End If
  End Sub

#End Region

End Class
