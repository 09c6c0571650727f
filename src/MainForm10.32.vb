Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class MainForm10
    Inherits Form

    ' *******************************************************
    Private Sub OnRunButtonClick(sender As Object, e As EventArgs) Handles SortComboBox.SelectionChangeCommitted
        ' *******************************************************

        Dim All_Words As Boolean = False
        Dim Selected As Boolean = False
        Dim warning_depends As Short
        Dim Percentage As String

        ' Uno a default per la tabella contenitrice
        Dim Supp(0) As Single
        Dim Matrix(,) As Single
        Dim Labels() As String
        Dim Count As Integer

        ' Nothing runs unless ModuleVisited is already True. The paths below set it to True again
        ' after their windows close.
        If AppState.ModuleVisited = True Then
            ' okei
        Else
            Exit Sub
        End If

        ' *******************************************************
        If SortComboBox.Text = AppState.Messages(595) & StringTable2.GetText(858426080) Then
            ' *******************************************************
            BuildChart()
            ' Picking the chart sort only builds the chart and swaps the grid for the spacer. No
            ' table work is done on this path.
            RecordsGrid.Visible = False
            SpacerPanel.Visible = True
        Else
            AppState.CurrentAnalysis = StringTable2.GetText(858493794)
            ' Il numero totale delle frequenze per il parametro di soglia
            Dim Total As Integer

            ' ***************************************
            ' Analizzo la griglia di visualizzazione
            ' ***************************************
            Dim HistoColumn As String = RecordsGrid.Columns(0).HeaderText.ToString

            ' ********************************************************************
            ' devo verificare se, per caso, ci sono delle assunzioni precedenti
            ' ********************************************************************
            If RecordsGrid.Visible = True And HistoColumn = StringTable2.GetText(858474244) Then
                ' The confirmation is asked only when the grid is visible, its first header
                ' matches, the filter equals StatusText and the sort is not Messages(1309).
                ' Answering No leaves before any table is touched.
                If FilterComboBox.Text = StatusText And SortComboBox.Text <> AppState.Messages(1309) Then
                    warning_depends = MsgBox(StringTable2.GetText(858493800) & AppState.ekz(2) & StringTable2.GetText(858493713), MsgBoxStyle.YesNo, StringTable2.GetText(858396743))
                    If warning_depends = MsgBoxResult.No Then
                        All_Words = True
                        Exit Sub
                    End If
                End If
            End If
            If FilterComboBox.Text = StatusText And SortComboBox.Text <> AppState.Messages(1309) And All_Words = False Then
                ' ekz(2) is kept here and written back at the end of this branch, because
                ' the input dialog below may change it during the run.
                Percentage = AppState.ekz(2)
                If AppState.TableExists(StringTable2.GetText(858435051)) = False Then
                    ' The input dialog appears only while the grid is hidden. With the grid
                    ' visible, an empty ekz(2) goes straight to the exit below.
                    If AppState.ekz(2) = String.Empty And RecordsGrid.Visible = False Then
                        Dim FormData As New InputForm
                        FormData.ShowDialog()
                    End If
                    ' An empty ekz(2) after the dialog means no value was given, so
                    ' ReadMode goes back to 0 and no table is built.
                    If AppState.ekz(2) = String.Empty Then
                        AppState.ReadMode = 0
                        Exit Sub
                    Else
                        ' prima di andare avanti definisco alcuni elementi (in genere perso dopo aver utilizzato le grid
                        BuildRowNumberedGrid()
                    End If
                End If
                Dim Tabella As String = Nothing
                ' ********************************
                ' primo bottone factorial: si va all'analisi vera e propria
                ' ********************************
                ' definizione della tabella data set principale...
                AppState.BuildQuery(AppState.QueryText, Tabella)
                Dim TabellaGrid As DataTable = AppState.GetTable(AppState.QueryText)
                ' Fewer than four columns stops the run before any table is dropped or created, so
                ' the database is left as it was.
                If TabellaGrid.Columns.Count < 4 Then
                    MsgBox(StringTable2.GetText(858493724), MsgBoxStyle.OkOnly, Nothing)
                    Exit Sub
                End If
                ' Column 0 is left as read. Every null cell in the other columns becomes 0, so
                ' ComputeTables receives only numbers. An empty result skips both loops.
                For _rowIndex = 0 To TabellaGrid.Rows.Count - 1
                    For _columnIndex = 1 To TabellaGrid.Columns.Count - 1
                        If IsDBNull(TabellaGrid.Rows(_rowIndex).Item(_columnIndex)) Then TabellaGrid.Rows(_rowIndex).Item(_columnIndex) = 0
                    Next
                Next

                ' ComputeTables receives a copy, so TabellaGrid is not handed on. The New
                ' DataTable is replaced by the copy at once.
                Dim NuovaTab As New DataTable
                NuovaTab = TabellaGrid.Copy

                ' Inizializzo la lista dei descrittori, per l'importazione dal database
                AppState.ProbePath = StringTable2.GetText(858493836)

                Dim tabella2 As DataTable = AppState.GetTable(AppState.ProbePath)

                ' ColumnNames is sized to the full column count, but index 0 is never filled.
                ' Names start at 1 to match the data columns after the first.
                ReDim AppState.ColumnNames(tabella2.Columns.Count - 1)
                For _rowIndex = 1 To tabella2.Columns.Count - 1
                    AppState.ColumnNames(_rowIndex) = tabella2.Columns(_rowIndex).ColumnName
                Next

                ' The link table is dropped, then rebuilt from the query below and saved under the
                ' same name. Each later drop is likewise followed by the statement run after it.
                AppState.DropTable(StringTable2.GetText(858431817))
                ' RESET DescLinkTabelleSQL
                AppState.ProbePath = StringTable2.GetText(858496606)
                AppState.ExecuteSql(AppState.ProbePath)
                ' ********************************************************************
                ' questa tabella è il tassello essenziale dell'operazione
                ' ********************************************************************
                AppState.ProbePath = StringTable2.GetText(858496719)
                Dim TabellaLink As DataTable = AppState.GetTable(AppState.ProbePath)
                Dim TabellaTesto As String = StringTable2.GetText(858431817)
                AppState.SaveTable(TabellaLink, TabellaTesto)
                AppState.ProbePath = StringTable2.GetText(858496664)
                Dim ChiaviPrimarie As DataTable = AppState.GetTable(AppState.ProbePath)
                AppState.DropTable(StringTable2.GetText(858435292))
                AppState.ProbePath = StringTable2.GetText(858493406)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.DropTable(StringTable2.GetText(858493047))
                AppState.ProbePath = StringTable2.GetText(858493001)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.DropTable(StringTable2.GetText(858493158))
                AppState.ProbePath = StringTable2.GetText(858493130)
                AppState.ExecuteSql(AppState.ProbePath)
                Total = ChiaviPrimarie.Rows.Count
                ' ******************************************************************************
                ' aggiustamenti per l'analisi delle tabelle cross
                ' ******************************************************************************
                AppState.AnalysisType = 13
                ' CrossTableMode is True only for the ComputeTables call and the gallery window.
                ' It is turned off as soon as the window closes.
                AppState.CrossTableMode = True
                DataProcessor.ComputeTables(NuovaTab, Matrix, Labels, Count, Supp, StringTable2.GetText(858493794), Selected)
                AppState.ExtendedOutput = False
                Dim FormGlobal As New GalleryForm
                FormGlobal.ShowDialog()
                AppState.ViewMode = AppState.ReportType
                AppState.AnalysisType = Nothing
                ' flag that specifies that this module has been visited
                AppState.ModuleVisited = True
                AppState.CrossTableMode = False
                ' The four tables set up above are dropped once the gallery closes, so none of
                ' them carries over into the next click.
                AppState.DropTable(StringTable2.GetText(858431817))
                AppState.DropTable(StringTable2.GetText(858435292))
                AppState.DropTable(StringTable2.GetText(858493047))
                AppState.DropTable(StringTable2.GetText(858493158))
                AppState.ekz(2) = Percentage
            Else
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                AppState.DropTable(StringTable2.GetText(858431817))
                ' RESET DescLinkTabelleSQL
                AppState.ProbePath = StringTable2.GetText(858496606)
                AppState.ExecuteSql(AppState.ProbePath)
                ' ********************************************************************
                ' questa tabella è il tassello essenziale dell'operazione
                ' ********************************************************************
                AppState.ProbePath = StringTable2.GetText(858496719)
                Dim TabellaLink As DataTable = AppState.GetTable(AppState.ProbePath)
                Dim TabellaTesto As String = StringTable2.GetText(858431817)
                AppState.SaveTable(TabellaLink, TabellaTesto)
                AppState.ProbePath = StringTable2.GetText(858496664)
                Dim ChiaviPrimarie As DataTable = AppState.GetTable(AppState.ProbePath)
                Total = ChiaviPrimarie.Rows.Count
                ' This table is the one checked at the start of the first branch. It is dropped
                ' here and the statement below is run before BuildQuery reads the main query.
                AppState.DropTable(StringTable2.GetText(858435051))
                AppState.ProbePath = StringTable2.GetText(858493267)
                AppState.ExecuteSql(AppState.ProbePath)
                Dim Tabella As String = Nothing
                AppState.BuildQuery(AppState.QueryText, Tabella)
                ' ********************************************************************
                ' questa tabella è il tassello essenziale dell'operazione
                ' ********************************************************************
                Dim TabellaInput As DataTable = AppState.GetTable(AppState.QueryText)
                For _rowIndex = 0 To TabellaInput.Rows.Count - 1
                    For _columnIndex = 1 To TabellaInput.Columns.Count - 1
                        ' Convert.ToString turns DBNull into an empty string, so both null and
                        ' empty cells become 0 here. The first branch replaces only DBNull cells.
                        If Convert.ToString(TabellaInput.Rows(_rowIndex).Item(_columnIndex)) = String.Empty Then TabellaInput.Rows(_rowIndex).Item(_columnIndex) = 0
                    Next
                Next

                ' **********************************************************************************************************
                ' FORM VARIABLE -> USED
                ' **********************************************************************************************************
                If SortComboBox.Text = AppState.Messages(1309) Then
                    ' A non-empty _selectedName replaces ekz(4). An empty one keeps
                    ' whatever value was there before.
                    If _selectedName <> String.Empty Then
                        AppState.ekz(4) = _selectedName
                    End If
                    ' **********************************************************************************************************
                    ' ordinary cols: in this case the form VariableAnalysis is bypassed
                    ' **********************************************************************************************************
                    If AppState.ekz(4) <> String.Empty Then
                        ' ***********************************************************************
                        ' istruzione di apertura modulo in causa
                        ' ***********************************************************************
                        AppState.ReadMode = 544
                        ' ReadMode is set to 544 before the options dialog and read back after it
                        ' closes. 3 closes the dialog, 1 opens the dendrogram and 2 opens the
                        ' charts. Any other value falls through and the method ends with nothing
                        ' more done.
                        Dim FormCal2 As New OptionsDialog2
                        FormCal2.ShowDialog()
                        If AppState.ReadMode = 3 Then
                            AppState.ReadMode = 0
                            My.Forms.OptionsDialog2.Close()
                            Exit Sub
                        ElseIf AppState.ReadMode = 1 Then
                            AppState.ReadMode = 0
                            ' DendrogramMode, ekz(7), ReadMode 341 and FlowLevel 4 hold
                            ' only while the dendrogram window is open. All of them are set back
                            ' to their defaults once it closes.
                            AppState.DendrogramMode = True
                            AppState.ekz(7) = StringTable2.GetText(858391784)
                            ' salvo l'ID del metodo keywords
                            AppState.ReadMode = 341
                            ' mantiene il flusso del programma all'interno delle enniadi
                            AppState.FlowLevel = 4
                            ' The same table is dropped both before and after the dendrogram
                            ' window, so none is left from an earlier run or for the next one.
                            AppState.DropTable(StringTable2.GetText(858405609))
                            Dim FormTabDen As New GalleFen.ExportForm
                            FormTabDen.ShowDialog()
                            AppState.FlowLevel = 0
                            AppState.ekz(7) = String.Empty
                            AppState.DendrogramMode = False
                            AppState.ReadMode = 0
                            AppState.DropTable(StringTable2.GetText(858405609))
                            AppState.DropTable(StringTable2.GetText(858493521))
                            AppState.DropTable(StringTable2.GetText(858429046))
                            AppState.ekz(19) = String.Empty
                            ' resets all variables and elements
                            ReportBuilder.ResetAll()
                            Exit Sub
                        ElseIf AppState.ReadMode = 2 Then
                            AppState.ReadMode = 0
                            AppState.ekz(12) = StringTable2.GetText(858493390)
                            Dim FormCharts As New GalleFen.FormTabCharts
                            FormCharts.ShowDialog()
                            ' ****************************************************
                            ' resets 
                            ' ****************************************************
                            AppState.ChartCounter = 0
                            ' After the chart window the counter is reset and the two tables are
                            ' dropped. ModuleVisited is set so the next click passes the check at
                            ' the top.
                            AppState.DropTable(StringTable2.GetText(858435051))
                            AppState.DropTable(StringTable2.GetText(858406051))
                            AppState.ModuleVisited = True
                            Exit Sub
                        End If
                        ' end factorial base (word - word)
                    Else ' end of group selection (pressing new selected group)
                        ' When Parameters(4) is empty, the chart window opens directly and the
                        ' options dialog is skipped.
                        AppState.ekz(12) = StringTable2.GetText(858493390)
                        Dim FormCharts As New GalleFen.FormTabCharts
                        FormCharts.ShowDialog()
                        ' ****************************************************
                        ' resets 
                        ' ****************************************************
                        AppState.ChartCounter = 0
                        AppState.DropTable(StringTable2.GetText(858435051))
                        AppState.DropTable(StringTable2.GetText(858406051))
                        AppState.ModuleVisited = True
                        Exit Sub
                    End If
                Else
                    ' tutto il resto: analisi di variabili edla visualizzazione della griglia del modulo attuale
                    ' aggiustamenti necessari al programma
                    AppState.DropTable(StringTable2.GetText(858435292))
                    AppState.ProbePath = StringTable2.GetText(858493406)
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.DropTable(StringTable2.GetText(858493047))
                    AppState.ProbePath = StringTable2.GetText(858493001)
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.DropTable(StringTable2.GetText(858493158))
                    AppState.ProbePath = StringTable2.GetText(858493130)
                    AppState.ExecuteSql(AppState.ProbePath)
                    ' This table is dropped on this path and is not created again by it.
                    AppState.DropTable(StringTable2.GetText(858435051))

                    ' ******************************************************************************
                    ' aggiustamenti per l'analisi delle tabelle cross
                    ' ******************************************************************************
                    ReDim AppState.ColumnNames(TabellaInput.Columns.Count - 1)
                    ' As in the cross-table branch, index 0 of ColumnNames stays unset. Here the
                    ' names come from the input table itself.
                    For _rowIndex = 1 To TabellaInput.Columns.Count - 1
                        AppState.ColumnNames(_rowIndex) = TabellaInput.Columns(_rowIndex).ColumnName
                    Next
                    AppState.AnalysisType = 13
                    Dim TabellazioGlob As DataTable = New DataTable
                    TabellazioGlob = TabellaInput.Copy
                    ' elr(16) is 1 only around this ComputeTables call. The cross-table
                    ' branch uses CrossTableMode for the same step instead.
                    AppState.elr(16) = 1
                    DataProcessor.ComputeTables(TabellazioGlob, Matrix, Labels, Count, Supp, StringTable2.GetText(858493794), Selected)
                    AppState.elr(16) = 0
                    AppState.ExtendedOutput = False
                    Dim FormGlobal As New GalleryForm
                    FormGlobal.ShowDialog()
                    AppState.ViewMode = AppState.ReportType
                    AppState.AnalysisType = Nothing
                    AppState.DropTable(StringTable2.GetText(858431817))
                    AppState.DropTable(StringTable2.GetText(858435292))
                    AppState.DropTable(StringTable2.GetText(858493047))
                    AppState.DropTable(StringTable2.GetText(858493158))
                    ' flag that specifies that this module has been visited
                    AppState.ModuleVisited = True
                End If
            End If
        End If

    End Sub

    ' ********************
    Private Sub BindSummaryTable()
        ' ********************
        ' toglie dallo schermo la tabella visibile e costruisce la nuova tabella
        ' ********************
        Dim Tabellazio As New DataTable
        ' The summary has one row per text, holding an identifier column and one column with all
        ' of that text's entries joined together.
        Tabellazio.Columns.Add(StringTable2.GetText(858405189))
        Tabellazio.Columns.Add(StringTable2.GetText(858405279))
        ' ********************
        ' ormai la semplificazione è avvenuta a monte
        ' ********************
        AppState.ProbePath = StringTable2.GetText(858493480)
        Dim DescTabellazio As DataTable = AppState.GetTable(AppState.ProbePath)

        ' One query is run per text, with the text id placed between two fixed fragments of the
        ' query.
        For _rowIndex = 0 To DescTabellazio.Rows.Count - 1
            Dim id_testo As String = CStr(DescTabellazio.Rows(_rowIndex).Item(0))
            AppState.ProbePath = StringTable2.GetText(858493672) & id_testo & StringTable2.GetText(858493609)
            Dim SelkAnalTabella As DataTable = AppState.GetTable(AppState.ProbePath)

            Dim TabellaRighe As DataRow = Tabellazio.NewRow
            ' The identifier column and the joined column both take their values from the per-text
            ' query, not from the descriptor table.
            TabellaRighe(StringTable2.GetText(858405189)) = SelkAnalTabella.Rows(0).Item(0)
            For _columnIndex = 0 To SelkAnalTabella.Rows.Count - 1
                ' Each per-text row adds its column 1 value passed through a late-bound Strings
                ' function, then a separator, then its column 2 value formatted with one substring
                ' replaced, then a closing separator.
                TabellaRighe(StringTable2.GetText(858405279)) += NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetText(858401983), New Object() {SelkAnalTabella.Rows(_columnIndex).Item(1)}, Nothing, Nothing, Nothing) & StringTable2.GetText(858410043) & Replace(Format(SelkAnalTabella.Rows(_columnIndex).Item(2), StringTable2.GetText(858392567)), StringTable2.GetText(858393101), StringTable2.GetText(858393109)) & StringTable2.GetText(858417657)
            Next
            Tabellazio.Rows.Add(TabellaRighe)
        Next
        ' ********************
        ' ********************
        RecordsGrid.DataSource = Nothing
        ' DataSource is set to Nothing just before this because clearing the rows of a data-bound
        ' DataGridView throws; the new table is bound only after the grid is empty.
        RecordsGrid.Rows.Clear()
        RecordsGrid.DataSource = Tabellazio
        PrimaryChart.Visible = False
        SpacerPanel.Visible = True
    End Sub

End Class
