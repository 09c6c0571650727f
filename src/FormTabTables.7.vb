' Partial form code that fills result grids from queries and keeps the tab strip, labels and hint
' texts in step with the current selection in Combo1. Each query text is placed in
' AppState.ProbePath and then passed to an AppState member (erv, glf, erq or erp); erq and erp
' report a count back through AppState.ProbeLength. When Combo1's selection changes,
' HandleMenuItemClick stores it in AppState.elk(16) or AppState.ekz(4), then runs the loader
' chosen by AppState.ekz(12), such as LoadResultsTable or LoadGridTables. LoadResultsTable calls
' UpdateInfoTexts, which rebuilds _detailText and _hintText from counts, Combo1.Text and the
' selected tab. LoadDetailGrid fills DataGridView2 from a single query.
Partial Public Class FormTabTables
    Inherits Form


#Region "Controlli Pivot o TreeView "

    Private Sub LoadResultsTable()

        ' When AppState.emn is 3 the method returns at once and leaves the grid, the tabs and the
        ' labels as they were.
        If AppState.emn = 3 Then
            Exit Sub
        End If
        Dim Minimo As String
        ' HandleMenuItemClick stores Val(Combo1.Text) here just before calling this method, so
        ' Minimo holds the selected number as text, e.g. "7".
        Minimo = AppState.elk(16)
        Call AppState.erw(StringLookup.awk(858712101))
        Call AppState.erw(StringLookup.awk(858406782))

        AppState.ProbePath = StringLookup.awk(858615441)
        AppState.erv(AppState.ProbePath)
        Dim Tabella2 As New DataTable()
        Tabella2.Columns.Add(StringLookup.awk(858374437))
        Tabella2.Columns.Add(StringLookup.awk(858444171))
        Tabella2.Columns.Add(StringLookup.awk(858328033))
        Tabella2.Columns.Add(StringLookup.awk(858328041))
        Tabella2.Columns.Add(StringLookup.awk(858284688))
        Tabella2.Columns.Add(StringLookup.awk(858261368))
        ' Minimo is spliced into three places of the query text. The rows glf returns must have at
        ' least four columns, because the loop below reads indexes 0 to 3.
        AppState.ProbePath = StringLookup.awk(858611980) & Minimo & StringLookup.awk(858374632) & Minimo & StringLookup.awk(858612162) & Minimo & StringLookup.awk(858611770)

        Dim Tabella1 As DataTable = AppState.glf(AppState.ProbePath)
        ' Each source row becomes one row of Tabella2. The first column gets a fixed text, the
        ' next four copy source columns 0 to 3, and the last holds column 2 divided by column 3,
        ' e.g. 6 and 3 give 2.
        For _rowIndex = 0 To Tabella1.Rows.Count - 1
            Dim Rigadati As DataRow = Tabella2.NewRow
            Rigadati(StringLookup.awk(858374437)) = StringLookup.awk(858293968)
            Rigadati(StringLookup.awk(858444171)) = Tabella1.Rows(_rowIndex)(0)
            Rigadati(StringLookup.awk(858328033)) = Tabella1.Rows(_rowIndex)(1)
            Rigadati(StringLookup.awk(858328041)) = Tabella1.Rows(_rowIndex)(2)
            Rigadati(StringLookup.awk(858284688)) = Tabella1.Rows(_rowIndex)(3)
            Rigadati(StringLookup.awk(858261368)) = Tabella1.Rows(_rowIndex)(2) / Tabella1.Rows(_rowIndex)(3)
            Tabella2.Rows.Add(Rigadati)

        Next

        Dim nomecol As String = StringLookup.awk(858712101)
        ' The finished Tabella2 goes to ern together with the same name string that was passed to
        ' erw at the start of the method.
        Call AppState.ern(Tabella2, nomecol)
        AppState.ProbePath = StringLookup.awk(858611945)
        AppState.erv(AppState.ProbePath)

        AppState.ProbePath = StringLookup.awk(858612604)
        ' ProbeLength is cleared before erq so that only the count erq writes back is read below.
        AppState.ProbeLength = 0
        AppState.erq(AppState.ProbePath, AppState.ProbeLength)
        Dim ElementoSelezionato As Integer = AppState.ProbeLength
        Dim Conta As Integer = ElementoSelezionato
        ' With no rows counted the user sees a message that includes Minimo, and the method stops
        ' before any tab, grid or label is changed.
        If ElementoSelezionato < 1 Then
            MsgBox(AppState.Messages(737) & StringLookup.awk(858396798) & AppState.Messages(723) & Minimo, MsgBoxStyle.Information, StringLookup.awk(858396743))
            Exit Sub
        End If
        ' The test on AppState.ekz(5) picks the query set and the tab layout: the first branch
        ' removes a third tab page if present, the else branch adds it from GetTabPage3 when only
        ' two pages exist.
        Dim j As Integer = 0 : If AppState.ekz(5) <> StringLookup.awk(858380334) Then


            ' Val gives 0 for text that is not numeric, so such text takes the first fragment. A
            ' value like "7" also takes it, while "12" takes the second.
            If Val(Minimo) < 10 Then
                AppState.ProbePath = StringLookup.awk(858612522) & AppState.emz & StringLookup.awk(858612678) & AppState.emz & StringLookup.awk(858612229) & AppState.emz & StringLookup.awk(858612465) & Minimo & StringLookup.awk(858612477)
            Else
                AppState.ProbePath = StringLookup.awk(858612522) & AppState.emz & StringLookup.awk(858612678) & AppState.emz & StringLookup.awk(858612229) & AppState.emz & StringLookup.awk(858612398) & Minimo & StringLookup.awk(858612477)
            End If
            AppState.erv(AppState.ProbePath)

            If TabControl1.TabPages.Count = 3 Then

                TabControl1.TabPages.Remove(TabControl1.TabPages(2))
            End If
            j = 0
        Else
            If TabControl1.TabPages.Count = 2 Then
                TabControl1.TabPages.Add(GetTabPage3())
            End If
            If Val(Minimo) < 10 Then
                AppState.ProbePath = StringLookup.awk(858612410) & AppState.emz & StringLookup.awk(858613081) & AppState.emz & StringLookup.awk(858613141) & AppState.emz & StringLookup.awk(858612829) & Minimo & StringLookup.awk(858612477)
            Else
                AppState.ProbePath = StringLookup.awk(858612410) & AppState.emz & StringLookup.awk(858613081) & AppState.emz & StringLookup.awk(858613141) & AppState.emz & StringLookup.awk(858612782) & Minimo & StringLookup.awk(858612477)
            End If
            AppState.erv(AppState.ProbePath)
        End If
        ' UpdateInfoTexts runs here, after the queries above and before Tabella3 is loaded, and it
        ' reads Combo1.Text and the selected tab.
        UpdateInfoTexts()
        AppState.ProbePath = StringLookup.awk(858612795)
        Dim Tabella3 As DataTable = AppState.glf(AppState.ProbePath)
        Dim Idea As New DataColumn
        Idea.ColumnName = StringLookup.awk(858506930)
        Tabella3.Columns.Add(Idea)
        ' Moving the new column to ordinal 5 shifts the column that held that place to ordinal 6.
        ' From here on, index 5 in the loop and in the grid means this computed column.
        Idea.SetOrdinal(5)
        Dim A, B As Double
        A = 0.0#
        B = 0.0#
        Dim Conta2 As Long = Tabella3.Rows.Count
        ' For each row, 1.0 and the value in column 4 go to Formulas.ChiSquareProbability. The
        ' cell at index 5 gets one minus that result, as text in the same format that is set on
        ' the grid's columns 4 and 5 below.
        For _rowIndex = 0 To Conta2 - 1
            A = Tabella3.Rows(_rowIndex)(4)
            B = 1.0#
            Dim C As Double = Formulas.ChiSquareProbability(B, A)
            C = 1 - C
            Tabella3.Rows(_rowIndex)(5) = Format(C, StringLookup.awk(858392567))
        Next
        DataGridView1.DataSource = Tabella3
        Dim Matrice As DataGridView = DataGridView1
        Matrice.RowHeadersVisible = False


        ' These header assignments replace the bound column names and need the grid to have at
        ' least six columns, which the table above provides.
        Matrice.Columns(0).HeaderCell.Value = StringLookup.awk(858374437)
        Matrice.Columns(1).HeaderCell.Value = AppState.Messages(664)
        Matrice.Columns(2).HeaderCell.Value = StringLookup.awk(858609160)
        Matrice.Columns(3).HeaderCell.Value = StringLookup.awk(858609173)
        Matrice.Columns(4).HeaderCell.Value = StringLookup.awk(858609382)
        Matrice.Columns(5).HeaderCell.Value = StringLookup.awk(858506930)
        Matrice.RowHeadersVisible = True
        Matrice = Nothing
        ' The six widths are 7, 40, 14, 14, 14 and 11 percent, which add up to the full grid
        ' width. For a 1000 pixel grid they are 70, 400, 140, 140, 140 and 110.
        DataGridView1.Columns(0).Width = DataGridView1.Width * 7 / 100
        DataGridView1.Columns(1).Width = DataGridView1.Width * 40 / 100
        DataGridView1.Columns(2).Width = DataGridView1.Width * 14 / 100
        DataGridView1.Columns(3).Width = DataGridView1.Width * 14 / 100
        DataGridView1.Columns(4).Width = DataGridView1.Width * 14 / 100
        DataGridView1.Columns(5).Width = DataGridView1.Width * 11 / 100
        DataGridView1.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(4).DefaultCellStyle.Format = StringLookup.awk(858392567)
        DataGridView1.Columns(5).DefaultCellStyle.Format = StringLookup.awk(858392567)
        DataGridView1.Visible = True
        Combo1.Visible = True
        UpdateInfoLabels()

    End Sub


#End Region


    ''' <summary>
    ''' Builds _detailText and _hintText from the period matching Combo1's position and from two
    ''' counts, then places or shows controls according to the selected tab.
    ''' </summary>
    Private Sub UpdateInfoTexts()
        Dim PeriodoGanz As String = Nothing
        Dim StatoRipeti As Short
        Dim Array2, Array3 As Integer
        If AppState.ekz(5) = StringLookup.awk(858380334) Then
            ' StatoRipeti stays 0 unless gle returns true for the fixed key, and only a value of 1
            ' adds the period name to the texts.
            If AppState.gle(StringLookup.awk(858380373)) Then StatoRipeti = 1
            If StatoRipeti = 1 Then
                AppState.ProbePath = StringLookup.awk(858685695)
                Dim Anno As DataTable = AppState.glf(AppState.ProbePath)
                ' The loop overwrites PeriodoGanz on every pass, so it ends with column 1 of row
                ' Val(Combo1.Text) - 1. For example, "3" gives row index 2. When the value is
                ' below 1 the loop does not run and PeriodoGanz keeps its starting Nothing.
                For _rowIndex = 1 To Val(Combo1.Text)

                    PeriodoGanz = Anno.Rows(_rowIndex - 1)(1)

                Next
                If TabControl1.SelectedIndex <> 2 Then
                    _detailText = StringLookup.awk(858612973) & UCase(PeriodoGanz) & StringLookup.awk(858463844)
                End If
            End If
        Else
            If AppState.gle(StringLookup.awk(858492177)) Then StatoRipeti = 1
            If StatoRipeti = 1 Then
                AppState.ProbePath = StringLookup.awk(858683430)
                Dim Mese As DataTable = AppState.glf(AppState.ProbePath)
                For _rowIndex = 1 To Val(Combo1.Text)
                    PeriodoGanz = Mese.Rows(_rowIndex - 1)(1)
                Next
                _detailText = StringLookup.awk(858612973) & UCase(PeriodoGanz) & StringLookup.awk(858463844)
            Else
                _detailText = String.Empty
            End If

        End If
        If AppState.ekz(5) = StringLookup.awk(858380334) Then

            ' The query text embeds AppState.ClusterCount five times, plus the numeric value of
            ' Combo1.Text. The count erp writes back becomes the numerator Array2, and the count
            ' erq writes back becomes the denominator Array3.
            AppState.ProbePath = StringLookup.awk(858376944) & Trim(Str(AppState.ClusterCount)) & StringLookup.awk(858685613) & Trim(Str(AppState.ClusterCount)) & StringLookup.awk(858682785) & Trim(Str(AppState.ClusterCount)) & StringLookup.awk(858685590) & Trim(Str(AppState.ClusterCount)) & StringLookup.awk(858612987) & Trim(Str(AppState.ClusterCount)) & StringLookup.awk(858374746) & Trim(Str(CDbl(Combo1.Text))) & StringLookup.awk(858440087)
            AppState.ProbeLength = 0
            AppState.erp(AppState.ProbePath, AppState.ProbeLength)
            Array2 = AppState.ProbeLength
            AppState.ProbePath = StringLookup.awk(858377461)
            AppState.ProbeLength = 0
            AppState.erq(AppState.ProbePath, AppState.ProbeLength)
            Array3 = AppState.ProbeLength
        Else
            AppState.ProbePath = StringLookup.awk(858496420)
            AppState.ProbeLength = 0
            AppState.erq(AppState.ProbePath, AppState.ProbeLength)
            Array3 = AppState.ProbeLength
            AppState.ProbePath = StringLookup.awk(858700436) & Trim(Str(AppState.ClusterCount)) & StringLookup.awk(858612899) & Trim(Str(AppState.ClusterCount)) & StringLookup.awk(858682785) & Trim(Str(AppState.ClusterCount)) & StringLookup.awk(858682814) & Trim(Str(AppState.ClusterCount)) & StringLookup.awk(858612912) & Trim(Str(AppState.ClusterCount)) & StringLookup.awk(858374746) & CDbl(Combo1.Text) & String.Empty
            AppState.ProbeLength = 0
            AppState.erp(AppState.ProbePath, AppState.ProbeLength)
            Array2 = AppState.ProbeLength
        End If

        ' The branches differ only in the fixed fragments around the two counts. StatoRipeti = 1
        ' also sets _hintText with the period name. The percentage is Array2 / Array3 * 100,
        ' formatted and then trimmed, e.g. 25 of 200 gives 12.5.
        If AppState.ekz(5) <> StringLookup.awk(858380334) Then
            If StatoRipeti = 1 Then

                _hintText = StringLookup.awk(858464935) & UCase(PeriodoGanz) & StringLookup.awk(858405935)
                _detailText = StringLookup.awk(858612870) & Trim(Str(CDbl(Format(Array2 / Array3 * 100.0#, StringLookup.awk(858393336))))) & StringLookup.awk(858612879) & Str(Array2) & StringLookup.awk(858613600) & Str(Array3) & StringLookup.awk(858397353)

            Else


                _detailText = StringLookup.awk(858612870) & Trim(Str(CDbl(Format(Array2 / Array3 * 100.0#, StringLookup.awk(858393336))))) & StringLookup.awk(858612879) & Str(Array2) & StringLookup.awk(858613600) & Str(Array3) & StringLookup.awk(858397353)

            End If

        Else
            If StatoRipeti = 1 Then

                _hintText = StringLookup.awk(858464935) & UCase(PeriodoGanz) & StringLookup.awk(858405935)
                _detailText = StringLookup.awk(858612870) & Trim(Str(CDbl(Format(Array2 / Array3 * 100.0#, StringLookup.awk(858393336))))) & StringLookup.awk(858613623) & Str(Array2) & StringLookup.awk(858613577) & Str(Array3) & StringLookup.awk(858397353)
            Else

                _detailText = StringLookup.awk(858612870) & Trim(Str(CDbl(Format(Array2 / Array3 * 100.0#, StringLookup.awk(858393336))))) & StringLookup.awk(858613623) & Str(Array2) & StringLookup.awk(858613577) & Str(Array3) & StringLookup.awk(858397353)
            End If
        End If
        ' On the third tab CmdHtml is hidden and Combo1 shown. The ElseIf further down then
        ' replaces this _hintText with the upper-cased Messages(246), so that text is what stays
        ' for this tab.
        If TabControl1.SelectedIndex = 2 Then
            _hintText = AppState.Messages(1403) & StringLookup.awk(858777380) & UCase(AppState.Messages(795))
            CmdHtml.Visible = False
            Combo1.Visible = True
        End If
        ' On the first tab the labels are placed at fixed positions, with Istruisci2 10 pixels
        ' right of Combo1's right edge. The generic hint is used only when no period name was
        ' found.
        If TabControl1.SelectedIndex = 0 Then
            CmdHtml.Visible = True
            If StatoRipeti <> 1 Then

                _hintText = UCase(AppState.Messages(246))
            End If

            Information1.Top = 10 : Information1.Left = 1
            Istruisci.Top = 40 : Istruisci.Left = 1
            Istruisci2.Top = 40
            Istruisci2.Left = Combo1.Left + Combo1.Width + 10
        ElseIf TabControl1.SelectedIndex = 2 Then
            _hintText = UCase(AppState.Messages(246))

        End If

        Istruisci2.ForeColor = Color.Blue
        Information1.ForeColor = Color.Blue

    End Sub


    ''' <summary>
    ''' Runs on every selection change of Combo1. AppState.ekz(12) picks which stored value is
    ''' updated and which loader runs, and then the toolbar text is refreshed.
    ''' </summary>
    Private Sub HandleMenuItemClick(ByVal sender As System.Object, ByVal e As EventArgs) Handles Combo1.SelectedIndexChanged
        Dim boxText As String
        Dim boxText2 As String
        Dim tooltip As String = AppState.ekz(12)
        If tooltip = StringLookup.awk(858405404) Then
            AppState.elk(16) = Val(Combo1.Text)
            LoadGridTables()
        ElseIf tooltip = StringLookup.awk(858405189) Then
            AppState.elk(16) = Combo1.Text
#If False Then ' not in the first commit: gcr
            gcr()
#End If
        ElseIf tooltip = StringLookup.awk(858380341) Then
            AppState.elk(16) = Val(Combo1.Text)
            LoadResultsTable()
        ElseIf tooltip = StringLookup.awk(858448851) Then
            ' Choosing the value already stored in ekz(4) returns here, so the toolbar text below
            ' is not refreshed for it.
            If AppState.ekz(4) = Combo1.Text Then Exit Sub
            AppState.ekz(4) = Combo1.Text
#If False Then ' not in the first commit: gcn, gco
            If TabControl1.SelectedIndex = 1 Then
                gcn()
            Else
                gco()
            End If
#End If
        End If

        ' The toolbar box is made multiline and moved to the top. boxText2 starts empty, and
        ' whatever it holds after TabHint is shown in upper case.
        ToolStripTextBox1.TextBox.Multiline = True
        ToolStripTextBox1.TextBox.Location = New Point(ToolStripTextBox1.TextBox.Location.X, 0)
        boxText = StringLookup.awk(858418190)
        boxText2 = String.Empty
        Call TabHint(boxText, boxText2)
        ToolStripTextBox1.TextBox.Text = UCase(boxText2)

    End Sub


#Region "OLD FORM 246 TABELLA VALORE PERCENTUALE DI CRAMER P=0.XXXX 239"

    ''' <summary>
    ''' Loads one query result into DataGridView2 with its first column changed to text, hides
    ''' DataGridView3, hides Combo1 and CmdHtml, and sets the hint and detail texts.
    ''' </summary>
    Private Sub LoadDetailGrid()

        ' When AppState.elr(13) is 3, both grids are hidden, a message is shown and nothing is
        ' loaded.
        If AppState.elr(13) = 3 Then
            DataGridView2.Visible = False
            DataGridView3.Visible = False
            MsgBox(StringLookup.awk(858380605))
            Exit Sub

        End If
        _hintText = AppState.Messages(1446) & StringLookup.awk(858777380) & AppState.Messages(946)
        Istruisci2.ForeColor = Color.Blue
        Information1.ForeColor = Color.Blue
        Combo1.Visible = False
        CmdHtml.Visible = False
        AppState.ProbePath = StringLookup.awk(858613597)
        Dim Anno As DataTable = AppState.glf(AppState.ProbePath)

        ' Clone copies only the schema. Changing column 0 to String is allowed because the clone
        ' holds no rows yet, and ImportRow then converts each value to text, which lets a suffix
        ' be appended below.
        Dim TabellaEstrazione As DataTable = Anno.Clone
        TabellaEstrazione.Columns(0).DataType = GetType(String)
        For Each A As DataRow In Anno.Rows
            TabellaEstrazione.ImportRow(A)
        Next
        DataGridView2.Visible = False

        ' DataSource is cleared before Rows.Clear because a DataGridView does not allow clearing
        ' its rows while it is data bound.
        DataGridView2.DataSource = Nothing
        DataGridView2.Rows.Clear()
        ' The grid is set to 97 percent of the tab control's width, e.g. 776 pixels for 800.
        DataGridView2.Width = TabControl1.Width - (TabControl1.Width * 3 / 100)
        DataGridView2.DataSource = TabellaEstrazione
        For _rowIndex = 0 To TabellaEstrazione.Rows.Count - 1
            ' Grid rows are matched to table rows by index, so this loop runs right after binding,
            ' before any sorting can reorder them.
            DataGridView2.Rows(_rowIndex).Cells(0).Value = TabellaEstrazione.Rows(_rowIndex)(0) + StringLookup.awk(858613665)
        Next

        Dim Matrice As DataGridView = DataGridView2
        Matrice.RowHeadersVisible = False
        Matrice.Columns(0).HeaderCell.Value = StringLookup.awk(858613976)
        Matrice.Columns(1).HeaderCell.Value = StringLookup.awk(858613928)
        Matrice.Columns(2).HeaderCell.Value = AppState.Messages(483)
        Matrice.Columns(3).HeaderCell.Value = AppState.Messages(921)
        Matrice.Columns(4).HeaderCell.Value = StringLookup.awk(858613890)
        Matrice.Columns(5).HeaderCell.Value = StringLookup.awk(858613903)


        Matrice.RowHeadersVisible = True
        Matrice = Nothing

        DataGridView2.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView2.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView2.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView2.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridView2.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView2.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView2.Columns(1).DefaultCellStyle.Format = StringLookup.awk(858392567)
        DataGridView2.Columns(2).DefaultCellStyle.Format = StringLookup.awk(858392567)

        DataGridView2.Visible = True
        DataGridView3.Visible = False
        ' The count shown is the table's row count plus one, e.g. 12 rows show 13.
        _detailText = UCase(AppState.Messages(1480)) & StringLookup.awk(858613683) & Str(TabellaEstrazione.Rows.Count + 1)

        Istruisci2.Left = 1
    End Sub

#End Region


End Class
