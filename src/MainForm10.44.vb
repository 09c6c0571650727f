' Turns a choice in the gallery panel into one of the form's actions, and marks the first gallery
' item as selected once the form is shown. The selection handler reads two shared settings: when
' AppState.erj is set it uses one fixed list of dialogs and views, and otherwise AppState.emn
' picks a per-mode list keyed by the item's index. Many branches write text into a combo box and
' then call that combo's handler directly, with the combo as sender, so the handler runs as if the
' user had chosen that text. Branches that open modal forms change bolSmallWindowsEvents or
' AppState.MainFormActive around the dialog.
Imports Nevron.UI.WinForm.Controls

Partial Friend NotInheritable Class MainForm10
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The action depends first on AppState.erj, then on the mode in AppState.emn (1 to 5),
    ''' and then on the index of the selected item. A mode outside 1 to 5 does nothing but reset the
    ''' cursor.
    ''' </summary>
    Private Sub HandleGalleryItemSelection(ByVal e As Object, ByVal as1 As NGalleryItemSelectionChangedEventArgs) Handles GalleryPanel.SelectionChanged
        ' The wait cursor is set before any branch runs and is set back to the default after the
        ' branches finish.
        Cursor.Current = Cursors.WaitCursor
        ' Only a Select change is acted on; any other change value skips every branch and goes
        ' straight to the cursor reset.
        If as1.Change = GalleryItemSelectionChange.Select Then

            ' When AppState.erj is set, this block handles every index and then returns, so the
            ' per-mode branches below run only while it is False.
            If AppState.erj Then
                ' The item's Index is its position in the gallery, and each ElseIf below maps one
                ' position to one action.
                If as1.Item.Index = 0 Then
                    ' Impostazioni - Informazioni generali - HEATMAP
                    bolSmallWindowsEvents = False
                    ' ShowDialog blocks until the heat map form closes, so the radio change and
                    ' the second clearing of bolSmallWindowsEvents run only after the user leaves
                    ' it.
                    Dim aa As New frmHeatMap
                    aa.ShowDialog()
                    GetFifthRadio.Checked = False
                    bolSmallWindowsEvents = False

                ElseIf as1.Item.Index = 1 Then
                    ' RemoveButton's caption is copied into TypeComboBox before HandleMenuClick
                    ' runs, so the handler reads that caption as the current choice.
                    TypeComboBox.Text = RemoveButton.Text
                    HandleMenuClick(TypeComboBox, New EventArgs)

                ElseIf as1.Item.Index = 2 Then
                    ' TableReportButton's click handler is reused by passing the button as sender
                    ' with empty EventArgs.
                    ShowTableReport(TableReportButton, New EventArgs)

                ElseIf as1.Item.Index = 3 Then
                    ' Impostazioni - Informazioni generali - PEGO 3D
                    AppState.erj = True
                    ' ekz(39) takes the current UnitComboBox text before frmPego3d is created and
                    ' shown.
                    ekz(39) = UnitComboBox.Text
                    bolSmallWindowsEvents = False
                    Dim frm As New frmPego3d
                    frm.ShowDialog()
                    ' After the 3D dialog closes GetFourthRadio is checked, while the heat map
                    ' branch unchecks GetFifthRadio instead.
                    GetFourthRadio.Checked = True
                    bolSmallWindowsEvents = False

                ElseIf as1.Item.Index = 4 Then
                    ' The records grid is hidden and the spacer panel shown after BuildChart runs,
                    ' and the method returns at once.
                    BuildChart()
                    RecordsGrid.Visible = False
                    SpacerPanel.Visible = True
                    Exit Sub

                ElseIf as1.Item.Index = 5 Then
                    CloudLabelCheck.Checked = True

                ElseIf as1.Item.Index = 6 Then
                    ThemeComboBox.Text = Messages(1309)
                    ThemeComboBox.Focus()

                ElseIf as1.Item.Index = 7 Then
                    OnRefreshClick2(SaveButton, New EventArgs)

                ElseIf as1.Item.Index = 8 Then
                    ' AppState.emn is still tested inside this block: in mode 5 this index only
                    ' shows the xTrad(1074) message and returns before the graph is built.
                    If AppState.emn = 5 Then
                        MsgBox(xTrad(1074))
                        Exit Sub
                    End If
                    ' The registry check, the clearing of bolScarUse and BuildGraph run in this
                    ' order; mode 3 index 2 uses the same three steps.
                    CheckTrialRegistry(xTrad(1075))
                    bolScarUse = False
                    BuildGraph()

                ElseIf as1.Item.Index = 9 Then
                    ShowTabTables()

                End If
                Exit Sub
            End If

            ' The modes form one ElseIf chain, so a selection runs the list of at most one mode.
            If AppState.emn = 1 Then
                If as1.Item.Index = 0 Then
                    ' _chartType is set before each chart action: index 0 uses 2, index 2 uses 1,
                    ' and indexes 1, 5 and 7 use 4.
                    _chartType = 2
                    ReloadChart()

                ElseIf as1.Item.Index = 1 Then
                    _chartType = 4
                    ' ekz(12) is set before the existence check. If the check fails and
                    ' the method returns, the value stays set, because it is cleared only after
                    ' the dialog closes.
                    ekz(12) = xTrad(1076)
                    ' TableExists is asked about the same xTrad(1076) name that was stored in
                    ' ekz(12), so the tables form opens only when that table is present.
                    If Not TableExists(xTrad(1076)) Then Exit Sub

                    ' AppState.MainFormActive stays False only while the modal window is open, and is
                    ' set back to True once it closes.
                    AppState.MainFormActive = False
                    Dim FrmwordsNetwork As New FormTabTables
                    FrmwordsNetwork.ShowDialog()
                    AppState.MainFormActive = True
                    ' After the dialog closes, intFolderLoaded becomes 9, ekz(12) is emptied and
                    ' ReadMode is set to 1111.
                    intFolderLoaded = 9
                    ekz(12) = ""
                    ReadMode = 1111

                ElseIf as1.Item.Index = 2 Then
                    _chartType = 1
                    LoadChartData()

                ElseIf as1.Item.Index = 3 Then
                    ' The statistics grid is loaded and the method returns at once.
                    LoadStatisticsGrid()
                    Exit Sub

                ElseIf as1.Item.Index = 4 Then
                    ExportRowsToFile()
                    Exit Sub

                ElseIf as1.Item.Index = 5 Then
                    _chartType = 4
                    ekz(12) = xTrad(1076)
                    ' Index 5 sets the same chart type and ekz(12) value as index 1 but shows the
                    ' summary document with no TableExists check, then calls the form's resize
                    ' handler directly with Me as sender.
                    ShowSummaryDocument()
                    HandleFormResize(Me, New EventArgs)

                ElseIf as1.Item.Index = 6 Then
                    ' Indexes 6 and 8 make the same call, LoadAnalysis with AddButton as sender.
                    LoadAnalysis(AddButton, New EventArgs)

                ElseIf as1.Item.Index = 7 Then
                    _chartType = 4
                    ekz(12) = xTrad(1076)
                    If Not TableExists(xTrad(1076)) Then Exit Sub
                    ' Index 7 checks the same table as index 1 and shows the xTrad(1045) message
                    ' before opening FormTabTables.
                    MsgBox(xTrad(1045))
                    AppState.MainFormActive = False
                    Dim FrmwordsNetwork As New FormTabTables
                    FrmwordsNetwork.ShowDialog()

                ElseIf as1.Item.Index = 8 Then
                    LoadAnalysis(AddButton, New EventArgs)

                ElseIf as1.Item.Index = 9 Then
                    CategoryCombo.Text = Messages(1309)
                    HandleActionClick(CategoryCombo, New EventArgs)
                    HandleFormResize(Me, New EventArgs)

                ElseIf as1.Item.Index = 10 Then
                    MsgBox(xTrad(1032))
                End If

            ElseIf AppState.emn = 2 Then
                ' Mode 2 needs text in both NewButton and DeleteButton2; if either caption is
                ' empty, the xTrad(1023) message is shown and no item action runs.
                If NewButton.Text = String.Empty Or DeleteButton2.Text = String.Empty Then
                    MsgBox(xTrad(1023))
                    Exit Sub
                ElseIf as1.Item.Index = 0 Then
                    ' Indexes 0, 2, 3 and 5 write CategoryCombo and call HandleActionClick, and
                    ' indexes 3 and 5 write the same Messages(595) text.
                    CategoryCombo.Text = Messages(363)
                    HandleActionClick(CategoryCombo, New EventArgs)

                ElseIf as1.Item.Index = 1 Then
                    ' Indexes 1 and 4 both call HandleProceed, and index 4 shows the xTrad(1045)
                    ' message first.
                    HandleProceed(ProceedButton, New EventArgs)

                ElseIf as1.Item.Index = 2 Then
                    CategoryCombo.Text = xTrad(1077)
                    HandleActionClick(CategoryCombo, New EventArgs)

                ElseIf as1.Item.Index = 3 Then
                    CategoryCombo.Text = Messages(595)
                    HandleActionClick(CategoryCombo, New EventArgs)

                ElseIf as1.Item.Index = 4 Then
                    MsgBox(xTrad(1045))
                    HandleProceed(ProceedButton, New EventArgs)

                ElseIf as1.Item.Index = 5 Then
                    CategoryCombo.Text = Messages(595)
                    HandleActionClick(CategoryCombo, New EventArgs)

                ElseIf as1.Item.Index >= 6 Then
                    ' Any index of 6 or more shows the xTrad(1032) message.
                    MsgBox(xTrad(1032))

                ElseIf as1.Item.Index = 6 Then
                    MsgBox(xTrad(1032))

                ElseIf as1.Item.Index = 7 Then
                    MsgBox(xTrad(1032))

                ElseIf as1.Item.Index = 8 Then
                    MsgBox(xTrad(1032))

                End If

            ElseIf AppState.emn = 3 And Not AppState.erj Then
                If as1.Item.Index = 0 Then
                    ' UCase turns the message text into upper case before it reaches the combo, so
                    ' the handler receives the upper-case form.
                    CategoryCombo.Text = UCase(Messages(796))
                    HandleActionClick(CategoryCombo, New EventArgs)

                ElseIf as1.Item.Index = 1 Then
                    ' SortCombo takes _labels(1) before HandleProceed runs.
                    SortCombo.Text = _labels(1)
                    HandleProceed(ProceedButton, New EventArgs)

                ElseIf as1.Item.Index = 2 Then
                    ' CategoryCombo is set to _labels(15) before the same registry check and graph
                    ' build used by the erj list at index 8.
                    CategoryCombo.Text = _labels(15)
                    CheckTrialRegistry(xTrad(1075))
                    bolScarUse = False
                    BuildGraph()

                ElseIf as1.Item.Index = 3 Then
                    LoadStatisticsGrid()
                    Exit Sub

                ElseIf as1.Item.Index = 4 Then
                    ' The grid is docked to fill and the preview hidden before the report document
                    ' is shown; then a cell event for column 0, row 0 is built and passed to
                    ' HandleCellClick, as if the first cell had been clicked.
                    RecordsGrid.Dock = DockStyle.Fill
                    PreviewBrowser.Visible = False
                    ShowReportDocument()
                    Dim aa As New DataGridViewCellEventArgs(0, 0)
                    HandleCellClick(Me, aa)

                ElseIf as1.Item.Index = 5 Then
                    CategoryCombo.Text = UCase(xTrad(1079))
                    HandleActionClick(CategoryCombo, New EventArgs)

                ElseIf as1.Item.Index = 6 Then
                    ' Nothing is passed for both sender and arguments.
                    OnActionClick(Nothing, Nothing)

                ElseIf as1.Item.Index = 7 Then
                    ' Indexes 7 to 10 share a guard: while AddButton is disabled, the xTrad(1032)
                    ' message is shown and nothing else runs.
                    If AddButton.Enabled = False Then
                        MsgBox(xTrad(1032))
                        Exit Sub
                    End If
                    ' If the table named by xTrad(1080) is missing, the xTrad(1029) message is
                    ' shown; otherwise LoadAnalysis runs with Nothing arguments.
                    If TableExists(xTrad(1080)) = False Then
                        MsgBox(xTrad(1029), Microsoft.VisualBasic.MsgBoxStyle.OkOnly)
                    Else
                        LoadAnalysis(Nothing, Nothing)
                    End If

                ElseIf as1.Item.Index = 8 Then
                    If AddButton.Enabled = False Then
                        MsgBox(xTrad(1032))
                        Exit Sub
                    End If

                    ' Index 8 handles a missing table by calling OnActionClick instead of showing
                    ' a message, and otherwise runs the combo action with Messages(1309).
                    If TableExists(xTrad(1080)) = False Then
                        OnActionClick(Nothing, Nothing)
                    Else
                        CategoryCombo.Text = Messages(1309)
                        HandleActionClick(CategoryCombo, New EventArgs)
                    End If

                ElseIf as1.Item.Index = 9 Then
                    If AddButton.Enabled = False Then
                        MsgBox(xTrad(1032))
                        Exit Sub
                    End If

                    If TableExists(xTrad(1080)) = False Then
                        MsgBox(xTrad(1029), Microsoft.VisualBasic.MsgBoxStyle.OkOnly)
                    Else
                        ' Indexes 9 and 10 differ only in the label written into SortCombo before
                        ' HandleCommandClick: _labels(4) here and _labels(12) below.
                        SortCombo.Text = _labels(4)
                        HandleCommandClick(SortCombo, New EventArgs)
                    End If

                ElseIf as1.Item.Index = 10 Then
                    If AddButton.Enabled = False Then
                        MsgBox(xTrad(1032))
                        Exit Sub
                    End If

                    If TableExists(xTrad(1080)) = False Then
                        MsgBox(xTrad(1029), Microsoft.VisualBasic.MsgBoxStyle.OkOnly)
                    Else
                        SortCombo.Text = _labels(12)
                        HandleCommandClick(SortCombo, New EventArgs)
                    End If

                End If

            ElseIf AppState.emn = 4 Then
                If as1.Item.Index = 0 Then
                    ' Mode 4 drives OwnerCombo and RegionCombo through HandleActionClick2, and
                    ' SourceCombo through HandleActionButtonClick.
                    OwnerCombo.Text = Messages(1309)
                    HandleActionClick2(OwnerCombo, New EventArgs)

                ElseIf as1.Item.Index = 1 Then
                    ' Index 1 only sets the OwnerCombo text and calls no handler, while index 7
                    ' sets text and calls HandleActionClick2.
                    OwnerCombo.Text = xTrad(1051)

                ElseIf as1.Item.Index = 2 Then
                    PopulateGrid()

                ElseIf as1.Item.Index = 3 Then
                    SourceCombo.Text = UCase(Messages(578))
                    HandleActionButtonClick(SourceCombo, New EventArgs)

                ElseIf as1.Item.Index = 4 Then
                    ' A cell event for column 0, row 0 is built and passed to HandleGridCellClick.
                    Dim aa As New DataGridViewCellEventArgs(0, 0)
                    HandleGridCellClick(Me, aa)

                ElseIf as1.Item.Index = 5 Then
                    SourceCombo.Text = UCase(Messages(322))
                    HandleActionButtonClick(SourceCombo, New EventArgs)
                    ' After the SourceCombo action both chart controls are hidden.
                    GetPrimaryChart.Visible = False
                    GetSecondaryChart.Visible = False

                ElseIf as1.Item.Index = 6 Then
                    ShowReportDialog(PrintButton, New EventArgs())

                ElseIf as1.Item.Index = 7 Then
                    OwnerCombo.Text = xTrad(1052)
                    HandleActionClick2(OwnerCombo, New EventArgs)

                ElseIf as1.Item.Index = 8 Then
                    ' While intMapState is 1 the export is blocked and a message is built from
                    ' xTrad(1081), the text " MAP", a carriage return and xTrad(1082); any other
                    ' value runs ExportReport2.
                    If intMapState = 1 Then
                        MsgBox(xTrad(1081) & " MAP" & vbCr & xTrad(1082))
                    Else
                        ExportReport2()
                    End If

                ElseIf as1.Item.Index = 9 Then
                    ' RegionCombo is passed to the handler only while it is enabled; otherwise the
                    ' xTrad(1059) message is shown.
                    If RegionCombo.Enabled = True Then
                        HandleActionClick2(RegionCombo, New EventArgs)

                    Else
                        MsgBox(xTrad(1059), Microsoft.VisualBasic.MsgBoxStyle.OkOnly)
                    End If

                End If

            ElseIf AppState.emn = 5 Then
                If AppState.erj Then
                    If as1.Item.Index = 0 Then
                        ' Impostazioni - Informazioni generali - HEATMAP
                        bolSmallWindowsEvents = False
                        Dim aa As New frmHeatMap
                        aa.ShowDialog()
                        GetFifthRadio.Checked = False
                        bolSmallWindowsEvents = False

                    ElseIf as1.Item.Index = 1 Then
                        TypeComboBox.Text = RemoveButton.Text
                        HandleMenuClick(TypeComboBox, New EventArgs)

                    ElseIf as1.Item.Index = 2 Then
                        ShowTableReport(TableReportButton, New EventArgs)

                    ElseIf as1.Item.Index = 3 Then
                        ' Impostazioni - Informazioni generali - PEGO 3D
                        AppState.erj = True
                        ekz(39) = UnitComboBox.Text
                        bolSmallWindowsEvents = False
                        Dim frm As New frmPego3d
                        frm.ShowDialog()
                        GetFourthRadio.Checked = True
                        bolSmallWindowsEvents = False

                    ElseIf as1.Item.Index = 4 Then
                        BuildChart()
                        RecordsGrid.Visible = False
                        SpacerPanel.Visible = True
                        Exit Sub

                    ElseIf as1.Item.Index = 5 Then
                        ThemeComboBox.Text = Messages(1309)
                        ThemeComboBox.Focus()

                    ElseIf as1.Item.Index = 6 Then
                        OnRefreshClick2(SaveButton, New EventArgs)

                    ElseIf as1.Item.Index = 7 Then
                        If AppState.emn = 5 Then
                            MsgBox(xTrad(1074))
                        End If

                    ElseIf as1.Item.Index = 8 Then
                        ShowTabTables()
                    End If

                Else

                    ' With AppState.erj False, mode 5 sets FilterComboBox and calls
                    ' RefreshDisplay, or sets SortComboBox and calls OnRunButtonClick.
                    If as1.Item.Index = 0 Then
                        ' The text ": 10" is appended to the message text before it goes into the
                        ' combo; index 1 builds its sort text the same way.
                        FilterComboBox.Text = Messages(1009) & ": 10"
                        RefreshDisplay()

                    ElseIf as1.Item.Index = 1 Then
                        SortComboBox.Text = Messages(595) & ": 10"
                        OnRunButtonClick(SortComboBox, New EventArgs)

                    ElseIf as1.Item.Index = 2 Then
                        FilterComboBox.Text = Messages(315)
                        RefreshDisplay()

                    ElseIf as1.Item.Index = 3 Then
                        ' The summary table is bound and the method returns at once.
                        BindSummaryTable()
                        Exit Sub

                    ElseIf as1.Item.Index = 4 Then
                        StyleGrid()

                    ElseIf as1.Item.Index = 5 Then
                        SortComboBox.Text = Messages(1309)
                        OnRunButtonClick(SortComboBox, New EventArgs)

                    ElseIf as1.Item.Index = 6 Then
                        FilterComboBox.Text = xTrad(1083)
                        RefreshDisplay()

                    ElseIf as1.Item.Index = 7 Then
                        ShowTableReport(TableReportButton, New EventArgs)

                    ElseIf as1.Item.Index = 8 Then
                        ' bolAlexGroupsAlreadySaved is cleared after LoadGrid runs.
                        LoadGrid()
                        bolAlexGroupsAlreadySaved = False

                    ElseIf as1.Item.Index = 9 Then
                        ' Indexes 9 and 10 make the same call, HandleRemoveClick with RemoveButton
                        ' as sender.
                        HandleRemoveClick(RemoveButton, New EventArgs)

                    ElseIf as1.Item.Index = 10 Then
                        HandleRemoveClick(RemoveButton, New EventArgs)

                    ElseIf as1.Item.Index = 11 Then
                        ' Index 11 reuses SaveButton's OnRefreshClick2 handler, the same call made
                        ' by index 7 of the erj list.
                        OnRefreshClick2(SaveButton, New EventArgs)

                    End If
                End If

            End If
        End If

        ' The default cursor is restored after the branches finish.
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Runs on the form's Shown event, after the form is first displayed, and marks
    ''' GetGalleryItemOne as selected.
    ''' </summary>
    Private Sub SelectGalleryPanel(ByVal e As Object, ByVal as1 As System.EventArgs) Handles Me.Shown
        Dim aa As NGalleryPanel = CType(Me.GalleryPanel, Nevron.UI.WinForm.Controls.NGalleryPanel)
        CType(Me.GetGalleryItemOne, Global.Nevron.UI.WinForm.Controls.NGalleryItem).Selected = True
    End Sub

End Class
