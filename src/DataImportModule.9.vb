' Runs the data setup as one long procedure that branches on AppState._isLocked, sharing all state
' through AppState fields and StringTable2 lookups rather than parameters. The locked branch may
' run three erv calls after a yes/no prompt, applies option defaults or AnalysisForm, imports
' through ImportCsvFile, runs ReportBuilder.RunCalculation behind a progress window and locks
' again. The unlocked branch gets the user's reading choice from MainForm2 dialogs and a stored
' column table, applies the same options step, imports and calculates, then checks row and case
' counts before unlocking. Dialogs report back through ReadMode, where 3 and 1532 mean cancel.
' ImportCsvFile and RunCalculation count as failed when ValidationCode or elj reads 99 afterwards.
Partial Module DataImportModule

    Public Sub RunSetupFlow()
        Dim tableFound As Integer, fileFound As Integer, directMode As Integer
        Dim checkCount, caseCount, rowCount As Long
        Dim waitForm As New MainForm2
        Dim tableName As String
        Dim itemCount, fieldCount, foundFlag As Long
        Dim answerValue As Object
        Dim fileName As String
        Dim probeResult As Long
        Dim overwriteAnswer, resetAnswer As Integer
        Dim optionsDlg As AnalysisForm
        Dim exportName As String
        Dim numberTable As DataTable
        Dim i As Integer
        Dim readValue As String
        Dim choiceForm As MainForm2
        Dim columnsTable, newColumnsTable As DataTable
        Dim columnsName As String
        Dim newRow, emptyRow As DataRow
        Dim optionsDlg2 As AnalysisForm
        Dim progressForm As MainForm2
        Dim renumberName As String
        Dim renumberTable As DataTable
        Dim j As Integer

        ' _isLocked picks one of two flows. The locked branch ends by setting _isLocked back to
        ' True on success. The unlocked branch asks how to read the data, validates counts and
        ' ends by clearing _isLocked.
        If AppState._isLocked Then
            AppState.erw(StringTable2.awk(858380373))
            AppState.erw(StringTable2.awk(858382114))
            AppState.erw(StringTable2.awk(858382138))
            AppState.erw(StringTable2.awk(858382096))
            ' Each probe resets ProbeLength to 0 before calling erq, so the value read back
            ' afterwards is 0 unless the call stores a result.
            AppState.ProbePath = StringTable2.awk(858489933)
            AppState.ProbeLength = 0
            AppState.erq(AppState.ProbePath, AppState.ProbeLength)
            probeResult = AppState.ProbeLength
            foundFlag = 0
            fileName = StringTable2.awk(858495364)
            tableName = StringTable2.awk(858392990)
            ' foundFlag is raised only when glo reports a match for the fileName and tableName
            ' pair, and only then is the yes/no question below asked.
            If AppState.glo(fileName, tableName) Then
                foundFlag = 1
            End If
            AppState.emr = 0
            If foundFlag = 1 Then
                ' Answering No sets ele to False and leaves before any option defaults or import
                ' run. Answering Yes runs three erv calls and carries on.
                resetAnswer = MsgBox(AppState.Messages(1133) & StringTable2.awk(858402043) & AppState.Messages(1187), MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
                If resetAnswer = MsgBoxResult.Yes Then
                    AppState.ProbePath = StringTable2.awk(857832262)
                    AppState.erv(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.awk(857832193)
                    AppState.erv(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.awk(858490720)
                    AppState.erv(AppState.ProbePath)
                    AppState.ekp = StringTable2.awk(858401780)
                    ' fileFound starts at 0 and in this branch is raised only here. The count
                    ' probe runs only when gle finds the name in ekp, and its erw runs only for a
                    ' count of exactly 1, so a count of 2 skips it.
                    If AppState.gle(AppState.ekp) Then
                        fileFound = 1
                    End If
                    If fileFound = 1 Then
                        AppState.ProbePath = StringTable2.awk(858359242)
                        AppState.ProbeLength = 0
                        AppState.erq(AppState.ProbePath, AppState.ProbeLength)
                        checkCount = AppState.ProbeLength
                        If checkCount = 1 Then
                            AppState.erw(StringTable2.awk(858401780))
                        End If
                    End If
                Else
                    AppState.ele = False
                    Exit Sub
                End If
            End If
            ' DialogsEnabled is cleared both before the options step and again after AnalysisForm
            ' closes, so the rest of the flow runs with it False whatever the dialog did.
            AppState.elr(15) = 2
            AppState.DialogsEnabled = False
            ' Without AdvancedMode the options dialog is skipped and these defaults are used instead: ela
            ' 10 and ReadMode 2. The same block appears in the second branch, so keep both equal.
            If Not AppState.AdvancedMode Then
                AppState.elr(7) = 0
                AppState.ekz(13) = ""
                AppState.epc = False
                AppState.ela = 10
                AppState.ReadMode = 2
                If AppState._isLocked Then
                    AppState.elr(16) = 1
                Else
                    AppState.elr(16) = 2
                End If
            Else
                optionsDlg = New AnalysisForm
                ' The dialog's outcome is read back through AppState fields such as
                ' ValidationCode, ReadMode and ela, not through a return value.
                optionsDlg.ShowDialog()
                AppState.DialogsEnabled = False
            End If
            ' ValidationCode 99 means go ahead with the import. It is set to 2 first, so finding
            ' 99 again after ImportCsvFile means the import put it back, and that is handled as a
            ' cancel by setting ReadMode to 3.
            If AppState.ValidationCode = 99 Then
                AppState.ValidationCode = 2
                ImportCsvFile()
                If AppState.ValidationCode = 99 Then
                    AppState.ReadMode = 3
                Else
                    ' elj is set to 2 before RunCalculation and checked for 99 afterwards. In the
                    ' 99 case the same fourteen names go to erw as on success, the cursor is
                    ' restored and elj is reset to 0.
                    AppState.elj = 2
                    ' The same color is applied to the form and both labels. Show followed by
                    ' Refresh paints the window at once, because RunCalculation runs synchronously
                    ' before the form is closed. Only the header, message and progress indicator
                    ' stay visible.
                    waitForm.BackColor = ColorTranslator.FromOle(12648447)
                    waitForm.HeaderLabel.BackColor = ColorTranslator.FromOle(12648447)
                    waitForm.MessageLabel.BackColor = ColorTranslator.FromOle(12648447)
                    waitForm.Text = AppState.Messages(1410)
                    waitForm.HeaderLabel.Text = AppState.Messages(407)
                    waitForm.MessageLabel.Text = UCase(AppState.Messages(219))
                    waitForm.HeaderLabel.Visible = True
                    waitForm.MessageLabel.Visible = True
                    waitForm.InfoLabel.Visible = False
                    waitForm.FirstOption.Visible = False
                    waitForm.SecondOption.Visible = False
                    waitForm.ThirdOption.Visible = False
                    waitForm.OkButton.Visible = False
                    waitForm.ProgressIndicator.Visible = True
                    waitForm.Show()
                    waitForm.Refresh()
                    ReportBuilder.RunCalculation()
                    waitForm.Close()
                    If AppState.elj = 99 Then
                        AppState.erw(StringTable2.awk(858435081))
                        AppState.erw(StringTable2.awk(858435303))
                        AppState.erw(StringTable2.awk(858435327))
                        AppState.erw(StringTable2.awk(858435273))
                        AppState.erw(StringTable2.awk(858435292))
                        AppState.erw(StringTable2.awk(858435247))
                        AppState.erw(StringTable2.awk(858435256))
                        AppState.erw(StringTable2.awk(858406747))
                        AppState.erw(StringTable2.awk(858435212))
                        AppState.erw(StringTable2.awk(858431841))
                        AppState.erw(StringTable2.awk(858431865))
                        AppState.erw(StringTable2.awk(858431817))
                        AppState.erw(StringTable2.awk(858431776))
                        AppState.erw(StringTable2.awk(858431807))
                        Cursor.Current = Cursors.Default
                        AppState.elj = 0
                    Else
                        AppState.erw(StringTable2.awk(858435212))
                        AppState.erw(StringTable2.awk(858431841))
                        AppState.ProbePath = StringTable2.awk(858539055)
                        AppState.erv(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.awk(858675586)
                        AppState.erv(AppState.ProbePath)
                        ' On success emu becomes 8 and ValidationCode returns to 99. emr starts as
                        ' ClusterCount until the probe below overrides it.
                        AppState.emu = 8
                        AppState.ValidationCode = 99
                        AppState.emr = AppState.ClusterCount
                        AppState.elr(13) = 3
                        AppState.erw(StringTable2.awk(858380373))
                        AppState.ProbePath = StringTable2.awk(858540028)
                        AppState.erv(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.awk(858685864)
                        AppState.ProbeLength = 0
                        AppState.erq(AppState.ProbePath, AppState.ProbeLength)
                        ' CShort narrows the probed Long to a 16-bit value, so a count above 32767
                        ' raises an OverflowException here instead of wrapping.
                        AppState.emr = CShort(AppState.ProbeLength)
                        ' ClusterCount takes the new value before the renumbering, so the later steps that
                        ' embed ClusterCount use the current count. When the two values already match,
                        ' nothing is rewritten.
                        If AppState.emr <> AppState.ClusterCount Then
                            AppState.ClusterCount = AppState.emr
                            AppState.ProbePath = StringTable2.awk(858666668)
                            numberTable = AppState.glf(AppState.ProbePath)
                            ' Rows are numbered by position, with index i getting number i+1. Only
                            ' numbers 1 to 9 (i below 9) get the extra prefix string: index 4
                            ' yields the prefix plus "5", while index 11 yields just "12". The
                            ' result is appended to a fixed string and stored in the same column
                            ' of each row.
                            For i = 0 To numberTable.Rows.Count - 1
                                Dim prefix As String = Nothing
                                If i < 9 Then
                                    prefix = StringTable2.awk(858418117) & Format(Trim(Str(i + 1)), "")
                                Else
                                    prefix = Format(Trim(Str(i + 1)), "")
                                End If
                                numberTable.Rows(i)(StringTable2.awk(858444171)) = StringTable2.awk(858482030) & prefix
                            Next
                            ' The renumbered rows exist only in memory until ExportTableToFile
                            ' writes numberTable under exportName, so the erv call before the
                            ' export and the calls after it must keep this order around it.
                            AppState.ProbePath = StringTable2.awk(857832392)
                            AppState.erv(AppState.ProbePath)
                            exportName = StringTable2.awk(858380373)
                            AppState.ExportTableToFile(numberTable, exportName)
                            AppState.erw(StringTable2.awk(858431817))
                            AppState.ProbePath = StringTable2.awk(857832366)
                            AppState.erv(AppState.ProbePath)
                            AppState.ProbePath = StringTable2.awk(857831980)
                            AppState.erv(AppState.ProbePath)
                        End If
                        ' Each of the two gle checks runs its erv only when the name is absent.
                        ' Between them the count is probed again and ClusterCount refreshed, so
                        ' the second embedded statement uses the count as it stands after the
                        ' first one ran.
                        AppState.ekp = StringTable2.awk(858382138)
                        If Not AppState.gle(AppState.ekp) Then
                            ' Trim(Str(ClusterCount)) embeds the count without the leading space that Str
                            ' adds, so 42 gives "42", not " 42".
                            AppState.ProbePath = StringTable2.awk(858539525) & Trim(Str(AppState.ClusterCount)) & StringTable2.awk(858539660)
                            AppState.erv(AppState.ProbePath)
                        End If
                        AppState.ProbePath = StringTable2.awk(858685864)
                        AppState.ProbeLength = 0
                        AppState.erq(AppState.ProbePath, AppState.ProbeLength)
                        AppState.emr = CShort(AppState.ProbeLength)
                        AppState.ClusterCount = AppState.emr
                        AppState.ekp = StringTable2.awk(858392515)
                        If Not AppState.gle(AppState.ekp) Then
                            AppState.ProbePath = StringTable2.awk(858676073) & Trim(Str(AppState.ClusterCount)) & StringTable2.awk(858676017)
                            AppState.erv(AppState.ProbePath)
                        End If
                        ' These fourteen erw names match the list in the failure branch above and
                        ' the one near the end of the unlocked branch, so keep all three lists
                        ' identical when editing any of them.
                        AppState.erw(StringTable2.awk(858435081))
                        AppState.erw(StringTable2.awk(858435303))
                        AppState.erw(StringTable2.awk(858435327))
                        AppState.erw(StringTable2.awk(858435273))
                        AppState.erw(StringTable2.awk(858435292))
                        AppState.erw(StringTable2.awk(858435247))
                        AppState.erw(StringTable2.awk(858435256))
                        AppState.erw(StringTable2.awk(858406747))
                        AppState.erw(StringTable2.awk(858435212))
                        AppState.erw(StringTable2.awk(858431841))
                        AppState.erw(StringTable2.awk(858431865))
                        AppState.erw(StringTable2.awk(858431817))
                        AppState.erw(StringTable2.awk(858431776))
                        AppState.erw(StringTable2.awk(858431807))
                        ' Locking at the end makes the next call of RunSetupFlow take the locked
                        ' branch again.
                        AppState.elr(13) = 3
                        AppState._isLocked = True
                    End If
                End If
            Else
                'se l'utente decide di annullare tutta la procedura
                If AppState.ReadMode = 3 Or AppState.ReadMode = 1532 Then
                    AppState.ela = 0
                    AppState.elr(15) = 0
                Else
                    ' For ReadMode 2 the value in ela moves to emr through CShort, which overflows
                    ' above 32767, and ela is zeroed. Any other non-cancel ReadMode keeps ela.
                    ' Both cases set emu to 8 and lock.
                    If AppState.ReadMode = 2 Then
                        AppState.emr = CShort(AppState.ela)
                        AppState.ela = 0
                    End If
                    AppState.emu = 8
                    AppState._isLocked = True
                End If
            End If
        Else
            ' ekz(1) is cleared on entry, so the reading choice starts empty and is later set to
            ' the marker string only by the dialogs or the stored column table.
            AppState.ekz(1) = ""
            AppState.ekp = StringTable2.awk(858492238)
            ' When gle does not find the name, two erw calls run and no dialog is shown, so
            ' directMode keeps its initial 0 and ReadMode is not changed here.
            If Not AppState.gle(AppState.ekp) Then
                AppState.erw(StringTable2.awk(858492177))
                AppState.erw(StringTable2.awk(858491510))
            Else
                answerValue = ""
                AppState.ProbePath = StringTable2.awk(858491604)
                readValue = ""
                ' eru fills readValue from ProbePath. If it differs from the compared string, the
                ' dialog shows generic messages; otherwise it shows a composed message that
                ' includes the probed fieldCount.
                AppState.eru(AppState.ProbePath, readValue)
                answerValue = readValue
                waitForm.Text = AppState.Messages(1053)
                waitForm.HeaderLabel.Visible = True
                waitForm.MessageLabel.Visible = True
                waitForm.InfoLabel.Visible = True
                If answerValue <> StringTable2.awk(858424489) Then
                    waitForm.HeaderLabel.Text = AppState.Messages(446)
                    waitForm.MessageLabel.Text = AppState.Messages(118)
                    waitForm.InfoLabel.Text = AppState.Messages(115)
                    waitForm.FirstOption.Text = AppState.Messages(879)
                Else
                    AppState.ProbePath = StringTable2.awk(858489957)
                    AppState.ProbeLength = 0
                    AppState.erq(AppState.ProbePath, AppState.ProbeLength)
                    fieldCount = AppState.ProbeLength
                    ' Str(fieldCount) keeps the leading space Str adds for non-negative numbers,
                    ' and Left(..., Len - 1) drops the last character of Messages(1415). That
                    ' message must not be empty, because a length of 0 passes a negative length to
                    ' Left, which throws.
                    waitForm.MessageLabel.Text = StringTable2.awk(858464935) & AppState.Messages(184) & StringTable2.awk(858327284) & UCase(AppState.Messages(1522)) & StringTable2.awk(858397869) & AppState.Messages(1523) & StringTable2.awk(858397869) & UCase(AppState.Messages(276)) & StringTable2.awk(858474969) & Str(fieldCount) & Left(AppState.Messages(1415), Len(AppState.Messages(1415)) - 1)
                    waitForm.InfoLabel.Text = AppState.Messages(115)
                    waitForm.FirstOption.Text = AppState.Messages(184)
                    waitForm.HeaderLabel.Visible = False
                    waitForm.MessageLabel.Visible = True
                    waitForm.InfoLabel.Visible = True
                End If
                waitForm.SecondOption.Text = AppState.Messages(776)
                waitForm.ThirdOption.Text = AppState.Messages(1255)
                waitForm.FirstOption.Visible = True
                waitForm.SecondOption.Visible = True
                waitForm.ThirdOption.Visible = True
                waitForm.OkButton.Visible = True
                waitForm.ProgressIndicator.Visible = False
                AppState.elx = StringTable2.awk(858380740)
                ' The dialog reports through ReadMode. 3 cancels and returns, 2 leads to a further
                ' yes/no confirmation, and 1 turns on directMode.
                waitForm.ShowDialog()
                ' The form is closed and disposed on both paths because a form shown with
                ' ShowDialog is hidden, not disposed, when it closes.
                If AppState.ReadMode = 3 Then
                    waitForm.Close()
                    waitForm.Dispose()
                    Exit Sub
                End If
                waitForm.Close()
                waitForm.Dispose()
                If AppState.ReadMode = 2 Then
                    ' Declining the confirmation counts as a cancel: ReadMode becomes 3 and the
                    ' method returns. Confirming runs six erw calls, plus one erv when gle finds
                    ' its name.
                    overwriteAnswer = MsgBox(AppState.Messages(297), MsgBoxStyle.YesNo)
                    If overwriteAnswer = MsgBoxResult.Yes Then
                        AppState.erw(StringTable2.awk(858492177))
                        AppState.erw(StringTable2.awk(858492238))
                        AppState.erw(StringTable2.awk(858491510))
                        AppState.erw(StringTable2.awk(858492249))
                        AppState.erw(StringTable2.awk(858401371))
                        AppState.erw(StringTable2.awk(858492209))
                        If AppState.gle(StringTable2.awk(858401780)) Then
                            AppState.ProbePath = StringTable2.awk(857832178)
                            AppState.erv(AppState.ProbePath)
                        End If
                    Else
                        AppState.ReadMode = 3
                        Exit Sub
                    End If
                End If
                ' directMode is recomputed from ReadMode only on this path and is 1 only for
                ' ReadMode 1.
                directMode = 0
                If AppState.ReadMode = 1 Then
                    directMode = 1
                End If
            End If
            AppState.ekp = StringTable2.awk(858425178)
            If AppState.gle(AppState.ekp) Then
                fileFound = 1
            End If
            ' itemCount is read through err, not erq. The choice dialog appears only in
            ' AdvancedMode when the name was found, more than one item exists and directMode is
            ' off, so an itemCount of 1 skips it.
            AppState.ProbePath = StringTable2.awk(857832067)
            AppState.ProbeLength = 0
            AppState.err(AppState.ProbePath, AppState.ProbeLength)
            itemCount = AppState.ProbeLength
            If Not AppState.AdvancedMode Then
                AppState.ekz(1) = ""
            Else
                If fileFound = 1 And itemCount > 1 And Not (directMode = 1) Then
                    choiceForm = New MainForm2
                    choiceForm.Text = AppState.Messages(1053)
                    choiceForm.HeaderLabel.Visible = False
                    choiceForm.MessageLabel.Text = AppState.Messages(841)
                    choiceForm.MessageLabel.Visible = True
                    choiceForm.InfoLabel.Visible = False
                    choiceForm.FirstOption.Text = StringTable2.awk(858402430)
                    choiceForm.SecondOption.Text = AppState.Messages(982)
                    choiceForm.ThirdOption.Text = AppState.Messages(1255)
                    choiceForm.FirstOption.Visible = True
                    choiceForm.SecondOption.Visible = True
                    choiceForm.ThirdOption.Visible = True
                    choiceForm.OkButton.Visible = True
                    choiceForm.ProgressIndicator.Visible = False
                    AppState.elx = StringTable2.awk(858362295)
                    choiceForm.ShowDialog()
                    If AppState.ReadMode = 3 Then
                        choiceForm.Close()
                        choiceForm.Dispose()
                        Exit Sub
                    End If
                    choiceForm.Close()
                    choiceForm.Dispose()
                    ' For ReadMode 2, ekz(1) is preset to the marker before the gor dialog opens.
                    ' The flow returns quietly if ekz(1) ends empty, or if the marker stays but
                    ' ekz(3) is empty.
                    If AppState.ReadMode = 2 Then
                        AppState.ekz(1) = StringTable2.awk(858377767)
                        FormHost.glu().gor().ShowDialog()
                        If AppState.ekz(1) = "" Then
                            Exit Sub
                        End If
                        If AppState.ekz(1) = StringTable2.awk(858377767) And AppState.ekz(3) = "" Then
                            Exit Sub
                        End If
                    End If
                End If
            End If
            AppState.emr = 0
            AppState.ekp = StringTable2.awk(858491510)
            If AppState.gle(AppState.ekp) Then
                tableFound = 1
            End If
            ' An existing column table wins. When its first column's name equals the marker
            ' string, ekz(1) becomes the marker and ekz(2) and ekz(3) take the names of columns 1
            ' and 2. The table must then have at least three columns, or the Columns indexer
            ' throws.
            If tableFound = 1 Then
                AppState.ProbePath = StringTable2.awk(857832927)
                columnsTable = AppState.glf(AppState.ProbePath)
                If columnsTable.Columns(0).ColumnName.ToString() = StringTable2.awk(858401493) Then
                    AppState.ekz(1) = StringTable2.awk(858377767)
                    AppState.ekz(2) = columnsTable.Columns(1).ColumnName.ToString()
                    AppState.ekz(3) = columnsTable.Columns(2).ColumnName.ToString()
                End If
            Else
                ' Otherwise a new three-column table is built with a single row. The row holds
                ' either the marker with ekz(2) and ekz(3), or a different fixed string with two
                ' empty values. It is exported under the same name that gle checked.
                AppState.ProbePath = StringTable2.awk(858492658)
                AppState.erv(AppState.ProbePath)
                newColumnsTable = New DataTable
                newColumnsTable.Columns.Add(StringTable2.awk(857983978))
                newColumnsTable.Columns.Add(StringTable2.awk(858308413))
                newColumnsTable.Columns.Add(StringTable2.awk(857983988))
                If AppState.ekz(1) = StringTable2.awk(858377767) Then
                    newRow = newColumnsTable.NewRow()
                    newRow(StringTable2.awk(857983978)) = StringTable2.awk(858401493)
                    newRow(StringTable2.awk(858401931)) = AppState.ekz(2)
                    newRow(StringTable2.awk(857983988)) = AppState.ekz(3)
                    newColumnsTable.Rows.Add(newRow)
                Else
                    emptyRow = newColumnsTable.NewRow()
                    emptyRow(StringTable2.awk(857983978)) = StringTable2.awk(858402430)
                    emptyRow(StringTable2.awk(858401931)) = ""
                    emptyRow(StringTable2.awk(857983988)) = ""
                    newColumnsTable.Rows.Add(emptyRow)
                End If
                columnsName = StringTable2.awk(858491510)
                AppState.ExportTableToFile(newColumnsTable, columnsName)
            End If
            ' This options step repeats the one in the locked branch, but here the cancel values 3
            ' and 1532 return at once after zeroing ela and elr(15).
            If directMode <> 1 Then
                AppState.DialogsEnabled = False
                If Not AppState.AdvancedMode Then
                    AppState.elr(7) = 0
                    AppState.ekz(13) = ""
                    AppState.epc = False
                    AppState.ela = 10
                    AppState.ReadMode = 2
                    If AppState._isLocked Then
                        AppState.elr(16) = 1
                    Else
                        AppState.elr(16) = 2
                    End If
                Else
                    optionsDlg2 = New AnalysisForm
                    optionsDlg2.ShowDialog()
                    AppState.DialogsEnabled = False
                    If AppState.ReadMode = 3 Or AppState.ReadMode = 1532 Then
                        AppState.ela = 0
                        AppState.elr(15) = 0
                        Exit Sub
                    End If
                    If AppState.ReadMode = 2 Then
                        AppState.emr = CShort(AppState.ela)
                        AppState.ela = 0
                    End If
                End If
            End If
            ' In direct mode, when gle misses its name, a count read through err is embedded in a
            ' statement and two erv calls run. ela is then zeroed again.
            If directMode = 1 Then
                AppState.ekp = StringTable2.awk(858492238)
                If Not AppState.gle(AppState.ekp) Then
                    AppState.ProbePath = StringTable2.awk(857832843)
                    AppState.ProbeLength = 0
                    AppState.err(AppState.ProbePath, AppState.ProbeLength)
                    AppState.ela = CInt(AppState.ProbeLength)
                    AppState.ProbePath = StringTable2.awk(857832496) & Trim(Str(AppState.ela)) & StringTable2.awk(857832664)
                    AppState.erv(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.awk(857832580)
                    AppState.erv(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.awk(858684358)
                    AppState.ela = 0
                End If
            End If
            ' Import and calculation run only while ValidationCode is 99. A failed import sets
            ' ReadMode 3 and returns before any counts are read.
            If AppState.ValidationCode = 99 Then
                AppState.ValidationCode = 2
                ImportCsvFile()
                If AppState.ValidationCode = 99 Then
                    AppState.ReadMode = 3
                    Exit Sub
                End If
                ' ela gets one count through erq and is compared with a second count through ero.
                ' Only when they differ are the rows renumbered, using the same prefix rule as the
                ' locked branch plus an extra column set to j+1, so row index 0 gets 1.
                AppState.ProbePath = StringTable2.awk(858633509)
                AppState.ProbeLength = 0
                AppState.erq(AppState.ProbePath, AppState.ProbeLength)
                AppState.ela = CInt(AppState.ProbeLength)
                AppState.ProbePath = StringTable2.awk(857833331)
                AppState.ProbeLength = 0
                AppState.ero(AppState.ProbePath, AppState.ProbeLength)
                If AppState.ProbeLength <> AppState.ela Then
                    AppState.ProbePath = StringTable2.awk(857833218)
                    renumberTable = AppState.glf(AppState.ProbePath)
                    For j = 0 To renumberTable.Rows.Count - 1
                        Dim prefix As String = Nothing
                        If j < 9 Then
                            prefix = StringTable2.awk(858418117) & Format(Trim(Str(j + 1)), "")
                        Else
                            prefix = Format(Trim(Str(j + 1)), "")
                        End If
                        renumberTable.Rows(j)(StringTable2.awk(858444171)) = StringTable2.awk(858482030) & prefix
                        renumberTable.Rows(j)(StringTable2.awk(858509676)) = j + 1
                    Next
                    AppState.ProbePath = StringTable2.awk(857833429)
                    AppState.erv(AppState.ProbePath)
                    renumberName = StringTable2.awk(858431817)
                    AppState.ExportTableToFile(renumberTable, renumberName)
                End If
                ' ela is read again after the optional rewrite, so the calculation sees the count
                ' as it stands after the export.
                AppState.ProbePath = StringTable2.awk(857833331)
                AppState.ProbeLength = 0
                AppState.erq(AppState.ProbePath, AppState.ProbeLength)
                AppState.ela = CInt(AppState.ProbeLength)
                ' elj is set to 1 and the gnt form is closed before the progress window opens. If
                ' elj is 99 after RunCalculation or after RunSetupWorkflow, the default cursor is
                ' restored and the method returns, skipping the remaining steps.
                AppState.elj = 1
                FormHost.glu().gnt().Close()
                progressForm = New MainForm2
                progressForm.BackColor = ColorTranslator.FromOle(12648447)
                progressForm.HeaderLabel.BackColor = ColorTranslator.FromOle(12648447)
                progressForm.MessageLabel.BackColor = ColorTranslator.FromOle(12648447)
                progressForm.Text = AppState.Messages(1410)
                progressForm.HeaderLabel.Text = AppState.Messages(407)
                progressForm.MessageLabel.Text = UCase(AppState.Messages(219))
                progressForm.HeaderLabel.Visible = True
                progressForm.MessageLabel.Visible = True
                progressForm.InfoLabel.Visible = False
                progressForm.FirstOption.Visible = False
                progressForm.SecondOption.Visible = False
                progressForm.ThirdOption.Visible = False
                progressForm.OkButton.Visible = False
                progressForm.ProgressIndicator.Visible = True
                progressForm.Show()
                progressForm.Refresh()
                ReportBuilder.RunCalculation()
                progressForm.Close()
                If AppState.elj = 99 Then
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
                AppState.erw(StringTable2.awk(858435212))
                AppState.erw(StringTable2.awk(858431841))
                AppState.ProbePath = StringTable2.awk(857833401)
                AppState.erv(AppState.ProbePath)
                AppState.erw(StringTable2.awk(857829757))
                AppState.ProbePath = StringTable2.awk(857829723)
                AppState.erv(AppState.ProbePath)
                AppState.ProbePath = StringTable2.awk(857829464)
                AppState.erv(AppState.ProbePath)
                AppState.erw(StringTable2.awk(857829757))
                ' RunSetupWorkflow runs after the statements that follow the calculation. The
                ' fourteen-name erw list after it matches the lists in the locked branch.
                ReportBuilder.RunSetupWorkflow()
                AppState.erw(StringTable2.awk(858435081))
                AppState.erw(StringTable2.awk(858435303))
                AppState.erw(StringTable2.awk(858435327))
                AppState.erw(StringTable2.awk(858435273))
                AppState.erw(StringTable2.awk(858435292))
                AppState.erw(StringTable2.awk(858435247))
                AppState.erw(StringTable2.awk(858435256))
                AppState.erw(StringTable2.awk(858406747))
                AppState.erw(StringTable2.awk(858435212))
                AppState.erw(StringTable2.awk(858431841))
                AppState.erw(StringTable2.awk(858431865))
                AppState.erw(StringTable2.awk(858431817))
                AppState.erw(StringTable2.awk(858431776))
                AppState.erw(StringTable2.awk(858431807))
                If AppState.elj = 99 Then
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
                ' Setting directMode to 1 here sends a completed import through the direct-mode
                ' steps below whatever the dialog chose, and ValidationCode returns to 99.
                AppState.elr(13) = 3
                AppState.emu = 8
                directMode = 1
                AppState.ValidationCode = 99
            End If
            ' emr takes the probed count through CShort, which overflows above 32767.
            If directMode = 1 Then
                AppState.ProbePath = StringTable2.awk(858489957)
                AppState.ProbeLength = 0
                AppState.erq(AppState.ProbePath, AppState.ProbeLength)
                AppState.emr = CShort(AppState.ProbeLength)
            End If
            AppState.emu = 8
            ' Row counts from 50 to 300000 inclusive are accepted. A count of 49 or 300001 shows
            ' the warning, closes the gnt form, sets ReadMode 3 and returns. Str(rowCount) puts a
            ' leading space before the number in the message.
            If AppState.ekz(1) <> StringTable2.awk(858377767) Then
                AppState.ProbePath = StringTable2.awk(858506473)
                AppState.ProbeLength = 0
                AppState.erq(AppState.ProbePath, AppState.ProbeLength)
                rowCount = AppState.ProbeLength
                If rowCount < 50 Or rowCount > 300000 Then
                    MsgBox(AppState.Messages(541) & StringTable2.awk(858364816) & Str(rowCount) & StringTable2.awk(858379634) & AppState.Messages(750), MsgBoxStyle.Exclamation, StringTable2.awk(858396743))
                    FormHost.glu().gnt().Close()
                    AppState.ReadMode = 3
                    Exit Sub
                End If
                AppState.erw(StringTable2.awk(858429369))
            Else
                If directMode = 1 Then
                    AppState.erw(StringTable2.awk(858429369))
                    ' Single quotes in ekz(3) are doubled before it goes into the statement, the
                    ' usual way to embed a quote inside an SQL string literal, so it's becomes
                    ' it''s. ekz(2) appears three times in the same statement.
                    AppState.ProbePath = StringTable2.awk(858307784) & AppState.ekz(2) & StringTable2.awk(857830262) & AppState.ekz(2) & StringTable2.awk(858365385) & AppState.ekz(2) & StringTable2.awk(858315267) & Replace(AppState.ekz(3), "'", "''") & StringTable2.awk(858392976)
                    AppState.erv(AppState.ProbePath)
                End If
                ' The marker path counts through err instead of erq, then applies the same 50 to
                ' 300000 range and the same exit steps.
                AppState.ProbePath = StringTable2.awk(857830344)
                AppState.ProbeLength = 0
                AppState.err(AppState.ProbePath, AppState.ProbeLength)
                rowCount = AppState.ProbeLength
                If rowCount < 50 Or rowCount > 300000 Then
                    MsgBox(AppState.Messages(541) & StringTable2.awk(858364816) & Str(rowCount) & StringTable2.awk(858379634) & AppState.Messages(750), MsgBoxStyle.Exclamation, StringTable2.awk(858396743))
                    FormHost.glu().gnt().Close()
                    AppState.ReadMode = 3
                    Exit Sub
                End If
            End If
            ' The case count must lie between 30 and 5000 inclusive. A count of 5001 or 29 sets
            ' ReadMode 3 after a warning without returning early, and the unlock at the end is
            ' skipped. Str(5000) gives " 5000" with a leading space, while CStr(30) gives "30".
            AppState.ProbePath = StringTable2.awk(858313944)
            AppState.ProbeLength = 0
            AppState.erq(AppState.ProbePath, AppState.ProbeLength)
            caseCount = AppState.ProbeLength
            If caseCount > 5000 Then
                MsgBox(AppState.Messages(699) & Str(5000) & AppState.Messages(76), MsgBoxStyle.Exclamation)
                AppState.ReadMode = 3
            ElseIf caseCount < 30 Then
                MsgBox(AppState.Messages(706) & CStr(30) & AppState.Messages(76), MsgBoxStyle.Exclamation, StringTable2.awk(858396743))
                AppState.ReadMode = 3
            Else
                ' Only inside the accepted range do the final erw calls run and _isLocked get
                ' cleared. In direct mode three extra erv calls run, with the same name passed to
                ' erw between them.
                AppState.erw(StringTable2.awk(858406757))
                AppState.erw(StringTable2.awk(858406747))
                If directMode = 1 Then
                    AppState.ProbePath = StringTable2.awk(858676407)
                    AppState.erv(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.awk(858676996)
                    AppState.erv(AppState.ProbePath)
                    AppState.erw(StringTable2.awk(858406747))
                    AppState.ProbePath = StringTable2.awk(858677192)
                    AppState.erv(AppState.ProbePath)
                End If
                AppState.erw(StringTable2.awk(858401371))
                AppState.erw(StringTable2.awk(858492209))
                AppState.erw(StringTable2.awk(858492249))
                AppState._isLocked = False
            End If
        End If
    End Sub

End Module
