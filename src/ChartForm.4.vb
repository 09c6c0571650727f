' Runs the chart form's load sequence. It labels and lays out the controls, and when the form is
' opened through an external call it builds a sparse matrix from database tables, weights it,
' passes it to WeightCalculator.ComputeClusters and fills the result controls. Nearly all shared
' state goes through AppState: ProbePath carries each SQL text or query name, ProbeLength or
' RecordTotal receives each count, and named tables are saved, queried and dropped in a fixed
' order. The _isLocked flag chooses between two pipelines, each with its own queries, limits,
' export formats and final controls. Several exits close the form after a warning, and ReadMode,
' ClusterCount, ClusterResult, SettingValues(16) and some ekz entries are changed here.
Imports System.IO

Partial Class ChartForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the form's Load event and does the whole analysis in place, so opening the form can
    ''' run long database work and a clustering step before the form is shown. Nothing is returned:
    ''' results are left in AppState, in named database tables and in the controls.
    ''' </summary>
    Private Sub HandleFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim selectedItem As Object
        Dim totalRows As Integer
        Dim level As Short
        Dim documentCount As Integer
        Dim termCount As Integer
        Dim reportId As String
        Dim entryCount As Integer
        Dim emptyTable As DataTable
        Dim settingKey As String
        Dim j, k, m As Integer
        ' Registers the license with the chart library's license manager and locks it at the start
        ' of the load, before any chart control of this form is touched further down.
        Dim license As New Nevron.NLicense("YOUR-NEVRON-LICENSE-KEY")
        Nevron.NLicenseManager.Instance.SetLicense(license)
        Nevron.NLicenseManager.Instance.LockLicense = True
        Dim lastIndex As Integer
        Dim centroids(,) As Double
        Dim settingValue, browseTip As String
        Dim termFrequency() As Integer
        Dim pairCounts(,) As Integer
        Dim pairScores(,) As Double
        Dim profileUpper As String
        Dim tableFound As Short
        Dim weightsTableName As String
        Dim docTotal As Integer
        Dim reportTitle As String
        Dim maxGroups, resultClusters As Short
        Dim totalWords, keptWords, termLimit, limitCopy, rowCount, docCopy As Integer
        Dim termCounts() As Integer
        Dim norms() As Single
        Dim showReport As Boolean
        Dim hasTable As Short
        Dim registryValue As String
        Dim assignments(), columnIndex(), rowStart() As Integer
        Dim weights() As Double
        Dim groupTitle, fileStem As String
        Dim tableExists As Integer
        Dim emptyRow As DataRow
        Dim namesTable, previewTable, docTable As DataTable
        Dim countsMatch As Boolean
        Dim termsTableName As String
        Dim secondCount As Integer
        Dim docsTable, termsTable As DataTable
        Dim docRow As DataRow
        Dim itemsTable, termListTable As DataTable
        Dim previewRow As DataRow
        Dim indexTableName As String
        Dim sourceTable, indexedTable, groupsTable As DataTable
        Dim matrixDialog, termsDialog As SaveFileDialog
        Dim matrixFile, matrixLine As String
        Dim exportTable As DataTable
        Dim exportFile, exportLine As String
        Dim weightTable As DataTable
        Dim termsFile, termsLine As String
        Dim detailTable As DataTable
        Dim detailRow As DataRow
        Dim clusterTable As DataTable
        ' One named table goes to DropTable before anything else runs, on every load, whichever
        ' branch follows.
        AppState.DropTable(StringTable2.GetString(858377844))

        ' In dark mode, ApplyAlternateColors recolors the form. These five buttons are then set to
        ' PanelColor one by one after that call, so their back color is PanelColor whatever the
        ' call gave them.
        If AppState.DarkModeEnabled Then
            AppState.ApplyAlternateColors(Me, AppState.PanelColor, AppState.AlternateForeColor)
            ExportPdfButton.BackColor = AppState.PanelColor
            ResetColorButton.BackColor = AppState.PanelColor
            UndoButton.BackColor = AppState.PanelColor
            DefaultsButton.BackColor = AppState.PanelColor
            ApplyButton.BackColor = AppState.PanelColor
        End If

        ' A multiline TextBox can be given a height apart from its font height. Moving it to Y = 0
        ' keeps it at the top of its tool strip host and leaves its X position unchanged.
        GetToolStripTextBox.TextBox.Multiline = True
        GetToolStripTextBox.TextBox.Location = New Point(GetToolStripTextBox.TextBox.Location.X, 0)

        ' The setting key and the current label are passed to ReadSetting. The text left in
        ' settingValue is then shown upper-cased in the tool strip box.
        settingKey = StringTable2.GetString(858383339)
        settingValue = String.Empty
        AppState.ReadSetting(settingKey, settingValue, AppState.CurrentLabel)
        GetToolStripTextBox.TextBox.Text = UCase(settingValue)

        ' The form takes MainForm8's icon. AnalysisActive is raised before any branch below runs,
        ' so it is set even on the early exits.
        Icon = My.Forms.MainForm8.Icon
        AppState.AnalysisActive = True
        ' The four entries of the second context menu take fixed message indexes, so the menu
        ' needs at least four items for this indexing to work.
        GetSecondContextMenu.Items(0).Text = AppState.Messages(1743)
        GetSecondContextMenu.Items(1).Text = AppState.Messages(1735)
        GetSecondContextMenu.Items(2).Text = AppState.Messages(1734)
        GetSecondContextMenu.Items(3).Text = AppState.Messages(1713)

        ' UnitIndex 1 to 4 picks the caption of GetSecondButton and the _activeTabName that is
        ' later added to FontCombo. Any other value uses the same strings as case 1, but there the
        ' button caption is not upper-cased.
        Select Case AppState.UnitIndex
            Case 1
                GetSecondButton.Text = UCase(StringTable2.GetString(858423904))
                _activeTabName = UCase(StringTable2.GetString(858423922))
            Case 2
                GetSecondButton.Text = UCase(StringTable2.GetString(858423817))
                _activeTabName = UCase(StringTable2.GetString(858423833))
            Case 3
                GetSecondButton.Text = UCase(StringTable2.GetString(858423938))
                _activeTabName = UCase(StringTable2.GetString(858423951))
            Case 4
                GetSecondButton.Text = UCase(StringTable2.GetString(858424616))
                _activeTabName = UCase(StringTable2.GetString(858424639))
            Case Else
                GetSecondButton.Text = StringTable2.GetString(858423904)
                _activeTabName = UCase(StringTable2.GetString(858423922))
        End Select

        ' Without ExternalCall the form is only filled by PopulateMainForm. Every later step in
        ' this method, the analysis included, runs only when ExternalCall is set.
        If Not AppState.ExternalCall Then
            PopulateMainForm()
        Else
            AppState.VerifyInstallation()
            groupTitle = String.Empty
            ' The group title and GetSecondButton's tooltip follow the same UnitIndex cases as the
            ' captions chosen above.
            Select Case AppState.UnitIndex
                Case 1
                    HelpToolTip.SetToolTip(GetSecondButton, StringTable2.GetString(858424224))
                    groupTitle = UCase(StringTable2.GetString(858381516))
                Case 2
                    HelpToolTip.SetToolTip(GetSecondButton, StringTable2.GetString(858423882))
                    groupTitle = UCase(StringTable2.GetString(858381476))
                Case 3
                    HelpToolTip.SetToolTip(GetSecondButton, StringTable2.GetString(858424059))
                    groupTitle = UCase(StringTable2.GetString(858381501))
                Case 4
                    HelpToolTip.SetToolTip(GetSecondButton, StringTable2.GetString(858424683))
                    groupTitle = UCase(StringTable2.GetString(858381461))
                    groupTitle = UCase(StringTable2.GetString(858382199))
                Case Else
                    HelpToolTip.SetToolTip(GetSecondButton, StringTable2.GetString(858424224))
                    groupTitle = UCase(StringTable2.GetString(858381516))
            End Select

            ' Captions and tooltips come from the Messages table by fixed index. Some controls get
            ' a tooltip more than once in this block, and the last assignment is the one that
            ' stays.
            GetFirstContextMenu.Items(0).Text = AppState.Messages(1735)
            GetFirstContextMenu.Items(1).Text = AppState.Messages(1734)
            GetFirstLabel.Text = AppState.Messages(1008)
            GetFourthLabel.Text = AppState.Messages(1010)
            HelpToolTip.SetToolTip(StopButton, AppState.Messages(1011))
            HelpToolTip.SetToolTip(ZoomButton, AppState.Messages(1112))
            ' Strings.Left keeps at most the first 16 characters of message 15. A shorter message
            ' is used whole.
            OptionsGroup.Text = Strings.Left(AppState.Messages(15), 16)
            GetFirstGroupBox.Text = groupTitle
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
            BrowseButton.Text = AppState.Messages(350)
            Btn_Clear.Text = StringTable2.GetString(858280616)
            HelpToolTip.SetToolTip(Btn_Clear, AppState.Messages(240))
            HelpToolTip.SetToolTip(GetFirstButton, AppState.Messages(891))
            HelpToolTip.SetToolTip(RotateButton, AppState.Messages(891))
            HelpToolTip.SetToolTip(PageCombo, AppState.Messages(924))
            Btn_Files_Select.Text = AppState.Messages(1367)
            HelpToolTip.SetToolTip(Btn_Files_Select, AppState.Messages(1368))
            GetSixthLabel.Text = AppState.Messages(323)
            ColorButton.Text = UCase(AppState.Messages(1524))
            HelpToolTip.SetToolTip(RotateButton, AppState.Messages(891))
            HelpToolTip.SetToolTip(ZoomButton, AppState.Messages(1112))

            browseTip = String.Empty
            ' RotateButton's tooltip and the browse tip depend on UnitIndex again. For a value
            ' outside 1 to 4 neither is changed here, so RotateButton keeps the tip set just above
            ' and BrowseButton gets browseTip as it was initialized.
            Select Case AppState.UnitIndex
                Case 1
                    HelpToolTip.SetToolTip(RotateButton, StringTable2.GetString(858430286))
                    browseTip = StringTable2.GetString(858424786)
                Case 2
                    HelpToolTip.SetToolTip(RotateButton, StringTable2.GetString(858430252))
                    browseTip = StringTable2.GetString(858424745)
                Case 3
                    HelpToolTip.SetToolTip(RotateButton, StringTable2.GetString(858430224))
                    browseTip = StringTable2.GetString(858424716)
                Case 4
                    HelpToolTip.SetToolTip(RotateButton, StringTable2.GetString(858430457))
                    browseTip = StringTable2.GetString(858424424)
            End Select
            ' This caption replaces the Messages(350) caption given to BrowseButton earlier in
            ' this block.
            BrowseButton.Text = StringTable2.GetString(858419389)
            HelpToolTip.SetToolTip(BrowseButton, browseTip)

            ' The two modes differ here. Unlocked shows ExitButton and hides AboutButton; locked
            ' does the reverse and uses its own title, RunButton caption and tooltips. Both
            ' buttons start disabled in both modes: the unlocked ending may enable ExitButton, and
            ' the locked ending may enable AboutButton.
            If Not AppState._isLocked Then
                ' The title is message 1080, a separator, the upper-cased profile name and a
                ' closing string. It is built again further down, after ekz(1) is tested.
                Text = AppState.Messages(1080) & StringTable2.GetString(858382159) & UCase(AppState.ProfileName) & StringTable2.GetString(858463844)
                RunButton.Text = AppState.Messages(315)

                ExitButton.Visible = True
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

                ' Only unlocked mode clears ekz(11) and ekz(13) here. The ekz(13) value tested at
                ' the locked ending is therefore not touched by this reset.
                AppState.ekz(11) = String.Empty
                AppState.ekz(13) = String.Empty
            Else
                Text = AppState.Messages(1081) & StringTable2.GetString(858382159) & UCase(AppState.ProfileName) & StringTable2.GetString(858463844)
                RunButton.Text = AppState.Messages(1360)
                ExitButton.Visible = False
                AboutButton.Visible = True

                ExitButton.Enabled = False
                AboutButton.Enabled = False

                AboutButton.Text = UCase(AppState.Messages(1602))
                HelpToolTip.SetToolTip(RotateButton, AppState.Messages(1598))
            End If

            ' Each combo is cleared before it is filled, so loading again does not stack items.
            ' Its Text is then set to the first item added, which becomes the shown default.
            TitleTextBox.Text = UCase(AppState.ResultText)
            ThemeCombo.Items.Clear()
            ThemeCombo.Items.Add(StringTable2.GetString(858405392))
            ThemeCombo.Items.Add(StringTable2.GetString(858405961))
            ThemeCombo.Text = StringTable2.GetString(858405392)

            LineStyleCombo.Items.Clear()
            LineStyleCombo.Items.Add(AppState.Messages(1495))
            LineStyleCombo.Items.Add(AppState.Messages(1496))
            LineStyleCombo.Text = AppState.Messages(1495)

            AppState.ColorSequenceEnabled = False

            FontCombo.Items.Clear()
            FontCombo.Items.Add(AppState.Messages(1013))
            FontCombo.Items.Add(UCase(AppState.Messages(1477)))
            ' The third FontCombo item is the _activeTabName chosen from UnitIndex at the top of
            ' this method.
            FontCombo.Items.Add(_activeTabName)
            FontCombo.Text = AppState.Messages(1013)

            ' IsReady is set to False here and is not set back to True anywhere in this method.
            IsReady = False

            ' _filePaths is used from index 1 to 4, and index 0 stays unset. Each mode gets its
            ' own four table names. Index 1 is later tested with TableExists to decide whether the
            ' unlocked matrix must be rebuilt, and index 3 goes to DropTable before
            ' GenerateReport.
            ReDim _filePaths(4)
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

            ' Each panel is made visible and refreshed at once, so it paints before the long
            ' database work that follows holds the UI thread.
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

            ' ekz(7) is cleared on every external load. With ModeLevel 3 the method stops here:
            ' the controls are labelled and shown, but no title change, table work or clustering
            ' happens.
            AppState.ekz(7) = String.Empty
            If AppState.ModeLevel = 3 Then Exit Sub

            ' When ekz(1) equals the tested string, the title gets a second labelled part made of
            ' message 979 and ekz(3). Otherwise it ends after the profile name.
            If Not AppState._isLocked Then
                If AppState.ekz(1) <> StringTable2.GetString(858377767) Then
                    profileUpper = UCase(AppState.ProfileName)
                    Me.Text = AppState.Messages(1080) & StringTable2.GetString(858405973) &
                              UCase(AppState.Messages(324)) & StringTable2.GetString(858405921) &
                              UCase(profileUpper) & StringTable2.GetString(858405935)
                Else
                    profileUpper = UCase(AppState.ProfileName)
                    Me.Text = AppState.Messages(1080) & StringTable2.GetString(858405973) &
                              UCase(AppState.Messages(324)) & StringTable2.GetString(858405921) &
                              UCase(profileUpper) & StringTable2.GetString(858405940) &
                              UCase(AppState.Messages(979)) & StringTable2.GetString(858405921) &
                              AppState.ekz(3) & StringTable2.GetString(858405935)
                End If

                ' UpdateControlState runs after the existence test and before the SQL statement,
                ' so it sees the tables as they are before that statement runs.
                tableExists = 0
                If AppState.TableExists(StringTable2.GetString(858425178)) Then
                    tableExists = 1
                End If
                UpdateControlState()

                If tableExists = 1 Then
                    AppState.ProbePath = StringTable2.GetString(858382326)
                    AppState.ExecuteSql(AppState.ProbePath)
                End If
            End If

            ' elr(1) = 6 acts as a one-shot flag. It is reset to 0, and the whole build and
            ' clustering below is skipped for this load; the next load then runs it.
            If AppState.elr(1) = 6 Then
                AppState.elr(1) = 0
            Else
                ' Three named tables are passed to DropTable before ShowResults is called.
                AppState.DropTable(StringTable2.GetString(858405888))
                AppState.DropTable(StringTable2.GetString(858405910))
                AppState.DropTable(StringTable2.GetString(858406122))
                ShowResults()

                ' Two columns with 51 zero rows (indexes 0 to 50) give the grid something to show
                ' before any result exists. The first column header is then renamed and frozen so
                ' it stays in view when the grid scrolls sideways.
                emptyTable = New DataTable()
                emptyTable.Columns.Add(StringTable2.GetString(858382265))
                emptyTable.Columns.Add(StringTable2.GetString(858382222))
                Try
                    For _rowIndex = 0 To 50
                        emptyRow = emptyTable.NewRow()
                        emptyRow(StringTable2.GetString(858382265)) = 0
                        emptyRow(StringTable2.GetString(858382222)) = 0
                        emptyTable.Rows.Add(emptyRow)
                    Next
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

                ' DataSource is set to Nothing and Rows.Clear is called before the new table is
                ' bound. The same order is used each time the grid switches to another preview
                ' table below.
                GetGridView.DataSource = Nothing
                GetGridView.Rows.Clear()
                GetGridView.DataSource = emptyTable
                GetGridView.Columns(0).HeaderCell.Value = StringTable2.GetString(858412948)
                GetGridView.Columns(0).Frozen = True
                GetGridView.Visible = True
                GetGridView.Refresh()

                AppState.TableSuffix = StringTable2.GetString(858493794)
                ' fileStem takes up to 8 characters of ProjectPath right after the ProjectFolder
                ' prefix. If the marker string occurs in it, only the part before the marker is
                ' kept: with the marker at position 6, Strings.Left keeps 5 characters. The
                ' folder, the kept stem, a fixed part, TableSuffix and an ending together form
                ' reportTitle.
                fileStem = Mid(AppState.ProjectPath, Len(AppState.ProjectFolder) + 1, 8)
                If InStr(1, fileStem, StringTable2.GetString(858393109)) > 0 Then
                    reportTitle = AppState.ProjectFolder & Strings.Left(fileStem, InStr(1, fileStem, StringTable2.GetString(858393109)) - 1) &
                                  StringTable2.GetString(858392686) & AppState.TableSuffix & StringTable2.GetString(858382232)
                Else
                    reportTitle = AppState.ProjectFolder & Strings.Left(fileStem, 8) &
                                  StringTable2.GetString(858392686) & AppState.TableSuffix & StringTable2.GetString(858382232)
                End If

                ' Unlocked mode only counts records for termLimit here. Locked mode counts two
                ' sources: the first count becomes documentCount and the second becomes termLimit.
                ' The first column of the second source is copied into ItemNames from index 1, so
                ' ItemNames(0) stays unset.
                If Not AppState._isLocked Then
                    AppState.ProbePath = StringTable2.GetString(858313944)
                    AppState.ProbeLength = 0
                    AppState.CountRecords(AppState.ProbePath, AppState.ProbeLength)
                    termLimit = CInt(AppState.ProbeLength)
                Else
                    AppState.ProbePath = StringTable2.GetString(858369551)
                    AppState.ProbeLength = 0
                    AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                    documentCount = CInt(AppState.ProbeLength)

                    AppState.ProbePath = StringTable2.GetString(858381930)
                    AppState.ProbeLength = 0
                    AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                    termLimit = CInt(AppState.ProbeLength)

                    ReDim AppState.ItemNames(termLimit)
                    namesTable = AppState.GetTable(AppState.ProbePath)
                    For _rowIndex = 1 To termLimit
                        AppState.ItemNames(_rowIndex) = CStr(namesTable.Rows(_rowIndex - 1)(0))
                    Next
                End If

                ' MainForm2 is set up as a progress window. Its title and message depend on the
                ' mode, its option controls and OK button are hidden, and its progress indicator
                ' is shown. Show is non-modal and Refresh paints it now, so it stays up while this
                ' method keeps working; several exits below close it.
                If Not AppState._isLocked Then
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
                My.Forms.MainForm2.InfoLabel.Visible = False
                My.Forms.MainForm2.FirstOption.Visible = False
                My.Forms.MainForm2.SecondOption.Visible = False
                My.Forms.MainForm2.ThirdOption.Visible = False
                My.Forms.MainForm2.OkButton.Visible = False
                My.Forms.MainForm2.ProgressIndicator.Visible = True
                My.Forms.MainForm2.Show()
                My.Forms.MainForm2.Refresh()

                ' Unlocked path. tableFound records whether the _filePaths(1) table exists. If it
                ' does not, the matrix source is rebuilt from SQL; if it does, the stored lists
                ' are reused.
                If Not AppState._isLocked Then
                    tableFound = 0
                    If AppState.TableExists(_filePaths(1)) Then
                        tableFound = 1
                    End If
                    termCount = 0

                    ' A SettingValues(16) value from 1 to 5 is copied into level unchanged. Any
                    ' other value leaves level at 0, its default, and that 0 goes into the SQL
                    ' text.
                    Select Case AppState.SettingValues(16)
                        Case 1
                            level = 1
                        Case 2
                            level = 2
                        Case 3
                            level = 3
                        Case 4
                            level = 4
                        Case 5
                            level = 5
                    End Select

                    If tableFound = 0 Then
                        ' The rebuild runs a fixed statement and drops one table. It then runs a
                        ' statement whose prefix depends on LanguageMode and ekz(1), with level
                        ' placed between that prefix and a shared suffix: level 3 gives prefix &
                        ' "3" & suffix.
                        AppState.ProbePath = StringTable2.GetString(858381877)
                        AppState.ExecuteSql(AppState.ProbePath)
                        AppState.DropTable(StringTable2.GetString(858406747))

                        If AppState.LanguageMode = 1 Then
                            If AppState.ekz(1) <> StringTable2.GetString(858377767) Then
                                AppState.ProbePath = StringTable2.GetString(858382066) & CStr(level) & StringTable2.GetString(858440087)
                            Else
                                AppState.ProbePath = StringTable2.GetString(858383355) & CStr(level) & StringTable2.GetString(858440087)
                            End If
                        Else
                            If AppState.ekz(1) <> StringTable2.GetString(858377767) Then
                                AppState.ProbePath = StringTable2.GetString(858378418) & CStr(level) & StringTable2.GetString(858440087)
                            Else
                                AppState.ProbePath = StringTable2.GetString(858382981) & CStr(level) & StringTable2.GetString(858440087)
                            End If
                        End If
                        AppState.ExecuteSql(AppState.ProbePath)

                        ' documentCount is the number of records this query counts. The rebuild
                        ' goes on only for 50 to 300000 records.
                        AppState.ProbePath = StringTable2.GetString(858429628)
                        AppState.ProbeLength = 0
                        AppState.CountRecords(AppState.ProbePath, AppState.ProbeLength)
                        documentCount = CInt(AppState.ProbeLength)

                        ' Outside that range the cursor is reset, the progress window closes and a
                        ' warning shows the count. ReadMode is set to 69 before Close, so code
                        ' that reads it after the form closes can tell this ending apart, and the
                        ' method stops.
                        If documentCount < 50 Or documentCount > 300000 Then
                            Cursor.Current = Cursors.Default
                            My.Forms.MainForm2.Close()
                            MsgBox(AppState.Messages(541) & StringTable2.GetString(858405921) & Str(documentCount) &
                                   StringTable2.GetString(858379634) & AppState.Messages(750),
                                   MsgBoxStyle.Exclamation, StringTable2.GetString(858396743))
                            AppState.ReadMode = 69
                            Close()
                            Exit Sub
                        End If

                        ' ItemNames is resized to documentCount + 1 so it can be filled from index
                        ' 1. docsTable then needs at least documentCount rows for the filling loop
                        ' below.
                        AppState.ProbePath = StringTable2.GetString(858379640)
                        AppState.ExecuteSql(AppState.ProbePath)
                        ReDim AppState.ItemNames(documentCount)
                        AppState.ProbePath = StringTable2.GetString(858379581)
                        docsTable = AppState.GetTable(AppState.ProbePath)

                        ' Only the first column of docsTable goes into this one-column preview, at
                        ' most 51 rows. When docsTable is shorter, the indexing throws, the Catch
                        ' shows the exception text, and the rows added before that stay in the
                        ' table.
                        docTable = New DataTable()
                        docTable.Columns.Add(StringTable2.GetString(858382265))
                        Try
                            For _rowIndex = 0 To 50
                                docRow = docTable.NewRow()
                                docRow(StringTable2.GetString(858382265)) = docsTable.Rows(_rowIndex)(0)
                                docTable.Rows.Add(docRow)
                            Next
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try

                        GetGridView.DataSource = Nothing
                        GetGridView.Rows.Clear()
                        GetGridView.DataSource = docTable
                        GetGridView.Columns(0).HeaderCell.Value = StringTable2.GetString(858412948)
                        GetGridView.Visible = True
                        GetGridView.Refresh()
                        GetGridView.Columns(0).Frozen = True

                        ' ItemNames(k) holds row k − 1 of docsTable, so names are 1-based: row 0
                        ' becomes ItemNames(1). ItemCount then records how many names were stored.
                        For k = 1 To documentCount
                            AppState.ItemNames(k) = CStr(docsTable.Rows(k - 1)(0))
                        Next
                        AppState.ItemCount = documentCount

                        countsMatch = False
                        AppState.ProbePath = StringTable2.GetString(858379716)
                        AppState.ProbeLength = 0
                        AppState.CountEntries(AppState.ProbePath, AppState.ProbeLength)
                        AppState.ProbePath = StringTable2.GetString(858379716)
                        secondCount = 0
                        AppState.CountEntries(AppState.ProbePath, secondCount)
                        If AppState.ProbeLength = secondCount Then
                            countsMatch = True
                        End If

                        ' countsMatch together with LanguageMode picks one of four queries for the
                        ' terms table.
                        If Not countsMatch Then
                            If AppState.LanguageMode = 1 Then
                                AppState.ProbePath = StringTable2.GetString(858379705)
                            Else
                                AppState.ProbePath = StringTable2.GetString(858379425)
                            End If
                        Else
                            If AppState.LanguageMode = 1 Then
                                AppState.ProbePath = StringTable2.GetString(858380233)
                            Else
                                AppState.ProbePath = StringTable2.GetString(858379795)
                            End If
                        End If
                        ' The query result is stored back with SaveTable under a fixed name, and
                        ' only then does the next statement run.
                        termsTable = AppState.GetTable(AppState.ProbePath)
                        termsTableName = StringTable2.GetString(858406757)
                        AppState.SaveTable(termsTable, termsTableName)
                        AppState.ProbePath = StringTable2.GetString(858384725)
                        AppState.ExecuteSql(AppState.ProbePath)

                        ' TermNames is sized termCount + 1 and filled from index 1 in row order,
                        ' so TermNames(i) is row i − 1 of the terms table. A conversion that fails
                        ' ends the loop through the Catch.
                        termCount = termsTable.Rows.Count
                        ReDim AppState.TermNames(termCount)
                        Try
                            For _rowIndex = 0 To termsTable.Rows.Count - 1
                                AppState.TermNames(_rowIndex + 1) = CStr(termsTable.Rows(_rowIndex)(0))
                            Next
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                    Else
                        ' When the _filePaths(1) table exists, the unlocked path checks one more
                        ' table. If that table exists too, the stored results are loaded and shown
                        ' without any new computation, and the method ends here.
                        hasTable = 0
                        If AppState.TableExists(StringTable2.GetString(858492238)) Then
                            hasTable = 1
                        End If

                        If hasTable = 1 Then
                            PopulateLists()
                            ' The saved results are shown, then the window switch runs: MainForm8
                            ' is minimized and taken off the taskbar while this form is maximized
                            ' and put on it. WindowReady is False during the switch and True after
                            ' it, so code reading the flag sees the form as not ready while the
                            ' states change.
                            LoadAndReport()
                            GetRichTextBox.Visible = False
                            CB_UPDATER_Situation.Text = AppState.Messages(266)
                            LineStyleComboChanged(LineStyleCombo, New EventArgs())
                            AppState.WindowReady = False
                            My.Forms.MainForm8.WindowState = FormWindowState.Minimized
                            My.Forms.MainForm8.ShowInTaskbar = False
                            WindowState = FormWindowState.Maximized
                            ShowInTaskbar = True
                            Me.Visible = True
                            AppState.WindowReady = True
                            Exit Sub
                        End If

                        ' Without that second table, item and term names are read again from
                        ' stored queries, trimmed of surrounding spaces, and both stored from
                        ' index 1 as in the rebuild.
                        AppState.ProbePath = StringTable2.GetString(858384670)
                        itemsTable = AppState.GetTable(AppState.ProbePath)
                        documentCount = itemsTable.Rows.Count
                        ReDim AppState.ItemNames(documentCount)
                        For k = 1 To documentCount
                            AppState.ItemNames(k) = Trim(CStr(itemsTable.Rows(k - 1)(0)))
                        Next

                        ' This branch writes into TermNames without resizing it, so its existing
                        ' bounds have to reach termCount.
                        AppState.ProbePath = StringTable2.GetString(858384781)
                        termListTable = AppState.GetTable(AppState.ProbePath)
                        termCount = termListTable.Rows.Count
                        For m = 1 To termCount
                            AppState.TermNames(m) = Trim(CStr(termListTable.Rows(m - 1)(0)))
                        Next
                    End If

                    ' A nonzero termCount from either branch replaces the termLimit counted
                    ' earlier. termLimit sets the number of matrix rows built below.
                    If termCount <> 0 Then
                        termLimit = termCount
                    End If
                    If termLimit > 250 Then
                        termLimit = termCount
                    End If

                    ' On the unlocked path, _table holds the matrix entries: column 0 is the row
                    ' key, column 1 is the 1-based column key, and column 2 later receives the
                    ' computed weights. totalRows is the number of entries.
                    AppState.ProbePath = StringTable2.GetString(858383447)
                    _table = AppState.GetTable(AppState.ProbePath)
                    totalRows = _table.Rows.Count

                    ' The preview puts column 1 of _table in its first column and column 0 in its
                    ' second, at most 51 rows. A shorter table ends the loop through the Catch, as
                    ' in the previews above.
                    previewTable = New DataTable()
                    previewTable.Columns.Add(StringTable2.GetString(858382265))
                    previewTable.Columns.Add(StringTable2.GetString(858382222))
                    Try
                        For _rowIndex = 0 To 50
                            previewRow = previewTable.NewRow()
                            previewRow(StringTable2.GetString(858382265)) = _table.Rows(_rowIndex)(1)
                            previewRow(StringTable2.GetString(858382222)) = _table.Rows(_rowIndex)(0)
                            previewTable.Rows.Add(previewRow)
                        Next
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try

                    GetGridView.DataSource = Nothing
                    GetGridView.Rows.Clear()
                    GetGridView.DataSource = previewTable
                    GetGridView.Visible = True
                    GetGridView.Columns(0).HeaderCell.Value = StringTable2.GetString(858412948)
                    GetGridView.Columns(0).Frozen = True
                    GetGridView.Refresh()
                Else
                    ' Locked path. With ValidationCode 99 no matrix is built. The chart type and
                    ' situation lists are filled from stored tables, LoadAndReport shows the
                    ' stored result, and the method ends.
                    If AppState.ValidationCode = 99 Then
                        ChartTypeCombo.Visible = True
                        ' Count is read once when the loop starts, so removing item 0 that many
                        ' times empties the list. For 3 items, RemoveAt(0) runs 3 times.
                        For _rowIndex = 1 To ChartTypeCombo.Items.Count
                            ChartTypeCombo.Items.RemoveAt(0)
                        Next

                        hasTable = 0
                        If AppState.TableExists(StringTable2.GetString(858425178)) Then
                            hasTable = 1
                        End If
                        UpdateControlState()

                        ' The first value of the first row is kept as the selection, and rows
                        ' equal to the marker string are left out of the list. A last entry is
                        ' appended: message 720 without its first three characters.
                        If hasTable = 1 Then
                            AppState.ProbePath = StringTable2.GetString(858281290)
                            groupsTable = AppState.GetTable(AppState.ProbePath)
                            rowCount = groupsTable.Rows.Count
                            selectedItem = groupsTable.Rows(0)(0)
                            _rowIndex = 0
                            For _rowIndex = 0 To rowCount - 1
                                If groupsTable.Rows(_rowIndex)(0) <> StringTable2.GetString(858392990) Then
                                    ChartTypeCombo.Items.Add(groupsTable.Rows(_rowIndex)(0))
                                End If
                            Next
                            ChartTypeCombo.Items.Add(Mid(AppState.Messages(720), 4, Len(AppState.Messages(720))))
                            ChartTypeCombo.Text = CStr(selectedItem)
                        Else
                            ChartTypeCombo.Items.Clear()
                            ChartTypeCombo.Items.Add(Mid(AppState.Messages(720), 4, Len(AppState.Messages(720))))
                            ChartTypeCombo.Text = Mid(AppState.Messages(720), 4, Len(AppState.Messages(720)))
                        End If

                        hasTable = 0
                        If AppState.TableExists(StringTable2.GetString(858425178)) Then
                            hasTable = 1
                        End If
                        UpdateControlState()

                        ' The situation list always gets messages 266, 672 and 1248. Message 1223
                        ' is added only when the tested table exists, and message 1360 only when
                        ' the counted rows are at most 3000. Message 266 is selected.
                        CB_UPDATER_Situation.Items.Clear()
                        CB_UPDATER_Situation.Items.Add(AppState.Messages(266))
                        If hasTable = 1 Then
                            CB_UPDATER_Situation.Items.Add(AppState.Messages(1223))
                        End If
                        CB_UPDATER_Situation.Items.Add(AppState.Messages(672))
                        CB_UPDATER_Situation.Items.Add(AppState.Messages(1248))

                        AppState.ProbePath = StringTable2.GetString(858377782)
                        AppState.RecordTotal = 0
                        AppState.CountRows(AppState.ProbePath, AppState.RecordTotal)
                        If AppState.RecordTotal <= 3000 Then
                            CB_UPDATER_Situation.Items.Add(AppState.Messages(1360))
                        End If
                        CB_UPDATER_Situation.Text = AppState.Messages(266)

                        ' Btn_Files_Select and ColorButton are disabled and ColorSequenceEnabled
                        ' is cleared before LoadAndReport, so this shortcut shows results with
                        ' those actions off.
                        Btn_Files_Select.Enabled = False
                        AppState.ColorSequenceEnabled = False
                        ColorButton.Enabled = False
                        LoadAndReport()
                        Exit Sub
                    End If

                    AppState.DropTable(StringTable2.GetString(858406782))

                    ' Locked rebuild. SettingValues(16) values 1 to 5 map to level 2, 4, 6, 8 or
                    ' 10, twice the setting, and the doubled value is written back to
                    ' SettingValues(16). A value outside 1 to 5 leaves level at 0, and 0 is
                    ' written back.
                    Select Case AppState.SettingValues(16)
                        Case 1
                            level = 2
                        Case 2
                            level = 4
                        Case 3
                            level = 6
                        Case 4
                            level = 8
                        Case 5
                            level = 10
                    End Select
                    AppState.SettingValues(16) = level

                    ' After a table is dropped and a fixed statement runs, the next statement has
                    ' level placed between its prefix and suffix: level 6 gives prefix & "6" &
                    ' suffix.
                    AppState.DropTable(StringTable2.GetString(858385407))
                    AppState.ProbePath = StringTable2.GetString(858385358)
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetString(858385079) & CStr(level) & StringTable2.GetString(858385895)
                    AppState.ExecuteSql(AppState.ProbePath)

                    ' The counted records must lie between 20 and 99999. Outside that range, the
                    ' progress window closes, a warning shows the count and the limit 99999,
                    ' ReadMode is set to 69 and the form closes.
                    AppState.ProbePath = StringTable2.GetString(858385857)
                    AppState.ProbeLength = 0
                    AppState.CountRecords(AppState.ProbePath, AppState.ProbeLength)

                    If AppState.ProbeLength < 20 Or AppState.ProbeLength > 99999 Then
                        My.Forms.MainForm2.Close()
                        MsgBox(AppState.Messages(1387) & StringTable2.GetString(858405921) & Str(AppState.ProbeLength) &
                               StringTable2.GetString(858385847) & Str(99999L) & StringTable2.GetString(858385804) &
                               AppState.Messages(750),
                               MsgBoxStyle.Exclamation, StringTable2.GetString(858396743))
                        AppState.ReadMode = 69
                        Close()
                        Exit Sub
                    End If

                    ' Three statements run after the index table is dropped. The ordered query is
                    ' then loaded and given an extra column numbered 1 to N in row order, so row 0
                    ' gets 1. The numbered table is saved under the dropped name, another
                    ' statement runs, and that table is dropped again.
                    AppState.DropTable(StringTable2.GetString(858434248))
                    AppState.ProbePath = StringTable2.GetString(858385813)
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetString(858385496)
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetString(858385416)
                    AppState.ExecuteSql(AppState.ProbePath)

                    AppState.ProbePath = StringTable2.GetString(858385654)
                    sourceTable = AppState.GetTable(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetString(858385538)
                    indexedTable = AppState.GetTable(AppState.ProbePath)
                    indexedTable.Columns.Add(StringTable2.GetString(858420900))
                    For _rowIndex = 0 To indexedTable.Rows.Count - 1
                        indexedTable.Rows(_rowIndex)(StringTable2.GetString(858420900)) = _rowIndex + 1
                    Next
                    indexTableName = StringTable2.GetString(858434248)
                    AppState.SaveTable(indexedTable, indexTableName)

                    AppState.DropTable(StringTable2.GetString(858406782))
                    AppState.ProbePath = StringTable2.GetString(858386256)
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.DropTable(StringTable2.GetString(858434248))
                End If

                ' SettingValues(7) = 5 turns on file export. The progress window closes and two
                ' save dialogs follow, the entries file first and the second file after it.
                ' Cancelling a dialog, or giving no name, skips only that file.
                If AppState.SettingValues(7) = 5 Then
                    My.Forms.MainForm2.Close()

                    matrixDialog = New SaveFileDialog()
                    matrixDialog.FileName = StringTable2.GetString(858474257)
                    matrixDialog.Filter = StringTable2.GetString(858451330)
                    matrixDialog.Title = StringTable2.GetString(858451351)
                    matrixDialog.InitialDirectory = AppState.DefaultExportFolder

                    If Not AppState._isLocked Then
                        If matrixDialog.ShowDialog() = DialogResult.OK And matrixDialog.FileName <> String.Empty Then
                            Try
                                matrixFile = matrixDialog.FileName
                                ' The chosen file is deleted first because the StreamWriter opens
                                ' it in append mode; without the delete, a new export would be
                                ' added after the old file's contents. After a header line, each
                                ' line is the two key columns of _table joined by a separator,
                                ' with a fixed ending.
                                AppState.DeleteFile(matrixFile)
                                Using matrixWriter As New StreamWriter(matrixDialog.FileName, True)
                                    matrixWriter.WriteLine(StringTable2.GetString(858384180))
                                    For _rowIndex = 0 To totalRows - 1
                                        matrixLine = Nothing
                                        matrixLine = Str(_table.Rows(_rowIndex)(0)) & StringTable2.GetString(858451712) &
                                                     Str(_table.Rows(_rowIndex)(1)) & StringTable2.GetString(858386380)
                                        matrixWriter.WriteLine(matrixLine)
                                    Next
                                    matrixWriter.Close()
                                End Using
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                            End Try
                        End If
                    Else
                        ' Locked mode exports the three columns of a stored query instead of
                        ' _table, using the same delete-then-append order.
                        AppState.ProbePath = StringTable2.GetString(858386389)
                        exportTable = AppState.GetTable(AppState.ProbePath)
                        If matrixDialog.ShowDialog() = DialogResult.OK And matrixDialog.FileName <> String.Empty Then
                            Try
                                exportFile = matrixDialog.FileName
                                AppState.DeleteFile(exportFile)
                                Using exportWriter As New StreamWriter(matrixDialog.FileName, True)
                                    exportWriter.WriteLine(StringTable2.GetString(858386408))
                                    For _rowIndex = 0 To exportTable.Rows.Count - 1
                                        exportLine = Nothing
                                        exportLine = Str(exportTable.Rows(_rowIndex)(0)) & StringTable2.GetString(858451712) &
                                                     Str(exportTable.Rows(_rowIndex)(1)) & StringTable2.GetString(858451712) &
                                                     Str(exportTable.Rows(_rowIndex)(2))
                                        exportWriter.WriteLine(exportLine)
                                    Next
                                    exportWriter.Close()
                                End Using
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                            End Try
                        End If
                    End If

                    termsDialog = New SaveFileDialog()
                    termsDialog.FileName = StringTable2.GetString(858386000)
                    termsDialog.Filter = StringTable2.GetString(858451330)
                    termsDialog.Title = StringTable2.GetString(858451351)
                    termsDialog.InitialDirectory = AppState.DefaultExportFolder

                    ' The query for the second file depends on the mode and runs only when the
                    ' dialog returns OK with a name. After a header line, each line joins column
                    ' 0, a separator and column 1.
                    If termsDialog.ShowDialog() = DialogResult.OK And termsDialog.FileName <> String.Empty Then
                        If Not AppState._isLocked Then
                            AppState.ProbePath = StringTable2.GetString(858385963)
                        Else
                            AppState.ProbePath = StringTable2.GetString(858386139)
                        End If
                        weightTable = AppState.GetTable(AppState.ProbePath)
                        Try
                            termsFile = termsDialog.FileName
                            AppState.DeleteFile(termsFile)
                            Using termsWriter As New StreamWriter(termsDialog.FileName, True)
                                termsWriter.WriteLine(StringTable2.GetString(858382686))
                                For _rowIndex = 0 To weightTable.Rows.Count - 1
                                    termsLine = Nothing
                                    termsLine = Str(weightTable.Rows(_rowIndex)(0)) + StringTable2.GetString(858451712) + weightTable.Rows(_rowIndex)(1)
                                    termsWriter.WriteLine(termsLine)
                                Next
                                termsWriter.Close()
                            End Using
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                    End If
                End If

                ' On the locked path, _table is loaded here from a stored query, and its preview
                ' uses another first-column name. totalRows is taken from it, and documentCount is
                ' counted again after a table is dropped. The unlocked path loaded _table earlier
                ' in this method.
                If AppState._isLocked Then
                    AppState.ProbePath = StringTable2.GetString(858384152)
                    _table = AppState.GetTable(AppState.ProbePath)

                    detailTable = New DataTable()
                    detailTable.Columns.Add(StringTable2.GetString(858382401))
                    detailTable.Columns.Add(StringTable2.GetString(858382222))
                    Try
                        For _rowIndex = 0 To 50
                            detailRow = detailTable.NewRow()
                            detailRow(StringTable2.GetString(858382401)) = _table.Rows(_rowIndex)(1)
                            detailRow(StringTable2.GetString(858382222)) = _table.Rows(_rowIndex)(0)
                            detailTable.Rows.Add(detailRow)
                        Next
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try

                    GetGridView.DataSource = Nothing
                    GetGridView.Rows.Clear()
                    GetGridView.DataSource = detailTable
                    GetGridView.Columns(0).HeaderCell.Value = StringTable2.GetString(858412948)
                    GetGridView.Columns(0).Frozen = True
                    GetGridView.Visible = True
                    GetGridView.Refresh()

                    totalRows = _table.Rows.Count
                    AppState.DropTable(StringTable2.GetString(858385407))
                    AppState.ProbePath = StringTable2.GetString(858385857)
                    AppState.ProbeLength = 0
                    AppState.CountRecords(AppState.ProbePath, AppState.ProbeLength)
                    documentCount = CInt(AppState.ProbeLength)
                End If

                ' The matrix is built in compressed row form. columnIndex and weights hold one
                ' slot per entry of _table, rowStart holds termLimit + 1 row offsets, and
                ' termFrequency counts the entries of each row key. limitCopy and docCopy keep the
                ' two sizes as they are here.
                columnIndex = New Integer(totalRows - 1) {}
                weights = New Double(totalRows - 1) {}
                rowStart = New Integer(termLimit) {}
                termFrequency = New Integer(termLimit) {}
                termCounts = New Integer(termLimit) {}
                limitCopy = termLimit
                docCopy = documentCount

                ' Row keys in column 0 are counted into termFrequency, and column 1 is shifted to
                ' a 0-based column index. The starting weight is column 2 in locked mode and 1 in
                ' unlocked mode, so unlocked weights start as plain occurrence.
                If AppState._isLocked Then
                    For _rowIndex = 0 To _table.Rows.Count - 1
                        termFrequency(CInt(_table.Rows(_rowIndex)(0))) += 1
                        columnIndex(_rowIndex) = CInt(_table.Rows(_rowIndex)(1) - 1)
                        weights(_rowIndex) = CDbl(_table.Rows(_rowIndex)(2))
                    Next
                Else
                    For _rowIndex = 0 To _table.Rows.Count - 1
                        termFrequency(CInt(_table.Rows(_rowIndex)(0))) += 1
                        columnIndex(_rowIndex) = CInt(_table.Rows(_rowIndex)(1) - 1)
                        weights(_rowIndex) = 1
                    Next
                End If

                ' rowStart holds running sums: row r covers entries rowStart(r) to rowStart(r + 1)
                ' − 1 and takes the count of key r + 1. Keys are therefore 1-based, and _table
                ' must be ordered by key. Keys 1, 1, 2, 3, 3, 3 with termLimit 3 give rowStart 0,
                ' 2, 3, 6; the last offset is set to totalRows.
                rowStart = New Integer(termLimit) {}
                rowStart(0) = 0
                For _rowIndex = 1 To termLimit - 1
                    If _rowIndex = 1 Then
                        rowStart(_rowIndex) = termFrequency(_rowIndex)
                    Else
                        rowStart(_rowIndex) = termFrequency(_rowIndex) + rowStart(_rowIndex - 1)
                    End If
                Next
                rowStart(termLimit) = totalRows

                ' termCounts(r) is the number of entries in row r. The example above gives 2, 1
                ' and 3.
                norms = New Single(termLimit) {}
                lastIndex = termLimit
                For _rowIndex = 0 To lastIndex - 1
                    termCounts(_rowIndex) = rowStart(_rowIndex + 1) - rowStart(_rowIndex)
                Next

                ' Each weight is multiplied by the log of documentCount over its row's entry
                ' count, and the squares are summed per row into norms, which are Single. With
                ' documentCount 100 and a row of 4 entries, the factor is Log(25), about 3.22. A
                ' row with documentCount entries gets Log(1) = 0.
                docTotal = documentCount
                Try
                    For _rowIndex = 0 To lastIndex - 1
                        For j = rowStart(_rowIndex) To rowStart(_rowIndex + 1) - 1
                            weights(j) = weights(j) * Math.Log(docTotal / termCounts(_rowIndex))
                            norms(_rowIndex) = CSng(norms(_rowIndex) + weights(j) ^ 2)
                        Next
                    Next

                    ' Dividing by the square root of the row's norm gives each row unit length:
                    ' weights 3 and 4 give norm 25 and become 0.6 and 0.8. A row whose weights are
                    ' all 0 gives 0 / 0 = NaN, and each such weight is set to 0.0005.
                    For _rowIndex = 0 To lastIndex - 1
                        For j = rowStart(_rowIndex) To rowStart(_rowIndex + 1) - 1
                            weights(j) = weights(j) / Math.Sqrt(norms(_rowIndex))
                            If Double.IsNaN(weights(j)) Then
                                weights(j) = 0.0005
                            End If
                        Next
                    Next
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

                ' The normalized weights are written back into column 2 of _table in entry order.
                ' The table is then saved under a fixed name, after that name is dropped and a
                ' statement runs, and _table is disposed; it is not read again in this method.
                For _rowIndex = 0 To _table.Rows.Count - 1
                    _table.Rows(_rowIndex)(2) = weights(_rowIndex)
                Next

                AppState.DropTable(StringTable2.GetString(858383904))
                AppState.ProbePath = StringTable2.GetString(858383920)
                AppState.ExecuteSql(AppState.ProbePath)
                weightsTableName = StringTable2.GetString(858383904)
                AppState.SaveTable(_table, weightsTableName)
                _table.Dispose()

                ' maxGroups is ClusterCount when that is above 10, and 10 otherwise. For
                ' ClusterCount 25, maxGroups is 25 and the three square arrays are 26 by 26.
                If AppState.ClusterCount > 10 Then
                    maxGroups = AppState.ClusterCount
                Else
                    maxGroups = 10
                End If

                ' Two statements run before the clustering call. assignments has one slot per
                ' document plus index 0, and WeightingMode is set to 3 before
                ' WeightCalculator.ComputeClusters is called.
                AppState.ProbePath = StringTable2.GetString(858384090)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858384009)
                AppState.ExecuteSql(AppState.ProbePath)

                assignments = New Integer(documentCount) {}
                AppState.WeightingMode = 3
                entryCount = totalRows
                pairCounts = New Integer(maxGroups, maxGroups) {}
                pairScores = New Double(maxGroups, maxGroups) {}
                centroids = New Double(maxGroups, maxGroups) {}

                ' The wait cursor is shown, and the stage labels turn white as each step is
                ' reached: GetFifthLabel before the clustering call, then GetSecondLabel and
                ' GetThirdLabel.
                Cursor.Current = Cursors.WaitCursor
                GetFifthLabel.ForeColor = Color.White
                ' ComputeClusters receives the matrix in row form (rowStart, columnIndex,
                ' weights), the counts and the three square arrays. AppState.ClusterResult is read
                ' right after the call.
                WeightCalculator.ComputeClusters(maxGroups, assignments, documentCount, termLimit, totalRows, rowStart, columnIndex, weights, pairCounts, pairScores, centroids)

                ' A ClusterResult of 1 or less shows a warning and closes the form. Otherwise
                ' ReadMode takes ClusterResult and ClusterCount becomes ClusterResult + 1: with
                ' ClusterResult 5, ClusterCount is 6, which also sets how many entries the three
                ' number lists below get.
                If AppState.ClusterResult <= 1 Then
                    MsgBox(StringTable2.GetString(858388862), MsgBoxStyle.Exclamation)
                    Close()
                Else
                    AppState.ReadMode = AppState.ClusterResult
                    AppState.ClusterCount = CShort(AppState.ClusterResult + 1)

                    Cursor.Current = Cursors.WaitCursor
                    GetSecondLabel.ForeColor = Color.White
                    GetSecondLabel.Refresh()

                    ' Locked mode drops a table, runs one statement and drops another table before
                    ' the report is built.
                    If AppState._isLocked Then
                        AppState.DropTable(StringTable2.GetString(858406747))
                        AppState.ProbePath = StringTable2.GetString(858382418)
                        AppState.ExecuteSql(AppState.ProbePath)
                        AppState.DropTable(StringTable2.GetString(858406782))
                    End If

                    Cursor.Current = Cursors.WaitCursor
                    GetThirdLabel.ForeColor = Color.White
                    GetThirdLabel.Refresh()

                    ' ClusterResult is replaced by the number of entries counted on a stored
                    ' query. reportId is a fixed prefix followed by that count without spaces, so
                    ' a count of 7 gives prefix & "7". The _filePaths(3) table is dropped, then
                    ' GenerateReport gets the mode, showReport, reportId and the new
                    ' ClusterResult.
                    AppState.ProbePath = StringTable2.GetString(858382587)
                    AppState.ProbeLength = 0
                    AppState.CountEntries(AppState.ProbePath, AppState.ProbeLength)
                    reportId = StringTable2.GetString(858392175) & Trim(Str(AppState.ProbeLength))
                    AppState.ClusterResult = CShort(AppState.ProbeLength)

                    AppState.DropTable(_filePaths(3))
                    showReport = True
                    GenerateReport(AppState._isLocked, showReport, reportId, AppState.ClusterResult)

                    ' The chart type list is emptied, then refilled from a stored query when the
                    ' tested table exists. Unlocked mode lists every row; locked mode leaves out
                    ' rows equal to the marker string. The text is set to the first row's value,
                    ' and an entry made from message 720 without its first three characters comes
                    ' last.
                    For _rowIndex = 1 To ChartTypeCombo.Items.Count
                        ChartTypeCombo.Items.RemoveAt(0)
                    Next

                    hasTable = 0
                    If AppState.TableExists(StringTable2.GetString(858425178)) Then
                        hasTable = 1
                    End If
                    UpdateControlState()

                    If hasTable = 1 Then
                        AppState.ProbePath = StringTable2.GetString(858382518)
                        clusterTable = AppState.GetTable(AppState.ProbePath)
                        rowCount = clusterTable.Rows.Count
                        If Not AppState._isLocked Then
                            ChartTypeCombo.Items.Clear()
                            _rowIndex = 0
                            For _rowIndex = 0 To rowCount - 1
                                ChartTypeCombo.Items.Add(clusterTable.Rows(_rowIndex)(0))
                                ChartTypeCombo.Text = CStr(clusterTable.Rows(0)(0))
                            Next
                        Else
                            _rowIndex = 0
                            For _rowIndex = 0 To rowCount - 1
                                If clusterTable.Rows(_rowIndex)(0) <> StringTable2.GetString(858392990) Then
                                    ChartTypeCombo.Items.Add(clusterTable.Rows(_rowIndex)(0))
                                    ChartTypeCombo.Text = CStr(clusterTable.Rows(0)(0))
                                End If
                            Next
                        End If
                        clusterTable.Dispose()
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
                    For _rowIndex = 1 To AppState.ClusterCount
                        ' Str gives items with a leading space, such as " 1". The lists hold the
                        ' values 1 to ClusterCount, set just above, as ChartForm.6 fills them.
                        GetTertiaryComboBox.Items.Add(Str(_rowIndex))
                        GetQuaternaryComboBox.Items.Add(Str(_rowIndex))
                        GetQuinaryComboBox.Items.Add(Str(_rowIndex))
                    Next
                    ' The tertiary and quinary lists get the same fixed default text, and the
                    ' quaternary list gets another.
                    GetTertiaryComboBox.Text = StringTable2.GetString(858406142)
                    GetQuaternaryComboBox.Text = StringTable2.GetString(858406086)
                    GetQuinaryComboBox.Text = StringTable2.GetString(858406142)

                    ' LegendCombo gets a single fixed entry, which is also selected.
                    LegendCombo.Items.Clear()
                    LegendCombo.Items.Add(StringTable2.GetString(858402430))
                    LegendCombo.Text = StringTable2.GetString(858402430)

                    ' The situation list gets messages 266, 672 and 1248, plus 1223 only when the
                    ' tested table exists. Each mode then adds its own extra entries below,
                    ' depending on a count.
                    CB_UPDATER_Situation.Items.Clear()
                    CB_UPDATER_Situation.Items.Add(AppState.Messages(266))
                    If hasTable = 1 Then
                        CB_UPDATER_Situation.Items.Add(AppState.Messages(1223))
                    End If
                    CB_UPDATER_Situation.Items.Add(AppState.Messages(672))
                    CB_UPDATER_Situation.Items.Add(AppState.Messages(1248))

                    Cursor.Current = Cursors.Default

                    ' Unlocked ending: the situation choice is set, the result controls become
                    ' usable, the stage labels are hidden and the summary message is shown.
                    If Not AppState._isLocked Then
                        CB_UPDATER_Situation.Text = AppState.Messages(266)
                        AppState.ProbePath = StringTable2.GetString(858506473)
                        AppState.ProbeLength = 0
                        AppState.CountRecords(AppState.ProbePath, AppState.ProbeLength)
                        rowCount = CInt(AppState.ProbeLength)
                        ' The extra view is offered only when there are at most 3000 records and
                        ' ekz(1) does not hold the value tested here.
                        If rowCount <= 3000 And AppState.ekz(1) <> StringTable2.GetString(858377767) Then
                            CB_UPDATER_Situation.Items.Add(AppState.Messages(308))
                        End If
                        ' ExitButton is enabled only for at most 100000 records and only when
                        ' ekz(1) differs from the tested string. Both tests must pass, so 100001
                        ' records keep it disabled.
                        If rowCount <= 100000 And AppState.ekz(1) <> StringTable2.GetString(858377767) Then
                            ExitButton.Enabled = True
                        Else
                            ExitButton.Enabled = False
                        End If

                        ' RotateButton, ResizeButton and ZoomButton are enabled, and the stage
                        ' labels are hidden now that the steps they mark are done.
                        ResizeButton.Enabled = True
                        RotateButton.Enabled = True
                        ZoomButton.Enabled = True

                        GetFirstLabel.Visible = False
                        GetFifthLabel.Visible = False
                        GetSecondLabel.Visible = False
                        GetThirdLabel.Visible = False
                        GetFourthLabel.Visible = False

                        ' These controls are shown together once results exist. The locked ending
                        ' shows the same set except ExitButton and RunButton.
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

                        ' totalWords, the base of the percentage in the summary, comes from one of
                        ' two queries depending on ekz(1). keptWords is the count of a third
                        ' query.
                        If AppState.ekz(1) = StringTable2.GetString(858377767) Then
                            AppState.ProbePath = StringTable2.GetString(858425603)
                            AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                            totalWords = CInt(AppState.ProbeLength)
                        Else
                            AppState.ProbePath = StringTable2.GetString(858506473)
                            AppState.ProbeLength = 0
                            AppState.CountRecords(AppState.ProbePath, AppState.ProbeLength)
                            totalWords = CInt(AppState.ProbeLength)
                        End If

                        AppState.ProbePath = StringTable2.GetString(858383214)
                        AppState.ProbeLength = 0
                        AppState.CountRecords(AppState.ProbePath, AppState.ProbeLength)
                        keptWords = CInt(AppState.ProbeLength)

                        ' The progress window closes before LoadGrid fills the grid, and the three
                        ' chart controls are hidden after that.
                        My.Forms.MainForm2.Close()
                        LoadGrid()
                        CType(GraphMenu, Control).Visible = False
                        CType(GetChartControl, Control).Visible = False
                        CType(MainGraph, Control).Visible = False

                        resultClusters = AppState.ClusterResult
                        ' The summary joins keptWords, their share of totalWords in percent,
                        ' totalWords, ClusterCount and the recounted ClusterResult: 1200 kept out
                        ' of 4800 gives 25. The percentage goes through Format with a stored
                        ' pattern, then CDbl and Str, so it shows with a leading space.
                        MsgBox(AppState.Messages(1603) & StringTable2.GetString(858405921) & Str(keptWords) &
                               StringTable2.GetString(858383194) &
                               Str(CDbl(Format(keptWords / totalWords * 100, StringTable2.GetString(858383142)))) &
                               StringTable2.GetString(858383154) & AppState.Messages(1604) & StringTable2.GetString(858405921) &
                               Str(totalWords) & StringTable2.GetString(858383161) & AppState.Messages(1605) &
                               StringTable2.GetString(858383108) & Str(AppState.ClusterCount) & StringTable2.GetString(858397869) &
                               AppState.Messages(1606) & StringTable2.GetString(858396798) & AppState.Messages(1607) &
                               StringTable2.GetString(858383121) & Str(resultClusters) & StringTable2.GetString(858447982) &
                               AppState.Messages(1606) & StringTable2.GetString(858396798) & AppState.Messages(1608) &
                               StringTable2.GetString(858396798) & AppState.Messages(1609),
                               MsgBoxStyle.Information, AppState.Messages(1610))

                        ' ExitButton is tested again, now with totalWords in place of the record
                        ' count used above. This later test sets its final state.
                        If totalWords <= 100000 And AppState.ekz(1) <> StringTable2.GetString(858377767) Then
                            ExitButton.Enabled = True
                        Else
                            ExitButton.Enabled = False
                        End If
                    Else
                        ' Locked ending: the situation list gets message 1360 only when the
                        ' counted rows are at most 3000, and message 266 is selected.
                        AppState.ProbePath = StringTable2.GetString(858377782)
                        AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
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
                        BrowseButton.Visible = True

                        ' totalWords and keptWords for the locked summary come from two record
                        ' counts. resultClusters keeps ClusterResult as it stands after the
                        ' report.
                        AppState.ProbePath = StringTable2.GetString(858489933)
                        AppState.ProbeLength = 0
                        AppState.CountRecords(AppState.ProbePath, AppState.ProbeLength)
                        totalWords = CInt(AppState.ProbeLength)

                        AppState.ProbePath = StringTable2.GetString(858383214)
                        AppState.ProbeLength = 0
                        AppState.CountRecords(AppState.ProbePath, AppState.ProbeLength)
                        keptWords = CInt(AppState.ProbeLength)

                        resultClusters = AppState.ClusterResult
                        My.Forms.MainForm2.Close()
                        LoadGrid()

                        ' Same summary layout as the unlocked ending, with a different opening
                        ' message and caption.
                        MsgBox(AppState.Messages(1587) & StringTable2.GetString(858405921) & Str(keptWords) &
                               StringTable2.GetString(858383194) &
                               Str(CDbl(Format(keptWords / totalWords * 100, StringTable2.GetString(858383142)))) &
                               StringTable2.GetString(858383154) & AppState.Messages(1604) & StringTable2.GetString(858405921) &
                               Str(totalWords) & StringTable2.GetString(858383161) & AppState.Messages(1605) &
                               StringTable2.GetString(858383108) & Str(AppState.ClusterCount) & StringTable2.GetString(858397869) &
                               AppState.Messages(1606) & StringTable2.GetString(858396798) & AppState.Messages(1607) &
                               StringTable2.GetString(858383121) & Str(resultClusters) & StringTable2.GetString(858447982) &
                               AppState.Messages(1606) & StringTable2.GetString(858396798) & AppState.Messages(1608) &
                               StringTable2.GetString(858396798) & AppState.Messages(1609),
                               MsgBoxStyle.Information, AppState.Messages(1612))

                        ' AboutButton is shown. With at most 3000 kept words, it is enabled and
                        ' shown only when ekz(13) equals the tested string, and hidden otherwise.
                        ' Above 3000 it stays visible with the disabled state set earlier in this
                        ' method.
                        AboutButton.Visible = True
                        If keptWords <= 3000 Then
                            If AppState.ekz(13) = StringTable2.GetString(858391784) Then
                                AboutButton.Enabled = True
                                AboutButton.Visible = True
                            Else
                                AboutButton.Enabled = False
                                AboutButton.Visible = False
                            End If
                        End If
                    End If

                    ' GraphControl is hidden and shown again, so its visibility changes even when
                    ' it was already visible. This happens before the cursor resets and the window
                    ' switch runs.
                    CType(GraphControl, Control).Visible = False
                    CType(GraphControl, Control).Visible = True
                    Cursor.Current = Cursors.Default

                    ' Same window switch as the early exit above: MainForm8 is minimized and taken
                    ' off the taskbar, this form is maximized and shown, and WindowReady is False
                    ' during the change. BrowseButton is enabled only after this.
                    AppState.WindowReady = False
                    My.Forms.MainForm8.WindowState = FormWindowState.Minimized
                    My.Forms.MainForm8.ShowInTaskbar = False
                    WindowState = FormWindowState.Maximized
                    ShowInTaskbar = True
                    Me.Visible = True
                    AppState.WindowReady = True

                    BrowseButton.Enabled = True

                    ' A registry value below 1 makes ApplySettings run with this form as sender.
                    ' Val of a missing value gives 0, so ApplySettings also runs when the value
                    ' has never been written.
                    registryValue = CStr(My.Computer.Registry.GetValue(StringTable2.GetString(858265822), StringTable2.GetString(858383132), Nothing))
                    If Val(registryValue) < 1 Then
                        ApplySettings(Me, New EventArgs())
                    End If
                End If
            End If
        End If
    End Sub

End Class
