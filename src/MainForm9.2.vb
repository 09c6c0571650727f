' Runs the main analysis screen. On load it registers the chart licence, picks a level limit from
' the open, guided and demo flags, sets captions and tooltips from AppState.Messages, fills the
' combo boxes, hides the main window, and then either runs an analysis or shows an overview. Every
' combo-box handler returns early while AppState.EventsEnabled is False, and the load handler
' keeps it False while it fills the controls. The limit chosen at load is later written into
' elr(17) when the pairing dialog opens. Closing clears a set of setting keys and resets the mode
' flags, and FormClosed brings the main window back.
#Region "Imports"
Imports Nevron
Imports Nevron.UI.WinForm.Controls
#End Region

Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

    Friend WithEvents GalleryItem41 As NGalleryItem
    Friend WithEvents GalleryItem42 As NGalleryItem
    Friend WithEvents GalleryItem43 As NGalleryItem
    Friend WithEvents GalleryItem44 As NGalleryItem
    Friend WithEvents GalleryItem45 As NGalleryItem
    Friend WithEvents SecondImageList As System.Windows.Forms.ImageList
    Friend WithEvents PrimaryPicture As System.Windows.Forms.PictureBox
    Friend WithEvents TitleLabel2 As System.Windows.Forms.Label
    Friend WithEvents GalleryPicture As System.Windows.Forms.PictureBox
    Friend WithEvents GalleryLabel As System.Windows.Forms.Label
    Friend WithEvents GalleryImages As System.Windows.Forms.ImageList
    Public WithEvents GalleryPanel As NGalleryPanel

    ''' <summary>
    ''' Adds one extended window style to the ones the base form already builds. The comment names
    ''' it as WS_EX_COMPOSITED, which makes Windows paint the form and its child controls together,
    ''' double-buffered, so that the many visibility changes made at load draw with less flicker.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim CP As CreateParams = MyBase.CreateParams
            ' Or keeps every style bit the base class set and only adds this one.
            CP.ExStyle = CP.ExStyle Or 33554432 ' WS_EX_COMPOSITED
            Return CP
        End Get
    End Property

    ''' <summary>
    ''' Runs when ExtraComboBox changes and GetComboBox has text. It may rerun the analysis, fills
    ''' slots 15 to 17 of AppState.elr with values for the pairing dialog, and shows that dialog
    ''' modally.
    ''' </summary>
    Private Sub ShowSetupDialog(ByVal sender As Object, ByVal e As EventArgs) Handles ExtraComboBox.SelectedIndexChanged
        Dim fullScreen As Short
        Dim feature As String
        If AppState.EventsEnabled = False Then Exit Sub
        If GetComboBox.Text <> String.Empty Then

            ' In open mode the crossing total is reset to the available count before the analysis
            ' runs. Otherwise the analysis reruns only while AnnotatedChart is hidden.
            If AppState.OpenModeActive = True Then
                AppState.CrossingTotal = AppState.AvailableCrossings
                If (fullScreen = 1) = False Then ReportBuilder.RunAnalysis()
            Else
                If (fullScreen = 1) = False And AnnotatedChart.Visible = False Then ReportBuilder.RunAnalysis()
            End If

            fullScreen = 0
            feature = StringTable2.GetString(858393876)
            If AppState.IsFeatureEnabled(feature) = True Then fullScreen = 1

            ' _baseLimit comes from InitializeForm: 10 in open mode, AppState.MaxLevels otherwise,
            ' and 20 whenever guided mode is on.
            AppState.elr(17) = _baseLimit
            ' The compared entry is the first item InitializeForm adds to SortComboBox, so that
            ' choice gives 2. The default second item gives 1.
            If SortComboBox.Text = StringTable2.GetString(858405392) Then
                AppState.elr(15) = 2
            Else
                AppState.elr(15) = 1
            End If
            ' Items were added with Str, which puts a leading space before positive numbers. Val
            ' skips it, so " 5" becomes 5, and text that does not start with a number gives 0.
            AppState.elr(16) = CInt(Val(GetComboBox.Text))
            ' ekz(12) holds its value only while the modal dialog is open and is emptied
            ' as soon as it closes.
            AppState.ekz(12) = StringTable2.GetString(858405404)
            ' ShowDialog blocks until the dialog closes, so ModuleNumber and ekz(12) change only
            ' after the user is done with it.
            FormHost.Forms.PairingDialog.ShowDialog()
            ' Module number 3 marks the pairing step. Load sets 1 and closing sets 0.
            AppState.ModuleNumber = 3
            AppState.ekz(12) = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Same body as RefreshMessages. When either chart is showing, a change of this combo clears
    ''' the shared setting key and then redraws through ValidateAndShowBubbleChart. When no chart is
    ''' visible, nothing happens.
    ''' </summary>
    Private Sub RefreshStatus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LayoutComboBox.SelectedIndexChanged
        Dim key As String
        If AppState.EventsEnabled = False Then Exit Sub
        If AnnotatedChart.Visible Or AlternateChart.Visible Then
            key = StringTable2.GetString(858405609)
            AppState.ClearSetting(key)
            ValidateAndShowBubbleChart()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors RefreshStatus for ModeComboBox, using the same setting key and the same redraw.
    ''' </summary>
    Private Sub RefreshMessages(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModeComboBox.SelectedIndexChanged
        Dim key As String
        If AppState.EventsEnabled = False Then Exit Sub
        If AnnotatedChart.Visible Or AlternateChart.Visible Then
            key = StringTable2.GetString(858405609)
            AppState.ClearSetting(key)
            ValidateAndShowBubbleChart()
        End If
    End Sub

    ''' <summary>
    ''' Undoes what InitializeForm did to the main window: it shows it again, puts it back in the
    ''' taskbar and maximizes it. It also sets EventsEnabled to True so the handlers work again.
    ''' </summary>
    Private Sub HandleFormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
        FormHost.Forms.MainWindow.Visible = True
        FormHost.Forms.MainWindow.ShowInTaskbar = True
        FormHost.Forms.MainWindow.WindowState = FormWindowState.Maximized
        AppState.EventsEnabled = True
    End Sub

    ''' <summary>
    ''' Load handler. The order matters: it sets the licence and gallery first, then mode flags and
    ''' the limit, then captions, then list contents and visibility. Only after all of that does it
    ''' re-enable events and start the analysis or the overview.
    ''' </summary>
    Private Sub InitializeForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim key As String
        ' The chart licence is registered and locked before any gallery item or chart is built.
        Dim licence As New NLicense(StringTable2.GetString(858395768))
        NLicenseManager.Instance.SetLicense(licence)
        NLicenseManager.Instance.LockLicense = True
        ' LICENZA DEL CONTROLLO GRAFICO
        RebuildGalleryItems()

        Dim settingValue As String
        Dim itemCount As Integer
        Dim featureFlag As Short
        Dim entry As String

        If AppState.DarkModeEnabled = True Then
            AppState.ApplyAlternateColors(Me, AppState.PanelColor, AppState.AlternateForeColor)
        End If

        ' Multiline lets the toolbar text box take any height. It is then pinned to the top edge
        ' while its X position stays the same.
        GetSearchBox.TextBox.Multiline = True
        GetSearchBox.TextBox.Location = New Point(GetSearchBox.TextBox.Location.X, 0)
        key = StringTable2.GetString(858405625)
        settingValue = String.Empty
        ' ReadSetting fills settingValue through its argument, and the value is shown upper-cased.
        ' If the read sets nothing, the box shows an empty string.
        Call AppState.ReadSetting(key, settingValue, AppState.CurrentLabel)
        GetSearchBox.TextBox.Text = UCase(settingValue)
        AppState.OpenModeActive = AppState.OpenModeActive
        Me.Icon = FormHost.Forms.MainWindow.Icon
        ' The main window stays hidden while this form is open. HandleFormClosed shows it again.
        FormHost.Forms.MainWindow.Hide()
        AppState.AnalysisPending = True

        ' Guided mode overrides both cases. For example, open mode gives 10, but open and guided
        ' together give 20.
        If AppState.OpenModeActive = True Then
            _baseLimit = 10
        Else
            _baseLimit = AppState.MaxLevels
        End If

        If AppState.GuidedMode = True Then _baseLimit = 20

        ' Assigning .Text on the combo boxes below can raise SelectedIndexChanged. With events
        ' off, those handlers exit at once until this flag is set back to True near the end of the
        ' load.
        AppState.EventsEnabled = False
        Call AppState.VerifyInstallation()

        If AppState.OpenModeActive = True Then
            Me.Text = AppState.Messages(1027)
            HelpTooltip.SetToolTip(GetComboBox, AppState.Messages(243))
            PreviewButton.Text = AppState.Messages(486)
            HelpTooltip.SetToolTip(PreviewButton, AppState.Messages(592))
        Else
            Me.Text = AppState.Messages(1028)
            SecondaryComboBox.Text = AppState.Messages(1161)
            PreviewButton.Text = AppState.Messages(486)
            HelpTooltip.SetToolTip(ScaleComboBox, AppState.Messages(1404))
            GetSubmitButton.Text = AppState.Messages(1013)
            HelpTooltip.SetToolTip(SecondaryComboBox, AppState.Messages(1404))
        End If
        ' Guided mode replaces the title chosen above with a demo or a full-version title. In
        ' non-open mode the user suffix is still appended to it further down.
        If AppState.GuidedMode = True Then
            If AppState.IsDemoVersion Then
                Me.Text = StringTable2.GetString(858405554)
            Else
                Me.Text = StringTable2.GetString(858405572)
            End If
        End If

        ' These captions and tooltips apply in every mode, on top of the mode-specific ones above.
        GetSubmitButton.Text = AppState.Messages(1013)
        HelpTooltip.SetToolTip(ApplyButton, AppState.Messages(1112))
        HelpTooltip.SetToolTip(GetSubmitButton, AppState.Messages(1182))
        GetGroupBox.Text = AppState.Messages(49)
        HelpTooltip.SetToolTip(ReductionControl, AppState.Messages(185))
        ThemeGroup.Text = AppState.Messages(210)
        ExportGroup.Text = AppState.Messages(211)
        StatusLabel.Text = AppState.Messages(219)
        CaseLabel.Text = AppState.Messages(41)
        HelpTooltip.SetToolTip(CancelButton, StringTable2.GetString(858405518) & AppState.Messages(1478))
        HelpTooltip.SetToolTip(ExportButton, AppState.Messages(891))
        InputBox.Text = UCase(AppState.OpenCaption)
        HelpTooltip.SetToolTip(LayoutComboBox, AppState.Messages(1404))
        HelpTooltip.SetToolTip(ModeComboBox, AppState.Messages(1404))
        HelpTooltip.SetToolTip(SortComboBox, AppState.Messages(1404))
        HelpTooltip.SetToolTip(GetComboBox, AppState.Messages(1404))
        HelpTooltip.SetToolTip(ScaleComboBox, AppState.Messages(1404))
        CaptionLabel.Text = AppState.Messages(323)
        PrintButton.Text = Trim(UCase(AppState.Messages(32)))
        GetApplyButton.Text = Trim(UCase(AppState.Messages(32)))
        If AppState.GuidedMode = True Then
            ThemeGroup.Text = StringTable2.GetString(858406243)
            ExportGroup.Text = StringTable2.GetString(858406254)
        End If

        If AppState.GuidedMode = False Then
            If AppState.OpenModeActive = True Then
                SecondaryComboBox.Items.Clear()
                SecondaryComboBox.Items.Add(AppState.Messages(672))
                SecondaryComboBox.Items.Add(AppState.Messages(1247))
                SecondaryComboBox.Items.Add(AppState.Messages(667))
                SecondaryComboBox.Text = AppState.Messages(672)

                ' ProbePath is either a fixed entry or a path assembled from ekz(2) and ekz(3).
                ' ekz(1) decides which one.
                If AppState.ekz(1) <> StringTable2.GetString(858406261) Then
                    AppState.ProbePath = StringTable2.GetString(858406213)
                Else
                    AppState.ProbePath = StringTable2.GetString(858406167) & AppState.ekz(2) & StringTable2.GetString(858406293) & AppState.ekz(3) & StringTable2.GetString(858405991)
                End If

                ' ProbeLength is zeroed, then CountRows is given the path and the length to fill
                ' in. The count then decides how many SecondaryComboBox choices stay.
                AppState.ProbeLength = 0
                Call AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)

                itemCount = CInt(AppState.ProbeLength)
                ' Above 250 rows only the single Messages(672) entry is kept. For example, 300
                ' rows leave one choice, while 250 keep all three.
                If itemCount > 250 Then
                    SecondaryComboBox.Items.Clear()
                    SecondaryComboBox.Items.Add(AppState.Messages(672))
                    SecondaryComboBox.Text = AppState.Messages(672)
                End If
            End If

            ' SortComboBox starts on its second entry, so ShowSetupDialog writes elr(15) = 1 until
            ' the user picks the first entry.
            SortComboBox.Items.Clear()
            SortComboBox.Items.Add(StringTable2.GetString(858405392))
            SortComboBox.Items.Add(StringTable2.GetString(858405961))
            SortComboBox.Text = StringTable2.GetString(858405961)
            ScaleComboBox.Items.Clear()
            ScaleComboBox.Items.Add(AppState.Messages(1495))
            ScaleComboBox.Items.Add(AppState.Messages(1496))
            ScaleComboBox.Text = AppState.Messages(1495)
        End If

        AppState.DeleteSurvey = False
        ' The title always ends with the upper-cased profile name. In open mode, when ekz(1)
        ' matches the compared entry, ekz(3) is added with its own label.
        If AppState.OpenModeActive = True Then
            If (AppState.ekz(11) = StringTable2.GetString(858391274)) Then
                SubtitleLabel.Text = AppState.Messages(1435)
            Else
                SubtitleLabel.Text = AppState.Messages(311)
            End If

            If AppState.ekz(1) <> StringTable2.GetString(858406261) Then
                _currentUser = AppState.ProfileName
                Me.Text = AppState.Messages(1027) & StringTable2.GetString(858405973) & UCase(AppState.Messages(324)) & StringTable2.GetString(858405921) & UCase(_currentUser) & StringTable2.GetString(858405935)
            Else
                _currentUser = AppState.ProfileName
                Me.Text = AppState.Messages(1027) & StringTable2.GetString(858405973) & UCase(AppState.Messages(324)) & StringTable2.GetString(858405921) & UCase(_currentUser) & StringTable2.GetString(858405940) & UCase(AppState.Messages(979)) & StringTable2.GetString(858405921) & AppState.ekz(3) & StringTable2.GetString(858405935)
            End If
        Else
            _currentUser = AppState.ProfileName
            Me.Text = Me.Text & StringTable2.GetString(858405973) & UCase(AppState.Messages(324)) & StringTable2.GetString(858405921) & UCase(_currentUser) & StringTable2.GetString(858405935)
        End If

        ' These three keys are cleared again in HandleFormClosing, so each session starts and ends
        ' without them.
        entry = StringTable2.GetString(858405888)
        AppState.ClearSetting(entry)
        entry = StringTable2.GetString(858405910)
        AppState.ClearSetting(entry)
        entry = StringTable2.GetString(858406122)
        AppState.ClearSetting(entry)

        GetSubmitButton.Visible = True
        AnnotatedChart.Visible = False
        AlternateChart.Visible = False
        OverlayChart.Visible = False
        CaseLabel.Visible = True
        GetGroupBox.Visible = True
        ThemeGroup.Visible = True
        ExportGroup.Visible = True
        LayoutComboBox.Visible = True
        ModeComboBox.Visible = True
        PreviewButton.Visible = True
        GetComboBox.Visible = True
        ScaleComboBox.Enabled = True

        ' The extra upper-cased entry is added only when ekz(11) matches and the feature flag is
        ' on. The selection stays on Messages(672).
        If AppState.OpenModeActive = True Then
            featureFlag = 0
            entry = StringTable2.GetString(858391958)
            If AppState.IsFeatureEnabled(entry) = True Then featureFlag = 1
            If ((AppState.ekz(11) = StringTable2.GetString(858391274)) And (featureFlag = 1)) Then
                SecondaryComboBox.Items.Add(UCase(AppState.Messages(1360)))
                SecondaryComboBox.Text = AppState.Messages(672)
            End If
        End If

        NotesBox.Visible = False
        StatusLabel.Visible = False

        If AppState.OpenModeActive = True Then
            StatusLabel.Text = AppState.Messages(1440)
            StatusLabel.Visible = True
        Else
            SecondaryComboBox.Visible = True
            ScaleComboBox.Visible = True
        End If

        GetSubmitButton.Visible = True
        CaseLabel.Visible = True
        GetGroupBox.Visible = True
        ThemeGroup.Visible = True
        ExportGroup.Visible = True
        LayoutComboBox.Visible = True
        ModeComboBox.Visible = True
        PreviewButton.Visible = True
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        LayoutComboBox.Items.Clear()
        ModeComboBox.Items.Clear()
        GetComboBox.Items.Clear()

        ' Each list gets the numbers 1 to _baseLimit, formatted by Str, so open mode gives ten
        ' items such as " 1". When _baseLimit is below 1, the loop adds nothing and the lists stay
        ' empty.
        If AppState.GuidedMode = False Or AppState.IsDemoVersion Then
            For _rowIndex = 1 To _baseLimit
                LayoutComboBox.Items.Add(Str(_rowIndex))
                ModeComboBox.Items.Add(Str(_rowIndex))
                GetComboBox.Items.Add(Str(_rowIndex))
            Next
            LayoutComboBox.Text = StringTable2.GetString(858406142)
            ModeComboBox.Text = StringTable2.GetString(858406086)
            GetComboBox.Text = StringTable2.GetString(858406142)
            GetComboBox.Visible = True
        Else
            ' In guided mode outside the demo, numbering starts at 2. With the guided limit of 20
            ' that gives 19 items per list, and GetComboBox gets no default text here.
            For _rowIndex = 2 To _baseLimit
                LayoutComboBox.Items.Add(Str(_rowIndex))
                ModeComboBox.Items.Add(Str(_rowIndex))
                GetComboBox.Items.Add(Str(_rowIndex))
            Next
            LayoutComboBox.Text = StringTable2.GetString(858406086)
            ModeComboBox.Text = StringTable2.GetString(858406094)
        End If

        ' The progress form shown during startup is closed once the lists are ready.
        FormHost.Forms.ProgressForm.Close()
        StatusLabel.Visible = False
        AppState.ModuleNumber = 1
        ' Events are re-enabled only after every list and text is set, so the assignments above
        ' never reached the combo handlers.
        AppState.EventsEnabled = True
        FormHost.Forms.MainWindow.WindowState = FormWindowState.Minimized
        Me.Visible = True
        Me.WindowState = FormWindowState.Maximized
        If AppState.GuidedMode = False Then
            ReportBuilder.CheckThresholds()
        End If
        ' Outside guided mode, open mode runs the analysis straight away with AnalysisPending
        ' cleared. Otherwise it offers four secondary choices and calls ShowOverview.
        If AppState.GuidedMode = False Then
            If AppState.OpenModeActive = True Then
                AppState.ekz(7) = StringTable2.GetString(858401974)
                AppState.AnalysisPending = False
                Call ReportBuilder.RunAnalysis()
                StatusLabel.Text = AppState.Messages(1440)
                StatusLabel.Visible = True
            Else
                SecondaryComboBox.Items.Clear()
                SecondaryComboBox.Items.Add(AppState.Messages(1149))
                SecondaryComboBox.Items.Add(AppState.Messages(1247))
                SecondaryComboBox.Items.Add(AppState.Messages(672))
                SecondaryComboBox.Items.Add(AppState.Messages(667))
                SecondaryComboBox.Text = AppState.Messages(1149)
                StatusLabel.Text = AppState.Messages(1440)
                StatusLabel.Visible = True
                ' Refresh paints the status label at once, so the message shows while ShowOverview
                ' does its work.
                StatusLabel.Refresh()
                Call ShowOverview()
            End If
        Else
            ' Guided layout: it hides the group box, print button, sort and level combos, shows
            ' the help, close and pairing buttons, and cuts the secondary and scale lists down to
            ' one entry each.
            ReductionCaption.Text = AppState.Messages(49)
            HelpButton.Text = AppState.Messages(672)
            CloseButton.Text = AppState.Messages(218)
            ' The pairing caption follows AppState._isLocked.
            If AppState._isLocked = True Then
                PairingButton.Text = AppState.Messages(1360)
            Else
                PairingButton.Text = AppState.Messages(316)
            End If

            ' Indexes 0 and 1 assume the context menu already holds at least two items.
            RowContextMenu.Items(0).Text = AppState.Messages(1737)
            RowContextMenu.Items(1).Text = AppState.Messages(1736)
            GetGroupBox.Visible = False
            PrintButton.Visible = False
            HelpButton.Visible = True
            CloseButton.Visible = True
            SortComboBox.Visible = False
            GetComboBox.Visible = False
            HelpButton.Visible = True
            PairingButton.Visible = True
            AppState.ekz(7) = StringTable2.GetString(858401974)
            SecondaryComboBox.Items.Clear()
            SecondaryComboBox.Items.Add(AppState.Messages(672))
            SecondaryComboBox.Text = AppState.Messages(672)
            ScaleComboBox.Items.Clear()
            ScaleComboBox.Items.Add(AppState.Messages(1495))
            ScaleComboBox.Text = AppState.Messages(1495)
            StatusLabel.Text = AppState.Messages(1440)
            StatusLabel.Visible = True
        End If

        ' When HidePairing is set, the button stays visible but disabled.
        If AppState.HidePairing = True Then
            PairingButton.Enabled = False
        End If

        WindowState = FormWindowState.Maximized
        ' The activation logic is called directly, so it runs once after the load has finished
        ' setting everything up.
        OnFormActivated(Me, New EventArgs())
    End Sub

    ''' <summary>
    ''' Marks the form as closed, sets the module number back to 0, hides the progress indicator and
    ''' clears the setting keys this form uses. These include the key the combo handlers clear and
    ''' the three keys cleared at load.
    ''' </summary>
    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        AppState.FormOpen = False
        AppState.ModuleNumber = 0
        FormHost.Forms.ProgressForm.ProgressIndicator.Visible = False
        Dim key As String = StringTable2.GetString(858406102)
        AppState.ClearSetting(key)
        key = StringTable2.GetString(858406051)
        AppState.ClearSetting(key)
        key = StringTable2.GetString(858406064)
        AppState.ClearSetting(key)
        key = StringTable2.GetString(858405609)
        AppState.ClearSetting(key)
        key = StringTable2.GetString(858405888)
        AppState.ClearSetting(key)
        key = StringTable2.GetString(858405910)
        AppState.ClearSetting(key)
        key = StringTable2.GetString(858406122)
        AppState.ClearSetting(key)
        key = StringTable2.GetString(858391958)
        AppState.ClearSetting(key)
        key = StringTable2.GetString(858406022)
        AppState.ClearSetting(key)
        key = StringTable2.GetString(858406037)
        AppState.ClearSetting(key)
        ' Guided sessions clear a further set of keys, including the feature key read in
        ' ShowSetupDialog, and reset PendingCount and ExtendedMode.
        If AppState.GuidedMode = True Then
            key = StringTable2.GetString(858393557)
            AppState.ClearSetting(key)
            key = StringTable2.GetString(858393876)
            AppState.ClearSetting(key)
            key = StringTable2.GetString(858394068)
            AppState.ClearSetting(key)
            key = StringTable2.GetString(858406757)
            AppState.ClearSetting(key)
            key = StringTable2.GetString(858406782)
            AppState.ClearSetting(key)
            key = StringTable2.GetString(858406747)
            AppState.ClearSetting(key)
            key = StringTable2.GetString(858406701)
            AppState.ClearSetting(key)
            key = StringTable2.GetString(858406659)
            AppState.ClearSetting(key)
            key = StringTable2.GetString(858406673)
            AppState.ClearSetting(key)
            key = StringTable2.GetString(858406037)
            AppState.ClearSetting(key)
            key = StringTable2.GetString(858406891)
            AppState.ClearSetting(key)
            key = StringTable2.GetString(858406908)
            AppState.ClearSetting(key)
            AppState.GuidedMode = False
            AppState.PendingCount = 0
            AppState.ExtendedMode = False
        End If
        ' Guided mode is switched off on every close, whatever mode the form was opened in.
        AppState.GuidedMode = False
    End Sub
End Class
