' Responds to check changes in ItemsList and writes the list's contents to a file. In word mode,
' checking a word clears any other checked word and rebuilds a set of working tables through a
' fixed sequence of AppState calls (DropTable, ExecuteSql, QueryCount, QueryValue, GetTable),
' using statements taken from StringTable2; it then fills ComboBox4 with the word and its related
' rows and exports the final table, while unchecking only drops the working tables. Outside word
' mode, a check stores a pairing of TextBox8's text with the item, or asks a Yes/No question
' first. AppState.ItemCheckEnabled is the shared guard that keeps the handler from re-entering
' when it changes Checked itself, so it is cleared before each programmatic change and restored
' afterwards.
Option Strict Off
Imports System
Imports Microsoft.VisualBasic.ControlChars
Imports System.Drawing.Drawing2D

Partial Friend Class MainForm7
    Inherits System.Windows.Forms.Form
#Region "Cluster by Word"
    ''' <summary>
    ''' ItemCheck is raised before the state changes, so item.Checked below holds the old state and
    ''' e.NewValue holds the new one. Returning early when ItemCheckEnabled is False is what makes
    ''' programmatic check changes silent.
    ''' </summary>
    Private Sub HandleItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ItemsList.ItemCheck
        If AppState.ItemCheckEnabled = False Then Return
        Dim item As ListViewItem = ItemsList.Items((e.Index))
        If AppState.WordMode = True Then
            ' Word mode works only with the sort order whose text equals the uppercased
            ' Messages(1380). With any other sort the user is told why, and the pending check is
            ' cancelled by forcing e.NewValue to Unchecked.
            If SortComboBox.Text <> UCase(AppState.Messages(1380)) Then
                MsgBox(UCase(AppState.Messages(1508)) & StringTable2.GetString(858431201) & UCase(AppState.Messages(1292)) & StringTable2.GetString(858402043) & AppState.Messages(788))
                e.NewValue = CheckState.Unchecked
                Exit Sub
            End If
            Cursor.Current = Cursors.WaitCursor
            ComboBox4.Items.Clear()
            ComboBox4.Refresh()
            TextBox13.Text = String.Empty
            Dim word As String = item.Text
            ' ekz(9) keeps the chosen word for the rest of the handler and is reused in later
            ' messages, in the first ComboBox4 entry and in the GetTable query.
            AppState.ekz(9) = word
            ComboBox4.Enabled = True
            ComboBox4.Items.Clear()
            ComboBox4.Refresh()
            Dim index As Integer = 0
            ' Only one word may be checked, so every other checked item is cleared with the guard
            ' off; each of those changes then does not re-run this handler. index walks the list
            ' in step with the For Each.
            AppState.ItemCheckEnabled = False
            For Each listItem As ListViewItem In ItemsList.Items
                If ItemsList.Items(index).Checked = True And ItemsList.Items(index).Text <> word Then
                    ItemsList.Items(index).Checked = False
                End If
                index += 1
            Next
            AppState.ItemCheckEnabled = True

            Panel8.Visible = False
            ' Because the old state is read, True means the word is being unchecked, so only the
            ' three working tables are dropped. The Else branch is a new check, which rebuilds
            ' them.
            If item.Checked Then
                Dim sql As String = StringTable2.GetString(858435247)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858647293)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858523522)
                AppState.DropTable(sql)
            Else
                Cursor.Current = Cursors.WaitCursor
                Dim selectedWord As String = AppState.ekz(9)

                ' The same three tables are dropped first, so the rebuild never starts on
                ' leftovers from an earlier word.
                Dim sql As String = StringTable2.GetString(858435247)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858647293)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858523522)
                AppState.DropTable(sql)

                ' The source statements depend on whether ekz(1) equals a fixed value: one form
                ' splices in ekz(2) and ekz(3), the other only the word. Single quotes are doubled
                ' so the values stay inside SQL string literals, e.g. O'NEIL becomes O''NEIL.
                ' DbMode = 1 picks between two variants of the follow-up statement.
                If AppState.ekz(1) = StringTable2.GetString(858647247) Then
                    AppState.ProbePath = StringTable2.GetString(858647263) & AppState.ekz(2) & StringTable2.GetString(858647923) & AppState.ekz(2) & StringTable2.GetString(858315267) & Replace(AppState.ekz(3), "'", "''") & StringTable2.GetString(858647941) & AppState.ekz(2) & StringTable2.GetString(858647587) & Replace(selectedWord, "'", "''") & StringTable2.GetString(858392976)
                    AppState.ExecuteSql(AppState.ProbePath)
                    If AppState.DbMode = 1 Then
                        AppState.ProbePath = StringTable2.GetString(858647560) & AppState.ekz(2) & StringTable2.GetString(858305804) & AppState.ekz(3) & StringTable2.GetString(858648523)
                    Else
                        AppState.ProbePath = StringTable2.GetString(858647560) & AppState.ekz(2) & StringTable2.GetString(858305804) & AppState.ekz(3) & StringTable2.GetString(858648137)
                    End If
                    AppState.ExecuteSql(AppState.ProbePath)
                Else
                    AppState.ProbePath = StringTable2.GetString(858648271) & Replace(selectedWord, "'", "''") & StringTable2.GetString(858392976)
                    AppState.ExecuteSql(AppState.ProbePath)
                    If AppState.DbMode = 1 Then
                        AppState.ProbePath = StringTable2.GetString(858644975)
                    Else
                        AppState.ProbePath = StringTable2.GetString(858644717)
                    End If
                    AppState.ExecuteSql(AppState.ProbePath)
                End If
                AppState.ProbePath = StringTable2.GetString(858645488)
                AppState.ExecuteSql(AppState.ProbePath)
                ' QueryCount writes its result into ProbeLength by reference, so ProbeLength is
                ' zeroed first. A count of 0 triggers one extra statement built around the word.
                Dim count As Integer = 0
                AppState.ProbePath = StringTable2.GetString(858645058) & Replace(selectedWord, "'", "''") & StringTable2.GetString(858392976)
                AppState.ProbeLength = 0
                AppState.QueryCount(AppState.ProbePath, AppState.ProbeLength)
                count = AppState.ProbeLength
                If count = 0 Then
                    AppState.ProbePath = StringTable2.GetString(858644994) & Replace(selectedWord, "'", "''") & StringTable2.GetString(858392976)
                    AppState.ExecuteSql(AppState.ProbePath)
                End If
                AppState.ProbePath = StringTable2.GetString(858645127)
                AppState.ExecuteSql(AppState.ProbePath)
                ' The number returned by QueryValue is spliced as text into the next statement.
                AppState.ProbePath = StringTable2.GetString(858645825)
                AppState.ProbeLength = 0
                AppState.QueryValue(AppState.ProbePath, AppState.ProbeLength)
                count = AppState.ProbeLength
                AppState.ProbePath = StringTable2.GetString(858645796) & count & String.Empty
                AppState.ExecuteSql(AppState.ProbePath)
                ' These two tables are dropped both before and after the three statements between,
                ' so each pass creates them fresh and leaves none behind.
                sql = StringTable2.GetString(858645772)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858645995)
                AppState.DropTable(sql)
                If AppState.ekz(1) = StringTable2.GetString(858647247) Then
                    AppState.ProbePath = StringTable2.GetString(858645958) & AppState.ekz(2) & StringTable2.GetString(858315267) & Replace(AppState.ekz(3), "'", "''") & StringTable2.GetString(858645676)
                Else
                    AppState.ProbePath = StringTable2.GetString(858646391)
                End If
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858646095)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858646179)
                AppState.ExecuteSql(AppState.ProbePath)
                sql = StringTable2.GetString(858645772)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858645995)
                AppState.DropTable(sql)

                sql = StringTable2.GetString(858650941)
                AppState.DropTable(sql)

                ' A count below 1 means nothing is related to the word. The user is told,
                ' ComboBox4 is cleared, and ComboBox5's handler is called to restore the view
                ' before leaving.
                AppState.ProbePath = StringTable2.GetString(858650893)
                AppState.ProbeLength = 0
                AppState.QueryCount(AppState.ProbePath, AppState.ProbeLength)
                If AppState.ProbeLength < 1 Then
                    Cursor.Current = Cursors.Default
                    MsgBox(AppState.Messages(739) & StringTable2.GetString(858402043) & AppState.Messages(282) & UCase(AppState.ekz(9)) & StringTable2.GetString(858445477) & AppState.Messages(914))
                    ComboBox4.Items.Clear()
                    Call ComboBox5_SelectedIndexChanged(ComboBox5, New System.EventArgs())
                    Exit Sub
                End If

                ' VB arrays are declared by upper bound, so values has size + 1 elements. For
                ' example, a QueryValue result of 10 gives indices 0 through 10 for LoadWordVector
                ' to fill.
                AppState.ProbePath = StringTable2.GetString(858780187)
                AppState.ProbeLength = 0
                AppState.QueryValue(AppState.ProbePath, AppState.ProbeLength)
                Dim size As Integer = AppState.ProbeLength
                Dim values(size) As Double
                Call LoadWordVector(values)
                ' ComboBox4 lists the checked word first, then one entry per row of the table
                ' fetched for it.
                ComboBox4.Items.Add(UCase(AppState.ekz(9)))
                AppState.ProbePath = StringTable2.GetString(858651051)
                AppState.ExecuteSql(AppState.ProbePath)
                Dim table As DataTable
                AppState.ProbePath = StringTable2.GetString(858650641) & AppState.ekz(9) & StringTable2.GetString(858650847)
                table = AppState.GetTable(AppState.ProbePath)
                ' An empty table is handled the same way as a zero count above.
                If table.Rows.Count < 1 Then
                    Cursor.Current = Cursors.Default
                    MsgBox(AppState.Messages(739) & StringTable2.GetString(858402043) & AppState.Messages(282) & UCase(AppState.ekz(9)) & StringTable2.GetString(858445477) & AppState.Messages(914))
                    ComboBox4.Items.Clear()
                    Call ComboBox5_SelectedIndexChanged(ComboBox5, New System.EventArgs())
                    Exit Sub
                End If
                For i As Integer = 0 To table.Rows.Count - 1
                    ComboBox4.Items.Add(table.Rows(i)(StringTable2.GetString(858444171)))
                Next

                ' Working tables used only for the build are dropped once ComboBox4 is filled.
                sql = StringTable2.GetString(858435247)
                AppState.DropTable(sql)
                AppState.ProbePath = StringTable2.GetString(858650758)
                AppState.ExecuteSql(AppState.ProbePath)
                sql = StringTable2.GetString(858650941)
                AppState.DropTable(sql)

                sql = StringTable2.GetString(858647293)
                AppState.DropTable(sql)
                sql = StringTable2.GetString(858523522)
                AppState.DropTable(sql)

                AppState.ProbePath = StringTable2.GetString(858651449)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858633489)
                Dim resultTable As DataTable = AppState.GetTable(AppState.ProbePath)
                Dim tableName As String
                ' The first row whose column matches the checked word, compared in upper case,
                ' gets its other column set to 1. Later duplicates are left as they are.
                For rowIndex As Integer = 0 To resultTable.Rows.Count - 1
                    If UCase(resultTable.Rows(rowIndex)(StringTable2.GetString(858444171))) = UCase(selectedWord) Then
                        resultTable.Rows(rowIndex)(StringTable2.GetString(858651617)) = 1
                        Exit For
                    End If
                Next
                AppState.ProbePath = StringTable2.GetString(858780957)
                AppState.ExecuteSql(AppState.ProbePath)
                ' resultTable is exported under the same name as the first table dropped at the
                ' start of each pass.
                tableName = StringTable2.GetString(858435247)
                AppState.ExportTableToFile(resultTable, tableName)
                Panel8.Visible = True
                Cursor.Current = Cursors.Default
                Panel8.Text = AppState.Messages(163)
                ComboBox5.Enabled = True
                OpenButton.Enabled = True
                ' Restores the guard and enables ComboBox5 and OpenButton for the next step.
                AppState.ItemCheckEnabled = True
            End If
        Else
            ' Outside word mode nothing happens unless one of the two radio buttons is selected.
            If RadioButton1.Checked = False And RadioButton2.Checked = False Then Exit Sub
            Dim index As Integer = 0
            Dim checkedCount As Integer = 0
            ' checkedCount starts from the item's second column, parsed with CInt, so that column
            ' must hold a whole number. It then adds one per checked item, and the clicked item is
            ' counted by its old state. For example, a value of 2 with 2 checked items gives 4,
            ' which is below 5, so the step message is shown and the item is forced back to
            ' checked with the guard off.
            checkedCount = CInt(item.SubItems(1).Text)
            For Each listItem As ListViewItem In ItemsList.Items
                If ItemsList.Items(index).Checked Then
                    checkedCount += 1
                End If
                index += 1
            Next
            If checkedCount < 5 Then
                ShowStepMessage(5)
                AppState.ItemCheckEnabled = False
                item.Checked = True
                AppState.ItemCheckEnabled = True
            Else
                ' Counts stored entries for the uppercased TextBox8 text paired with the item
                ' text; this count decides which branch below runs.
                AppState.ProbePath = StringTable2.GetString(858647370) & UCase(Replace(TextBox8.Text, "'", "''")) & StringTable2.GetString(858647502) & UCase(Replace(item.Text, "'", "''")) & StringTable2.GetString(858392976)
                AppState.ProbeLength = 0
                AppState.QueryCount(AppState.ProbePath, AppState.ProbeLength)
                ' A new check with no existing entry stores the pairing together with the item's
                ' second-column value.
                If Not item.Checked And AppState.ProbeLength < 1 Then
                    Dim frequency As Integer = CInt(item.SubItems(1).Text)
                    AppState.ProbePath = StringTable2.GetString(858647478) & Replace(TextBox8.Text, "'", "''") & StringTable2.GetString(858634230) & Replace(item.Text, "'", "''") & StringTable2.GetString(858334936) & frequency & StringTable2.GetString(858397353)
                    AppState.ExecuteSql(AppState.ProbePath)
                End If
                ' Unchecking an item whose entry exists asks for confirmation. All four unit
                ' indexes show the same question, and any other UnitIndex leaves _dialogResult as
                ' it was.
                If item.Checked And AppState.ProbeLength > 0 Then
                    Select Case AppState.UnitIndex
                        Case 1
                            _dialogResult = MsgBox(StringTable2.GetString(858647145) & UCase(item.Text) & StringTable2.GetString(858647161) & UCase(TextBox8.Text) & StringTable2.GetString(858647119), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                        Case 2
                            _dialogResult = MsgBox(StringTable2.GetString(858647145) & UCase(item.Text) & StringTable2.GetString(858647161) & UCase(TextBox8.Text) & StringTable2.GetString(858647119), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                        Case 3
                            _dialogResult = MsgBox(StringTable2.GetString(858647145) & UCase(item.Text) & StringTable2.GetString(858647161) & UCase(TextBox8.Text) & StringTable2.GetString(858647119), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                        Case 4
                            _dialogResult = MsgBox(StringTable2.GetString(858647145) & UCase(item.Text) & StringTable2.GetString(858647161) & UCase(TextBox8.Text) & StringTable2.GetString(858647119), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                    End Select
                    ' No rebuilds the list through FillListView. Yes runs the statement for this
                    ' pairing and reloads the grid through LoadGrid.
                    If _dialogResult = MsgBoxResult.No Then
                        FillListView()
                    Else
                        AppState.ProbePath = StringTable2.GetString(858647125) & UCase(Replace(TextBox8.Text, "'", "''")) & StringTable2.GetString(858647502) & UCase(Replace(item.Text, "'", "''")) & StringTable2.GetString(858392976)
                        AppState.ExecuteSql(AppState.ProbePath)
                        LoadGrid(CheckBox14, New System.EventArgs())
                    End If
                Else
                    ' The remaining cases get a separate question: a check of an entry that
                    ' already exists, or an uncheck with none stored. Yes reloads the grid and No
                    ' rebuilds the list.
                    _dialogResult = MsgBox(StringTable2.GetString(858647068) & UCase(item.Text) & StringTable2.GetString(858647277) & UCase(TextBox8.Text) & StringTable2.GetString(858647119), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                    If _dialogResult = MsgBoxResult.Yes Then
                        LoadGrid(CheckBox14, New System.EventArgs())
                    Else
                        FillListView()
                    End If
                End If
            End If
        End If
    End Sub

#End Region

#Region " Save Checked Words as Excel sheet"
    ''' <summary>
    ''' Writes every row of ItemsList, not only the checked ones, as text lines to a file the user
    ''' chooses. It does nothing while the list is hidden, disabled or empty.
    ''' </summary>
    Private Sub ExportListViewToCsv(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        If ItemsList.Visible = False OrElse ItemsList.Enabled = False OrElse ItemsList.Items.Count < 1 Then Exit Sub
        Dim baseName As String
        ' When ComboBox13 shows the combined message text, the suggested name carries the trimmed
        ' TextBox8 text; otherwise a fixed base name is used.
        If ComboBox13.Text = UCase(AppState.Messages(1520)) & StringTable2.GetString(858392945) & UCase(AppState.Messages(1427)) Then
            baseName = StringTable2.GetString(858651634) & Trim(TextBox8.Text)
        Else
            baseName = StringTable2.GetString(858651591)
        End If
        Dim fileName As String = baseName & StringTable2.GetString(858451420)
        Dim dialog As New SaveFileDialog() : dialog.FileName = fileName
        dialog.Filter = (StringTable2.GetString(858451330))
        dialog.Title = (StringTable2.GetString(858451351))
        ' Cancelling the dialog or clearing the name ends the export before any file is touched.
        If dialog.ShowDialog() <> DialogResult.OK Or dialog.FileName = String.Empty Then Exit Sub
        Dim filePath As String = dialog.FileName
        ' The writer is opened in append mode with UTF-8 encoding, so whatever PrepareOutputFile
        ' leaves in the file stays ahead of the new lines.
        AppState.PrepareOutputFile(filePath)
        Dim writer As System.IO.StreamWriter
        writer = New System.IO.StreamWriter(dialog.FileName, True, System.Text.Encoding.UTF8)
        Dim line As String, col As Integer, row As Integer
        ' Using closes and flushes the writer even if a write throws.
        Using writer
            line = Nothing
            ' The header is each column title followed by the separator, including after the last
            ' column. line starts as Nothing and is reset after each write so rows do not run
            ' together.
            For col = 0 To ItemsList.Columns.Count - 1
                line += ItemsList.Columns(col).Text & StringTable2.GetString(858451712)
            Next
            writer.WriteLine(line)
            line = Nothing
            ' Each item must have a subitem for every column, or SubItems(col) throws.
            For row = 0 To ItemsList.Items.Count - 1
                For col = 0 To ItemsList.Columns.Count - 1
                    line += ItemsList.Items(row).SubItems(col).Text & StringTable2.GetString(858451712)
                Next
                writer.WriteLine(line)
                line = Nothing
            Next
        End Using
    End Sub
#End Region

#Region " Save Checked Words as Excel sheet"
    ''' <summary>
    ''' SaveButton forwards to ExportCheckedItems with the same sender and arguments.
    ''' </summary>
    Private Sub ExportDataTableToFile(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        Call ExportCheckedItems(sender, e)
    End Sub

#End Region

End Class
