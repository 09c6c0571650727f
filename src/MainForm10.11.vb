' Reacts to a click on a grid row or a chart point by rebuilding the per-word result tables that
' the form's charts draw from, through a chain of SQL statements. Both HandleGridCellClick and
' HandlePointHotSpot store the chosen word in ekz(4). The grid handler dispatches on ViewMode, and
' its mode 1 and the chart handler call LoadData. LoadData counts the corpus size, drops and
' rebuilds working tables, then either runs a sort-specific statement or scores each row in
' memory. It then checks that rows came back, caps the display at 20 rows and refreshes the chart
' according to _chartType, sharing form-level state such as gnJump, ProbePath, ProbeLength and
' gnRowCount.
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Text
Imports System.Data.SqlClient
Imports Gigasoft.ProEssentials.Enums
Imports Gigasoft.ProEssentials.EventArg
Imports Gigasoft.ProEssentials

Partial Friend NotInheritable Class MainForm10
    Inherits System.Windows.Forms.Form

    Private _pointWords As String()

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '                                                                            '
    '        GRAFICI PER OGNI specifica parola clickata                          '
    '                                                                            '
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' 

    Private Sub LoadData(ByRef word As String)

        ' id starts at 0. In the gnJump 1 branch only the in-memory scoring case sets it to 15,
        ' which tells the later step to skip running ProbePath; in the other branch it receives a
        ' row count.
        Dim id As Short
        Dim wordId As Short
        ' The word is stored in ekz(4) first, so the emptiness check further down finds it set
        ' whenever word is non-empty.
        ekz(4) = word : gnE = 0
        Me.GroupBox6.Enabled = True
        ' Every path through the method ends by putting the cursor back to Default.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim currentWord As String, sortSecond As String, sortFirst As String, sortThird As String
        ' wordTotal is the corpus size, used both as the 500000 guard for the third sort choice
        ' and as the denominator of every probability in the scoring loop.
        Dim wordTotal As Integer
        ' When elr(35) is 15 the total comes from CountRecords on one query; otherwise ekz(1) and
        ' ekz(2) pick one of three queries for CountRows. ProbeLength is reset to 0 before each
        ' call and read back after it.
        If elr(35) = 15 Then
            ProbePath = StringTable2.GetString(858425682)
            ProbeLength = 0 : CountRecords(ProbePath, ProbeLength) : wordTotal = CInt(ProbeLength)
        Else
            If ekz(1) = StringTable2.GetString(858425651) Then
                If ekz(2) <> StringTable2.GetString(858392959) Then
                    ProbePath = StringTable2.GetString(858425603)
                Else
                    ProbePath = StringTable2.GetString(858425746)
                End If
            Else
                ProbePath = StringTable2.GetString(858425573)
            End If
            ProbeLength = 0 : CountRows(ProbePath, ProbeLength) : wordTotal = CInt(ProbeLength)
        End If

        ' Clears the working tables left by an earlier word before anything is rebuilt.
        DropTable(StringTable2.GetString(858434366))
        DropTable(StringTable2.GetString(858433769))
        DropTable(StringTable2.GetString(858433556))
        DropTable(StringTable2.GetString(858418200))

        ' Because ekz(4) was just set to word, currentWord equals word in both branches.
        If ekz(4) <> String.Empty Then
            currentWord = ekz(4)
        Else
            currentWord = word
            ekz(4) = currentWord
        End If

        ' The first two working tables are dropped again right before the statement built from
        ' currentWord runs.
        DropTable(StringTable2.GetString(858434366))
        DropTable(StringTable2.GetString(858433769))
        ProbePath = StringTable2.GetString(858443657) & currentWord & StringTable2.GetString(858392976)
        ExecuteSql(ProbePath)

        ' The three sort labels are uppercased so they compare equal to SortCombo.Text, which this
        ' method also fills with an uppercased message.
        sortFirst = UCase(Messages(1540))
        sortSecond = UCase(Messages(1541))
        sortThird = UCase(Messages(1542))

        ' With more than 500000 words the third sort choice is refused: a message is shown, the
        ' options group is disabled and no further query runs. For example, wordTotal 600000 with
        ' that choice stops here, while 400000 goes on.
        If wordTotal > 500000 And Me.SortCombo.Text = sortThird Then
            MsgBox(StringTable2.GetString(858443499) & Str(wordTotal) & StringTable2.GetString(858402043) &
                   UCase(Messages(1538)) & StringTable2.GetString(858433533) & Me.SortCombo.Text &
                   StringTable2.GetString(858402043) & Messages(482), MsgBoxStyle.Information, StringTable2.GetString(858396743))
            Me.GroupBox6.Enabled = False
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Else
            ' An empty sort box defaults to the uppercased Messages(328) label and forces gnJump
            ' to 1, so the first case of the Select below is taken.
            If Me.SortCombo.Text = String.Empty Then
                gnJump = 1
                Me.SortCombo.Text = UCase(Messages(328))
            End If

            ' gnJump 1 rebuilds the result with a statement that embeds currentWord and elr(48);
            ' any other value takes the correlation path further down.
            If gnJump = 1 Then
                DropTable(StringTable2.GetString(858433009))
                ProbePath = StringTable2.GetString(858443518) & currentWord & StringTable2.GetString(858440104) &
                            elr(48) & StringTable2.GetString(858440087)
                ExecuteSql(ProbePath)
                ProbePath = StringTable2.GetString(858440092) : ExecuteSql(ProbePath)
                ProbePath = StringTable2.GetString(858439752)
                QueryTable(ProbePath)

                ' Each named sort choice only selects a statement in ProbePath, which runs after
                ' the Select; the remaining choice builds its result in memory instead.
                Select Case Me.SortCombo.Text
                    Case UCase(Messages(328))
                        ProbePath = StringTable2.GetString(858439724)
                    Case UCase(Messages(364))
                        ProbePath = StringTable2.GetString(858439854)
                    Case UCase(Messages(602))
                        ProbePath = StringTable2.GetString(858440464)
                    Case sortFirst
                        ProbePath = StringTable2.GetString(858440290)
                    Case sortSecond
                        ProbePath = StringTable2.GetString(858440428)
                    Case Else
                        ProbePath = StringTable2.GetString(858441034) : ExecuteSql(ProbePath)
                        ProbePath = StringTable2.GetString(858441159)
                        Try
                            ' SqlDataAdapter.Fill opens and closes its own connection from the
                            ' connection string, so no connection stays open after this block.
                            Dim adapter As New SqlDataAdapter(ProbePath, ConnectionString)
                            Dim sourceTable As New DataTable
                            adapter.Fill(sourceTable)
                            ' The result has six columns: five copied from each source row and a
                            ' sixth for the score computed below.
                            Dim resultTable As New DataTable
                            resultTable.Columns.Add(StringTable2.GetString(858441096), System.Type.GetType(StringTable2.GetString(858415303)))
                            resultTable.Columns.Add(StringTable2.GetString(858441114), System.Type.GetType(StringTable2.GetString(858415280)))
                            resultTable.Columns.Add(StringTable2.GetString(858440806), System.Type.GetType(StringTable2.GetString(858415303)))
                            resultTable.Columns.Add(StringTable2.GetString(858440816), System.Type.GetType(StringTable2.GetString(858415280)))
                            resultTable.Columns.Add(StringTable2.GetString(858440831), System.Type.GetType(StringTable2.GetString(858415280)))
                            resultTable.Columns.Add(StringTable2.GetString(858396946), System.Type.GetType(StringTable2.GetString(858440778)))

                            For _rowIndex = 0 To sourceTable.Rows.Count - 1
                                Dim row As DataRow = resultTable.NewRow()
                                row(StringTable2.GetString(858441096)) = sourceTable.Rows(_rowIndex)(StringTable2.GetString(858441096))
                                row(StringTable2.GetString(858441114)) = sourceTable.Rows(_rowIndex)(StringTable2.GetString(858441114))
                                row(StringTable2.GetString(858440806)) = sourceTable.Rows(_rowIndex)(StringTable2.GetString(858440806))
                                row(StringTable2.GetString(858440816)) = sourceTable.Rows(_rowIndex)(StringTable2.GetString(858440816))
                                row(StringTable2.GetString(858440831)) = sourceTable.Rows(_rowIndex)(StringTable2.GetString(858440831))
                                ' The score is log2(Pxy/(Px*Py)) divided by -log2(Pxy), normalized
                                ' pointwise mutual information, where Pxy is the second column
                                ' over wordTotal and Px, Py are the fifth and fourth columns over
                                ' wordTotal. Example: wordTotal 1000, second column 10, fourth 20
                                ' and fifth 50 give Pxy 0.01 and Px*Py 0.001; log2 10 is about
                                ' 3.32 and -log2 0.01 about 6.64, so the score is about 0.5.
                                Dim score As Double = Math.Log(CDbl((row(StringTable2.GetString(858441114)) / wordTotal) /
                                                                    (row(StringTable2.GetString(858440831)) / wordTotal * row(StringTable2.GetString(858440816)) / wordTotal))) /
                                                      Math.Log(2) / -(Math.Log(CDbl(row(StringTable2.GetString(858441114)) / wordTotal)) / Math.Log(2))
                                ' A negative score, where the pair occurs less often than chance
                                ' predicts, is clamped to 0.
                                If score < 0 Then
                                    score = 0
                                End If
                                row(StringTable2.GetString(858396946)) = score
                                resultTable.Rows.Add(row)
                            Next

                            ' The finished table is handed to ShowTable under one of the working
                            ' table names dropped at the start.
                            ShowTable(resultTable, StringTable2.GetString(858433769))
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                        id = 15
                End Select

                ' Skips executing ProbePath in the in-memory case, where it still holds the source
                ' query rather than a sort statement.
                If id <> 15 Then
                    ExecuteSql(ProbePath)
                End If
                ' The intermediate table from the start of this branch is dropped again so it does
                ' not outlast the call.
                DropTable(StringTable2.GetString(858433009))
            Else
                ProbePath = StringTable2.GetString(858440798) & currentWord & StringTable2.GetString(858426831)
                Try
                    ' The word's id is read as a scalar and narrowed with CShort. A value outside
                    ' the Short range throws, and the Catch reports it and skips the rest of this
                    ' branch.
                    ProbeLength = 0 : ReadScalar(ProbePath, ProbeLength) : wordId = CShort(ProbeLength)
                    ProbePath = StringTable2.GetString(858440735)
                    ProbeLength = 0 : CountRows(ProbePath, ProbeLength) : id = CShort(ProbeLength)
                    ' ComputeCorrelations receives the word id and the row count just read. The
                    ' two statements after it run only when ColumnExists reports the column
                    ' missing, so repeated clicks do not run them again.
                    ComputeCorrelations(wordId, id)

                    If Not ColumnExists(StringTable2.GetString(858434067), StringTable2.GetString(858441114)) Then
                        ProbePath = StringTable2.GetString(858440883) : ExecuteSql(ProbePath)
                        ProbePath = StringTable2.GetString(858441568) : ExecuteSql(ProbePath)
                    End If

                    ProbePath = StringTable2.GetString(858441504) & currentWord & StringTable2.GetString(858426831)
                    ExecuteSql(ProbePath)
                    ' The same table is dropped before and after the two statements, so it exists
                    ' only between them.
                    DropTable(StringTable2.GetString(858441225))
                    ProbePath = StringTable2.GetString(858441243) : ExecuteSql(ProbePath)
                    ProbePath = StringTable2.GetString(858446106) : ExecuteSql(ProbePath)
                    DropTable(StringTable2.GetString(858441225))
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End If

            ProbePath = StringTable2.GetString(858445901)
            ' If the result holds no rows, the user gets a message naming the sort, elr(48) and
            ' the word, and the primary chart is hidden.
            gnRowCount = 0 : CountRows(ProbePath, gnRowCount)
            If gnRowCount < 1 Then
                MsgBox(UCase(Messages(1538)) & StringTable2.GetString(858433533) & Me.SortCombo.Text &
                       StringTable2.GetString(858402043) & Messages(959) & StringTable2.GetString(858410043) &
                       UCase(Messages(322)) & StringTable2.GetString(858445883) & Str(elr(48)) &
                       StringTable2.GetString(858402043) & Messages(733) & StringTable2.GetString(858397869) &
                       Messages(884) & StringTable2.GetString(858437401) & UCase(ekz(4)) &
                       StringTable2.GetString(858445831), MsgBoxStyle.Information, StringTable2.GetString(858396743))
                Me.GroupBox6.Enabled = False
                Me.PrimaryChart.Visible = False
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Else
                Me.GroupBox6.Enabled = True
                Me.DragHandleButton.Enabled = True
                Me.MoveUpButton.Enabled = True

                ' gnJump 2 selects a different shaping statement from every other value.
                If gnJump = 2 Then
                    ProbePath = StringTable2.GetString(858445836)
                Else
                    ProbePath = StringTable2.GetString(858446677)
                End If
                ExecuteSql(ProbePath)

                ProbePath = StringTable2.GetString(858432424)
                gnRowCount = 0 : CountRows(ProbePath, gnRowCount)
                ' A second row count after that statement repeats the empty check with the same
                ' message.
                If gnRowCount < 1 Then
                    MsgBox(UCase(Messages(1538)) & StringTable2.GetString(858433533) & Me.SortCombo.Text &
                           StringTable2.GetString(858402043) & Messages(959) & StringTable2.GetString(858410043) &
                           UCase(Messages(322)) & StringTable2.GetString(858445883) & Str(elr(48)) &
                           StringTable2.GetString(858402043) & Messages(733) & StringTable2.GetString(858397869) &
                           Messages(884) & StringTable2.GetString(858437401) & UCase(ekz(4)) &
                           StringTable2.GetString(858445831), MsgBoxStyle.Information, StringTable2.GetString(858396743))
                    Me.GroupBox6.Enabled = False
                    Me.PrimaryChart.Visible = False
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                Else
                    Me.GroupBox6.Enabled = True
                    Me.DragHandleButton.Enabled = True
                    ' The move-up button is enabled only with at least 10 result rows; for
                    ' example, 12 rows enable it and 9 disable it.
                    If gnRowCount >= 10 Then
                        Me.MoveUpButton.Enabled = True
                    Else
                        Me.MoveUpButton.Enabled = False
                    End If

                    ' values has 1001 slots (0 to 1000) and is passed to btSelect_Click39, a call
                    ' skipped when gnJump is 2.
                    Dim values(1000) As Double
                    If gnJump <> 2 Then
                        btSelect_Click39(values)
                    End If

                    ProbePath = StringTable2.GetString(858446744) : ExecuteSql(ProbePath)
                    ProbePath = StringTable2.GetString(858446420)
                    ' The number of rows shown is capped at 20, so 35 rows give 20 and 7 give 7,
                    ' and that limit is built into the next statement.
                    ProbeLength = 0 : CountRows(ProbePath, ProbeLength) : _displayLimit = CInt(ProbeLength)
                    If _displayLimit > 20 Then
                        _displayLimit = 20
                    End If
                    ProbePath = StringTable2.GetString(858446581) & _displayLimit & StringTable2.GetString(858446539)
                    ExecuteSql(ProbePath)
                    ProbePath = StringTable2.GetString(858446516) : ExecuteSql(ProbePath)

                    ' _chartType 1 runs only LoadChartData. A value of 2 runs RebuildChart here
                    ' and again in the If below, and any other value runs RebuildChart once, from
                    ' the If.
                    Select Case _chartType
                        Case 1
                            LoadChartData()
                        Case 2
                            RebuildChart()
                    End Select

                    If _chartType <> 1 Then
                        RebuildChart()
                    End If

                    Me.DragHandleButton.Enabled = True
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                End If
            End If
        End If

    End Sub

    Private Sub HandlePointHotSpot(ByVal sender As Object, ByVal e As PointHotSpotEventArgs) Handles SecondaryChart.PePointHotSpot
        ' PointIndex is zero-based while _itemLabels is read from index 1, so point 0 maps to
        ' _itemLabels(1); the word is then loaded as a grid click does in mode 1.
        ekz(4) = _itemLabels(e.PointIndex + 1)
        LoadData(ekz(4))
    End Sub

    Private Sub HandleGridCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles EntryGrid.CellClick
        Dim word As String
        ' RowIndex -1 is the column header row, so header clicks do nothing.
        If e.RowIndex <> -1 Then
            If ViewMode = 2 Then
                Me.SpacerPanel.Visible = False
            Else
                Me.SpacerPanel.Visible = True
            End If

            ' The first cell of the current row gives the word, which becomes the selected name,
            ' part of the first context menu item's caption, and ekz(4).
            word = Me.EntryGrid.CurrentRow.Cells(0).Value.ToString()
            _selectedName = word
            Me.ToolsContextMenu.Items(0).Text = Messages(1718) & StringTable2.GetString(858424601) & UCase(word)
            ekz(4) = word
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' ViewMode picks the handler; values other than 1 to 5 only update the selection state
            ' above.
            Select Case ViewMode
                Case 1
                    ' In mode 1 the Messages(1309) category is swapped for Messages(363) before
                    ' loading.
                    If Me.CategoryCombo.Text = Messages(1309) Then
                        Me.CategoryCombo.Text = Messages(363)
                    End If
                    LoadData(ekz(4))
                Case 2
                    Me.TitleLabel.Visible = True
                    Me.StatusLabel.Visible = True
                    DropTable(StringTable2.GetString(858447229))
                    ProcessEntry(ekz(4))
                Case 3
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    ' In mode 3 the sort direction comes from CategoryCombo, or from ThemeComboBox
                    ' when GetSecondRadio is checked; it is ascending only when that text matches
                    ' one fixed string.
                    If Not GetSecondRadio.Checked Then
                        If Me.CategoryCombo.Text = StringTable2.GetString(858425909) Then
                            SortAscending = True
                        Else
                            SortAscending = False
                        End If
                    Else
                        If Me.ThemeComboBox.Text = StringTable2.GetString(858425909) Then
                            SortAscending = True
                        Else
                            SortAscending = False
                        End If
                    End If

                    DropTable(StringTable2.GetString(858405609))
                    DropTable(StringTable2.GetString(858426811))

                    If Not GetSecondRadio.Checked Then
                        ' A fixed three-character prefix on the combo text selects BuildGraph; any
                        ' other text uses RenderChart followed by UpdateChartView.
                        If Strings.Left(Me.CategoryCombo.Text, 3) = StringTable2.GetString(858447187) Then
                            BuildGraph()
                        Else
                            RenderChart()
                            UpdateChartView()
                        End If
                        ' Only the CategoryCombo path calls HandleFormResize afterwards to re-lay
                        ' out the form.
                        HandleFormResize(Me, New EventArgs())
                    Else
                        If Strings.Left(Me.ThemeComboBox.Text, 3) = StringTable2.GetString(858447187) Then
                            BuildGraph()
                        Else
                            RenderChart()
                            UpdateChartView()
                        End If
                    End If
                Case 4
                    LoadChart2()
                Case 5
                    BuildChart()
            End Select
        End If
    End Sub

End Class
