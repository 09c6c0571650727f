' Sets up a tables window when it loads, based on the analysis kind in AppState.ekz(12). It
' applies the theme, fits the form to the primary screen and precomputes width fractions of the
' tab control. A single Select Case branch per kind then sets the toolbar buttons, title, tab
' pages and instruction texts; some branches also read counts through AppState probe calls and
' fill grids. Shared code after the branch sizes DataGridView2 and DataGridView3 from the
' precomputed widths, fits the tab control between the two toolstrips and fills the toolstrip text
' box. ConfigureNavigation acts for two of the kinds, and values pass through AppState fields such
' as ProbePath, ProbeValue and ProbeLength, which are set before each read and read back after it.
Partial Public Class FormTabTables
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets up the window for the analysis chosen in ekz(12). Each branch sets toolbar
    ''' buttons, title, tabs and texts. The shared sizing after the Select Case needs the branch
    ''' work done first.
    ''' </summary>
    Private Sub OnFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AppState.ApplyTheme(Me) ' inizializzazioni
        ' The tab control starts directly under the first toolstrip, so its top is set to that
        ' strip's height.
        GetTabControl1().Top = GetToolStrip1().Height
        Me.Icon = FormHost.GetInstance().GetMainForm().Icon
        ' RGB packs the three channels into an OLE colour integer, and ColorTranslator.FromOle
        ' turns it back into a Color for the form background.
        Me.BackColor = ColorTranslator.FromOle(RGB(236, 233, 216))
        ' For this one kind the form, the tab control and DataGridView2 are widened before
        ' FitToScreen runs, so fitting starts from the larger sizes; for example, a form 1000
        ' pixels wide becomes 1000 + 280 = 1280.
        If AppState.ekz(12) = StringLookup.GetString(858302063) Then
            Me.Width = Me.Width + Me.Width * 28 / 100
            GetTabControl1().Width = GetTabControl1().Width + GetTabControl1().Width * 32 / 100
            GetDataGridView2().Width = GetDataGridView2().Width + GetDataGridView2().Width * 20 / 100
        End If
        ' The full bounds of the primary screen are used, taskbar included, and FitToScreen
        ' receives the height before the width.
        Dim rec As Rectangle = Screen.PrimaryScreen.Bounds
        Dim inWidth As Integer = rec.Width
        rec = Screen.PrimaryScreen.Bounds
        Dim inHeight As Integer = rec.Height
        Dim layout As New WindowLayout()
        Call layout.FitToScreen(Me, inHeight, inWidth)
        ' ReDim gives eleven slots, of which slot 0 is left unset. Slots 1 to 10 hold fractions of
        ' the tab control's width measured after fitting; for example, a 900-pixel tab control
        ' gives GridLayout(5) = 900 * 49.33 / 100 = 443.97 before the array's element type is
        ' applied.
        ReDim GridLayout(10)
        For _rowIndex = 1 To 10
            GridLayout(1) = GetTabControl1().Width * 43.33 / 100
            GridLayout(2) = GetTabControl1().Width * 46.66 / 100
            GridLayout(3) = GetTabControl1().Width * 47.5 / 100
            GridLayout(4) = GetTabControl1().Width * 48.33 / 100
            GridLayout(5) = GetTabControl1().Width * 49.33 / 100
            GridLayout(6) = GetTabControl1().Width * 53.33 / 100
            GridLayout(7) = GetTabControl1().Width * 56.66 / 100
            GridLayout(8) = GetTabControl1().Width * 66.66 / 100
            GridLayout(9) = GetTabControl1().Width * 83.33 / 100
            GridLayout(10) = GetTabControl1().Width * 87.57 / 100
        Next
        ' These tooltips are set for every kind, and the branches below only change visibility.
        GetPulsanteMenu1().ToolTipText = AppState.Messages(185)
        GetPulsanteMenu01().ToolTipText = AppState.Messages(891)
        GetCmdHtml().ToolTipText = StringLookup.GetString(858607327)
        GetPulsanteTabOptions().ToolTipText = StringLookup.GetString(858607282)
        ' The kind string is compared with each looked-up text in turn. There is no Case Else, so
        ' an unmatched kind gets only the shared steps before and after this block.
        Select Case AppState.ekz(12)
            Case StringLookup.GetString(858448833)
                GetPulsanteTabOptions().Visible = False
                GetPulsanteMenu01().Visible = True
                GetPulsanteMenu1().Visible = True
                GetCmdHtml().Visible = False
                GetLabStrip().Visible = False
                ' The first page takes the upper-cased ekz(4) as its title, and the second and
                ' third pages are then removed, which leaves a single page.
                GetTabControl1().TabPages(0).Text = UCase(AppState.ekz(4))
                GetTabControl1().Controls.Remove(GetTabPage2())
                GetTabControl1().Controls.Remove(GetTabPage3())
                Me.Height = Me.Height - Me.Height * 3 / 100
                ' The wait cursor covers the reads below and is restored once TablesReady is set.
                Cursor.Current = Cursors.WaitCursor
                _baseTitle = AppState.ekz(4)
                ' The column count comes from ReadStoredValue. Each probe in this branch clears
                ' its output field before the read and converts it with CInt afterwards.
                AppState.ProbePath = StringLookup.GetString(858607244)
                AppState.ProbeLength = 0
                AppState.ReadStoredValue(AppState.ProbePath, AppState.ProbeLength)
                _columnCount = CInt(AppState.ProbeLength)
                ' The item count is taken from one of three sources. When both ekz(1) and ekz(2)
                ' match, ReadValue is called with ekz(3) in the path. When only ekz(1) matches,
                ' ReadMacroValue is called with ekz(2) and ekz(3). Otherwise ReadMacroValue uses a
                ' fixed path.
                If AppState.ekz(1) = StringLookup.GetString(858425651) Then
                    If AppState.ekz(2) = StringLookup.GetString(858392959) Then
                        AppState.ProbePath = StringLookup.GetString(858603891) & AppState.ekz(3) & StringLookup.GetString(858426831)
                        AppState.ProbeValue = 0
                        AppState.ReadValue(AppState.ProbePath, AppState.ProbeValue)
                        _itemCount = CInt(AppState.ProbeValue)
                    Else
                        ' Replace doubles each apostrophe so it stays literal inside a quoted
                        ' text; for example, O'Neil becomes O''Neil.
                        AppState.ProbePath = StringLookup.GetString(858603829) & AppState.ekz(2) & StringLookup.GetString(858315267) & Replace(AppState.ekz(3), "'", "''") & StringLookup.GetString(858603961)
                        AppState.ProbeValue = 0
                        AppState.ReadMacroValue(AppState.ProbePath, AppState.ProbeValue)
                        _itemCount = CInt(AppState.ProbeValue)
                    End If
                Else
                    AppState.ProbePath = StringLookup.GetString(858603908)
                    AppState.ProbeValue = 0
                    AppState.ReadMacroValue(AppState.ProbePath, AppState.ProbeValue)
                    _itemCount = CInt(AppState.ProbeValue)
                End If
                ' A nonzero Switches(49) assigns _itemCount again, so this read replaces whichever
                ' count was set above.
                If AppState.Switches(49) <> 0 Then
                    AppState.ProbePath = StringLookup.GetString(858603644)
                    AppState.ProbeValue = 0
                    AppState.ReadStoredValue(AppState.ProbePath, AppState.ProbeValue)
                    _itemCount = CInt(AppState.ProbeValue)
                End If
                Me.Text = StringLookup.GetString(858603557) & UCase(_baseTitle) & StringLookup.GetString(858447982)
                ' ConfigureNavigation runs the statements for this kind and fills the grid before
                ' the form is marked ready.
                Call ConfigureNavigation()
                GetPulsanteMenu01().Visible = True
                AppState.TablesReady = True
                Cursor.Current = Cursors.Default
            Case StringLookup.GetString(858405189)
                GetPulsanteTabOptions().Visible = False
                GetPulsanteMenu01().Visible = True
                GetPulsanteMenu1().Visible = True
                GetCmdHtml().Visible = True
                GetLabStrip().Visible = False
                If AppState.LayoutMode = 1 Then
                    Me.Text = AppState.Messages(1082) & StringLookup.GetString(858603576)
                Else
                    Me.Text = AppState.Messages(1082) & StringLookup.GetString(858603533)
                End If
                Me.Combo1.Items.Clear()
                ' Str puts a leading space before non-negative numbers, so the items read " 1", "
                ' 2" and so on. Combo1.Text is built with Str as well, so it matches an item's
                ' text.
                For _rowIndex = 1 To AppState.MaxCodes
                    Me.Combo1.Items.Add(Str(_rowIndex))
                Next
                Me.Combo1.Text = Str(AppState.Limits(16))
                ' The titles go on pages 1 and 2 before page 0 is removed. After the removal those
                ' pages sit at indices 0 and 1, so SelectedIndex 1 selects the page titled
                ' Messages(807).
                GetTabControl1().TabPages(1).Text = UCase(AppState.Messages(1479))
                GetTabControl1().TabPages(2).Text = AppState.Messages(807)
                GetTabControl1().TabPages.Remove(GetTabControl1().TabPages(0))
                GetTabControl1().Visible = True
                If AppState.ekz(5) = StringLookup.GetString(858296018) Then
                    GetTabControl1().SelectedIndex = 1
                Else
                    GetTabControl1().SelectedIndex = 0
                End If
                Me.Combo1.Visible = True
                NoteText = AppState.Messages(264)
                Me.Istruisci.ForeColor = Color.Blue
                Me.Combo1.Visible = True
                _detailText = _detailText
                Me.Istruisci2.Refresh()
                _hintText = UCase(AppState.Messages(246))
                Me.Istruisci.ForeColor = Color.Blue
                Me.Information1.ForeColor = Color.Blue
#If False Then ' not in the first commit: StartTabFa1, StartTabFa2 (the tables of this mode)
                If AppState.ekz(5) = StringLookup.GetString(858296018) Then
                    Call StartTabFa2()
                Else
                    Call StartTabFa1()
                End If
#End If
                ' When ekz(5) matches, the detail and hint texts are replaced and Combo1 is hidden
                ' again after having been shown above.
                If AppState.ekz(5) = StringLookup.GetString(858296018) Then
                    _detailText = UCase(AppState.Messages(1480)) & StringLookup.GetString(858603746)
                    _hintText = AppState.Messages(1446) & StringLookup.GetString(858777380) & AppState.Messages(946)
                    Me.Istruisci2.ForeColor = Color.Blue
                    Me.Information1.ForeColor = Color.Blue
                    Me.Combo1.Visible = False
                End If
            Case StringLookup.GetString(858447677)
                GetPulsanteTabOptions().Visible = False
                GetPulsanteMenu01().Visible = True
                GetPulsanteMenu1().Visible = True
                GetCmdHtml().Visible = False
                GetLabStrip().Visible = False
                Me.Text = StringLookup.GetString(858603762) & AppState.ekz(1) & StringLookup.GetString(858603716) & AppState.ekz(2) & StringLookup.GetString(858463844)
                Call ConfigureNavigation()
                Cursor.Current = Cursors.Default
                GetPulsanteMenu01().Enabled = True
                GetTabControl1().Visible = True
                GetTabControl1().TabPages(0).Text = AppState.Messages(590)
                GetTabControl1().TabPages(1).Text = AppState.Messages(367)
                GetTabControl1().SelectedIndex = 0
                ' The count check stops Remove from indexing a third page when only two exist,
                ' since TabPages(2) would be out of range.
                If GetTabControl1().TabPages.Count = 3 Then
                    GetTabControl1().TabPages.Remove(GetTabControl1().TabPages(2))
                End If
            Case StringLookup.GetString(858380341)
                GetPulsanteTabOptions().Visible = False
                GetPulsanteMenu01().Visible = True
                GetPulsanteMenu1().Visible = True
                GetCmdHtml().Visible = True
                GetLabStrip().Visible = False
                If AppState.ekz(5) = StringLookup.GetString(858380334) Then
                    Me.Text = AppState.Messages(1081)
                Else
                    Me.Text = AppState.Messages(1080)
                End If
                Me.Combo1.Items.Clear()
                ' The list runs from 1 to Limits(17). A Limits(17) of zero or less leaves the list
                ' empty, while Combo1.Text is still set from Limits(16).
                For _rowIndex = 1 To AppState.Limits(17)
                    Me.Combo1.Items.Add(Str(_rowIndex))
                Next
                Me.Combo1.Text = Str(AppState.Limits(16))
                GetCmdHtml().Visible = True
                Me.Combo1.Visible = True
                NoteText = AppState.Messages(264)
                Me.Istruisci.ForeColor = Color.Blue
                Me.Combo1.Visible = True
                Me.Istruisci2.Refresh()
                _detailText = _detailText
                Me.Istruisci2.Refresh()
                GetTabControl1().TabPages(0).Text = UCase(AppState.Messages(1479))
                GetTabControl1().TabPages(1).Text = AppState.Messages(807)
                GetTabControl1().SelectedIndex = 0
                ' _isLocked decides the third page. When locked, the page is added back from
                ' GetTabPage3 if only two pages are present and is then titled. When not locked,
                ' any third page is removed, so the control ends with three or two pages.
                If AppState._isLocked Then
                    If GetTabControl1().TabPages.Count = 2 Then
                        GetTabControl1().TabPages.Add(GetTabPage3())
                    End If
                    GetTabControl1().TabPages(2).Text = AppState.Messages(1360)
                Else
                    If GetTabControl1().TabPages.Count = 3 Then
                        GetTabControl1().TabPages.Remove(GetTabControl1().TabPages(2))
                    End If
                End If
                ' These selections run in order, so a Limits(9) of 2 or 3 overrides the choice
                ' made from ekz(6).
                If AppState.ekz(6) = StringLookup.GetString(858380334) Then
                    GetTabControl1().SelectedIndex = 2
                End If
                If AppState.Limits(9) = 2 Then
                    GetTabControl1().SelectedIndex = 1
                End If
                If AppState.Limits(9) = 3 Then
                    GetTabControl1().SelectedIndex = 2
                End If
                ' A Limits(9) of 2 loads the detail grid, and any other value loads the results
                ' table.
                If AppState.Limits(9) = 2 Then
                    Call LoadDetailGrid()
                Else
#If False Then ' not in the first commit: SetupComboPercLowHigh
                    If AppState.Limits(9) = 3 And AppState.ekz(6) = StringLookup.GetString(858380334) Then
                        Call SetupComboPercLowHigh()
                    End If
#End If
                    Call LoadResultsTable()
                End If
            Case StringLookup.GetString(858405404)
                GetPulsanteTabOptions().Visible = False
                GetPulsanteMenu01().Visible = True
                GetPulsanteMenu1().Visible = True
                GetCmdHtml().Visible = False
                GetLabStrip().Visible = True
                If AppState.ExtendedMode Then
                    Me.Text = AppState.Messages(1027)
                Else
                    Me.Text = AppState.Messages(1028)
                End If
                Me.Combo1.Items.Clear()
                ' A ReadMode of 1 limits the choices to 1 and 2. Any other mode offers 1 to
                ' Limits(17). In both cases the shown text comes from Limits(16).
                If AppState.ReadMode = 1 Then
                    For _rowIndex = 1 To 2
                        Me.Combo1.Items.Add(Str(_rowIndex))
                    Next
                    Me.Combo1.Text = Str(AppState.Limits(16))
                Else
                    For _rowIndex = 1 To AppState.Limits(17)
                        Me.Combo1.Items.Add(Str(_rowIndex))
                    Next
                    Me.Combo1.Text = Str(AppState.Limits(16))
                End If
                Call LoadGridTables()
            Case StringLookup.GetString(858302063)
                GetPulsanteTabOptions().Visible = False
                GetPulsanteMenu01().Visible = True
                GetPulsanteMenu1().Visible = True
                GetCmdHtml().Visible = False
                GetLabStrip().Visible = False
                ' The page is removed first, so index 1 counts from the shortened list.
                GetTabControl1().TabPages.Remove(GetTabControl1().TabPages(0))
                GetTabControl1().SelectedIndex = 1
#If False Then ' not in the first commit: OptionsHerarchical
                Call OptionsHerarchical()
#End If
            Case StringLookup.GetString(858448851)
                ' This is the only branch that shows the tab options button. The three TabPages
                ' indices below require three pages to be present.
                GetPulsanteTabOptions().Visible = True
                GetPulsanteMenu01().Visible = True
                GetPulsanteMenu1().Visible = True
                GetCmdHtml().Visible = False
                GetLabStrip().Visible = False
                Me.Text = AppState.Messages(1030)
                GetTabControl1().TabPages(0).Text = AppState.Messages(968)
                GetTabControl1().TabPages(1).Text = AppState.Messages(1016) & StringLookup.GetString(858603735)
                GetTabControl1().TabPages(2).Text = AppState.Messages(1116)
                GetTabControl1().SelectedIndex = 1
#If False Then ' not in the first commit: OptionsValueCorr
                Call OptionsValueCorr()
#End If
            Case StringLookup.GetString(858424489)
                GetPulsanteTabOptions().Visible = False
                GetPulsanteMenu01().Visible = True
                GetPulsanteMenu1().Visible = True
                GetCmdHtml().Visible = False
                GetLabStrip().Visible = False
                Me.Text = AppState.Messages(1410)
#If False Then ' not in the first commit: OptionsCount
                Call OptionsCount()
#End If
                NoteText = StringLookup.GetString(858603684) & AppState.ekz(5) & StringLookup.GetString(858603702) & AppState.Messages(800)
                _detailText = AppState.Messages(379)
                Me.Istruisci2.ForeColor = Color.Blue
                Me.Istruisci.ForeColor = Color.Blue
                ' Istruisci2 is placed 30 pixels below Istruisci; for example, a top of 100 puts
                ' it at 130.
                Me.Istruisci2.Top = Me.Istruisci.Top + 30
        End Select
        ' Runs once for every kind, after the branch has set the pages and the texts.
        Call UpdateInfoLabels()
        Me.WindowState = FormWindowState.Normal
        Me.BringToFront()
        ' The form is hidden and then made visible again, still inside Load, after the window
        ' state and z-order are set.
        Me.Hide()
        Me.Visible = True
        ' The width rules for DataGridView2 run in order, and the last one that applies wins. For
        ' the kind that gets the six-column sizing below, the width goes to GridLayout(10), then
        ' GridLayout(5), then GridLayout(9). For the kind excluded only here, only the second rule
        ' applies, giving GridLayout(5).
        If GetDataGridView2().Visible = True And AppState.ekz(12) <> StringLookup.GetString(858405404) And AppState.ekz(12) <> StringLookup.GetString(858302063) And AppState.ekz(12) <> StringLookup.GetString(858405189) And AppState.ekz(12) <> StringLookup.GetString(858448851) Then
            GetDataGridView2().Width = GridLayout(10)
            GetDataGridView2().Refresh()
        End If
        If GetDataGridView2().Visible = True And AppState.ekz(12) <> StringLookup.GetString(858448851) And AppState.ekz(12) <> StringLookup.GetString(858302063) And AppState.ekz(12) <> StringLookup.GetString(858405189) Then
            GetDataGridView2().Width = GridLayout(5)
            GetDataGridView2().Refresh()
        End If
        ' For this kind both grids are 48.33% of the tab width. DataGridView3 starts at 43.33%
        ' when LayoutMode is 2 and at 53.33% otherwise; for example, a 1000-pixel tab control
        ' gives a left of 433 or 533.
        If GetDataGridView2().Visible = True And AppState.ekz(12) = StringLookup.GetString(858405189) Then
            GetDataGridView2().Width = GridLayout(4)
            GetDataGridView3().Width = GridLayout(4)
            If AppState.LayoutMode = 2 Then
                GetDataGridView3().Left = GridLayout(1)
            Else
                GetDataGridView3().Left = GridLayout(6)
            End If
            GetDataGridView3().Refresh()
            GetDataGridView2().Refresh()
        End If
#If False Then ' not in the first commit: StartTabFa1, StartTabFa2
        If AppState.ekz(12) = StringLookup.GetString(858405189) And AppState.RunMode = 1 Then
            If AppState.ekz(5) = StringLookup.GetString(858296018) Then
                Call StartTabFa2()
            Else
                Call StartTabFa1()
            End If
        End If
#End If
        If AppState.ekz(12) = StringLookup.GetString(858380341) And GetDataGridView2().Visible Then
            GetDataGridView2().Width = GridLayout(9)
            ' Each of the six columns gets 20% of the final grid width, so together they span 120%
            ' of it. This step needs at least six columns, or Columns(5) fails.
            GetDataGridView2().Columns(0).Width = GetDataGridView2().Width * 20 / 100
            GetDataGridView2().Columns(1).Width = GetDataGridView2().Width * 20 / 100
            GetDataGridView2().Columns(2).Width = GetDataGridView2().Width * 20 / 100
            GetDataGridView2().Columns(3).Width = GetDataGridView2().Width * 20 / 100
            GetDataGridView2().Columns(4).Width = GetDataGridView2().Width * 20 / 100
            GetDataGridView2().Columns(5).Width = GetDataGridView2().Width * 20 / 100
            GetDataGridView2().Refresh()
        End If
        ' The tab control fills the form height minus both toolstrips and a 30-pixel margin; for
        ' example, 600 - 25 - 25 - 30 = 520.
        GetTabControl1().Height = Me.Height - GetToolStrip1().Height - GetToolStrip2().Height - 30
        ' Multiline lets the hint text wrap, and a Y of 0 keeps the box at the top of its strip.
        Me.ToolStripTextBox1.TextBox.Multiline = True
        Me.ToolStripTextBox1.TextBox.Location = New Point(Me.ToolStripTextBox1.TextBox.Location.X, 0)
        Dim TFT As String = ""
        ' TFT starts empty and is read back after TabHint, so the hint arrives through that
        ' argument and is shown upper-cased.
        Call TabHint(StringLookup.GetString(858418190), TFT)
        Me.ToolStripTextBox1.TextBox.Text = UCase(TFT)
    End Sub

    ''' <summary>
    ''' Only two kinds do anything here, and every other kind leaves this method without effect.
    ''' </summary>
    Private Sub ConfigureNavigation()
        Dim DGW As Integer
        Select Case AppState.ekz(12)
            Case StringLookup.GetString(858448833)
                ' The count read into ProbeLength is capped at 20 before it is placed in the
                ' statement text; for example, 35 becomes 20 and 7 stays 7. A second fixed
                ' statement runs after it, and PopulateGrid runs last.
                AppState.ProbePath = StringLookup.GetString(858446420)
                AppState.ProbeLength = 0
                AppState.ReadValue(AppState.ProbePath, AppState.ProbeLength)
                DGW = CInt(AppState.ProbeLength)
                If DGW > 20 Then DGW = 20
                AppState.ProbePath = StringLookup.GetString(858446581) & CStr(DGW) & StringLookup.GetString(858446539)
                AppState.ExecuteStatement(AppState.ProbePath)
                AppState.ProbePath = StringLookup.GetString(858603709)
                AppState.ExecuteStatement(AppState.ProbePath)
                Call PopulateGrid()
            ' This kind only fills the grid, and SegmentIndex is reset to 0 after the grid is
            ' populated.
            Case StringLookup.GetString(858447677)
                Call PopulateGrid()
                AppState.SegmentIndex = 0
        End Select
    End Sub

End Class
