' Drives an analysis form in three steps. Picking a source fills a list view with items whose
' counts become percentages. The session handler imports data, builds a numbered lookup table,
' runs the calculation, and then drops and recreates working tables before opening a chart window.
' The export routine turns query results into stored result and profile tables and writes the
' scores that pass a threshold to a text file. The steps share state through AppState: ProbePath
' is reassigned before each query, command or count and read by the AppState call that follows,
' and ReadMode values choose branches. Option Strict Off allows the implicit Object, Double and
' Integer conversions and the late-bound call used below.
Option Strict Off
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Management
Imports System.IO

Partial Friend NotInheritable Class AnalysisForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Used as a flag by BuildNumberedTable. It is reset to 0 on each call and set to 1 only when
    ''' both tables it checks already exist, which skips the rebuild.
    ''' </summary>
    Private _savedWidth As Short

#Region "Private Function"
    ''' <summary>
    ''' Runs on each source selection. It works out a unit count, loads the items for the selected
    ''' source into FileListView, sets the scope radios from how many items arrived, and rewrites
    ''' each item's count as a percentage of the unit count.
    ''' </summary>
    Private Sub RefreshResults(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SourceComboBox.SelectedIndexChanged
        FileListView.Items.Clear() : FileListView.Refresh()
        FileListView.Columns.Clear()
        FileListView.View = View.Details
        Dim loader As ColumnLoader
        Dim C_Nome As String = SourceComboBox.Text
        Dim nAnalysisUnits As Integer = 0
        Dim addText As String
        Dim nVariables As Integer
        Dim DTInt As DataTable
        Dim rowIndex As Integer
        Dim selectedValue As Object
        ' Any entry other than the special one gets its unit count from a record count. The
        ' special entry gets it from a table that may not exist.
        If SourceComboBox.Text <> StringTable2.GetString(858540363) Then
            AppState.ProbePath = StringTable2.GetString(858364927)
            AppState.ProbeLength = 0
            ' ProbeLength is zeroed first because GetRecordCount fills it by reference, so no
            ' earlier value carries over.
            AppState.GetRecordCount(AppState.ProbePath, AppState.ProbeLength)
            nAnalysisUnits = CInt(AppState.ProbeLength)
            ' The selected name goes into this text twice. LoadColumns reads the result below, so
            ' this assignment must come before it.
            AppState.ProbePath = StringTable2.GetString(858284942) & C_Nome & _
                StringTable2.GetString(858532788) & C_Nome & StringTable2.GetString(858416017)
        Else
            AppState.TableName = StringTable2.GetString(858536450)
            If AppState.TableExists(AppState.TableName) Then
                nAnalysisUnits = 0
                AppState.ProbePath = StringTable2.GetString(858539409)
                DTInt = AppState.GetTable(AppState.ProbePath)
                ' Sums column 1 of every row into the unit count. Each value is converted
                ' implicitly to Integer, so a DBNull cell throws InvalidCastException.
                For rowIndex = 0 To DTInt.Rows.Count - 1
                    nAnalysisUnits += DTInt.Rows(rowIndex).Item(1)
                Next
            Else
                selectedValue = SourceComboBox.SelectedItem
                ' When the table is missing, the special entry is removed from the combo box and
                ' the method returns with the list view still cleared.
                SourceComboBox.Items.Remove(StringTable2.GetString(858540363))
                SourceComboBox.Refresh()
                Exit Sub
            End If
        End If

        ' Cleared again just before loading, so LoadColumns starts from an empty view whichever
        ' branch ran.
        FileListView.Items.Clear() : FileListView.Refresh()
        FileListView.Columns.Clear()
        addText = String.Empty
        loader = New ColumnLoader
        loader.LoadColumns(FileListView, AppState.ProbePath, addText)
        nVariables = FileListView.Items.Count
        ' Exactly two items force the elements option and disable the scope option. Any other
        ' count enables scope, and ModeTwoRadio decides which option is checked.
        If nVariables = 2 Then
            _hasTwoItems = True
            ScopeFileRadio.Enabled = False
            ElementsRadio.Checked = True : ElementsRadio.Enabled = True
        Else
            If ModeTwoRadio.Checked Then
                ScopeFileRadio.Enabled = True : ElementsRadio.Checked = True
                ElementsRadio.Enabled = True
            Else
                ScopeFileRadio.Enabled = True : ScopeFileRadio.Checked = True
                ElementsRadio.Enabled = False
            End If
            _hasTwoItems = False
        End If
        ' The unit count comes from whichever branch ran above.
        ApplyPercentages(nAnalysisUnits)
    End Sub
#End Region

#Region "Ricalcola le percentuali"
    ''' <summary>
    ''' Rewrites sub-item 1 of every item as count / units * 100, using the format string and suffix
    ''' from StringTable2. For example, a count of 25 with 200 units gives 12.5 before formatting.
    ''' Val returns Double, so zero units gives Infinity or NaN instead of an exception. The method
    ''' expects at least two columns after LoadColumns.
    ''' </summary>
    Private Sub ApplyPercentages(ByRef nAnalysisUnits As Integer)
        Dim firstIndex As Integer = 0
        ' The index is a Short, so a list with more than 32768 items overflows the loop bound.
        For itemIndex As Short = firstIndex To FileListView.Items.Count - 1
            FileListView.Items(itemIndex).SubItems(1).Text = _
          Format(Val(FileListView.Items(itemIndex).SubItems(1).Text) / _
          (nAnalysisUnits) * 100, StringTable2.GetString(858383142)) & StringTable2.GetString(858728557)
        Next
        FileListView.Refresh()
        FileListView.Columns(0).Text = String.Empty
        FileListView.Columns(1).Text = String.Empty
        FileListView.View = View.Details
        FileListView.Columns(0).Text = StringTable2.GetString(858668102)
        FileListView.Columns(1).Text = StringTable2.GetString(858475739)
        ' The "/" operator yields a Double that is rounded to an Integer width. A 500-pixel view
        ' gives columns of 300 and 175.
        FileListView.Columns(0).Width = FileListView.Width * 60 / 100
        FileListView.Columns(1).Width = FileListView.Width * 35 / 100
    End Sub
#End Region

#Region "Nuova analisi"
    ''' <summary>
    ''' Resets the session state and imports data unless ReadMode is 22222. It shows a progress
    ''' window while the numbered table is built and the calculation runs. It then drops and
    ''' recreates working tables and either prepares for ReadMode 21212 or opens the chart window.
    ''' </summary>
    Private Sub StartSession() Handles CancelButton.Click
        AppState.ActiveStep = 0 : AppState.elr(15) = 2 : AppState.elr(7) = 0
        AppState.ekz(13) = StringTable2.GetString(858391784) : AppState.MoreInfoEnabled = False
        AppState.ValidationCode = 99
        AppState.elr(16) = 2
        AppState.ekz(13) = StringTable2.GetString(858395886)
        AppState.ShowPrintReport = False
        Dim chartWindow As ChartForm
        Dim ffq As New MainForm2
        ' Set to 2 after the earlier 99, so a 99 seen after ImportCsvFile must have been set
        ' during the import.
        AppState.ValidationCode = 2
        Dim tableName As String
        If AppState.ReadMode <> 22222 Then
            DataImportModule.ImportCsvFile()
            If AppState.ValidationCode = 99 Then
                ' A failed import stops the timer, empties the progress bar and lookup text, and
                ' ends the session before any table work.
                RefreshTimer.Stop() : ScanProgress.Properties.Value = 0
                ScanProgress.Properties.Text = String.Empty
                ScanProgress.Refresh() : ScanProgress.Enabled = False
                FileLookup.Text = String.Empty
                Exit Sub
            End If
            If AppState.ResetRequested = True Then Exit Sub
        End If
        AppState.ReadMode = 2
        AppState.elj = 2
        ' MainForm2 is shown modelessly with only its labels and progress indicator visible.
        ' Refresh paints it before the blocking work that follows.
        ffq.BackColor = ColorTranslator.FromOle(&HC0FFFF)
        ffq.HeaderLabel.BackColor = ColorTranslator.FromOle(&HC0FFFF)
        ffq.MessageLabel.BackColor = ColorTranslator.FromOle(&HC0FFFF)
        ffq.Text = AppState.Messages(1410)
        ffq.HeaderLabel.Text = AppState.Messages(407)
        ffq.MessageLabel.Text = UCase(AppState.Messages(219))
        ffq.HeaderLabel.Visible = True
        ffq.MessageLabel.Visible = True
        ffq.InfoLabel.Visible = False
        ffq.FirstOption.Visible = False
        ffq.SecondOption.Visible = False
        ffq.ThirdOption.Visible = False
        ffq.OkButton.Visible = False
        ffq.ProgressIndicator.Visible = True
        ffq.Show()
        ffq.Refresh()
        ' The numbered table is built before RunCalculation, which runs while the progress window
        ' is open.
        BuildNumberedTable()
        ReportBuilder.RunCalculation()
        ffq.Close()

        ' An elj of 99 after the calculation ends the session, and the working tables
        ' below are left untouched.
        If AppState.elj = 99 Then
            Exit Sub
        End If
        tableName = StringTable2.GetString(858435212)
        AppState.DropTable(tableName)
        tableName = StringTable2.GetString(858431841)
        AppState.DropTable(tableName)
        AppState.ProbePath = StringTable2.GetString(858539055)
        AppState.ExecuteSql(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(858675586)
        AppState.ExecuteSql(AppState.ProbePath)
        AppState.AnalysisKind = 8
        AppState.ValidationCode = 99
        ' A first value from UnitCount is replaced right after the command below runs. It is read
        ' back through GetNumericValue.
        AppState.SelectedUnits = AppState.UnitCount
        AppState.elr(13) = 3
        tableName = StringTable2.GetString(858380373)
        AppState.DropTable(tableName)
        AppState.ProbePath = StringTable2.GetString(858540028)
        AppState.ExecuteSql(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(858685864)
        AppState.ProbeLength = 0
        ' GetNumericValue fills ProbeLength by reference. CShort throws OverflowException for
        ' values above 32767.
        AppState.GetNumericValue(AppState.ProbePath, AppState.ProbeLength)
        AppState.SelectedUnits = CShort(AppState.ProbeLength)
        AppState.TableName = StringTable2.GetString(858382138)
        If Not AppState.TableExists(AppState.TableName) Then
            ' Str puts a leading space before a positive number and Trim removes it, so a
            ' UnitCount of 12 is inserted as "12".
            AppState.ProbePath = StringTable2.GetString(858539525) + Trim(Str(AppState.UnitCount)) + StringTable2.GetString(858539660)
            AppState.ExecuteSql(AppState.ProbePath)
        End If
        ' Read again after the table may have been created. UnitCount then takes the new value,
        ' and the second create command uses it.
        AppState.ProbePath = StringTable2.GetString(858685864)
        AppState.ProbeLength = 0
        AppState.GetNumericValue(AppState.ProbePath, AppState.ProbeLength)
        AppState.SelectedUnits = CShort(AppState.ProbeLength)
        AppState.UnitCount = AppState.SelectedUnits
        AppState.TableName = StringTable2.GetString(858392515)
        If Not AppState.TableExists(AppState.TableName) Then
            AppState.ProbePath = StringTable2.GetString(858676073) + Trim(Str(AppState.UnitCount)) + StringTable2.GetString(858676017)
            AppState.ExecuteSql(AppState.ProbePath)
        End If
        ' These drops include both tables that BuildNumberedTable checks (858435292 and
        ' 858431817), so the next session rebuilds the numbered table.
        tableName = StringTable2.GetString(858435081)
        AppState.DropTable(tableName)
        tableName = StringTable2.GetString(858435303)
        AppState.DropTable(tableName)
        tableName = StringTable2.GetString(858435327)
        AppState.DropTable(tableName)
        tableName = StringTable2.GetString(858435273)
        AppState.DropTable(tableName)
        tableName = StringTable2.GetString(858435292)
        AppState.DropTable(tableName)
        tableName = StringTable2.GetString(858435247)
        AppState.DropTable(tableName)
        tableName = StringTable2.GetString(858435256)
        AppState.DropTable(tableName)
        tableName = StringTable2.GetString(858406747)
        AppState.DropTable(tableName)
        tableName = StringTable2.GetString(858435212)
        AppState.DropTable(tableName)
        tableName = StringTable2.GetString(858431841)
        AppState.DropTable(tableName)
        tableName = StringTable2.GetString(858431865)
        AppState.DropTable(tableName)
        tableName = StringTable2.GetString(858431817)
        AppState.DropTable(tableName)
        tableName = StringTable2.GetString(858431776)
        AppState.DropTable(tableName)
        tableName = StringTable2.GetString(858431807)
        AppState.DropTable(tableName)
        ' VB's And evaluates both comparisons.
        If AppState.ekz(60) = StringTable2.GetString(858544569) And _
                AppState.ekz(62) <> StringTable2.GetString(858391784) Then
            ' In this branch four more tables are dropped, and no chart window opens.
            AppState.ReadMode = 21212
            tableName = StringTable2.GetString(858433896)
            AppState.DropTable(tableName)
            tableName = StringTable2.GetString(858406782)
            AppState.DropTable(tableName)
            tableName = StringTable2.GetString(858382138)
            AppState.DropTable(tableName)
            tableName = StringTable2.GetString(858431807)
            AppState.DropTable(tableName)
        Else
            AppState.elr(13) = 3
            AppState._isLocked = True
            AppState.SaveSelectedData()
            AppState.LinksEnabled = True
            AppState._isLocked = True
            AppState.ShowPrintReport = False
            ' ShowDialog blocks until the chart window closes, so the ReadMode tests below see any
            ' value set while it was open.
            chartWindow = New ChartForm
            chartWindow.ShowDialog(Me)
            If AppState.ReadMode <> 69 Then Me.Dispose()

            ' A ReadMode of 69 keeps the form: it is unlocked and shown again. Any other value
            ' disposes it first.
            If AppState.ReadMode = 69 Then
                AppState._isLocked = False
                Me.Show()
                AppState.ResetCursor()
            Else
                Me.WindowState = FormWindowState.Maximized
                AppState.ResetCursor()
            End If
        End If
    End Sub
#End Region

#Region "Elenco numerato"
    ''' <summary>
    ''' Builds a numbered lookup table from a query result, one row per source row. The table is
    ''' stored only when it and the other checked table do not both exist already.
    ''' </summary>
    Private Sub BuildNumberedTable()
        _savedWidth = 0
        Dim Dt2 As DataTable
        Dim C_HIDDEN As String
        Dim DT1 As DataTable
        Dim NumberCaption As String
        Dim nrw As DataRow
        Dim firstTable As String = StringTable2.GetString(858435292)
        ' Both tables must exist to skip the rebuild. The second is the one stored at the end of
        ' this method.
        If AppState.TableExists(firstTable) Then
            C_HIDDEN = StringTable2.GetString(858431817)
            If AppState.TableExists(C_HIDDEN) Then _savedWidth = 1
        End If

        If _savedWidth = 0 Then
            ' A command runs first, and then the query whose rows are numbered.
            AppState.ProbePath = StringTable2.GetString(858544530)
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(858307234)
            DT1 = AppState.GetTable(AppState.ProbePath)
            Dt2 = New DataTable
            Dt2.Columns.Add(StringTable2.GetString(858444171))
            Dt2.Columns.Add(StringTable2.GetString(858392344))
            Dt2.Columns.Add(StringTable2.GetString(858509676))
            ' Index 0 becomes number 1. Indexes 0 through 8 (numbers 1 to 9) get an extra prefix,
            ' and from index 9 on ("10") the number stands alone. The third column keeps the plain
            ' integer i + 1.
            For i As Integer = 0 To DT1.Rows.Count - 1
                NumberCaption = Nothing
                If i < 9 Then
                    NumberCaption = StringTable2.GetString(858418117) + Format(Trim(Str(i + 1)), "")
                Else
                    NumberCaption = Format(Trim(Str(i + 1)), "")
                End If
                nrw = Dt2.NewRow
                nrw(StringTable2.GetString(858444171)) = StringTable2.GetString(858482030) & NumberCaption
                nrw(StringTable2.GetString(858392344)) = DT1.Rows(i).Item(0)
                nrw(StringTable2.GetString(858509676)) = i + 1
                Dt2.Rows.Add(nrw)
            Next
            ' Stored under the same name checked above, so a later call skips the rebuild until
            ' StartSession drops it.
            C_HIDDEN = StringTable2.GetString(858431817)
            AppState.StoreTable(Dt2, C_HIDDEN)
        End If
    End Sub
#End Region

#Region "Esporta report"
    ''' <summary>
    ''' Copies a query result into a stored result table, with nulls set to 0. Unless ReadMode is
    ''' 9999 and within a 10000-row cap, it builds a value matrix, passes it to ComputeProfiles and
    ''' stores the returned values as a profile table. It shows the source rows in ResultsGrid and
    ''' writes the scores at or above 3.84 to a user-chosen file, dropping the working tables
    ''' afterwards.
    ''' </summary>
    Private Sub ExportReport(ByRef reportName As String)
        Dim resultTable As DataTable, distanceTable As DataTable
        Dim fileName As String
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim k As Integer = 0
        Dim threshold As Single
        Dim roundedValue As Short
        Dim standardize As Boolean
        Dim resultName As String, distanceName As String
        Dim values As Single(,)
        Dim defaultName As String
        Dim nColumns As Long, nRows As Long
        Dim tableFound As Short
        Dim saveDialog As SaveFileDialog
        Dim dataTable As DataTable, sourceTable As DataTable, labelTable As DataTable, headerTable As DataTable
        Dim modeText As String, queryText As String
        Dim columnTotals As Integer()
        Dim newRow As DataRow, valueRow As DataRow
        Dim lineCount As Integer
        Dim scoreTable As DataTable
        Dim line As String
        Dim termRow As DataRow
        Dim termArgs As Object()
        Dim termCopyBack As Boolean()
        Dim termValue As Object
        Dim tableName As String = StringTable2.GetString(858544177)
        AppState.DropTable(tableName)
        AppState.ProbePath = StringTable2.GetString(858544133)
        AppState.ExecuteSql(AppState.ProbePath)
        tableName = StringTable2.GetString(858435051)
        AppState.DropTable(tableName)
        modeText = String.Empty
        If AppState.OutputMode = 1 Then
            modeText = StringTable2.GetString(858304818)
        Else
            modeText = StringTable2.GetString(858304829)
        End If
        tableName = StringTable2.GetString(858305087)
        AppState.DropTable(tableName)
        ' The report name is inserted twice into this command text.
        AppState.ProbePath = StringTable2.GetString(858304780) & reportName & StringTable2.GetString(858311312) & _
            reportName & StringTable2.GetString(858312113)
        AppState.ExecuteSql(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(858544310)
        AppState.ExecuteSql(AppState.ProbePath)
        tableName = StringTable2.GetString(858305087)
        AppState.DropTable(tableName)
        queryText = String.Empty
        ' BuildQuery fills AppState.QueryText by reference, and the next line runs it.
        AppState.BuildQuery(AppState.QueryText, queryText)
        sourceTable = AppState.GetTable(AppState.QueryText)
        ' Nulls in columns 1 onward become 0. Column 0 keeps its value as the row key.
        For i = 0 To sourceTable.Rows.Count - 1
            For j = 1 To sourceTable.Columns.Count - 1
                If IsDBNull(sourceTable.Rows(i)(j)) Then
                    sourceTable.Rows(i)(j) = 0
                End If
            Next
        Next
        tableName = StringTable2.GetString(858306779)
        AppState.DropTable(tableName)
        AppState.ProbePath = StringTable2.GetString(858308840)
        resultTable = New DataTable
        resultTable.Columns.Add(StringTable2.GetString(858444171))
        ' After this loop i equals Columns.Count - 1, so the lines below add the last column with
        ' a different closing suffix. The source needs at least two columns.
        For i = 1 To sourceTable.Columns.Count - 2
            AppState.ProbePath = AppState.ProbePath & StringTable2.GetString(858416124) & _
                Trim(sourceTable.Columns(i).ColumnName.ToString) & StringTable2.GetString(858441995)
            resultTable.Columns.Add(sourceTable.Columns(i).ColumnName.ToString)
        Next
        AppState.ProbePath = AppState.ProbePath & StringTable2.GetString(858416124) & _
            Trim(sourceTable.Columns(i).ColumnName.ToString) & StringTable2.GetString(858392449)
        resultTable.Columns.Add(sourceTable.Columns(i).ColumnName.ToString)
        AppState.ExecuteSql(AppState.ProbePath)
        For i = 0 To sourceTable.Rows.Count - 1
            newRow = resultTable.NewRow
            newRow(StringTable2.GetString(858444171)) = sourceTable.Rows(i)(0)
            For j = 1 To sourceTable.Columns.Count - 1
                newRow(sourceTable.Columns(j).ColumnName.ToString) = sourceTable.Rows(i)(j)
            Next
            resultTable.Rows.Add(newRow)
        Next
        resultName = StringTable2.GetString(858306779)
        AppState.StoreTable(resultTable, resultName)
        tableName = StringTable2.GetString(858435051)
        AppState.DropTable(tableName)
        ' A ReadMode of 9999 stops after the result table is stored.
        If AppState.ReadMode <> 9999 Then
            AppState.ProbePath = StringTable2.GetString(858545149)
            sourceTable = AppState.GetTable(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(858544712)
            labelTable = AppState.GetTable(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(858315029)
            dataTable = AppState.GetTable(AppState.ProbePath)
            nRows = dataTable.Rows.Count
            nColumns = dataTable.Columns.Count - 1
            ' More than 10000 rows shows a warning and skips the profile and export.
            If nRows > 10000 Then
                MsgBox(AppState.Messages(253), MsgBoxStyle.Exclamation, StringTable2.GetString(858396743))
                System.Windows.Forms.Cursor.Current = Cursors.Default
            Else
                ' columnTotals has indexes 0 to 250, so at most 250 value columns fit. In values,
                ' row i goes to index i + 1, and column 0 and row 0 stay unused.
                columnTotals = New Integer(250) {}
                values = New Single(CInt(nColumns), CInt(nRows)) {}
                For i = 0 To dataTable.Rows.Count - 1
                    For j = 1 To dataTable.Columns.Count - 1
                        columnTotals(j) += dataTable.Rows(i)(j)
                        values(j, i + 1) = dataTable.Rows(i)(j)
                    Next
                Next
                standardize = True
                AppState.ReadMode = 1911
                ReportBuilder.ComputeProfiles(columnTotals, values, nRows, CInt(nColumns), standardize)
                tableName = StringTable2.GetString(858306729)
                AppState.DropTable(tableName)
                distanceTable = New DataTable
                AppState.ProbePath = StringTable2.GetString(858284942) & reportName & StringTable2.GetString(858314829) & _
                    reportName & StringTable2.GetString(858308308) & reportName & StringTable2.GetString(858416017)
                headerTable = AppState.GetTable(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858314809)
                distanceTable.Columns.Add(StringTable2.GetString(858481796))
                ' Same pattern as above: every header but the last gets one suffix, and the last,
                ' at k = Count - 1, gets another.
                For k = 0 To headerTable.Rows.Count - 2
                    AppState.ProbePath = AppState.ProbePath & StringTable2.GetString(858416124) & _
                        headerTable.Rows(k)(0) & StringTable2.GetString(858481863)
                    distanceTable.Columns.Add(CStr(headerTable.Rows(k)(0)), Type.GetType(StringTable2.GetString(858440778)))
                Next
                k = headerTable.Rows.Count - 1
                AppState.ProbePath = AppState.ProbePath & StringTable2.GetString(858416124) & _
                    headerTable.Rows(k)(0) & StringTable2.GetString(858481879)
                distanceTable.Columns.Add(CStr(headerTable.Rows(k)(0)), Type.GetType(StringTable2.GetString(858440778)))
                AppState.ExecuteSql(AppState.ProbePath)
                ' values is read after ComputeProfiles received the array, which could change its
                ' elements. The profile table therefore stores the values as they stand after that
                ' call.
                For i = 0 To dataTable.Rows.Count - 1
                    valueRow = distanceTable.NewRow
                    valueRow(StringTable2.GetString(858481796)) = dataTable.Rows(i)(0)
                    For j = 1 To dataTable.Columns.Count - 1
                        valueRow(dataTable.Columns(j).ColumnName.ToString) = values(j, i + 1)
                    Next
                    distanceTable.Rows.Add(valueRow)
                Next
                distanceName = StringTable2.GetString(858306729)
                AppState.StoreTable(distanceTable, distanceName)
                ' Checked after ComputeProfiles and storing, so a ReadMode of 9999 at this point
                ' leaves the grid and the export untouched.
                If AppState.ReadMode = 9999 Then Exit Sub
                AppState.GridLoaded = True
                ResultsGrid.DataSource = Nothing
                ResultsGrid.Rows.Clear()
                ResultsGrid.Visible = False
                ' The grid shows the source rows, not the profile values.
                ResultsGrid.DataSource = dataTable
                ResultsGrid.Columns(0).HeaderCell.Value = StringTable2.GetString(858412948)
                ResultsGrid.Columns(0).Frozen = True
                tableFound = 0
                tableName = StringTable2.GetString(858306729)
                If AppState.TableExists(tableName) Then
                    tableFound = 1
                End If
                ' The export needs the profile table just stored under this name.
                If tableFound = 0 Then Exit Sub
                ScanProgress.Properties.Value = 100
                RefreshTimer.Stop()
                ScanProgress.Properties.Text = String.Empty
                ScanProgress.Refresh()
                ScanProgress.Enabled = False
                defaultName = UCase(AppState.ProfileName) & StringTable2.GetString(858544820)
                saveDialog = New SaveFileDialog
                saveDialog.FileName = defaultName
                saveDialog.Filter = StringTable2.GetString(858495627)
                saveDialog.Title = StringTable2.GetString(858496358)
                saveDialog.InitialDirectory = AppState.DefaultExportFolder
                ' When the dialog is cancelled or no name is given, the progress bar is hidden and
                ' the working tables stay in place.
                If saveDialog.ShowDialog() <> DialogResult.OK Or saveDialog.FileName = String.Empty Then
                    ScanProgress.Visible = False
                Else
                    fileName = saveDialog.FileName
                    AppState.PrepareFile(fileName)
                    ' The writer appends, after PrepareFile has removed an existing file.
                    Using writer As New StreamWriter(saveDialog.FileName, True, System.Text.Encoding.UTF8)
                        FileClose(1)
                        FileOpen(1, defaultName, Microsoft.VisualBasic.OpenMode.Output)
                        ' Only scores at or above this threshold are written.
                        threshold = 3.84F
                        AppState.ProbePath = StringTable2.GetString(858322657)
                        scoreTable = AppState.GetTable(AppState.ProbePath)
                        lineCount = 0
                        ' The loop runs column by column, so output lines are grouped by column.
                        For i = 1 To scoreTable.Columns.Count - 1
                            For j = 0 To scoreTable.Rows.Count - 1
                                If Not IsDBNull(scoreTable.Rows(j)(i)) Then
                                    If Val(scoreTable.Rows(j)(i)) >= threshold Then
                                        line = Nothing
                                        ' Mid from position 4 drops the first three characters of
                                        ' the column name, so "abcXYZ" becomes "XYZ".
                                        line = Trim(UCase(Mid(scoreTable.Columns(i).ColumnName, 4, _
                                            Len(scoreTable.Columns(i).ColumnName)))) & StringTable2.GetString(858451712)
                                        termRow = scoreTable.Rows(j)
                                        termArgs = New Object() {termRow(0)}
                                        termCopyBack = New Boolean() {True}
                                        ' Late-bound call on the Strings module with the row's key
                                        ' as the only argument. If the argument came back changed
                                        ' by reference, termCopyBack writes it into the row.
                                        termValue = Microsoft.VisualBasic.CompilerServices.NewLateBinding.LateGet(Nothing, _
                                            GetType(Strings), StringTable2.GetString(858401983), termArgs, Nothing, Nothing, termCopyBack)
                                        If termCopyBack(0) Then termRow(0) = termArgs(0)
                                        line = line & Trim(CStr(termValue)) & StringTable2.GetString(858451712)
                                        ' Math.Round rounds halves to even, so 2.5 gives 2. The
                                        ' check below then adds 1, giving 3, so halves round up. A
                                        ' value of 3.5 rounds to 4 and stays 4. Results are capped
                                        ' at 999.
                                        If Int(Math.Round(Val(scoreTable.Rows(j)(i)))) > 999 Then
                                            roundedValue = 999
                                        Else
                                            roundedValue = CShort(Int(Math.Round(Val(scoreTable.Rows(j)(i)))))
                                        End If
                                        If scoreTable.Rows(j)(i) - roundedValue >= 0.5 And roundedValue < 999 Then
                                            roundedValue = roundedValue + 1
                                        End If
                                        line &= Trim(Str(roundedValue))
                                        writer.WriteLine(line)
                                    End If
                                End If
                            Next
                        Next
                    End Using
                    ' The working tables are dropped only after a file has been written.
                    tableName = StringTable2.GetString(858544177)
                    AppState.DropTable(tableName)
                    tableName = StringTable2.GetString(858306729)
                    AppState.DropTable(tableName)
                    tableName = StringTable2.GetString(858306779)
                    AppState.DropTable(tableName)
                    tableName = StringTable2.GetString(858435051)
                    AppState.DropTable(tableName)
                    MsgBox(StringTable2.GetString(858544778))
                    ScanProgress.Visible = False
                End If
            End If
        End If
    End Sub
#End Region

#Region "SUB VARIOUS"

    ''' <summary>
    ''' Each tick adds 1 to the bar once per control on the form, going back to 0 when the bar is
    ''' past 99. With three controls and a value of 99, the steps are 100, then 1, then 2.
    ''' </summary>
    Private Sub AdvanceProgress(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshTimer.Tick
        Dim nProgress As Nevron.UI.WinForm.Controls.NProgressBar
        Dim vControl As Integer = Me.Controls.Count
        Dim cont As Integer = 0
        Dim Value As Integer
        Do While cont < vControl
            nProgress = ScanProgress
            If nProgress Is Nothing Then
            Else
                Value = nProgress.Properties.Value
                If Value > 99 Then
                    Value = 0
                End If
                Value = Value + 1
                nProgress.Properties.Value = Value
                cont = cont + 1
            End If
        Loop
    End Sub

    Private Sub SelectDefaultOption(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SecondaryButton.Click
        OptionAllRadio.Checked = True
    End Sub

    ''' <summary>
    ''' Sets the step to 15 and turns off links before closing.
    ''' </summary>
    Private Sub CloseForm(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AppState.ActiveStep = 15 : AppState.LinksEnabled = False
        Me.Close()
    End Sub
#End Region
End Class
