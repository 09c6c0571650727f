' Fills and lays out this form's result grids and instruction labels from values held in the
' shared AppState object, so neither method takes parameters. PopulateGrid chooses a table path
' from the response type, analysis mode and unit or variable names, and stores it in
' AppState.ProbePath before fetching the table with AppState.GetTable. For each row it can add a
' column holding one minus the ChiSquareProbability result for that row's fifth-column value, then
' binds the table to the first grid and sets column formats and widths. UpdateInfoLabels picks a
' unit label, then branches on AppState.Context(12). Each branch builds the note, detail, hint and
' status texts and places the labels, and one branch also renames the tab pages and changes which
' grids are visible.
Partial Public Class FormTabTables
    Inherits System.Windows.Forms.Form

#Region "Declarations"
#End Region


#Region "SUB & FUNCTIONS"
#Region "Build tables"
    Private Sub PopulateGrid()
        Dim Chi2 As Double
        Dim Probab As Double
        Dim ProbComp As Double
        Dim datatableNomin As DataTable
        Dim datacolProb As DataColumn
        Dim dimTav As Long
        Dim colProb As DataColumn
        Dim dimColTable5 As Long
        Dim Table5 As DataTable

#Region "IF nominal response "
        ' For response type 1, the table path depends first on AnalysisMode and, only when the
        ' mode is not 2, on UnitIndex; the chosen path stays in AppState.ProbePath after this
        ' method returns.
        If AppState.ResponseType = 1 Then
            If AppState.AnalysisMode = 2 Then
                AppState.ProbePath = StringLookup.GetString(858604336)
            Else
                If AppState.UnitIndex = 1 Then
                    AppState.ProbePath = StringLookup.GetString(858604416)
                Else
                    AppState.ProbePath = StringLookup.GetString(858604094)
                End If
            End If

            datatableNomin = AppState.GetTable(AppState.ProbePath)

            ' In mode 2 no probability column is added, so the bound table has only its own
            ' columns; the column-5 styling at the end of the method is guarded by the same test.
            If AppState.AnalysisMode <> 2 Then
                datacolProb = New DataColumn
                datacolProb.ColumnName = StringLookup.GetString(858506930)
                datatableNomin.Columns.Add(datacolProb)
                ' SetOrdinal moves the new column to index 5, directly after the statistic at
                ' index 4, and the loop's writes to Item(5) depend on that position; any column
                ' already at index 5 shifts one place right.
                datacolProb.SetOrdinal(5)
                Chi2 = 0
                Probab = 0
                dimTav = datatableNomin.Rows.Count
                ' An empty table skips the loop. Each row's Item(4) is converted implicitly to
                ' Double, so a DBNull or non-numeric value there throws.
                For _rowIndex = 0 To dimTav - 1

                    Chi2 = datatableNomin.Rows(_rowIndex).Item(4)
                    Probab = 1
                    ' Probab is 1 on every row, so only Chi2 varies between calls. Format returns
                    ' a String, which goes into the new column (a plain DataColumn defaults to
                    ' String). For example, a returned 0.95 is stored as 0.05 in the looked-up
                    ' format.
                    ProbComp = Formulas.ChiSquareProbability(Probab, Chi2)
                    ProbComp = (1 - ProbComp)
                    datatableNomin.Rows(_rowIndex).Item(5) = Format(ProbComp, StringLookup.GetString(858392567))
                Next
            End If

            ' Binding happens after the loop, so the grid shows the filled probability column.
            ' Column indexes used below refer to columns generated from this table.
            GetDataGridView1().DataSource = datatableNomin
            GetDataGridView1().Columns(0).HeaderCell.Value = StringLookup.GetString(858604199)
        Else

            ' If either variable name is empty, the method returns before binding or styling
            ' anything, so the grid keeps whatever it showed before. Or evaluates both
            ' comparisons.
            If AppState.VariableNames(1) = String.Empty Or AppState.VariableNames(2) = String.Empty Then
                Exit Sub
            End If
            ' The path interleaves the two variable names twice with looked-up fragments, so the
            ' pair of names selects the table.
            AppState.ProbePath = StringLookup.GetString(858604208) & AppState.VariableNames(1) & StringLookup.GetString(858604905) & AppState.VariableNames(2) &
            StringLookup.GetString(858604882) & AppState.VariableNames(1) & StringLookup.GetString(858605008) & AppState.VariableNames(2) & StringLookup.GetString(858604986)

            Table5 = AppState.GetTable(AppState.ProbePath)
            ' In this branch the probability column is added and filled whatever AnalysisMode is,
            ' using the same index-4 to index-5 steps as the nominal branch.
            colProb = New DataColumn
            colProb.ColumnName = StringLookup.GetString(858506930)
            Table5.Columns.Add(colProb)
            colProb.SetOrdinal(5)
            Chi2 = 0
            Probab = 0
            dimColTable5 = Table5.Rows.Count
            For _rowIndex = 0 To dimColTable5 - 1
                Chi2 = Table5.Rows(_rowIndex).Item(4)
                Probab = 1
                ProbComp = Formulas.ChiSquareProbability(Probab, Chi2)
                ProbComp = (1 - ProbComp)
                Table5.Rows(_rowIndex).Item(5) = Format(ProbComp, StringLookup.GetString(858392567))
            Next
            GetDataGridView1().DataSource = Table5
            GetDataGridView1().Columns(0).HeaderCell.Value = StringLookup.GetString(858412948)
        End If

        ' These index calls assume the bound table produced at least five columns; a smaller table
        ' makes the column indexer throw ArgumentOutOfRangeException.
        GetDataGridView1().Columns(1).DefaultCellStyle.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleRight
        GetDataGridView1().Columns(2).DefaultCellStyle.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleRight
        GetDataGridView1().Columns(3).DefaultCellStyle.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleRight
        GetDataGridView1().Columns(4).DefaultCellStyle.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleRight

        If AppState.ResponseType = 1 Then
            ' Column 1 gets the number format only for response type 1, while column 4 gets it in
            ' both branches; a cell format affects formattable values, not strings.
            GetDataGridView1().Columns(1).DefaultCellStyle.Format = StringLookup.GetString(858392567)
        End If

        GetDataGridView1().Columns(4).DefaultCellStyle.Format = StringLookup.GetString(858392567)

        If AppState.ResponseType = 1 Then
            ' Widths are shares of the grid width. With an 800-pixel grid, column 0 gets 300 and
            ' columns 1 to 4 get 100 each. In the other branch, columns 1 and 2 get 125 each.
            ' Adding column 5's 100 gives 800 in this branch and 850 in the other.
            GetDataGridView1().Columns(0).Width = GetDataGridView1().Width * 3 / 8
            GetDataGridView1().Columns(1).Width = GetDataGridView1().Width * 1 / 8
            GetDataGridView1().Columns(2).Width = GetDataGridView1().Width * 1 / 8
            GetDataGridView1().Columns(3).Width = GetDataGridView1().Width * 1 / 8
            GetDataGridView1().Columns(4).Width = GetDataGridView1().Width * 1 / 8
        Else
            GetDataGridView1().Columns(0).Width = GetDataGridView1().Width * 3 / 8
            GetDataGridView1().Columns(1).Width = GetDataGridView1().Width * 1.25 / 8
            GetDataGridView1().Columns(2).Width = GetDataGridView1().Width * 1.25 / 8
            GetDataGridView1().Columns(3).Width = GetDataGridView1().Width * 1 / 8
            GetDataGridView1().Columns(4).Width = GetDataGridView1().Width * 1 / 8
        End If

        GetDataGridView1().Columns(0).HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        GetDataGridView1().Columns(1).HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleRight
        GetDataGridView1().Columns(2).HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleRight
        GetDataGridView1().Columns(3).HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleRight
        GetDataGridView1().Columns(4).HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleRight

        ' Column 5 is styled only outside mode 2, matching the condition under which the nominal
        ' branch adds it.
        If AppState.AnalysisMode <> 2 Then
            GetDataGridView1().Columns(5).DefaultCellStyle.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleRight
            GetDataGridView1().Columns(5).DefaultCellStyle.Format = StringLookup.GetString(858392567)
            GetDataGridView1().Columns(5).Width = GetDataGridView1().Width * 1 / 8
            GetDataGridView1().Columns(5).HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleRight
        End If

#End Region
    End Sub

#End Region
    ''' <summary>
    ''' nomeLista takes one of four labels for UnitIndex 1 to 4 and a fallback for any other value;
    ''' only the first Context case reads it, and only when elr(49) is zero.
    ''' </summary>
    Private Sub UpdateInfoLabels()

        Dim nomeLista As String = String.Empty
        Select Case AppState.UnitIndex
            Case 1
                nomeLista = StringLookup.GetString(858604664)
            Case 2
                nomeLista = StringLookup.GetString(858604588)
            Case 3
                nomeLista = StringLookup.GetString(858604772)
            Case 4
                nomeLista = StringLookup.GetString(858604741)
            Case Else
                nomeLista = StringLookup.GetString(858424224)
        End Select

        ' Context(12) is compared with looked-up strings. If none matches, nothing on the form
        ' changes and the method only computes nomeLista.
        Select Case AppState.Context(12)


            Case StringLookup.GetString(858448833)


                NoteText = AppState.Messages(1470)
                Istruisci.ForeColor = ColorTranslator.FromOle(&HC00000)
                ' When elr(49) is zero, the unit label ends the detail text. Otherwise the number
                ' is embedded instead, and Trim removes the leading space that Str adds to
                ' non-negative values: Str(5) gives " 5", which becomes "5".
                If AppState.elr(49) = 0 Then
                    _detailText = AppState.Messages(1471) & StringLookup.GetString(858282406) & AppState.Messages(1303) & StringLookup.GetString(858431201) &
                    AppState.Messages(1472) & nomeLista
                Else
                    _detailText = AppState.Messages(1471) & StringLookup.GetString(858282406) & AppState.Messages(1303) & StringLookup.GetString(858431201) &
                     AppState.Messages(1472) & StringLookup.GetString(858604733) & Trim(Str(AppState.elr(49))) _
                    & StringLookup.GetString(858397869) & LCase(AppState.Messages(672)) & StringLookup.GetString(858397353)
                End If

                Istruisci2.Height = 15
                If AppState.AnalysisMode = 2 Then
                    _hintText = AppState.Messages(1446) & StringLookup.GetString(858777380) & AppState.Messages(795) & StringLookup.GetString(858604688)
                Else
                    _hintText = AppState.Messages(1446) & StringLookup.GetString(858777380) & AppState.Messages(795) & StringLookup.GetString(858410043) &
                     AppState.Messages(1302) & StringLookup.GetString(858431201) & UCase(AppState.Messages(322)) & StringLookup.GetString(858397353)
                End If
                Information1.ForeColor = ColorTranslator.FromOle(&HC00000)
                Information1.Refresh()

                ' Str is not trimmed here, so _columnCount and _itemCount keep their leading
                ' space; Str(12) appends " 12".
                _statusText = AppState.Messages(1300) & StringLookup.GetString(858474969) & UCase(AppState.Context(4)) & StringLookup.GetString(858605424) & Str(_columnCount) &
                StringLookup.GetString(858605438) & AppState.Messages(1303) & StringLookup.GetString(858424601) & Str(_itemCount)
                ' The labels stack in 15-pixel steps: LabSpiega sits 15 below Istruisci2's top and
                ' Information1 15 below LabSpiega, all aligned with Istruisci's left edge.
                LabSpiega.Left = Istruisci.Left
                LabSpiega.Top = Istruisci2.Top + 15
                Information1.Left = Istruisci.Left
                Information1.Top = LabSpiega.Top + 15

            Case StringLookup.GetString(858447677)

                NoteText = AppState.Messages(1470)
                Istruisci.ForeColor = ColorTranslator.FromOle(&HC00000)
                _detailText = AppState.Messages(1471) & StringLookup.GetString(858282406) & AppState.Messages(1303) & StringLookup.GetString(858431201) &
                AppState.Messages(1472)
                Istruisci2.Height = 15
                LabSpiega.Left = Istruisci.Left
                LabSpiega.Top = Istruisci2.Top + 15
                ' The status text pairs each of the two variable names with its count, from
                ' Counts(1) and Counts(2) respectively.
                _statusText = StringLookup.GetString(858605387) & AppState.VariableNames(1) & StringLookup.GetString(858397344) & AppState.Messages(1303) &
                StringLookup.GetString(858282970) & Str(AppState.Counts(1)) &
                StringLookup.GetString(858605398) & AppState.VariableNames(2) & StringLookup.GetString(858397344) & AppState.Messages(1303) &
                StringLookup.GetString(858282970) & Str(AppState.Counts(2))

                LabSpiega.Height = 15
                Information1.Top = LabSpiega.Top + 15
                Information1.Left = Istruisci.Left
                _hintText = AppState.Messages(1446) & StringLookup.GetString(858777380) & AppState.Messages(795) & StringLookup.GetString(858605347) &
                LCase(AppState.Messages(322)) & StringLookup.GetString(858397353)

                Information1.ForeColor = ColorTranslator.FromOle(&HC00000)
                Information1.Refresh()

            Case StringLookup.GetString(858302063)

                ' This branch sets the window caption and places labels at fixed coordinates
                ' instead of positions relative to other labels.
                Text = AppState.Messages(1052)
                Dim one1 As String = Nothing
                Dim twp As String = Nothing
                ' In mode 3, the two label texts take Tokens(1) and Tokens(2) with different
                ' message prefixes; other modes use another pair of messages.
                If AppState.AnalysisMode = 3 Then
                    one1 = UCase(AppState.Messages(1703)) & StringLookup.GetString(858392945) & AppState.Tokens(1)
                    twp = UCase(AppState.Messages(1704)) & StringLookup.GetString(858392945) & AppState.Tokens(2)
                Else
                    one1 = UCase(AppState.Messages(1705)) & StringLookup.GetString(858392945) & AppState.Tokens(1)

                    twp = UCase(AppState.Messages(1706)) & StringLookup.GetString(858392945) & AppState.Tokens(1)
                End If
                _detailText = UCase(AppState.Messages(302)) & StringLookup.GetString(858605362) & AppState.Context(3) & StringLookup.GetString(858463844)

                Istruisci2.Top = 10
                Istruisci2.Left = 1
                NoteText = one1
                Istruisci.Left = 1
                Istruisci.Top = 30
                _hintText = twp

                ' In mode 3, this replaces the detail text assigned a few lines above.
                If AppState.AnalysisMode = 3 Then
                    _detailText = UCase(AppState.Messages(303)) & StringLookup.GetString(858417031) & AppState.Tokens(1) & StringLookup.GetString(858392945) & AppState.Tokens(2)
                End If
                Information1.Top = 50
                Information1.Left = 1

                GetTabControl1().TabPages(0).Text = AppState.Messages(988)
                GetTabControl1().TabPages(1).Text = AppState.Messages(987)

                ' Only the header cells of the grids on the selected tab are renamed. Outside mode
                ' 3, the second tab renames only the fourth grid's first header.
                If GetTabControl1().SelectedIndex = 0 Then
                    If AppState.AnalysisMode = 3 Then
                        GetDataGridView2().Columns(0).HeaderText = AppState.Tokens(1) & StringLookup.GetString(858605369)
                        GetDataGridView3().Columns(0).HeaderText = AppState.Tokens(2) & StringLookup.GetString(858605369)
                    Else
                        GetDataGridView2().Columns(0).HeaderText = AppState.Context(3) & StringLookup.GetString(858605369)
                        GetDataGridView3().Columns(0).HeaderText = AppState.Context(3) & StringLookup.GetString(858605316)
                    End If
                Else
                    If AppState.AnalysisMode = 3 Then
                        GetDataGridView4().Columns(0).HeaderText = AppState.Tokens(1)
                        GetDataGridView5().Columns(0).HeaderText = AppState.Tokens(2)
                    Else
                        GetDataGridView4().Columns(0).HeaderText = AppState.Context(3)
                    End If
                End If

                ' The first grid is hidden and the other four shown. When Counts(15) is 1, the
                ' note becomes the second tab's title text, and outside mode 3 the fifth grid is
                ' hidden again.
                GetDataGridView1().Visible = False
                GetDataGridView2().Visible = True
                GetDataGridView3().Visible = True
                GetDataGridView4().Visible = True
                GetDataGridView5().Visible = True
                If AppState.Counts(15) = 1 Then
                    NoteText = AppState.Messages(987)
                    If AppState.AnalysisMode <> 3 Then
                        GetDataGridView5().Visible = False
                    End If
                End If

        End Select

        Return


    End Sub


#End Region


End Class
