Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Imports System.Text
Imports Syncfusion.XlsIO
Imports System.Drawing.Imaging
Imports System.Math
Imports System.Management
Imports System.Text.RegularExpressions
Imports Gigasoft.ProEssentials.Enums

Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

    Private Sub ExportContingencyTable()
        Dim stepName = StringTable2.GetString(858411108) : AppState.TraceStep(stepName)    ' xls 
        AppState.ProbePath = StringTable2.GetString(858411128) : AppState.UpdateStatus(AppState.ProbePath)      ' tabella di contingenza

        Dim tabellaX_Y As DataTable = New DataTable
        tabellaX_Y.Columns.Add(StringTable2.GetString(858394103))            ' "Variabili"
        tabellaX_Y.Columns.Add(StringTable2.GetString(858395803))            ' "Modalità"
        tabellaX_Y.Columns.Add(StringTable2.GetString(858394493))            ' "Totale"

        Dim sql(4) As String

        sql(0) = StringTable2.GetString(858411029)       ' "select * from TC_ANA"
        ' Only word characters from the layout box reach the query text. The X variable at the
        ' next assignment also keeps dots and hyphens.
        sql(1) = Regex.Replace(Trim(LayoutComboBox.Text), "[^\w]", "")  ' modalità di X (di solito colonne)
        sql(2) = StringTable2.GetString(858404633)       ' " where IdCol = "
        sql(3) = Regex.Replace(Trim(ModeComboBox.Text), "[^\w.\-]", "")          ' variabile X (di solito colonne)
        sql(4) = StringTable2.GetString(858411252)       ' " order by IdRow"
        ' The five pieces are joined with no separator, so their order forms the query.
        AppState.ProbePath = String.Concat(sql)

        Dim dtXY As DataTable
        dtXY = AppState.QueryTable(AppState.ProbePath)

        ' _rowIndex is a field, so its value outlives the loop. With no rows the loop is skipped
        ' and the table is exported with headers only.
        For _rowIndex = 0 To dtXY.Rows.Count - 1

            Dim rowR As DataRow = tabellaX_Y.NewRow()

            ' The source's second column becomes the name and its first becomes the code, which
            ' reverses their order.
            rowR(StringTable2.GetString(858394103)) = dtXY.Rows(_rowIndex).Item(1)     ' nome variabile di riga
            rowR(StringTable2.GetString(858395803)) = dtXY.Rows(_rowIndex).Item(0)     ' codice variabile di riga
            ' Each cell is rounded before adding, and Math.Round rounds halves to even. For
            ' example, 2.5 and 3.5 give 2 + 4 = 6.
            rowR(StringTable2.GetString(858394493)) = Math.Round(dtXY.Rows(_rowIndex).Item(2)) + Math.Round(dtXY.Rows(_rowIndex).Item(3))

            tabellaX_Y.Rows.Add(rowR)
        Next

        Dim xls = StringTable2.GetString(858411108) : AppState.ExportTableToFile(tabellaX_Y, xls)
        stepName = StringTable2.GetString(858406064) : AppState.TraceStep(stepName)        ' budget
        AppState.ProbePath = StringTable2.GetString(858411181) : AppState.UpdateStatus(AppState.ProbePath)     ' colonne cluster
        stepName = StringTable2.GetString(858411108) : AppState.TraceStep(stepName)
    End Sub
    Private Sub HandleSubmitClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SubmitButton.Click  ' apre finestra parola
        Dim nr As Integer


        ' The mode is emu, as MainForm9.10 reads it: MainForm8.9 opens this window with 3 (no
        ' table) or 4 (a table) under either ekz(11) that Case 3 splits on, MainForm8.6 with 10,
        ' and MainForm9.9 sets 3 before running the same 858412318 statement; MainForm8.7 sets none,
        ' so the last window's emu is read.
        ' The row-count check applies only to modes below 5. For a mode outside 1 to 4, no case
        ' matches and the query left over from earlier is measured.
        If AppState.emu < 5 Then

            Select Case AppState.emu

                Case 1          ' in dialog

                    AppState.ProbePath = StringTable2.GetString(858411850)  ' '"select valore, IdLem, ppX from lem_symbol order by IdLem" 

                Case 2          ' in prob

                    AppState.ProbePath = StringTable2.GetString(858411850) ' '"select valore, IdLem, ppX from lem_symbol order by IdLem"

                Case 3          ' in coc

                    If AppState.ekz(11) <> StringTable2.GetString(858391274) Then  ' "Doc_"
                        ' per bilanci
                        AppState.ProbePath = StringTable2.GetString(858412031) '"select d.SysContext,l.valore, l.IdLem from lem_symbol as l, lem_docs as d where l.IdLem = d.IDLemma order by d.SysContext"

                    Else
                        AppState.ProbePath = StringTable2.GetString(858406822)  ' "select * from TC_ANA order by IdZ" 

                    End If

                Case 4

                    AppState.ProbePath = StringTable2.GetString(858411937)  ' "select valore, IdLem, ppX from lem_symbol order by IdLem"

            End Select

            AppState.ProbeLength = 0
            ' ProbeLength goes into CountRows and is then read back as the row count.
            AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
            nr = CInt(AppState.ProbeLength)

            ' Below 20 rows the count is shown and nothing else runs: no dialog, progress window
            ' or analysis.
            If nr < 20 Then
                MsgBox(StringTable2.GetString(858411929) & Str(nr) & StringTable2.GetString(858411639))
                Exit Sub
            End If

        End If


        ' Without the options dialog, defaults are used. Modes 10 and up get method 1, and lower
        ' modes get method 2.
        If Not AppState.AdvancedMode Then
            If AppState.emu < 10 Then
                AppState.SelectedOption = 1
                AppState.ClusterMethod = 2
                AppState.ClusterLevels = 3
            Else
                AppState.SelectedOption = 1
                AppState.ClusterMethod = 1
                AppState.ClusterLevels = 3
            End If
        Else
            ' Dialogs stay disabled only while the confirm dialog is modal.
            AppState.DialogsEnabled = False
            Dim n As ConfirmDialog = New ConfirmDialog()
            n.ShowDialog()
            AppState.DialogsEnabled = True
            ' An option below 1 stops the run before the progress window opens.
            If AppState.SelectedOption < 1 Then Exit Sub
        End If

        AppState.ProgressValue = 0


        '---------------------------------
        If AppState.SelectedOption <> 0 Then

            AppState.ShowAssociations = False          'associazioni
            FormHost.Current.ProgressWindow.Text = AppState.Messages(1082)
            FormHost.Current.ProgressWindow.HeaderLabel.Visible = False
            FormHost.Current.ProgressWindow.MessageLabel.Text = AppState.Messages(424)
            FormHost.Current.ProgressWindow.MessageLabel.Visible = True
            FormHost.Current.ProgressWindow.InfoLabel.Visible = False
            FormHost.Current.ProgressWindow.FirstOption.Visible = False
            FormHost.Current.ProgressWindow.SecondOption.Visible = False
            FormHost.Current.ProgressWindow.ThirdOption.Visible = False
            FormHost.Current.ProgressWindow.OkButton.Visible = False
            FormHost.Current.ProgressWindow.ProgressIndicator.Visible = True
            FormHost.Current.ProgressWindow.Show() : FormHost.Current.ProgressWindow.Refresh()
            Cursor.Current = Cursors.WaitCursor

            Dim stepName = StringTable2.GetString(858411594) : AppState.TraceStep(stepName)
            ' Modes other than 1 to 4 and 10 set no query here, so the previous ProbePath is passed on.
            If AppState.emu = 1 Then AppState.ProbePath = StringTable2.GetString(858411613)   '""select valore, IdLem, ppX from lem_symbol order by IdLem""
            If AppState.emu = 2 Then AppState.ProbePath = StringTable2.GetString(858411711)   '"select d.context,l.valore, l.IdLem from lem_symbol as l, lem_docs as d where l.IdLem = d.IDLemma order by d.SysIdFrase, d.position, l.IdLem"
            If AppState.emu = 3 Then AppState.ProbePath = StringTable2.GetString(858412318)   '"select d.SysContext,l.valore, l.IdLem, l.Ppx from lem_symbol as l, lem_docs as d where (l.IdLem = d.IDLemma AND d.SysDoc = " & Str(cv.enz) & ") OR l.IdLem = 1 order by d.SysContext, l.IdLem"
            If AppState.emu = 4 Then AppState.ProbePath = StringTable2.GetString(858412151)   '"select valore, IdLem, ppX from lem_symbol order by IdLem"
            If AppState.emu = 10 Then AppState.ProbePath = StringTable2.GetString(858412166)  '"select * from TC_ANA"
            AppState.UpdateStatus(AppState.ProbePath)

            ' ReDim without Preserve discards the old names and leaves 51 empty slots, indexed 0
            ' to 50.
            ReDim AppState.ColumnNames(50)        ' setta grandezza matrice
            ' The flag is set before the run so that only RunClusterAnalysis can clear it.
            AppState.ele = True
            DataImportModule.RunClusterAnalysis()

            If Not AppState.ele Then Exit Sub

            FormHost.Current.ProgressWindow.Close()

            AppState.DialogsEnabled = False
            ' The results window clears ReturnToMain when it should not return. Otherwise this
            ' form is shown maximized again and the flag is reset.
            AppState.ReturnToMain = True
            Dim n As MainForm = New MainForm()
            n.ShowDialog()
            AppState.DialogsEnabled = True

            If Not AppState.ReturnToMain Then
                AppState.UpdateStatus()
            Else
                Me.Visible = True
                WindowState = FormWindowState.Maximized
                AppState.ReturnToMain = False
            End If

        End If

    End Sub
    Private Sub ShowChartMenus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelButton.Click

        Dim er As Integer

        If AnnotatedChart.Visible Then
            ' Every visible chart opens its menu in turn, so two visible charts mean two menus.
            er = AnnotatedChart.PeFunction.Dialog.PopupMenu(1, 1)
        End If


        If SecondChart.Visible Then
            er = SecondChart.PeFunction.Dialog.PopupMenu(1, 1)
        End If

        If ThirdChart.Visible Then
            er = ThirdChart.PeFunction.Dialog.PopupMenu(1, 1)
        End If

    End Sub
    Private Sub ExportResults(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExportButton.Click   ' esporta Tabelle Multiple
        Dim grid As System.Windows.Forms.DataGridView

        If AppState.ShowAssociations Then

            ' The associations table is queried and converted only once per form instance.
            If Not _flagC Then

                AppState.ProbePath = StringTable2.GetString(858412993)   '  tabella associazioni

                Dim dn = AppState.QueryTable(AppState.ProbePath)

                AppState.ProgressValue = 650

                AppState.DataTableToJson(dn)
                AppState.ProgressValue = 0

                _flagC = True
            End If

            grid = ResultsGrid

            Dim sheetName = StringTable2.GetString(858412929)  '"Numero Obs."

            ' The first column's header text decides the sheet name. When neither header matches,
            ' the lock state chooses between residuals and frequencies.
            If (ResultsGrid.Columns(0).HeaderCell.Value = StringTable2.GetString(858412948)) Then  '"Modalità - 1"
                sheetName = StringTable2.GetString(858412643) '"Totale_x"

            ElseIf (ResultsGrid.Columns(0).HeaderCell.Value = StringTable2.GetString(858412664)) Then ' "W Modalità - 1" 
                sheetName = StringTable2.GetString(858412616) ' "Totale_w"  

            Else

                If AppState._isLocked Then
                    sheetName = StringTable2.GetString(858412579) ' "Residui"
                Else
                    sheetName = StringTable2.GetString(858412600) ' "Frequenze"
                End If

            End If

            AppState.ExportGridToExcel(grid, sheetName)  ' tabella associazioni

        ElseIf NotesBox.Visible Then
            ' The notes are saved only on Yes.
            _lastDialogResult = MsgBox(AppState.Messages(1206), MsgBoxStyle.YesNo + MsgBoxStyle.Question)

            If _lastDialogResult = vbYes Then

                Dim Salvaf As New SaveFileDialog()
                Salvaf.FileName = StringTable2.GetString(858412561)
                Salvaf.Filter = StringTable2.GetString(858412778)
                Salvaf.Title = StringTable2.GetString(858412799)
                Salvaf.InitialDirectory = AppState.DefaultExportFolder    ' rec-lastdir

                If Salvaf.ShowDialog() = System.Windows.Forms.DialogResult.OK And Salvaf.FileName <> String.Empty Then

                    ' The folder is remembered before writing, so it is kept even if the write
                    ' fails.
                    Dim nmf As String = Salvaf.FileName : AppState.SaveLastFolder(nmf)  ' aggiorna direttorio 
                    ' WriteAllText replaces any existing file and writes UTF-8 without a byte
                    ' order mark.
                    File.WriteAllText(Salvaf.FileName, NotesBox.Text)

                End If

            End If

        End If

    End Sub
End Class
