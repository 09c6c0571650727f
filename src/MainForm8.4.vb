' Three click handlers put one shared set of controls into views 4, 5 and 6: LegendLabel,
' ResetLabel, ToggleLabel, SelectLabel, HoverLabel, five marker boxes and a tooltip. A combo box
' handler switches the unit, culture and language, then re-runs the form's load handler. All four
' read and write shared AppState fields: UnitIndex picks each per-unit string, ResultText decides
' whether a view enables its labels, and ProbePath and ProbeLength are reused as a query and its
' result. Each view handler first stops with a message when a configuration is loaded but fails
' validation, then relabels, enables controls and sets tooltips in that order.
Partial Friend NotInheritable Class MainForm8
    Inherits Form


    ''' <summary>
    ''' Builds view 4 by running a chain of probe queries. Several blocks write the same Enabled
    ''' flags, so the order of the blocks decides each label's final state.
    ''' </summary>
    Private Sub ShowLoadingView(ByVal sender As Object, ByVal e As EventArgs) Handles GetLabMenu4Button.Click

        ' VB's And does not short-circuit, so IsConfigValid runs even when _configLoaded is False.
        ' The view is blocked only when a configuration is loaded and fails validation.
        If AppState._configLoaded And Not IsConfigValid() Then

            MsgBox(StringTable2.GetString(858361256))
            Exit Sub

        End If


        Me.GetButton15.TextAlign = ContentAlignment.MiddleLeft
        Me.GetButton14.TextAlign = ContentAlignment.MiddleLeft
        Me.cbox_left.Visible = False : Me.lbox_left.Visible = False : Me.cbox_right.Visible = False
        Me.SubtitleLabel.Text = _baseTitle

        ' FormNumber is set before the empty-result exit below, so it reads 4 even when that path
        ' returns early.
        AppState.FormNumber = 4

        ' osservazioni stays empty when UnitIndex is outside 1 to 4. It feeds HoverLabel in
        ' extended mode and the HoverLabel tooltip at the end. Units 1 and 2 use the same string
        ' id.
        Dim osservazioni As String = String.Empty
        Select Case AppState.UnitIndex
            Case 1 : osservazioni = StringTable2.GetString(858358377)
            Case 2 : osservazioni = StringTable2.GetString(858358377)
            Case 3 : osservazioni = StringTable2.GetString(858358358)
            Case 4 : osservazioni = StringTable2.GetString(858358279)
        End Select

        LegendLabel.Text = Trim(AppState.Messages(23))
        ResetLabel.Text = Trim(AppState.Messages(21))
        ToggleLabel.Text = Trim(AppState.Messages(20))
        SelectLabel.Text = Trim(AppState.Messages(32))
        If AppState.ExtendedMode Then : HoverLabel.Text = osservazioni : Else : HoverLabel.Text = Trim(AppState.Messages(50)) : End If
        HoverLabel.Visible = True

        ' With no result text every label is disabled, all five markers turn grey (169,169,169)
        ' and a per-unit message is shown. The method then returns before tables load or tooltips
        ' are set, so the tooltips keep what the previous view assigned.
        If AppState.ResultText = String.Empty Then

            LegendLabel.Enabled = False : ResetLabel.Enabled = False : ToggleLabel.Enabled = False : SelectLabel.Enabled = False : HoverLabel.Enabled = False
            Me.MarkerPictureBox5.BackColor = Color.FromArgb(169, 169, 169)
            Me.MarkerPictureBox1.BackColor = Color.FromArgb(169, 169, 169)
            Me.MarkerPictureBox4.BackColor = Color.FromArgb(169, 169, 169)
            Me.MarkerPictureBox3.BackColor = Color.FromArgb(169, 169, 169)
            Me.MarkerPictureBox2.BackColor = Color.FromArgb(169, 169, 169) : Me.MarkerPictureBox2.Visible = True

            Select Case AppState.UnitIndex
                Case 1 : MsgBox(StringTable2.GetString(858360849))
                Case 2 : MsgBox(StringTable2.GetString(858361071))
                Case 3 : MsgBox(StringTable2.GetString(858361039))
                Case 4 : MsgBox(StringTable2.GetString(858361007))
            End Select

            Exit Sub

        End If

        LegendLabel.Enabled = True
        ResetLabel.Enabled = True
        ToggleLabel.Enabled = True
        SelectLabel.Enabled = True
        HoverLabel.Enabled = True
        Me.MarkerPictureBox2.Visible = True

        ' All markers start red here. The row check below can grey MarkerPictureBox2 again.
        Me.MarkerPictureBox5.BackColor = Color.FromArgb(234, 67, 53)
        Me.MarkerPictureBox1.BackColor = Color.FromArgb(234, 67, 53)
        Me.MarkerPictureBox4.BackColor = Color.FromArgb(234, 67, 53)
        Me.MarkerPictureBox3.BackColor = Color.FromArgb(234, 67, 53)
        Me.MarkerPictureBox2.BackColor = Color.FromArgb(234, 67, 53)

        ' Called before any TableExists probe in this method.
        DataBootstrap.LoadTableNames()
        ' The wait cursor covers the probe queries that follow. No other cursor is set later in
        ' this method.
        Cursor.Current = Cursors.WaitCursor
        Dim is_caa_ll As Boolean = False
        ' ProbePath carries the query text and ProbeLength the result. ProbeLength is zeroed
        ' before each call and read afterwards, a pattern repeated for every probe below.
        AppState.ProbePath = StringTable2.GetString(858360979) : AppState.ProbeLength = 0 : AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
        ' The row count on the second table runs only when the first count is under 10000. For
        ' example, a count of 12000 skips it and leaves HoverLabel as set above.
        If AppState.ProbeLength < 10000 Then
            ' SourceKind 1 selects one table query; any other value selects the other.
            If AppState.SourceKind = 1 Then : AppState.ProbePath = StringTable2.GetString(858361673) : Else : AppState.ProbePath = StringTable2.GetString(858361409) : End If
            Dim db_caa_ll As DataTable = AppState.GetTable(AppState.ProbePath)
            Dim row_ll As Long = db_caa_ll.Rows.Count
            ' Fewer than 10 rows disables HoverLabel and greys MarkerPictureBox2. The flag keeps that state
            ' in force until the end of the method.
            If row_ll < 10 Then
                Me.HoverLabel.Enabled = False : Me.MarkerPictureBox2.BackColor = Color.FromArgb(169, 169, 169) : Me.MarkerPictureBox2.Visible = True
                is_caa_ll = True
            End If
        End If
        ' t_width stays 0 when the table checked next is absent. A 0 passes every "t_width <=
        ' 5000" test below but meets the "t_width <= 50" test that disables HoverLabel in extended
        ' mode.
        Dim t_width As Integer = 0
        Dim note As String = StringTable2.GetString(858435355)
        If AppState.TableExists(note) Then
            AppState.ProbePath = StringTable2.GetString(858313944) : AppState.ProbeLength = 0 : AppState.QueryValue(AppState.ProbePath, AppState.ProbeLength)
            t_width = CInt(AppState.ProbeLength)
            ' Any width outside 10 to 10000 disables LegendLabel and ResetLabel. The later blocks can
            ' turn ResetLabel back on.
            If AppState.ProbeLength < 10 Or AppState.ProbeLength > 10000 Then
                LegendLabel.Enabled = False
                ResetLabel.Enabled = False
            End If
        End If

        ' When this table is absent, ResetLabel depends only on the probe value and t_width, and
        ' the other three labels go off. Example: a value of 8000 with t_width 0 enables
        ' ResetLabel; 10000 disables it.
        note = StringTable2.GetString(858425178)
        If Not AppState.TableExists(note) Then
            AppState.ProbePath = StringTable2.GetString(858506473) : AppState.ProbeLength = 0 : AppState.QueryValue(AppState.ProbePath, AppState.ProbeLength)
            If AppState.ProbeLength < 10000 And t_width <= 5000 Then
                ResetLabel.Enabled = True
            Else
                ResetLabel.Enabled = False
            End If
            LegendLabel.Enabled = False
            ToggleLabel.Enabled = False
            SelectLabel.Enabled = False
        End If

        ' The same query as the previous block runs again unconditionally because ProbeLength was
        ' reused. Its value drives both the extended-mode HoverLabel rules and the final block.
        AppState.ProbePath = StringTable2.GetString(858506473) : AppState.ProbeLength = 0 : AppState.QueryValue(AppState.ProbePath, AppState.ProbeLength)
        ' In extended mode HoverLabel needs t_width in 51 to 5000 and the value in 101 to 300000.
        ' Example: t_width 40 with value 2000 passes the first test, but the second test turns it
        ' off. Outside extended mode HoverLabel keeps its earlier state.
        If AppState.ExtendedMode Then
            If t_width <= 5000 And AppState.ProbeLength <= 300000 Then
                HoverLabel.Enabled = True
            Else
                HoverLabel.Enabled = False
            End If
            If t_width <= 50 Or AppState.ProbeLength <= 100 Then
                HoverLabel.Enabled = False
            End If
        End If

        ' The last block allows a value of at most 150000, tighter than HoverLabel's 300000. When
        ' the block is skipped, ResetLabel keeps the state the earlier blocks left.
        If t_width <= 5000 And AppState.ProbeLength <= 150000 Then

            note = StringTable2.GetString(858425178)
            If AppState.TableExists(note) Then

                ' The table is cleared and refilled before the optional extra step that depends on
                ' the detail table.
                note = StringTable2.GetString(858401780)
                AppState.ClearTable(note)
                AppState.ProbePath = StringTable2.GetString(858358516) : AppState.ExecuteSql(AppState.ProbePath)

                note = StringTable2.GetString(858401371)
                If AppState.TableExists(note) Then

                    AppState.ProbePath = StringTable2.GetString(858358445) : AppState.ExecuteSql(AppState.ProbePath)
                    ' The result must have at least three columns, since Columns(2) is the third.
                    AppState.ProbePath = StringTable2.GetString(858401446) : Dim db_details As DataTable = AppState.GetTable(AppState.ProbePath)

                    Dim col_name As String = db_details.Columns(2).ColumnName.ToString

                    ' The column name is spliced twice into this query text. The resulting count
                    ' is then spliced as a number into the next statement.
                    AppState.ProbePath = StringTable2.GetString(858474868) & col_name & StringTable2.GetString(858359117) & col_name & StringTable2.GetString(858416017)
                    AppState.ProbeLength = 0 : AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)

                    AppState.ProbePath = StringTable2.GetString(858359099) & AppState.ProbeLength & StringTable2.GetString(858397353) : AppState.ExecuteSql(AppState.ProbePath)

                End If

                AppState.ProbePath = StringTable2.GetString(858359242) : AppState.ProbeLength = 0 : AppState.QueryValue(AppState.ProbePath, AppState.ProbeLength)
                ' CShort limits live to -32768 to 32767; a larger probe value makes the conversion
                ' throw.
                Dim live As Short = CShort(AppState.ProbeLength)

                AppState.ProbePath = StringTable2.GetString(858359219) : AppState.ProbeLength = 0 : AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                ' rows is the allowed maximum. With RowMargin 20, a count of 120 still enables
                ' ResetLabel (if live is at least 1) and 121 disables it.
                Dim rows As Integer = 100 + AppState.RowMargin

                If live >= 1 And AppState.ProbeLength <= rows Then : ResetLabel.Enabled = True : Else : ResetLabel.Enabled = False : End If

            End If

        End If


        ' The same balloon settings are used in all three views: AutoPopDelay 3000 ms and
        ' InitialDelay 100 ms.
        Me.MainToolTip.UseFading = True
        Me.MainToolTip.UseAnimation = True
        Me.MainToolTip.IsBalloon = True
        Me.MainToolTip.ShowAlways = True
        Me.MainToolTip.AutoPopDelay = 3000
        Me.MainToolTip.InitialDelay = 100

        Me.MainToolTip.SetToolTip(Me.LegendLabel, AppState.Messages(1173))
        Me.MainToolTip.SetToolTip(Me.ResetLabel, AppState.Messages(454))
        Me.MainToolTip.SetToolTip(Me.ToggleLabel, AppState.Messages(453))
        Me.MainToolTip.SetToolTip(Me.SelectLabel, AppState.Messages(445))
        ' A fixed string is appended to osservazioni, so this tooltip gets text even when
        ' HoverLabel shows message 50.
        Me.MainToolTip.SetToolTip(Me.HoverLabel, osservazioni + StringTable2.GetString(858358852))

        Me.MainToolTip.SetToolTip(Me.GetPictureBox45, Me.GetButton13.Text)

        Me.GetLabMenu1Button.ImageAlign = ContentAlignment.MiddleLeft : Me.GetLabMenu1Button.TextImageRelation = TextImageRelation.ImageBeforeText : Me.GetLabMenu1Button.TextAlign = ContentAlignment.MiddleLeft
        ' is_caa_ll is applied again after SetPalette(4), so the small-table case leaves
        ' HoverLabel disabled whatever that call does to it.
        SetPalette(4) : If is_caa_ll Then : HoverLabel.Enabled = False : End If

    End Sub

    ''' <summary>
    ''' Builds view 5 without probe queries. The per-unit strings set the label texts, and
    ''' ResultText only decides ResetLabel and whether table names are loaded.
    ''' </summary>
    Private Sub ShowSummaryView(ByVal sender As Object, ByVal e As EventArgs) Handles GetButton15.Click

        If AppState._configLoaded And Not IsConfigValid() Then

            MsgBox(StringTable2.GetString(858361256))
            Exit Sub

        End If

        Me.GetLabMenu1Button.ImageAlign = ContentAlignment.MiddleLeft
        Me.GetLabMenu1Button.TextImageRelation = TextImageRelation.ImageBeforeText
        Me.GetLabMenu1Button.TextAlign = ContentAlignment.MiddleLeft

        ' Here SetPalette runs before FormNumber is assigned, the reverse of the loading view. Keep
        ' that order when changing either method.
        SetPalette(5)

        ' The subtitle is a fixed prefix plus the trimmed, upper-cased caption of the clicked
        ' button.
        Me.cbox_left.Visible = False : Me.lbox_left.Visible = False : Me.cbox_right.Visible = False : Me.SubtitleLabel.Text = StringTable2.GetString(858358826) + UCase(Trim(Me.GetButton15.Text))
        AppState.FormNumber = 5

        ' help_text2 has no initial value. For UnitIndex outside 1 to 4 it stays Nothing, which
        ' VB's + treats as empty, and HoverLabel keeps its old text.
        Dim help_text2 As String
        Select Case AppState.UnitIndex

            Case 1 : help_text2 = StringTable2.GetString(858356021) : HoverLabel.Text = StringTable2.GetString(858356362)
            Case 2 : help_text2 = StringTable2.GetString(858355984) : HoverLabel.Text = StringTable2.GetString(858356831)
            Case 3 : help_text2 = StringTable2.GetString(858356208) : HoverLabel.Text = StringTable2.GetString(858357637)
            Case 4 : help_text2 = StringTable2.GetString(858356179) : HoverLabel.Text = StringTable2.GetString(858354170)

        End Select

        ResetLabel.Text = Trim(AppState.Messages(46)) + help_text2
        LegendLabel.Text = StringTable2.GetString(858356231) + Trim(AppState.Messages(38))
        ToggleLabel.Text = Trim(AppState.Messages(43))
        SelectLabel.Text = Trim(AppState.Messages(42))

        Me.MainToolTip.SetToolTip(Me.HoverLabel, Me.HoverLabel.Text)

        ' The markers turn silver in both branches; the Else branch sets the same colour again.
        Me.MarkerPictureBox5.BackColor = Color.Silver
        Me.MarkerPictureBox1.BackColor = Color.Silver
        Me.MarkerPictureBox4.BackColor = Color.Silver
        Me.MarkerPictureBox3.BackColor = Color.Silver
        Me.MarkerPictureBox2.BackColor = Color.Silver

        ' An empty ResultText disables only ResetLabel and skips LoadTableNames. Otherwise all
        ' five labels are enabled.
        If AppState.ResultText = String.Empty Then

            LegendLabel.Enabled = True : ResetLabel.Enabled = False
            ToggleLabel.Enabled = True : SelectLabel.Enabled = True : HoverLabel.Enabled = True

        Else

            LegendLabel.Enabled = True
            ResetLabel.Enabled = True
            ToggleLabel.Enabled = True
            SelectLabel.Enabled = True
            HoverLabel.Enabled = True

            Me.MarkerPictureBox5.BackColor = Color.Silver
            Me.MarkerPictureBox1.BackColor = Color.Silver
            Me.MarkerPictureBox4.BackColor = Color.Silver
            Me.MarkerPictureBox3.BackColor = Color.Silver
            Me.MarkerPictureBox2.BackColor = Color.Silver

            DataBootstrap.LoadTableNames()

        End If

        Me.HoverLabel.Visible = True
        Me.MarkerPictureBox2.Visible = True

        ' help_text joins a per-unit prefix and suffix with messages 801 (lower-cased) and 1667
        ' around a shared separator. It becomes the LegendLabel tooltip. Outside units 1 to 4 it
        ' is never assigned.
        Dim help_text As String
        Select Case AppState.UnitIndex

            Case 1 : help_text = String.Concat(StringTable2.GetString(858358836), LCase(AppState.Messages(801)), StringTable2.GetString(858397344), AppState.Messages(1667), LCase(StringTable2.GetString(858358799)))

            Case 2 : help_text = String.Concat(StringTable2.GetString(858359028), LCase(AppState.Messages(801)), StringTable2.GetString(858397344), AppState.Messages(1667), LCase(StringTable2.GetString(858358995)))

            Case 3 : help_text = String.Concat(StringTable2.GetString(858358965), LCase(AppState.Messages(801)), StringTable2.GetString(858397344), AppState.Messages(1667), LCase(StringTable2.GetString(858358934)))

            Case 4 : help_text = String.Concat(StringTable2.GetString(858359676), LCase(AppState.Messages(801)), StringTable2.GetString(858397344), AppState.Messages(1667), LCase(StringTable2.GetString(858359642)))

        End Select

        Me.MainToolTip.UseFading = True
        Me.MainToolTip.UseAnimation = True
        Me.MainToolTip.IsBalloon = True
        Me.MainToolTip.ShowAlways = True
        Me.MainToolTip.AutoPopDelay = 3000
        Me.MainToolTip.InitialDelay = 100

        ' These tooltips are set whatever ResultText holds, unlike view 6, which sets them only
        ' when a result exists.
        Me.MainToolTip.SetToolTip(Me.ResetLabel, AppState.Messages(889))
        Me.MainToolTip.SetToolTip(Me.LegendLabel, help_text)
        Me.MainToolTip.SetToolTip(Me.ToggleLabel, AppState.Messages(420))
        Me.MainToolTip.SetToolTip(Me.SelectLabel, AppState.Messages(1120))

    End Sub

    ''' <summary>
    ''' Builds view 6. It first picks per-unit texts for ResetLabel, HoverLabel and two tooltips,
    ''' then splits on ResultText to decide enabling, markers and the remaining tooltips.
    ''' </summary>
    Private Sub ShowDetailView(ByVal sender As Object, ByVal e As EventArgs) Handles GetButton14.Click

        If AppState._configLoaded And Not IsConfigValid() Then

            MsgBox(StringTable2.GetString(858361256))
            Exit Sub

        End If


        Me.GetLabMenu1Button.ImageAlign = ContentAlignment.MiddleLeft
        Me.GetLabMenu1Button.TextImageRelation = TextImageRelation.ImageBeforeText
        Me.GetLabMenu1Button.TextAlign = ContentAlignment.MiddleLeft


        SetPalette(6)
        Me.cbox_left.Visible = False : Me.lbox_left.Visible = False : Me.cbox_right.Visible = False : Me.SubtitleLabel.Text = StringTable2.GetString(858358826) + UCase(Trim(Me.GetButton14.Text))
        AppState.FormNumber = 6

        ' txt_perc starts empty while the others start as Nothing. For UnitIndex outside 1 to 4
        ' they keep those values and ResetLabel's text is unchanged.
        Dim txt_perc As String = String.Empty, txt_cosine As String = Nothing, txt_semantics As String = Nothing, txt_cl As String = Nothing

        Select Case AppState.UnitIndex
            Case 1
                ResetLabel.Text = StringTable2.GetString(858345506)
                txt_perc = StringTable2.GetString(858359552)
                txt_cosine = StringTable2.GetString(858359749)
                txt_semantics = StringTable2.GetString(858356255)
                txt_cl = StringTable2.GetString(858359714)

            Case 2
                ResetLabel.Text = StringTable2.GetString(858357036)
                txt_perc = StringTable2.GetString(858359682)
                txt_cosine = StringTable2.GetString(858359369)
                txt_semantics = StringTable2.GetString(858357010)
                txt_cl = StringTable2.GetString(858359343)

            Case 3
                ResetLabel.Text = StringTable2.GetString(858356894)
                txt_perc = StringTable2.GetString(858359326)
                txt_cosine = StringTable2.GetString(858359473)
                txt_semantics = StringTable2.GetString(858359454)
                txt_cl = StringTable2.GetString(858364241)

            Case 4
                ResetLabel.Text = StringTable2.GetString(858357457)
                txt_perc = StringTable2.GetString(858364163)
                txt_cosine = StringTable2.GetString(858364375)
                txt_semantics = StringTable2.GetString(858357434)
                txt_cl = StringTable2.GetString(858364347)

        End Select


        LegendLabel.Text = Trim(AppState.Messages(1498))
        ToggleLabel.Text = Trim(AppState.Messages(50))
        SelectLabel.Text = Trim(AppState.Messages(39))

        ' With no result only SelectLabel is enabled and given its tooltip. The other tooltips and
        ' the marker colours stay as the previously shown view left them.
        If AppState.ResultText = String.Empty Then

            LegendLabel.Enabled = False : ResetLabel.Enabled = False : ToggleLabel.Enabled = False
            SelectLabel.Enabled = True : HoverLabel.Enabled = False : HoverLabel.Text = txt_semantics
            Me.MainToolTip.SetToolTip(SelectLabel, txt_cosine)

        Else

            HoverLabel.Text = txt_semantics

            Me.MainToolTip.SetToolTip(HoverLabel, txt_semantics)

            LegendLabel.Enabled = True
            ResetLabel.Enabled = True
            ToggleLabel.Enabled = True
            SelectLabel.Enabled = True
            HoverLabel.Enabled = True


            Me.MarkerPictureBox5.BackColor = Color.Silver
            Me.MarkerPictureBox1.BackColor = Color.Silver
            Me.MarkerPictureBox4.BackColor = Color.Silver
            Me.MarkerPictureBox3.BackColor = Color.Silver
            Me.MarkerPictureBox2.BackColor = Color.Silver

            ' Table names load only in the result branch, ahead of the TableExists check below.
            DataBootstrap.LoadTableNames()

            Dim help_text As String = StringTable2.GetString(858425178)
            ' LegendLabel is enabled only when this table exists and the probe returns at least 1.
            If AppState.TableExists(help_text) Then
                AppState.ProbePath = StringTable2.GetString(858411340) : AppState.ProbeLength = 0 : AppState.QueryValue(AppState.ProbePath, AppState.ProbeLength)
                If AppState.ProbeLength >= 1 Then : LegendLabel.Enabled = True : Else : LegendLabel.Enabled = False : End If
            Else
                LegendLabel.Enabled = False
            End If

            Me.MainToolTip.UseFading = True
            Me.MainToolTip.UseAnimation = True
            Me.MainToolTip.IsBalloon = True
            Me.MainToolTip.ShowAlways = True
            Me.MainToolTip.AutoPopDelay = 3000
            Me.MainToolTip.InitialDelay = 100

            Me.MainToolTip.SetToolTip(Me.LegendLabel, AppState.Messages(1171))
            Me.MainToolTip.SetToolTip(Me.ResetLabel, txt_perc)
            Me.MainToolTip.SetToolTip(Me.ToggleLabel, AppState.Messages(337))
            Me.MainToolTip.SetToolTip(Me.SelectLabel, txt_cosine)

        End If

    End Sub


    ''' <summary>
    ''' Marking the wheel event handled stops the wheel from stepping through items, so the unit
    ''' changes only through an explicit selection.
    ''' </summary>
    Private Sub SuppressMouseEvent(ByVal sender As Object, ByVal e As MouseEventArgs) Handles SetComboBox29.MouseWheel
        DirectCast(e, HandledMouseEventArgs).Handled = True
    End Sub


    ''' <summary>
    ''' Maps the chosen item to an icon and UnitIndex, then derives culture and language code from
    ''' it. It then saves the index, reloads messages and re-runs the form's load handler, in that
    ''' order.
    ''' </summary>
    Private Sub SelectRegion(ByVal sender As Object, ByVal e As EventArgs) Handles SetComboBox29.SelectionChangeCommitted

        ' The handler does nothing while AppState.EventsEnabled is False.
        If Not AppState.EventsEnabled Then : Exit Sub : End If

        ' Image index is always UnitIndex + 4 (unit 1 uses image 5, unit 4 uses image 8). Text
        ' matching no case leaves both the image and UnitIndex unchanged.
        Select Case Me.SetComboBox29.Text

            Case StringTable2.GetString(858351330)
                Me.GetPictureBox30.Image = Me.IconImageList.Images(5) : AppState.UnitIndex = 1
            Case StringTable2.GetString(858351340)
                Me.GetPictureBox30.Image = Me.IconImageList.Images(8) : AppState.UnitIndex = 4
            Case StringTable2.GetString(858351358)
                Me.GetPictureBox30.Image = Me.IconImageList.Images(7) : AppState.UnitIndex = 3
            Case StringTable2.GetString(858351305)
                Me.GetPictureBox30.Image = Me.IconImageList.Images(6) : AppState.UnitIndex = 2

        End Select

        Select Case AppState.UnitIndex

            Case 1 : AppState.CultureName = StringTable2.GetString(858351687) : AppState.Culture = Globalization.CultureInfo.CreateSpecificCulture(StringTable2.GetString(858351687)) : AppState.LanguageCode = StringTable2.GetString(858401067)
            Case 2 : AppState.CultureName = StringTable2.GetString(858352153) : AppState.Culture = Globalization.CultureInfo.CreateSpecificCulture(StringTable2.GetString(858352153)) : AppState.LanguageCode = StringTable2.GetString(858401154)
            Case 3 : AppState.CultureName = StringTable2.GetString(858353470) : AppState.Culture = Globalization.CultureInfo.CreateSpecificCulture(StringTable2.GetString(858353470)) : AppState.LanguageCode = StringTable2.GetString(858401225)
            Case 4 : AppState.CultureName = StringTable2.GetString(858349629) : AppState.Culture = Globalization.CultureInfo.CreateSpecificCulture(StringTable2.GetString(858349629)) : AppState.LanguageCode = StringTable2.GetString(858401045)
            ' Case Else falls back to the same three strings as unit 1 but leaves UnitIndex as it
            ' was.
            Case Else : AppState.Culture = Globalization.CultureInfo.CreateSpecificCulture(StringTable2.GetString(858351687)) : AppState.LanguageCode = StringTable2.GetString(858401067) : AppState.CultureName = StringTable2.GetString(858351687)

        End Select

        ' Str puts a leading space before non-negative numbers, so unit 3 is stored as " 3".
        FormHost.GetComputer().Registry.SetValue(StringTable2.GetString(858265822), StringTable2.GetString(858351736), Str(AppState.UnitIndex), Microsoft.Win32.RegistryValueKind.String)

        ' Messages reload after the culture fields change, and LanguageChanged is set before
        ' OnFormLoad is called.
        AppState.LoadMessages() : AppState.LanguageChanged = True

        Me.OnFormLoad(Me, New System.EventArgs)

        ' The document counts are refreshed only when this label already has text.
        If Me.GetProvvCorpusLabel.Text <> String.Empty Then

            Dim lvl_0 As Integer = 0
            Dim lvl_1 As Integer = 0
            ' CountDocuments fills both counters through its arguments, and both start at 0.
            AppState.CountDocuments(lvl_0, lvl_1)

            ' Both labels carry the same count text and differ only in the leading part. Str adds
            ' a leading space before each count.
            VersionLabel.Text = UCase(AppState.Messages(1462)) + StringTable2.GetString(858364007) + Str(lvl_0) + StringTable2.GetString(858364016) + _countSuffix + StringTable2.GetString(858424601) + Str(lvl_1) + StringTable2.GetString(858397353)
            GetLabel41.Text = _titleText + StringTable2.GetString(858364007) + Str(lvl_0) + StringTable2.GetString(858364016) + _countSuffix + StringTable2.GetString(858424601) + Str(lvl_1) + StringTable2.GetString(858397353)

            ' Refresh repaints VersionLabel immediately, before UpdateStatus runs.
            Me.VersionLabel.Refresh()

            Call AppState.UpdateStatus()

            Me.GetProvvCorpusLabel.Text = StringTable2.GetString(858364025) + UCase(AppState.ProfileName) + AppState.TitleSuffix

        End If

    End Sub

End Class
