' Handlers for a Windows Forms form that switch the screen between three tab modes, fill a
' secondary grid from query text, gather grid rows into a criteria list box, and run a fixed
' series of queries. A tab change first sets visibility and enablement, then reloads through
' ReloadGrid, LoadRecordsGrid and ApplyGridSort in that order. SortByColumn stores the sorted
' column and direction in _fontSizeStep, and the next ReloadGrid uses it to choose its query.
' RememberCellValue and WarnOnCellChange share _analysisLabelText as the value a cell had before
' an edit, and AppState.TrackCellEdits turns that warning on or off.
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.FileIO

Partial Friend NotInheritable Class MainForm5
    Inherits System.Windows.Forms.Form

    '========================================================================================
    Private Sub OnModeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MainTabControl.SelectedIndexChanged
        ' The groups, and the controls tab 1 disables under the lock, are re-enabled only when the
        ' lock is off. Tab 2 disables the groups again below regardless of the lock.
        If (GetLockCheckBox().Checked = False) Then
            GetPathGroup().Enabled = True
            GetButtonOne().Enabled = True
            GetFilterGroup().Enabled = True
            GetSecondOptionRadio().Enabled = True
            GetFirstOptionRadio().Enabled = True
            GetFileListBox().Enabled = True
            GetSearchTextBox().Enabled = True
            GetNextButton().Enabled = True
        End If

        ' The mode is read from GetMainTabs rather than from the sender, and each case below
        ' overrides what the lock block above has just enabled.
        Dim [select] As Int32 = GetMainTabs().SelectedIndex
        Select Case [select]
            '==========================================================================================================
            Case 0
                '--------------------------------------------------------------------------------------------------------------
                GetPanelThree().Visible = True
                ' In tabs 0 and 1 MainPanel is shown and SidePanel is hidden; tab 2 does the
                ' reverse.
                GetMainPanel().Visible = True
                GetSidePanel().Visible = False
                ' The status text for tab 0 comes from StringTable2, while tab 1 takes its status
                ' text from AppState.Messages.
                GetStatusLabel().Text = StringTable2.GetString(858412948)
                GetFileListBox().Items.Clear() ' cancella tutti gli ITEM dalla listCriteria
                ' Tab 0 always starts with an empty criteria list and ButtonOne disabled, even
                ' when the lock is off and the block above has just enabled it.
                GetButtonOne().Enabled = False
                GetContextMenu().Enabled = True
                ' Of the list menu's first three items, only item 0 stays enabled in tab 0, while
                ' tab 1 enables all three.
                GetContextMenu().Items(0).Enabled = True
                GetContextMenu().Items(1).Enabled = False
                GetContextMenu().Items(2).Enabled = False

                ' The grid menu states are inverted between modes: tab 0 enables items 1 and 3 and
                ' disables item 4, while tabs 1 and 2 disable items 1 to 3 and enable item 4.
                GetGridContextMenu().Items(1).Enabled = True
                GetGridContextMenu().Items(3).Enabled = True
                GetGridContextMenu().Items(4).Enabled = False
                GetTreeContextMenu().Items(2).Text = AppState.Messages(1731)
                ' The report is built at most once for each time the pending flag is set. The flag
                ' is cleared only after WriteReport returns, so if WriteReport throws, the flag
                ' stays set and the next switch to tab 0 runs it again.
                If AppState.MatrixPending = True Then
                    WriteReport()
                    AppState.MatrixPending = False
                End If
                ' -----------------------------------------------------------------------------------------------------------------------------
                LoadRecordsGrid() ' carica/aggiorna la GRIGLIA dei RECORDS
                ' -----------------------------------------------------------------------------------------------------------------------------
                ApplyGridSort() ' ordina la Grid secondo le diverse colonne

                ' The radio captions depend on the mode. In tab 1 the first option radio is
                ' hidden, so it is made visible again here.
                GetSecondOptionRadio().Text = AppState.Messages(1643)
                GetFirstOptionRadio().Text = AppState.Messages(1644)
                GetFirstOptionRadio().Visible = True
                GetExportCorpusButton().Visible = True

                '================================================================================================================
            Case 1
                '------------------------------------------------------------------------------------------------------------------
                GetPanelThree().Visible = True
                GetMainPanel().Visible = True
                GetSidePanel().Visible = False
                '=====================================================================================================================
                GetStatusLabel().Text = AppState.Messages(1746)

                ' The table name dropped here is the same one WriteReport drops as its last step.
                Dim TableImport As String = StringTable2.GetString(858559334) : AppState.DropTable(TableImport)

                ' ProbePath is a shared AppState field that carries query text. ReloadGrid and
                ' WriteReport overwrite it, so it only holds this text until the next query is
                ' built.
                AppState.ProbePath = StringTable2.GetString(858559348)
                AppState.ExecuteQuery(AppState.ProbePath)
                '=====================================================================================================================

                GetTreeContextMenu().Items(2).Text = AppState.Messages(1730)

                GetContextMenu().Enabled = True
                GetContextMenu().Items(0).Enabled = True
                GetContextMenu().Items(1).Enabled = True
                GetContextMenu().Items(2).Enabled = True

                GetGridContextMenu().Items(1).Enabled = False
                GetGridContextMenu().Items(2).Enabled = False
                GetGridContextMenu().Items(3).Enabled = False
                GetGridContextMenu().Items(4).Enabled = True
                GetButtonOne().Enabled = True

                ' ===================================================================================================================================
                Dim InPutItems As String = String.Empty
                ' An empty string passed by reference tells ReloadGrid not to reselect any row
                ' after loading.
                ReloadGrid(InPutItems) ' carica/aggiorna la griglia
                ' ===================================================================================================================================
                LoadRecordsGrid() ' carica/aggiorna la GRIGLIA dei RECORDS
                ' -----------------------------------------------------------------------------------------------------------------------------
                ApplyGridSort() ' ordina la Grid secondo le diverse colonne

                GetSecondOptionRadio().Text = AppState.Messages(1645)
                ' Checking the second option radio here means that HandleMenuClick will cut the
                ' search text at the tab-dependent separator.
                GetSecondOptionRadio().Checked = True

                GetSecondOptionRadio().Enabled = True
                GetFirstOptionRadio().Visible = False

                ' ==============================================================================================================================
                Dim fn As Int32 = GetSecondaryGrid().Rows.Count
                ' ekz(19) names a column-1 value to reselect. It is cleared afterwards
                ' whether or not a row matched, so it applies only once.
                If (AppState.ekz(19) <> String.Empty) Then
                    ' The scan compares column 1 of each row to the stored value and stops at the
                    ' first match. It selects that row and scrolls so the row is the first one
                    ' shown.
                    For _scanIndex = 0 To GetSecondaryGrid().RowCount - 1
                        If GetSecondaryGrid().Rows(_scanIndex).Cells(1).Value = AppState.ekz(19) Then
                            GetSecondaryGrid().Rows(_scanIndex).Selected = True
                            GetSecondaryGrid().FirstDisplayedScrollingRowIndex = _scanIndex
                            GoTo uscita
                        End If
                    Next _scanIndex
uscita:
                    AppState.ekz(19) = String.Empty
                End If
                '============================================================================================================================
                If (GetLockCheckBox().Checked = True) Then
                    ' Under the lock, tab 1 disables the radios, list box, search box and next
                    ' button again, which undoes the re-enable at the top. ButtonOne stays enabled
                    ' because it was set earlier in this case.
                    GetSecondOptionRadio().Enabled = False
                    GetFirstOptionRadio().Enabled = False

                    GetFileListBox().Enabled = False
                    GetSearchTextBox().Enabled = False
                    GetNextButton().Enabled = False
                Else
                    ' With the lock off, the same controls are enabled again, so tab 1 shows them
                    ' enabled whatever the earlier steps did.
                    GetSecondOptionRadio().Enabled = True
                    GetFirstOptionRadio().Enabled = True

                    GetFileListBox().Enabled = True
                    GetSearchTextBox().Enabled = True
                    GetNextButton().Enabled = True
                End If
                '===================================================================================================================================
                GetExportCorpusButton().Visible = True

                '=================================================================================================================
            Case 2
                '=================================================================================================================
                GetPanelThree().Visible = False
                ' Tab 2 empties the criteria list and the search box before showing SidePanel, and
                ' LoadCriteriaList then refills the list.
                GetFileListBox().Items.Clear() ' cancella tutti gli ITEM dalla listCriteria
                GetSearchTextBox().Clear() ' cancella il contenuto del TextBoxN
                '==========================================================================================================
                GetGridContextMenu().Items(1).Enabled = False
                GetGridContextMenu().Items(2).Enabled = False
                GetGridContextMenu().Items(3).Enabled = False
                GetGridContextMenu().Items(4).Enabled = True

                GetMainPanel().Visible = False
                GetSidePanel().Visible = True

                ' In tab 2 the path group, ButtonOne and filter group are disabled whatever the
                ' lock state is.
                GetPathGroup().Enabled = False
                GetButtonOne().Enabled = False
                GetFilterGroup().Enabled = False

                GetExportCorpusButton().Visible = False
                ' ------------------------------------------------------------------------------
                LoadCriteriaList() ' carica/aggiorna la listCriteria
                ' ------------------------------------------------------------------------------
        End Select

    End Sub
    '========================================================================================
    Private Sub RememberCellValue(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles SecondDataGrid.CellEnter
        ' Stores the cell's value when the cell is entered, before any edit, as the baseline that
        ' WarnOnCellChange compares against.
        _analysisLabelText = GetSecondaryGrid().CurrentCell.Value
    End Sub

    Private Sub WarnOnCellChange(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles SecondDataGrid.CellValueChanged
        ' ReloadGrid sets this flag to False while it rebinds the grid and sets the header, so
        ' changes made by the code raise no message.
        If AppState.TrackCellEdits = False Then Exit Sub
        Dim valore_attuale As String = GetSecondaryGrid().CurrentCell.Value
        ' When the value differs, the message shows the old value and then the new one between two
        ' fixed strings. The baseline is then emptied, so a later change to the same cell is
        ' compared with an empty string. Outside view mode 3 the verified-records list is rebuilt.
        If valore_attuale <> _analysisLabelText Then
            MsgBox(StringTable2.GetString(858559249) & _analysisLabelText & StringTable2.GetString(858559459) & valore_attuale)
            _analysisLabelText = String.Empty
            If AppState.ViewMode <> 3 Then ListVerifiedRecords() 'Chiama la procedura che elenca solo i Records Verificati
        End If
    End Sub

    Private Function ConfirmDiscard() As Boolean
        ' When nothing is pending, Exit Function returns the Boolean default of False. The
        ' function returns True only if the user answers No. Yes clears the pending flag, rebuilds
        ' the verified list and returns False.
        If _hasPendingChanges = False Then Exit Function
        Dim risposta As Integer
        ' The prompt contains the profile name in upper case, framed by the same fixed string that
        ' is reused before the choice text.
        Dim mes As String = StringTable2.GetString(858364025) & UCase(AppState.ProfileName) & StringTable2.GetString(858402043)
        mes &= AppState.Messages(1646)
        Dim scelta As String = AppState.Messages(1647)
        ' DefaultButton2 makes No the default button, so pressing Enter returns True.
        risposta = MsgBox(mes & StringTable2.GetString(858402043) & scelta, MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, StringTable2.GetString(858396743))
        If risposta = MsgBoxResult.No Then Return True
        _hasPendingChanges = False
        ListVerifiedRecords()
        Return False
    End Function
    '========================================================================================
    Private Sub AddCellToList(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles SecondDataGrid.CellClick
        '==============================================================================================================================
        ' carica gli Items nella listCriteria dalla VIEWGRID2....
        '==============================================================================================================================
        If e.RowIndex < 0 Then Exit Sub
        ' =========================================================================================================================
        ' Nome della colonna che riempie la listCriteria
        ' =========================================================================================================================
        Dim Numero_Colonna_Q As String = Convert.ToString(GetSecondaryGrid().CurrentRow.Cells(0).Value)
        ' Clicks on the header row have already left. The caption of grid menu item 0 is updated
        ' for a click on any data cell, even past column 2, because the column check comes after
        ' this line.
        GetGridContextMenu().Items(0).Text = AppState.Messages(1718) & StringTable2.GetString(858424601) & UCase(Numero_Colonna_Q)
        '___________________________________________________________________________________________
        If GetSecondaryGrid().CurrentCell.ColumnIndex > 2 Then Exit Sub
        ' Column 0 is used as the title and column 1 as the author. Both must be non-empty, or
        ' nothing is added.
        Dim Titolo As String = Convert.ToString(GetSecondaryGrid().CurrentRow.Cells(0).Value)
        Dim Autore As String = Convert.ToString(GetSecondaryGrid().CurrentRow.Cells(1).Value)
        If Titolo = String.Empty Or Autore = String.Empty Then Exit Sub
        ' ==============================================================================================================================
        ' scrive il TITLE in ListBox
        ' ==============================================================================================================================
        Dim DdZg As Short = 0
        ' Duplicate check over the whole list: each trimmed entry is compared with the trimmed
        ' title-separator-author key, and a match sets DdZg to 1 so that no entry is added. For
        ' example, an existing entry with a trailing space still matches the same click.
        For _scanIndex = 0 To GetFileListBox().Items.Count - 1
            Dim voce As String = Trim(GetFileListBox().Items(_scanIndex).ToString)
            Dim chiave As String = Trim(Titolo & StringTable2.GetString(858559468) & Autore)
            If voce = chiave Then DdZg = 1
        Next _scanIndex '====================================================================================================
        If DdZg = 0 Then GetFileListBox().Items.Add(Titolo & StringTable2.GetString(858559468) & Autore)
        '=================================================================================================
        GetSearchTextBox().Text = Autore
        ' At this point the author is non-empty and the list holds the key, either added now or
        ' already present, so the button is enabled on this path.
        If GetSearchTextBox().Text <> String.Empty And GetFileListBox().Items.Count > 0 Then
            GetSearchButton().Enabled = True
        Else
            GetSearchButton().Enabled = False
        End If
        '=================================================================================================
    End Sub
    '========================================================================================
    Private Sub HandleMenuClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ListContextMenu.ItemClicked
        '==============================================================================================================================
        ' carica gli Items nella listCriteria ...
        '==============================================================================================================================
        GetContextMenu().Hide()
        ' The clicked item's text is compared with entries of AppState.Messages, so the menu
        ' captions must match those message strings exactly.
        Dim selezione As String
        selezione = e.ClickedItem.ToString
        '===================================================================================================================
        If selezione = AppState.Messages(1719) Then
            '----------------------------------------------------------------------------------------
            Dim indice As Int32 = GetFileListBox().SelectedIndex ' lista criteria
            ' When nothing is selected, SelectedIndex is -1 and a message is shown instead of
            ' acting on the list.
            If indice.ToString < 0 Then
                MsgBox(AppState.Messages(1738))
            Else
                ' The list box Text is the text of the selected entry, which then becomes the
                ' search text.
                GetSearchTextBox().Text = GetFileListBox().Text
                If GetSecondOptionRadio().Checked = True Then
                    Dim posizione As Short
                    If GetMainTabs().SelectedIndex = 0 Then
                        ' InStr with a text comparison returns a 1-based position, or 0 if the
                        ' separator is missing. Left keeps posizione minus 2 characters, so the
                        ' character just before the separator is also dropped. For example, a
                        ' separator at position 7 keeps the first 5 characters. A position of 0 or
                        ' 1 leaves the text unchanged.
                        posizione = InStr(1, GetSearchTextBox().Text, StringTable2.GetString(858416116), CompareMethod.Text)
                    Else
                        posizione = InStr(1, GetSearchTextBox().Text, StringTable2.GetString(858393109), CompareMethod.Text)
                    End If
                    If posizione > 1 Then GetSearchTextBox().Text = Microsoft.VisualBasic.Left(GetSearchTextBox().Text, posizione - 2)
                End If
                ' ekz(10), ekz(12) and ReplaceConfirmed are set before the dialog opens, so
                ' ConfigForm reads fresh values.
                AppState.ekz(10) = GetSearchTextBox().Text ' affinch possa essere riconosciuto come Valore Sostituto
                AppState.ekz(12) = StringTable2.GetString(858299859)
                AppState.ReplaceConfirmed = False

                Dim Eliminare As New ConfigForm
                ' The dialog opens minimized with ReadMode set to 1 only while it is open. It is
                ' disposed explicitly because a form shown with ShowDialog is not disposed when it
                ' closes.
                Eliminare.WindowState = FormWindowState.Minimized
                AppState.ReadMode = 1
                Eliminare.ShowDialog()
                AppState.ReadMode = 0
                Eliminare.Dispose()
            End If
        ElseIf selezione = AppState.Messages(1724) Then
            '==========================================================================================================
            Dim indice As Int32 = GetFileListBox().SelectedIndex
            If indice.ToString < 0 Then
                MsgBox(AppState.Messages(1738))
            Else
                ' Removes only the selected entry and empties the search box. The next branch
                ' clears every entry.
                GetFileListBox().Items.RemoveAt(GetFileListBox().SelectedIndex)
                GetSearchTextBox().Text = String.Empty
            End If
        ElseIf selezione = AppState.Messages(1722) Then
            GetFileListBox().Items.Clear()
            GetSearchTextBox().Text = String.Empty
        End If
    End Sub
    ''' <summary>
    ''' Clears the search box and criteria list, then builds query text from the import flag and the
    ''' stored sort choice, and fills and binds a new DataTable. It then sets the columns and, if e
    ''' is not empty, selects the first row whose column 1 matches e ignoring case. On a match, e is
    ''' emptied through ByRef, so the caller sees whether a row was found.
    ''' </summary>
    Private Sub ReloadGrid(ByRef e As String)
        '===================================================================================================================================
        ' carica tutti i RECORDS e li visualizza nella griglia
        '===================================================================================================================================
        GetSearchTextBox().Text = String.Empty
        GetFileListBox().Items.Clear() ' ListCriteria
        ' The DataSource is detached before Rows.Clear, because a DataGridView refuses to clear
        ' rows while it is data-bound. Edit tracking is off until the grid is bound again, as
        ' around the header below, so an edit the unbinding commits is not warned of again.
        AppState.TrackCellEdits = False
        GetSecondaryGrid().DataSource = Nothing
        GetSecondaryGrid().Rows.Clear()
        '===================================================================================================================================
        If AppState.ImportActive = False Then
            ' SortByColumn stores values 1 to 6, so subtracting 1 gives cases 0 to 5. Any other
            ' value, such as 0 before the first sort, falls to Case Else, which uses the same text
            ' as case 2. For example, column 1 sorted ascending stores 3 and selects case 2.
            Select Case _fontSizeStep - 1

                Case 0
                    AppState.ProbePath = StringTable2.GetString(858559483)
                Case 1
                    AppState.ProbePath = StringTable2.GetString(858559008)
                Case 2
                    AppState.ProbePath = StringTable2.GetString(858559118)
                Case 3
                    AppState.ProbePath = StringTable2.GetString(858559991)
                Case 4
                    AppState.ProbePath = StringTable2.GetString(858559581)
                Case 5
                    AppState.ProbePath = StringTable2.GetString(858559620)
                Case Else
                    AppState.ProbePath = StringTable2.GetString(858559118)
            End Select
        Else
            ' When an import is active, the same six-way mapping picks from a second set of query
            ' texts, and Case Else again matches case 2.
            Select Case _fontSizeStep - 1
                Case 0
                    AppState.ProbePath = StringTable2.GetString(858560492)
                Case 1
                    AppState.ProbePath = StringTable2.GetString(858560068)
                Case 2
                    AppState.ProbePath = StringTable2.GetString(858560221)
                Case 3
                    AppState.ProbePath = StringTable2.GetString(858564917)
                Case 4
                    AppState.ProbePath = StringTable2.GetString(858565010)
                Case 5
                    AppState.ProbePath = StringTable2.GetString(858564836)
                Case Else
                    AppState.ProbePath = StringTable2.GetString(858560221)
            End Select
        End If

        '===================================================================================================================================
        Dim cmdRecord As System.Data.SqlClient.SqlDataAdapter
        ' The adapter is built from query text and a connection string, and Fill opens and closes
        ' its own connection. The grid is bound to the new table only after Fill succeeds.
        cmdRecord = New System.Data.SqlClient.SqlDataAdapter(AppState.ProbePath, AppState.ConnectionString)
        Dim dsRecord As New DataTable()
        cmdRecord.Fill(dsRecord)
        '===================================================================================================================================
        GetSecondaryGrid().DataSource = dsRecord
        '===================================================================================================================================
        AppState.TrackCellEdits = False
        ' The header is set with tracking off. Tracking is switched back on right after, so user
        ' edits made from here on raise the warning.
        GetSecondaryGrid().Columns(0).HeaderText = AppState.Messages(1746)
        AppState.TrackCellEdits = True
        ' The widths are 35, 35, 10 and 10 percent of the result grid's width, not the secondary
        ' grid's own. For example, 800 pixels gives 280, 280, 80 and 80.
        GetSecondaryGrid().Columns(0).Width = GetResultGrid().Width * 35 / 100
        GetSecondaryGrid().Columns(1).Width = GetResultGrid().Width * 35 / 100
        GetSecondaryGrid().Columns(2).Width = GetResultGrid().Width * 10 / 100
        GetSecondaryGrid().Columns(3).Width = GetResultGrid().Width * 10 / 100
        '============================================================================================================================
        GetSecondaryGrid().Columns(0).ReadOnly = True
        GetSecondaryGrid().Columns(1).ReadOnly = True
        GetSecondaryGrid().Columns(2).ReadOnly = True
        GetSecondaryGrid().Columns(3).ReadOnly = True
        '===========================================================================================================================
        If e <> String.Empty Then
            Dim riga As Long
            ' The loop stops at the first row whose column 1 matches case-insensitively. It
            ' records that row index in _processedCount and makes the row's column 1 cell the
            ' current cell, which also scrolls the row into view.
            For riga = 0 To GetSecondaryGrid().Rows.Count - 1
                If UCase(GetSecondaryGrid().Rows(riga).Cells(1).Value) = UCase(e) Then
                    _processedCount = riga
                    GetSecondaryGrid().CurrentCell = GetSecondaryGrid().Rows(_processedCount).Cells(1)
                    e = String.Empty
                    Exit For
                End If
            Next riga
        End If

    End Sub
    '===================================================================================================================================
    Private Sub SortByColumn(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles SecondDataGrid.ColumnHeaderMouseClick
        '====================================================================================================================
        ' ordina la Grid secondo le diverse colonne
        '====================================================================================================================
        If e.ColumnIndex < 0 Or e.ColumnIndex = 4 Then Exit Sub
        ' Reads the grid's current sorted column and direction. If the grid is not sorted,
        ' SortedColumn is Nothing, and the resulting exception is caught and its message shown.
        Try
            Dim strIndex As String = GetSecondaryGrid().SortedColumn.Index
            Dim strOrder As Int16 = GetSecondaryGrid().SortOrder
            Select Case strIndex
                Case 0
                    ' An order equal to 1 (ascending) gives the odd code, and any other order
                    ' gives the even code: column 0 maps to 1 or 2, column 1 to 3 or 4, column 2
                    ' to 5 or 6. The code is only stored here, and the next ReloadGrid uses it.
                    If strOrder = 1 Then _fontSizeStep = 1 Else _fontSizeStep = 2
                Case 1
                    If strOrder = 1 Then _fontSizeStep = 3 Else _fontSizeStep = 4
                Case 2
                    If strOrder = 1 Then _fontSizeStep = 5 Else _fontSizeStep = 6
                Case Else
                    _fontSizeStep = 1
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Drops three tables, makes sure the master record count is known, and runs a fixed sequence
    ''' of queries, each overwriting ProbePath. It then compacts the database, drops the table that
    ''' tab 1 also drops, and rebuilds the verified-records list.
    ''' </summary>
    Private Sub WriteReport()
        Dim stringasql01 As String
        '=========================================================================================================================================

        stringasql01 = StringTable2.GetString(858553392)
        AppState.DropTable(stringasql01)

        stringasql01 = StringTable2.GetString(858553435)
        AppState.DropTable(stringasql01)

        stringasql01 = StringTable2.GetString(858435355)
        AppState.DropTable(stringasql01)

        '==========================================================================================
        If AppState.RecordCount < 1 Then
            AppState.ProbePath = StringTable2.GetString(858293976)
            AppState.ProbeLength = 0
            AppState.ReadCount(AppState.ProbePath, AppState.ProbeLength)
            AppState.RecordCount = AppState.ProbeLength  ' conterr il N_ master dei Records
        End If
        ' The count is stored in a Long, so large record counts fit.
        Dim NMasterRecords As Long = AppState.RecordCount
        '=========================================================================================

        AppState.ProbePath = StringTable2.GetString(858554044)
        AppState.ExecuteQuery(AppState.ProbePath)

        ' The record count is placed between two fixed pieces of query text. For example, a count
        ' of 250 gives the prefix, then 250, then the suffix.
        AppState.ProbePath = StringTable2.GetString(858550688) & AppState.RecordCount & StringTable2.GetString(858550290)
        AppState.ExecuteQuery(AppState.ProbePath)

        AppState.ProbePath = StringTable2.GetString(858550443)
        AppState.ExecuteQuery(AppState.ProbePath)

        AppState.ProbePath = StringTable2.GetString(858551155)
        AppState.ExecuteQuery(AppState.ProbePath)

        ' This query embeds NMasterRecords, which holds the same value as RecordCount above,
        ' between its own two fixed pieces.
        AppState.ProbePath = StringTable2.GetString(858551084) & NMasterRecords & StringTable2.GetString(858550859)
        AppState.ExecuteQuery(AppState.ProbePath)

        AppState.ProbePath = StringTable2.GetString(858551027)
        AppState.ExecuteQuery(AppState.ProbePath)

        AppState.ProbePath = StringTable2.GetString(858550963)
        AppState.ExecuteQuery(AppState.ProbePath)

        '==============================================================================================
        AppState.ProbePath = StringTable2.GetString(858372909)
        ' These three queries run after the seven above and before the compaction, in this fixed
        ' order.
        AppState.ExecuteQuery(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(858565503)
        AppState.ExecuteQuery(AppState.ProbePath)

        AppState.ProbePath = StringTable2.GetString(858565593)
        AppState.ExecuteQuery(AppState.ProbePath)
        '==============================================================================================
        ' COMPATTA IL CONTENITORE
        '==============================================================================================
        AppState.CompactDatabase()

        ' This drop comes after compaction and uses the same table name that tab 1 drops on entry.
        stringasql01 = StringTable2.GetString(858559334)
        AppState.DropTable(stringasql01)

        '=================================================================================================================
        ListVerifiedRecords()

    End Sub


End Class
