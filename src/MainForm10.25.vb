' Handles clicks on the RecordsGrid cells and chooses what to do from AppState.CurrentMode and
' from the prefixes of column names compared with StringTable2 entries. A click can build an HTML
' report with BuildHtmlReport, or a report from template text with BuildReport. It can offer to
' refresh the grid on the clicked value, or fill the shared AppState chart arrays and open
' FormTabCharts as a modal dialog. In mode 4 it can export a text file built from SQL commands and
' queries. State passes between these paths through AppState fields such as ekz, ChartValues,
' ChartVarNames, ChartVarCount, ProbePath and ProbeLength, and through _labels(8).
Option Strict Off
Option Explicit On
Imports System.Windows.Forms
Imports System.IO
Imports System.Data


Partial Friend NotInheritable Class MainForm10
    Inherits System.Windows.Forms.Form

#Region "dichiarazioni"
#End Region

    ''' <summary>
    ''' The guards are ordered so the first match wins, and almost every branch ends with Exit Sub.
    ''' A template-mode click that passes every template test falls through to the generic chart
    ''' block further down.
    ''' </summary>
    Private Sub HandleCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles RecordsGrid.CellClick
        Dim by, idc, stringa, rowh As String, hh, riga As Integer
        Dim integ As Boolean

        ' Mode 4 ignores grids whose third column name starts with the given prefix; this check
        ' runs even for header clicks.
        If AppState.CurrentMode = 4 Then
            If Strings.Left(RecordsGrid.Columns(2).Name, 5) = StringTable2.awk(858469157) Then Exit Sub
        End If
        ' The Columns.Count > 5 test sits in the outer If so that Columns(4) is only read inside
        ' the nested If, when enough columns exist. VB's And evaluates both sides, so the two
        ' tests could not share one condition.
        If AppState.CurrentMode = 4 And RecordsGrid.Columns.Count > 5 Then
            If Strings.Left(RecordsGrid.Columns(4).Name, 4) = StringTable2.awk(858456531) Then Exit Sub
        End If

        ' A RowIndex of -1 means the column header row, so the whole body is skipped for header
        ' clicks.
        If e.RowIndex < 0 Then
            'verifica necessaria per evitare che qualcuno clicchi sopra o sotto i bordi
        Else

            ' Cell selection is the default here; only the report branches below switch to
            ' full-row selection.
            RecordsGrid.SelectionMode = DataGridViewSelectionMode.CellSelect

            If AppState.CurrentMode = 3 Then                 'modalita template
                integ = False
                ' Under Option Strict Off the cell's Object value is converted to a string for
                ' TryParse. Str adds a leading space for non-negative numbers, for example Str(42)
                ' gives " 42", so the marker test runs on that padded form.
                If Integer.TryParse(RecordsGrid.Rows(e.RowIndex).Cells(1).Value, Nothing) Then
                    stringa = Str(RecordsGrid.Rows(e.RowIndex).Cells(1).Value)
                    If stringa.Contains(StringTable2.awk(858393109)) Then
                        Exit Sub
                    End If
                End If
            End If
            If AppState.CurrentMode = 1 Then                 'modalita meta
                ' Meta mode: the row's first two cells feed BuildHtmlReport, but a third-cell
                ' value above 1000 only shows a message. For example 1500 is refused and 1000 is
                ' accepted.
                If Strings.Left(RecordsGrid.Columns(2).Name, 3) = StringTable2.awk(858469169) Then
                    RecordsGrid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                    by = RecordsGrid.Rows(e.RowIndex).Cells(0).Value
                    idc = RecordsGrid.Rows(e.RowIndex).Cells(1).Value
                    rowh = Str(RecordsGrid.Rows(e.RowIndex).Cells(2).Value)
                    ' hh is an Integer filled from the cell Object by implicit conversion under
                    ' Option Strict Off.
                    hh = RecordsGrid.Rows(e.RowIndex).Cells(2).Value
                    If hh > 1000 Then
                        MsgBox(StringTable2.awk(858469183) + rowh + StringTable2.awk(858469356))
                        Exit Sub
                    End If
                    BuildHtmlReport(by, idc)
                    Exit Sub
                End If
            End If

            If AppState.CurrentMode = 3 Then                 'modalita template
                ' Template mode ladder: each ElseIf is tried in order and every branch but the
                ' final Else ends the handler.
                If Strings.Left(RecordsGrid.Columns(0).Name, 3) = StringTable2.awk(858469284) Then
                    ' With TemplateClickMode other than 0 the click does nothing, but the handler
                    ' still exits here.
                    If AppState.TemplateClickMode = 0 Then
                        RecordsGrid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                        by = RecordsGrid.Rows(e.RowIndex).Cells(0).Value
                        idc = RecordsGrid.Rows(e.RowIndex).Cells(1).Value
                        rowh = Str(RecordsGrid.Rows(e.RowIndex).Cells(2).Value)
                        BuildHtmlReport(by, idc)
                    End If
                    Exit Sub

                ElseIf Strings.Left(RecordsGrid.Columns(2).Name, 3) = StringTable2.awk(858469298) Then
                    Exit Sub
                ElseIf e.ColumnIndex < 0 Then
                    RecordsGrid.Rows(e.RowIndex).Selected = True
                    Exit Sub
                ElseIf Strings.Left(RecordsGrid.Columns(e.ColumnIndex).Name, 3) = StringTable2.awk(858469304) Then
                    Exit Sub
                ElseIf Strings.Left(RecordsGrid.Columns(3).Name, 5) = StringTable2.awk(858469254) Then
                    Exit Sub
                ElseIf Strings.Left(RecordsGrid.Columns(RecordsGrid.Columns.Count - 1).Name, 4) = StringTable2.awk(858456531) Then
                    If Strings.Left(RecordsGrid.Columns(RecordsGrid.Columns.Count - 3).Name, 3) = StringTable2.awk(858469266) Then
                        Dim TestoTemplate As String = RecordsGrid.Rows(e.RowIndex).Cells(RecordsGrid.Columns.Count - 3).Value.ToString
                        BuildReport(TestoTemplate)
                    End If
                    Exit Sub
                ElseIf Strings.Left(RecordsGrid.Columns(0).Name, 4) = StringTable2.awk(858469272) Or Strings.Left(RecordsGrid.Columns(0).Name, 4) = StringTable2.awk(858468967) Then
                    Exit Sub
                ElseIf e.RowIndex < 0 Then
                    Exit Sub
                Else
                    Dim testo0, FF0 As String
                    Dim resp As Short
                    ' The marker test reads row index 2, column 1 whatever row was clicked, so the
                    ' grid must hold at least three rows for this branch.
                    testo0 = RecordsGrid.Rows(2).Cells(1).Value
                    If IsDBNull(RecordsGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then Exit Sub
                    If testo0.Contains(StringTable2.awk(858393101)) Or testo0.Contains(StringTable2.awk(858393109)) Then
                        FF0 = RecordsGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                        ' The clicked value is kept in _labels(8) and passed to
                        ' RefreshGridAndSelect only when the user answers Yes.
                        _labels(8) = FF0
                        resp = MsgBox(AppState.Messages(499) & StringTable2.awk(858468978) & UCase(FF0) & StringTable2.awk(858468985) & AppState.Messages(1582), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                        If resp = MsgBoxResult.Yes Then
                            RefreshGridAndSelect(_labels(8))
                        End If
                        Exit Sub
                    End If
                End If
            End If

            ' Mode 5 charting applies only when the filter text equals the composed message. A
            ' click in the first column (col 0) or on the row header (col -1) charts that row.
            If AppState.CurrentMode = 5 And FilterComboBox.Text = AppState.Messages(672) + StringTable2.awk(858426048) + AppState.Messages(1427) Then
                AppState.WordsPerBase = True
                riga = e.RowIndex
                If riga < 0 Then Exit Sub
                Dim col As Integer = e.ColumnIndex
                If col < 1 Then
                    Dim m1 As String
                    m1 = RecordsGrid.Rows(e.RowIndex).Cells(0).Value
                    AppState.ekz(7) = m1
                    AppState.ekz(12) = StringTable2.awk(858400443)
                    AppState.ChartVarCount = 0
                    ' ReDim makes arrays with indices 0 to ColumnCount. Slot 0 stays unused and
                    ' slots 1 to ColumnCount-1 are filled. For example, 5 columns give names and
                    ' values in slots 1 to 4 and a ChartVarCount of 4.
                    ReDim AppState.ChartValues(RecordsGrid.ColumnCount)
                    ReDim AppState.ChartVarNames(RecordsGrid.ColumnCount)
                    For _rowIndex = 1 To RecordsGrid.ColumnCount - 1
                        AppState.ChartVarNames(_rowIndex) = RecordsGrid.Columns(_rowIndex).Name
                        AppState.ChartVarCount += 1
                    Next
                    For _columnIndex = 1 To RecordsGrid.ColumnCount - 1
                        AppState.ChartValues(_columnIndex) = Str(RecordsGrid.Rows(e.RowIndex).Cells(_columnIndex).Value)
                    Next
                    ' The counts and arrays must be set before ShowDialog. Since the dialog is
                    ' modal, the clearing loop after it runs only once the chart form closes.
                    AppState.PointCount = AppState.ChartVarCount
                    Dim FormGraf As New FormTabCharts
                    FormGraf.ShowDialog()
                    ' Empties the filled slots and resets the count so that a later chart starts
                    ' with no leftover values.
                    For _rowIndex = 1 To AppState.ChartVarCount
                        AppState.ChartVarNames(_rowIndex) = String.Empty
                        AppState.ChartValues(_rowIndex) = String.Empty
                    Next
                    AppState.ChartVarCount = 0
                End If
            ElseIf AppState.ExecutingWebPage Then
                Exit Sub
            Else
                ' This generic path also receives template-mode clicks that fell through. The
                ' third cell is read as text, so the grid needs at least three columns.
                Dim dd As String = Str(RecordsGrid.Rows(e.RowIndex).Cells(2).Value)

                If dd.Contains(StringTable2.awk(858393109)) Then Exit Sub
                If e.RowIndex < 0 Then Exit Sub
                ' Mode 5 with any filter except message 1013: the trimmed first cell must be
                ' non-empty, though ekz(7) then receives the untrimmed value. ekz(12) is chosen by
                ' whether the filter text equals one specific entry.
                If AppState.CurrentMode = 5 And FilterComboBox.Text <> AppState.Messages(1013) Then
                    AppState.ekz(7) = Trim(RecordsGrid.Rows(e.RowIndex).Cells(0).Value)
                    If AppState.ekz(7) = String.Empty Then Exit Sub
                    Dim mb As String

                    mb = RecordsGrid.Rows(e.RowIndex).Cells(0).Value
                    AppState.ekz(7) = mb
                    If FilterComboBox.Text = StringTable2.awk(858426093) Then
                        AppState.ekz(12) = StringTable2.awk(858424489)
                    Else
                        AppState.ekz(12) = StringTable2.awk(858400443)
                    End If
                    ' Clears the second chart title, then fills the arrays exactly as the branch
                    ' above does.
                    AppState.ChartTitles(2) = String.Empty
                    AppState.ChartVarCount = 0
                    ReDim AppState.ChartValues(RecordsGrid.ColumnCount)
                    ReDim AppState.ChartVarNames(RecordsGrid.ColumnCount)
                    For _rowIndex = 1 To RecordsGrid.ColumnCount - 1
                        AppState.ChartVarNames(_rowIndex) = RecordsGrid.Columns(_rowIndex).Name
                        AppState.ChartVarCount += 1
                    Next
                    For _columnIndex = 1 To RecordsGrid.ColumnCount - 1
                        AppState.ChartValues(_columnIndex) = Str(RecordsGrid.Rows(e.RowIndex).Cells(_columnIndex).Value)
                    Next
                    AppState.PointCount = AppState.ChartVarCount
                    Dim FormGraf As New FormTabCharts
                    FormGraf.ShowDialog()
                    For _rowIndex = 1 To AppState.ChartVarCount
                        AppState.ChartVarNames(_rowIndex) = String.Empty
                        AppState.ChartValues(_rowIndex) = String.Empty
                    Next
                    AppState.ChartVarCount = 0
                End If
            End If

            Dim hh1, ctl As String, g As Integer
            Dim txt, nomefile As String, t, v As Long
            Dim gal, corpa As Short, ctx As String
            Dim risp As Object
            Dim DTab1, DTab2 As DataTable
            Dim elen, elenvar As String
            Dim conta, conta1, riga00, cont1, gh As Long
            Dim NORMALIZZAZIONE As Short
            ' Convert mode has two paths, chosen by whether SourceCombo shows the uppercased
            ' message 578.
            If AppState.CurrentMode = 4 Then                              'if is in convert mode
                If Not SourceCombo.Text = UCase(AppState.Messages(578)) Then
                    ' The first column holds row names and column -1 is the row header, so neither
                    ' is a valid target. A zero in the clicked cell also ends the handler.
                    If e.ColumnIndex < 1 Then
                        MsgBox(StringTable2.awk(858468913), MsgBoxStyle.OkOnly)
                        Exit Sub
                    End If
                    g = RecordsGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                    If g = 0 Then Exit Sub
                    NORMALIZZAZIONE = 0
                    ' The flag is set when AreValuesMixed returns True for the given key; it later
                    ' adds an extra leading term to each written list.
                    If AppState.AreValuesMixed(StringTable2.awk(858468364)) Then
                        NORMALIZZAZIONE = 1
                    End If
                    ' ekz(4) takes the row name and ekz(3) the column name. Both appear uppercased
                    ' in the confirmation and in the suggested file name.
                    AppState.ekz(4) = Trim(RecordsGrid.Rows(e.RowIndex).Cells(0).Value)
                    AppState.ekz(3) = RecordsGrid.Columns(e.ColumnIndex).Name
                    hh1 = UCase(AppState.ekz(3))
                    risp = MsgBox(AppState.Messages(1207) + StringTable2.awk(858391109) + AppState.Messages(507) + StringTable2.awk(858468877) + UCase(AppState.ekz(4)) + StringTable2.awk(858468889) + AppState.Messages(1254) + StringTable2.awk(858468877) + hh1 + StringTable2.awk(858468889) + AppState.Messages(969), MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                    If risp = MsgBoxResult.Yes Then
                        nomefile = UCase(AppState.ekz(4)) + StringTable2.awk(858392686) + hh1 + StringTable2.awk(858471576)
                        Dim Salva As New System.Windows.Forms.SaveFileDialog()
                        Salva.FileName = (nomefile)
                        Salva.Filter = StringTable2.awk(858468505)
                        Salva.Title = StringTable2.awk(858469232)
                        Salva.InitialDirectory = AppState.DefaultExportFolder
                        ' In VB, Not binds looser than =, so this exits when the dialog result is
                        ' not OK or when the chosen name is empty. Both exits come before the wait
                        ' cursor is set.
                        If Not Salva.ShowDialog() = Windows.Forms.DialogResult.OK Or Salva.FileName = String.Empty Then Exit Sub
                        Cursor.Current = Cursors.WaitCursor
                        ctl = UCase(Trim(hh1))
                        AppState.RunCommand(StringTable2.awk(858469092))
                        AppState.RunCommand(StringTable2.awk(858433730))
                        ' The prefix of the first SQL statement depends on whether ekz(1) is
                        ' empty.
                        If AppState.ekz(1) = String.Empty Then
                            AppState.ProbePath = StringTable2.awk(858469104) + AppState.ekz(4) + StringTable2.awk(858469727)
                        Else
                            AppState.ProbePath = StringTable2.awk(858469876) + AppState.ekz(4) + StringTable2.awk(858469727)
                        End If
                        AppState.ExecuteSql(AppState.ProbePath)
                        ctx = AppState.ekz(4)
                        AppState.RunCommand(StringTable2.awk(858469402))
                        AppState.ProbePath = StringTable2.awk(858469605) + ctl + StringTable2.awk(858470157)
                        AppState.ExecuteSql(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.awk(858470389)
                        AppState.ExecuteSql(AppState.ProbePath)
                        AppState.RunCommand(StringTable2.awk(858469402))
                        AppState.ProbePath = StringTable2.awk(858471548) + AppState.ekz(4) + StringTable2.awk(858471587)
                        ' DTab1 and DTab2 hold lists for the row name and for the column name;
                        ' their row counts bound the two marking loops.
                        DTab1 = AppState.QueryTable(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.awk(858471548) + hh1 + StringTable2.awk(858471587)
                        DTab2 = AppState.QueryTable(AppState.ProbePath)
                        conta = DTab1.Rows.Count
                        conta1 = DTab2.Rows.Count
                        txt = Salva.FileName()
                        ' PrepareOutputFile runs before the writer opens in append mode (True), so
                        ' the writer adds to whatever that call leaves at the path. Using closes
                        ' the file even if a later step throws.
                        AppState.PrepareOutputFile(txt)
                        Using wx As StreamWriter = New StreamWriter(Salva.FileName, True)
                            wx.WriteLine(StringTable2.awk(858472292))
                            wx.WriteLine(StringTable2.awk(858472060) + nomefile + StringTable2.awk(858469192))
                            wx.WriteLine(String.Empty)
                            wx.WriteLine(String.Empty)
                            wx.WriteLine(StringTable2.awk(858471939) + CStr(Today) + StringTable2.awk(858417031) + CStr(TimeOfDay))
                            wx.WriteLine(StringTable2.awk(858472173))
                            wx.WriteLine(StringTable2.awk(858472184) + UCase(AppState.ekz(4)) + StringTable2.awk(858468705) + UCase(hh1) + StringTable2.awk(858468721))
                            wx.WriteLine(StringTable2.awk(858472173))
                            wx.WriteLine(StringTable2.awk(858472173))
                            wx.WriteLine(New String("-", 80))
                            wx.WriteLine(StringTable2.awk(858472173))
                            AppState.ProbePath = StringTable2.awk(858469981)
                            ' Each DTab01 row produces one block in the file: an optional list
                            ' line, then the marked-up text.
                            Dim DTab01 As DataTable = AppState.QueryTable(AppState.ProbePath)
                            elen = String.Empty
                            cont1 = DTab01.Rows.Count
                            For _columnIndex = 0 To cont1 - 1
                                Dim tt As String = DTab01.Rows(_columnIndex)(StringTable2.awk(858468806))
                                wx.WriteLine(StringTable2.awk(858472173))
                                For ReplaceIndex = 0 To conta - 1
                                    ' Both the haystack and the search value carry the same
                                    ' delimiter on each side, so only delimited occurrences match.
                                    ' The shared leading delimiter makes the returned position
                                    ' equal the token's start in tt. Only the first occurrence of
                                    ' each value is found.
                                    gal = InStr(1, StringTable2.awk(858397869) + UCase(tt) + StringTable2.awk(858397869), StringTable2.awk(858397869) & Microsoft.VisualBasic.CompilerServices.NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.awk(858401983), New Object() {DTab1.Rows(ReplaceIndex)(0)}, Nothing, Nothing, Nothing) & StringTable2.awk(858397869))
                                    If gal > 0 Then
                                        ' Rebuilds tt with markers around the match. For example,
                                        ' a match at position 5 keeps Left(tt,4), then adds the
                                        ' open marker, the matched span and the close marker, then
                                        ' the rest. Later values search this already-marked text.
                                        tt = Strings.Left(tt, gal - 1) + StringTable2.awk(858468817) + Mid(tt, gal, Len(DTab1.Rows(ReplaceIndex)(0))) + StringTable2.awk(858468785) + Mid(tt, gal + Len(DTab1.Rows(ReplaceIndex)(0)))
                                    End If
                                Next
                                For gh = 0 To conta1 - 1
                                    ' Second pass, using the same markers, for the values listed
                                    ' for the column name.
                                    corpa = InStr(1, StringTable2.awk(858397869) + UCase(tt) + StringTable2.awk(858397869), StringTable2.awk(858397869) & Microsoft.VisualBasic.CompilerServices.NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.awk(858401983), New Object() {DTab2.Rows(gh)(0)}, Nothing, Nothing, Nothing) & StringTable2.awk(858397869))
                                    If corpa > 0 Then
                                        tt = Strings.Left(tt, corpa - 1) + StringTable2.awk(858468817) + Mid(tt, corpa, Len(DTab2.Rows(gh)(0))) + StringTable2.awk(858468785) + Mid(tt, corpa + Len(DTab2.Rows(gh)(0)))
                                    End If
                                Next
                                AppState.FixBrackets(tt)
                                elenvar = tt
                                ' riga00 keys the DTab02 query. The list line is written only when
                                ' CountRows reports more than one row.
                                riga00 = DTab01.Rows(_columnIndex)(StringTable2.awk(858468743))
                                AppState.ProbePath = StringTable2.awk(858468748) & riga00 & String.Empty
                                Dim DTab02 As DataTable = AppState.QueryTable(AppState.ProbePath)
                                AppState.ProbePath = StringTable2.awk(858470019)
                                AppState.ProbeLength = 0
                                AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                                t = AppState.ProbeLength
                                If t > 1 Then
                                    elen = Nothing
                                    elen = StringTable2.awk(858468391)
                                    If NORMALIZZAZIONE = 1 Then
                                        ' With the flag set, the row key is written as the first
                                        ' term, ahead of the values from DTab02.
                                        elen = elen + StringTable2.awk(858468376) + Trim(riga00) + StringTable2.awk(858468556)
                                    End If
                                    For v = 0 To DTab02.Rows.Count - 1
                                        elen = elen + StringTable2.awk(858468575) + Trim(DTab02.Rows(v)(StringTable2.awk(858444171))) + StringTable2.awk(858468556)
                                    Next
                                    wx.WriteLine(elen)
                                End If
                                wx.WriteLine(StringTable2.awk(858472173))
                                wx.WriteLine(elenvar)
                                wx.WriteLine(StringTable2.awk(858472173))
                            Next
                            wx.WriteLine(StringTable2.awk(858472173))
                            ' The same two commands that ran before the queries are repeated once
                            ' all blocks are written.
                            AppState.RunCommand(StringTable2.awk(858469092))
                            AppState.RunCommand(StringTable2.awk(858433730))
                        End Using
                        ' The cursor is reset only on this completed path.
                        Cursor.Current = Cursors.Default
                        Exit Sub
                    Else
                        Exit Sub
                    End If
                Else
                    ' Other-source path: a grid whose first header matches the given entry is
                    ' refused with the same message used for a first-column click.
                    ctx = RecordsGrid.Columns(0).HeaderText.ToString
                    If ctx = StringTable2.awk(858474859) Then
                        MsgBox(StringTable2.awk(858468913), MsgBoxStyle.OkOnly)
                        Exit Sub
                    End If
                    AppState.ekz(4) = Trim(RecordsGrid.Rows(e.RowIndex).Cells(0).Value)     'name of text
                    If AppState.ekz(4) = String.Empty Then
                        Exit Sub
                    Else
                        ' CountMatches must find at least one match for the clicked name,
                        ' otherwise a message names it and nothing opens.
                        AppState.ProbePath = StringTable2.awk(858474868) + AppState.ekz(4) + StringTable2.awk(858474823) + AppState.ekz(4) + StringTable2.awk(858474795)
                        AppState.ProbeLength = 0
                        AppState.CountMatches(AppState.ProbePath, AppState.ProbeLength)
                        If AppState.ProbeLength < 1 Then
                            MsgBox(StringTable2.awk(858474804) + UCase(AppState.ekz(4)) + StringTable2.awk(858463844), MsgBoxStyle.OkOnly)
                            Exit Sub
                        End If
                    End If
                    ' elr(28) and ekz(12) are set before the modal FormTabCharts is opened for
                    ' this name.
                    AppState.elr(28) = 3

                    AppState.ekz(12) = StringTable2.awk(858474778)
                    Dim FormGraf2 As New FormTabCharts
                    FormGraf2.ShowDialog()
                End If
            End If
        End If
    End Sub

End Class
