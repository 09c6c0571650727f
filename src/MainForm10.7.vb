' Closes the form: it may ask the user to confirm, then resets the shared AppState and drops a
' long series of tables whose names are looked up in StringTable2 by numeric key. If the main
' panel is visible, a question picked by UnitIndex is shown, and answering No cancels the close
' before any state changes. AnalysisMode then picks the path. Mode 5 runs one short list. Every
' other mode may first offer a document export, then runs a shared list, the mode 4 extras, a
' counter reset, the mode 3 extras and a final list. All values read and cleared live in AppState,
' so each reset must stay after any step that reads it.
Partial Friend NotInheritable Class MainForm10
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The close is held back only when the confirmation is answered No. On the other paths, mode 5
    ''' leaves e.Cancel as it arrived, and the other modes write False to it at the end. Because the
    ''' steps run in a fixed order with no error handling, an exception from any AppState call stops
    ''' the handler partway. The state cleared before that call stays cleared, and everything after
    ''' it keeps its old value.
    ''' </summary>
    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim cancelClose As Boolean
        Dim reason As System.Windows.Forms.CloseReason
        Dim question As String
        Dim answer As Short
        Dim saveAnswer As Integer
        Dim saveDialog As System.Windows.Forms.SaveFileDialog
        Dim errorText As String
        Dim table As DataTable
        Dim tableName, sql, query As String

        ' When the main panel is hidden, no question is asked and the reset and drops below start
        ' at once.
        If GetMainPanel.Visible Then
            question = String.Empty
            ' UnitIndex values 1 to 4 each pick a different question text. Any other value leaves
            ' the question empty, and the Yes/No box still appears with no prompt.
            Select Case AppState.UnitIndex
                Case 1 : question = StringTable2.GetString(858429248)
                Case 2 : question = StringTable2.GetString(858429228)
                Case 3 : question = StringTable2.GetString(858429215)
                Case 4 : question = StringTable2.GetString(858429385)
            End Select
            ' The style adds up to 256 + 4 + 32 = 292: DefaultButton2, YesNo and Question. No is
            ' preselected, so pressing Enter cancels the close.
            answer = MsgBox(question, MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + MsgBoxStyle.Question)
            If answer = vbYes Then
                ' IsClosing is set before ResetState is called here. It is set again in the shared
                ' reset below, so it also holds on the path where the panel was hidden and no
                ' question was asked.
                AppState.IsClosing = True
                ResetState()
            Else
                ' Setting Cancel and leaving at once means no AppState value is reset and no table
                ' is dropped, so the form stays open in the state it had.
                e.Cancel = True
                Exit Sub
            End If
        End If

        '------------------------------------------------------ reset global variables, tables
        AppState.CurrentStep = 0
        ' These four assignments run for every mode that reaches this point, before the mode 5
        ' split. Both branches therefore start with the step counters at zero and IsClosing True.
        AppState.SelectionStep = 0
        AppState.ResetPending = True
        AppState.IsAnalysisLoaded = False
        AppState.IsClosing = True

        ' Mode 5 runs only its own cleanup list. It skips the save offer, the shared drop
        ' list, the mode 3 and 4 lists and the final assignment to e.Cancel. Nothing on this path
        ' sets e.Cancel, so the close goes ahead.
        If AppState.AnalysisMode = 5 Then
            ' Mode 5 clears single slots only: Tokens(1), ResultNames(5) and Counters(5). The loop
            ' of 1 to 50 in the other branch never runs here, so the other counters keep their
            ' values.
            AppState.Tokens(1) = String.Empty
            AppState.ResultNames(5) = String.Empty
            AppState.Counters(5) = 0
            ' Entries 1 to 11 of ParameterLabels are cleared. Any slot outside that range is left
            ' as it was.
            For _rowIndex = 1 To 11
                AppState.ParameterLabels(_rowIndex) = String.Empty
            Next
            ' SelectedItem is cleared before the drops start, so it is already zero even if a drop
            ' below throws.
            AppState.SelectedItem = 0

            ' Each drop runs in the listed order. Nothing in this handler catches exceptions, so if
            ' a call throws, the drops after it are not run.
            sql = StringTable2.GetString(858406051)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858429369)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858429326)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858406757)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858429027)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858429046)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858428997)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858431303)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858429023)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858428975)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858428931)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858425307)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858428944)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858429155)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858429168)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858429168)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858429122)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858429133)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858426018)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858429099)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858392180)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858429116)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858429068)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858433896)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858406782)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858406747)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858406908)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858433857)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858433877)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858433836)
            AppState.DropTable(sql)
        Else

            ' cancelClose is written back to e.Cancel as the last step of this branch. It is
            ' forced to False two lines down, so this path lets the close go ahead unless an
            ' exception escapes first.
            cancelClose = e.Cancel
            reason = e.CloseReason
            cancelClose = False
            reason = CloseReason.None

            ' EditCount is zeroed before the save offer, whatever the user answers.
            AppState.EditCount = 0
            ' The export offer needs all three conditions. TextModified must be nonzero,
            ' AnalysisMode must be 4 and FreeMode must not be 1. For example, mode 4 with FreeMode
            ' 0 and TextModified 1 shows the prompt, while mode 4 with FreeMode 1 skips it and
            ' still clears TextModified below.
            If AppState.TextModified <> 0 Then
                If AppState.AnalysisMode = 4 And Not AppState.FreeMode = 1 Then
                    ' No is again the default button. Answering No skips the dialog and goes
                    ' straight on to cleanup, so declining to save never stops the close.
                    saveAnswer = MsgBox(AppState.Messages(1351), MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                    If saveAnswer = vbYes Then
                        ' The dialog's filter, title, suggested file name and starting folder are
                        ' all set before it is shown. The folder comes from
                        ' AppState.DefaultExportFolder.
                        saveDialog = New System.Windows.Forms.SaveFileDialog
                        saveDialog.Filter = StringTable2.GetString(858433792)
                        saveDialog.Title = StringTable2.GetString(858433819)
                        saveDialog.FileName = StringTable2.GetString(858434035)
                        saveDialog.InitialDirectory = AppState.DefaultExportFolder

                        ' VB's And evaluates both operands. The file name is checked even when the
                        ' dialog was cancelled, but only OK together with a non-empty name leads
                        ' to the export. Cancelling the dialog falls through to cleanup like a No.
                        If saveDialog.ShowDialog() = DialogResult.OK And saveDialog.FileName <> String.Empty Then

                            ' The wait cursor covers the table load and the export. It is set back
                            ' to Default only on this normal path, after the result message has
                            ' been shown.
                            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                            ' ProbePath is used here to hold the key of the table being loaded.
                            ' The mode 3 branch overwrites it later, so its value after this
                            ' handler depends on which steps ran.
                            AppState.ProbePath = StringTable2.GetString(858434000) : table = AppState.LoadTable(AppState.ProbePath)
                            tableName = StringTable2.GetString(858433538)
                            ' errorText is passed to the export. If the export reports failure,
                            ' the else branch builds and shows the same two-part text again.
                            errorText = AppState.Messages(1744) & StringTable2.GetString(858433548)
                            ' The Boolean result of the export picks the message. True shows
                            ' Messages(1709), and False shows the Messages(1744) text with its
                            ' suffix. The handler goes on to the drops either way.
                            If AppState.ExportTableToDocument(saveDialog.FileName, table, tableName, errorText) Then
                                MsgBox(AppState.Messages(1709))
                            Else
                                MsgBox(AppState.Messages(1744) & StringTable2.GetString(858433548))
                            End If
                            System.Windows.Forms.Cursor.Current = Cursors.Default
                        End If
                    End If
                End If
            End If
            ' TextModified is cleared on every non-mode-5 path, whether the user exported,
            ' declined or cancelled the dialog. No later step sees unsaved text.
            AppState.TextModified = 0

            ' This shared list runs for every mode except 5, before the mode 4 and mode 3 lists.
            ' Some of its keys also appear in the mode-specific lists, so those tables are dropped
            ' again in that mode.
            sql = StringTable2.GetString(858433556)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858433769)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858433730)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858418200)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858433748)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858429369)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858433703)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858433724)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858433690)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434417)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434375)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434390)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434341)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434366)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434315)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434333)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858429046)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434559)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434522)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434465)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434482)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434495)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434451)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434461)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434159)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434169)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434123)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858429133)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434133)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858424148)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434085)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434110)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434067)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434276)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434302)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434248)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434267)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434219)
            AppState.DropTable(sql)
            ' ChartsReady, ChartCount and FreeMode are cleared partway through the list, not at
            ' the start. If an earlier call throws, these keep their old values.
            AppState.ChartsReady = False
            sql = StringTable2.GetString(858426429)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858405609)
            AppState.DropTable(sql)
            ' FreeMode is zeroed here, after the save test has read it. Moving this reset above
            ' that test would make the test see 0 and show the prompt even when FreeMode was 1.
            AppState.ChartCount = 0
            AppState.FreeMode = 0
            sql = StringTable2.GetString(858434236)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434198)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434926)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434880)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434893)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434880)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858426062)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434850)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858429046)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434874)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858406051)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434824)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858434843)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858435051)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858426811)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858435068)
            AppState.DropTable(sql)
            sql = StringTable2.GetString(858435022)
            AppState.DropTable(sql)

            ' Mode 4 adds these drops after the shared list and before the counter reset.
            If AppState.AnalysisMode = 4 Then
                ' For mode 4 the order is: shared list, this list, counter reset, final list.
                ' Several keys in this list also appear in the shared list, so those tables are
                ' passed to DropTable a second time.
                sql = StringTable2.GetString(858393557)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858393876)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858394068)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858435039)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858426811)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858434992)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858394165)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858434954)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858434659)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858434676)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858406051)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858434639)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858434598)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858434623)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858434577)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858434795)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858434763)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858434729)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858405609)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858393630)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858434690)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858434705)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858435430)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858435448)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858435408)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858435366)
                AppState.DropTable(sql)
            End If
            ' Counters 1 to 50 are zeroed for every mode on this branch. This runs after the mode
            ' 4 list and before the mode 3 list, so DropTable calls in the mode 3 list run with
            ' the counters already at zero.
            For _rowIndex = 1 To 50
                AppState.Counters(_rowIndex) = 0
            Next
            If AppState.AnalysisMode = 3 Then
                ' TryExecuteSql acts as a probe. Only when it succeeds are the next drop, the
                ' statement and the drop of the probed name executed. When it fails,
                ' those three steps are skipped and the unconditional mode 3 list still runs.
                sql = StringTable2.GetString(858435387)
                ' The probe key is the same one dropped a few lines down. After a successful
                ' probe, that name is dropped only after the statement held in ProbePath has run.
                If AppState.TryExecuteSql(sql) Then
                    query = StringTable2.GetString(858435355)
                    AppState.DropTable(query)
                    ' ProbePath is reassigned to the statement text passed to ExecuteSql. This
                    ' overwrites the load key set during the export, if that step ran.
                    AppState.ProbePath = StringTable2.GetString(858435569)
                    AppState.ExecuteSql(AppState.ProbePath)
                    query = StringTable2.GetString(858435387)
                    AppState.DropTable(query)
                End If
                ' This table is dropped again near the end of this list, as MainForm10.40 drops it.
                query = StringTable2.GetString(858435179)
                AppState.DropTable(query)
                ' Like the mode 4 list, this list repeats many keys already given to DropTable in
                ' the shared list. Any table under those names is dropped again, in the order
                ' written here.
                query = StringTable2.GetString(858406051)
                AppState.DropTable(query)
                query = StringTable2.GetString(858426811)
                AppState.DropTable(query)
                query = StringTable2.GetString(858435408)
                AppState.DropTable(query)
                query = StringTable2.GetString(858429046)
                AppState.DropTable(query)
                query = StringTable2.GetString(858428896)
                AppState.DropTable(query)
                query = StringTable2.GetString(858435192)
                AppState.DropTable(query)
                query = StringTable2.GetString(858434198)
                AppState.DropTable(query)
                query = StringTable2.GetString(858434236)
                AppState.DropTable(query)
                query = StringTable2.GetString(858434880)
                AppState.DropTable(query)
                query = StringTable2.GetString(858426062)
                AppState.DropTable(query)
                query = StringTable2.GetString(858434893)
                AppState.DropTable(query)
                query = StringTable2.GetString(858435158)
                AppState.DropTable(query)
                query = StringTable2.GetString(858435068)
                AppState.DropTable(query)
                query = StringTable2.GetString(858434850)
                AppState.DropTable(query)
                query = StringTable2.GetString(858426018)
                AppState.DropTable(query)
                query = StringTable2.GetString(858434824)
                AppState.DropTable(query)
                query = StringTable2.GetString(858434874)
                AppState.DropTable(query)
                query = StringTable2.GetString(858435022)
                AppState.DropTable(query)
                query = StringTable2.GetString(858434219)
                AppState.DropTable(query)
                query = StringTable2.GetString(858434843)
                AppState.DropTable(query)
                query = StringTable2.GetString(858435111)
                AppState.DropTable(query)
                query = StringTable2.GetString(858434267)
                AppState.DropTable(query)
                query = StringTable2.GetString(858434926)
                AppState.DropTable(query)
                query = StringTable2.GetString(858435051)
                AppState.DropTable(query)
                query = StringTable2.GetString(858435127)
                AppState.DropTable(query)
                query = StringTable2.GetString(858435081)
                AppState.DropTable(query)
                query = StringTable2.GetString(858435303)
                AppState.DropTable(query)
                query = StringTable2.GetString(858435327)
                AppState.DropTable(query)
                query = StringTable2.GetString(858435273)
                AppState.DropTable(query)
                query = StringTable2.GetString(858435292)
                AppState.DropTable(query)
                query = StringTable2.GetString(858435247)
                AppState.DropTable(query)
                query = StringTable2.GetString(858435256)
                AppState.DropTable(query)
                query = StringTable2.GetString(858406747)
                AppState.DropTable(query)
                query = StringTable2.GetString(858435212)
                AppState.DropTable(query)
                query = StringTable2.GetString(858431841)
                AppState.DropTable(query)
                query = StringTable2.GetString(858431865)
                AppState.DropTable(query)
                query = StringTable2.GetString(858431817)
                AppState.DropTable(query)
                query = StringTable2.GetString(858431776)
                AppState.DropTable(query)
                query = StringTable2.GetString(858431807)
                AppState.DropTable(query)
                query = StringTable2.GetString(858431775)
                AppState.DropTable(query)
                query = StringTable2.GetString(858406782)
                AppState.DropTable(query)
                query = StringTable2.GetString(858431994)
                AppState.DropTable(query)
                query = StringTable2.GetString(858426018)
                AppState.DropTable(query)
                query = StringTable2.GetString(858435179)
                AppState.DropTable(query)
                query = StringTable2.GetString(858431945)
                AppState.DropTable(query)
                query = StringTable2.GetString(858431965)
                AppState.DropTable(query)
                query = StringTable2.GetString(858431921)
                AppState.DropTable(query)
                query = StringTable2.GetString(858428931)
                AppState.DropTable(query)
                query = StringTable2.GetString(858431883)
                AppState.DropTable(query)
                query = StringTable2.GetString(858431586)
                AppState.DropTable(query)
                query = StringTable2.GetString(858431603)
                AppState.DropTable(query)
                query = StringTable2.GetString(858431556)
                AppState.DropTable(query)
                query = StringTable2.GetString(858431577)
                AppState.DropTable(query)
                query = StringTable2.GetString(858431534)
                AppState.DropTable(query)
            End If
            ' These final drops run last for every mode except 5, after any mode-specific
            ' list.
            query = StringTable2.GetString(858431491)
            AppState.DropTable(query)
            query = StringTable2.GetString(858431501)
            AppState.DropTable(query)
            query = StringTable2.GetString(858431723)
            AppState.DropTable(query)
            query = StringTable2.GetString(858431740)
            AppState.DropTable(query)
            ' cancelClose was forced to False above, so this write lets the close continue. It is
            ' the only place on the non-mode-5 path where e.Cancel is set, and it runs only if
            ' every drop before it has returned.
            e.Cancel = cancelClose
        End If

    End Sub


End Class
