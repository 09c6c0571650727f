' Dispatches the main form's workflow steps and handles the registration key check, all through
' fields shared on AppState. ExecuteStep sets AppState fields such as elr, ekz, emu, ReadMode,
' MenuState and IsIdle before it opens a modal form or calls a DataImportModule routine.
' Afterwards it reads result codes (ReadMode, DialogResultCode, StepCode, ele) to decide whether
' to stop, refresh or save state. Prompt text is assembled from AppState.Messages entries and
' StringTable2.GetText lookups. VerifyRegistration branches on HasError, PendingCheck and
' IsVerified. It either processes a license file under the common application data folder or
' compares an entered eight-character key with a registry value before opening KeyEntryDialog.
Imports System.IO
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.Management

Partial Friend NotInheritable Class MainForm8
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the workflow step held in AppState.FormNumber (1 to 6). Any other value only marks the
    ''' form idle. Every early Exit Sub leaves the shared AppState flags as they were set so far.
    ''' </summary>
    Private Sub ExecuteStep(e As Object, [as] As EventArgs) Handles ResetLabel.Click
        ' Only steps after the first need a non-empty ResultText. A FormNumber of 1 or lower
        ' always passes this check.
        If AppState.FormNumber > 1 And AppState.ResultText = String.Empty Then
            MsgBox(StringTable2.GetText(858362213))
            Exit Sub
        End If
        ' VB's And does not short-circuit, so IsConfigValid runs on every click. Its result blocks
        ' the step only when a configuration has been loaded.
        If AppState._configLoaded = True And IsConfigValid() = False Then
            MsgBox(StringTable2.GetText(858361256))
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        ' Any FormNumber above 1 resets the import session first, including values above 6, which
        ' then reach Case Else and only mark the form idle.
        If AppState.FormNumber > 1 Then
            DataImportModule.ResetSession()
        End If
        Select Case AppState.FormNumber
            Case 1 '--------------------------------------------------
                ' DialogOpen is true only while FormTabDemo is shown modally. The demo flag and
                ' item list are cleared beforehand, and the dialog's outcome comes back through
                ' ReadMode.
                AppState.DemoActive = False
                AppState.DemoItems.Clear()
                AppState.DialogOpen = True
                Dim tabDemo As New GalleFen.FormTabDemo
                tabDemo.ShowDialog()
                AppState.DialogOpen = False
                ' 131 is the only ReadMode that leads to ValidateAndOpenFile. Any other value
                ' clears both ReadMode and FilePath, so no path survives a dialog that ended
                ' differently.
                If AppState.ReadMode <> 131 Then
                    AppState.ReadMode = 0
                    AppState.FilePath = String.Empty
                Else
                    ValidateAndOpenFile()
                End If
            Case 2 '--------------------------------------------------
                AppState.ResetTempData()
                ' ScalarValue is zeroed before the read. If ReadScalar leaves it untouched, the
                ' value stays 0 and fails the check below.
                AppState.ProbePath = StringTable2.GetText(858369628)
                AppState.ScalarValue = 0
                AppState.ReadScalar(AppState.ProbePath, AppState.ScalarValue)
                ' A value of 7 stops here with a warning that puts the literal 10 between two
                ' Messages entries. A value of 10 or more is narrowed to Short for StepCode, so
                ' CShort would overflow above 32767.
                If AppState.ScalarValue < 10 Then
                    MsgBox(AppState.Messages(706) & 10 & AppState.Messages(76), MsgBoxStyle.Exclamation, StringTable2.GetText(858396743))
                    Me.StatusLabel().Visible = False
                    Exit Sub
                Else
                    AppState.StepCode = CShort(AppState.ScalarValue)
                    AppState.IsIdle = False
                    ' Without advanced mode, no options dialog is shown. Fixed defaults are used
                    ' instead: elr(16)=1, OpenMode 1, confirmed, elr(1)=75.
                    If AppState.AdvancedMode = False Then
                        AppState.elr(16) = 1
                        AppState.OpenModeActive = 1
                        AppState.OpenConfirmed = 1
                        AppState.elr(1) = 75
                        AppState.CaseMode = 1
                    Else
                        ' After the options dialog closes, OpenConfirmed and OpenModeActive decide
                        ' everything that follows in this step.
                        Dim optionsDlg As New OptionsDialog3
                        optionsDlg.ShowDialog(Me)
                        AppState.IsIdle = False
                        AppState.elr(15) = AppState.elr(15)
                    End If
                    ' An OpenConfirmed of 0 ends the step silently with IsIdle still false.
                    If AppState.OpenConfirmed = 0 Then Exit Sub
                    ' OpenModeActive 1 goes straight to RunStartup. Any other value first runs the
                    ' load and selection path and asks the user to confirm.
                    If AppState.OpenModeActive = 1 Then
                        AppState.emu = 7
                        Me.StatusLabel().Visible = True
                        Me.StatusLabel().Refresh()
                        AppState.MenuState = 4
                        AppState.IsIdle = False
                        DataImportModule.RunStartup()
                        ' ReadMode 999 after RunStartup stops the step before RefreshForm. The
                        ' code is cleared so the next click does not see it.
                        If AppState.ReadMode = 999 Then
                            AppState.ReadMode = 0
                            Exit Sub
                        End If
                        RefreshForm()
                    Else
                        ' DialogResultCode and ele are primed before ValidateAndLoadData, so the
                        ' values tested afterwards reflect that call. ekz(3) is later put into the
                        ' confirmation prompt.
                        AppState.DialogResultCode = 0
                        AppState.ekz(1) = StringTable2.GetText(858431215)
                        AppState.ekz(2) = String.Empty
                        AppState.ekz(3) = String.Empty
                        AppState.ele = True
                        DataImportModule.ValidateAndLoadData()
                        ' Either the exit code or ele turning false ends the step.
                        ' DialogResultCode is reset to 0 on the way out so later steps start
                        ' clean.
                        If AppState.DialogResultCode = 3 Or AppState.ele = False Then ' 3=exit
                            AppState.DialogResultCode = 0
                            Exit Sub
                        Else
                            AppState.ProbePath = StringTable2.GetText(858474986)
                            AppState.ScalarValue = 0
                            AppState.ReadScalar(AppState.ProbePath, AppState.ScalarValue)
                            ' CInt rounds a fractional value to the nearest integer and rounds .5
                            ' to even (2.5 gives 2). Str(idcode) in the prompts adds a leading
                            ' space for non-negative numbers.
                            Dim idcode As Integer = CInt(AppState.ScalarValue)
                            Me.StatusLabel().Visible = True
                            Me.StatusLabel().Refresh()
                            Dim ris As Short
                            ' An idcode of 100 or less goes into elr(1) unchanged. A larger
                            ' one is mapped through GetTierScore. The three prompts differ only in
                            ' the Messages index in the middle (1583, 1585, 1586).
                            If idcode <= 100 Then
                                ris = CShort(MsgBox(AppState.Messages(1558) & StringTable2.GetText(858405921) & AppState.ekz(3) & _
                                StringTable2.GetText(858447982) & AppState.Messages(1559) & StringTable2.GetText(858474969) & Str(idcode) & StringTable2.GetText(858447982) & AppState.Messages(1584) & StringTable2.GetText(858474918) & AppState.Messages(1583) & StringTable2.GetText(858474918) & AppState.Messages(1582), _
                                MsgBoxStyle.YesNo Or MsgBoxStyle.Question))
                                AppState.elr(1) = idcode
                                AppState.elr(16) = 1
                            Else
                                ' elr(16) keeps the value 2 if it was already 2. Every other
                                ' case sets it to 1.
                                If AppState.elr(16) = 2 Then
                                    ris = CShort(MsgBox(AppState.Messages(1558) & StringTable2.GetText(858405921) & AppState.ekz(3) & _
                                    StringTable2.GetText(858447982) & AppState.Messages(1559) & StringTable2.GetText(858474969) & Str(idcode) & StringTable2.GetText(858447982) & AppState.Messages(1584) & StringTable2.GetText(858474918) & AppState.Messages(1585) & StringTable2.GetText(858474918) & AppState.Messages(1582), _
                                    MsgBoxStyle.YesNo Or MsgBoxStyle.Question))
                                    AppState.elr(16) = 2
                                Else
                                    ris = CShort(MsgBox(AppState.Messages(1558) & StringTable2.GetText(858405921) & AppState.ekz(3) & _
                                    StringTable2.GetText(858447982) & AppState.Messages(1559) & StringTable2.GetText(858474969) & Str(idcode) & StringTable2.GetText(858447982) & AppState.Messages(1584) & StringTable2.GetText(858474924) & AppState.Messages(1586) & StringTable2.GetText(858474918) & AppState.Messages(1582), _
                                    MsgBoxStyle.YesNo Or MsgBoxStyle.Question))
                                    AppState.elr(16) = 1
                                End If
                                ' In this branch elr(1) holds the mapped score rather than the
                                ' code itself. For example, idcode 150 stores GetTierScore(150).
                                AppState.elr(1) = ReportBuilder.GetTierScore(idcode)
                            End If
                            ' 7 is the No result of a Yes/No MsgBox. No clears the two ekz entries
                            ' and hides the status label before RunStartup can run. Yes (6)
                            ' continues.
                            If ris = 7 Then
                                AppState.ekz(1) = String.Empty
                                AppState.ekz(2) = String.Empty
                                Me.StatusLabel().Visible = False
                                Exit Sub
                            End If

                        End If
                        ' This is the same startup sequence as the OpenModeActive 1 path, except
                        ' that StatusLabel was already shown above.
                        AppState.emu = 7 : AppState.MenuState = 4
                        AppState.IsIdle = False
                        DataImportModule.RunStartup()
                        If AppState.ReadMode = 999 Then
                            AppState.ReadMode = 0
                            Exit Sub
                        End If
                        RefreshForm()
                    End If
                End If
            Case 3 '--------------------------------------------------
                AppState.ResetTempData()
                ' rs ends as 1 only when the table exists and its count probe returns a non-zero
                ' length. Only then is the user asked whether to clear data.
                Dim rs As Integer = 0
                Dim tableName As String = StringTable2.GetText(858491510)
                If AppState.TableExists(tableName) = True Then rs = 1
                If rs = 1 Then
                    AppState.ProbePath = StringTable2.GetText(858491460)
                    AppState.ProbeLength = 0
                    AppState.ReadCount(AppState.ProbePath, AppState.ProbeLength)
                    If AppState.ProbeLength = 0 Then rs = 0 Else rs = 1
                End If
                Dim risp As Short
                If rs = 1 Then
                    risp = CShort(MsgBox(AppState.Messages(297) & StringTable2.GetText(858492224) & AppState.Messages(1410) & StringTable2.GetText(858397353), MsgBoxStyle.YesNo, AppState.Messages(446)))
                    ' Yes clears six tables, including the one whose existence was just checked,
                    ' and the step continues. Any other answer cancels the step with nothing
                    ' cleared.
                    If risp = 6 Then 'yes
                        tableName = StringTable2.GetText(858492238) : AppState.ClearTable(tableName)
                        tableName = StringTable2.GetText(858491510) : AppState.ClearTable(tableName)
                        tableName = StringTable2.GetText(858401371) : AppState.ClearTable(tableName)
                        tableName = StringTable2.GetText(858492249) : AppState.ClearTable(tableName)
                        tableName = StringTable2.GetText(858492209) : AppState.ClearTable(tableName)
                        tableName = StringTable2.GetText(858492177) : AppState.ClearTable(tableName)
                    Else
                        Exit Sub
                    End If
                End If
                ' ele is set true here and tested again at the end of this case. If it is false
                ' after the report, the step ends without moving MenuState to 5.
                AppState.ele = True
                AppState.ProbePath = StringTable2.GetText(858369551)
                AppState.ProbeLength = 0
                AppState.ReadCount(AppState.ProbePath, AppState.ProbeLength)
                Dim interrupted As Boolean = True
                If AppState.ProbeLength >= 30000 And interrupted = False Then
                    Dim lstring As String = String.Empty
                    Select Case AppState.UnitIndex
                        Case 1 : lstring = StringTable2.GetText(858369750)
                        Case 2 : lstring = StringTable2.GetText(858369709)
                        Case 3 : lstring = StringTable2.GetText(858369686)
                        Case 4 : lstring = StringTable2.GetText(858366316)
                    End Select
                    MsgBox(AppState.Messages(852) & StringTable2.GetText(858402043) & lstring & StringTable2.GetText(858366281) & Str(AppState.ProbeLength) & StringTable2.GetText(858366296))
                    AppState.ProbeLength = 0
                    Cursor.Current = Cursors.Default
                    AppState.ele = False
                    Exit Sub
                Else
                    ' GenerateReport signals through ReadMode. 122 opens MainForm7 modally and
                    ' minimized. After it closes, the main form is refreshed and maximized,
                    ' MenuState returns to 0, state is saved and the step ends.
                    DataImportModule.GenerateReport()
                    If AppState.ReadMode = 122 Then
                        AppState.ReadMode = 0
                        AppState.IsIdle = False
                        AppState.ImportActive = False
                        Dim tab As New MainForm7 : tab.WindowState = FormWindowState.Minimized
                        tab.ShowDialog(Me)
                        RefreshForm()
                        Me.WindowState = FormWindowState.Maximized
                        AppState.MenuState = 0
                        AppState.SaveState()
                        Exit Sub
                    End If
                End If
                If AppState.ele = False Then
                    Exit Sub
                Else
                    AppState.MenuState = 5
                    AppState.IsIdle = False
                    RefreshForm()
                End If
            Case 4 '--------------------------------------------------
                AppState.ResetTempData()
                ' StepCode is zeroed here and again in the non-advanced branch, so a 15 below can
                ' only come from the path dialog.
                AppState.StepCode = 0
                AppState.AnalysisActive = 1
                AppState.IsIdle = False
                ' Without advanced mode, ekz(1) is cleared, so the table selection below is
                ' skipped. Which of the two analysis kinds runs depends only on whether that table
                ' exists.
                If AppState.AdvancedMode = False Then
                    AppState.ekz(1) = String.Empty
                    If AppState.TableExists(StringTable2.GetText(858425178)) = True Then
                        AppState.ekz(11) = StringTable2.GetText(858416738)
                    Else
                        AppState.ekz(11) = StringTable2.GetText(858417037)
                    End If
                    AppState.StepCode = 0
                Else
                    ' In advanced mode, ekz(1), ekz(11) and StepCode keep whatever the path dialog
                    ' leaves in them. A StepCode of 15 is then treated as cancel.
                    Dim pathDlg As New PathDialog
                    PathDialog.ShowDialog(Me)
                End If
                AppState.IsIdle = False
                If AppState.StepCode = 15 Then ' cancel
                    AppState.StepCode = 0 : AppState.AnalysisActive = 0
                    Exit Sub
                End If
                '-------------------------
                If AppState.ekz(1) <> String.Empty Then
                    AppState.DialogResultCode = 0
                    ' Before the table dialog opens, ekz(1) is replaced with the table key
                    ' that matches the analysis kind.
                    If AppState.ekz(11) = StringTable2.GetText(858416738) Then
                        AppState.ekz(1) = StringTable2.GetText(858307077)
                    Else
                        AppState.ekz(1) = StringTable2.GetText(858406261)
                    End If
                    ' The filter dialog reports through DialogResultCode, where 3 means cancel.
                    ' The ekz(2) and ekz(3) values present after it closes are joined into the
                    ' count query below.
                    DB_Document_Filter_Form.ShowDialog(Me)
                    Me.StatusLabel().Visible = True
                    Me.StatusLabel().Refresh()
                    If AppState.DialogResultCode = 3 Then 'cancel
                        AppState.DialogResultCode = 0 : AppState.AnalysisActive = 0
                        Exit Sub
                    Else
                        ' Single quotes in ekz(3) are doubled so the value can sit inside a quoted
                        ' literal in the query text. For example, it's becomes it''s.
                        AppState.ProbePath = StringTable2.GetText(858327320) & AppState.ekz(2) & StringTable2.GetText(858315267) & Replace(AppState.ekz(3), "'", "''") & StringTable2.GetText(858327051)
                        AppState.ProbeLength = 0
                        AppState.ReadCount(AppState.ProbePath, AppState.ProbeLength)
                        ' Fewer than 10 rows ends the analysis. For example, 9 rows shows " 9",
                        ' because Str adds a leading space, followed by the two explanatory
                        ' Messages entries.
                        If AppState.ProbeLength < 10 Then
                            MsgBox(StringTable2.GetText(858464935) & UCase(AppState.ekz(3)) & StringTable2.GetText(858327284) & AppState.Messages(672) & StringTable2.GetText(858327232) & Str(AppState.ProbeLength) & StringTable2.GetText(858327246) & AppState.Messages(542), MsgBoxStyle.Exclamation, StringTable2.GetText(858396743))
                            AppState.AnalysisActive = 0
                            Exit Sub
                        End If
                    End If
                End If
                '----------------------------------------------------------
                Cursor.Current = Cursors.WaitCursor
                ' This check can only match in advanced mode, because otherwise ekz(1) is empty. A
                ' second count must reach 50: 49 stops with a message and 50 continues. Trim
                ' strips the space that Str adds.
                If AppState.ekz(11) = StringTable2.GetText(858391274) And AppState.ekz(1) = StringTable2.GetText(858406261) Then
                    AppState.ProbePath = StringTable2.GetText(858307784) & AppState.ekz(2) & StringTable2.GetText(858366262) & AppState.ekz(2) & StringTable2.GetText(858315267) & Replace(AppState.ekz(3), "'", "''") & StringTable2.GetText(858392976)
                    AppState.ProbeLength = 0
                    AppState.ReadCount(AppState.ProbePath, AppState.ProbeLength)
                    Dim size As Integer = CInt(AppState.ProbeLength)
                    If size < 50 Then
                        Dim st As Object = MsgBox(AppState.Messages(1387) & StringTable2.GetText(858410043) & Trim(Str(size)) & AppState.Messages(98) & StringTable2.GetText(858391109) & AppState.Messages(641), MsgBoxStyle.Information, StringTable2.GetText(858396743))
                        Cursor.Current = Cursors.Default
                        Me.StatusLabel().Visible = False
                        AppState.AnalysisActive = 0
                        Exit Sub
                    End If
                End If
                Dim di As Short = 0
                ' ConstraintFlag is the inverse of the table test: 1 when the table is missing and
                ' 0 when it exists.
                If AppState.TableExists(StringTable2.GetText(858425178)) = True Then di = 1
                If di = 0 Then AppState.ConstraintFlag = 1 Else AppState.ConstraintFlag = 0
                '------------------------------------------------------------------------------------------------
                Select Case AppState.ekz(11)
                    Case StringTable2.GetText(858416738)
                        AppState.ProbePath = StringTable2.GetText(858366434)
                        AppState.ProbeLength = 0
                        AppState.ReadCount(AppState.ProbePath, AppState.ProbeLength)
                        ' A count below 1 blocks the gallery. The message capitalizes only the
                        ' first character of Messages(641) and lowercases the rest.
                        If AppState.ProbeLength < 1 Then
                            MsgBox(StringTable2.GetText(858362515) & Strings.Left(AppState.Messages(641), 1) & LCase(Strings.Right(AppState.Messages(641), Len(AppState.Messages(641)) - 1)) & StringTable2.GetText(858393109))
                            AppState.AnalysisActive = 0
                            Exit Sub
                        End If
                        ' An empty ekz(1) means no table was selected. That gives
                        ' emu 1 here, and 3 in the branches below. A selection gives 2 or
                        ' 4. MainForm4's load (from the gallery's options) and MainForm9.10's
                        ' bubble step read them.
                        If AppState.ekz(1) = String.Empty Then
                            AppState.emu = 1
                        Else
                            AppState.emu = 2
                        End If
                        ' These flags are all set on one line right before the modal gallery
                        ' opens. ImportState is zeroed again after the gallery closes.
                        AppState.DialogOpen = True : AppState.AnalysisActive = 1 : AppState.IsIdle = False : AppState.ReadMode = 0 : AppState.StopRequested = False
                        AppState.ImportState = 0
                        ' This follows the same pattern as steps 3, 5 and 6: the child form opens
                        ' minimized and modal, and the main form is maximized once it returns.
                        Dim cc As New GalleryForm : cc.WindowState = FormWindowState.Minimized
                        cc.ShowDialog(Me)
                        ' RefreshForm runs once right after the gallery closes and again after
                        ' SaveState, so the view reflects the saved state.
                        RefreshForm()
                        Me.WindowState = FormWindowState.Maximized
                        AppState.ImportState = 0
                        Me.Refresh()
                        AppState.AnalysisActive = 0
                        AppState.SaveState()
                        RefreshForm()
                    Case StringTable2.GetText(858417037)
                        If AppState.ekz(1) = String.Empty Then
                            AppState.emu = 3
                        Else
                            AppState.emu = 4
                        End If
                        ' MainForm2 serves as a modeless progress window. Its labels are set, its
                        ' options and OK button are hidden, and it is shown and refreshed so it
                        ' paints before BuildReport runs on this thread. It is closed right after.
                        AppState.ThemesActive = True
                        Cursor.Current = Cursors.WaitCursor
                        MainForm2.Text = AppState.Messages(1029) : MainForm2.HeaderLabel.Text = AppState.Messages(407) : MainForm2.MessageLabel.Text = UCase(AppState.Messages(219))
                        MainForm2.HeaderLabel.Visible = True
                        MainForm2.MessageLabel.Visible = True
                        MainForm2.InfoLabel.Visible = False : MainForm2.FirstOption.Visible = False
                        MainForm2.SecondOption.Visible = False : MainForm2.ThirdOption.Visible = False
                        MainForm2.OkButton.Visible = False : MainForm2.ProgressIndicator.Visible = True
                        MainForm2.Show()
                        MainForm2.Refresh()

                        DataImportModule.BuildReport()
                        MainForm2.Close()
                        ' ReadMode 991 from BuildReport ends the step before MainForm9 opens and
                        ' without saving state.
                        If AppState.ReadMode = 991 Then
                            AppState.ReadMode = 0
                            Exit Sub
                        Else
                            Dim xy As New MainForm9 : xy.WindowState = FormWindowState.Minimized
                            xy.ShowDialog(Me)
                            Me.WindowState = FormWindowState.Maximized
                            ' ThemesActive is true only around this RefreshForm and is cleared
                            ' right after it.
                            AppState.ThemesActive = True
                            RefreshForm()
                            AppState.ThemesActive = False
                            AppState.SaveState()
                        End If
                    ' This case matches the previous one except that SaveState is not called after
                    ' MainForm9 closes.
                    Case StringTable2.GetText(858391274)
                        If AppState.ekz(1) = String.Empty Then
                            AppState.emu = 3
                        Else
                            AppState.emu = 4
                        End If
                        AppState.ThemesActive = True
                        Cursor.Current = Cursors.WaitCursor
                        MainForm2.Text = AppState.Messages(1029) : MainForm2.HeaderLabel.Text = AppState.Messages(407) : MainForm2.MessageLabel.Text = UCase(AppState.Messages(219))
                        MainForm2.HeaderLabel.Visible = True
                        MainForm2.MessageLabel.Visible = True
                        MainForm2.InfoLabel.Visible = False : MainForm2.FirstOption.Visible = False
                        MainForm2.SecondOption.Visible = False : MainForm2.ThirdOption.Visible = False
                        MainForm2.OkButton.Visible = False : MainForm2.ProgressIndicator.Visible = True
                        MainForm2.Show()
                        MainForm2.Refresh()

                        DataImportModule.BuildReport()
                        MainForm2.Close()
                        If AppState.ReadMode = 991 Then
                            AppState.ReadMode = 0
                            Exit Sub
                        Else
                            Dim xy As New MainForm9 : xy.WindowState = FormWindowState.Minimized
                            xy.ShowDialog(Me)
                            Me.WindowState = FormWindowState.Maximized
                            AppState.ThemesActive = True
                            RefreshForm()
                            AppState.ThemesActive = False
                        End If
                End Select
            Case 5
                ' Confirmation is asked only when the radio button is both checked and enabled.
                ' The prompt wording depends on UnitIndex 1 to 4. Any other UnitIndex leaves ris
                ' at 0, which is not vbNo, so the export goes ahead without a prompt.
                If Me.GetRadioButton38().Checked = True And Me.GetRadioButton38().Enabled = True Then
                    Dim ris As Integer
                    Select Case AppState.UnitIndex
                        Case 1
                            ris = CInt(MsgBox(StringTable2.GetText(858366022) & UCase(AppState.Messages(1462)) & StringTable2.GetText(858365992) & Me.StepLabel().Text & StringTable2.GetText(858366011) & UCase(Me.GetRadioButton37().Text) & StringTable2.GetText(858396798) & AppState.Messages(1582), _
                               MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Nothing))
                        Case 2
                            ris = CInt(MsgBox(StringTable2.GetText(858365970) & UCase(AppState.Messages(1462)) & StringTable2.GetText(858366193) & Me.StepLabel().Text & StringTable2.GetText(858366146) _
                                 & UCase(Me.GetRadioButton37().Text) & StringTable2.GetText(858396798) & AppState.Messages(1582), _
                                 MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Nothing))
                        Case 3
                            ris = CInt(MsgBox(StringTable2.GetText(858366170) & UCase(AppState.Messages(1462)) & StringTable2.GetText(858366087) & Me.StepLabel().Text & StringTable2.GetText(858366096) & UCase(Me.GetRadioButton37().Text) & StringTable2.GetText(858396798) & AppState.Messages(1582), _
                                MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Nothing))
                        Case 4
                            ris = CInt(MsgBox(StringTable2.GetText(858366824) & UCase(AppState.Messages(1462)) & StringTable2.GetText(858366788) & Me.StepLabel().Text & StringTable2.GetText(858366801) & UCase(Me.GetRadioButton37().Text) & StringTable2.GetText(858396798) & AppState.Messages(1582), _
                                MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Nothing))
                    End Select
                    If ris = vbNo Then Exit Sub
                End If
                AppState.IsIdle = False
                AppState.ImportState = 0
                AppState.ExportMode = 2
                ' ExportMode is 2 only while MainForm5 is open and goes back to 0 as soon as
                ' ShowDialog returns.
                Dim exportForm As New MainForm5 : exportForm.WindowState = FormWindowState.Minimized : exportForm.ShowDialog(Me) : AppState.ExportMode = 0
                Me.WindowState = FormWindowState.Maximized
                AppState.SaveState()
                ' A LicenseLevel above 1 switches on AdvancedMode after the export, and the
                ' toolbar and frame panels are repainted. Level 1 or lower leaves AdvancedMode as
                ' it was.
                If AppState.LicenseLevel > 1 Then
                    AppState.AdvancedMode = True : ToolbarPanel.Refresh() : FramePanel.Refresh()
                End If
            Case 6
                AppState.ResetTempData()
                Dim msg_graphic As String = AppState.Messages(1066)
                ' Step 6 clears the table selection and the report and import fields before
                ' MainForm10 opens. It then follows the same refresh, save and refresh order as
                ' the gallery path in step 4.
                AppState.ekz(1) = String.Empty
                AppState.MedoidAnalysis = False
                AppState.IsIdle = False
                AppState.ImportState = 0
                AppState.ReportType = 0
                Dim helpFrm As New MainForm10 : helpFrm.WindowState = FormWindowState.Minimized : helpFrm.ShowDialog(Me)
                RefreshForm()
                Me.WindowState = FormWindowState.Maximized
                AppState.SaveState()
                RefreshForm()
            Case Else
                ' Any FormNumber outside 1 to 6, including 0 and negative values, only sets IsIdle
                ' here.
                AppState.IsIdle = True
        End Select
    End Sub

    '-----------------------------------------------------------------------
    Private Sub VerifyRegistration(e As Object, [as] As EventArgs) Handles GetMenuItem48.Click, KeyButton.Click
        '-----------------------------------
        If AppState.HasError = True And AppState.PendingCheck = False Then
            ' With an error pending and no check pending, the license path runs only when
            ' GroupBox18 is visible. Otherwise a single message is shown and nothing else happens.
            If Me.GetGroupBox18().Visible = False Then
                MsgBox(AppState.Messages(1177) & StringTable2.GetText(858366771))
                Exit Sub
            End If
            Dim description As String = String.Empty
            ' UnitIndex 1 to 4 picks the prompt text. Any other value leaves description empty, so
            ' the Yes/No box shows an empty prompt.
            Select Case AppState.UnitIndex
                Case 1 : description = StringTable2.GetText(858366945)
                Case 2 : description = StringTable2.GetText(858366896)
                Case 3 : description = StringTable2.GetText(858366533)
                Case 4 : description = StringTable2.GetText(858366483)
            End Select
            Dim ris As Integer
            ris = CInt(MsgBox(description, MsgBoxStyle.YesNo))
            ' No falls through to the HasError = False test. That test fails here because HasError
            ' is true, so the handler simply ends.
            If ris = vbYes Then 'yes
                ' The path is built by plain string concatenation onto the common application data
                ' folder rather than with Path.Combine.
                Dim filestr As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable2.GetText(858265601)
                If System.IO.File.Exists(filestr) Then
                    Dim licenseFile As String = filestr
                    AppState.ProcessLicenseFile(licenseFile)
                End If
                ' The file is tested again after processing, and only its presence at this point
                ' decides the outcome. If it is absent, End stops the whole application at once
                ' without raising form closing events.
                If System.IO.File.Exists(filestr) = True Then
                    MsgBox(StringTable2.GetText(858366683))
                Else
                    MsgBox(AppState.Messages(1459))
                    End
                End If
                Exit Sub
            End If
        End If
        ' With no error, the key prompt is offered only when a check is pending or the key is
        ' already verified. Every other case gets an information message.
        If AppState.HasError = False Then
            If AppState.PendingCheck = True Or AppState.IsVerified = True Then
                Dim boxTitle As String = AppState.Messages(1252)
                Dim enteredKey As String
                ' The prompt repeats with the second title until the uppercased entry is exactly 8
                ' characters or empty. InputBox returns an empty string on Cancel, which ends the
                ' handler. A 7-character entry asks again.
                Do
                    enteredKey = UCase(InputBox(AppState.Messages(582), boxTitle, String.Empty))
                    boxTitle = AppState.Messages(1253)
                Loop Until Len(enteredKey) = 8 Or Len(enteredKey) = 0
                If Len(enteredKey) = 0 Then Exit Sub
                ' Registry.GetValue returns Nothing when the key or value is missing. Nothing can
                ' never equal an 8-character entry, so that case shows the mismatch message.
                Dim sn As String = CStr(My.Computer.Registry.GetValue(StringTable2.GetText(858265822), StringTable2.GetText(858265394), Nothing))
                ' Both sides are uppercased, so the key match ignores case. Only a match opens
                ' KeyEntryDialog modally over this form.
                If UCase(enteredKey) = UCase(sn) Then
                    Dim abo As New KeyEntryDialog
                    abo.ShowDialog(Me)
                Else
                    MsgBox(StringTable2.GetText(858366595))
                End If
            Else
                MsgBox(StringTable2.GetText(858366619), MsgBoxStyle.Information, StringTable2.GetText(858396743))
            End If
        End If
    End Sub
End Class
