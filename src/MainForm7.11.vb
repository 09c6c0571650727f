' Partial form code that exports grids, runs an analysis through AppState's SQL helpers, shows the
' results and gates tab switching. Every query text comes from StringTable2 and passes through the
' shared field AppState.ProbePath, so each command must be read or run before the next assignment
' overwrites it. OnRunReportClick fills DataGridView2 with the result table and DataGridView3 with
' summary figures, then sets AppState.ClusterDone. ToggleTabRenderer reads that flag and sends the
' user back to tab 0 until it is True. The nested CorpusState renderer colours tabs by selected
' and hovered state.
Partial Friend NotInheritable Class MainForm7
    Inherits System.Windows.Forms.Form

    Private Sub OnExportClick2(
ByVal sender As System.Object,
ByVal e As System.EventArgs
) Handles ToolStripButton1.Click

        Dim interfaccia As String
        ' AppState.InterfaceMode picks between two query sets here, and the same test later picks
        ' the export type, so both choices always match.
        If AppState.InterfaceMode = 1 Then
            interfaccia = StringTable2.GetString(858487827)
        Else
            interfaccia = StringTable2.GetString(858487901)
        End If

        Cursor.Current = Cursors.WaitCursor

        If AppState.InterfaceMode = 1 Then
            AppState.ProbePath = StringTable2.GetString(857877034)
        Else
            AppState.ProbePath = StringTable2.GetString(857877874)
        End If

        Dim dg As New DataTable
        dg = AppState.GetDataTable(AppState.ProbePath)

        Dim cont1 As Integer = dg.Rows.Count
        ' The grid is never placed on the form; it only wraps the query result in a DataGridView
        ' so it can be passed to ExportGrid.
        Dim g1 As New DataGridView
        g1.DataSource = dg
        Dim tipo As String = String.Empty

        If AppState.InterfaceMode = 1 Then
            tipo = StringTable2.GetString(857877906)
        Else
            tipo = StringTable2.GetString(857877616)
        End If

        Dim save As New SaveFileDialog()
        AppState.ExportGrid(g1, tipo)

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub ToggleTabRenderer(
ByVal sender As System.Object,
ByVal e As System.EventArgs
) Handles NTabContr.SelectedIndexChanged

        ' Nothing is changed until AppState.IsReady is set. While Plugin_Form is visible, the jump
        ' to v also skips the icon and renderer updates.
        If AppState.IsReady = False Then Exit Sub

        If Plugin_Form.Visible = True Then
            GoTo v
        End If

        If Me.TabControl_Data.SelectedIndex = 0 Then
            Me.Data_PictureBox.ImageIndex = 1
            Me.Cluster_PictureBox.ImageIndex = 0
        Else

            ' Tab 1 and above are allowed only after OnRunReportClick has set ClusterDone. Before
            ' that, the user is warned and put back on tab 0 with the tab-0 icons.
            If AppState.ClusterDone = False Then
                MsgBox(StringTable2.GetString(857877591))
                Me.TabControl_Data.SelectedIndex = 0
                Me.Data_PictureBox.ImageIndex = 1
                Me.Cluster_PictureBox.ImageIndex = 0
            Else
                Me.Data_PictureBox.ImageIndex = 0
                Me.Cluster_PictureBox.ImageIndex = 1
                DataGridView2.Visible = True
            End If

        End If

        Try

            ' The custom renderer is assigned again only when a different renderer is in use. Any
            ' exception from the assignment is caught and ignored, so tab switching carries on.
            If CustomRenderer IsNot Nothing AndAlso _
              CustomRenderer IsNot TabControl_Data.Renderer Then _
        TabControl_Data.Renderer = CustomRenderer

        Catch

        End Try

v:
    End Sub

    Private Sub OnRunReportClick(
ByVal sender As System.Object,
ByVal e As System.EventArgs
) Handles btRun.Click

        AppState.ProbePath = StringTable2.GetString(858659946)

        Dim j As Integer = 0
        ' The value GetScalarCount leaves in j must reach 10. Below that, the count is shown and
        ' nothing else runs. Str puts a leading space before positive numbers.
        AppState.GetScalarCount(AppState.ProbePath, j)

        If j < 10 Then
            MsgBox(StringTable2.GetString(858535613) & Str(j) & StringTable2.GetString(858535583))
            Exit Sub
        End If

        ' ekz(38) holds this choice only while RunAnalysis runs. It is cleared right after.
        If OptionToolStripButton.Checked = True Then
            AppState.ekz(38) = StringTable2.GetString(858667560)
        Else
            AppState.ekz(38) = StringTable2.GetString(857877738)
        End If


        Dim dtx As DataTable

        ' dtx is the table bound to ResultsGrid; its column names drive the command built below.
        dtx = CType(Me.ResultsGrid.DataSource, DataTable)


        Dim d1 As String = StringTable2.GetString(858388676)
        ' d1 has the same string-table id as df0 below, so this clears the table that InsertTable
        ' fills once the command has run.
        AppState.ResetTable(d1)

        AppState.ProbePath = StringTable2.GetString(857877749)
        Dim dt1 As New DataTable
        dt1.Columns.Add(StringTable2.GetString(858444171))

        Dim s As Integer
        ' The loop joins columns 1 to Count-2 with one closing fragment. When it ends, s is one
        ' past the bound, so the last column gets a different closing fragment. Example: with 5
        ' columns, the loop covers 1 to 3 and s is 4 for the final append. Column 0 is never used.
        For s = 1 To dtx.Columns.Count - 2

            AppState.ProbePath = AppState.ProbePath & StringTable2.GetString(858416124) & Trim(dtx.Columns.Item(s).ColumnName.ToString) & StringTable2.GetString(858441995)
            dt1.Columns.Add(dtx.Columns.Item(s).ColumnName.ToString)

        Next
        AppState.ProbePath = AppState.ProbePath & StringTable2.GetString(858416124) & Trim(dtx.Columns.Item(s).ColumnName.ToString) & StringTable2.GetString(858392449)
        dt1.Columns.Add(dtx.Columns.Item(s).ColumnName.ToString)


        AppState.ExecuteSql(AppState.ProbePath)


        Dim df0 As String = StringTable2.GetString(858388676)
        AppState.InsertTable(dtx, df0)


        Dim f As String = StringTable2.GetString(858388658)
        ' This reset comes after dtx has been inserted, and is followed by two fixed commands that
        ' run in this order.
        AppState.ResetTable(f)


        AppState.ProbePath = StringTable2.GetString(857877681)
        AppState.ExecuteSql(AppState.ProbePath)

        AppState.ProbePath = StringTable2.GetString(857878328)
        AppState.ExecuteSql(AppState.ProbePath)


        ' Four paths arise from the _accountName test and CheckBox2. Each resets table w, runs one
        ' command, resets table c and runs a second. Only the checked paths put _accountName into
        ' the second command, twice.
        If _accountName <> StringTable2.GetString(858392990) Then


            If CheckBox2.Checked = True Then

                Dim w As String = StringTable2.GetString(858388616)
                AppState.ResetTable(w)
                AppState.ProbePath = StringTable2.GetString(857878139)
                AppState.ExecuteSql(AppState.ProbePath)

                Dim c As String = StringTable2.GetString(858388703)
                AppState.ResetTable(c)

                AppState.ProbePath = StringTable2.GetString(857874781) & _accountName & StringTable2.GetString(857874719) & _accountName & StringTable2.GetString(857874511)
                AppState.ExecuteSql(AppState.ProbePath)

            Else

                Dim w As String = StringTable2.GetString(858388616)
                AppState.ResetTable(w)


                AppState.ProbePath =
                  StringTable2.GetString(857874481)
                AppState.ExecuteSql(AppState.ProbePath)


                Dim c As String = StringTable2.GetString(858388703)
                AppState.ResetTable(c)


                AppState.ProbePath = StringTable2.GetString(857875245)
                AppState.ExecuteSql(AppState.ProbePath)

            End If

        Else
            If CheckBox2.Checked = True Then

                Dim w As String = StringTable2.GetString(858388616)
                AppState.ResetTable(w)

                AppState.ProbePath = StringTable2.GetString(857875388)
                AppState.ExecuteSql(AppState.ProbePath)


                Dim c As String = StringTable2.GetString(858388703)
                AppState.ResetTable(c)


                AppState.ProbePath = StringTable2.GetString(857874781) & _accountName & StringTable2.GetString(857874719) & _accountName & StringTable2.GetString(857874511)
                AppState.ExecuteSql(AppState.ProbePath)
            Else


                Dim w As String = StringTable2.GetString(858388616)
                AppState.ResetTable(w)


                AppState.ProbePath =
                  StringTable2.GetString(857874481)
                AppState.ExecuteSql(AppState.ProbePath)

                Dim c As String = StringTable2.GetString(858388703)
                AppState.ResetTable(c)


                AppState.ProbePath = StringTable2.GetString(857875245)
                AppState.ExecuteSql(AppState.ProbePath)

            End If

        End If


        Dim lunghezzatesto1 As Integer = 0

        AppState.ProbePath = StringTable2.GetString(858659946)
        ' Three counts are read after the tables have been rebuilt. They are shown to the user,
        ' who confirms before the analysis runs.
        AppState.GetScalarCount(AppState.ProbePath, lunghezzatesto1)

        Dim lunghezzatesto2 As Integer = 0

        AppState.ProbePath = StringTable2.GetString(857875759)
        AppState.GetScalarCount(AppState.ProbePath, lunghezzatesto2)

        Dim lunghezzatesto As Integer = 0
        AppState.ProbePath = StringTable2.GetString(857875742)
        AppState.GetScalarCount(AppState.ProbePath, lunghezzatesto)

        If _accountName <> StringTable2.GetString(858392990) Then

            If CheckBox2.Checked = True Then

                ' Only the path with a differing _accountName and CheckBox2 checked compares the
                ' first two counts, and it picks a message to match.
                If lunghezzatesto1 <> lunghezzatesto2 Then

                    Dim message1 As String
                    message1 = StringTable2.GetString(858535613) & (Str(lunghezzatesto1)) & StringTable2.GetString(857875914) & (Str(lunghezzatesto)) & StringTable2.GetString(857875894) & Str(lunghezzatesto2) & StringTable2.GetString(857875490)

                    Dim txtOutput1 As Short
                    txtOutput1 =
               MsgBox(message1, _
               MsgBoxStyle.YesNo Or _
               MsgBoxStyle.Question)

                    ' MsgBox returns 7 for No. Every No answer resets the same four tables built
                    ' above and jumps to z, so RunAnalysis is never reached and ClusterDone is
                    ' left unchanged.
                    If txtOutput1 = 7 Then
                        Dim df As String = StringTable2.GetString(858388676)
                        AppState.ResetTable(df)

                        Dim ff As String = StringTable2.GetString(858388658)
                        AppState.ResetTable(ff)

                        Dim gg As String = StringTable2.GetString(858388616)
                        AppState.ResetTable(gg)

                        Dim ww As String = StringTable2.GetString(858388703)
                        AppState.ResetTable(ww)

                        GoTo z

                    End If
                Else
                    Dim message2 As String
                    message2 = StringTable2.GetString(858535613) & (Str(lunghezzatesto1)) & StringTable2.GetString(857875914) & (Str(lunghezzatesto)) & StringTable2.GetString(857875457)

                    Dim txtOutput2 As Short
                    txtOutput2 =
               MsgBox(message2, _
               MsgBoxStyle.YesNo Or _
               MsgBoxStyle.Question)

                    If txtOutput2 = 7 Then
                        Dim df As String = StringTable2.GetString(858388676)
                        AppState.ResetTable(df)

                        Dim ff As String = StringTable2.GetString(858388658)
                        AppState.ResetTable(ff)

                        Dim gg As String = StringTable2.GetString(858388616)
                        AppState.ResetTable(gg)

                        Dim ww As String = StringTable2.GetString(858388703)
                        AppState.ResetTable(ww)

                        GoTo z

                    End If
                End If

            Else
                Dim message3 As String
                message3 = StringTable2.GetString(857875699) & (Str(lunghezzatesto2)) & StringTable2.GetString(857875914) & (Str(lunghezzatesto)) & StringTable2.GetString(857875669) & (Str(lunghezzatesto2)) & StringTable2.GetString(857875490)

                Dim txtOutput3 As Short
                txtOutput3 =
               MsgBox(message3, _
               MsgBoxStyle.YesNo Or _
               MsgBoxStyle.Question)

                If txtOutput3 = 7 Then
                    Dim df As String = StringTable2.GetString(858388676)
                    AppState.ResetTable(df)

                    Dim ff As String = StringTable2.GetString(858388658)
                    AppState.ResetTable(ff)

                    Dim gg As String = StringTable2.GetString(858388616)
                    AppState.ResetTable(gg)

                    Dim ww As String = StringTable2.GetString(858388703)
                    AppState.ResetTable(ww)

                    GoTo z

                End If
            End If

        Else
            Dim message30 As String
            message30 = StringTable2.GetString(857875610) & (Str(lunghezzatesto)) & StringTable2.GetString(857875669) & (Str(lunghezzatesto2)) & StringTable2.GetString(857875490)

            Dim txtOutput30 As Short
            txtOutput30 =
               MsgBox(message30, _
               MsgBoxStyle.YesNo Or _
               MsgBoxStyle.Question)

            If txtOutput30 = 7 Then
                Dim df As String = StringTable2.GetString(858388676)
                AppState.ResetTable(df)

                Dim ff As String = StringTable2.GetString(858388658)
                AppState.ResetTable(ff)

                Dim gg As String = StringTable2.GetString(858388616)
                AppState.ResetTable(gg)

                Dim ww As String = StringTable2.GetString(858388703)
                AppState.ResetTable(ww)

                GoTo z
            End If
        End If

        ' RunAnalysis runs only after the user has answered Yes on the path that applies.
        ReportBuilder.RunAnalysis(_accountName, True)


        AppState.ekz(38) = ""

        Dim dk As String = StringTable2.GetString(858435051)
        AppState.ResetTable(dk)

        AppState.ProbePath = StringTable2.GetString(858667521)
        AppState.ExecuteSql(AppState.ProbePath)


        Dim xdoc As String = Nothing

        ' xdoc starts as Nothing. The table read next uses AppState.QueryText after PrepareQuery
        ' has been given it.
        AppState.PrepareQuery(AppState.QueryText, xdoc)


        Dim dt_f_normed_1 As DataTable
        dt_f_normed_1 = AppState.GetDataTable(AppState.QueryText)

        ' Column 0 is left as it is. Every other cell that Convert.ToString turns into an empty
        ' string, including DBNull, becomes 0, so the diagonal sum further down can add every cell
        ' it reads.
        For k As Integer = 0 To dt_f_normed_1.Rows.Count - 1
            For _columnIndex = 1 To dt_f_normed_1.Columns.Count - 1
                If Convert.ToString(dt_f_normed_1.Rows(k)(_columnIndex)) = String.Empty Then
                    dt_f_normed_1.Rows(k)(_columnIndex) = 0
                End If
            Next
        Next

        Dim dtg As DataTable = dt_f_normed_1
        ' The DataSource is cleared first because Rows.Clear throws on a bound DataGridView. The
        ' grid stays hidden while it is being rebound.
        DataGridView2.DataSource = Nothing
        DataGridView2.Rows.Clear()
        DataGridView2.Visible = False
        DataGridView2.DataSource = dtg
        DataGridView2.Columns(0).HeaderCell.Value = StringTable2.GetString(858668386)
        DataGridView2.Columns(0).Width = 150
        DataGridView2.Columns(0).Frozen = True

        ' ClusterDone is set before tab 1 is selected, so ToggleTabRenderer accepts the switch.
        AppState.ClusterDone = True

        TabControl_Data.SelectedIndex = 1

        DataGridView2.Visible = True
        Dim dm As DataTable
        ' dm is the same table as dt_f_normed_1, already cleaned of blanks.
        dm = DataGridView2.DataSource

        AppState.ProbePath = StringTable2.GetString(858668410)

        Dim nt As Integer = 0
        AppState.GetScalarCount(AppState.ProbePath, nt)

        AppState.ProbePath = StringTable2.GetString(858668381)

        Dim nr As Integer = 0
        AppState.GetScalarValue(AppState.ProbePath, nr)

        Dim nl As Integer = 0

        ' Row i is read at column i+1 because column 0 holds labels, so nl is the sum of the
        ' diagonal. Example: if row 0 has 5 in column 1 and row 1 has 3 in column 2, then nl is 8.
        For i As Integer = 0 To dm.Rows.Count - 1
            For _columnIndex = 1 To dm.Columns.Count - 1
                If _columnIndex = i + 1 Then
                    nl = nl + dm.Rows(i).Item(_columnIndex)
                End If
            Next
        Next

        ' The remainder is whatever is counted in neither nr nor nl. Example: nt 20, nr 4, nl 8
        ' gives ns 8.
        Dim ns As Integer = nt - nr - nl

        Dim label(8) As String
        label(0) = StringTable2.GetString(858668319)
        label(1) = StringTable2.GetString(858668532)
        label(2) = StringTable2.GetString(857876343)
        label(3) = StringTable2.GetString(858668508)
        label(4) = StringTable2.GetString(858668465)
        label(5) = StringTable2.GetString(858668427)
        label(6) = StringTable2.GetString(858668440)
        label(7) = StringTable2.GetString(858668133)
        ' Only indices 0 to 7 are filled, to match the eight labels.
        Dim value As Single() = New Single(8) {}
        value(0) = nt
        value(1) = nt - nr
        value(2) = nr
        value(3) = nl
        value(4) = ns
        ' Each ratio is formatted with a pattern from the table and parsed back to Single. Value 7
        ' is the harmonic mean of values 5 and 6. Example: nl 6, ns 2 and nr 4 give 0.75 and 0.6,
        ' and so 2*0.45/1.35, about 0.667.
        value(5) = CType(Format(nl / (nl + ns), StringTable2.GetString(858392567)), Single)
        value(6) = CType(Format(nl / (nl + nr), StringTable2.GetString(858392567)), Single)
        value(7) = CType(Format(2 * (value(5) * value(6) / (value(5) + value(6))), StringTable2.GetString(858392567)), Single)

        Dim dt As New DataTable
        dt.Columns.Add(StringTable2.GetString(858668141))
        dt.Columns.Add(StringTable2.GetString(858308467))
        dt.Columns.Add(StringTable2.GetString(858668102))

        Try
            For s = 0 To 7
                Dim nrow1 As DataRow = dt.NewRow()
                ' The eight overall rows all share one fixed string in the first column and take
                ' the label and value by index s.
                nrow1(StringTable2.GetString(858668141)) = StringTable2.GetString(858402430)
                nrow1(StringTable2.GetString(858308467)) = label(s)
                nrow1(StringTable2.GetString(858668102)) = value(s)
                dt.Rows.Add(nrow1)
            Next s

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


        ' In VB, comparing a string with Nothing treats Nothing as an empty string, so an empty
        ' _accountName also skips the per-group breakdown. The breakdown also runs only when value
        ' 5 is not exactly 1.
        If _accountName <> Nothing Then
            If value(5) <> 1 Then

                If _accountName <> StringTable2.GetString(858392990) Then
                    ' The two branches differ only in the fourth fragment. The same holds for the
                    ' pair of commands built further down.
                    AppState.ProbePath = StringTable2.GetString(858284942) & _accountName & StringTable2.GetString(857876305) & _accountName & StringTable2.GetString(857876268) & _accountName & StringTable2.GetString(858308308) & _accountName & StringTable2.GetString(858416017)
                Else
                    AppState.ProbePath = StringTable2.GetString(858284942) & _accountName & StringTable2.GetString(857876305) & _accountName & StringTable2.GetString(857876268) & _accountName & StringTable2.GetString(857876366) & _accountName & StringTable2.GetString(858416017)

                End If

                Dim db_c As DataTable
                db_c = AppState.GetDataTable(AppState.ProbePath)

                ' j is reused here as the number of groups. VB array bounds are upper indices, so
                ' value1 holds j+1 rows of 5 columns.
                j = db_c.Rows.Count

                Dim value1(j, 4) As Single
                Dim label1(j) As String

                For s = 0 To db_c.Rows.Count - 1
                    label1(s) = db_c.Rows(s).Item(0)
                    ' Column 0 of value1 holds each group's total from db_c, matched to label1 by
                    ' row position.
                    value1(s, 0) = db_c.Rows(s).Item(1)
                Next

                f = StringTable2.GetString(858389350)
                AppState.ResetTable(f)

                If _accountName <> StringTable2.GetString(858392990) Then
                    AppState.ProbePath = StringTable2.GetString(858284942) & _accountName & StringTable2.GetString(857876055) & _accountName & StringTable2.GetString(858584575) & _accountName & StringTable2.GetString(858416017)
                Else
                    AppState.ProbePath = StringTable2.GetString(858284942) & _accountName & StringTable2.GetString(857876055) & _accountName & StringTable2.GetString(857876168) & _accountName & StringTable2.GetString(858416017)
                End If

                AppState.ExecuteSql(AppState.ProbePath)

                AppState.ProbePath = StringTable2.GetString(858284942) & _accountName & StringTable2.GetString(857876118) & _accountName & StringTable2.GetString(857880960) & _accountName & StringTable2.GetString(857880652) & _accountName & StringTable2.GetString(858665455)

                Dim db_d As DataTable
                db_d = AppState.GetDataTable(AppState.ProbePath)

                For i As Integer = 0 To db_d.Rows.Count - 1
                    If db_d.Rows(i).Item(2).ToString = StringTable2.GetString(858665773) Then
                        ' Item(1) is a 1-based group number, so 1 is subtracted to get the row.
                        ' Item(2) picks value1 column 1, 2 or 3 according to which of three table
                        ' strings it matches.
                        value1(db_d.Rows(i).Item(1) - 1, 1) = db_d.Rows(i).Item(3)
                    ElseIf db_d.Rows(i).Item(2).ToString = StringTable2.GetString(858395886) Then
                        value1(db_d.Rows(i).Item(1) - 1, 2) = db_d.Rows(i).Item(3)
                    ElseIf db_d.Rows(i).Item(2).ToString = StringTable2.GetString(858391784) Then
                        value1(db_d.Rows(i).Item(1) - 1, 3) = db_d.Rows(i).Item(3)
                    End If
                Next

                Dim value2(j, 7) As Single
                For i As Integer = 0 To j - 1
                    value2(i, 0) = value1(i, 0)
                    ' value1 column 1 stands in for nr and column 3 for nl, so value2 repeats the
                    ' overall eight figures for each group. Example: total 10, column 1 = 3 and
                    ' column 3 = 5 give 7, 3, 5, 2, then 5/7 and 5/8.
                    value2(i, 1) = value1(i, 0) - value1(i, 1)
                    value2(i, 2) = value1(i, 1)
                    value2(i, 3) = value1(i, 3)
                    value2(i, 4) = value2(i, 0) - value1(i, 1) - value1(i, 3)
                    value2(i, 5) = CType(Format(value2(i, 3) / (value2(i, 3) + value2(i, 4)), StringTable2.GetString(858392567)), Single)
                    value2(i, 6) = CType(Format(value2(i, 3) / (value2(i, 3) + value2(i, 2)), StringTable2.GetString(858392567)), Single)
                    value2(i, 7) = CType(Format(2 * (value2(i, 5) * value2(i, 6) / (value2(i, 5) + value2(i, 6))), StringTable2.GetString(858392567)), Single)
                Next

                Try
                    ' Each group adds eight rows after the eight overall rows. Example: with j =
                    ' 3, dt ends with 32 rows.
                    For _columnIndex = 0 To j - 1
                        For s = 0 To 7
                            Dim nrow1 As DataRow = dt.NewRow()
                            nrow1(StringTable2.GetString(858668141)) = label1(_columnIndex)
                            nrow1(StringTable2.GetString(858308467)) = label(s)
                            nrow1(StringTable2.GetString(858668102)) = value2(_columnIndex, s)
                            dt.Rows.Add(nrow1)
                        Next s
                    Next

                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End If
        End If

        Dim histo As Integer = 1

        ' As with DataGridView2, the source is cleared before Rows.Clear, then dt is bound and
        ' column 0 is frozen.
        DataGridView3.DataSource = Nothing
        DataGridView3.Rows.Clear()
        DataGridView3.DataSource = dt
        DataGridView3.Columns.Item(0).Width = 200
        DataGridView3.Columns.Item(1).Width = 250
        DataGridView3.Columns.Item(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView3.Columns.Item(0).Frozen = True

z:
    End Sub

    Private Sub OnExportMenuItemClicked(
ByVal sender As System.Object,
ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs
) Handles ContextMenu1.ItemClicked

        Dim grid As DataGridView = Nothing
        ' The submenu is hidden before anything else runs, so it closes even when one of the
        ' checks below exits early.
        ToolStripMenuItem142.Hide()

        Dim username As String = e.ClickedItem.ToString

        ' The grid to export follows the selected tab. Each grid must be visible and have at least
        ' 2 rows, or nothing happens.
        If TabControl_Data.SelectedIndex = 0 Then


            If ResultsGrid.Visible = False Then
                Exit Sub
            End If

            If ResultsGrid.Rows.Count < 2 Then
                Exit Sub
            End If

            grid = ResultsGrid

        ElseIf TabControl_Data.SelectedIndex = 1 Then


            If DataGridView2.Rows.Count < 2 Then
                Exit Sub
            End If

            If DataGridView2.Visible = False Then
                Exit Sub
            End If

            grid = DataGridView2

        ElseIf TabControl_Data.SelectedIndex = 2 Then

            If DataGridView3.Rows.Count < 2 Then
                Exit Sub
            End If

            If DataGridView3.Visible = False Then
                Exit Sub
            End If

            grid = DataGridView3

        End If

        Dim save As New SaveFileDialog()
        Dim df As String = StringTable2.GetString(858412929)


        ' The clicked item's text is matched against the texts of the first two submenu items.
        ' Item 0 goes to ExportGrid and item 1 to SaveGrid, each with its own format string.
        Select Case username
            Case ToolStripMenuItem142.Items(0).Text

                AppState.ExportGrid(grid, df)

            Case ToolStripMenuItem142.Items(1).Text

                Dim dg As String = StringTable2.GetString(858322129)
                AppState.SaveGrid(grid, dg)

        End Select
    End Sub

    Partial Public NotInheritable Class CorpusState
        Inherits Nevron.UI.WinForm.Controls.NTabControlRenderer

        ''' <summary>
        ''' Hands the tab control to the base renderer, which supplies m_Tab, m_TabBounds and Brush
        ''' to the overrides below.
        ''' </summary>
        Public Sub New(ByVal tabControl As Nevron.UI.WinForm.Controls.NTabControl)
            MyBase.New(tabControl)
        End Sub

        ''' <summary>
        ''' A selected tab is gold and any other tab silver. Hovering is tested last, so a hovered
        ''' tab is BlanchedAlmond even when it is selected.
        ''' </summary>
        Protected Overrides Sub DrawTabBackground(ByVal e As System.Drawing.Graphics)
            If m_Tab.Selected Then
                Brush.Color = Color.Gold
            Else
                Brush.Color = Color.Silver
            End If

            If m_Tab.Hovered Then
                Brush.Color = Color.BlanchedAlmond
            End If

            e.FillRectangle(Brush, m_TabBounds)
        End Sub


        ''' <summary>
        ''' The colours and their order match DrawTabBackground, so both ways of drawing tabs look
        ''' the same.
        ''' </summary>
        Protected Overrides Sub DrawTabWinDefBackground(ByVal e As System.Drawing.Graphics)
            If m_Tab.Selected Then
                Brush.Color = Color.Gold
            Else
                Brush.Color = Color.Silver
            End If

            If m_Tab.Hovered Then
                Brush.Color = Color.BlanchedAlmond
            End If

            e.FillRectangle(Brush, m_TabBounds)

        End Sub

    End Class
End Class
