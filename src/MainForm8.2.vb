' Runs the main form's startup when it loads, then leaves the form shown and maximized. It
' registers the component licence, makes sure the shared data folder exists, allows only one
' running instance through a named mutex, makes sure the per-user registry key exists, then runs
' the trial check and loads preferences. Captions, tooltips, culture and menu texts are then
' filled in by several Select Case blocks on AppState.UnitIndex. After the panels are sized and
' the view is built, a licence and trial section runs. AppState.HasError, _configLoaded and
' ReadMode steer it, and it reads and writes registry values and key files under the common
' application data folder. Most steps share state through AppState and form fields, so their order
' matters: later blocks read captions, paths and flags that earlier blocks set.
#Region " Imports "

Imports System.Threading
Imports System.Globalization
Imports Microsoft.Win32
Imports Syncfusion.Licensing

#End Region

Partial Class MainForm8
    Inherits System.Windows.Forms.Form

#Region " FormLoad "

    ''' <summary>
    ''' Handles MyBase.Load, so it runs once before the form first appears. One early Exit Sub,
    ''' taken when the activation prompt is cancelled, skips every step after that prompt, including
    ''' the final refresh and the cursor reset.
    ''' </summary>
    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Syncfusion licence key
        SyncfusionLicenseProvider.RegisterLicense(StringTable2.GetString(858351914))

        ' The form stays hidden through the slow setup below and is shown only after the panels
        ' are sized and InitializeView and RefreshForm have run.
        Me.Hide()
        '<<
        ' PrepareStartup() is left out: no file holds its body.
        '<<
        Dim appData As String

        ' RefreshForm runs this early only in dark mode. It runs again later on every path that
        ' reaches the end of the method.
        If AppState.DarkModeEnabled = True Then
            RefreshForm()
        End If

        _runClock.Start()

        ' Cursor.Current can fall back to the default once the message loop runs, for example
        ' after DoEvents or a dialog. That is why the wait cursor is set again at several points
        ' further down.
        Cursor.Current = Cursors.WaitCursor

        ' The folder is machine-wide, not per-user: the common application data path plus a fixed
        ' suffix from the string table.
        appData = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + StringTable2.GetString(858352065)

        If System.IO.Directory.Exists(appData) = False Then

            ' CreateDirectory also creates any missing parent folders.
            System.IO.Directory.CreateDirectory(appData)

        End If

        AppState.IsBusy = False

        Application.EnableVisualStyles()

        ' Lets pending paint and input messages run before ContentPanel is redrawn, while the form
        ' is still hidden.
        Application.DoEvents()

        ContentPanel.Refresh()

        '---------------------------------------------------
        'START OF SOLUTION USED : mutex
        '---------------------------------------------------
        If AppState.LanguageChanged = False Then

            ' Receives the mutex constructor's createdNew result.
            Dim bo As Boolean
            ' createdNew is False when a mutex of this name exists, this process's own included, so
            ' the reload after a language change skips this block. When it is False the message is
            ' shown and End stops the process at once, without running form closing events.
            _singleInstanceMutex = New Mutex(True, StringTable2.GetString(858352032), bo)
            ' A second instance sees False here, shows the message and ends, leaving the first
            ' instance untouched.
            If bo = False Then
                MessageBox.Show(StringTable2.GetString(858352044))
                End
            End If
            ' The mutex is held in a form field, so it stays referenced as long as the form lives.
            ' KeepAlive also marks it reachable up to this call.
            GC.KeepAlive(_singleInstanceMutex)
        End If
        '---------------------------------------------------
        'END OF SOLUTION USED : mutex
        '---------------------------------------------------

        Dim softwareKey As RegistryKey
        ' OpenSubKey with writable True returns Nothing when the key does not exist, which the
        ' test below uses to detect a first run.
        softwareKey = My.Computer.Registry.CurrentUser.OpenSubKey(StringTable2.GetString(858351714), True)
        If softwareKey Is Nothing Then
            ' The branch creates the key and then writes a default string value, whose id the
            ' trial branch compares against later. CheckTrialRegistry is called on both paths, so
            ' it always runs after the key exists.
            My.Computer.Registry.CurrentUser.CreateSubKey(StringTable2.GetString(858351714))
            ' My.Computer.Registry.SetValue takes a full key path that includes the hive name, and
            ' it creates the key if it is missing.
            My.Computer.Registry.SetValue(StringTable2.GetString(858265822), StringTable2.GetString(858351736), StringTable2.GetString(858418117), RegistryValueKind.String)
            AppState.CheckTrialRegistry()
        Else
            AppState.CheckTrialRegistry()
        End If

        Cursor.Current = Cursors.WaitCursor

        ' Preferences are loaded here and loaded again after LoadSelectedMode, so the second load
        ' sees the culture chosen by the switch below.
        AppState.LoadPreferences()

        '---------------------------------------------------
        'ToolTip : INIZIO
        '---------------------------------------------------
        MainToolTip.UseFading = True
        ' Times are in milliseconds: a tooltip appears after 100 ms of hovering and stays for 3
        ' seconds. ShowAlways lets it show even when the form is not the active window.
        MainToolTip.UseAnimation = True
        MainToolTip.IsBalloon = True
        MainToolTip.ShowAlways = True
        MainToolTip.AutoPopDelay = 3000
        MainToolTip.InitialDelay = 100

        ' AppState.Messages is read by numeric index throughout. Every index used here must exist
        ' in the loaded message table.
        MainToolTip.SetToolTip(Me.PictureBox1, AppState.Messages(1446))

        '---------------------------------------------------------------""""""""""'
        ' S W I T C H : INIZIO
        '---------------------------------------------------------------""""""""""'
        Select Case AppState.UnitIndex

            ' Each case picks a flag image, culture, language suffix and captions for one unit
            ' index. Images 5 to 8 go with cases 1 to 4.
            Case 1

                GetPictureBox30().Image = IconImageList.Images(5)
                ' One string id feeds both CultureName and the CultureInfo, so the stored name and
                ' the culture object always agree.
                AppState.CultureName = StringTable2.GetString(858351687)
                AppState.Culture = CultureInfo.CreateSpecificCulture(StringTable2.GetString(858351687))
                AppState.LanguageSuffix = StringTable2.GetString(858401067)

                LanguageLabel.Text = UCase(StringTable2.GetString(858351692))
                GetRadioButton38().Text = StringTable2.GetString(858347025)
                GetRadioButton37().Text = StringTable2.GetString(858347063)

                MainToolTip.SetToolTip(GetRadioButton38(), StringTable2.GetString(858351651))
                MainToolTip.SetToolTip(GetRadioButton37(), StringTable2.GetString(858351858))
                MainToolTip.SetToolTip(GetLabMenu2Button(), StringTable2.GetString(858351751))
                MainToolTip.SetToolTip(GetLabMenu3Button(), StringTable2.GetString(858352431))
                MainToolTip.SetToolTip(GetLabMenu4Button(), StringTable2.GetString(858352618))

                _baseTitle = StringTable2.GetString(858352552)
                _countSuffix = StringTable2.GetString(858352573)
                ' These three fields take the radio buttons' captions before this case overwrites
                ' them a few lines down. They therefore carry the caption the buttons held on
                ' entry, not the new one.
                _userName = StringTable2.GetString(858352530) + UCase(GetRadioButton33().Text)
                _organization = StringTable2.GetString(858352530) + UCase(GetRadioButton34().Text)
                _hostName = StringTable2.GetString(858352530) + UCase(GetRadioButton32().Text)
                ' Only this panel caption is upper-cased in cases 1, 3 and 4; case 2 sets it as
                ' stored.
                GetPanel16().Text = UCase(StringTable2.GetString(858352228))
                SideGroupBox.Text = StringTable2.GetString(858346815)
                label3.Text = UCase(StringTable2.GetString(858352249))
                GetRadioButton34().Text = StringTable2.GetString(858347087)
                GetRadioButton33().Text = StringTable2.GetString(858347072)
                GetRadioButton32().Text = StringTable2.GetString(858347125)

                MainToolTip.SetToolTip(GetRadioButton34(), StringTable2.GetString(858352204))
                MainToolTip.SetToolTip(GetRadioButton33(), StringTable2.GetString(858352171))
                MainToolTip.SetToolTip(GetRadioButton32(), StringTable2.GetString(858352128))

            ' Case 2 reuses string id 858352881 for both the panel caption and _baseTitle, so the
            ' title matches the panel text, which is not upper-cased here.
            Case 2

                GetPictureBox30().Image = IconImageList.Images(6)
                AppState.CultureName = StringTable2.GetString(858352153)
                AppState.Culture = CultureInfo.CreateSpecificCulture(StringTable2.GetString(858352153))
                AppState.LanguageSuffix = StringTable2.GetString(858401154)

                LanguageLabel.Text = UCase(StringTable2.GetString(858352358))
                GetRadioButton38().Text = StringTable2.GetString(858352379)
                GetRadioButton37().Text = StringTable2.GetString(858352334)

                MainToolTip.SetToolTip(GetRadioButton38(), StringTable2.GetString(858352344))
                MainToolTip.SetToolTip(GetRadioButton37(), StringTable2.GetString(858353013))
                MainToolTip.SetToolTip(GetLabMenu2Button(), StringTable2.GetString(858352921))
                MainToolTip.SetToolTip(GetLabMenu3Button(), StringTable2.GetString(858353077))
                MainToolTip.SetToolTip(GetLabMenu4Button(), StringTable2.GetString(858352707))

                _countSuffix = StringTable2.GetString(858352645)
                _userName = StringTable2.GetString(858352666) + UCase(GetRadioButton33().Text)
                _organization = StringTable2.GetString(858352666) + UCase(GetRadioButton34().Text)
                _hostName = StringTable2.GetString(858352666) + UCase(GetRadioButton32().Text)
                GetPanel16().Text = StringTable2.GetString(858352881)
                SideGroupBox.Text = StringTable2.GetString(858352844)
                label3.Text = UCase(StringTable2.GetString(858352808))
                GetRadioButton34().Text = StringTable2.GetString(858467201)
                GetRadioButton33().Text = StringTable2.GetString(858352773)
                GetRadioButton32().Text = StringTable2.GetString(858352787)

                MainToolTip.SetToolTip(GetRadioButton34(), StringTable2.GetString(858353507))
                MainToolTip.SetToolTip(GetRadioButton33(), StringTable2.GetString(858353476))
                MainToolTip.SetToolTip(GetRadioButton32(), StringTable2.GetString(858353500))

                _baseTitle = StringTable2.GetString(858352881)

            ' Case 3 shares the RadioButton37 caption id with case 1.
            Case 3

                GetPictureBox30().Image = IconImageList.Images(7)
                AppState.CultureName = StringTable2.GetString(858353470)
                AppState.Culture = CultureInfo.CreateSpecificCulture(StringTable2.GetString(858353470))
                AppState.LanguageSuffix = StringTable2.GetString(858401225)

                LanguageLabel.Text = UCase(StringTable2.GetString(858353415))
                GetRadioButton38().Text = StringTable2.GetString(858353633)
                GetRadioButton37().Text = StringTable2.GetString(858347063)

                MainToolTip.SetToolTip(GetRadioButton38(), StringTable2.GetString(858353648))
                MainToolTip.SetToolTip(GetRadioButton37(), StringTable2.GetString(858353559))
                MainToolTip.SetToolTip(GetLabMenu2Button(), StringTable2.GetString(858353158))
                MainToolTip.SetToolTip(GetLabMenu3Button(), StringTable2.GetString(858353353))
                MainToolTip.SetToolTip(GetLabMenu4Button(), StringTable2.GetString(858349922))

                _countSuffix = StringTable2.GetString(858349879)
                _userName = StringTable2.GetString(858349828) + UCase(GetRadioButton33().Text)
                _organization = StringTable2.GetString(858349828) + UCase(GetRadioButton34().Text)
                _hostName = StringTable2.GetString(858349828) + UCase(GetRadioButton32().Text)
                GetPanel16().Text = UCase(StringTable2.GetString(858350050))
                SideGroupBox.Text = StringTable2.GetString(858350069)
                label3.Text = UCase(StringTable2.GetString(858350029))
                GetRadioButton34().Text = StringTable2.GetString(858349989)
                GetRadioButton33().Text = StringTable2.GetString(858350006)
                GetRadioButton32().Text = StringTable2.GetString(858350013)

                MainToolTip.SetToolTip(GetRadioButton34(), StringTable2.GetString(858349961))
                MainToolTip.SetToolTip(GetRadioButton33(), StringTable2.GetString(858349673))
                MainToolTip.SetToolTip(GetRadioButton32(), StringTable2.GetString(858349643))

                _baseTitle = StringTable2.GetString(858349610)

            ' Case 4 shares the RadioButton38 caption id with case 2, and _baseTitle is the
            ' upper-cased form of the panel caption id.
            Case 4

                GetPictureBox30().Image = IconImageList.Images(8)
                AppState.CultureName = StringTable2.GetString(858349629)
                AppState.Culture = CultureInfo.CreateSpecificCulture(StringTable2.GetString(858349629))
                AppState.LanguageSuffix = StringTable2.GetString(858401045)

                LanguageLabel.Text = UCase(StringTable2.GetString(858349578))
                GetRadioButton38().Text = StringTable2.GetString(858352379)
                GetRadioButton37().Text = StringTable2.GetString(858349795)

                MainToolTip.SetToolTip(GetRadioButton38(), StringTable2.GetString(858349805))
                MainToolTip.SetToolTip(GetRadioButton37(), StringTable2.GetString(858349712))
                MainToolTip.SetToolTip(GetLabMenu2Button(), StringTable2.GetString(858350340))
                MainToolTip.SetToolTip(GetLabMenu3Button(), StringTable2.GetString(858350539))
                MainToolTip.SetToolTip(GetLabMenu4Button(), StringTable2.GetString(858350481))

                _countSuffix = StringTable2.GetString(858350175)
                _userName = StringTable2.GetString(858350124) + UCase(GetRadioButton33().Text)
                _organization = StringTable2.GetString(858350124) + UCase(GetRadioButton34().Text)
                _hostName = StringTable2.GetString(858350124) + UCase(GetRadioButton32().Text)
                GetPanel16().Text = UCase(StringTable2.GetString(858350084))
                SideGroupBox.Text = StringTable2.GetString(858350311)
                label3.Text = UCase(StringTable2.GetString(858350275))
                GetRadioButton34().Text = StringTable2.GetString(858350296)
                GetRadioButton33().Text = StringTable2.GetString(858350244)
                GetRadioButton32().Text = StringTable2.GetString(858350259)

                MainToolTip.SetToolTip(GetRadioButton34(), StringTable2.GetString(858350268))
                MainToolTip.SetToolTip(GetRadioButton33(), StringTable2.GetString(858350236))
                MainToolTip.SetToolTip(GetRadioButton32(), StringTable2.GetString(858350975))

                _baseTitle = UCase(StringTable2.GetString(858350084))

            ' Every string id and the image index match case 1, so any unit index other than 2, 3
            ' or 4 gets the case 1 setup. Only the order of the first three assignments differs.
            Case Else

                GetPictureBox30().Image = IconImageList.Images(5)
                AppState.Culture = CultureInfo.CreateSpecificCulture(StringTable2.GetString(858351687))
                AppState.LanguageSuffix = StringTable2.GetString(858401067)
                AppState.CultureName = StringTable2.GetString(858351687)

                LanguageLabel.Text = UCase(StringTable2.GetString(858351692))
                GetRadioButton38().Text = StringTable2.GetString(858347025)
                GetRadioButton37().Text = StringTable2.GetString(858347063)

                MainToolTip.SetToolTip(GetRadioButton38(), StringTable2.GetString(858351651))
                MainToolTip.SetToolTip(GetRadioButton37(), StringTable2.GetString(858351858))
                MainToolTip.SetToolTip(GetLabMenu2Button(), StringTable2.GetString(858351751))
                MainToolTip.SetToolTip(GetLabMenu3Button(), StringTable2.GetString(858352431))
                MainToolTip.SetToolTip(GetLabMenu4Button(), StringTable2.GetString(858352618))

                _countSuffix = StringTable2.GetString(858352573)
                _userName = StringTable2.GetString(858352530) + UCase(GetRadioButton33().Text)
                _organization = StringTable2.GetString(858352530) + UCase(GetRadioButton34().Text)
                _hostName = StringTable2.GetString(858352530) + UCase(GetRadioButton32().Text)
                GetPanel16().Text = UCase(StringTable2.GetString(858352228))
                SideGroupBox.Text = StringTable2.GetString(858346815)
                label3.Text = UCase(StringTable2.GetString(858352249))
                GetRadioButton34().Text = StringTable2.GetString(858347087)
                GetRadioButton33().Text = StringTable2.GetString(858347072)
                GetRadioButton32().Text = StringTable2.GetString(858347125)

                MainToolTip.SetToolTip(GetRadioButton34(), StringTable2.GetString(858352204))
                MainToolTip.SetToolTip(GetRadioButton33(), StringTable2.GetString(858352171))
                MainToolTip.SetToolTip(GetRadioButton32(), StringTable2.GetString(858352128))

                _baseTitle = StringTable2.GetString(858352552)

        End Select
        '---------------------------------------------------------------""""""""""
        ' S W I T C H : FINE
        '---------------------------------------------------------------""""""""""

        GetInterfaceLabel().Text = LTrim(AppState.Messages(1242))

        ' Runs after the culture and language suffix are set, so the mode it loads can depend on
        ' them.
        AppState.LoadSelectedMode()

        Cursor.Current = Cursors.WaitCursor

        ' HasError starts True so that the licence block below runs, unless one of the calls in
        ' between clears it. Later branches set it False only when a trial file or licence file is
        ' accepted.
        AppState.HasError = True

        ' Stays False through preferences, paths, data source and the configuration step. It is
        ' set True again once ReadMode is back to 0.
        AppState.EventsEnabled = False

        Dim appPath As String = String.Empty

        AppState.LoadPreferences()

        ' Paths must be loaded before the data source, because DataSourcePath is read right after
        ' these calls.
        AppState.LoadPaths()

        AppState.LoadDataSource()

        If AppState.DataSourcePath.Contains(StringTable2.GetString(858350940)) Then
            ' Replace changes every occurrence of the substring, not just the first; the Contains
            ' test only avoids a needless copy.
            AppState.DataSourcePath = AppState.DataSourcePath.Replace(StringTable2.GetString(858350940), StringTable2.GetString(858350890))
        End If

        Dim select0 As String = StringTable2.GetString(858350899)
        Dim from0 As String = StringTable2.GetString(858350861)
        Dim where0 As String = StringTable2.GetString(858351085) + AppState.DataSourcePath
        ' The connection string is three fixed pieces from the string table, with the data source
        ' path appended as-is at the end.
        Dim inout0 As String = select0 + from0 + where0

        ' The connection is constructed here but not opened. The constructor parses the string and
        ' throws ArgumentException if it is malformed, so a bad DataSourcePath fails at this line.
        Dim Configura As SqlClient.SqlConnection = New SqlClient.SqlConnection(inout0)

        Dim PpP As String

        '---------------------------------------------------------------""""""""""
        ' S W I T C H : INIZIO
        '---------------------------------------------------------------""""""""""
        Select Case AppState.UnitIndex

            ' There is no Case Else in this switch. For any other unit index PpP stays Nothing,
            ' and TextFileCaption, the menu button and the two buttons keep their earlier texts.
            ' Cases 1 and 2 share the same PpP id.
            Case 1

                AppState.TextFileCaption = StringTable2.GetString(858351045)
                PpP = StringTable2.GetString(858351039)

                GetLabMenu1Button().Text = StringTable2.GetString(858350985)
                GetButton15().Text = StringTable2.GetString(858350693)
                GetButton14().Text = StringTable2.GetString(858350719)
                NoteLabel.Text = UCase(StringTable2.GetString(858350675))

            Case 2

                AppState.TextFileCaption = StringTable2.GetString(858350632)
                PpP = StringTable2.GetString(858351039)

                GetLabMenu1Button().Text = StringTable2.GetString(858350826)
                GetButton15().Text = StringTable2.GetString(858350792)
                GetButton14().Text = StringTable2.GetString(858350758)
                NoteLabel.Text = UCase(StringTable2.GetString(858350782))

            Case 3

                AppState.TextFileCaption = StringTable2.GetString(858350744)
                PpP = StringTable2.GetString(858351448)

                GetLabMenu1Button().Text = StringTable2.GetString(858351402)
                GetButton15().Text = StringTable2.GetString(858351375)
                GetButton14().Text = StringTable2.GetString(858351591)
                NoteLabel.Text = UCase(StringTable2.GetString(858351609))

            Case 4

                AppState.TextFileCaption = StringTable2.GetString(858351573)
                PpP = StringTable2.GetString(858351518)

                GetLabMenu1Button().Text = StringTable2.GetString(858351209)
                GetButton15().Text = StringTable2.GetString(858351183)
                GetButton14().Text = StringTable2.GetString(858351147)
                NoteLabel.Text = UCase(StringTable2.GetString(858351110))

        End Select
        '---------------------------------------------------------------""""""""""
        ' S W I T C H : FINE
        '---------------------------------------------------------------""""""""""

        GetLabMenu1Button().Text = UCase(GetLabMenu1Button().Text)

        ' ItemContextMenu needs at least three items, or indexing throws
        ' ArgumentOutOfRangeException.
        ItemContextMenu.Items(1).Text = AppState.Messages(1715)
        ItemContextMenu.Items(0).Text = AppState.Messages(1721)
        ' Item 2 takes the caption chosen in the switch above. For an unknown unit index it is
        ' whatever TextFileCaption already held.
        ItemContextMenu.Items(2).Text = AppState.TextFileCaption


        ' All three menu buttons get the same prefix from one string id, followed by a trimmed
        ' message.
        GetLabMenu2Button().Text = StringTable2.GetString(858393178) & Trim(AppState.Messages(166))
        GetLabMenu3Button().Text = StringTable2.GetString(858393178) & Trim(AppState.Messages(3))
        GetLabMenu4Button().Text = StringTable2.GetString(858393178) & Trim(AppState.Messages(18))

        ' If PpP is still Nothing, VB's & treats it as an empty string, so the caption is just the
        ' trimmed message.
        GetButton13().Text = Trim(AppState.Messages(1571)) & PpP

        ' The list is cleared first, so reloading the form does not append a second copy of the
        ' four fixed entries. Their order gives indexes 0 to 3.
        SetComboBox29.Items.Clear()

        SetComboBox29.Items.Add(StringTable2.GetString(858351330))
        SetComboBox29.Items.Add(StringTable2.GetString(858351340))
        SetComboBox29.Items.Add(StringTable2.GetString(858351358))
        SetComboBox29.Items.Add(StringTable2.GetString(858351305))

        LimitLabel.Text = UCase(AppState.Messages(1292))

        SizeLabel.Text = AppState.Messages(316)
        TotalLabel.Text = AppState.Messages(478)
        DateLabel.Text = AppState.Messages(672)
        ProgressLabel.Text = UCase(AppState.Messages(785))
        PathLabel.Text = AppState.Messages(959)
        RateLabel.Text = AppState.Messages(770)
        UserLabel.Text = AppState.Messages(1451)
        GroupLabel.Text = AppState.Messages(662)
        Export_i.Text = AppState.Messages(331)
        OwnerLabel.Text = AppState.Messages(943)
        GetLabel43().Text = AppState.Messages(371)
        HelpLabel.Text = AppState.Messages(223)
        ActionLabel.Text = AppState.Messages(824)
        VersionLabel.Text = UCase(AppState.Messages(1462))

        MainToolTip.SetToolTip(Me.ActionLabel, AppState.Messages(939))
        MainToolTip.SetToolTip(GetLabel43(), AppState.Messages(1141))
        MainToolTip.SetToolTip(Me.HelpLabel, AppState.Messages(1140))

        ' Three trimmed messages are joined with the same separator id between them.
        MainToolTip.SetToolTip(GetLabel41(), Trim(AppState.Messages(943)) & StringTable2.GetString(858392945) & Trim(AppState.Messages(46)) & StringTable2.GetString(858392945) & Trim(AppState.Messages(52)))

        Dim p1 As String = LCase(AppState.Messages(1332))
        Dim p2 As String = LCase(AppState.Messages(235))

        ' The inputs are lower-cased first because ToTitleCase leaves words that are entirely
        ' upper case unchanged. For example, "FILE" stays "FILE", while "file" becomes "File".
        ' These calls use the thread's CurrentCulture, not AppState.Culture.
        Dim a1 As String = CultureInfo.CurrentCulture.TextInfo.ToTitleCase(p1)
        Dim a2 As String = CultureInfo.CurrentCulture.TextInfo.ToTitleCase(p2)
        Dim a3 As String = CultureInfo.CurrentCulture.TextInfo.ToTitleCase(AppState.Messages(1462))

        AppState.CapitalizeFirst(AppState.Messages(1462))

        ' Label41 reads Messages(1462) directly, so CapitalizeFirst affects this caption only
        ' through its parameter.
        GetLabel41().Text = AppState.Messages(1462)

        ' _titleText keeps the caption as it stood at this point. Later changes to the label do
        ' not update it.
        _titleText = GetLabel41().Text

        PrimaryButton.Text = UCase(AppState.Messages(1569))

        BackButton.Text = UCase(AppState.Messages(1572))

        NextButton.Text = UCase(AppState.Messages(1573))

        ' Setting Text after the items are added shows a caption in the combo box that is not one
        ' of the four list entries.
        SetComboBox29.Text = UCase(AppState.Messages(1574))

        '----> apertura ed elaborazione del file Configura

        AppState.ReadMode = 971

        ' ReadMode is 971 only for the duration of LoadConfiguration and is reset to 0 right
        ' after.
        ' LoadConfiguration() is left out: no file holds its body.

        AppState.ReadMode = 0

        ' Events are re-enabled only after ReadMode has returned to 0, so handlers do not fire
        ' while the configuration is being read.
        AppState.EventsEnabled = True

        '-------------------------------------------------------------------------------------------
        GetPanel27().Width = ContentPanel.Width
        ' The child panels are kept 50 pixels narrower than Panel27, which takes the ContentPanel
        ' width. Example: 1200 gives 1150. The widths are set before InitializeView and
        ' RefreshForm run.
        SetPanel39.Width = CInt(GetPanel27().Width - 50)
        GetPanel35().Width = CInt(GetPanel27().Width - 50)
        GetPanel28().Width = CInt(GetPanel27().Width - 50)
        GetPanel31().Width = CInt(GetPanel27().Width - 50)
        '-------------------------------------------------------------------------------------------

        InitializeView(Me, New System.EventArgs)

        ' InitializeView runs before RefreshForm, so the refresh works on the view that was just
        ' built.
        RefreshForm()

        ' The window state is set before Show, so the form appears maximized without a visible
        ' resize.
        Me.WindowState = FormWindowState.Maximized

        Me.Show()

        ' stato is never changed from 0, so the block below always runs.
        Dim stato As Short = 0 'OK

        Cursor.Current = Cursors.WaitCursor

        If stato = 0 Then

            ' Only entered while HasError is still True from the assignment made before the
            ' preferences were loaded.
            If AppState.HasError = True Then
                Dim licenseKey As String
                ' licenseKey is passed while still Nothing.
                AppState.CheckLicenseOnStartup(licenseKey)
                ' When the configuration is loaded, the licence prompt items are hidden. The group
                ' box moves up to 10 pixels above Label43's top, for example from a top of 200 to
                ' 190. Label21 gets the status text that is compared again near the end of this
                ' method.
                If AppState._configLoaded = True Then
                    GetLabel43().Enabled = False
                    GetPictureBox44().Visible = False
                    GetLabel43().Visible = False
                    GetGroupBox18().Top = CInt(GetLabel43().Top - 10)
                    GetLabel21.Text = StringTable2.GetString(858351320)
                    GetLabel21.Refresh()
                End If
                ' Not configured: either prompt for an activation value (ReadMode 555) or fall
                ' back to the trial file on disk.
                If AppState._configLoaded = False Then
                    ' ReadMode was reset to 0 after LoadConfiguration, so this branch runs only if
                    ' InitializeView, RefreshForm or CheckLicenseOnStartup set it to 555.
                    If AppState.ReadMode = 555 Then
                        ' The first prompt uses title message 1252, and every retry uses 1253.
                        Dim title As String = AppState.Messages(1252)
                        Dim m2 As String
                        Do
                            ' InputBox returns an empty string on Cancel. The loop repeats until
                            ' the upper-cased input is exactly 8 characters or empty; for example,
                            ' 5 characters prompts again.
                            m2 = UCase(InputBox(AppState.Messages(582), (title)))
                            title = AppState.Messages(1253)
                        Loop Until (Len(m2) = 8 Or (Len(m2) = 0))
                        ' An empty answer (Cancel or blank) sets the error state and leaves Load
                        ' at once. The menu captions, record grid and final refresh below are all
                        ' skipped.
                        If Len(m2) = 0 Then
                            AppState.HasError = True
                            GetLabel21.Text = AppState.Messages(1177)
                            GetLabel21.Refresh()
                            Exit Sub
                        End If
                        '----
                        'registro data trial
                        My.Computer.Registry.SetValue(StringTable2.GetString(858265822), StringTable2.GetString(858265394), m2, RegistryValueKind.String)
                        '----
                        Dim datainizioTrial As String = CStr(My.Computer.Registry.GetValue(StringTable2.GetString(858351279), StringTable2.GetString(858356072), Nothing))
                        'registro data successiva
                        If (datainizioTrial = String.Empty) Or (datainizioTrial = StringTable2.GetString(858418117)) Then
                            '----
                            Dim data1 As DateTime = Date.Now
                            ' Reached only when no start value is stored, or it still holds the
                            ' default string written when the registry key was first created. VB
                            ' treats a Nothing string as equal to String.Empty, so a missing value
                            ' also lands here.
                            Dim data As Double = data1.ToOADate
                            ' CStr formats the OLE date number with the current culture, so its
                            ' separators depend on regional settings.
                            Dim giorniDa1900a2007 As String = CStr(data)
                            giorniDa1900a2007 = Replace(giorniDa1900a2007, StringTable2.GetString(858393101), String.Empty)
                            giorniDa1900a2007 = Replace(giorniDa1900a2007, StringTable2.GetString(858393109), String.Empty)
                            ' Two substrings are removed first. The code is then the first two and
                            ' last two characters, so "123456789" would give "1289". The stored
                            ' value is 4 characters long if the cleaned text has at least 4.
                            Dim trialStartCode As String = Strings.Left(giorniDa1900a2007, 2) & Strings.Right(giorniDa1900a2007, 2)
                            '----
                            My.Computer.Registry.SetValue(StringTable2.GetString(858351279), StringTable2.GetString(858356072), trialStartCode, RegistryValueKind.String)
                        End If
                        ' The machine code is computed before the dialog opens, so the dialog can
                        ' read it from AppState.
                        AppState.MachineCode = ChecksumReader.ComputeMachineCode(StringTable2.GetString(858261368))
                        ' Events stay off while the modal dialog is open. ShowDialog blocks until
                        ' it closes, and events are then turned back on.
                        AppState.EventsEnabled = False
                        Dim ZADialog As New DialogForm
                        ZADialog.ShowDialog(Me)
                        AppState.EventsEnabled = True
                    Else

                        ' Without a trial file nothing in this branch changes, and HasError stays
                        ' True.
                        Dim filez As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + StringTable2.GetString(858265601)
                        If System.IO.File.Exists(filez) = True Then

                            ' A present trial file clears the error flag and shows KeyButton. The
                            ' registry check below may set the error again.
                            AppState.PendingCheck = True
                            AppState.HasError = False
                            KeyButton.Visible = True

                            ' _totalItems is fixed at 30000 on this path.
                            _totalItems = 30000

                            '------------> and check the trial key availability
                            Dim trialKeyFile As New CacheFile(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + StringTable2.GetString(858265601))
                            '<<
                            _pendingMessage = TextHelper.DecodePart(AppState.KeyParts(0), (StringTable2.GetString(858265648)))
                            ' The decoded text goes through CDbl, which parses with the current
                            ' culture, and then CInt, which rounds to the nearest even integer at
                            ' .5. Text that is not numeric throws InvalidCastException here.
                            _retryCount = CInt(CDbl(TextHelper.DecodePart(AppState.KeyParts(1), (StringTable2.GetString(858356085)))))
                            _progressValue = CInt(CDbl(TextHelper.DecodePart(AppState.KeyParts(2), (StringTable2.GetString(858356042)))))

                            ' Both decoded numbers are seconds after 1 Jan 1990 midnight; for
                            ' example, 86400 gives 2 Jan 1990 00:00:00.
                            Dim Base_date As Date = New Date(1990, 1, 1)
                            Dim d1 As Object = DateAdd(DateInterval.Second, _retryCount, Base_date)
                            Dim d2 As Date = DateAdd(DateInterval.Second, _progressValue, Base_date)
                            ' CStr formats the dates with the current culture.
                            GetLabel24.Text = CStr(d1)
                            GetLabel25.Text = CStr(d2)

                            InfoBoxLabel.Text = _pendingMessage
                            'registro data trial
                            Dim TrialDate As String = CStr(My.Computer.Registry.GetValue(StringTable2.GetString(858265822), StringTable2.GetString(858265394), Nothing))
                            ' GetValue returns Nothing when the value is missing, and CStr of that
                            ' compares equal to String.Empty. A missing trial date therefore takes
                            ' the Else branch and restores the error state.
                            If TrialDate <> (String.Empty) Then
                                GetLabel21.Text = StringTable2.GetString(858356059) & UCase(TrialDate)
                                KeyButton.Text = AppState.Messages(1537)
                                GetLabel21.Refresh()
                                ' The auto-start form opens only when a trial date is stored.
                                ' OpenAutoStartForm() is left out: no file holds its body.
                                ContinueButton.Enabled = True

                            Else
                                GetLabel21.Text = AppState.Messages(1177)
                                GetLabel21.Refresh()
                                AppState.HasError = True
                                AppState.PendingCheck = False
                                KeyButton.Visible = False
                            End If

                        End If
                        '------------------> trial file end
                    End If
                    ' Reached whenever HasError is False at this point, including right after the
                    ' trial file branch cleared it. The licence file check below can still set it
                    ' back to True.
                    If AppState.HasError = False Then

                        ' The licence file is checked separately from the trial file, by its own
                        ' path suffix.
                        Dim file_name As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + StringTable2.GetString(858265840)

                        If System.IO.File.Exists(file_name) = True Then

                            Dim licenseFile As New CacheFile(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + StringTable2.GetString(858265840))
                            '<<
                            _pendingMessage = TextHelper.DecodePart(AppState.KeyParts(0), (StringTable2.GetString(858265648)))
                            '<<
                            AppState.MachineCode = ChecksumReader.ComputeMachineCode(StringTable2.GetString(858261368))
                            ' The key is derived from this machine's code and must equal the
                            ' decoded part 0 exactly; the string comparison is case-sensitive
                            ' under the default Option Compare Binary.
                            AppState.ComputedKey = ChecksumReader.DeriveKey(AppState.MachineCode)
                            '<<
                            If AppState.ComputedKey = _pendingMessage Then

                                ' A match marks the copy verified and clears both the pending and
                                ' error flags. A mismatch clears only the pending flag and sets
                                ' the error.
                                AppState.IsVerified = True
                                AppState.PendingCheck = False
                                AppState.HasError = False

                                ' Reads the same registry value the activation prompt writes its
                                ' 8-character input to.
                                Dim datainizioFullOLD3 As String = CStr(My.Computer.Registry.GetValue(StringTable2.GetString(858265822), StringTable2.GetString(858265394), Nothing)) '<<
                                GetLabel21.Text = StringTable2.GetString(858356059) & UCase(datainizioFullOLD3)
                                GetLabel21.Refresh()
                            Else

                                AppState.IsVerified = False
                                AppState.PendingCheck = False
                                AppState.HasError = True

                                GetLabel21.Text = AppState.Messages(1177)
                                GetLabel21.Refresh()

                            End If

                        End If
                    End If
                End If
            End If

        End If

        ' RefreshForm runs on both sides of enabling the button and showing the group box, and
        ' InitializeView then rebuilds the view with those controls active.
        If AppState._configLoaded = True Then

            RefreshForm()

            GetButton13.Enabled = True
            GetGroupBox18().Visible = True
            RefreshForm()
            InitializeView(Me, New System.EventArgs)
            '<<<

        End If

        ' Set again because the steps above may have changed the window state.
        Me.WindowState = FormWindowState.Maximized

        ' Any branch that left HasError True ends with the same error message on Label21,
        ' replacing any status text set earlier.
        If AppState.HasError = True Then

            GetLabel21.Text = AppState.Messages(1177)
            GetLabel21.Refresh()

        End If

        ' ReadMode is set to 23 and then to 0 in one statement, so it always ends at 0.
        AppState.ReadMode = 23 : AppState.ReadMode = 0

        ' A missing value comes back as Nothing, which makes the first-run block below run.
        Dim app1 As String = CStr(My.Computer.Registry.GetValue(StringTable2.GetString(858265822), StringTable2.GetString(858356011), Nothing))

        Dim app0 As String

        '---------------------------------------------------------------""""""""""
        ' S W I T C H : INIZIO
        '---------------------------------------------------------------""""""""""
        Select Case AppState.UnitIndex

            ' No Case Else here either. For other indices app0 stays Nothing, and TopMenu2Item3 shows
            ' only message 46.
            Case 1

                ' Each unit index picks its own suffix for the TopMenu2Item3 caption.
                app0 = StringTable2.GetString(858356021)

            Case 2

                app0 = StringTable2.GetString(858355984)

            Case 3

                app0 = StringTable2.GetString(858356208)

            Case 4

                app0 = StringTable2.GetString(858356179)

        End Select
        '---------------------------------------------------------------""""""""""
        ' S W I T C H : FINE
        '---------------------------------------------------------------""""""""""

        If app1 = Nothing Then

            '---------------------------------------------------------------""""""""""
            ' S W I T C H : INIZIO
            '---------------------------------------------------------------""""""""""
            Select Case AppState.UnitIndex

                ' Reached when the registry value is missing or empty, because VB's = Nothing on a
                ' String is also True for "". The message joins the language label with both
                ' upper-cased radio captions, and InitializeFirstRun runs after it.
                Case 1

                    MsgBox(StringTable2.GetString(858356147) & LanguageLabel.Text & StringTable2.GetString(858356158) & UCase(GetRadioButton38().Text) & StringTable2.GetString(858356109) & UCase(GetRadioButton37().Text) & StringTable2.GetString(858355771))

                Case 2

                    MsgBox(StringTable2.GetString(858355722) & LanguageLabel.Text & StringTable2.GetString(858355728) & UCase(GetRadioButton38().Text) & StringTable2.GetString(858355947) & UCase(GetRadioButton37().Text) & StringTable2.GetString(858355894))

                Case 3

                    MsgBox(StringTable2.GetString(858356558) & LanguageLabel.Text & StringTable2.GetString(858356564) & UCase(GetRadioButton38().Text) & StringTable2.GetString(858356512) & UCase(GetRadioButton37().Text) & StringTable2.GetString(858393109))

                Case 4

                    MsgBox(StringTable2.GetString(858356648) & LanguageLabel.Text & StringTable2.GetString(858356662) & UCase(GetRadioButton38().Text) & StringTable2.GetString(858356669) & UCase(GetRadioButton37().Text) & StringTable2.GetString(858393109))

            End Select
            '---------------------------------------------------------------""""""""""
            ' S W I T C H : FINE
            '---------------------------------------------------------------""""""""""

            InitializeFirstRun()

        End If

        Cursor.Current = Cursors.WaitCursor

        ' LTrim and Trim strip leading or surrounding spaces that the stored messages may carry.
        New_dim.Text = LTrim(AppState.Messages(463))

        Descriptor_check.Text = LTrim(AppState.Messages(1534))

        Dim a4 As String = LCase(AppState.Messages(1570)) '<<

        ' CapitalizeFirst's return value is not used, so a4 changes only if the parameter is
        ' passed by reference. a4 is already lower-cased.
        AppState.CapitalizeFirst(a4)

        coding.Text = a4

        ' app0 was chosen in the earlier unit switch.
        TopMenu2Item3.Text = LTrim(AppState.Messages(46)) & app0

        GetMenuItem05().Text = LTrim(AppState.Messages(39))

        GetMenuItem10().Text = LTrim(AppState.Messages(1462))

        TopMenu2Item5.Text = Trim(AppState.Messages(42))

        Dim a5 As String = LCase(AppState.Messages(457)) '<<

        AppState.CapitalizeFirst(a5)

        CTM_label1.Text = a5

        TopMenu2Item4.Text = LTrim(AppState.Messages(43))

        ' The same prefix id is also used by other top-menu captions.
        TopMenu2Item2.Text = StringTable2.GetString(858356231) & Trim(AppState.Messages(38))

        SetMenuItem02.Text = LTrim(AppState.Messages(1498))

        '------> Rinominare le voci
        '---------------------------------------------------------------""""""""""
        ' S W I T C H : INIZIO
        '---------------------------------------------------------------""""""""""
        Select Case AppState.UnitIndex

            ' There is no Case Else here either, so for any other unit index these menu items keep
            ' their earlier texts. Some ids are shared: SetMenuItem09 in cases 1 and 3, and
            ' SetMenuItem06 in cases 1 and 2.
            Case 1

                SetMenuItem09.Text = StringTable2.GetString(858346831)
                GetMenuItem48().Text = StringTable2.GetString(858346064)
                GetMenuItem03().Text = StringTable2.GetString(858345506)
                SetMenuItem06.Text = StringTable2.GetString(858269271)
                GetMenuItem46().Text = StringTable2.GetString(858356255)
                GetMenuItem47().Text = StringTable2.GetString(858346086)
                GetMenuItem08().Text = StringTable2.GetString(858356416)
                TopMenu1Item2.Text = StringTable2.GetString(858349520)
                GetMenuItem07().Text = StringTable2.GetString(858356445)
                TopMenu4Item2.Text = StringTable2.GetString(858356405)
                GetRenewMenuItem().Text = StringTable2.GetString(858346219)
                TopMenu1Item1.Text = StringTable2.GetString(858349542)
                TopMenu2Item6.Text = StringTable2.GetString(858356362)
                GetWordEmbeddingsMenuItem.Text = StringTable2.GetString(858357109)
                GetWizardSupervisedMenuItem().Text = StringTable2.GetString(858345703)
                GetKeyContextsMenuItem().Text = StringTable2.GetString(858345663)

            Case 2

                SetMenuItem09.Text = StringTable2.GetString(858357072)
                GetMenuItem48().Text = StringTable2.GetString(858357027)
                GetMenuItem03().Text = StringTable2.GetString(858357036)
                SetMenuItem06.Text = StringTable2.GetString(858269271)
                GetMenuItem46().Text = StringTable2.GetString(858357010)
                GetMenuItem47().Text = StringTable2.GetString(858357195)
                GetMenuItem08().Text = StringTable2.GetString(858357205)
                TopMenu1Item2.Text = StringTable2.GetString(858357179)
                GetMenuItem07().Text = StringTable2.GetString(858357133)
                TopMenu4Item2.Text = StringTable2.GetString(858356851)
                GetRenewMenuItem().Text = StringTable2.GetString(858356803)
                TopMenu1Item1.Text = StringTable2.GetString(858356818)
                TopMenu2Item6.Text = StringTable2.GetString(858356831)
                GetWordEmbeddingsMenuItem.Text = StringTable2.GetString(858356758)
                GetWizardSupervisedMenuItem().Text = StringTable2.GetString(858356985)
                GetKeyContextsMenuItem().Text = StringTable2.GetString(858356902)

            Case 3

                SetMenuItem09.Text = StringTable2.GetString(858346831)
                GetMenuItem48().Text = StringTable2.GetString(858356876)
                GetMenuItem03().Text = StringTable2.GetString(858356894)
                SetMenuItem06.Text = StringTable2.GetString(858269230)
                GetMenuItem46().Text = StringTable2.GetString(858357569)
                GetMenuItem47().Text = StringTable2.GetString(858357563)
                GetMenuItem08().Text = StringTable2.GetString(858357509)
                TopMenu1Item2.Text = StringTable2.GetString(858357733)
                GetMenuItem07().Text = StringTable2.GetString(858357755)
                TopMenu4Item2.Text = StringTable2.GetString(858357723)
                GetRenewMenuItem().Text = StringTable2.GetString(858357672)
                TopMenu1Item1.Text = StringTable2.GetString(858357689)
                TopMenu2Item6.Text = StringTable2.GetString(858357637)
                GetWordEmbeddingsMenuItem.Text = StringTable2.GetString(858357370)
                GetWizardSupervisedMenuItem().Text = StringTable2.GetString(858357283)
                GetKeyContextsMenuItem().Text = StringTable2.GetString(858357263)

            Case 4

                SetMenuItem09.Text = StringTable2.GetString(858357495)
                GetMenuItem48().Text = StringTable2.GetString(858357447)
                GetMenuItem03().Text = StringTable2.GetString(858357457)
                SetMenuItem06.Text = StringTable2.GetString(858269237)
                GetMenuItem46().Text = StringTable2.GetString(858357434)
                GetMenuItem47().Text = StringTable2.GetString(858354031)
                GetMenuItem08().Text = StringTable2.GetString(858354046)
                TopMenu1Item2.Text = StringTable2.GetString(858354014)
                GetMenuItem07().Text = StringTable2.GetString(858353970)
                TopMenu4Item2.Text = StringTable2.GetString(858353934)
                GetRenewMenuItem().Text = StringTable2.GetString(858353951)
                TopMenu1Item1.Text = StringTable2.GetString(858354153)
                TopMenu2Item6.Text = StringTable2.GetString(858354170)
                GetWordEmbeddingsMenuItem.Text = StringTable2.GetString(858354091)
                GetWizardSupervisedMenuItem().Text = StringTable2.GetString(858354060)
                GetKeyContextsMenuItem().Text = StringTable2.GetString(858353781)

        End Select
        '---------------------------------------------------------------""""""""""
        ' S W I T C H : FINE
        '---------------------------------------------------------------""""""""""

        If AppState.HasError = True Or AppState._configLoaded = True Then
            ' The licence prompt items are hidden both on error and once configured, so they show
            ' only on an unconfigured copy without an error.
            GetPictureBox44().Visible = False
            GetLabel43().Visible = False
        End If

        ' New_dim_Click(Me, New System.EventArgs) is left out: no file holds its body.

        ReloadRecordGrid()

        ' This compares against the same string id written to GetLabel21 when the
        ' configuration was loaded. Both places must use the same text.
        If GetLabel21.Text = StringTable2.GetString(858351320) Then
            ' Enabled, Visible and Show all make the group box usable and shown, and Refresh
            ' repaints it at once.
            GetGroupBox18().Enabled = True
            GetGroupBox18().Visible = True
            GetGroupBox18().Show()
            GetGroupBox18().Refresh()
        End If

        ' This final refresh runs after the record grid is reloaded, and the cursor goes back to
        ' the default only here.
        RefreshForm()
        Cursor.Current = Cursors.Default

    End Sub

#End Region

End Class
