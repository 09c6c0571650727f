' Sets up this form on Load according to AppState.ReportType (1 to 5) and AppState.UnitIndex (1 to
' 4), with AppState.ExtendedMode picking the layout. It installs and locks the chart license,
' fills the search box from a text file and sets captions and tooltips from AppState.Messages and
' StringTable2. Types 1 and 2 get their layout set up inline, while types 3, 4 and 5 hand off to
' RefreshView, LoadStatisticsGrid and ResetScreen. In extended mode it fills combo boxes from
' loaded tables and can run a fixed sequence of ExecuteProbe and ExecuteText calls. State is
' shared through AppState, with ShowForm switched off and on around the loaders and ProbePath and
' ProbeLength reused as scratch values between calls.
Partial Friend NotInheritable Class MainForm10
    Inherits Form

    ''' <summary>
    ''' Every path through this handler ends with Show and the cursor reset, except the ReadMode 855
    ''' exit, which closes the form and returns early.
    ''' </summary>
    Private Sub HandleFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The wait cursor stays on until the last line. The early ReadMode 855 exit leaves without
        ' restoring it here.
        Cursor.Current = Cursors.WaitCursor
        ' Report type 2 stays hidden while it is built. The Show call near the end makes it
        ' visible again, and it is maximized after that.
        If AppState.ReportType = 2 Then
            Me.Hide()
        End If
        ' The chart license is installed and locked before ModificaGallery and the rest of the setup
        ' run.
        Dim license As New Nevron.NLicense(StringTable2.GetString(858395768))
        ' LockLicense is set only after SetLicense, so the license that gets locked is the one
        ' just built.
        Nevron.NLicenseManager.Instance.SetLicense(license)
        Nevron.NLicenseManager.Instance.LockLicense = True
        ModificaGallery()
        ' Dark mode recolors this form with the panel and alternate fore colors before any
        ' type-specific layout runs. Branches below test DarkModeEnabled again before showing
        ' LogoPicture.
        If AppState.DarkModeEnabled Then
            AppState.ApplyAlternateColors(Me, AppState.PanelColor, AppState.AlternateForeColor)
        End If
        ' For type 5 the report builder is reset here, well before ResetScreen runs in the Else
        ' branch for types 3 to 5.
        If AppState.ReportType = 5 Then ReportBuilder.ResetReport()
        ' Multiline lets the hosted text box take an explicit height, such as the 1200 by 63 size
        ' set in the non-extended branch. Moving it to Y = 0 keeps it aligned to the top of its
        ' host.
        SearchTextBox.TextBox.Multiline = True
        SearchTextBox.TextBox.Location = New Point(SearchTextBox.TextBox.Location.X, 0)
        Dim fileName As String = StringTable2.GetString(858418190)
        Dim fileText As String = String.Empty
        ' ReadTextFile fills fileText through its argument. Whatever it leaves there is shown in
        ' upper case, and an empty result leaves the box empty.
        Call AppState.ReadTextFile(fileName, fileText, AppState.CurrentLabel)
        SearchTextBox.TextBox.Text = UCase(fileText)
        ' Type 1 hides StopButton and shows FooterGroup. Every other type gets the reverse.
        If AppState.ReportType = 1 Then
            StopButton.Visible = False
            FooterGroup.Visible = True
        Else
            StopButton.Visible = True
            FooterGroup.Visible = False
        End If
        FooterGroup.Text = AppState.Messages(1016)
        ' Temp is used only once, as the second LanguageComboBox entry further down.
        Dim Temp As String = UCase(AppState.Messages(1489)) + StringTable2.GetString(858410043) + UCase(AppState.Messages(322)) + StringTable2.GetString(858397353)
        AppState.LoadStopped = False
        Me.Icon = FormHost.Current.MainWindow.Icon
        ' AnalysisLevel is fixed at 3 before VerifyInstallation runs.
        AppState.AnalysisLevel = 3
        AppState.VerifyInstallation()
        ' UnitIndex picks the RemoveButton tooltip and caption and the ButtonCaption text. Case
        ' Else reuses the strings of case 1, but it sets RemoveButton.Text without UCase, while
        ' case 1 upper-cases it.
        Select Case AppState.UnitIndex
            Case 1
                HelpToolTip.SetToolTip(RemoveButton, StringTable2.GetString(858424224))
                RemoveButton.Text = UCase(StringTable2.GetString(858423904))
                ButtonCaption = UCase(StringTable2.GetString(858423922))
            Case 2
                HelpToolTip.SetToolTip(RemoveButton, StringTable2.GetString(858423882))
                RemoveButton.Text = UCase(StringTable2.GetString(858423817))
                ButtonCaption = UCase(StringTable2.GetString(858423833))
            Case 3
                HelpToolTip.SetToolTip(RemoveButton, StringTable2.GetString(858424059))
                RemoveButton.Text = UCase(StringTable2.GetString(858423938))
                ButtonCaption = UCase(StringTable2.GetString(858423951))
            Case 4
                HelpToolTip.SetToolTip(RemoveButton, StringTable2.GetString(858424683))
                RemoveButton.Text = UCase(StringTable2.GetString(858424616))
                ButtonCaption = UCase(StringTable2.GetString(858424639))
            Case Else
                HelpToolTip.SetToolTip(RemoveButton, StringTable2.GetString(858424224))
                RemoveButton.Text = StringTable2.GetString(858423904)
                ButtonCaption = UCase(StringTable2.GetString(858423922))
        End Select
        ' Set only now that RemoveButton.Text and ButtonCaption are: ResetScreen (Resize) waits for it and adds
        ' both to FilterComboBox, and VerifyInstallation's message boxes let Resizes through.
        IsInitialized = True
        ' Three entries go in, and the first one (upper-cased Messages(499)) becomes the selected
        ' text.
        LanguageComboBox.Items.Clear()
        LanguageComboBox.Items.Add(UCase(AppState.Messages(499)))
        LanguageComboBox.Items.Add(Temp)
        LanguageComboBox.Items.Add(ButtonCaption)
        LanguageComboBox.Text = UCase(AppState.Messages(499))

        ' Context menu items are addressed by position. ToolsContextMenu and RowContextMenu need
        ' at least four items and RowContextMenu2 at least two, or Items(n) throws.
        ToolsContextMenu.Items(0).Text = AppState.Messages(1718) & StringTable2.GetString(858424601)
        ToolsContextMenu.Items(1).Text = AppState.Messages(1742)
        ToolsContextMenu.Items(2).Text = AppState.Messages(1737)
        ToolsContextMenu.Items(3).Text = AppState.Messages(1736)

        RowContextMenu2.Items(0).Text = AppState.Messages(1737)
        RowContextMenu2.Items(1).Text = AppState.Messages(1736)

        RowContextMenu.Items(0).Text = AppState.Messages(1733)
        RowContextMenu.Items(1).Text = AppState.Messages(1732)
        RowContextMenu.Items(2).Text = AppState.Messages(1728)
        RowContextMenu.Items(3).Text = AppState.Messages(1729)

        PrintButton.Text = StringTable2.GetString(858419389)
        ' Types 1 and 2 go through this branch. Types 3 and up go to the Else branch further down.
        If AppState.ReportType < 3 Then
            Select Case AppState.ReportType
                Case 1
                    ClearButton.Visible = False
                    BrowseButton.Visible = False
                    LogoPicture.Visible = False
                    TitleLabel.Visible = False
                    NewButton.Visible = False
                    StatusLabel.Visible = False
                    DeleteButton2.Visible = False
                ' Type 2 stacks its controls in one column at X = 3: StopButton at Y = 3,
                ' FilterGroup at 23, BrowseButton at 67 and SubmitButton at 91. Stop and Browse
                ' start disabled, and CategoryCombo is filled but disabled.
                Case 2
                    RowContextMenu.Items(2).Visible = False
                    RowContextMenu.Items(3).Visible = False
                    If Not AppState.DarkModeEnabled Then
                        LogoPicture.Visible = True
                    End If
                    TitleLabel.Visible = True
                    NewButton.Visible = True
                    StatusLabel.Visible = True
                    DeleteButton2.Visible = True
                    InfoLabel.Visible = False
                    ' FilterGroup is hidden and then shown again a few lines later, so it ends up
                    ' visible.
                    FilterGroup.Visible = False
                    RecordsGrid.Visible = False
                    FilterGroup.Visible = True
                    CategoryCombo.Visible = True
                    BrowseButton.Visible = True
                    If Not AppState.DarkModeEnabled Then
                        LogoPicture.Visible = True
                    End If
                    StopButton.Location = New Point(3, 3)
                    FilterGroup.Location = New Point(3, 23)
                    FilterGroup.Refresh()
                    BrowseButton.Location = New Point(3, 67)
                    SubmitButton.Location = New Point(3, 91)
                    NewButton.Text = String.Empty
                    DeleteButton2.Text = String.Empty
                    TitleLabel.Visible = True
                    StatusLabel.Visible = True
                    SubmitButton.Visible = True
                    NewButton.Visible = True
                    DeleteButton2.Visible = True
                    StopButton.Enabled = False
                    BrowseButton.Enabled = False
                    GetSecondaryChart.Visible = False
                    DragHandleButton.Enabled = False
                    CategoryCombo.Items.Clear()
                    CategoryCombo.Items.Add(AppState.Messages(595))
                    CategoryCombo.Items.Add(AppState.Messages(363))
                    CategoryCombo.Items.Add(StringTable2.GetString(858426836))
                    CategoryCombo.Text = AppState.Messages(595)
                    CategoryCombo.Enabled = False

            End Select
            ' _chartType starts at 0. Both report-type cases below set it to 1 before calling
            ' ResetLayout.
            _chartType = 0
            AppState.ShowForm = False
            ' ReadMode 855 closes the form at once and skips the rest of the setup. ReadMode is
            ' put back to 0 first, so the next load does not close again.
            If AppState.ReadMode = 855 Then
                AppState.ReadMode = 0
                Me.Close()
                Exit Sub
            Else
                AppState.WindowCode = 0
            End If

            StopButton.Text = AppState.Messages(1016)
            Me.Text = AppState.Messages(1240)
            HelpToolTip.SetToolTip(RefreshButton2, AppState.Messages(1112))
            SubmitButton.Text = AppState.Messages(164)
            HelpToolTip.SetToolTip(CloseButton, AppState.Messages(185))
            SortCombo.Text = AppState.Messages(328)
            HelpToolTip.SetToolTip(DragHandleButton, AppState.Messages(891))
            FilterGroup.Text = AppState.Messages(485)
            InfoLabel.Text = AppState.Messages(1409)
            ResultsLabel.Text = UCase(AppState.ResultText)
            Select Case AppState.ReportType
                Case 1
                    Me.Text = AppState.Messages(1056)
                    ' Str puts a leading space before a non-negative number, so the caption reads
                    ' Messages(1728), the separator string and then, for example, " 5".
                    RowContextMenu.Items(2).Text = AppState.Messages(1728) & StringTable2.GetString(858424806) & Str(AppState.NetworkValues(48))
                    ' SubmitButton is enabled only when ekz(1) equals this table string. Otherwise
                    ' it keeps whatever Enabled state it already had.
                    If AppState.ekz(1) = StringTable2.GetString(858425651) Then SubmitButton.Enabled = True
                    SortCombo.Items.Clear()
                    ' Six sort entries are always added. A seventh is added only when MeasureProbe
                    ' leaves ProbeLength at 3000 or less, so 2500 gives seven entries and 3500
                    ' gives six.
                    SortCombo.Items.Add(UCase(AppState.Messages(328))) : SortCombo.Items.Add(UCase(AppState.Messages(364))) : SortCombo.Items.Add(UCase(AppState.Messages(602))) : SortCombo.Items.Add(UCase(AppState.Messages(1540))) : SortCombo.Items.Add(UCase(AppState.Messages(1541))) : SortCombo.Items.Add(UCase(AppState.Messages(1542)))
                    AppState.ProbePath = StringTable2.GetString(858426660)
                    AppState.ProbeLength = 0
                    Call AppState.MeasureProbe(AppState.ProbePath, AppState.ProbeLength)
                    If AppState.ProbeLength <= 3000 Then
                        SortCombo.Items.Add(UCase(AppState.Messages(1543)))
                    End If
                    SortCombo.Text = UCase(AppState.Messages(328))
                    AppState.ekz(6) = String.Empty
                    CategoryCombo.Items.Clear()
                    CategoryCombo.Items.Add(AppState.Messages(363))
                    CategoryCombo.Items.Add(AppState.Messages(363) & StringTable2.GetString(858426793))
                    ' The third CategoryCombo entry copies SortCombo.Text, which was just set to
                    ' upper-cased Messages(328).
                    CategoryCombo.Items.Add(UCase(SortCombo.Text))
                    CategoryCombo.Items.Add(UCase(AppState.Messages(322)))
                    CategoryCombo.Items.Add(AppState.Messages(1309))
                    CategoryCombo.Text = AppState.Messages(363)
                    _chartType = 1
                    ResetLayout()
                Case 2
                    If AppState.ekz(1) = StringTable2.GetString(858424813) Then SubmitButton.Enabled = True
                    ' The caption shows NetworkValues(48) as it stood before. The value is
                    ' overwritten with 1 two lines later.
                    RowContextMenu.Items(2).Text = AppState.Messages(1728) & StringTable2.GetString(858424806) & Str(AppState.NetworkValues(48))
                    AppState.WindowCode = 0
                    AppState.NetworkValues(48) = 1
                    AppState.ekz(6) = String.Empty
                    ClearButton.Visible = True
                    BrowseButton.Visible = True
                    Me.Text = AppState.Messages(1061)
                    ClearButton.Text = AppState.Messages(485)
                    TitleLabel.Text = AppState.Messages(656)
                    StatusLabel.Text = AppState.Messages(658)
                    BrowseButton.Text = StringTable2.GetString(858424828) & AppState.Messages(1409)
                    SubmitButton.Text = AppState.Messages(164)
                    HelpToolTip.SetToolTip(MoveUpButton, StringTable2.GetString(858405518) & AppState.Messages(1478))
                    HelpToolTip.SetToolTip(DragHandleButton, AppState.Messages(891))
                    ResultsLabel.Text = UCase(AppState.ResultText)
                    _chartType = 1
                    AppState.LegendMode = 1
                    ResetLayout()
            End Select
            ' With ekz(1) empty, the title ends after the profile name. Otherwise the
            ' Messages(979) label and ekz(3) are appended. Only report types 1 and 2 change
            ' the title here.
            If AppState.ekz(1) = String.Empty Then
                ' TitleSuffix is set the same way in both branches, and applying UCase again when
                ' it is used changes nothing.
                TitleSuffix = UCase(AppState.ProfileName)
                If AppState.ReportType = 1 Then
                    Me.Text = AppState.Messages(1240) & StringTable2.GetString(858405973) & UCase(AppState.Messages(324)) _
                                        & StringTable2.GetString(858405921) & UCase(TitleSuffix) _
                                        & StringTable2.GetString(858405935)
                End If
                If AppState.ReportType = 2 Then
                    Me.Text = AppState.Messages(1061) & StringTable2.GetString(858405973) & UCase(AppState.Messages(324)) _
                                        & StringTable2.GetString(858405921) & UCase(TitleSuffix) _
                                        & StringTable2.GetString(858405935)
                End If
            Else
                TitleSuffix = UCase(AppState.ProfileName)
                If AppState.ReportType = 1 Then
                    Me.Text = AppState.Messages(1240) & StringTable2.GetString(858405973) & UCase(AppState.Messages(324)) _
                & StringTable2.GetString(858405921) & UCase(TitleSuffix) _
                & StringTable2.GetString(858405940) & UCase(AppState.Messages(979)) & StringTable2.GetString(858405921) & AppState.ekz(3) & StringTable2.GetString(858405935)
                End If
                If AppState.ReportType = 2 Then
                    Me.Text = AppState.Messages(1061) & StringTable2.GetString(858405973) & UCase(AppState.Messages(324)) _
                    & StringTable2.GetString(858405921) & UCase(TitleSuffix) _
                    & StringTable2.GetString(858405940) & UCase(AppState.Messages(979)) & StringTable2.GetString(858405921) & AppState.ekz(3) & StringTable2.GetString(858405935)
                End If
            End If
            ' Type 1 is shown maximized here. Type 2 stays hidden until the Show call and is
            ' maximized after it.
            If AppState.ReportType <> 2 Then
                AppState.ShowForm = True
                WindowState = FormWindowState.Maximized
            End If
        Else
            ' Each of types 3, 4 and 5 turns ShowForm off before its loader runs. ShowForm is then
            ' set back on for every type in this branch, including any above 5.
            If AppState.ReportType = 3 Then
                AppState.ShowForm = False
                RefreshView()
            End If
            If AppState.ReportType = 4 Then
                AppState.ShowForm = False
                LoadStatisticsGrid()
                ApplyButton2.Text = AppState.Messages(164)
            End If
            If AppState.ReportType = 5 Then
                AppState.ShowForm = False
                ResetScreen()
            End If
            AppState.ShowForm = True
        End If
        ' Types 3 and up hide row menu items 2 and 3, as type 2 already did in its own case. Type
        ' 1 keeps them.
        If AppState.ReportType > 2 Then
            RowContextMenu.Items(2).Visible = False
            RowContextMenu.Items(3).Visible = False
        End If

        Dim strModality As String = String.Empty
        ' When UnitIndex is outside 1 to 4, strModality stays empty and the tooltips that use it
        ' are blank.
        Select Case AppState.UnitIndex
            Case 1
                strModality = StringTable2.GetString(858424786)
            Case 2
                strModality = StringTable2.GetString(858424745)
            Case 3
                strModality = StringTable2.GetString(858424716)
            Case 4
                strModality = StringTable2.GetString(858424424)
        End Select
        If AppState.ReportType = 3 Then
            HelpToolTip.SetToolTip(AddButton, StringTable2.GetString(858424385))
        Else
            HelpToolTip.SetToolTip(AddButton, strModality)
        End If

        HelpToolTip.SetToolTip(PrintButton, strModality)
        ApplyButton2.Text = AppState.Messages(164)
        If AppState.ReportType = 3 Then
            HelpToolTip.SetToolTip(BrowseButton, strModality)
        End If
        ' Type 1 loads chart data here and again after the final resize further down.
        If AppState.ReportType = 1 Then
            LoadChartData()
        End If
        MoveUpButton.Enabled = True
        ResetButton.Enabled = True
        ' The main window is hidden for every report type. Type 3 also calls Hide.
        FormHost.Current.MainWindow.Visible = False
        If AppState.ReportType = 3 Then
            FormHost.Current.MainWindow.Hide()
        End If
        Dim checkText As String
        ' When UnitIndex is outside 1 to 4, StatusText keeps its earlier value and KeysString
        ' stays Nothing. Nothing concatenates as an empty string in BackButton.Text.
        If AppState.ExtendedMode Then
            Dim KeysString As String = Nothing
            Select Case AppState.UnitIndex
                Case 1
                    StatusText = StringTable2.GetString(858424408)
                    KeysString = StringTable2.GetString(858420563)
                Case 2
                    StatusText = StringTable2.GetString(858424362)
                    KeysString = StringTable2.GetString(858424379)
                Case 3
                    StatusText = StringTable2.GetString(858424342)
                    KeysString = StringTable2.GetString(858424550)
                Case 4
                    StatusText = StringTable2.GetString(858424514)
                    KeysString = StringTable2.GetString(858424530)
            End Select
            ToolbarGroup.Text = AppState.Messages(1016)
            LegendGroup.Text = AppState.Messages(485)
            NotesGroup.Text = AppState.Messages(1159)
            NextButton.Text = AppState.Messages(878)
            BackButton.Text = StatusText + KeysString
            ' The type, theme and unit combo boxes are refilled only when ekz(35) matches this
            ' table string.
            If AppState.ekz(35) = StringTable2.GetString(858424489) Then
                AppState.ShowForm = False
                Me.TypeComboBox.Items.Clear()
                ' The first TypeComboBox entry, which is also its default text, is the
                ' unit-specific RemoveButton caption chosen above.
                Me.TypeComboBox.Items.Add(RemoveButton.Text)
                Me.TypeComboBox.Items.Add(AppState.Messages(1009) & StringTable2.GetString(858426080))
                Me.TypeComboBox.Items.Add(AppState.Messages(315))
                Me.TypeComboBox.Items.Add(StringTable2.GetString(858426093))
                Select Case AppState.UnitIndex
                    Case 1
                        ' StatusText is reused as scratch here. The unit-specific entry is added
                        ' only if the checked path exists.
                        StatusText = StringTable2.GetString(858424501)
                    Case 2
                        StatusText = StringTable2.GetString(858424466)
                    Case 3
                        StatusText = StringTable2.GetString(858425189)
                    Case 4
                        StatusText = StringTable2.GetString(858425154)
                End Select
                checkText = StringTable2.GetString(858425178)
                If AppState.PathExists(checkText) Then Me.TypeComboBox.Items.Add(StatusText)
                Me.TypeComboBox.Items.Add(AppState.Messages(672) & StringTable2.GetString(858426048) & AppState.Messages(1427))
                Me.TypeComboBox.Items.Add(AppState.Messages(1654))
                Me.TypeComboBox.Items.Add(StringTable2.GetString(858425125))
                Me.TypeComboBox.Text = RemoveButton.Text

                Me.ThemeComboBox.Items.Clear()
                Me.ThemeComboBox.Items.Add(AppState.Messages(595) & StringTable2.GetString(858426080))
                Me.ThemeComboBox.Items.Add(AppState.Messages(1309))
                Me.ThemeComboBox.Items.Add(Trim(UCase(AppState.Messages(21))))
                Me.ThemeComboBox.Text = AppState.Messages(595) & StringTable2.GetString(858426080)
                checkText = StringTable2.GetString(858425178)
                ' When the path exists, each row of the loaded table adds its first column to
                ' UnitComboBox and the first row becomes the selection. An empty table disables
                ' the box. When the path is missing, UnitComboBox is left as it was.
                If AppState.PathExists(checkText) Then

                    AppState.ProbePath = StringTable2.GetString(858425148)
                    Dim ClusterCollectionsList As DataTable = AppState.LoadTable(AppState.ProbePath)
                    If ClusterCollectionsList.Rows.Count > 0 Then
                        UnitComboBox.Items.Clear()
                        For _rowIndex = 0 To ClusterCollectionsList.Rows.Count - 1
                            Me.UnitComboBox.Items.Add(ClusterCollectionsList.Rows(_rowIndex).Item(0))
                        Next
                        UnitComboBox.Text = CStr(ClusterCollectionsList.Rows(0).Item(0))
                    Else
                        UnitComboBox.Enabled = False
                    End If
                End If
            End If
        End If
        ' Every type except 2 is shown in the taskbar and maximized here. Types 3 and 4 also have
        ' their grid repainted.
        If AppState.ReportType <> 2 Then
            If AppState.ReportType = 3 Then
                Me.RecordsGrid.Refresh()
            End If
            AppState.ShowForm = True
            Me.ShowInTaskbar = True
            WindowState = FormWindowState.Maximized
            Me.Refresh()
        End If
        If AppState.ReportType = 4 Then
            Me.RecordsGrid.Refresh()
        End If
        If AppState.ExtendedMode Then
            checkText = StringTable2.GetString(858425307)
            ' The steps below run only while this path is missing, always in the same order.
            ' ExportReport comes first. Then each name in the loaded table's first column is put
            ' twice into one probe statement and executed, and fixed text and probe calls follow.
            If Not AppState.PathExists(checkText) Then

                ExportReport(Nothing, Nothing)
                AppState.ProbePath = StringTable2.GetString(858425253)
                Dim NameList As DataTable = AppState.LoadTable(AppState.ProbePath)
                For _rowIndex = 0 To NameList.Rows.Count - 1
                    Dim Nome As String = CStr(NameList.Rows(_rowIndex).Item(0))
                    AppState.ProbePath = StringTable2.GetString(858424929) & Nome & StringTable2.GetString(858424956) & Nome & StringTable2.GetString(858424912)
                    AppState.ExecuteProbe(AppState.ProbePath)
                Next
                checkText = StringTable2.GetString(858424864)
                AppState.ExecuteText(checkText)
                checkText = StringTable2.GetString(858426018)
                AppState.ExecuteText(checkText)
                AppState.ProbePath = StringTable2.GetString(858424884)
                AppState.ExecuteProbe(AppState.ProbePath)
                FillResultsGrid()
                ' The progress window is closed after FillResultsGrid, while the remaining probe
                ' and text calls still run.
                FormHost.Current.ProgressWindow.Close()
                checkText = StringTable2.GetString(858429782)
                AppState.ExecuteText(checkText)
                AppState.ProbePath = StringTable2.GetString(858429733)
                AppState.ExecuteProbe(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858429947)
                AppState.ExecuteProbe(AppState.ProbePath)
                checkText = StringTable2.GetString(858429882)
                AppState.ExecuteText(checkText)
                checkText = StringTable2.GetString(858429882)
                AppState.ExecuteText(checkText)
                AppState.ProbePath = StringTable2.GetString(858429838)
                AppState.ExecuteProbe(AppState.ProbePath)
                Dim extraName As String = StringTable2.GetString(858392344)
                AppState.ProbePath = StringTable2.GetString(858429634) & extraName & StringTable2.GetString(858429603) & extraName & StringTable2.GetString(858424912)
                AppState.ExecuteProbe(AppState.ProbePath)
                checkText = StringTable2.GetString(858429782)
                AppState.ExecuteText(checkText)
            End If
        End If
        ' ProbeLength is measured first. When the checked path exists, that result is replaced by
        ' CountProbeItems. A final value above 3000, say 4000, disables both radio buttons.
        If AppState.ExtendedMode Then
            AppState.ProbePath = StringTable2.GetString(858429628)
            AppState.ProbeLength = 0
            Call AppState.MeasureProbe(AppState.ProbePath, AppState.ProbeLength)
            checkText = StringTable2.GetString(858425307)
            If AppState.PathExists(checkText) Then
                AppState.ProbePath = StringTable2.GetString(858430315)
                AppState.ProbeLength = 0
                Call AppState.CountProbeItems(AppState.ProbePath, AppState.ProbeLength)
            End If
            If AppState.ProbeLength > 3000 Then
                GetSecondRadio.Enabled = False
                GetFirstRadio.Enabled = False
            End If
        Else
            ' Outside extended mode the side panel is hidden, the tool strip is widened and the
            ' search box is filled again from the same file and resized.
            SidePanel.Visible = False
            MainToolStrip.Size = New Size(1600, 63)
            ToolStripOpenButton.Height = 60
            ToolStripOpenButton.Visible = True
            WindowState = FormWindowState.Maximized
            ' Resize runs before and after the search box is sized, so the layout takes in the new
            ' 1200 by 63 size.
            HandleFormResize(Me, New EventArgs())
            ExpandPanel(Me, New EventArgs())
            SearchTextBox.TextBox.Multiline = True
            SearchTextBox.TextBox.Location = New Point(SearchTextBox.TextBox.Location.X, 0)
            SearchTextBox.Size = New Size(1200, 63)
            fileName = StringTable2.GetString(858418190)
            fileText = String.Empty
            Call AppState.ReadTextFile(fileName, fileText, AppState.CurrentLabel)
            SearchTextBox.TextBox.Text = UCase(fileText)
            HandleFormResize(Me, New EventArgs())
            SearchTextBox.Visible = True
            SearchTextBox.TextBox.Refresh()
            ' Collapse runs before the last Expand, so the panel ends up in its expanded state.
            CollapsePanel(Me, New EventArgs())
            ExpandPanel(Me, New EventArgs())
        End If
        ' ReportShown limits StyleGrid to one call for each visit of the fifth mode (the second option clears it).
        If AppState.ReportType = 5 And Not ReportShown Then
            StyleGrid()
            ReportShown = True
        End If
        AppState.ShowForm = True
        ' Type 4 runs HandleActionClick2 directly, as if its control had been clicked.
        If AppState.ReportType = 4 Then
            HandleActionClick2(Me, New EventArgs())
        End If
        ' One last resize lays out the controls that were shown or hidden above, and it runs
        ' before type 1's second chart load and before Show.
        HandleFormResize(Me, New EventArgs())
        If AppState.ReportType = 1 Then
            LoadChartData()
        End If
        ' Show makes a type 2 form visible for the first time since the Hide at the start.
        Show()
        If AppState.ReportType = 2 Then
            WindowState = FormWindowState.Maximized
            Me.Refresh()
        End If
        ShowInTaskbar = True
        Me.Refresh()
        ' The cursor is set back to default only on this normal path to the end.
        Cursor.Current = Cursors.Default
    End Sub

End Class
