' Handles the context menus for EntryGrid and RecordsGrid and builds the tables that RecordsGrid
' shows. Each query is built by first writing its text into AppState.ProbePath and then calling
' AppState.DocumentsTable, CountRows or SumWords, so the order "set ProbePath, then call" must be
' kept. Menu handlers find the chosen action by comparing the clicked item's text with
' AppState.Messages entries, then pass values to InputDialog through the AppState.ekz slots, or
' hand the grid to AppState's merge and paste helpers. After a modal dialog closes,
' AppState.ReadMode is read to decide what runs next.
Partial Friend NotInheritable Class MainForm10
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' In mode 3 only the primary chart's popup can open; otherwise, when both charts are visible,
  ''' the secondary chart's popup opens after the primary's and its result replaces ContextMenuItem.
  ''' </summary>
  Private Sub ShowContextMenu(ByVal e As Object, ByVal as1 As System.EventArgs) Handles MoveUpButton.Click, ResetButton.Click
    Dim row_number As Integer
    Dim ContextMenuItem As Integer
    Select Case AppState.AnalysisMode
      Case 3
        If PrimaryChart.Visible = True Then
          row_number = PrimaryChart.PeFunction.Dialog.PopupMenu(1, 1)
        End If
      Case Else
        If PrimaryChart.Visible = True Then
          ContextMenuItem = PrimaryChart.PeFunction.Dialog.PopupMenu(1, 1)
        End If
        If GetSecondaryChart.Visible = True Then
          ContextMenuItem = GetSecondaryChart.PeFunction.Dialog.PopupMenu(1, 1)
        End If

    End Select

  End Sub

  Private Sub OnGridMenuItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ToolsContextMenu.ItemClicked
    Dim orow_number As Short = CShort(EntryGrid.CurrentCell.RowIndex)
    Dim ItemInContextMenu As String = e.ClickedItem.ToString
    ' Reads the current cell and current row, so EntryGrid must have a current cell when the menu
    ' is used.
    Dim CELL_CONTENT As String = EntryGrid.CurrentRow.Cells(0).Value


    ' Hides the menu before any modal dialog below can open over it.
    ToolsContextMenu.Hide()

    ' Menu captions must equal these Messages entries exactly; a clicked item matching none of
    ' them does nothing.
    Select Case ItemInContextMenu


      Case AppState.Messages(1742)
        If ToolsContextMenu.Items(0).Text = AppState.Messages(1718) & StringTable2.GetString(858424601) Then
          MsgBox(AppState.Messages(1739), MsgBoxStyle.OkOnly)
          Return

        ElseIf AppState.ekz(2) = StringTable2.GetString(858392959) Then
          MsgBox(StringTable2.GetString(858460141), MsgBoxStyle.OkOnly)
          Return
        Else
          ' The first cell of the current row goes into ekz(12), the shared slot that every later
          ' step copies from.
          AppState.ekz(12) = EntryGrid.CurrentRow.Cells(0).Value.ToString
          ' The mode 4 branch runs only when ViewMode is not 1; `And` evaluates both sides, which
          ' is harmless here because neither side has side effects.
          If AppState.AnalysisMode = 4 And Not (AppState.ViewMode = 1) Then

            AppState.ekz(8) = StringTable2.GetString(858444829)
            AppState.ekz(10) = AppState.ekz(12)

            ' An empty entry returns here before the cleanup below, so ekz(8) and (10)
            ' stay set.
            If AppState.ekz(10) = String.Empty Then Return

            Dim ssl As New InputDialog
            ' ShowDialog blocks, and the outcome is then read from AppState.ReadMode rather than
            ' from a DialogResult.
            ssl.ShowDialog()


            ' EntryGrid is reloaded only when the dialog left ReadMode at 622.
            If AppState.ReadMode = 622 Then

              AppState.ProbePath = StringTable2.GetString(858445033)
              Dim ctdocuments As DataTable = AppState.DocumentsTable(AppState.ProbePath)

              ' The grid is unbound before Rows.Clear, because DataGridView does not allow
              ' Rows.Clear on a data-bound grid.
              EntryGrid.DataSource = Nothing
              EntryGrid.Rows.Clear()
              EntryGrid.DataSource = ctdocuments

              ' Widths are 75% and 20% of the grid width; for a grid 400 pixels wide that gives
              ' 300 and 80.
              EntryGrid.Columns(0).Width = EntryGrid.Width * 75 / 100
              EntryGrid.Columns(1).Width = EntryGrid.Width * 20 / 100

              EntryGrid.Columns(0).ReadOnly = True
              EntryGrid.Columns(1).ReadOnly = True
              EntryGrid.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
              EntryGrid.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
              EntryGrid.Cursor = System.Windows.Forms.Cursors.Hand

              ' A DocumentCounter of 98 sends the entry to LoadChart2 through ekz(6); any other
              ' value re-runs HandleActionClick2 as if CategoryCombo had raised it.
              If AppState.DocumentCounter = 98 Then
                AppState.ekz(6) = AppState.ekz(12)
                LoadChart2()
              Else
                HandleActionClick2(CategoryCombo, New System.EventArgs)
              End If

            End If


            ' This cleanup runs whether or not the grid was reloaded.
            AppState.ekz(10) = String.Empty
            ' The entry moves into ekz(6) before ekz(12) is cleared.
            AppState.ekz(6) = AppState.ekz(12)
            AppState.ekz(12) = String.Empty
            AppState.ekz(11) = String.Empty
            AppState.ekz(8) = String.Empty
          Else
            ' ekz(11) is set before the dialog and cleared after it.
            If AppState.ekz(1) = StringTable2.GetString(858425651) Or AppState.ekz(1) = StringTable2.GetString(858431215) Then
              ' ekz(11) takes one of two strings, chosen by whether ekz(1) matches either of the
              ' two listed values.
              AppState.ekz(11) = StringTable2.GetString(858460071)
            Else
              AppState.ekz(11) = StringTable2.GetString(858460085)
            End If
            Dim uIn As New InputDialog
            uIn.ShowDialog()
            AppState.ekz(12) = String.Empty
            AppState.ekz(11) = String.Empty
          End If
        End If
      Case AppState.Messages(1737)
        ' Merge on EntryGrid uses its own argument string; the paste argument is the same one
        ' RecordsGrid uses.
        Dim mergeArgument As String = StringTable2.GetString(858451948)
        Dim dg01 As DataGridView = EntryGrid
        AppState.MergeWithNewColumn(dg01, mergeArgument)

      Case AppState.Messages(1736)
        Dim pasteArgument As String = StringTable2.GetString(858418190)
        Dim dgView As DataGridView = EntryGrid
        AppState.PasteContentsOnDataGridView(dgView, pasteArgument)

      Case Else
    End Select


  End Sub

  ''' <summary>
  ''' Offers the same merge and paste actions for RecordsGrid, with a different merge argument
  ''' string.
  ''' </summary>
  Private Sub OnExportMenuItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles RowContextMenu2.ItemClicked
    Dim ItemInContextMenu As String = e.ClickedItem.ToString

    ToolsContextMenu.Hide()

    Select Case ItemInContextMenu
      Case AppState.Messages(1737)
        Dim mergeArgument As String = StringTable2.GetString(858412929)
        Dim dg11 As DataGridView = RecordsGrid
        AppState.MergeWithNewColumn(dg11, mergeArgument)

      Case AppState.Messages(1736)
        Dim pasteArgument As String = StringTable2.GetString(858418190)
        Dim dgView As DataGridView = RecordsGrid
        AppState.PasteContentsOnDataGridView(dgView, pasteArgument)

    End Select

  End Sub

  ''' <summary>
  ''' Shows a MainForm2 options dialog, then builds one row per counted item from per-item queries
  ''' and binds the result to RecordsGrid.
  ''' </summary>
  Private Sub RunReportQuery()

    Dim SDcondition As String
    Dim DocsCount As Integer

    Dim dv As New MainForm2
    dv.Text = StringTable2.GetString(858460043)
    dv.HeaderLabel.Visible = False
    dv.MessageLabel.Text = AppState.Messages(932)
    dv.MessageLabel.Visible = True
    dv.InfoLabel.Visible = False
    dv.FirstOption.Visible = False
    dv.SecondOption.Text = UCase(AppState.Messages(443))
    dv.ThirdOption.Text = AppState.Messages(1255)
    dv.FirstOption.Visible = False
    dv.SecondOption.Visible = True
    dv.ThirdOption.Visible = True
    dv.ProgressIndicator.Visible = True
    dv.ProgressIndicator.Visible = False
    dv.OkButton.Visible = True
    dv.ProgressIndicator.Visible = False
    ' ReadMode is set to 561 before the dialog opens; a value of 3 after it closes ends the method
    ' with both grids left unchanged.
    AppState.ReadMode = 561

    dv.ShowDialog()

    If AppState.ReadMode = 3 Then
      dv.Close()
      Return

    Else

      dv.Close()
      AppState.ReadMode = 0
      Cursor.Current = Cursors.WaitCursor

      ' DocumentCounter is consumed here and reset to 0; a counter of 5 gives DocsCount 4 and
      ' StrDocRow 5.
      DocsCount = AppState.DocumentCounter - 1
      AppState.DocumentCounter = 0

      ' Str puts a leading space before non-negative numbers, which is why every use below is
      ' wrapped in Trim.
      Dim StrDocsCount As String = Str(DocsCount)
      Dim StrDocRow As String = Str(DocsCount + 1)

      AppState.ProbePath = StringTable2.GetString(858459766) & Trim(StrDocsCount) & StringTable2.GetString(858459720) & Trim(StrDocRow) & StringTable2.GetString(858459737) & Trim(StrDocsCount) & StringTable2.GetString(858459720) & Trim(StrDocRow) & String.Empty


      Dim sDocumentMetadata As DataTable = AppState.DocumentsTable(AppState.ProbePath)

      Dim wordsInDoc As Integer = 0
      ' The loop below runs wordsInDoc times using the value it holds after this call; if it stays
      ' 0, FrmDocs gets no rows.
      AppState.CountRows(AppState.ProbePath, wordsInDoc)

      ' DocsCount is raised by one only to name the Context column and is lowered again further
      ' down for the per-item queries; with a counter of 5, the heading uses 5 and the queries use
      ' 4.
      DocsCount = DocsCount + 1
      StrDocsCount = Str(DocsCount)
      StrDocRow = Str(DocsCount + 1)

      Dim Context As String = StringTable2.GetString(858459655) + Trim(StrDocsCount)
      Dim Related As String = StringTable2.GetString(858459668)

      Dim FrmDocs As New DataTable
      FrmDocs.Columns.Add(Context)
      FrmDocs.Columns.Add(Related)
      ' Only the third column gets an explicit type, resolved with Type.GetType; the other three
      ' columns are untyped.
      FrmDocs.Columns.Add(StringTable2.GetString(858459883), Type.GetType(StringTable2.GetString(858415280)))
      FrmDocs.Columns.Add(StringTable2.GetString(858417954))

      DocsCount = DocsCount - 1
      StrDocsCount = Str(DocsCount)
      Dim newC As String

      For ReplaceIndex = 0 To wordsInDoc - 1

        Dim nRow As DataRow = FrmDocs.NewRow()
        ' Numbers are one-based, and only 1 to 9 get the prefix string; ReplaceIndex 0 gives
        ' prefix plus "1", while ReplaceIndex 9 gives "10" with no prefix.
        If ReplaceIndex < 9 Then
          newC = StringTable2.GetString(858418117) & Format(Trim(Str(ReplaceIndex + 1)), String.Empty)
        Else
          newC = Format(Trim(Str(ReplaceIndex + 1)), String.Empty)
        End If
        nRow(Context) = StringTable2.GetString(858459893) + newC

        ' Applies the same prefix rule to column 1 of the metadata row, plus one, so
        ' sDocumentMetadata must have at least wordsInDoc rows.
        If sDocumentMetadata.Rows(ReplaceIndex).Item(1) < 9 Then
          newC = StringTable2.GetString(858418117) & Format(Trim(CStr(sDocumentMetadata.Rows(ReplaceIndex).Item(1) + 1)), String.Empty)
        Else
          newC = Format(Trim(Str(sDocumentMetadata.Rows(ReplaceIndex).Item(1) + 1)), String.Empty)
        End If

        nRow(Related) = StringTable2.GetString(858459893) + newC

        ' The per-item query uses the zero-based ReplaceIndex; CStr adds no leading space, unlike
        ' Str.
        AppState.ProbePath = StringTable2.GetString(858459766) & Trim(StrDocsCount) & StringTable2.GetString(858459844) & Trim(StrDocsCount) & StringTable2.GetString(858431201) & CStr(ReplaceIndex) & StringTable2.GetString(858459836)

        Dim qtab As DataTable = AppState.DocumentsTable(AppState.ProbePath)

        SDcondition = Str(ReplaceIndex)
        nRow(StringTable2.GetString(858459883)) = qtab.Rows.Count

        For _rowIndex = 0 To qtab.Rows.Count - 1
          ' Each query row appends its uppercased column 1, a separator, its trimmed column 2 and
          ' a terminator string to the fourth column.
          nRow(StringTable2.GetString(858417954)) += UCase(qtab.Rows(_rowIndex).Item(1)) & StringTable2.GetString(858410043) & Trim(Str(qtab.Rows(_rowIndex).Item(2))) & StringTable2.GetString(858417657)
        Next



        FrmDocs.Rows.Add(nRow)

      Next


      RecordsGrid.DataSource = Nothing
      RecordsGrid.Rows.Clear()
      RecordsGrid.DataSource = FrmDocs

      RecordsGrid.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

      ' The wide fourth column holds the concatenated text built in the loop above.
      RecordsGrid.Columns(3).Width = 3000
      RecordsGrid.Refresh()
      PrimaryChart.Visible = False
      SpacerPanel.Visible = True

      Cursor.Current = Cursors.Default

    End If
  End Sub

  ''' <summary>
  ''' Loads a table, adds a share column, renumbers the headers, highlights the rows where groups
  ''' start, and selects the row matching searchword if one is given.
  ''' </summary>
  Private Sub RefreshGridAndSelect(ByRef searchword As String)
    Dim keyColumn As Short
    Dim newcolumns, newtotals As String
    Dim nRowIndex As Long
    Dim headerNumber As Integer

    AppState.ResetWordsTable = False
    AppState.ProbePath = StringTable2.GetString(858456420)
    Dim wordsTable As DataTable = AppState.DocumentsTable(AppState.ProbePath)
    ' With 8 columns in wordsTable, NDocsCount is 5 and the inclusive loop appends six pieces,
    ' numbered 0 to 5.
    Dim NDocsCount As Short = wordsTable.Columns.Count - 3

    Dim searchrecords As String = String.Empty
    For _rowIndex = 0 To NDocsCount
      searchrecords = searchrecords & StringTable2.GetString(858459893) & Trim(Str(_rowIndex)) & StringTable2.GetString(858397344)
    Next

    ' Cuts two characters off the end of the joined list, after the last appended separator.
    searchrecords = Strings.Left(searchrecords, Len(searchrecords) - 2)

    AppState.ProbePath = StringTable2.GetString(858456401) & searchrecords & StringTable2.GetString(858456328)
    Dim clink As DataTable = AppState.DocumentsTable(AppState.ProbePath)


    AppState.ProbePath = StringTable2.GetString(858456349)

    Dim wordsInDoc As Double = 0
    ' The total returned by SumWords is the divisor for the share column filled in below.
    AppState.SumWords(AppState.ProbePath, wordsInDoc)


    clink.Columns.Add(StringTable2.GetString(858456531))

    For _rowIndex = 0 To clink.Rows.Count - 1
      clink.Rows(_rowIndex).Item(StringTable2.GetString(858444171)) = UCase(clink.Rows(_rowIndex).Item(StringTable2.GetString(858444171)))
      clink.Rows(_rowIndex).Item(StringTable2.GetString(858456531)) = Format(clink.Rows(_rowIndex).Item(StringTable2.GetString(858456542)) / wordsInDoc, StringTable2.GetString(858392567))
      ' Adds one to every column except the last three, which are the two trailing original
      ' columns and the new share column.
      For _columnIndex = 0 To clink.Columns.Count - 4
        clink.Rows(_rowIndex).Item(_columnIndex) = clink.Rows(_rowIndex).Item(_columnIndex) + 1
      Next
    Next

    RecordsGrid.DataSource = Nothing
    RecordsGrid.Rows.Clear()
    RecordsGrid.DataSource = clink

    Dim whatchoice As Integer = 0

    ' whatchoice is counted only in mode 4, so in any other mode the header below shows 0.
    If AppState.AnalysisMode = 4 Then
      AppState.ProbePath = StringTable2.GetString(858456491)
      AppState.CountRows(AppState.ProbePath, whatchoice)
    End If

    ' When emn is 3, only the first header is renamed and column 1 keeps its bound name.
    If AppState.emn = 3 Then
      RecordsGrid.Columns(0).HeaderText = StringTable2.GetString(858456167)
    Else
      RecordsGrid.Columns(0).HeaderText = StringTable2.GetString(858456185)
      RecordsGrid.Columns(1).HeaderText = Str(whatchoice) + StringTable2.GetString(858456141)
    End If


    ' Column positions come from wordsTable's column count, so RecordsGrid needs at least
    ' wordsTable.Columns.Count + 1 columns.
    RecordsGrid.Columns(wordsTable.Columns.Count - 1).HeaderText = StringTable2.GetString(858456159)
    RecordsGrid.Columns(wordsTable.Columns.Count - 2).Width = 250
    RecordsGrid.Columns(wordsTable.Columns.Count).Width = 250


    ' A header whose first eight characters match the marker string is renamed with the number
    ' taken from its last two characters plus one; for example, "12" becomes 13.
    For _rowIndex = 0 To RecordsGrid.Columns.Count - 1
      newtotals = Strings.Left(RecordsGrid.Columns(_rowIndex).HeaderText, 8)
      newcolumns = Strings.Right(RecordsGrid.Columns(_rowIndex).HeaderText, 2)

      If Strings.Left(newcolumns, 1) = StringTable2.GetString(858392686) Then
        newcolumns = Strings.Right(newcolumns, Len(newcolumns) - 1)
      End If


      headerNumber = Val(newcolumns)
      headerNumber = headerNumber + 1

      If newtotals = StringTable2.GetString(858459893) Then
        RecordsGrid.Columns(_rowIndex).HeaderText = StringTable2.GetString(858459655) + Trim(Str(headerNumber))
      End If


      ' keyColumn stays 0 if no header matches the key name.
      If RecordsGrid.Columns(_rowIndex).HeaderText = StringTable2.GetString(858444171) Then
        keyColumn = _rowIndex
      End If


      ' Every column is right-aligned here, and one column is switched back to left alignment
      ' after the loop.
      RecordsGrid.Columns(_rowIndex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

    Next

    RecordsGrid.Columns(wordsTable.Columns.Count).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
    ' Colors the first row and every row whose value in the group column differs from the row
    ' above, so the grid must have at least one row.
    RecordsGrid.Rows(0).Cells(wordsTable.Columns.Count - 2).Style.BackColor = Color.LightGreen
    For _rowIndex = 1 To RecordsGrid.Rows.Count - 1
      If RecordsGrid.Rows(_rowIndex).Cells(wordsTable.Columns.Count - 3).Value <> RecordsGrid.Rows(_rowIndex - 1).Cells(wordsTable.Columns.Count - 3).Value Then
        RecordsGrid.Rows(_rowIndex).Cells(wordsTable.Columns.Count - 2).Style.BackColor = Color.LightGreen
      End If


    Next

    RecordsGrid.Columns(0).DefaultCellStyle.BackColor = Color.Yellow
    RecordsGrid.Columns(wordsTable.Columns.Count - 3).DefaultCellStyle.BackColor = Color.LightGreen

    ' Finds the first row whose key cell equals searchword, ignoring case, then selects it, builds
    ' its report and stops; if no row matches, nothing is selected.
    If searchword <> String.Empty Then

      For described As Integer = 0 To RecordsGrid.Rows.Count() - 1
        If UCase(RecordsGrid.Rows(described).Cells(keyColumn).Value) = UCase(searchword) Then
          nRowIndex = described
          RecordsGrid.CurrentCell = RecordsGrid.Rows(nRowIndex).Cells(1)
          BuildReport(searchword)
          _labels(8) = String.Empty
          Exit For
        End If

      Next

    End If


    RecordsGrid.Refresh()
    ' As at the end of RunReportQuery, the chart is hidden and the spacer panel shown in its
    ' place.
    PrimaryChart.Visible = False
    SpacerPanel.Visible = True

  End Sub


End Class
