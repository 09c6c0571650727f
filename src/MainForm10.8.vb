' Lays out the form's panels, charts, buttons and title bar each time it is resized, and keeps the
' host window FormHost.Forms.Form1 out of the taskbar. The method reads shared settings from
' AppState and the form's own flags, then runs one of two long branches that place the controls.
' Most branches then go on to a shared tail that sets the spacer, side panel, preview browser and
' bottom panel. Positions are chained: most controls are placed from the values just given to
' other controls, so moving or reordering a step shifts everything placed after it. The conc-5 and
' multi-colour paths also rebuild the chart or reload the summary grid.
Partial Friend NotInheritable Class MainForm10
    Inherits Form

    ''' <summary>
    ''' Runs on every Resize and does nothing unless AppState.Simulator (FormReady) is set, so every later test
    ''' of Simulator inside this method is already true. The layout is chosen by FromFileOpenConc (1
    ''' to 5), _autoSave, the multi-colour option and _imageToggled. The paths that end in Exit Sub
    ''' skip the shared tail, including the final Hide of the host form.
    ''' </summary>
    Private Sub HandleFormResize(sender As Object, e As EventArgs) Handles Me.Resize
        If Not AppState.Simulator Then
            Return
        End If

        ' Shown at the start of every pass. The shared tail shows it again and may then hide it
        ' for FromFileOpenConc 2.
        SpacerPanel.Visible = True
        ' With multi-colour on, GetMainPanel replaces MainToolStrip. MainToolStrip.Height is still
        ' read for offsets further down, whether it is visible or not.
        If AppState.opzGui_MultiColorConteggio Then
            GetMainPanel.Visible = True
            MainToolStrip.Visible = False
        Else
            GetMainPanel.Visible = False
            MainToolStrip.Visible = True
        End If

        ' ypos starts at 0 on every pass. In the shared tail it stays 0 before the toolbar
        ' adjustment when FromFileOpenConc is above 5, because none of the tail's cases sets it
        ' then.
        Dim ypos As Double
        Dim wd As Integer
        Dim he As Integer
        Dim wdConc3 As Integer
        Dim wdConc3b As Integer
        Dim wdConc5 As Integer
        Dim wdConc4 As Integer
        Dim wdAll As Integer
        Dim colsWidth As Double
        Dim colsWidth2 As Double
        ' Only for widths strictly between 500 and 1300 are the open button shrunk and hidden and
        ' the search text cleared. Nothing in this method shows the button again at other widths.
        If Me.Width > 500 And Me.Width < 1300 Then
            Me.ToolStripOpenButton.Height = 20
            Me.SearchTextBox.TextBox.Text = String.Empty
            Me.ToolStripOpenButton.Visible = False
        End If
        Me.RecordsGrid.Dock = DockStyle.Fill
        ' MainLayout is pinned just under the toolstrip. Every later position built from
        ' MainLayout.Top or MainLayout.Height depends on this value.
        Me.MainLayout.Top = Me.MainToolStrip.Height
        ' The two branches lay out much the same controls. Only the second one sizes
        ' GetSecondaryChart and PrimaryChart from the form.
        If _autoSave Then

            If (AppState.FromFileOpenConc = 3) And AppState.Simulator = False Then
                Me.Opacity = 0
                Exit Sub
            End If

            ' A minimized host window is hidden first. It is then minimized again unless
            ' FromFileOpenConc is 3 or 5.
            If FormHost.Forms.Form1.WindowState = FormWindowState.Minimized Then
                FormHost.Forms.Form1.Visible = False
            End If

            If AppState.Simulator And Not AppState.FromFileOpenConc = 3 And Not AppState.FromFileOpenConc = 5 Then
                FormHost.Forms.Form1.WindowState = FormWindowState.Minimized
            End If
            FormHost.Forms.Form1.ShowInTaskbar = False

            ' MainLayout height is the form height less the header and a margin. For example, with
            ' Me.Height 800 and HeaderPanel 150, conc 2 gives 800 - 150 - 90 = 560, conc 1 or 3
            ' gives 530, and other values give 550.
            If AppState.FromFileOpenConc = 2 Then
                MainLayout.Height = Me.Height - HeaderPanel.Height - 90
            Else
                If AppState.FromFileOpenConc = 1 Or AppState.FromFileOpenConc = 3 Then
                    MainLayout.Height = Me.Height - HeaderPanel.Height - 120
                Else
                    MainLayout.Height = Me.Height - HeaderPanel.Height - 100
                End If
            End If

            If AppState.FromFileOpenConc = 1 Or AppState.FromFileOpenConc = 3 Then
                ' Point is built from Location.X.ToString, so the X value goes through a string
                ' and back to an integer by implicit conversion. The header sits 25 or 45 pixels
                ' below MainLayout's height.
                HeaderPanel.Location = New Point(MainLayout.Location.X.ToString, MainLayout.Height + 25)
            Else
                HeaderPanel.Location = New Point(MainLayout.Location.X.ToString, MainLayout.Height + 45)
            End If
            TitleTextBox.Text = UCase(AppState.ResultText)
            If AppState.FromFileOpenConc = 2 Then
                ' This uses the chart's current height. This branch never resizes the chart, so
                ' the value is whatever it was last set to.
                TitleTextBox.Location = New Point(0, MainLayout.Location.Y.ToString + CType(GetSecondaryChart, Control).Height - 8)
            Else
                TitleTextBox.Location = New Point(0, MainLayout.Location.Y.ToString + CType(GetSecondaryChart, Control).Height + 8)
            End If

            ' Conc 2 stacks the sort group, filter group, browse button and submit button with
            ' 2-pixel gaps. For example, a SortGroup at 10 with height 40 puts FilterGroup at 52.
            If AppState.FromFileOpenConc = 2 Then
                FilterGroup.Top = SortGroup.Top + SortGroup.Height + 2
                BrowseButton.Top = FilterGroup.Top + FilterGroup.Height + 2
                SubmitButton.Top = BrowseButton.Top + BrowseButton.Height + 2
            End If
            TitleTextBox.Width = Me.Width

            ' Conc 3 reverses the order: FilterGroup goes first at 5 and SortGroup sits directly
            ' under it with no gap. Browse, Submit and Add follow with 2-pixel gaps. AddButton is
            ' shown only when multi-colour is off.
            If AppState.FromFileOpenConc = 3 Then
                FilterGroup.Top = 5
                SortGroup.Top = FilterGroup.Top + FilterGroup.Height
                BrowseButton.Top = SortGroup.Top + SortGroup.Height + 2
                SubmitButton.Top = BrowseButton.Top + BrowseButton.Height + 2
                AddButton.Top = SubmitButton.Top + SubmitButton.Height + 2
                BrowseButton.Visible = True
                If Not AppState.opzGui_MultiColorConteggio Then
                    AddButton.Visible = True
                End If
            End If

            ' The multi-colour option sends any FromFileOpenConc value into this path.
            ' Multi-colour uses StatusPanel, while conc 5 without it uses ContentPanel.
            If AppState.FromFileOpenConc = 5 Or AppState.opzGui_MultiColorConteggio Then
                If AppState.opzGui_MultiColorConteggio Then
                    StatusPanel.Visible = True
                    ContentPanel.Visible = False
                Else
                    StatusPanel.Visible = False
                    ContentPanel.Visible = True
                End If

                MainPanel.Visible = True
                SearchPanel.Visible = False
                ToolbarPanel.Visible = False
                HeaderPanel.Visible = False
                AddButton.Visible = False
                SpacerPanel.Top = MainLayout.Top

                ' SpacerPanel takes 75% of the form width when the image is toggled and 80%
                ' otherwise, rounded to an integer. For example, 1001 * 75 / 100 = 750.75 becomes
                ' 751. At 350 or less the width is left as it was.
                If Me.Width > 350.0 Then
                    wd = Me.Width
                    If _imageToggled Then
                        SpacerPanel.Width = (wd * 75) / 100
                    Else
                        SpacerPanel.Width = (wd * 80) / 100
                    End If
                End If

                If Me.Height > 120.0 Then
                    SpacerPanel.Height = Me.Height - 100.0
                End If

                ' This replaces the MainLayout height set earlier in this pass, leaving 200 pixels
                ' for the header and the panels below.
                MainLayout.Height = Me.Height - HeaderPanel.Height - 200

                If Not AppState.opzGui_MultiColorConteggio Then
                    ContentPanel.Location = New Point(MainLayout.Location.X.ToString, MainLayout.Height + 30)
                    ' MainPanel overlaps the bottom of ContentPanel by 10. The next line then
                    ' recomputes its Top from TitleTextBox, so only the X from here remains.
                    MainPanel.Location = New Point(ContentPanel.Location.X.ToString, ContentPanel.Top + ContentPanel.Height - 10)
                Else
                    StatusPanel.Location = New Point(MainLayout.Location.X.ToString, MainLayout.Height + 45)
                    MainPanel.Location = New Point(StatusPanel.Location.X.ToString, StatusPanel.Top + StatusPanel.Height - 10)
                End If

                MainPanel.Top = TitleTextBox.Top - MainPanel.Height - 5

                If AppState.Simulator Then
                    If AppState.AutoChart Then
                        ' A toolstrip taller than 30 pixels shortens the side and spacer panels by
                        ' 50.
                        If MainToolStrip.Height > 30 Then
                            ypos = MainPanel.Top - 50
                        Else
                            ypos = MainPanel.Top
                        End If
                        If Not AppState.opzGui_MultiColorConteggio Then
                            MainPanel.Top = ContentPanel.Top + ContentPanel.Height
                        Else
                            MainPanel.Top = StatusPanel.Top + StatusPanel.Height
                        End If
                        TitleTextBox.Top = MainPanel.Top + MainPanel.Height + 10
                        SidePanel.Top = MainToolStrip.Height + 5
                        SidePanel.Height = ypos
                        SpacerPanel.Top = MainToolStrip.Height + 5
                        SpacerPanel.Height = ypos
                    End If

                    ' The chart is rebuilt only when AutoChart is set and the records grid is
                    ' hidden, after the panels above have moved.
                    If Not RecordsGrid.Visible Then
                        If AppState.AutoChart Then
                            Me.BuildChart()
                        End If
                    End If
                End If

                ' The panel stack is recomputed here whether or not AutoChart is set. For example,
                ' MainPanel.Top 600 with a 45-pixel toolstrip gives ypos 550, which becomes the
                ' side panel height.
                If Not AppState.opzGui_MultiColorConteggio Then
                    MainPanel.Top = ContentPanel.Top + ContentPanel.Height
                Else
                    MainPanel.Top = StatusPanel.Top + StatusPanel.Height
                End If
                If MainToolStrip.Height > 30 Then
                    ypos = MainPanel.Top - 50
                Else
                    ypos = MainPanel.Top
                End If
                TitleTextBox.Top = MainPanel.Top + MainPanel.Height + 15
                SidePanel.Top = MainToolStrip.Height + 5
                SidePanel.Height = ypos
                ' PrimaryChart, SidePanel and SpacerPanel all end up with the same height.
                CType(PrimaryChart, Control).Height = ypos
                SpacerPanel.Height = ypos
                ' With multi-colour, StatusPanel, MainPanel and TitleTextBox are restacked under
                ' MainLayout with 5-, 2- and 2-pixel gaps. This replaces the positions set just
                ' above.
                If AppState.opzGui_MultiColorConteggio Then
                    StatusPanel.Top = MainLayout.Top + MainLayout.Height + 5
                    MainPanel.Top = StatusPanel.Top + StatusPanel.Height + 2
                    TitleTextBox.Top = MainPanel.Top + MainPanel.Height + 2
                End If

                ' With the image toggled, the bottom panel sits 10 pixels right of the spacer and
                ' 10 pixels shorter than it, and the footer label sits 15 pixels above it. The
                ' toggle button shows the expand image; otherwise it shows the collapse image and
                ' the panel is hidden.
                If _imageToggled Then
                    GetBottomPanel.Top = SpacerPanel.Top + 15
                    GetBottomPanel.Height = SpacerPanel.Height - 10
                    GetBottomPanel.Left = SpacerPanel.Left + SpacerPanel.Width + 10
                    GetBottomPanel.BackColor = Me.BackColor
                    CType(BigFontTextBox, Control).BackColor = Me.BackColor
                    GetFooterLabel.Top = GetBottomPanel.Top - 15
                    GetFooterLabel.Left = GetBottomPanel.Left
                    ExpandToggleButton.Top = GetFooterLabel.Top - 3
                    ExpandToggleButton.Left = GetFooterLabel.Left + GetFooterLabel.Width + 10
                    GetFooterLabel.Visible = True
                    GetBottomPanel.Visible = True
                    ExpandToggleButton.Image = ImageResources.pic_vsExpand
                Else
                    GetBottomPanel.Visible = False
                    GetFooterLabel.Visible = False
                    ExpandToggleButton.Top = GetFooterLabel.Top - 3
                    ExpandToggleButton.Left = GetFooterLabel.Left + GetFooterLabel.Width + 10
                    ExpandToggleButton.Image = ImageResources.pic_vsCollapse
                End If
                ' Leaving here also skips setting ShowInTaskbar on this form and hiding the host
                ' window.
                Exit Sub
            End If

            ' In this branch conc 4 trims the spacer by 91.5. The result is rounded to an integer,
            ' so 700 - 91.5 = 608.5 becomes 608 under banker's rounding.
            If AppState.FromFileOpenConc = 4 Then
                SpacerPanel.Top = MainLayout.Top

                If Me.Width > 350.0 Then
                    he = Me.Width
                    If _imageToggled Then
                        SpacerPanel.Width = (he * 75) / 100
                    Else
                        SpacerPanel.Width = (he * 80) / 100
                    End If
                End If

                If Me.Height > 120.0 Then
                    SpacerPanel.Height = Me.Height - 91.5
                End If

                MainLayout.Height = Me.Height - HeaderPanel.Height - 170

                ' For conc 4, SearchPanel takes the header's place 40 pixels below MainLayout, and
                ' ToolbarPanel goes directly below SearchPanel.
                HeaderPanel.Visible = False
                SearchPanel.Visible = True

                SearchPanel.Location = New Point(MainLayout.Location.X.ToString, MainLayout.Height + 40)

                ToolbarPanel.Location = New Point(SearchPanel.Location.X.ToString, SearchPanel.Top + SearchPanel.Height)
            Else
                ' For other values, ToolbarPanel overlaps the bottom of the header by 60 pixels
                ' for conc 2 and by 40 otherwise.
                If AppState.FromFileOpenConc = 2 Then
                    ToolbarPanel.Location = New Point(HeaderPanel.Location.X.ToString, HeaderPanel.Top + HeaderPanel.Height - 60)
                Else
                    ToolbarPanel.Location = New Point(HeaderPanel.Location.X.ToString, HeaderPanel.Top + HeaderPanel.Height - 40)
                End If
            End If

            ' Conc 1 and 3 replace that overlap with 15. Conc 1 stacks sort, filter, footer and
            ' submit with 1-pixel gaps and puts AddButton 10 above the toolbar. The title goes 45
            ' below the toolbar and MoveUpButton is disabled. All other values hide AddButton.
            If AppState.FromFileOpenConc = 1 Or AppState.FromFileOpenConc = 3 Then
                ToolbarPanel.Location = New Point(HeaderPanel.Location.X.ToString, HeaderPanel.Top + HeaderPanel.Height - 15)
                If AppState.FromFileOpenConc = 1 Then
                    FilterGroup.Top = SortGroup.Top + SortGroup.Height + 1
                    FooterGroup.Top = FilterGroup.Top + FilterGroup.Height + 1
                    SubmitButton.Top = FooterGroup.Top + FooterGroup.Height + 1
                    AddButton.Top = ToolbarPanel.Top - 10
                Else
                    AddButton.Top = SubmitButton.Top + SubmitButton.Height + 2
                End If
                AddButton.Visible = True
                TitleTextBox.Location = New Point(0, ToolbarPanel.Top + 45)
                MoveUpButton.Enabled = False
            Else
                AddButton.Visible = False
            End If

            If AppState.FromFileOpenConc = 3 Then
                ' For conc 3 this replaces the AddButton Top set a few lines above.
                AddButton.Top = ToolbarPanel.Top - 25
                SpacerPanel.Top = MainLayout.Top

                If Me.Width > 350.0 Then
                    wdConc3 = Me.Width
                    If _imageToggled Then
                        SpacerPanel.Width = (wdConc3 * 75) / 100
                    Else
                        SpacerPanel.Width = (wdConc3 * 80) / 100
                    End If
                End If

                If Me.Height > 120.0 Then
                    ' The fractional result is rounded to an integer. For example, a form height
                    ' of 700 gives a spacer height of 582.
                    SpacerPanel.Height = Me.Height - 117.6470588235294
                End If
            End If

            ' Only conc 3 with a visible grid enables the drag handle. Nothing in this method
            ' disables it.
            If AppState.FromFileOpenConc = 3 And RecordsGrid.Visible Then
                DragHandleButton.Enabled = True
            End If
            SidePanel.Left = SpacerPanel.Left
        Else
            If AppState.FromFileOpenConc = 3 And AppState.Simulator = False Then
                Me.Opacity = 0
                Return
            End If

            If FormHost.Forms.Form1.WindowState = FormWindowState.Minimized Then
                FormHost.Forms.Form1.Visible = False
            End If

            If AppState.Simulator And Not AppState.FromFileOpenConc = 3 And Not AppState.FromFileOpenConc = 5 Then
                FormHost.Forms.Form1.WindowState = FormWindowState.Minimized
            End If
            FormHost.Forms.Form1.ShowInTaskbar = False

            If AppState.FromFileOpenConc = 2 Then
                MainLayout.Height = Me.Height - HeaderPanel.Height - 90
            Else
                ' Unlike the auto-save branch, only conc 1 gets the 120 margin here. Conc 3 falls
                ' to 100, and its header offset to 45.
                If AppState.FromFileOpenConc = 1 Then
                    MainLayout.Height = Me.Height - HeaderPanel.Height - 120
                Else
                    MainLayout.Height = Me.Height - HeaderPanel.Height - 100
                End If
            End If

            If AppState.FromFileOpenConc = 1 Then
                HeaderPanel.Location = New Point(MainLayout.Location.X.ToString, MainLayout.Height + 25)
            Else
                HeaderPanel.Location = New Point(MainLayout.Location.X.ToString, MainLayout.Height + 45)
            End If

            ' Chart width is what is left beside MainLayout, less 50. For example, 1200 - 700 - 50
            ' = 450. PrimaryChart always matches GetSecondaryChart's size.
            CType(GetSecondaryChart, Control).Width = Me.Width - MainLayout.Width - 50
            CType(PrimaryChart, Control).Width = CType(GetSecondaryChart, Control).Width

            ' Chart height spans MainLayout plus the header, less 3. For example, 560 + 150 - 3 =
            ' 707.
            CType(GetSecondaryChart, Control).Height = MainLayout.Height + HeaderPanel.Height - 3
            CType(PrimaryChart, Control).Height = CType(GetSecondaryChart, Control).Height

            TitleTextBox.Text = UCase(AppState.ResultText)
            If AppState.FromFileOpenConc = 2 Then
                TitleTextBox.Location = New Point(0, MainLayout.Location.Y.ToString + CType(GetSecondaryChart, Control).Height - 8)
            Else
                TitleTextBox.Location = New Point(0, MainLayout.Location.Y.ToString + CType(GetSecondaryChart, Control).Height + 8)
            End If
            TitleTextBox.Width = Me.Width
            If AppState.FromFileOpenConc = 3 Then
                FilterGroup.Top = 5
                SortGroup.Top = FilterGroup.Top + FilterGroup.Height
                BrowseButton.Top = SortGroup.Top + SortGroup.Height + 2
                SubmitButton.Top = BrowseButton.Top + BrowseButton.Height + 2
                BrowseButton.Visible = True
                AddButton.Visible = True
                ' ToolbarPanel has not been moved yet in this pass, so AddButton is placed from
                ' the toolbar's position as it was before this resize.
                AddButton.Top = ToolbarPanel.Top - 20
                SpacerPanel.Top = MainLayout.Top

                If Me.Width > 350.0 Then
                    wdConc3b = Me.Width
                    If _imageToggled Then
                        SpacerPanel.Width = (wdConc3b * 75) / 100
                    Else
                        SpacerPanel.Width = (wdConc3b * 80) / 100
                    End If
                End If

                If Me.Height > 120.0 Then
                    SpacerPanel.Height = Me.Height - 117.6470588235294
                End If
            End If

            ' In this branch conc 5 is tested without the multi-colour option. It ends by
            ' reloading the summary grid when the records grid is visible, or rebuilding the chart
            ' otherwise, and then leaves before the shared tail.
            If AppState.FromFileOpenConc = 5 Then
                ContentPanel.Visible = True
                MainPanel.Visible = True
                SearchPanel.Visible = False
                ToolbarPanel.Visible = False
                HeaderPanel.Visible = False
                SpacerPanel.Top = MainLayout.Top

                If Me.Width > 350.0 Then
                    wdConc5 = Me.Width
                    If _imageToggled Then
                        SpacerPanel.Width = (wdConc5 * 75) / 100
                    Else
                        SpacerPanel.Width = (wdConc5 * 80) / 100
                    End If
                End If

                If Me.Height > 120.0 Then
                    SpacerPanel.Height = Me.Height - 100.0
                End If

                MainLayout.Height = Me.Height - HeaderPanel.Height - 155
                ContentPanel.Location = New Point(MainLayout.Location.X.ToString, MainLayout.Height + 30)
                MainPanel.Location = New Point(ContentPanel.Location.X.ToString, ContentPanel.Top + ContentPanel.Height - 10)
                ' MainPanel is placed 5 pixels above the TitleTextBox position set earlier in this
                ' branch.
                MainPanel.Top = TitleTextBox.Top - MainPanel.Height - 5

                If AppState.Simulator Then
                    If RecordsGrid.Visible Then
                        Me.LoadSummaryGrid()
                    Else
                        Me.BuildChart()
                    End If
                End If
                Exit Sub
            End If

            If AppState.FromFileOpenConc = 4 Then
                SpacerPanel.Top = MainLayout.Top

                If Me.Width > 350.0 Then
                    wdConc4 = Me.Width
                    If _imageToggled Then
                        SpacerPanel.Width = (wdConc4 * 75) / 100
                    Else
                        SpacerPanel.Width = (wdConc4 * 80) / 100
                    End If
                End If

                If Me.Height > 120.0 Then
                    SpacerPanel.Height = Me.Height - 100.0
                End If

                MainLayout.Height = Me.Height - HeaderPanel.Height - 170

                HeaderPanel.Visible = False
                SearchPanel.Visible = True

                SearchPanel.Location = New Point(MainLayout.Location.X.ToString, MainLayout.Height + 40)

                ToolbarPanel.Location = New Point(SearchPanel.Location.X.ToString, SearchPanel.Top + SearchPanel.Height)
            Else
                If AppState.FromFileOpenConc = 2 Then
                    ToolbarPanel.Location = New Point(HeaderPanel.Location.X.ToString, HeaderPanel.Top + HeaderPanel.Height - 60)
                Else
                    ToolbarPanel.Location = New Point(HeaderPanel.Location.X.ToString, HeaderPanel.Top + HeaderPanel.Height - 40)
                End If
            End If

            ' Conc 3 keeps the AddButton visible from its block above. Every value other than 1
            ' and 3 hides it.
            If AppState.FromFileOpenConc = 1 Then
                ToolbarPanel.Location = New Point(HeaderPanel.Location.X.ToString, HeaderPanel.Top + HeaderPanel.Height - 15)
                AddButton.Top = ToolbarPanel.Top - 22
                AddButton.Visible = True
                TitleTextBox.Location = New Point(0, ToolbarPanel.Top + 45)
                MoveUpButton.Enabled = False
            ElseIf AppState.FromFileOpenConc <> 3 Then
                AddButton.Visible = False
            End If
        End If

        ' The preview browser starts to the right of the grid's first three columns, scaled by
        ' 82/72, so the grid needs at least three columns. For example, Left 0 with columns 100 +
        ' 200 + 60 gives 410, a Left of 435 and, with an 800-wide spacer, a width of 800 - 410 -
        ' 40 = 350.
        If PreviewBrowser.Visible Then
            colsWidth = (RecordsGrid.Left + RecordsGrid.Columns(0).Width + RecordsGrid.Columns(1).Width + RecordsGrid.Columns(2).Width) / 72 * 82
            PreviewBrowser.Left = colsWidth + 25
            PreviewBrowser.Height = RecordsGrid.Height
            PreviewBrowser.Width = CInt(SpacerPanel.Width - colsWidth - (SpacerPanel.Width * 5) / 100)
            PreviewBrowser.ScrollBarsEnabled = True
            PreviewBrowser.Refresh()
        End If

        ' ypos is the toolbar's Top less its height, and the title goes just under the toolbar.
        ' For example, a toolbar at 600 with height 40 gives ypos 560.
        If AppState.FromFileOpenConc <= 3 Then
            ypos = ToolbarPanel.Top - ToolbarPanel.Height
            TitleTextBox.Top = ToolbarPanel.Top + ToolbarPanel.Height
        Else
            If AppState.FromFileOpenConc = 4 Then
                ypos = ToolbarPanel.Top - ToolbarPanel.Height
                TitleTextBox.Top = ToolbarPanel.Top + ToolbarPanel.Height
            Else
                If AppState.FromFileOpenConc = 5 Then
                    ypos = MainPanel.Top - MainPanel.Height
                    TitleTextBox.Top = MainPanel.Top + MainPanel.Height
                End If
            End If
        End If

        ' A short toolstrip adds its height plus 10 back to ypos, so 560 with a 25-pixel strip
        ' becomes 595. Conc 2 and 4 also grow MainLayout by the AddButton height.
        If MainToolStrip.Height < 40 Then
            ypos = ypos + MainToolStrip.Height + 10
            If AppState.FromFileOpenConc = 2 Or AppState.FromFileOpenConc = 4 Then
                MainLayout.Height = MainLayout.Height + AddButton.Height
            End If
        End If

        ' Conc 1 places the toolbar again, this time from MainLayout's height plus the header, and
        ' puts the title 5 below it.
        If AppState.FromFileOpenConc = 1 Then
            ToolbarPanel.Location = New Point(MainLayout.Location.X.ToString, MainLayout.Height + HeaderPanel.Height + 15)
            TitleTextBox.Top = ToolbarPanel.Top + ToolbarPanel.Height + 5
        End If
        ' ypos is a Double, so these heights are rounded to integers when assigned.
        SidePanel.Top = MainToolStrip.Height + 5
        SidePanel.Height = ypos
        SpacerPanel.Top = MainToolStrip.Height + 5
        SpacerPanel.Height = ypos

        SpacerPanel.Visible = True
        If Me.Width > 350.0 Then
            wdAll = Me.Width
            If _imageToggled Then
                SpacerPanel.Width = (wdAll * 75) / 100
            Else
                SpacerPanel.Width = (wdAll * 80) / 100
            End If
            TitleTextBox.Width = Me.Width
        End If

        ' For forms taller than 120, this replaces the ypos height on SpacerPanel only; SidePanel
        ' keeps ypos. For example, 700 - 76.25 - 25 = 598.75 becomes 599, and the title moves to
        ' 676.
        If Me.Height > 120.0 Then
            SpacerPanel.Height = CInt(Me.Height - 76.25 - MainToolStrip.Height)
            TitleTextBox.Top = Me.Height - 24.0
        End If

        If AppState.FromFileOpenConc = 3 Then
            BrowseButton.Image = ImageResources.pic_Traverse
            AddButton.Image = Nothing
        End If

        Me.ShowInTaskbar = True
        ' For conc 2, a visible NewButton hides the spacer that was shown above.
        If AppState.FromFileOpenConc = 2 And NewButton.Visible Then
            SpacerPanel.Visible = False
        End If

        ' This runs after the final spacer size is known, so the bottom panel follows it. For
        ' example, a 599-high spacer gives a 589-high panel.
        If _imageToggled Then
            GetBottomPanel.Top = SpacerPanel.Top + 15
            GetBottomPanel.Height = SpacerPanel.Height - 10
            GetBottomPanel.Left = SpacerPanel.Left + SpacerPanel.Width + 10
            GetBottomPanel.BackColor = Me.BackColor
            CType(BigFontTextBox, Control).BackColor = Me.BackColor
            GetFooterLabel.Top = GetBottomPanel.Top - 15
            GetFooterLabel.Left = GetBottomPanel.Left
            ExpandToggleButton.Top = GetFooterLabel.Top - 3
            ExpandToggleButton.Left = GetFooterLabel.Left + GetFooterLabel.Width + 10
            GetFooterLabel.Visible = True
            GetBottomPanel.Visible = True
            ExpandToggleButton.Image = ImageResources.pic_vsExpand
        Else
            GetBottomPanel.Visible = False
            GetFooterLabel.Visible = False
            ExpandToggleButton.Top = GetFooterLabel.Top - 3
            ExpandToggleButton.Left = GetFooterLabel.Left + GetFooterLabel.Width + 10
            ExpandToggleButton.Image = ImageResources.pic_vsCollapse
        End If

        ' The preview is placed again because the spacer width may have changed since the first
        ' placement at the top of the tail.
        If PreviewBrowser.Visible Then
            colsWidth2 = (RecordsGrid.Left + RecordsGrid.Columns(0).Width + RecordsGrid.Columns(1).Width + RecordsGrid.Columns(2).Width) / 72 * 82
            PreviewBrowser.Left = colsWidth2 + 25
            PreviewBrowser.Height = RecordsGrid.Height
            PreviewBrowser.Width = CInt(SpacerPanel.Width - colsWidth2 - (SpacerPanel.Width * 5) / 100)
            PreviewBrowser.ScrollBarsEnabled = True
            PreviewBrowser.Refresh()
        End If

        ' The host window is hidden only on passes that reach the shared tail.
        FormHost.Forms.Form1.Hide()
    End Sub
End Class
