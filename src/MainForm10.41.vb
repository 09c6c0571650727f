' Event handlers on the main form turn user choices into modal dialogs, grid loads and report
' builds, and they pass state to each other only through shared AppState fields. The choices come
' from a language combo commit, four radio buttons, a toolbar toggle and a type combo.
' AppState.ShowForm acts as a re-entry gate: HandleSearchClick, ProcessRequest and HandleMenuClick
' return at once while it is False. Each radio handler prepares ekz slots and CanRun, then calls
' ProcessRequest, which acts on whichever radio is checked and returns unless CanRun is True.
' ReadMode carries a dialog's outcome to later code: 3 ends a flow early, and 1111 is a one-shot
' marker for HandleMenuClick.
Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class MainForm10
    Inherits Form

    ''' <summary>
    ''' Stores value into target through the reference and returns that same value, so an assignment
    ''' can be used inside a larger expression.
    ''' </summary>
    Private Shared Function AssignAndReturn(Of T)(ByRef target As T, ByVal value As T) As T
        target = value
        Return value
    End Function

    Private Sub HandlePreviewKeyDown(ByVal sender As Object, ByVal e As PreviewKeyDownEventArgs)
    End Sub

    Private Sub HandleIdleEvent(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    ''' <summary>
    ''' Compares the committed combo text, ignoring case, first with ButtonCaption and then with
    ''' Messages(499), and takes the first branch that matches. Any other text shows the summary
    ''' document.
    ''' </summary>
    Private Sub HandleSearchClick(ByVal sender As Object, ByVal e As EventArgs) Handles LanguageComboBox.SelectionChangeCommitted
        Dim Form As GalleFen.FormTabTables
        Dim Msg As String

        If Not AppState.ShowForm Then
            Exit Sub
        End If

        ' _chartType and ekz(12) are set before the stop check below, so they change even when the
        ' search goes no further.
        _chartType = 4
        AppState.ekz(12) = StringTable2.GetText(858448833)

        ' Both conditions must hold to stop the search: ekz(1) matches the text and ekz(2)
        ' is empty.
        If AppState.ekz(1) = StringTable2.GetText(858425651) And AppState.ekz(2) = String.Empty Then
            Exit Sub
        End If

        ' ButtonCaption is tested first, so if it ever equals Messages(499), the statistics grid
        ' is loaded and the dialog branch is never reached.
        If UCase(LanguageComboBox.Text) = UCase(ButtonCaption) Then
            LoadStatisticsGrid()
        Else
            If UCase(LanguageComboBox.Text) = UCase(AppState.Messages(499)) Then

                Msg = StringTable2.GetText(858434366)
                ' The dialog opens only when this file exists. Otherwise the method returns with
                ' ekz(12) still holding the value set above.
                If Not AppState.FileExists(Msg) Then
                    Exit Sub
                End If

                ' ShowForm stays False while the dialog is open, so HandleSearchClick,
                ' ProcessRequest and HandleMenuClick return at once if raised during it. It is set
                ' back to True afterwards.
                AppState.ShowForm = False
                Form = New GalleFen.FormTabTables()
                Form.ShowDialog()
                AppState.ShowForm = True
                ' StartMode and ekz(12) are written only after the dialog closes, so the dialog
                ' sees their earlier values.
                AppState.StartMode = 9
                AppState.ekz(12) = String.Empty
                ' HandleMenuClick uses 1111 as a one-shot marker. The next menu pass resets it to
                ' 0 and skips hiding PrimaryChart that one time.
                AppState.ReadMode = 1111
            Else
                ShowSummaryDocument()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Height 60 is the expanded state that TogglePanel detects. The window is maximised and laid
    ''' out again before the file text is loaded into the now multiline search box.
    ''' </summary>
    Private Sub ExpandPanel(ByVal sender As Object, ByVal e As EventArgs)
        ToolStripOpenButton.Height = 60
        ToolStripOpenButton.Visible = True
        WindowState = FormWindowState.Maximized
        ' HandleFormResize is called directly so the layout uses the new button height and window
        ' state at once.
        HandleFormResize(Me, New EventArgs())
        SearchTextBox.TextBox.Multiline = True
        Dim FileName, FileText As String
        SearchTextBox.TextBox.Location = New Point(SearchTextBox.TextBox.Location.X, 0)
        FileName = StringTable2.GetText(858418190)
        FileText = String.Empty
        ' FileText starts empty. The box then shows, in upper case, whatever ReadWriteTextFile
        ' leaves in it.
        AppState.ReadWriteTextFile(FileName, FileText, AppState.CurrentLabel)
        SearchTextBox.TextBox.Text = UCase(FileText)
    End Sub

    ''' <summary>
    ''' Height 20 puts the panel below TogglePanel's threshold of 30, so the next toggle expands it
    ''' again.
    ''' </summary>
    Private Sub CollapsePanel(ByVal sender As Object, ByVal e As EventArgs)
        ToolStripOpenButton.Height = 20
        SearchTextBox.TextBox.Text = String.Empty
        ToolStripOpenButton.Visible = False
        HandleFormResize(Me, New EventArgs())
    End Sub

    Private Sub TogglePanel(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripSaveButton.Click
        ' The threshold 30 lies between the two heights: 20 leads to expanding and 60 to
        ' collapsing. The image set afterwards shows the action the next click will take.
        If ToolStripOpenButton.Height < 30 Then
            ExpandPanel(Me, New EventArgs())
            ToolStripSaveButton.Image = ImageResources.CollapseIcon()
        Else
            CollapsePanel(Me, New EventArgs())
            ToolStripSaveButton.Image = ImageResources.ExpandIcon()
        End If
    End Sub

    ''' <summary>
    ''' OptionsDialog2 runs first, and its result is read from ReadMode: 3 returns at once, 2 builds
    ''' and shows the two-column table, and any other value does nothing more.
    ''' </summary>
    Private Sub ShowTableReport(ByVal sender As Object, ByVal e As EventArgs)
        Dim Form As New OptionsDialog2()
        Form.ShowDialog()
        Dim ViewXLS As DataView
        Dim DSTR As DataTable
        Dim Query, FilePath As String
        Dim SourceTable, XLStbl As DataTable
        Dim CopyRow As DataRow
        Dim OutPath As String

        If AppState.ReadMode = 3 Then
            Exit Sub
        End If

        AppState.ekz(1) = AppState.ekz(1)

        If AppState.ReadMode = 2 Then
            AppState.ekz(1) = AppState.ekz(1)
            AppState.AnalysisCaption = StringTable2.GetText(858457331) & UCase(AppState.ProfileName) & StringTable2.GetText(858520464) & Trim(AppState.ekz(19))
            OutPath = StringTable2.GetText(858431883)
            AppState.DropTable(OutPath)
            AppState.ProbePath = StringTable2.GetText(858520146)
            AppState.InitializeFile(AppState.ProbePath)

            ' DSTR gets two named columns. The loop below fills them by position from columns 0
            ' and 1 of each sorted source row.
            DSTR = New DataTable()
            DSTR.Columns.Add(StringTable2.GetText(858444171))
            DSTR.Columns.Add(StringTable2.GetText(858456542))

            Query = Trim(AppState.ekz(19))
            ' The trimmed ekz(19) is placed between two fixed texts to form the query. The same
            ' trimmed value ends the AnalysisCaption above.
            AppState.ProbePath = StringTable2.GetText(858520305) & Query & StringTable2.GetText(858520219)
            SourceTable = AppState.QueryTable(AppState.ProbePath)
            ViewXLS = New DataView(SourceTable)
            ' Sorting goes through a DataView and ToTable, so rows are copied in sorted order
            ' while SourceTable keeps its own order.
            ViewXLS.Sort = StringTable2.GetText(858520950)
            XLStbl = ViewXLS.ToTable()

            ' Each sorted row gives one DSTR row: 5 source rows give 5 output rows. With no rows,
            ' the loop is skipped and an empty two-column table is exported.
            For _rowIndex = 0 To XLStbl.Rows.Count - 1
                CopyRow = DSTR.NewRow()
                CopyRow(StringTable2.GetText(858444171)) = XLStbl.Rows(_rowIndex)(0)
                CopyRow(StringTable2.GetText(858456542)) = XLStbl.Rows(_rowIndex)(1)
                DSTR.Rows.Add(CopyRow)
            Next

            ' The export target is the same text dropped earlier as OutPath, so the table is
            ' rebuilt from scratch on each run.
            FilePath = StringTable2.GetText(858431883)
            AppState.ExportTableToFile(DSTR, FilePath)

            ' The grid form is shown modally with GridMode 8. After it closes, GridMode, GridRow
            ' and GridColumn go back to 0 for later grid opens.
            AppState.GridMode = 8
            FormHost.GetForms().GetGridForm().ShowDialog()
            AppState.GridMode = 0
            AppState.GridRow = 0
            AppState.GridColumn = 0
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on both checking and unchecking, so each radio handler acts only when
    ''' its radio becomes checked.
    ''' </summary>
    Private Sub OnFilterOneChecked(ByVal sender As Object, ByVal e As EventArgs) Handles GetFourthRadio.CheckedChanged
        If GetFourthRadio.Checked Then
            ProcessRequest()
        End If
    End Sub

    ''' <summary>
    ''' CanRun is set True before the call because ProcessRequest returns early while it is False.
    ''' The unit text is copied into ekz(39) for the later report.
    ''' </summary>
    Private Sub OnFilterTwoChecked(ByVal sender As Object, ByVal e As EventArgs) Handles GetThirdRadio.CheckedChanged
        If GetThirdRadio.Checked Then
            AppState.CanRun = True
            AppState.ekz(0) = String.Empty
            AppState.ekz(42) = String.Empty
            AppState.ekz(39) = UnitComboBox.Text
            ProcessRequest()
        End If
    End Sub

    ''' <summary>
    ''' When the required file is missing, the user must confirm before the run goes ahead.
    ''' Declining unchecks the radio, which raises CheckedChanged again, but that call does nothing
    ''' because Checked is now False.
    ''' </summary>
    Private Sub ConfirmAndRun(ByVal sender As Object, ByVal e As EventArgs) Handles GetSecondRadio.CheckedChanged
        Dim Msg As String
        Dim Answer As Short
        Dim FilePath As String

        If GetSecondRadio.Checked Then
            FilePath = StringTable2.GetText(858434198)
            If Not AppState.FileExists(FilePath) Then
                Msg = StringTable2.GetText(858520903)
                Msg &= StringTable2.GetText(858520881)
                Msg &= StringTable2.GetText(858521066)
                Msg &= StringTable2.GetText(858521000)
                ' DefaultButton2 makes No the default, so pressing Enter declines the run.
                Answer = MsgBox(Msg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2)
                If Answer = MsgBoxResult.Yes Then
                    ProcessRequest()
                Else
                    GetSecondRadio.Checked = False
                End If
            Else
                ProcessRequest()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the same fields as OnFilterTwoChecked in a different order. None of them is read before
    ''' ProcessRequest runs, so the order has no effect.
    ''' </summary>
    Private Sub OnFilterThreeChecked(ByVal sender As Object, ByVal e As EventArgs) Handles GetFirstRadio.CheckedChanged
        If GetFirstRadio.Checked Then
            AppState.ekz(42) = String.Empty
            AppState.ekz(0) = String.Empty
            AppState.ekz(39) = UnitComboBox.Text
            AppState.CanRun = True
            ProcessRequest()
        End If
    End Sub

    ''' <summary>
    ''' Checks the radios in a fixed order (fourth, third, second, first) and runs only the first
    ''' checked one. The default cursor at the end is reached by every path except the first-radio
    ''' branch, which resets the cursor itself before exiting.
    ''' </summary>
    Private Sub ProcessRequest()
        Dim RqaForm, RqaForm2 As GalleFen.FormRQA
        Dim Dialog As SelectionDialog
        Dim FilePath As String

        If Not AppState.ShowForm Then
            Exit Sub
        End If
        If Not AppState.CanRun Then
            Exit Sub
        End If

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        If GetFourthRadio.Checked Then
            ' The view reloads only when ekz(35) changes, so repeated selection of the same
            ' option does nothing.
            If AppState.ekz(35) <> StringTable2.GetText(858424489) Then
                AppState.ekz(35) = StringTable2.GetText(858424489)
                AppState.ViewMode = 5
                AppState.ReportType = 5
                ' HandleFormLoad is called with Nothing arguments to rebuild the form for ViewMode
                ' and ReportType 5 before the results grid is filled.
                HandleFormLoad(Nothing, Nothing)
                FillResultsGrid()
            End If
        ElseIf GetThirdRadio.Checked Then
            FilePath = StringTable2.GetText(858425307)
            ' Without this file the branch does nothing, and the cursor is reset at the end.
            If AppState.FileExists(FilePath) Then
                ReportBuilder.BuildReport()
                AppState.CanRun = True
                If UnitComboBox.Text <> String.Empty Then
                    AppState.ekz(39) = UnitComboBox.Text
                Else
                    AppState.ekz(39) = String.Empty
                End If
                GetThirdRadio.Checked = True
                RqaForm = New GalleFen.FormRQA()
                RqaForm.ShowDialog()
                RqaForm.Dispose()
                ' Unchecking lets the same radio be chosen again. The CheckedChanged it raises is
                ' ignored because Checked is False.
                GetThirdRadio.Checked = False
            End If
        ElseIf GetSecondRadio.Checked Then
            ' Counters and modes are zeroed before BuildLabelTable. If the build leaves LabelCount
            ' below 1, it is forced to 3: a result of 0 becomes 3, while 5 stays 5.
            AppState.ekz(35) = StringTable2.GetText(858425294)
            AppState.ShowResults = False
            AppState.StartMode = 0
            AppState.AnalysisType = 3
            AppState.FilterIndex = 0
            AppState.PageIndex = 0
            AppState.ReadMode = 0
            AppState.LabelCount = 0
            DataImportModule.BuildLabelTable()
            If AppState.LabelCount < 1 Then
                AppState.LabelCount = 3
            End If
            AppState.ViewMode = 3
            AppState.ReportType = 3
            ' ReportShown is cleared before the import runs. The view is then refreshed, reloaded
            ' and resized in that order.
            ReportShown = False
            DataImportModule.RunWithProgress()
            RefreshView()
            HandleFormLoad(Nothing, Nothing)
            HandleFormResize(Nothing, Nothing)
        ElseIf GetFirstRadio.Checked Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' CanRun stays False while SelectionDialog is open, and every way out of this branch
            ' sets it back to True.
            AppState.CanRun = False
            AppState.SelectionDone = False
            Dialog = New SelectionDialog()
            Dialog.ShowDialog(Me)
            Dialog.Dispose()
            ' ReadMode 3 from the dialog cancels the branch: the radio is unchecked and no
            ' similarity or RQA step runs.
            If AppState.ReadMode = 3 Then
                AppState.CanRun = True
                GetFirstRadio.Checked = False
                System.Windows.Forms.Cursor.Current = Cursors.Default
                Exit Sub
            End If
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            AppState.UsePairMode = False
            ' ReadMode 1 selects cosine similarity with UsePairMode False, and any other value
            ' selects pair similarity with UsePairMode True. Each computation runs only when its
            ' output file is missing, so earlier results are reused until ResetState drops them.
            If AppState.ReadMode = 1 Then
                AppState.UsePairMode = False
                FilePath = StringTable2.GetText(858391798)
                If Not AppState.FileExists(FilePath) Then
                    DataImportModule.ComputeCosinePairSimilarity()
                End If
            Else
                AppState.UsePairMode = True
                FilePath = StringTable2.GetText(858520971)
                If Not AppState.FileExists(FilePath) Then
                    DataImportModule.ComputePairSimilarity()
                End If
            End If
            If UnitComboBox.Text <> String.Empty Then
                AppState.ekz(39) = UnitComboBox.Text
            Else
                AppState.ekz(39) = String.Empty
            End If
            RqaForm2 = New GalleFen.FormRQA()
            RqaForm2.ShowDialog()
            RqaForm2.Dispose()
            AppState.CanRun = True
            ' UsePairMode stays set while FormRQA is open and is cleared only after it closes.
            AppState.UsePairMode = False
            GetFirstRadio.Checked = False
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Exit Sub
        End If

        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Drops each table in a fixed list. The list includes the files tested by ConfirmAndRun, by
    ''' the third-radio branch and by both similarity steps, so those prompts and computations
    ''' happen again on next use.
    ''' </summary>
    Private Sub ResetState()
        Dim SourcePath, TargetPath As String
        Dim FileName As String = StringTable2.GetText(858502610)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858447229)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858415223)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858428997)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858434198)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858434236)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858434880)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858426062)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858425307)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858435068)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858482952)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858520991)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858520685)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858520701)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858429116)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858406747)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858434219)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858434843)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858520971)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858391798)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858434267)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858406908)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858433857)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858429882)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858433836)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858520659)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858520618)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858488372)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858520579)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858520603)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858434926)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858520819)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858520768)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858520792)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858520744)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858520760)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858520718)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858521444)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858521411)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858521434)
        AppState.DropTable(FileName)
        FileName = StringTable2.GetText(858521384)
        AppState.DropTable(FileName)

        Dim TempPath As String
        ' Clears the 43 slots ekz(20) through ekz(62). The loop uses the shared _rowIndex
        ' field.
        For _rowIndex = 20 To 62
            AppState.ekz(_rowIndex) = String.Empty
        Next

        AppState.CanRun = False
        AppState.UsePairMode = False
        AppState.SelectionDone = False
        AppState.ekz(39) = String.Empty

        ' When this file exists, the table from 858435355 is dropped and set up again from another
        ' path, and then the file itself is dropped. This block therefore runs once until the file
        ' reappears.
        FileName = StringTable2.GetText(858435387)
        If AppState.FileExists(FileName) Then
            TempPath = StringTable2.GetText(858435355)
            AppState.DropTable(TempPath)
            AppState.ProbePath = StringTable2.GetText(858435569)
            AppState.InitializeFile(AppState.ProbePath)
            TempPath = StringTable2.GetText(858435387)
            AppState.DropTable(TempPath)
        End If

        ' Runs after the block above, so it compares the newly set-up table. If CompareFiles
        ' returns True, the table is dropped and set up again from a different path.
        SourcePath = StringTable2.GetText(858435355)
        TargetPath = StringTable2.GetText(858392344)
        If AppState.CompareFiles(SourcePath, TargetPath) Then
            TempPath = StringTable2.GetText(858435355)
            AppState.DropTable(TempPath)
            AppState.ProbePath = StringTable2.GetText(858521346)
            AppState.InitializeFile(AppState.ProbePath)
        End If
    End Sub

    ''' <summary>
    ''' ViewMode 3 matches TypeComboBox text against _labels entries. Any other mode matches it
    ''' against message and fixed texts in the Select Case below.
    ''' </summary>
    Private Sub HandleMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim Flag As Short
        Dim Form As InputForm
        Dim SavedPath, HeaderText, FilePath As String

        If Not AppState.ShowForm Then
            Exit Sub
        End If

        If AppState.ViewMode = 3 Then
            ' Any choice other than _labels(1) makes RecordsGrid fill the form and hides
            ' PreviewBrowser before the matching action runs.
            If TypeComboBox.Text <> _labels(1) Then
                RecordsGrid.Dock = DockStyle.Fill
                PreviewBrowser.Visible = False
            End If

            If TypeComboBox.Text = _labels(1) Then
                HandleProceed(Me, New EventArgs())
            ElseIf TypeComboBox.Text = _labels(2) Then
                LoadAndHighlightRows()
            ElseIf TypeComboBox.Text = _labels(13) Then
                ShowReportDocument()
                If AppState.CanRun Then
                    ' The grid takes the combined height of the layout and status panels, for
                    ' example 400 + 30 = 430, but only when CanRun is True after the report.
                    RecordsGrid.Height = MainLayout.Height + StatusPanel.Height
                    RecordsGrid.Visible = True
                    RecordsGrid.Refresh()
                End If
            ElseIf TypeComboBox.Text = _labels(16) Then
                RefreshResultsGrid()
            End If

            If AppState.ReadMode = 1111 Then
                AppState.ReadMode = 0
            Else
                PrimaryChart.Visible = False
                SpacerPanel.Visible = True
            End If
        Else
            If Not AppState.ShowForm Then
                Exit Sub
            End If

            AppState.Tokens(1) = StringTable2.GetText(858401974)

            ' A UnitIndex outside 1 to 4 leaves StatusText as it was, and the Case StatusText arm
            ' below still compares against that value.
            Select Case AppState.UnitIndex
                Case 1
                    StatusText = StringTable2.GetText(858424501)
                Case 2
                    StatusText = StringTable2.GetText(858424466)
                Case 3
                    StatusText = StringTable2.GetText(858425189)
                Case 4
                    StatusText = StringTable2.GetText(858425154)
            End Select

            ' Case values are computed at run time and tested in order, so the first match wins.
            ' If StatusText equals RemoveButton.Text, for example, the remove arm runs.
            Select Case TypeComboBox.Text
                Case AppState.Messages(1009) & StringTable2.GetText(858426080)
                    ShowTabTables()
                    MoveUpButton.Enabled = False

                Case AppState.Messages(1654)
                    CheckSelectionAndShowDialog()

                Case AppState.Messages(315)
                    ExportReport3()

                Case RemoveButton.Text
                    ' Flag becomes 1 only when the file exists. Both paths style the grid; then
                    ' either ShowResults is set, or report 4 is exported and FilterComboBox is
                    ' reset.
                    Flag = 0
                    FilePath = StringTable2.GetText(858429068)
                    If AppState.FileExists(FilePath) Then
                        Flag = 1
                    End If
                    If Flag <> 1 Then
                        StyleGrid()
                        AppState.ShowResults = True
                    Else
                        StyleGrid()
                        ExportReport4()
                        FilterComboBox.Text = AppState.Messages(1009)
                    End If

                Case StringTable2.GetText(858426093)
                    LoadSummaryGrid()
                    AppState.ShowResults = True

                Case StatusText
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    ' SavedPath is put back only when the dialog empties ekz(2) and the grid's
                    ' first header equals the given text.
                    SavedPath = AppState.ekz(2)
                    HeaderText = String.Empty
                    If AppState.ekz(2) <> String.Empty Then
                        ' The header is read only when ekz(2) is non-empty and the grid is
                        ' visible.
                        If RecordsGrid.Visible Then
                            HeaderText = RecordsGrid.Columns(0).HeaderText.ToString()
                        End If
                    End If
                    Form = New InputForm()
                    Form.ShowDialog()
                    ' After the dialog, an empty ekz(2) resets ReadMode to 0, while a non-empty
                    ' one hides results and builds the row-numbered grid.
                    If AppState.ekz(2) = String.Empty Then
                        If HeaderText = StringTable2.GetText(858474244) Then
                            AppState.ekz(2) = SavedPath
                        End If
                        AppState.ReadMode = 0
                    Else
                        AppState.ShowResults = False
                        BuildRowNumberedGrid()
                    End If

                Case AppState.Messages(672) & StringTable2.GetText(858426048) & AppState.Messages(1427)
                    LoadGrid()
                    AppState.ShowResults = False

                Case StringTable2.GetText(858425125)
                    ' The refresh handler is called directly with Nothing for both arguments.
                    OnRefreshClick2(Nothing, Nothing)
            End Select
        End If
    End Sub
End Class
