' Runs the main form's lifecycle and its action button, with all shared state held in AppState. On
' load it registers the chart license, builds the gallery, fills captions, tooltips and lists from
' AppState.Messages, StringTable2 and table queries, and leaves ReadMode at 3. The action button
' may open OptionsDialog2 and then reads ReadMode to choose: stop, open the charts form, or build
' a sorted two-column table and show it in TableViewerForm. Closing drops a fixed set of work
' tables, zeroes the AppState counters that load depends on, and may run save commands after a
' Yes/No prompt; once closed, the form clears Small_GalleFen and can bring SplitModeForm back.
Partial Friend NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    Private Sub HandleActionClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SecondaryButton.Click

        StatusLabel.Visible = False

        Dim optionsForm As OptionsDialog2
        Dim sortedView As DataView
        Dim exportTable As DataTable
        Dim indexText As String
        Dim sourceTable As DataTable
        Dim sortedTable As DataTable
        Dim newRow As DataRow

        ' The options dialog is shown only when p_Flag_T_Format_START is 2; any other value opens
        ' the charts form directly.
        If AppState.p_Flag_T_Format_START = 2 Then

            optionsForm = New OptionsDialog2()
            optionsForm.ShowDialog()
            optionsForm.Dispose()

            ' ReadMode is read after the dialog closes. HandleFormLoad leaves it at 3, so unless
            ' something sets it during the dialog the handler stops here; values other than 1, 2
            ' and 3 fall through and do nothing.
            If AppState.ReadMode = 3 Then
                Exit Sub
            End If

            If AppState.ReadMode = 1 Then

                ShowChartsForm()

            ElseIf AppState.ReadMode = 2 Then

                AppState.ekz(1) = AppState.ekz(1)

                ' When ekz(1) is empty, the ekz(3) part is left out of the title.
                If AppState.ekz(1) = String.Empty Then

                    ' Trim(Str(n)) removes the leading space that Str puts before a non-negative
                    ' number: a SelectionIndex of 7 gives " 7" and then "7".
                    AppState.ReportTitle = StringTable2.GetString(858457331) & UCase(AppState.ProfileName) _
                        & StringTable2.GetString(858280780) & Trim(Str(AppState.SelectionIndex))

                Else

                    AppState.ReportTitle = StringTable2.GetString(858457331) & UCase(AppState.ProfileName) _
                        & StringTable2.GetString(858392945) & AppState.ekz(3) _
                        & StringTable2.GetString(858280780) & Trim(Str(AppState.SelectionIndex))

                End If

                ' This table name is dropped before the probe command runs, and the same name is
                ' later passed to ExportTableToFile.
                AppState.ExcelDropTable(StringTable2.GetString(858431883))

                AppState.ProbePath = StringTable2.GetString(858280716)
                AppState.ExcelExecute(AppState.ProbePath)

                ' The export table gets two named columns, filled by position from columns 0 and 1
                ' of the query result.
                exportTable = New DataTable()
                exportTable.Columns.Add(StringTable2.GetString(858444171))
                exportTable.Columns.Add(StringTable2.GetString(858456542))

                indexText = Trim(Str(AppState.SelectionIndex))
                AppState.ProbePath = StringTable2.GetString(858280880) & indexText & StringTable2.GetString(858280677)
                sourceTable = AppState.F_XLSFormula(AppState.ProbePath)

                ' Sorting goes through a DataView, and ToTable copies the rows in sorted order. If
                ' the query returns no rows, an empty table is exported.
                sortedView = New DataView(sourceTable)
                sortedView.Sort = StringTable2.GetString(858520950)
                sortedTable = sortedView.ToTable()

                For _rowIndex = 0 To sortedTable.Rows.Count - 1

                    newRow = exportTable.NewRow()
                    newRow(StringTable2.GetString(858444171)) = sortedTable.Rows(_rowIndex)(0)
                    newRow(StringTable2.GetString(858456542)) = sortedTable.Rows(_rowIndex)(1)
                    exportTable.Rows.Add(newRow)

                Next

                AppState.ExportTableToFile(exportTable, StringTable2.GetString(858431883))

                ' DialogFlag is 1 and TopMost is False only while the viewer is open; both return
                ' to 0 and True once ShowDialog returns.
                AppState.DialogFlag = 1
                TopMost = False

                FormHost.Forms.TableViewerForm.ShowDialog()

                AppState.DialogFlag = 0
                TopMost = True

                ' Both indexes go back to 0, so SelectionIndex is used only for this one title and
                ' query.
                AppState.OutputIndex = 0
                AppState.SelectionIndex = 0

            End If

        Else

            ShowChartsForm()

        End If

    End Sub

    ''' <summary>
    ''' ekz(12) is set before the charts form opens. I_T_analysis is set to 95 only after the
    ''' form closes.
    ''' </summary>
    Private Sub ShowChartsForm()

        AppState.ekz(12) = StringTable2.GetString(858280660)

        Dim chartsForm As GalleFen.FormTabCharts = New GalleFen.FormTabCharts()
        chartsForm.ShowDialog()

        AppState.I_T_analysis = 95

    End Sub

    ''' <summary>
    ''' Small_GalleFen entries 1 to 50 are zeroed; index 0 is left unchanged.
    ''' </summary>
    Private Sub HandleFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        For _rowIndex = 1 To 50

            AppState.Small_GalleFen(_rowIndex) = 0

        Next

        Me.Dispose()

        ' Not binds tighter than Or here, so this reads (Not LauncherForm.Visible) Or
        ' CodeMenuForm.Visible. SplitModeForm is shown again when the launcher is hidden or the
        ' code menu is showing.
        If Not FormHost.Forms.LauncherForm.Visible Or FormHost.Forms.CodeMenuForm.Visible Then

            FormHost.Forms.SplitModeForm.Visible = True
            FormHost.Forms.SplitModeForm.ShowInTaskbar = True

        End If

    End Sub

    ''' <summary>The toolbar's close button (SeptenaryButton: the close slot and tooltip Messages(185) of ChartForm's
    ''' ResizeButton) closes the window, as MainForm10's CloseButton does and as its close box does.</summary>
    Private Sub SeptenaryButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SeptenaryButton.Click
        Me.Close()
    End Sub

    Private Sub HandleFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The wait cursor stays until the Default cursor is set after the level list is built, and
        ' again at the end.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim xFirstItem As Object
        Dim xCommand As String

        ' The chart license is registered with the library's license manager and locked before
        ' PopulateGallery builds any chart content.
        Dim chartLicense As Nevron.NLicense = New Nevron.NLicense(StringTable2.GetString(858395768))
        Nevron.NLicenseManager.Instance.SetLicense(chartLicense)
        Nevron.NLicenseManager.Instance.LockLicense = True

        PopulateGallery()

        Dim xFile As String
        Dim xText As String
        Dim x As Integer
        Dim xIndex As Integer
        Dim xItemInd As Short
        Dim T As DataTable
        Dim xItemData As String

        If AppState.DarkModeEnabled Then

            AppState.ApplyAlternateColors(Me, AppState.PanelColor, AppState.AlternateForeColor)

        End If

        ' The toolbar's hosted TextBox is made multiline and moved to Y = 0 before the text is
        ' written into it.
        ToolbarTextBox.TextBox.Multiline = True
        ToolbarTextBox.TextBox.Location = New Point(ToolbarTextBox.TextBox.Location.X, 0)

        xCommand = StringTable2.GetString(858494920)
        xFile = String.Empty

        ' xFile is set to empty just before this call, so the toolbar box shows only what
        ' ReadServerText leaves in it, in upper case.
        AppState.ReadServerText(xCommand, xFile, AppState.CurrentLabel)

        ToolbarTextBox.TextBox.Text = UCase(xFile)

        ToolbarTextBox.TextBox.Text = UCase(xFile)

        ' The caret goes to the start and the box scrolls there, so the first line of the text is
        ' visible.
        ToolbarTextBox.TextBox.Select(0, 0)
        ToolbarTextBox.TextBox.ScrollToCaret()

        Me.Icon = FormHost.Forms.SplitModeForm.Icon

        AppState.Flag_Excel = False

        AppState.Small_GalleFen(1) = 0

        ' A p_Flag_T_Format_ON of 10 disables CloseButton for this session.
        If AppState.p_Flag_T_Format_ON = 10 Then

            CloseButton.Enabled = False

        End If

        AppState.VerifyInstallation()

        ' UnitIndex 1 to 4 each pick their own CloseButton tooltip; any other value uses the same
        ' text as 1.
        Select Case AppState.UnitIndex

            Case 1

                ButtonToolTip.SetToolTip(CloseButton, StringTable2.GetString(858424224))

            Case 2

                ButtonToolTip.SetToolTip(CloseButton, StringTable2.GetString(858423882))

            Case 3

                ButtonToolTip.SetToolTip(CloseButton, StringTable2.GetString(858424059))

            Case 4

                ButtonToolTip.SetToolTip(CloseButton, StringTable2.GetString(858424683))

            Case Else

                ButtonToolTip.SetToolTip(CloseButton, StringTable2.GetString(858424224))

        End Select

        Me.Text = AppState.Messages(1082)

        ButtonToolTip.SetToolTip(SenaryButton, AppState.Messages(1112))

        ButtonToolTip.SetToolTip(SeptenaryButton, AppState.Messages(185))

        Me.AxisGroupBox.Text = AppState.Messages(210)
        Me.LegendGroupBox.Text = AppState.Messages(211)

        ButtonToolTip.SetToolTip(LevelComboBox, AppState.Messages(1404))

        Me.QuaternaryButton.Text = UCase(AppState.Messages(1479))

        ' TertiaryButton gets the same text and an empty tooltip either way. Only its Enabled
        ' state depends on whether ekz(11) matches the fixed string.
        If AppState.ekz(11) <> StringTable2.GetString(858391274) Then

            TertiaryButton.Text = AppState.Messages(1360)
            ButtonToolTip.SetToolTip(TertiaryButton, String.Empty)
            TertiaryButton.Enabled = False

        Else

            TertiaryButton.Text = AppState.Messages(1360)
            ButtonToolTip.SetToolTip(TertiaryButton, String.Empty)
            TertiaryButton.Enabled = True

        End If

        ZoomGroupBox.Text = AppState.Messages(31)

        SeriesGroupBox.Text = AppState.Messages(41)

        ButtonToolTip.SetToolTip(ChartTypeComboBox, AppState.Messages(1404))

        MainGroupBox.Text = AppState.Messages(49)

        ButtonToolTip.SetToolTip(ResetZoomButton, AppState.Messages(713))

        SecondaryButton.Text = StringTable2.GetString(858280616)

        PrimaryButton.Text = AppState.Messages(807)

        ButtonToolTip.SetToolTip(OctonaryButton, StringTable2.GetString(858405518) _
                            & AppState.Messages(1478))

        ButtonToolTip.SetToolTip(PrintButton, AppState.Messages(891))

        ButtonToolTip.SetToolTip(PrimaryButton, AppState.Messages(946))

        ZoomButton.Text = AppState.Messages(1443)
        ButtonToolTip.SetToolTip(SecondaryButton, AppState.Messages(886))

        InputTextBox.Text = UCase(AppState.AnoCaption)

        ButtonToolTip.SetToolTip(AxisComboBox, AppState.Messages(1404))
        ButtonToolTip.SetToolTip(SecondAxisComboBox, AppState.Messages(1404))
        ButtonToolTip.SetToolTip(ExportFormatComboBox, AppState.Messages(1404))

        xText = String.Empty

        ' This Select has no Case Else. For a UnitIndex outside 1 to 4, xText stays empty and
        ' PrintButton keeps the Messages(891) tooltip set above.
        Select Case AppState.UnitIndex

            Case 1

                ButtonToolTip.SetToolTip(PrintButton, StringTable2.GetString(858430286))
                ResetZoomButton.Text = UCase(StringTable2.GetString(858280638))
                xText = StringTable2.GetString(858424786)

            Case 2

                ButtonToolTip.SetToolTip(PrintButton, StringTable2.GetString(858430252))
                ResetZoomButton.Text = UCase(StringTable2.GetString(858280588))
                xText = StringTable2.GetString(858424745)

            Case 3

                ButtonToolTip.SetToolTip(PrintButton, StringTable2.GetString(858430224))
                ResetZoomButton.Text = UCase(StringTable2.GetString(858281315))
                xText = StringTable2.GetString(858424716)

            Case 4

                ButtonToolTip.SetToolTip(PrintButton, StringTable2.GetString(858430457))
                ResetZoomButton.Text = UCase(StringTable2.GetString(858281335))
                xText = StringTable2.GetString(858424424)

        End Select

        ' In start mode 2, ResetZoomButton shows an image aligned left and takes the unit-specific
        ' tooltip from xText. Otherwise it gets the Messages(350) caption and no tooltip.
        If AppState.p_Flag_T_Format_START = 2 Then

            ResetZoomButton.Text = StringTable2.GetString(858419389)
            ResetZoomButton.Image = ImageResources.CommandCodesImage
            ResetZoomButton.ImageAlign = ContentAlignment.MiddleLeft
            ButtonToolTip.SetToolTip(ResetZoomButton, xText)

        Else

            ResetZoomButton.Text = AppState.Messages(350)

            ButtonToolTip.SetToolTip(ResetZoomButton, String.Empty)

        End If

        PrintButton.Visible = False
        SenaryButton.Visible = False
        ChartTypeComboBox.Visible = False
        AxisComboBox.Visible = False
        SecondAxisComboBox.Visible = False
        AxisGroupBox.Visible = False
        LegendGroupBox.Visible = False
        SeriesGroupBox.Visible = False
        MainGroupBox.Visible = False
        QuaternaryButton.Visible = False
        LevelComboBox.Visible = False

        ' SELECT ITEM OR INDICATORS'

        ModeListBox.Items.Clear()
        ModeListBox.Items.Add(AppState.Messages(266))
        ' The second mode entry appears only when p_Flag_Mode_ALT is not 1 and Flag_starter is
        ' False. VB's And evaluates both sides.
        If AppState.p_Flag_Mode_ALT <> 1 And Not AppState.Flag_starter Then
            ModeListBox.Items.Add(AppState.Messages(1223))
        End If
        ModeListBox.Text = AppState.Messages(266)

        ' ITEMS OR VARIABLES'
        ChartTypeComboBox.Items.Clear()
        ChartTypeComboBox.Items.Add(AppState.Messages(1495))
        ' Starter sessions get only the first chart type.
        If Not AppState.Flag_starter Then
            ChartTypeComboBox.Items.Add(AppState.Messages(1496))
        End If
        ChartTypeComboBox.Text = AppState.Messages(1495)

        AppState.ItemsAreRows = False

        RowsButton.Text = AppState.Messages(1560)

        AppState.I_T_analysis = 0
        AppState.Small_GalleFen(1) = 0
        AppState.ReadMode = 0

        ' After this block every listed control is shown except LevelComboBox, which stays hidden.
        PrintButton.Visible = True
        SeptenaryButton.Visible = True
        SenaryButton.Visible = True
        ChartTypeComboBox.Visible = True
        ZoomButton.Visible = True
        AxisComboBox.Visible = True
        SecondAxisComboBox.Visible = True
        AxisGroupBox.Visible = True
        LegendGroupBox.Visible = True
        SeriesGroupBox.Visible = True
        MainGroupBox.Visible = True
        QuaternaryButton.Visible = True
        LevelComboBox.Visible = False
        PrimaryButton.Visible = True
        SecondaryButton.Visible = True
        ResetZoomButton.Visible = True
        OctonaryButton.Visible = True

        ' Items.Count is read once when the loop starts, and each pass removes item 0, so the loop
        ' empties the list.
        For _rowIndex = 1 To LevelComboBox.Items.Count
            LevelComboBox.Items.RemoveAt(0)
        Next

        ' A polarity of 1 takes the level count from F_Focal_Length_POS; any other value uses
        ' F_Focal_Length_NEG. A count of 3 gives the items "1", "2" and "3". A count of 0 leaves
        ' the list empty, but its text is still set to "1".
        If AppState.F_Polarity = 1 Then

            _itemCount = AppState.F_Focal_Length_POS

        Else

            _itemCount = AppState.F_Focal_Length_NEG

        End If

        LevelComboBox.Items.Clear()

        For _rowIndex = 1 To _itemCount

            LevelComboBox.Items.Add(Trim(Str(_rowIndex)))

        Next

        LevelComboBox.Text = Trim(Str(1))

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        AxisComboBox.Items.Clear()
        SecondAxisComboBox.Items.Clear()

        ' Str is not trimmed here, so the axis items keep a leading space. A Number_Elements of 3
        ' gives " 1", " 2" and " 3".
        For _rowIndex = 1 To AppState.Number_Elements

            AxisComboBox.Items.Add(Str(_rowIndex))
            SecondAxisComboBox.Items.Add(Str(_rowIndex))

        Next

        AxisComboBox.Text = StringTable2.GetString(858406142)
        SecondAxisComboBox.Text = StringTable2.GetString(858406086)

        ' A polarity of 2 disables PrimaryButton and ResetZoomButton. RowsButton is handled
        ' separately further down.
        If AppState.F_Polarity = 2 Then

            PrimaryButton.Enabled = False
            ResetZoomButton.Enabled = False

        End If

        ExportFormatComboBox.Visible = True

        For _rowIndex = 1 To ExportFormatComboBox.Items.Count

            ExportFormatComboBox.Items.RemoveAt(0)

        Next

        xItemInd = 0

        xItemData = StringTable2.GetString(858425178)

        ' xItemInd becomes 1 only when the named table exists, and that chooses which way the
        ' export list is filled.
        If AppState.F_TableExists(xItemData) Then

            xItemInd = 1

        End If

        AppState.Flag_Excel = False

        If xItemInd = 1 Then

            ExportFormatComboBox.Items.Clear()
            AppState.ProbePath = StringTable2.GetString(858281290)
            T = AppState.F_XLSFormula(AppState.ProbePath)
            ' Reading Rows(0) needs the query to return at least one row. Its first value becomes
            ' the combo's initial text.
            xIndex = T.Rows.Count - 1
            xFirstItem = T.Rows(0).Item(0)
            _rowIndex = 0

            For _rowIndex = 0 To xIndex

                ' Rows whose first column equals the fixed string are left out of the list.
                If T.Rows(_rowIndex).Item(0) <> StringTable2.GetString(858392959) Then

                    ExportFormatComboBox.Items.Add(T.Rows(_rowIndex).Item(0))

                End If

            Next

            ' Mid starting at position 4 drops the first three characters of Messages(720). A
            ' 10-character message leaves its last 7. This entry is always the last item in both
            ' branches.
            ExportFormatComboBox.Items.Add(Mid(AppState.Messages(720), 4, Len(AppState.Messages(720))))

            ExportFormatComboBox.Text = xFirstItem

        Else

            ExportFormatComboBox.Items.Clear()

            ExportFormatComboBox.Items.Add(Mid(AppState.Messages(720), 4, Len(AppState.Messages(720))))

            ExportFormatComboBox.Text = Mid(AppState.Messages(720), 4, Len(AppState.Messages(720)))

        End If

        ' The chart-type handler is called directly, and Flag_Excel is True only for the length of
        ' that call.
        AppState.Flag_Excel = True

        ChartTypeComboBox_SelectedIndexChanged(ChartTypeComboBox, New System.EventArgs)

        AppState.Flag_Excel = False

        ' The mode list is built again with the same rules as above. A third entry is added
        ' whenever p_Flag_T_Format_START is not 1.
        ModeListBox.Items.Clear()
        ModeListBox.Items.Add(AppState.Messages(266))
        If AppState.p_Flag_Mode_ALT <> 1 And Not AppState.Flag_starter Then
            ModeListBox.Items.Add(AppState.Messages(1223))
        End If

        If AppState.p_Flag_T_Format_START <> 1 Then
            ModeListBox.Items.Add(AppState.Messages(672))
        End If

        ModeListBox.Text = AppState.Messages(266)

        ' ReadMode is left at 3, so HandleActionClick stops after its dialog unless ReadMode is
        ' changed during that dialog.
        AppState.ReadMode = 3

        ' RowsButton is enabled only when the polarity is 1.
        If AppState.F_Polarity = 1 Then

            RowsButton.Enabled = True

        Else

            RowsButton.Enabled = False

        End If

        ' When the code menu is open, this form is maximized and made topmost, while SplitModeForm
        ' is minimized and taken off the taskbar.
        If FormHost.Forms.CodeMenuForm.Visible Then

            AppState.Flag_Excel = True

            FormHost.Forms.SplitModeForm.WindowState = FormWindowState.Minimized
            Me.WindowState = FormWindowState.Maximized

            FormHost.Forms.SplitModeForm.ShowInTaskbar = False
            Me.Visible = True

            AppState.Flag_Excel = True

            FormHost.Forms.CodeMenuForm.TopMost = False
            Me.TopMost = True

        End If

        RowsButton.Visible = True

        AppState.Flag_Profile = False

        AppState.Flag_Excel = True

        InputTextBox.Text = UCase(AppState.ResultText)
        InputTextBox.Refresh()

        xFile = AppState.ProfileName

        ' The title suffix shows the bare profile name when ekz(2) is set. Otherwise it shows
        ' an upper-cased caption with the profile name.
        If AppState.ekz(2) <> String.Empty Then

            Me.Text = Me.Text & StringTable2.GetString(858405973) & AppState.ProfileName

        Else

            Me.Text = Me.Text & StringTable2.GetString(858405973) & UCase(AppState.Messages(324)) _
                & StringTable2.GetString(858405921) & UCase(xFile) & StringTable2.GetString(858405935)

        End If

        x = 0

        ' The probe result is used only for its column count. Five or more columns enable
        ' NavigationButton; four or fewer disable it.
        AppState.ProbePath = StringTable2.GetString(858281260)

        T = AppState.F_XLSFormula(AppState.ProbePath)

        x = T.Columns.Count

        If x > 4 Then

            NavigationButton.Enabled = True

        Else
            NavigationButton.Enabled = False

        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim xAns As Integer

        ' All 21 work tables are dropped on every close, before any prompt, whatever the answer.
        AppState.ExcelDropTable(StringTable2.GetString(858281244))
        AppState.ExcelDropTable(StringTable2.GetString(858281453))
        AppState.ExcelDropTable(StringTable2.GetString(858281409))
        AppState.ExcelDropTable(StringTable2.GetString(858281429))
        AppState.ExcelDropTable(StringTable2.GetString(858281389))
        AppState.ExcelDropTable(StringTable2.GetString(858281406))
        AppState.ExcelDropTable(StringTable2.GetString(858415223))
        AppState.ExcelDropTable(StringTable2.GetString(858392192))
        AppState.ExcelDropTable(StringTable2.GetString(858405888))
        AppState.ExcelDropTable(StringTable2.GetString(858405910))
        AppState.ExcelDropTable(StringTable2.GetString(858406122))
        AppState.ExcelDropTable(StringTable2.GetString(858281366))
        AppState.ExcelDropTable(StringTable2.GetString(858281075))
        AppState.ExcelDropTable(StringTable2.GetString(858281030))
        AppState.ExcelDropTable(StringTable2.GetString(858281041))
        AppState.ExcelDropTable(StringTable2.GetString(858411594))
        AppState.ExcelDropTable(StringTable2.GetString(858434954))
        AppState.ExcelDropTable(StringTable2.GetString(858281000))
        AppState.ExcelDropTable(StringTable2.GetString(858281022))
        AppState.ExcelDropTable(StringTable2.GetString(858434729))
        AppState.ExcelDropTable(StringTable2.GetString(858280973))

        ' These AppState values are zeroed so that the next load starts over. Polarity, start
        ' mode, element count and level counts all feed HandleFormLoad.
        AppState.F_Polarity = 0
        AppState.p_Flag_T_Format_START = 0
        AppState.Number_Elements = 0
        AppState.F_Focal_Length_NEG = 0
        AppState.ReadMode = 0
        AppState.I_T_analysis = 0
        AppState.F_Focal_Length_POS = 0

        AppState.LongCounters(15) = 0

        ' The prompt text depends on Flag_starter and, for starter sessions, on Flag_Format_Ind2.
        ' Nothing in this handler sets e.Cancel, so the form closes whatever the answer.
        If AppState.Flag_Optimize_Save Then

            xAns = 0

            If AppState.Flag_starter Then

                If Not AppState.Flag_Format_Ind2 Then

                    xAns = MsgBox(StringTable2.GetString(858281188) _
                                  , MsgBoxStyle.YesNo + MsgBoxStyle.Question)

                Else

                    xAns = MsgBox(StringTable2.GetString(858281160) _
                                  , MsgBoxStyle.YesNo + MsgBoxStyle.Question)

                End If

            Else

                xAns = MsgBox(StringTable2.GetString(858281147) _
                              , MsgBoxStyle.YesNo + MsgBoxStyle.Question)

            End If

            ' 6 is the value MsgBox returns for Yes; any other answer clears Flag_Optimize_Save.
            If xAns = 6 Then

                ' When the first table exists, its command runs only if the second table is
                ' missing. The first table is then dropped in either case.
                If AppState.F_TableExists(StringTable2.GetString(858520603)) Then

                    If Not AppState.F_TableExists(StringTable2.GetString(858435051)) Then

                        AppState.ProbePath = StringTable2.GetString(858281843)
                        AppState.ExcelExecute(AppState.ProbePath)

                    End If

                    AppState.ExcelDropTable(StringTable2.GetString(858520603))

                End If

                ' The command runs while the table still exists, and the table is dropped after
                ' it.
                If AppState.F_TableExists(StringTable2.GetString(858281791)) Then

                    AppState.ProbePath = StringTable2.GetString(858281744)
                    AppState.ExcelExecute(AppState.ProbePath)

                    AppState.ExcelDropTable(StringTable2.GetString(858281791))

                End If

                ' These two commands run on every Yes answer, in this order, after the conditional
                ' steps.
                AppState.ProbePath = StringTable2.GetString(858281943)
                AppState.ExcelExecute(AppState.ProbePath)

                AppState.ProbePath = StringTable2.GetString(858281881)
                AppState.ExcelExecute(AppState.ProbePath)

            Else

                AppState.Flag_Optimize_Save = False

            End If

        End If

    End Sub

End Class
