' Prepares and fills the results window of ChartForm in one long pass over the shared AppState.
' Controls are first labelled from AppState.Messages and StringTable2, with texts chosen by
' UnitIndex and by lock mode. Unless AnalysisType is 3 or ProcessStatus(1) is 6, steps are driven
' through AppState by setting ProbePath, or resetting ProbeLength, and then calling HasRun,
' ExecuteSql, ManageVariables, ExtractValue, CountRows or ReadExchangeFile in the order written.
' The rows read land in _table, SelectedDocuments and FormsList, where they can be exported, and
' are turned into 1-based count and offset arrays for StatsCalculator.Calculate. GenerateReport,
' the combo refills, a summary box and the swap with MainForm8 follow, while MainForm2 serves as a
' wait window.
Imports System.IO

Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the results window for the current corpus. It labels every control, runs the
    ''' preparation steps, loads the working tables and counts rows per form and per column for
    ''' StatsCalculator.Calculate. It can export word and n-gram lists, then shows a summary.
    ''' Several branches leave early through Exit Sub, and those that fail a size check also set
    ''' ReadMode to 69 and close the form.
    ''' </summary>
    Private Sub PopulateMainForm()
        Dim selectedClass As Object
        Dim tableRows As Integer
        Dim levelCode As Short
        Dim formsCount As Integer
        Dim wordCount As Integer
        Dim cleaningLabel As String
        Dim placeholderTable As DataTable
        Dim i, j As Integer
        Dim labelMatrix(,) As String
        Dim filesArg, maxCount As Integer
        Dim nodeTip, caption As String
        Dim corpusDone As Short
        Dim formsArg As Integer
        Dim sourceName As String
        Dim lineCount, cleanings As Short
        Dim totalUnits, keptUnits, documentsCount, itemCount As Integer
        ' rowCounts counts rows of _table per value of its column 0, and columnCounts per value of
        ' its column 1. cumulative holds running totals of rowCounts, and rowStarts holds the
        ' first row of each form; all four are sized and filled only after the tables are loaded.
        Dim columnCounts(), rowCounts(), cumulative() As Integer
        Dim showReport As Boolean
        Dim annotationRun As Short
        Dim registryValue As String
        Dim unitWeights() As Integer
        ' tfs and frequencies are Single so that both the column 1 values and the locked-mode
        ' weights from column 2 keep their fractions when handed to Calculate.
        Dim tfs() As Single
        Dim rowStarts() As Integer
        Dim frequencies() As Single
        Dim corpusSuffix As String
        Dim lineIndexes() As Integer
        Dim errorFlag As Integer
        Dim newRow As DataRow
        Dim processTable, frequencyTable, previewTable As DataTable
        Dim freqExists As Boolean
        Dim sortColumn As String
        Dim rowsRead As Integer
        Dim sourceTable, wordsTable, formsTable, lemmasTable As DataTable
        Dim sortKey As String
        Dim statsTable, rankTable, classesTable As DataTable
        Dim saveDialog, ngramsDialog As SaveFileDialog
        Dim line As String
        Dim ngramsTable, outputTable, gridTable, listTable As DataTable
        Dim command As String

        ' Runs before any control text or table is touched, so whatever it checks comes ahead of
        ' all the labelling below.
        AppState.VerifyInstallation()

        ' INITIALIZE SOME VARIABLES
        Dim description As String = ""
        ' Unit indexes outside 1-4 fall back to the unit-1 texts.
        Select Case AppState.UnitIndex
            Case 1
                ' Each case sets the GetSecondButton tooltip and an upper-case description; that
                ' description becomes the GetFirstGroupBox caption once the other labels are set.
                HelpToolTip.SetToolTip(GetSecondButton, StringTable2.GetString(858424224))
                description = UCase(StringTable2.GetString(858381516))
            Case 2
                HelpToolTip.SetToolTip(GetSecondButton, StringTable2.GetString(858423882))
                description = UCase(StringTable2.GetString(858381476))
            Case 3
                HelpToolTip.SetToolTip(GetSecondButton, StringTable2.GetString(858424059))
                description = UCase(StringTable2.GetString(858381501))
            Case 4
                HelpToolTip.SetToolTip(GetSecondButton, StringTable2.GetString(858424683))
                description = UCase(StringTable2.GetString(858381461))
                description = UCase(StringTable2.GetString(858382199))
            Case Else
                HelpToolTip.SetToolTip(GetSecondButton, StringTable2.GetString(858424224))
                description = UCase(StringTable2.GetString(858381516))
        End Select

        ' The context menu must already hold at least two items, because the collection indexer
        ' throws ArgumentOutOfRangeException for a missing index.
        GetFirstContextMenu.Items(0).Text = AppState.Messages(1735)
        GetFirstContextMenu.Items(1).Text = AppState.Messages(1734)
        GetFirstLabel.Text = AppState.Messages(1008)
        GetFourthLabel.Text = AppState.Messages(1010)
        ' One shared HelpToolTip serves every control, and a later SetToolTip call for the same
        ' control replaces the earlier text. StopButton keeps this tip, while ZoomButton and
        ' RotateButton are set again further down.
        HelpToolTip.SetToolTip(StopButton, AppState.Messages(1011))
        HelpToolTip.SetToolTip(ZoomButton, AppState.Messages(1112))

        ' The group title is limited to the first 16 characters of message 15.
        OptionsGroup.Text = Microsoft.VisualBasic.Left(AppState.Messages(15), 16)
        ' description was chosen by UnitIndex at the start, so the group caption follows the same
        ' unit as the GetSecondButton tip.
        GetFirstGroupBox.Text = description

        HelpToolTip.SetToolTip(ThemeCombo, AppState.Messages(1404))
        HelpToolTip.SetToolTip(LineStyleCombo, AppState.Messages(1404))
        HelpToolTip.SetToolTip(ResizeButton, AppState.Messages(185))
        GetSecondGroupBox.Text = AppState.Messages(210)
        ThirdGroupBox.Text = AppState.Messages(211)
        HelpToolTip.SetToolTip(ResetButton, AppState.Messages(212))
        HelpToolTip.SetToolTip(GetQuinaryComboBox, AppState.Messages(1404))
        GetFifthLabel.Text = AppState.Messages(260)
        StopButton.Text = AppState.Messages(263)
        Btn_New_Study_Browse.Text = UCase(AppState.Messages(1479))
        GetThirdLabel.Text = AppState.Messages(275)
        PreviewGroup.Text = AppState.Messages(31)
        HelpToolTip.SetToolTip(RunButton, AppState.Messages(456))
        ExportButton.Text = AppState.Messages(485)
        ResetButton.Text = AppState.Messages(635)
        GetSecondLabel.Text = AppState.Messages(673)
        SaveButton.Text = AppState.Messages(807)
        GetSecondRadioButton.Text = StringTable2.GetString(858371986)
        GetFirstRadioButton.Text = AppState.Messages(671)
        Btn_Clear.Text = StringTable2.GetString(858280616)
        HelpToolTip.SetToolTip(Btn_Clear, AppState.Messages(240))
        HelpToolTip.SetToolTip(GetFirstButton, AppState.Messages(891))
        HelpToolTip.SetToolTip(RotateButton, AppState.Messages(891))
        HelpToolTip.SetToolTip(PageCombo, AppState.Messages(924))
        Btn_Files_Select.Text = AppState.Messages(1367)
        HelpToolTip.SetToolTip(Btn_Files_Select, AppState.Messages(1368))
        GetSixthLabel.Text = AppState.Messages(323)
        ColorButton.Text = UCase(AppState.Messages(1524))

        ' RotateButton's tooltip is set several times in this method. The last call wins, and both
        ' lock branches below end by giving it Messages(1598), whatever the unit-based Select sets
        ' in between.
        HelpToolTip.SetToolTip(RotateButton, AppState.Messages(891))
        HelpToolTip.SetToolTip(ZoomButton, AppState.Messages(1112))

        ' Cursor.Current lasts only until the form processes messages again, so the method sets
        ' the wait cursor again before later long steps and sets Default when it stops waiting.
        Cursor.Current = Cursors.WaitCursor

        nodeTip = ""
        ' Unit indexes outside 1-4 leave an empty tip for BrowseButton and keep RotateButton's
        ' earlier tip.
        Select Case AppState.UnitIndex
            Case 1
                ' RotateButton gets a unit-specific tip here; the text stored in nodeTip goes to
                ' BrowseButton once the Select ends.
                HelpToolTip.SetToolTip(RotateButton, StringTable2.GetString(858430286))
                nodeTip = StringTable2.GetString(858424786)
            Case 2
                HelpToolTip.SetToolTip(RotateButton, StringTable2.GetString(858430252))
                nodeTip = StringTable2.GetString(858424745)
            Case 3
                HelpToolTip.SetToolTip(RotateButton, StringTable2.GetString(858430224))
                nodeTip = StringTable2.GetString(858424716)
            Case 4
                HelpToolTip.SetToolTip(RotateButton, StringTable2.GetString(858430457))
                nodeTip = StringTable2.GetString(858424424)
            Case Else
        End Select

        BrowseButton.Text = StringTable2.GetString(858419389)
        HelpToolTip.SetToolTip(BrowseButton, nodeTip)

        ' Lock mode picks the window title and labels. Unlocked mode also clears ekz 11
        ' and 13, the latter being checked again before AboutButton is enabled.
        If Not AppState._isLocked Then
            ' This title is replaced later in unlocked mode when the analysis runs, because the
            ' title is rebuilt there with the profile and the ekz(1) case.
            Me.Text = AppState.Messages(1080) & StringTable2.GetString(858382159) & UCase(AppState.ProfileName) & StringTable2.GetString(858463844)
            RunButton.Text = AppState.Messages(315)
            ' Both modes start with ExitButton and AboutButton hidden and disabled. Only the
            ' summary stage at the end shows them again, ExitButton in unlocked mode and
            ' AboutButton in locked mode, each under its own unit-count limits.
            ExitButton.Visible = False
            AboutButton.Visible = False
            ExitButton.Enabled = False
            AboutButton.Enabled = False

            HelpToolTip.SetToolTip(ResetColorButton, AppState.Messages(1594))
            HelpToolTip.SetToolTip(UndoButton, AppState.Messages(1595))
            HelpToolTip.SetToolTip(DefaultsButton, AppState.Messages(1596))
            HelpToolTip.SetToolTip(ApplyButton, AppState.Messages(1597))
            HelpToolTip.SetToolTip(RotateButton, AppState.Messages(1598))
            ExitButton.Text = UCase(AppState.Messages(48))
            LegendGroup.Text = UCase(AppState.Messages(48))
            LogRadio.Text = AppState.Messages(1599)
            LinearRadio.Text = AppState.Messages(1600)
            HelpToolTip.SetToolTip(ExportPdfButton, AppState.Messages(891))
            FontButton.Text = UCase(AppState.Messages(1601))
            AppState.ekz(11) = ""
            AppState.ekz(13) = ""
        Else
            Me.Text = AppState.Messages(1081) & StringTable2.GetString(858382159) & UCase(AppState.ProfileName) & StringTable2.GetString(858463844)
            RunButton.Text = AppState.Messages(1360)
            ExitButton.Visible = False
            AboutButton.Visible = False
            ExitButton.Enabled = False
            AboutButton.Enabled = False
            ' AboutButton gets its caption only in locked mode, the only mode in which the summary
            ' stage makes it visible.
            AboutButton.Text = UCase(AppState.Messages(1602))
            HelpToolTip.SetToolTip(RotateButton, AppState.Messages(1598))
        End If

        ' The title box shows ResultText in upper case, whatever case it is stored in.
        TitleTextBox.Text = UCase(AppState.ResultText)

        ' Each combo is cleared before filling, so calling this method again does not add
        ' duplicate items. Its Text is then set to the same string as its first item.
        ThemeCombo.Items.Clear()
        ThemeCombo.Items.Add(StringTable2.GetString(858405392))
        ThemeCombo.Items.Add(StringTable2.GetString(858405961))
        ThemeCombo.Text = StringTable2.GetString(858405392)

        LineStyleCombo.Items.Clear()
        LineStyleCombo.Items.Add(AppState.Messages(1495))
        LineStyleCombo.Items.Add(AppState.Messages(1496))
        LineStyleCombo.Text = AppState.Messages(1495)

        ' FlaggedItemsPresent starts each population as False; the validation-99 path sets it
        ' False again before returning.
        AppState.FlaggedItemsPresent = False

        FontCombo.Items.Clear()
        FontCombo.Items.Add(AppState.Messages(1013))
        FontCombo.Items.Add(UCase(AppState.Messages(1477)))
        ' The third font choice is the form's current _activeTabName, read at the moment the list
        ' is filled.
        FontCombo.Items.Add(_activeTabName)
        FontCombo.Text = AppState.Messages(1013)

        ' IsReady is cleared at the start of every population.
        IsReady = False

        ' _filePaths is 1-based and its entries 1 to 4 are chosen by lock mode. Entry 1 later
        ' decides whether the corpus steps run, and entry 3 is passed to ManageVariables before
        ' the report.
        ReDim _filePaths(4)
        ' Slot 0 of the fresh array is never assigned, and both branches fill all four remaining
        ' slots.
        If AppState._isLocked Then
            _filePaths(1) = StringTable2.GetString(858380373)
            _filePaths(2) = StringTable2.GetString(858382114)
            _filePaths(3) = StringTable2.GetString(858382138)
            _filePaths(4) = StringTable2.GetString(858382096)
        Else
            _filePaths(1) = StringTable2.GetString(858492177)
            _filePaths(2) = StringTable2.GetString(858401371)
            _filePaths(3) = StringTable2.GetString(858492249)
            _filePaths(4) = StringTable2.GetString(858492209)
        End If

        ' Refresh repaints each control at once, so the panels and grid appear before the long
        ' work ahead, which runs without yielding to the message loop.
        GetFirstPanel.Visible = True
        GetFirstPictureBox.Visible = True
        GetFirstPictureBox.Refresh()
        GetSixthLabel.Visible = True
        GetSixthLabel.Refresh()
        SecondPictureBox.Visible = True
        SecondPictureBox.Refresh()
        GetFourthGroupBox.Visible = True
        GetFourthGroupBox.Refresh()

        SecondPanel.Refresh()
        GetFourthPanel.Visible = True
        GetFourthPanel.Refresh()
        GetFirstPanel.Visible = True
        GetFirstPanel.Refresh()
        GetGridView.Visible = True

        ' ekz(7) is cleared on every call, in both modes and for every analysis type.
        AppState.ekz(7) = ""

        ' Analysis type 3 gets only the labels set above; nothing is loaded.
        If AppState.AnalysisType = 3 Then
        Else
            If Not AppState._isLocked Then
                ' The two titles differ only in their tail: when ekz(1) equals the compared
                ' string, Messages(979) and ekz(3) are added before the closing text.
                If Not (AppState.ekz(1) = StringTable2.GetString(858377767)) Then
                    caption = UCase(AppState.ProfileName)
                    Text = AppState.Messages(1080) & StringTable2.GetString(858405973) & UCase(AppState.Messages(324)) & StringTable2.GetString(858405921) & UCase(caption) & StringTable2.GetString(858405935)
                Else
                    caption = UCase(AppState.ProfileName)
                    Text = AppState.Messages(1080) & StringTable2.GetString(858405973) & UCase(AppState.Messages(324)) & StringTable2.GetString(858405921) & UCase(caption) & StringTable2.GetString(858405940) & UCase(AppState.Messages(979)) & StringTable2.GetString(858405921) & AppState.ekz(3) & StringTable2.GetString(858405935)
                End If

                ' errorFlag only records whether HasRun reported the step named by command. When
                ' it did, the probe statement is passed to ExecuteSql before the controls are
                ' updated.
                errorFlag = 0
                command = StringTable2.GetString(858425178)
                If AppState.HasRun(command) Then
                    errorFlag = 1
                End If
                If errorFlag = 1 Then
                    AppState.ProbePath = StringTable2.GetString(858382326)
                    AppState.ExecuteSql(AppState.ProbePath)
                End If

                ' UpdateControlState runs after that step, so it sees whatever the step left
                ' behind.
                UpdateControlState()
            End If

            ' Status 6 is consumed here. It is reset to 0 and the whole population is skipped this
            ' time, so the next call runs it.
            Select Case AppState.ProcessStatus(1)
                Case 6
                    AppState.ProcessStatus(1) = 0
                Case Else
                    ' Three ManageVariables commands run in this fixed order before ShowResults,
                    ' and before any table for the grid is read.
                    command = StringTable2.GetString(858405888)
                    AppState.ManageVariables(command)
                    command = StringTable2.GetString(858405910)
                    AppState.ManageVariables(command)
                    command = StringTable2.GetString(858406122)
                    AppState.ManageVariables(command)

                    ShowResults()

                    placeholderTable = New DataTable
                    ' The two column names are the same strings used by the preview tables below,
                    ' so the header text set on column 0 fits each table that is bound later.
                    placeholderTable.Columns.Add(StringTable2.GetString(858382265))
                    placeholderTable.Columns.Add(StringTable2.GetString(858382222))
                    Try
                        ' Fills the grid with 51 zero rows so its two columns and frozen header
                        ' exist before any data table is read.
                        For _rowIndex = 0 To 50
                            newRow = placeholderTable.NewRow
                            newRow(StringTable2.GetString(858382265)) = 0
                            newRow(StringTable2.GetString(858382222)) = 0
                            placeholderTable.Rows.Add(newRow)
                        Next
                    Catch EX As Exception
                        MessageBox.Show(EX.Message)
                    End Try

                    ' The DataSource is cleared before Rows.Clear because a data-bound
                    ' DataGridView throws InvalidOperationException when its rows are cleared
                    ' directly.
                    GetGridView.DataSource = Nothing
                    GetGridView.Rows.Clear()
                    GetGridView.DataSource = placeholderTable
                    ' The header text and the frozen flag need the column that binding creates, so
                    ' they are set only after DataSource is assigned.
                    GetGridView.Columns(0).HeaderCell.Value = StringTable2.GetString(858412948)
                    GetGridView.Columns(0).Frozen = True
                    GetGridView.Visible = True
                    GetGridView.Refresh()

                    ' CURRENT VOCABULARY LISTS
                    AppState.VocabularyListName = StringTable2.GetString(858493794)

                    ' Takes up to 8 characters of InternalPath that follow its first
                    ' Len(InputCorpus) characters, cut just before the marker string when that is
                    ' present. Example: with an InputCorpus 10 characters long, characters 11 to
                    ' 18 are taken.
                    corpusSuffix = Mid(AppState.InternalPath, Len(AppState.InputCorpus) + 1, 8)
                    ' InStr returns 0 when the marker is absent. When it is found at position p,
                    ' Left keeps the p - 1 characters before it. Example: a marker at position 5
                    ' keeps 4 characters of corpusSuffix.
                    If InStr(1, corpusSuffix, StringTable2.GetString(858393109)) > 0 Then
                        sourceName = AppState.InputCorpus & Microsoft.VisualBasic.Left(corpusSuffix, InStr(1, corpusSuffix, StringTable2.GetString(858393109)) - 1) & StringTable2.GetString(858392686) & AppState.VocabularyListName & StringTable2.GetString(858382232)
                    Else
                        ' corpusSuffix has at most 8 characters, fewer when InternalPath is
                        ' shorter, so Left(corpusSuffix, 8) keeps all of it.
                        sourceName = AppState.InputCorpus & Microsoft.VisualBasic.Left(corpusSuffix, 8) & StringTable2.GetString(858392686) & AppState.VocabularyListName & StringTable2.GetString(858382232)
                    End If

                    ' Unlocked mode takes only documentsCount from one value. Locked mode counts
                    ' rows of two sources, giving formsCount and documentsCount, and copies the
                    ' second source's column 0 into SelectedDocuments.
                    If Not AppState._isLocked Then
                        AppState.ProbePath = StringTable2.GetString(858313944)
                        ' ProbeLength is reset to 0 before each call, so the value read back comes
                        ' from this call and not from an earlier probe.
                        AppState.ProbeLength = 0
                        AppState.ExtractValue(AppState.ProbePath, AppState.ProbeLength)
                        documentsCount = CInt(AppState.ProbeLength)
                    Else
                        AppState.ProbePath = StringTable2.GetString(858369551)
                        AppState.ProbeLength = 0
                        AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                        formsCount = CInt(AppState.ProbeLength)

                        AppState.ProbePath = StringTable2.GetString(858381930)
                        AppState.ProbeLength = 0
                        AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                        documentsCount = CInt(AppState.ProbeLength)

                        ' Index 0 stays unused. processTable must hold at least documentsCount
                        ' rows, because the loop has no Try.
                        ReDim AppState.SelectedDocuments(documentsCount)
                        ' The table is read from the same ProbePath whose rows were just counted,
                        ' which is why the loop can index up to documentsCount - 1.
                        processTable = AppState.ReadExchangeFile(AppState.ProbePath)
                        For _rowIndex = 1 To documentsCount
                            ' CStr throws InvalidCastException on a DBNull cell, so column 0 needs
                            ' a value in every row read here.
                            AppState.SelectedDocuments(_rowIndex) = CStr(processTable.Rows(_rowIndex - 1)(0))
                        Next
                    End If

                    If Not AppState._isLocked Then
                        ' The wait window's title and message depend on lock mode, while its
                        ' header text is the same in both.
                        My.Forms.MainForm2.Text = AppState.Messages(1053)
                        My.Forms.MainForm2.HeaderLabel.Text = AppState.Messages(404)
                        My.Forms.MainForm2.MessageLabel.Text = AppState.Messages(314)
                    Else
                        My.Forms.MainForm2.Text = AppState.Messages(1059)
                        My.Forms.MainForm2.HeaderLabel.Text = AppState.Messages(404)
                        My.Forms.MainForm2.MessageLabel.Text = AppState.Messages(375)
                    End If
                    My.Forms.MainForm2.HeaderLabel.Visible = True
                    My.Forms.MainForm2.MessageLabel.Visible = True
                    ' Info text, the three options and the OK button are hidden, so the window
                    ' shows only the labels and the progress indicator while the work runs.
                    My.Forms.MainForm2.InfoLabel.Visible = False
                    My.Forms.MainForm2.FirstOption.Visible = False
                    My.Forms.MainForm2.SecondOption.Visible = False
                    My.Forms.MainForm2.ThirdOption.Visible = False
                    My.Forms.MainForm2.OkButton.Visible = False
                    My.Forms.MainForm2.ProgressIndicator.Visible = True
                    ' Show opens the window without blocking, so the method carries on while it
                    ' stays up. It is closed at the size checks, before the export dialogs and
                    ' before the summary boxes.
                    My.Forms.MainForm2.Show()
                    My.Forms.MainForm2.Refresh()

                    If Not AppState._isLocked Then
                        corpusDone = 0
                        ' corpusDone is 1 when HasRun reports the step named by _filePaths(1),
                        ' which sends control to the branch that reads stored forms and lemmas.
                        If AppState.HasRun(_filePaths(1)) Then
                            corpusDone = 1
                        End If

                        ' wordCount stays 0 unless a word or lemma table is read, and that 0
                        ' changes how documentsCount is settled after the branch.
                        wordCount = 0
                        ' Settings 1-5 pass through unchanged. Any other value leaves levelCode at
                        ' 0, and that 0 is then built into the step path.
                        Select Case AppState.NumericSettings(16)
                            Case 1
                                levelCode = 1
                            Case 2
                                levelCode = 2
                            Case 3
                                levelCode = 3
                            Case 4
                                levelCode = 4
                            Case 5
                                levelCode = 5
                        End Select

                        ' Preparation runs only when the step named by _filePaths(1) has not yet
                        ' run; otherwise the stored forms and lemmas are read back.
                        If corpusDone = 0 Then
                            ' A fixed statement and one ManageVariables command run before the
                            ' step path is chosen, in this order.
                            AppState.ProbePath = StringTable2.GetString(858381877)
                            AppState.ExecuteSql(AppState.ProbePath)
                            command = StringTable2.GetString(858406747)
                            AppState.ManageVariables(command)

                            ' Four step paths, chosen by ProcessingMode and ekz(1), each
                            ' with levelCode placed between a fixed prefix and suffix.
                            If AppState.ProcessingMode = 1 Then
                                If Not (AppState.ekz(1) = StringTable2.GetString(858377767)) Then
                                    ' Concatenating a Short inserts its digits, so levelCode 3
                                    ' yields the prefix, then "3", then the suffix.
                                    AppState.ProbePath = StringTable2.GetString(858382066) & levelCode & StringTable2.GetString(858440087)
                                Else
                                    AppState.ProbePath = StringTable2.GetString(858378747) & levelCode & StringTable2.GetString(858397353)
                                End If
                            Else
                                If Not (AppState.ekz(1) = StringTable2.GetString(858377767)) Then
                                    AppState.ProbePath = StringTable2.GetString(858378418) & levelCode & StringTable2.GetString(858440087)
                                Else
                                    AppState.ProbePath = StringTable2.GetString(858379195) & levelCode & StringTable2.GetString(858397353)
                                End If
                            End If
                            ' Only one of the four paths is executed; the forms count is then read
                            ' from its own probe.
                            AppState.ExecuteSql(AppState.ProbePath)

                            AppState.ProbePath = StringTable2.GetString(858429628)
                            AppState.ProbeLength = 0
                            AppState.ExtractValue(AppState.ProbePath, AppState.ProbeLength)
                            formsCount = CInt(AppState.ProbeLength)

                            ' Accepts only 50 to 300000 forms. Outside that range the cursor is
                            ' restored and the wait window closed before the message. ReadMode is
                            ' then set to 69 and the form closes without loading any table.
                            If formsCount < 50 Or formsCount > 300000 Then
                                System.Windows.Forms.Cursor.Current = Cursors.Default
                                My.Forms.MainForm2.Close()
                                ' Str puts a sign space before non-negative numbers, so a count of
                                ' 42 appears as " 42" between the message parts.
                                MsgBox(AppState.Messages(541) & StringTable2.GetString(858405921) & Str(formsCount) & StringTable2.GetString(858379634) & AppState.Messages(750), MsgBoxStyle.Exclamation, StringTable2.GetString(858396743))
                                ' ReadMode is set before Close, and Close raises the form's
                                ' closing events while this method is still running, so those
                                ' events already see 69.
                                AppState.ReadMode = 69
                                Close()
                                ' Close does not end this method, so Exit Sub is needed to stop it
                                ' from going on to read tables.
                                Exit Sub
                            End If

                            AppState.ProbePath = StringTable2.GetString(858379640)
                            ' This statement runs before sourceTable is read, so the table
                            ' reflects whatever it produced.
                            AppState.ExecuteSql(AppState.ProbePath)

                            ' sourceTable must hold at least formsCount rows, because the copy
                            ' loop below has no Try and reads rows 0 to formsCount - 1.
                            ReDim AppState.SelectedDocuments(formsCount)
                            AppState.ProbePath = StringTable2.GetString(858379581)
                            sourceTable = AppState.ReadExchangeFile(AppState.ProbePath)

                            previewTable = New DataTable
                            previewTable.Columns.Add(StringTable2.GetString(858382265))
                            Try
                                ' Copies rows 0 to 50, that is up to 51 rows, into the preview.
                                ' With fewer source rows the lookup past the end throws, the Catch
                                ' shows the message, and the preview keeps the rows copied so far.
                                For _rowIndex = 0 To 50
                                    newRow = previewTable.NewRow
                                    newRow(StringTable2.GetString(858382265)) = sourceTable.Rows(_rowIndex)(0)
                                    previewTable.Rows.Add(newRow)
                                Next
                            Catch EX As Exception
                                MessageBox.Show(EX.Message)
                            End Try

                            GetGridView.DataSource = Nothing
                            GetGridView.Rows.Clear()
                            GetGridView.DataSource = previewTable
                            GetGridView.Columns(0).HeaderCell.Value = StringTable2.GetString(858412948)
                            GetGridView.Visible = True
                            GetGridView.Refresh()
                            GetGridView.Columns(0).Frozen = True

                            ' SelectedDocuments is 1-based, and its count is stored alongside for
                            ' later readers.
                            For i = 1 To formsCount
                                AppState.SelectedDocuments(i) = CStr(sourceTable.Rows(i - 1)(0))
                            Next
                            ' SelectedDocumentCount records how many 1-based entries were filled,
                            ' since the array length is one more than that.
                            AppState.SelectedDocumentCount = formsCount

                            freqExists = False
                            AppState.ProbePath = StringTable2.GetString(858379716)
                            AppState.ProbeLength = 0
                            ' freqExists turns True only when the two counts taken for this path,
                            ' one into ProbeLength and one into rowsRead, are equal. Example: 120
                            ' and 120 give True.
                            AppState.CountFileRows(AppState.ProbePath, AppState.ProbeLength)
                            AppState.ProbePath = StringTable2.GetString(858379716)
                            rowsRead = 0
                            AppState.CountFileRows(AppState.ProbePath, rowsRead)
                            If AppState.ProbeLength = rowsRead Then
                                freqExists = True
                            End If

                            ' The word-list file depends on freqExists and ProcessingMode. The
                            ' table is sorted before FormsList is filled, so FormsList follows the
                            ' sorted order.
                            If Not freqExists Then
                                If AppState.ProcessingMode = 1 Then
                                    AppState.ProbePath = StringTable2.GetString(858379705)
                                Else
                                    AppState.ProbePath = StringTable2.GetString(858379425)
                                End If
                            Else
                                If AppState.ProcessingMode = 1 Then
                                    AppState.ProbePath = StringTable2.GetString(858380233)
                                Else
                                    AppState.ProbePath = StringTable2.GetString(858379795)
                                End If
                            End If

                            ' The table is read from the path chosen above and sorted by the given
                            ' column before any of its rows are copied.
                            wordsTable = AppState.ReadExchangeFile(AppState.ProbePath)
                            sortColumn = StringTable2.GetString(858406757)
                            AppState.SortExchangeTable(wordsTable, sortColumn)

                            ' This statement runs after the sort, and before FormsList is filled.
                            AppState.ProbePath = StringTable2.GetString(858384725)
                            AppState.ExecuteSql(AppState.ProbePath)

                            ' FormsList is 1-based and sized to the sorted word table.
                            wordCount = wordsTable.Rows.Count
                            ReDim AppState.FormsList(wordCount)
                            Try
                                ' If a cell fails to convert, the Catch shows the message and the
                                ' remaining FormsList slots stay Nothing.
                                For _rowIndex = 0 To wordsTable.Rows.Count - 1
                                    AppState.FormsList(_rowIndex + 1) = CStr(wordsTable.Rows(_rowIndex)(0))
                                Next
                            Catch EX As Exception
                                MessageBox.Show(EX.Message)
                            Finally
                            End Try
                        Else
                            annotationRun = 0
                            command = StringTable2.GetString(858492238)
                            If AppState.HasRun(command) Then
                                annotationRun = 1
                            End If

                            ' When the annotation step has already run, the lists and grid are
                            ' shown directly and the method returns before any counting.
                            If annotationRun = 1 Then
                                ' This order fills the lists, runs LoadAndReport, hides the rich
                                ' text box and loads the grid, all before the window swap.
                                PopulateLists()
                                LoadAndReport()
                                GetRichTextBox.Visible = False
                                LoadGrid()
                                AppState.IsFormActive = False
                                My.Forms.MainForm8.WindowState = FormWindowState.Minimized
                                My.Forms.MainForm8.ShowInTaskbar = False
                                WindowState = FormWindowState.Maximized
                                ShowInTaskbar = True
                                Me.Visible = True
                                AppState.IsFormActive = True
                                ' Same window swap as at the end of the method, done here because
                                ' this branch returns early.
                                Exit Sub
                            End If

                            AppState.ProbePath = StringTable2.GetString(858384670)
                            formsTable = AppState.ReadExchangeFile(AppState.ProbePath)
                            ' Here formsCount comes from the stored table's own row count rather
                            ' than a probe, and each value is trimmed as it is copied.
                            formsCount = formsTable.Rows.Count
                            ReDim AppState.SelectedDocuments(formsCount)
                            For i = 1 To formsCount
                                AppState.SelectedDocuments(i) = Trim(CStr(formsTable.Rows(i - 1)(0)))
                            Next

                            AppState.ProbePath = StringTable2.GetString(858384781)
                            lemmasTable = AppState.ReadExchangeFile(AppState.ProbePath)
                            wordCount = lemmasTable.Rows.Count
                            ' FormsList is 1-based and sized to the lemma table, as in the branch above.
                            ReDim AppState.FormsList(wordCount)
                            For j = 1 To wordCount
                                AppState.FormsList(j) = Trim(CStr(lemmasTable.Rows(j - 1)(0)))
                            Next
                        End If

                        ' After these two checks documentsCount equals wordCount whenever
                        ' wordCount is non-zero. The second check matters only when wordCount is
                        ' 0: a documentsCount above 250 then drops to 0, and one of 250 or less is
                        ' kept. Example: wordCount 0 with documentsCount 400 gives 0; wordCount 0
                        ' with 120 keeps 120.
                        If Not wordCount = 0 Then
                            documentsCount = wordCount
                        End If

                        If documentsCount > 250 Then
                            documentsCount = wordCount
                        End If

                        ' _table is a member of the form, so the row table loaded here also serves
                        ' the export and the counting loops. tableRows is taken from it here.
                        AppState.ProbePath = StringTable2.GetString(858384409)
                        _table = AppState.ReadExchangeFile(AppState.ProbePath)
                        tableRows = _table.Rows.Count

                        ' A two-column preview of up to 51 rows of _table; a shorter table stops
                        ' at the first missing row, and the Catch shows the message.
                        frequencyTable = New DataTable
                        frequencyTable.Columns.Add(StringTable2.GetString(858382265))
                        frequencyTable.Columns.Add(StringTable2.GetString(858382222))
                        Try
                            For _rowIndex = 0 To 50
                                newRow = frequencyTable.NewRow
                                newRow(StringTable2.GetString(858382265)) = _table.Rows(_rowIndex)(0)
                                newRow(StringTable2.GetString(858382222)) = _table.Rows(_rowIndex)(1)
                                frequencyTable.Rows.Add(newRow)
                            Next
                        Catch EX As Exception
                            MessageBox.Show(EX.Message)
                        End Try

                        GetGridView.DataSource = Nothing
                        GetGridView.Rows.Clear()
                        GetGridView.DataSource = frequencyTable
                        GetGridView.Visible = True
                        GetGridView.Columns(0).HeaderCell.Value = StringTable2.GetString(858412948)
                        GetGridView.Columns(0).Frozen = True
                        GetGridView.Refresh()
                    Else
                        ' Validation code 99 only refills the class and analysis choices and
                        ' returns; no statistics are calculated on this path.
                        If AppState.ValidationCode = 99 Then
                            ' On this path the class list is rebuilt from scratch before any
                            ' choice is added.
                            ChartTypeCombo.Visible = True
                            ' The upper bound of a For loop is evaluated once, so removing item 0
                            ' Count times empties the list even as Count shrinks.
                            For _rowIndex = 1 To ChartTypeCombo.Items.Count
                                ChartTypeCombo.Items.RemoveAt(0)
                            Next

                            annotationRun = 0
                            command = StringTable2.GetString(858425178)
                            If AppState.HasRun(command) Then
                                annotationRun = 1
                            End If
                            UpdateControlState()

                            If annotationRun = 1 Then
                                ' classesTable needs at least one row, because Rows(0) is read
                                ' before the loop and throws on an empty table. Rows equal to the
                                ' compared string are skipped, yet Text is still set to the first
                                ' row's value.
                                AppState.ProbePath = StringTable2.GetString(858281290)
                                classesTable = AppState.ReadExchangeFile(AppState.ProbePath)
                                itemCount = classesTable.Rows.Count
                                selectedClass = classesTable.Rows(0)(0)
                                _rowIndex = 0
                                For _rowIndex = 0 To itemCount - 1
                                    If classesTable.Rows(_rowIndex)(0) <> StringTable2.GetString(858392990) Then
                                        ChartTypeCombo.Items.Add(classesTable.Rows(_rowIndex)(0))
                                    End If
                                Next
                                ' Mid from position 4 drops the first three characters of message
                                ' 720 and keeps the rest.
                                ChartTypeCombo.Items.Add(Mid(AppState.Messages(720), 4, Len(AppState.Messages(720))))
                                ChartTypeCombo.Text = CStr(selectedClass)
                            Else
                                ChartTypeCombo.Items.Clear()
                                ChartTypeCombo.Items.Add(Mid(AppState.Messages(720), 4, Len(AppState.Messages(720))))
                                ChartTypeCombo.Text = Mid(AppState.Messages(720), 4, Len(AppState.Messages(720)))
                            End If

                            annotationRun = 0
                            command = StringTable2.GetString(858425178)
                            If AppState.HasRun(command) Then
                                annotationRun = 1
                            End If
                            UpdateControlState()

                            ' The analysis list is built in this order: Messages(266), then
                            ' Messages(1223) only after the annotation step, then Messages(672)
                            ' and Messages(1248), and Messages(1360) when the count allows.
                            CB_UPDATER_Situation.Items.Clear()
                            CB_UPDATER_Situation.Items.Add(AppState.Messages(266))
                            If annotationRun = 1 Then
                                CB_UPDATER_Situation.Items.Add(AppState.Messages(1223))
                            End If
                            CB_UPDATER_Situation.Items.Add(AppState.Messages(672))
                            CB_UPDATER_Situation.Items.Add(AppState.Messages(1248))

                            AppState.ProbePath = StringTable2.GetString(858377782)
                            ' ProbeCount is reset before the count so the 3000 test reads only
                            ' this call's result.
                            AppState.ProbeCount = 0
                            AppState.CountRows(AppState.ProbePath, AppState.ProbeCount)
                            ' At most 3000 stored units adds the extra analysis choice; the same
                            ' threshold applies again after counting.
                            If AppState.ProbeCount <= 3000 Then
                                CB_UPDATER_Situation.Items.Add(AppState.Messages(1360))
                            End If
                            CB_UPDATER_Situation.Text = AppState.Messages(266)

                            ' Btn_Files_Select and ColorButton are disabled before LoadAndReport,
                            ' and the method returns without counting or reporting.
                            Btn_Files_Select.Enabled = False
                            AppState.FlaggedItemsPresent = False
                            ColorButton.Enabled = False
                            LoadAndReport()
                            Exit Sub
                        End If

                        ' This command runs before the level is doubled, so it sees the level
                        ' setting still at 1-5.
                        command = StringTable2.GetString(858406782)
                        AppState.ManageVariables(command)

                        ' Doubles the level: 1 gives 2, 2 gives 4, up to 5 giving 10. The doubled
                        ' value is written back to NumericSettings(16), so any later read of that
                        ' setting sees 2-10 rather than 1-5. On this path a setting outside 1-5
                        ' leaves levelCode at 0, and 0 is written back.
                        Select Case AppState.NumericSettings(16)
                            Case 1
                                levelCode = 2
                            Case 2
                                levelCode = 4
                            Case 3
                                levelCode = 6
                            Case 4
                                levelCode = 8
                            Case 5
                                levelCode = 10
                        End Select
                        AppState.NumericSettings(16) = levelCode

                        command = StringTable2.GetString(858385407)
                        AppState.ManageVariables(command)
                        AppState.ProbePath = StringTable2.GetString(858385358)
                        AppState.ExecuteSql(AppState.ProbePath)
                        ' The path uses the doubled level, so setting 3 builds the prefix, then
                        ' "6", then the suffix.
                        AppState.ProbePath = StringTable2.GetString(858385079) & levelCode & StringTable2.GetString(858385895)
                        AppState.ExecuteSql(AppState.ProbePath)

                        AppState.ProbePath = StringTable2.GetString(858385857)
                        AppState.ProbeLength = 0
                        AppState.ExtractValue(AppState.ProbePath, AppState.ProbeLength)
                        ' Same guard for the locked path, with a range of 20 to 99999; the message
                        ' quotes 99999 as the upper limit.
                        If AppState.ProbeLength < 20 Or AppState.ProbeLength > 99999 Then
                            My.Forms.MainForm2.Close()
                            MsgBox(AppState.Messages(1387) & StringTable2.GetString(858405921) & Str(AppState.ProbeLength) & StringTable2.GetString(858385847) & Str(99999L) & StringTable2.GetString(858385804) & AppState.Messages(750), MsgBoxStyle.Exclamation, StringTable2.GetString(858396743))
                            AppState.ReadMode = 69
                            Close()
                            Exit Sub
                        End If

                        ' The command and the three statements after it run in the order written,
                        ' before the stats and rank tables are read.
                        command = StringTable2.GetString(858434248)
                        AppState.ManageVariables(command)
                        AppState.ProbePath = StringTable2.GetString(858385813)
                        AppState.ExecuteSql(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858385496)
                        AppState.ExecuteSql(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858385416)
                        AppState.ExecuteSql(AppState.ProbePath)

                        AppState.ProbePath = StringTable2.GetString(858385654)
                        statsTable = AppState.ReadExchangeFile(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858385538)
                        rankTable = AppState.ReadExchangeFile(AppState.ProbePath)
                        ' Numbers the rows 1..N in read order before sorting, so each row's
                        ' original position survives the sort by sortKey.
                        rankTable.Columns.Add(StringTable2.GetString(858420900))
                        For _rowIndex = 0 To rankTable.Rows.Count - 1
                            rankTable.Rows(_rowIndex)(StringTable2.GetString(858420900)) = _rowIndex + 1
                        Next
                        ' The sort key is the same string used as a ManageVariables command just
                        ' above and again below.
                        sortKey = StringTable2.GetString(858434248)
                        AppState.SortExchangeTable(rankTable, sortKey)

                        command = StringTable2.GetString(858406782)
                        AppState.ManageVariables(command)
                        AppState.ProbePath = StringTable2.GetString(858386256)
                        AppState.ExecuteSql(AppState.ProbePath)
                        command = StringTable2.GetString(858434248)
                        AppState.ManageVariables(command)
                    End If

                    ' Export happens only when setting 7 equals 5. The wait window is closed
                    ' first, before any dialog opens.
                    If AppState.NumericSettings(7) = 5 Then
                        My.Forms.MainForm2.Close()

                        ' The dialog is set up with default name, filter, title and folder before
                        ' the lock-mode branch, and both branches use it.
                        saveDialog = New SaveFileDialog()
                        saveDialog.FileName = StringTable2.GetString(858474257)
                        saveDialog.Filter = StringTable2.GetString(858451330)
                        saveDialog.Title = StringTable2.GetString(858451351)
                        saveDialog.InitialDirectory = AppState.DefaultExportFolder

                        If Not AppState._isLocked Then
                            ' And evaluates both operands; the file is written only when the
                            ' dialog returns OK and the chosen name is not empty.
                            If saveDialog.ShowDialog() = Windows.Forms.DialogResult.OK And Not saveDialog.FileName = String.Empty Then
                                Try
                                    Dim outputFile As String = saveDialog.FileName
                                    AppState.RegisterOutputFile(outputFile)

                                    ' Opened in append mode, after RegisterOutputFile
                                    ' has removed an existing file.
                                    Using sw As New StreamWriter(saveDialog.FileName, True)
                                        sw.WriteLine(StringTable2.GetString(858386408))
                                        ' Each exported line is column 2 then column 1 of _table,
                                        ' joined by the separator string and ended by a terminator
                                        ' string. Example: values 3 and 17 give " 3", the
                                        ' separator, " 17", then the terminator.
                                        For _rowIndex = 0 To tableRows - 1
                                            line = Nothing
                                            ' Str reserves a leading character for the sign, so
                                            ' non-negative numbers start with a space: Str(5)
                                            ' gives " 5". Both exported columns go through Str and
                                            ' must convert to numbers.
                                            line = Str(_table.Rows(_rowIndex)(2)) & StringTable2.GetString(858451712) & Str(_table.Rows(_rowIndex)(1)) & StringTable2.GetString(858386380)
                                            sw.WriteLine(line)
                                        Next
                                        sw.Close()
                                    End Using
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                Finally
                                End Try
                            End If
                        Else
                            ' ngramsTable is read before the dialog opens, so it is loaded even
                            ' when the user cancels.
                            AppState.ProbePath = StringTable2.GetString(858386389)
                            ngramsTable = AppState.ReadExchangeFile(AppState.ProbePath)

                            If saveDialog.ShowDialog() = Windows.Forms.DialogResult.OK And Not saveDialog.FileName = String.Empty Then
                                Try
                                    Dim outputFile As String = saveDialog.FileName
                                    AppState.RegisterOutputFile(outputFile)

                                    Using sw As New StreamWriter(saveDialog.FileName, True)
                                        sw.WriteLine(StringTable2.GetString(858386408))
                                        For _rowIndex = 0 To ngramsTable.Rows.Count - 1
                                            line = Nothing
                                            ' All three n-gram columns go through Str, so each
                                            ' numeric value gets the sign space before it.
                                            line = Str(ngramsTable.Rows(_rowIndex)(0)) & StringTable2.GetString(858451712) & _
                                             Str(ngramsTable.Rows(_rowIndex)(1)) & StringTable2.GetString(858451712) & _
                                             Str(ngramsTable.Rows(_rowIndex)(2))
                                            sw.WriteLine(line)
                                        Next
                                        sw.Close()
                                    End Using
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                Finally
                                End Try
                            End If
                        End If

                        ' This second dialog is shown whether or not the first one was confirmed;
                        ' cancelling either one skips only its own file.
                        ngramsDialog = New SaveFileDialog()
                        ngramsDialog.FileName = StringTable2.GetString(858386000)
                        ngramsDialog.Filter = StringTable2.GetString(858451330)
                        ngramsDialog.Title = StringTable2.GetString(858451351)
                        ngramsDialog.InitialDirectory = AppState.DefaultExportFolder

                        If ngramsDialog.ShowDialog() = Windows.Forms.DialogResult.OK And Not ngramsDialog.FileName = String.Empty Then
                            ' The source of this second file depends on lock mode, and the table
                            ' is read only after the user confirms the dialog.
                            If Not AppState._isLocked Then
                                AppState.ProbePath = StringTable2.GetString(858385963)
                            Else
                                AppState.ProbePath = StringTable2.GetString(858386139)
                            End If
                            outputTable = AppState.ReadExchangeFile(AppState.ProbePath)

                            Try
                                Dim outputFile As String = ngramsDialog.FileName
                                AppState.RegisterOutputFile(outputFile)

                                Using sw As New StreamWriter(ngramsDialog.FileName, True)
                                    sw.WriteLine(StringTable2.GetString(858382686))
                                    For _rowIndex = 0 To outputTable.Rows.Count - 1
                                        line = Nothing
                                        ' Column 0 goes through Str, while column 1 is joined as
                                        ' it stands, so no sign space is added to it.
                                        line = Str(outputTable.Rows(_rowIndex)(0)) + StringTable2.GetString(858451712) + outputTable.Rows(_rowIndex)(1)
                                        sw.WriteLine(line)
                                    Next
                                    sw.Close()
                                End Using
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                            Finally
                            End Try
                        End If
                    End If

                    ' Locked mode reloads _table from its own file and re-reads formsCount. The
                    ' counting below then uses these values, and tableRows is set only here on
                    ' this path.
                    If AppState._isLocked Then
                        AppState.ProbePath = StringTable2.GetString(858382650)
                        _table = AppState.ReadExchangeFile(AppState.ProbePath)

                        ' The first column here is named by a different string from the other
                        ' previews, while the header text set on column 0 is the same.
                        gridTable = New DataTable
                        gridTable.Columns.Add(StringTable2.GetString(858382401))
                        gridTable.Columns.Add(StringTable2.GetString(858382222))
                        Try
                            For _rowIndex = 0 To 50
                                newRow = gridTable.NewRow
                                newRow(StringTable2.GetString(858382401)) = _table.Rows(_rowIndex)(0)
                                newRow(StringTable2.GetString(858382222)) = _table.Rows(_rowIndex)(1)
                                gridTable.Rows.Add(newRow)
                            Next
                        Catch EX As Exception
                            MessageBox.Show(EX.Message)
                        End Try

                        GetGridView.DataSource = Nothing
                        GetGridView.Rows.Clear()
                        GetGridView.DataSource = gridTable
                        GetGridView.Columns(0).HeaderCell.Value = StringTable2.GetString(858412948)
                        GetGridView.Columns(0).Frozen = True
                        GetGridView.Visible = True
                        GetGridView.Refresh()

                        tableRows = _table.Rows.Count

                        command = StringTable2.GetString(858385407)
                        AppState.ManageVariables(command)
                        AppState.ProbePath = StringTable2.GetString(858385857)
                        AppState.ProbeLength = 0
                        AppState.ExtractValue(AppState.ProbePath, AppState.ProbeLength)
                        ' formsCount is taken again from the same probe used on the locked
                        ' analysis path, so the count arrays below are sized from this value.
                        formsCount = CInt(AppState.ProbeLength)
                    End If

                    ' These arrays are 1-based and index 0 stays unused. The tfs and frequencies
                    ' entries run from 1 to tableRows. rowCounts and rowStarts get one extra slot
                    ' so the end marker at formsCount + 1 fits.
                    ReDim tfs(tableRows)
                    ReDim frequencies(tableRows)
                    ReDim rowCounts(formsCount + 1)
                    ReDim columnCounts(documentsCount + 1)
                    ReDim cumulative(formsCount)
                    ReDim unitWeights(formsCount)
                    ReDim rowStarts(formsCount + 1)

                    Try
                        For _rowIndex = 0 To tableRows - 1
                            ' tfs keeps column 1 as Single, the same column that also counts rows
                            ' per column value.
                            tfs(_rowIndex + 1) = CSng(_table.Rows(_rowIndex)(1))

                            ' In unlocked mode every row counts once; in locked mode the weight
                            ' comes from column 2 of _table.
                            If Not AppState._isLocked Then
                                frequencies(_rowIndex + 1) = 1
                            Else
                                frequencies(_rowIndex + 1) = CSng(_table.Rows(_rowIndex)(2))
                            End If

                            ' Column 1 of _table serves both as a value and as an index into
                            ' columnCounts, so it must be a whole number from 0 to documentsCount
                            ' + 1. Column 0 indexes rowCounts and must lie from 0 to formsCount +
                            ' 1. A value outside these ranges throws, the Catch shows the message,
                            ' and the remaining rows are not counted.
                            columnCounts(CInt(_table.Rows(_rowIndex)(1))) = columnCounts(CInt(_table.Rows(_rowIndex)(1))) + 1
                            rowCounts(CInt(_table.Rows(_rowIndex)(0))) = rowCounts(CInt(_table.Rows(_rowIndex)(0))) + 1

                            ' rowStarts records the 1-based row where each form's run begins,
                            ' found when column 0 changes from the previous row, so _table must be
                            ' grouped by column 0. Example: column 0 reading 1,1,2,3,3,3 gives
                            ' rowStarts(1)=1, rowStarts(2)=3, rowStarts(3)=4. A form with no rows
                            ' keeps 0.
                            If _rowIndex = 0 Then
                                rowStarts(1) = 1
                            Else
                                If _table.Rows(_rowIndex)(0) <> _table.Rows(_rowIndex - 1)(0) Then
                                    rowStarts(CInt(_table.Rows(_rowIndex)(0))) = _rowIndex + 1
                                End If
                            End If
                        Next
                    Catch EX As Exception
                        MessageBox.Show(EX.Message)
                    Finally
                    End Try

                    ' End marker: with it, form k always covers rows rowStarts(k) to rowStarts(k +
                    ' 1) - 1, the last form included. With the example above and formsCount 3,
                    ' rowStarts(4) = 7, so form 3 covers rows 4 to 6.
                    rowStarts(formsCount + 1) = tableRows + 1

                    ' cumulative holds the running total of rowCounts and maxCount the largest
                    ' single count; every unit weight is 1. Example: rowCounts 2,1,3 give
                    ' cumulative 2,3,6 and maxCount 3.
                    maxCount = 0
                    ' Rows of _table whose column 0 is 0 or formsCount + 1 count in rowCounts but
                    ' not in cumulative or maxCount, which read only 1 to formsCount. With
                    ' formsCount 0 the loop does not run and maxCount stays 0.
                    For _rowIndex = 1 To formsCount
                        unitWeights(_rowIndex) = 1
                        If _rowIndex = 1 Then
                            cumulative(1) = rowCounts(1)
                        Else
                            cumulative(_rowIndex) = cumulative(_rowIndex - 1) + rowCounts(_rowIndex)
                        End If
                        If rowCounts(_rowIndex) > maxCount Then
                            maxCount = rowCounts(_rowIndex)
                        End If
                    Next

                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    ' The progress labels turn white one by one: GetFifthLabel before Calculate,
                    ' GetSecondLabel after it and GetThirdLabel after the locked step, each
                    ' refreshed so the change shows at once.
                    GetFifthLabel.ForeColor = Color.White
                    GetFifthLabel.Refresh()

                    ' Calculate receives at least 10 lines. Afterwards lineCount is taken again
                    ' from QualitativeColumnCount, without the floor of 10.
                    If AppState.QualitativeColumnCount > 10 Then
                        lineCount = AppState.QualitativeColumnCount
                    Else
                        lineCount = 10
                    End If

                    ' Calculate receives these copies, so formsCount and documentsCount stay
                    ' unchanged whatever Calculate does with its arguments.
                    formsArg = formsCount
                    filesArg = documentsCount

                    If Not AppState._isLocked Then
                        ' lineIndexes and labelMatrix are sized to lineCount only in unlocked
                        ' mode; labelMatrix gets two rows, 0 and 1.
                        ReDim lineIndexes(lineCount)
                        ReDim labelMatrix(1, lineCount)
                    Else
                        ' ReDim without Preserve discards the current entries, so in locked mode
                        ' SelectedDocuments holds only empty slots when Calculate runs.
                        ReDim AppState.SelectedDocuments(documentsCount)
                    End If

                    ' Arrays are reference types, so any entries Calculate writes into these
                    ' arrays can be seen here afterwards.
                    StatsCalculator.Calculate(lineCount, unitWeights, formsArg, filesArg, tableRows, rowStarts, tfs, frequencies, rowCounts, columnCounts, cumulative)

                    lineCount = AppState.QualitativeColumnCount

                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    GetSecondLabel.ForeColor = Color.White
                    GetSecondLabel.Refresh()

                    ' Locked mode runs one more command, statement, command sequence after
                    ' Calculate and before the cleaning count is read.
                    If AppState._isLocked Then
                        command = StringTable2.GetString(858406747)
                        AppState.ManageVariables(command)
                        AppState.ProbePath = StringTable2.GetString(858382418)
                        AppState.ExecuteSql(AppState.ProbePath)
                        command = StringTable2.GetString(858406782)
                        AppState.ManageVariables(command)
                    End If

                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    GetThirdLabel.ForeColor = Color.White
                    GetThirdLabel.Refresh()

                    AppState.ProbePath = StringTable2.GetString(858382587)
                    AppState.ProbeLength = 0
                    AppState.CountFileRows(AppState.ProbePath, AppState.ProbeLength)
                    ' Trim removes the sign space that Str puts before the count.
                    cleaningLabel = StringTable2.GetString(858392175) & Trim(Str(AppState.ProbeLength))
                    ' CShort throws OverflowException when the row count exceeds 32767.
                    AppState.CleaningCount = CShort(AppState.ProbeLength)

                    ' _filePaths(3), chosen by lock mode at the start, is the command run just
                    ' before GenerateReport.
                    AppState.ManageVariables(_filePaths(3))
                    showReport = True
                    ' GenerateReport receives the lock mode, the report flag, the cleaning label
                    ' and the cleaning count.
                    GenerateReport(AppState._isLocked, showReport, cleaningLabel, AppState.CleaningCount)

                    For _rowIndex = 1 To ChartTypeCombo.Items.Count
                        ChartTypeCombo.Items.RemoveAt(0)
                    Next

                    annotationRun = 0
                    command = StringTable2.GetString(858425178)
                    If AppState.HasRun(command) Then
                        annotationRun = 1
                    End If
                    UpdateControlState()

                    ' Unlocked mode lists every row of listTable; locked mode skips rows equal to
                    ' the compared string. In both modes Text takes the first row's value, and the
                    ' trimmed Messages(720) choice is added last.
                    If annotationRun = 1 Then
                        AppState.ProbePath = StringTable2.GetString(858382518)
                        listTable = AppState.ReadExchangeFile(AppState.ProbePath)
                        itemCount = listTable.Rows.Count
                        If Not AppState._isLocked Then
                            ChartTypeCombo.Items.Clear()
                            _rowIndex = 0
                            For _rowIndex = 0 To itemCount - 1
                                ChartTypeCombo.Items.Add(listTable.Rows(_rowIndex)(0))
                                ChartTypeCombo.Text = CStr(listTable.Rows(0)(0))
                            Next
                        Else
                            _rowIndex = 0
                            For _rowIndex = 0 To itemCount - 1
                                If listTable.Rows(_rowIndex)(0) <> StringTable2.GetString(858392990) Then
                                    ChartTypeCombo.Items.Add(listTable.Rows(_rowIndex)(0))
                                    ChartTypeCombo.Text = CStr(listTable.Rows(0)(0))
                                End If
                            Next
                        End If
                        listTable.Dispose()
                        ChartTypeCombo.Items.Add(Mid(AppState.Messages(720), 4, Len(AppState.Messages(720))))
                    Else
                        ChartTypeCombo.Items.Clear()
                        ChartTypeCombo.Items.Add(Mid(AppState.Messages(720), 4, Len(AppState.Messages(720))))
                        ChartTypeCombo.Text = Mid(AppState.Messages(720), 4, Len(AppState.Messages(720)))
                    End If

                    For _rowIndex = 1 To GetQuinaryComboBox.Items.Count
                        GetQuinaryComboBox.Items.RemoveAt(0)
                    Next
                    GetTertiaryComboBox.Items.Clear()
                    GetQuaternaryComboBox.Items.Clear()
                    GetQuinaryComboBox.Items.Clear()
                    ' The three count lists offer 1 to ClusterCount (QualitativeColumnCount above),
                    ' as ChartForm.4 and ChartForm.6 fill them.
                    For _rowIndex = 1 To AppState.ClusterCount
                        GetTertiaryComboBox.Items.Add(Str(_rowIndex))
                        GetQuaternaryComboBox.Items.Add(Str(_rowIndex))
                        GetQuinaryComboBox.Items.Add(Str(_rowIndex))
                    Next
                    ' The default texts come from StringTable2, not from the numbered items just
                    ' added.
                    GetTertiaryComboBox.Text = StringTable2.GetString(858406142)
                    GetQuaternaryComboBox.Text = StringTable2.GetString(858406086)
                    GetQuinaryComboBox.Text = StringTable2.GetString(858406142)

                    LegendCombo.Items.Clear()
                    LegendCombo.Items.Add(StringTable2.GetString(858402430))
                    LegendCombo.Text = StringTable2.GetString(858402430)

                    ' The analysis list is rebuilt in the same order as on the validation path,
                    ' and each mode adds its own extra choice after it.
                    CB_UPDATER_Situation.Items.Clear()
                    CB_UPDATER_Situation.Items.Add(AppState.Messages(266))
                    If annotationRun = 1 Then
                        CB_UPDATER_Situation.Items.Add(AppState.Messages(1223))
                    End If
                    CB_UPDATER_Situation.Items.Add(AppState.Messages(672))
                    CB_UPDATER_Situation.Items.Add(AppState.Messages(1248))

                    System.Windows.Forms.Cursor.Current = Cursors.Default

                    If Not AppState._isLocked Then
                        CB_UPDATER_Situation.Text = AppState.Messages(266)

                        AppState.ProbePath = StringTable2.GetString(858506473)
                        AppState.ProbeLength = 0
                        AppState.ExtractValue(AppState.ProbePath, AppState.ProbeLength)
                        ' itemCount is read with the same probe that later gives totalUnits when
                        ' ekz(1) differs from the compared string.
                        itemCount = CInt(AppState.ProbeLength)
                        ' More than 3000 units hides the extra analysis choice. More than 100000
                        ' units, or ekz(1) equal to the compared string, disables
                        ' ExitButton.
                        If itemCount <= 3000 And Not (AppState.ekz(1) = StringTable2.GetString(858377767)) Then
                            CB_UPDATER_Situation.Items.Add(AppState.Messages(308))
                        End If
                        If itemCount <= 100000 And Not (AppState.ekz(1) = StringTable2.GetString(858377767)) Then
                            ExitButton.Enabled = True
                        Else
                            ExitButton.Enabled = False
                        End If

                        ' Unlocked mode enables the navigation buttons, hides the five progress
                        ' labels and shows the working controls, ExitButton among them.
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
                        ColorButton.Visible = True
                        ExitButton.Visible = True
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

                        ' The unit total comes from a row count when ekz(1) equals the compared
                        ' string, and from a stored value otherwise.
                        If AppState.ekz(1) = StringTable2.GetString(858377767) Then
                            AppState.ProbePath = StringTable2.GetString(858425603)
                            AppState.ProbeLength = 0
                            AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                            totalUnits = CInt(AppState.ProbeLength)
                        Else
                            AppState.ProbePath = StringTable2.GetString(858506473)
                            AppState.ProbeLength = 0
                            AppState.ExtractValue(AppState.ProbePath, AppState.ProbeLength)
                            totalUnits = CInt(AppState.ProbeLength)
                        End If

                        AppState.ProbePath = StringTable2.GetString(858383214)
                        AppState.ProbeLength = 0
                        AppState.ExtractValue(AppState.ProbePath, AppState.ProbeLength)
                        keptUnits = CInt(AppState.ProbeLength)

                        ' The wait window closes before LoadGrid and the summary box, so the box
                        ' is not hidden behind it.
                        My.Forms.MainForm2.Close()
                        LoadGrid()
                        ' Unlocked mode hides the graph menu and both chart controls after the
                        ' grid is loaded.
                        GraphMenu.Visible = False
                        GetChartControl.Visible = False
                        MainGraph.Visible = False

                        ' cleanings is a copy of CleaningCount taken for the summary; it shows
                        ' with the sign space from Str.
                        cleanings = AppState.CleaningCount
                        ' The percentage divides the two integers as Double: keptUnits 750 of
                        ' totalUnits 1000 gives 75, which is formatted with the pattern string
                        ' before Str.
                        MsgBox(AppState.Messages(1603) & StringTable2.GetString(858405921) & Str(keptUnits) & StringTable2.GetString(858383194) & _
                            Str(CDbl(Format(keptUnits / totalUnits * 100, StringTable2.GetString(858383142)))) & StringTable2.GetString(858383154) & _
                            AppState.Messages(1604) & StringTable2.GetString(858405921) & Str(totalUnits) & StringTable2.GetString(858383161) & _
                            AppState.Messages(1605) & StringTable2.GetString(858383108) & Str(AppState.QualitativeColumnCount) & StringTable2.GetString(858397869) & _
                            AppState.Messages(1606) & StringTable2.GetString(858396798) & AppState.Messages(1607) & StringTable2.GetString(858383121) & _
                            Str(cleanings) & StringTable2.GetString(858447982) & AppState.Messages(1606) & StringTable2.GetString(858396798) & _
                            AppState.Messages(1608) & StringTable2.GetString(858396798) & AppState.Messages(1609), MsgBoxStyle.Information, AppState.Messages(1610))

                        ' Repeats the ExitButton rule, this time with totalUnits in place of
                        ' itemCount.
                        If totalUnits <= 100000 And Not (AppState.ekz(1) = StringTable2.GetString(858377767)) Then
                            ExitButton.Enabled = True
                        Else
                            ExitButton.Enabled = False
                        End If
                    Else
                        AppState.ProbePath = StringTable2.GetString(858377782)
                        AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                        ' Locked mode adds Messages(1360) when the count is at most 3000, the same
                        ' limit as on the validation path.
                        If AppState.ProbeLength <= 3000 Then
                            CB_UPDATER_Situation.Items.Add(AppState.Messages(1360))
                        End If
                        CB_UPDATER_Situation.Text = AppState.Messages(266)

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
                        ResetButton.Visible = True
                        ExportButton.Visible = True
                        Btn_New_Study_Browse.Visible = True
                        FontCombo.Visible = True
                        GetFirstGroupBox.Visible = True
                        GetSecondGroupBox.Visible = True
                        ThirdGroupBox.Visible = True
                        GetTertiaryComboBox.Visible = True
                        GetQuaternaryComboBox.Visible = True
                        LineStyleCombo.Visible = True
                        StopButton.Visible = True
                        Btn_Files_Select.Visible = True
                        ColorButton.Visible = True
                        Btn_Clear.Visible = True
                        CB_UPDATER_Situation.Visible = True
                        ' Locked mode shows the same working controls except ExitButton, which
                        ' stays hidden; AboutButton is handled after the summary instead.
                        BrowseButton.Visible = True

                        AppState.ProbePath = StringTable2.GetString(858489933)
                        AppState.ProbeLength = 0
                        AppState.ExtractValue(AppState.ProbePath, AppState.ProbeLength)
                        totalUnits = CInt(AppState.ProbeLength)

                        AppState.ProbePath = StringTable2.GetString(858383214)
                        AppState.ProbeLength = 0
                        AppState.ExtractValue(AppState.ProbePath, AppState.ProbeLength)
                        keptUnits = CInt(AppState.ProbeLength)

                        cleanings = AppState.CleaningCount
                        My.Forms.MainForm2.Close()
                        LoadGrid()

                        ' This summary has the same layout as the unlocked one but opens with
                        ' Messages(1587) and has its own title, Messages(1612).
                        MsgBox(AppState.Messages(1587) & StringTable2.GetString(858405921) & Str(keptUnits) & StringTable2.GetString(858383194) & _
                            Str(CDbl(Format(keptUnits / totalUnits * 100, StringTable2.GetString(858383142)))) & StringTable2.GetString(858383154) & _
                            AppState.Messages(1604) & StringTable2.GetString(858405921) & Str(totalUnits) & StringTable2.GetString(858383161) & _
                            AppState.Messages(1605) & StringTable2.GetString(858383108) & Str(AppState.QualitativeColumnCount) & StringTable2.GetString(858397869) & _
                            AppState.Messages(1606) & StringTable2.GetString(858396798) & AppState.Messages(1607) & StringTable2.GetString(858383121) & _
                            Str(cleanings) & StringTable2.GetString(858447982) & AppState.Messages(1606) & StringTable2.GetString(858396798) & _
                            AppState.Messages(1608) & StringTable2.GetString(858396798) & AppState.Messages(1609), MsgBoxStyle.Information, AppState.Messages(1612))

                        AboutButton.Visible = True
                        ' Above 3000 kept units, AboutButton stays visible but keeps the disabled
                        ' state set when the form was labelled. At or below 3000, ekz(13)
                        ' decides both visibility and enabling.
                        If keptUnits <= 3000 Then
                            If AppState.ekz(13) = StringTable2.GetString(858391784) Then
                                AboutButton.Enabled = True
                                AboutButton.Visible = True
                            Else
                                AboutButton.Enabled = False
                                AboutButton.Visible = False
                            End If
                        End If
                    End If

                    ' Hiding and then showing the control makes it go through a visibility change,
                    ' so it is redrawn after the new data.
                    GraphControl.Visible = False
                    GraphControl.Visible = True

                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    ' IsFormActive is cleared while the menu window is minimized and this form
                    ' maximized, and set again only after the swap.
                    AppState.IsFormActive = False
                    My.Forms.MainForm8.WindowState = FormWindowState.Minimized
                    My.Forms.MainForm8.ShowInTaskbar = False
                    WindowState = FormWindowState.Maximized
                    ShowInTaskbar = True
                    Me.Visible = True
                    AppState.IsFormActive = True

                    ' BrowseButton is enabled only at the end, once the window swap is done.
                    BrowseButton.Enabled = True

                    ' Registry.GetValue returns Nothing when the key or value is absent, and that
                    ' also ends up below 1, so ApplySettings runs then too.
                    registryValue = CStr(My.Computer.Registry.GetValue(StringTable2.GetString(858265822), StringTable2.GetString(858383132), Nothing))
                    ' Val reads the leading number of the text and gives 0 when there is none.
                    ' Example: "2" skips ApplySettings, while "0", "abc" or a missing value runs
                    ' it.
                    If Val(registryValue) < 1 Then
                        ApplySettings(Me, New EventArgs())
                    End If

                    ' The grid is loaded once more as the last step, after any ApplySettings call.
                    LoadGrid()
            End Select
        End If
    End Sub
End Class
