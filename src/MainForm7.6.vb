' Runs the analysis when AnalysisButton is clicked and then shows the resulting word table in
' WordsGrid. RunMainAction takes the mode from the menu items into _minSteps and shows
' ChoiceDialog. It then either restores the earlier state or locks the controls and runs either
' LoadItemList or ReportBuilder.RunCalculation. After RunCalculation it runs a fixed series of
' AppState steps and queries, offers an export, reads counts, fills LanguageComboBox and calls
' BuildGridView. The methods share state through AppState (elj, ProbePath, ProbeLength,
' ValidationCode, UnitIndex), DataImportModule.nMax and the form fields _minSteps and
' _dialogResult. Each count is read in the same order: set ProbePath, zero ProbeLength, call
' ReadCount, then read ProbeLength.
Partial Friend NotInheritable Class MainForm7
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both arguments go unused. The handler disables AnalysisButton itself once a run starts, and
    ''' nothing in this file enables it again.
    ''' </summary>
    Private Sub RunMainAction(ByVal sender As Object, ByVal e As System.EventArgs) Handles AnalysisButton.Click

        DataImportModule.ShowRangeWarning()
        ' The 99999 ShowRangeWarning leaves in nMax (a distinct-word count out of range) skips the
        ' whole run. Both branches reset nMax to 0, as DataImportModule.10 does after the same test;
        ' this file's one name for nMax also holds the text count below.
        If DataImportModule.nMax = 99999 Then
            DataImportModule.nMax = 0
        Else
            DataImportModule.nMax = 0
            ' f1, f2 and f3 are all Boolean: in VB.NET a single As clause applies to every name in
            ' the list.
            Dim f1, f2, f3 As Boolean

            ' The radios and the export, start and next buttons are locked before the dialog
            ' opens. If the dialog leaves ReadMode at 3, only Start, Export, CreateDatabase and
            ' LoadCorpus are enabled again, so NextButton and both radios stay disabled on that
            ' path.
            DisabledRadio.Checked = True
            EnabledRadio.Enabled = False
            DisabledRadio.Enabled = False

            ExportButton.Enabled = False
            StartButton.Enabled = False
            NextButton.Enabled = False

            ' A later checked mode item overrides an earlier one. With none checked, _minSteps is
            ' left unchanged.
            f1 = SingleWordsMenuItem.Checked
            f2 = ContextWordsMenuItem.Checked
            f3 = CoOccurrenceMenuItem.Checked
            If f1 = True Then
                _minSteps = 1
            End If
            If f2 = True Then
                _minSteps = 2
            End If
            If f3 = True Then
                _minSteps = 3
            End If
            ' Co-occurrence mode (_minSteps 3) sets ValidationCode to 75 here. It is set again
            ' just before RunCalculation, because the ReadMode 3 path clears it to 0.
            If _minSteps = 3 Then
                AppState.ValidationCode = 75
            End If

            Dim baseCode As Integer = 115
            Dim savedPhase As Integer

            ' The phase is elj, which RunCalculation reads (1: QueryCount) and leaves at 99 on
            ' failure (tested below under the same name). It is cleared before the dialog and
            ' restored from savedPhase only if the dialog leaves ReadMode at 3. Any other value
            ' starts a new run with whatever phase the dialog set (the written dialog sets none).
            savedPhase = AppState.elj
            AppState.elj = 0
            AppState.AllVariables = False
            ' ShowDialog is modal, so the ReadMode and elj tests below read whatever the dialog
            ' left in AppState after it closed.
            Dim choiceForm As ChoiceDialog = New ChoiceDialog
            choiceForm.ShowDialog()

            If AppState.ReadMode = 3 Then
                AppState.elj = savedPhase
                savedPhase = 0
                AppState.ReadMode = 0
                AppState.ValidationCode = 0                           ' 0 = Default
                StartButton.Enabled = True
                ExportButton.Enabled = True
                CreateDatabaseButton.Enabled = True
                LoadCorpusButton.Enabled = True
            Else


                ' Reaching this branch means a new run, so the saved phase is dropped and elj
                ' keeps the value the dialog left.
                savedPhase = 0

                ' Inizializzazione pulsanti principali

                SaveButton.Enabled = False
                ItemsList.Enabled = False
                CloseButton.Enabled = False
                AnalysisButton.Enabled = False
                PreviewButton.Enabled = False
                PrintButton.Enabled = True

                FilterVariableComboBox.Text = String.Empty
                FilterVariableComboBox.Enabled = False       ' disabilito il controllo

                ItemsList.Items.Clear()
                ItemsList.Refresh()
                ItemsList.Columns.Clear()
                ItemsList.Enabled = False      ' disabilito il controllo

                FilterVariableComboBox.Items.Clear()

                ' ReadMode is moved off 0 and 3 for the rest of the run, so a later test for 3
                ' does not treat this run as a restore.
                AppState.ReadMode = 315

                RefreshButton.Enabled = False
                TablesButton.Enabled = False
                RemoveButton.Enabled = False
                VariablesButton.Enabled = False
                UndoButton.Enabled = False
                PreviousButton.Enabled = False

                NextButton.Enabled = False

                StopButton.Enabled = False
                LanguageComboBox.Enabled = False
                ExportButton.Enabled = False
                StartButton.Enabled = False
                ContextUnitsButton.Enabled = False


                ' The wait cursor stays on until the end of the method. The elj 99 exit and
                ' LoadItemList also reset it to Default.
                Cursor.Current = Cursors.WaitCursor

                AppState.ProbePath = StringTable2.GetString(858636046)
                ' ProbeLength is zeroed before every ReadCount, so the value read back afterwards
                ' is the one ReadCount left for this ProbePath and not a leftover count. The same
                ' three-step pattern repeats for every count in this file.
                AppState.ProbeLength = 0
                AppState.ReadCount(AppState.ProbePath, AppState.ProbeLength)
                ' This nMax is the first count of the run; it is read again after the export
                ' prompt and used there to enable buttons.
                DataImportModule.nMax = AppState.ProbeLength

                ' Phase 10 takes a short path: LoadItemList runs the queries, fills the list and
                ' builds the grid. No progress form is shown, RunCalculation is skipped, and the
                ' method returns at the Exit Sub below. ValidationCode is not cleared on this
                ' path, so a 75 set above stays.
                If AppState.elj = 10 Then
                    LoadItemList()
                    CorpusInfoLabel.Text = UCase(AppState.Messages(801)) & StringTable2.GetString(858410043) & UCase(AppState.Messages(785)) & StringTable2.GetString(858397353)
                    CountLabel.Visible = True
                    CorpusInfoLabel.Visible = True
                    StopButton.Enabled = True
                    Dim extraVars As Short = 0
                    ' LoadItemList has just enabled PreviousButton without a condition, so here it
                    ' is only switched off again when the extra-variables table is missing.
                    If AppState.TableExists(StringTable2.GetString(858425178)) Then
                        extraVars = 1                                        ' ci sono variabili aggiuntive
                    End If
                    If Not extraVars = 1 Then
                        PreviousButton.Enabled = False
                    End If

                    ' A UnitIndex outside 1–4 shows no message.
                    Select Case AppState.UnitIndex
                        Case 1
                            MsgBox(StringTable2.GetString(858639740), MsgBoxStyle.OkOnly)
                        Case 2
                            MsgBox(StringTable2.GetString(858639664), MsgBoxStyle.OkOnly)
                        Case 3
                            MsgBox(StringTable2.GetString(858639841), MsgBoxStyle.OkOnly)
                        Case 4
                            MsgBox(StringTable2.GetString(858639826), MsgBoxStyle.OkOnly)
                    End Select

                    Exit Sub
                Else
                    ' The form and both labels get the same OLE colour, so the labels blend into
                    ' the form background.
                    FormHost.Forms.ProgressForm.BackColor = System.Drawing.ColorTranslator.FromOle(12648447)
                    FormHost.Forms.ProgressForm.HeaderLabel.BackColor = System.Drawing.ColorTranslator.FromOle(12648447)
                    FormHost.Forms.ProgressForm.MessageLabel.BackColor = System.Drawing.ColorTranslator.FromOle(12648447)

                    FormHost.Forms.ProgressForm.Text = Trim(UCase(AppState.Messages(1528)))
                    FormHost.Forms.ProgressForm.HeaderLabel.Text = AppState.Messages(407)
                    FormHost.Forms.ProgressForm.MessageLabel.Text = UCase(AppState.Messages(219))


                    FormHost.Forms.ProgressForm.HeaderLabel.Visible = True
                    FormHost.Forms.ProgressForm.MessageLabel.Visible = True

                    ' Only the header, the message and the progress indicator stay visible. The
                    ' options, info label and OK button are hidden, so the form acts as a plain
                    ' busy notice.
                    FormHost.Forms.ProgressForm.InfoLabel.Visible = False
                    FormHost.Forms.ProgressForm.FirstOption.Visible = False
                    FormHost.Forms.ProgressForm.SecondOption.Visible = False
                    FormHost.Forms.ProgressForm.ThirdOption.Visible = False
                    FormHost.Forms.ProgressForm.OkButton.Visible = False
                    FormHost.Forms.ProgressForm.ProgressIndicator.Visible = True


                    FormHost.Forms.ProgressForm.Show()
                    FormHost.Forms.ProgressForm.Refresh()

                    If _minSteps = 3 Then
                        AppState.ValidationCode = 75
                    End If
                    ' IsCalculating is true only for the length of the RunCalculation call.
                    AppState.IsCalculating = True
                    ReportBuilder.RunCalculation()
                    AppState.IsCalculating = False

                    ' elj 99 after the calculation (its failure, as every caller reads it) ends the
                    ' run early, with the cursor restored and elj cleared.
                    If AppState.elj = 99 Then
                        Cursor.Current = Cursors.Default
                        AppState.elj = 0
                        AppState.ValidationCode = 0                           ' 0 = Default
                        Exit Sub
                    End If
                End If

                ' The normal path clears ValidationCode here, matching the clear on the elj 99
                ' exit above.
                AppState.ValidationCode = 0                           ' 0 = Default

                AppState.RunStep(StringTable2.GetString(858435212))

                ' elj 1 picks one query and every other phase picks the other; the same split
                ' between 1 and the rest is repeated below.
                If AppState.elj = 1 Then
                    AppState.ProbePath = StringTable2.GetString(858509625)
                Else
                    AppState.ProbePath = StringTable2.GetString(858670829)
                End If

                AppState.ExecuteQuery(AppState.ProbePath)

                ' The progress form closes before the Yes/No prompt, so the question is not shown
                ' behind it. On Yes, the export method follows the same elj 1 split.
                FormHost.Forms.ProgressForm.Close()
                _dialogResult = MsgBox(AppState.Messages(1204), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                If _dialogResult = MsgBoxResult.Yes Then
                    If AppState.elj = 1 Then
                        ExportFilteredData()
                    Else
                        ExportDataTable()
                    End If
                End If

                ResetButton.Enabled = True
                ' nMax is re-read after the calculation and queries, so the button rules below use
                ' the new count, not the one taken before the run.
                AppState.ProbePath = StringTable2.GetString(858636046)
                AppState.ProbeLength = 0
                AppState.ReadCount(AppState.ProbePath, AppState.ProbeLength)
                DataImportModule.nMax = AppState.ProbeLength

                RemoveButton.Enabled = True
                TablesButton.Enabled = True
                StopButton.Enabled = True

                ' Export and start need 2 < nMax <= 50. For example, nMax 2 leaves them off, 3
                ' turns them on, and 51 turns them off.
                If DataImportModule.nMax > 2 And DataImportModule.nMax <= 50 Then
                    ExportButton.Enabled = True
                    StartButton.Enabled = True
                Else
                    ExportButton.Enabled = False
                    StartButton.Enabled = False
                End If

                ' Both phases use the same rule for ContextUnitsButton, 1 < nMax <= 50. So with
                ' nMax 2 it is enabled while Export and Start stay off.
                If AppState.elj = 1 Then
                    If DataImportModule.nMax > 1 And DataImportModule.nMax <= 50 Then
                        ContextUnitsButton.Enabled = True
                    Else
                        ContextUnitsButton.Enabled = False
                    End If
                Else
                    If DataImportModule.nMax > 1 And DataImportModule.nMax <= 50 Then
                        ContextUnitsButton.Enabled = True
                    Else
                        ContextUnitsButton.Enabled = False
                    End If
                End If

                Dim index As Integer
                Dim rowCount As Integer

                ' Count is evaluated once, when the loop starts. With 3 items the loop runs three
                ' times and each pass removes item 0, leaving the list empty.
                For index = 1 To LanguageComboBox.Items.Count
                    LanguageComboBox.Items.RemoveAt(0)
                Next

                Dim hasVars As Short = 0

                If AppState.TableExists(StringTable2.GetString(858425178)) Then
                    hasVars = 1                                           ' ci sono variabili aggiuntive
                End If

                If hasVars = 1 Then
                    LanguageComboBox.Items.Clear()
                    Dim variables As DataTable
                    AppState.ProbePath = StringTable2.GetString(858281290)
                    variables = AppState.GetTable(AppState.ProbePath)
                    rowCount = variables.Rows.Count
                    ' The first row's first cell is kept so it can become the combo's shown text
                    ' after the list is filled.
                    Dim firstValue As Object = variables.Rows(0)(0)

                    For index = 0 To rowCount - 1
                        LanguageComboBox.Items.Add(variables.Rows(index)(0))
                    Next index

                    ' AllVariables is false while Text is assigned and true only afterwards, so
                    ' any handler that runs during the assignment sees false. The phase 10 path
                    ' never sets it back to true after the dialog.
                    AppState.AllVariables = False
                    LanguageComboBox.Text = firstValue
                    LanguageComboBox.Enabled = True
                    AppState.AllVariables = True

                    PreviousButton.Enabled = True
                Else
                    LanguageComboBox.Enabled = False
                End If

                ' The progress form is closed and then shown again, with the same texts and
                ' visibility as before the calculation, for the next batch of queries.
                FormHost.Forms.ProgressForm.Close()

                AppState.RunStep(StringTable2.GetString(858431841))

                FormHost.Forms.ProgressForm.Text = Trim(UCase(AppState.Messages(1528)))
                FormHost.Forms.ProgressForm.HeaderLabel.Text = AppState.Messages(407)
                FormHost.Forms.ProgressForm.MessageLabel.Text = UCase(AppState.Messages(219))

                FormHost.Forms.ProgressForm.HeaderLabel.Visible = True
                FormHost.Forms.ProgressForm.MessageLabel.Visible = True

                FormHost.Forms.ProgressForm.InfoLabel.Visible = False
                FormHost.Forms.ProgressForm.FirstOption.Visible = False
                FormHost.Forms.ProgressForm.SecondOption.Visible = False
                FormHost.Forms.ProgressForm.ThirdOption.Visible = False
                FormHost.Forms.ProgressForm.OkButton.Visible = False
                FormHost.Forms.ProgressForm.ProgressIndicator.Visible = True

                FormHost.Forms.ProgressForm.Show()
                FormHost.Forms.ProgressForm.Refresh()

                ' Phase 1 runs a pair of steps, five queries in a fixed order, and then the same
                ' pair of steps again. Every other phase runs a single query.
                If AppState.elj = 1 Then
                    AppState.RunStep(StringTable2.GetString(858639804))
                    AppState.RunStep(StringTable2.GetString(858639756))
                    AppState.ProbePath = StringTable2.GetString(858639456)
                    AppState.ExecuteQuery(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetString(858639445)
                    AppState.ExecuteQuery(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetString(858639360)
                    AppState.ExecuteQuery(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetString(858639509)
                    AppState.ExecuteQuery(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetString(858640272)
                    AppState.ExecuteQuery(AppState.ProbePath)
                    AppState.RunStep(StringTable2.GetString(858639804))
                    AppState.RunStep(StringTable2.GetString(858639756))
                Else
                    AppState.ProbePath = StringTable2.GetString(858640071)
                    AppState.ExecuteQuery(AppState.ProbePath)
                End If

                FormHost.Forms.ProgressForm.Close()
                AppState.RunStep(StringTable2.GetString(858431807))
                If AppState.elj = 1 Then
                    AppState.ProbePath = StringTable2.GetString(858636718)
                Else
                    AppState.ProbePath = StringTable2.GetString(858636312)
                End If

                AppState.ExecuteQuery(AppState.ProbePath)
                If AppState.elj = 1 Then
                    ' The label's leading message depends on the phase; the remaining parts are
                    ' the same for both.
                    CorpusInfoLabel.Text = AppState.Messages(313) & StringTable2.GetString(858410043) & UCase(AppState.Messages(322)) & StringTable2.GetString(858397353)
                Else
                    CorpusInfoLabel.Text = AppState.Messages(1360) & StringTable2.GetString(858410043) & UCase(AppState.Messages(322)) & StringTable2.GetString(858397353)
                End If
                CountLabel.Visible = True
                CorpusInfoLabel.Visible = True

                ' BuildGridView is called directly with UndoButton as sender, the same call
                ' LoadItemList makes. UndoButton is enabled only after the grid is built.
                BuildGridView(UndoButton, New EventArgs)
                UndoButton.Enabled = True
                Dim CLP, CLU As Integer
                Dim NPC As Integer

                ' Phase 1 reads three counts and the other phases read two, CLP and NPC. CLP is
                ' also appended to CountLabel at the end.
                If AppState.elj = 1 Then
                    AppState.ProbePath = StringTable2.GetString(858510791)
                    AppState.ProbeLength = 0
                    AppState.ReadCount(AppState.ProbePath, AppState.ProbeLength)
                    CLP = AppState.ProbeLength
                    AppState.ProbePath = StringTable2.GetString(858637122)
                    AppState.ProbeLength = 0
                    AppState.ReadCount(AppState.ProbePath, AppState.ProbeLength)
                    CLU = AppState.ProbeLength
                    AppState.ProbePath = StringTable2.GetString(858425573)
                    AppState.ProbeLength = 0
                    AppState.ReadCount(AppState.ProbePath, AppState.ProbeLength)
                    NPC = AppState.ProbeLength
                    ' Each message is built as text, NPC, text, CLP, text, nMax and a common
                    ' closing text. Str puts a leading space before a non-negative number, so for
                    ' example Str(12) gives " 12" and the number is spaced from the text before
                    ' it.
                    Select Case AppState.UnitIndex
                        Case 1
                            MsgBox(StringTable2.GetString(858637087) & Str(NPC) &
                                     StringTable2.GetString(858637250) & Str(CLP) &
                                     StringTable2.GetString(858637217) & Str(DataImportModule.nMax) &
                                     StringTable2.GetString(858637197), MsgBoxStyle.Information)
                        Case 2
                            MsgBox(StringTable2.GetString(858637211) & Str(NPC) &
                                   StringTable2.GetString(858636864) & Str(CLP) &
                                   StringTable2.GetString(858636837) & Str(DataImportModule.nMax) &
                                   StringTable2.GetString(858637197), MsgBoxStyle.Information)
                        Case 3
                            MsgBox(StringTable2.GetString(858636816) & Str(NPC) &
                                   StringTable2.GetString(858637050) & Str(CLP) &
                                   StringTable2.GetString(858637019) & Str(DataImportModule.nMax) &
                                   StringTable2.GetString(858637197), MsgBoxStyle.Information)
                        Case 4
                            MsgBox(StringTable2.GetString(858636933) & Str(NPC) &
                                   StringTable2.GetString(858637683) & Str(CLP) &
                                   StringTable2.GetString(858637653) & Str(DataImportModule.nMax) &
                                   StringTable2.GetString(858637197), MsgBoxStyle.Information)
                    End Select
                Else

                    AppState.ProbePath = StringTable2.GetString(858637574)
                    AppState.ProbeLength = 0
                    AppState.ReadCount(AppState.ProbePath, AppState.ProbeLength)
                    CLP = AppState.ProbeLength
                    AppState.ProbePath = StringTable2.GetString(858369551)
                    AppState.ProbeLength = 0
                    AppState.ReadCount(AppState.ProbePath, AppState.ProbeLength)
                    NPC = AppState.ProbeLength

                    Select Case AppState.UnitIndex
                        Case 1
                            MsgBox(StringTable2.GetString(858637723) & Str(NPC) &
                                     StringTable2.GetString(858637439) & Str(CLP) &
                                     StringTable2.GetString(858637217) & Str(DataImportModule.nMax) &
                                     StringTable2.GetString(858637197), MsgBoxStyle.Information)

                        Case 2
                            MsgBox(StringTable2.GetString(858637347) & Str(NPC) &
                                 StringTable2.GetString(858637317) & Str(CLP) &
                                 StringTable2.GetString(858636837) & Str(DataImportModule.nMax) &
                                 StringTable2.GetString(858637197), MsgBoxStyle.Information)
                        Case 3
                            MsgBox(StringTable2.GetString(858637551) & Str(NPC) &
                               StringTable2.GetString(858637522) & Str(CLP) &
                               StringTable2.GetString(858637019) & Str(DataImportModule.nMax) &
                               StringTable2.GetString(858637197), MsgBoxStyle.Information)
                        Case 4
                            MsgBox(StringTable2.GetString(858637491) & Str(NPC) &
                                  StringTable2.GetString(858637457) & Str(CLP) &
                                  StringTable2.GetString(858637653) & Str(DataImportModule.nMax) &
                                  StringTable2.GetString(858637197), MsgBoxStyle.Information)
                    End Select
                End If

                ' A UnitIndex outside 1–4 leaves CountLabel's previous text in place, and CLP is
                ' still appended to it below.
                Select Case AppState.UnitIndex
                    Case 1
                        CountLabel.Text = StringTable2.GetString(858624400)
                    Case 2
                        CountLabel.Text = StringTable2.GetString(858624051)
                    Case 3
                        CountLabel.Text = StringTable2.GetString(858624166)
                    Case 4
                        CountLabel.Text = StringTable2.GetString(858624835)
                End Select
                ' Only phase 2 selects and enables the secondary option together with
                ' ThresholdControl. PrimaryOption ends up disabled in every phase.
                If AppState.elj = 2 Then
                    PrimaryOption.Enabled = False
                    SecondaryOptionRadio.Checked = True
                    SecondaryOptionRadio.Enabled = True
                    CType(ThresholdControl, Control).Enabled = True
                Else
                    PrimaryOption.Enabled = False
                    SecondaryOptionRadio.Enabled = False
                    CType(ThresholdControl, Control).Enabled = False
                End If
                CountLabel.Text = CountLabel.Text & Str(CLP)
                WaitLabel.Visible = False
                WordsGrid.Enabled = True
                Cursor.Current = Cursors.Default
                CloseButton.Enabled = False
            End If
        End If


    End Sub

    ''' <summary>
    ''' Called only from the phase 10 path of RunMainAction. It runs the setup steps and one of two
    ''' pairs of queries, enables the browsing buttons, fills LanguageComboBox when the
    ''' extra-variables table exists, and ends by building the grid.
    ''' </summary>
    Private Sub LoadItemList()


        Dim firstValue As Object

        Dim n_vo As Short = 23
        Dim rowCount As Integer
        Dim index As Integer
        Dim variables As DataTable


        AppState.RunStep(StringTable2.GetString(858431807))
        AppState.RunStep(StringTable2.GetString(858431775))


        ' Every mode except co-occurrence runs two fixed queries. Co-occurrence instead builds its
        ' first query text by putting _accountName, stored in ekz(0), between two fixed strings.
        If Not _minSteps = 3 Then
            AppState.ProbePath = StringTable2.GetString(858638200)
            AppState.ExecuteQuery(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(858637944)
            AppState.ExecuteQuery(AppState.ProbePath)
        Else
            AppState.ekz(0) = _accountName
            AppState.ProbePath = StringTable2.GetString(858642765) & AppState.ekz(0) & StringTable2.GetString(858642521)
            AppState.ExecuteQuery(AppState.ProbePath)

            AppState.ProbePath = StringTable2.GetString(858642455)
            AppState.ExecuteQuery(AppState.ProbePath)
        End If

        VariablesButton.Enabled = True
        UndoButton.Enabled = True
        PreviousButton.Enabled = True
        ' The cursor set to wait by RunMainAction is restored here, because the phase 10 path
        ' returns without reaching the reset at its end.
        Cursor.Current = Cursors.Default

        Dim hasVars As Short = 0

        If AppState.TableExists(StringTable2.GetString(858425178)) Then
            hasVars = 1
        End If

        ' StopButton follows the table: enabled with the extra variables, disabled without them.
        ' This is unlike the full run, which always enables it.
        If hasVars = 1 Then
            ' Reset
            LanguageComboBox.Items.Clear()
            AppState.ProbePath = StringTable2.GetString(858281290)
            variables = AppState.GetTable(AppState.ProbePath)
            rowCount = variables.Rows.Count
            firstValue = variables.Rows(0)(0)
            For index = 0 To rowCount - 1
                LanguageComboBox.Items.Add(variables.Rows(index)(0))
            Next index

            LanguageComboBox.Text = firstValue
            LanguageComboBox.Enabled = True

            PreviousButton.Enabled = True
            StopButton.Enabled = True
        Else
            LanguageComboBox.Enabled = False
            StopButton.Enabled = False
        End If

        BuildGridView(UndoButton, New EventArgs)

    End Sub

    ''' <summary>
    ''' Builds the word table from the database and binds it to WordsGrid. Besides UndoButton clicks
    ''' it is called directly by RunMainAction and LoadItemList, and it ignores both arguments.
    ''' </summary>
    Private Sub BuildGridView(ByVal sender As Object, ByVal e As System.EventArgs) Handles UndoButton.Click

        ' ================================================================================
        '             DIMENSIONI TABELLA DELLE PAROLE
        ' ================================================================================
        Dim USC, CLP, NPC As Integer

        AppState.GridCode = 0

        Dim exists As Short = 0

        ' Without this table the method returns at once: the grid, Export/Start and the radios
        ' keep their current state.
        If AppState.TableExists(StringTable2.GetString(858431807)) Then
            exists = 1
        End If

        If Not exists = 1 Then Exit Sub

        AppState.ProbePath = StringTable2.GetString(858643323)
        AppState.ProbeLength = 0
        AppState.ReadCount(AppState.ProbePath, AppState.ProbeLength)
        USC = AppState.ProbeLength

        AppState.ProbePath = StringTable2.GetString(858643436)
        AppState.ProbeLength = 0
        AppState.ReadCount(AppState.ProbePath, AppState.ProbeLength)
        CLP = AppState.ProbeLength

        AppState.ProbePath = StringTable2.GetString(858643357)
        AppState.ProbeLength = 0
        AppState.ReadCount(AppState.ProbePath, AppState.ProbeLength)
        NPC = AppState.ProbeLength

        ' Export and Start need all three counts. For example, USC 3, CLP 6 and NPC 10 enable
        ' them, while NPC 9 with the other two unchanged disables them. VB's And evaluates all
        ' three tests, but the counts are already read, so nothing depends on that.
        If USC > 2 And CLP > 5 And NPC >= 10 Then
            ExportButton.Enabled = True
            StartButton.Enabled = True
        Else
            ExportButton.Enabled = False
            StartButton.Enabled = False
        End If

        ' =============================================================================
        '   RESET verifica ingressi
        ' =============================================================================

        USC = 0
        CLP = 0
        NPC = 0

        ' =============================================================================
        '   Costruisce la tabella delle parole  
        ' =============================================================================

        AppState.RunStep(StringTable2.GetString(858435051))

        AppState.ProbePath = StringTable2.GetString(858642966)
        AppState.ExecuteQuery(AppState.ProbePath)

        ' Variabili di scambio
        Dim outName As String = Nothing

        ' outName starts as Nothing. The table read next is named by AppState.TableName, not by
        ' outName.
        AppState.RunStep(AppState.TableName, outName)

        Dim words As DataTable = AppState.GetTable(AppState.TableName)

        ' =============================================================================
        '           I VALORI MANCANTI VENGONO VISUALIZZATI COME ZERO
        ' =============================================================================

        For rowIndex As Integer = 0 To words.Rows.Count - 1
            ' Column 0 is skipped, so only the value columns get zeros. Convert.ToString turns
            ' DBNull or Nothing into an empty string, so those cells become 0 while an existing 0
            ' stays as it is.
            For cellIndex As Integer = 1 To words.Columns.Count - 1
                If Convert.ToString(words.Rows(rowIndex)(cellIndex)) = String.Empty Then words.Rows(rowIndex)(cellIndex) = 0
            Next
        Next

        ' =============================================================================
        '   *** *** INTERFACCIA TABELLA DELLE PAROLE E PULSANTI *** *** 
        ' =============================================================================

        AppState.RunStep(StringTable2.GetString(858435051))

        ' DataSource is cleared before Rows.Clear, because DataGridView does not allow Rows.Clear
        ' while the grid is bound to a data source.
        WordsGrid.DataSource = Nothing
        WordsGrid.Rows.Clear()                'Remove all rows from a DataGridView control.

        ' The grid stays hidden while it is rebound and styled, and is shown again only after
        ' colouring and formatting.
        WordsGrid.Visible = False

        WordsGrid.DataSource = words
        ' Columns exist only once DataSource is set, so the width, alignment and freeze on column
        ' 0 must come after the binding.
        WordsGrid.Columns(0).Width = 250

        For colIndex As Integer = 1 To WordsGrid.Columns.Count - 1
            WordsGrid.Columns(colIndex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Next

        WordsGrid.Columns(0).Frozen = True
        Dim grid As DataGridView = WordsGrid
        ' Colouring and FormatWordsGrid both receive the bound grid after the column setup, so
        ' they see the final columns.
        AppState.ColorizeZScoreCells(grid)
        FormatWordsGrid(grid)
        WordsGrid.Visible = True

        WordsGrid.Refresh()           ' forcing the redrawing of our form

        ' The radios locked at the start of RunMainAction are enabled again only here, that is,
        ' only when a grid has been built.
        ResetButton.Enabled = True
        EnabledRadio.Enabled = True
        DisabledRadio.Enabled = True

    End Sub


End Class
