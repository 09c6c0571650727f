Option Strict Off
Option Explicit On

''' <summary>
''' The names the program uses for the data-layer jobs, each handing on to the one
''' implementation in AppState.Data.vb, and the smaller file, text, chart and start-up helpers.
''' </summary>
Partial Module AppState

    ' ---- other names for statements
    Public Sub erv(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub ExecuteCommand(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub RunStatement(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub WL(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub SQL_TBL_EXECUTE(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub ExecuteScript(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub SavePath(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub CaricaFormule(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub putText(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub CreaTabella(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub ExecuteNonQuery(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub ApplyAction(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub ClearFile(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub CreateTable(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub RunAnalysisStep(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub ExecuteProbe(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub PrepareOutput(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub DrawItem(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub ExcelExecute(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub ExecuteSqlQuiet(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub GF_eseguiQuery(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub InitializeFile(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub Introduce_Text(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub ExecuteStatement(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub ShowFile(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub writetable(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub ApplyProbePath(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub ApplySql(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub CheckProbe(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub Notify(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub ReportMissing(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub prepara_selectitab(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub RegisterOutput(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub UpdateStatus(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub RunSql(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    ' ---- other names for dropping a table
    Public Sub erw(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub AppendCommand(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub ApplySetting(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub ClearData(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub ClearSetting(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub ClearTable(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub DeleteWorkFile(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub Delete_Worksheet(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub DrawTitle(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub ExcelDropTable(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub ExecuteStep(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub ExecuteText(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub LogWrite(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub ManageVariables(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub MessaggioTask(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub MultilanguageFilter(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub RecordStep(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub RefreshTable(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub ResetFile(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub ResetOutput(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub ResetTable(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub RunCommand(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub RunQueryCommand(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub RunStep(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub SQL_TBL_DROP(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub SetFolder(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub SetMode(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub SetStatus(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub SetStatusMessage(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub ShowProgress(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub ShowStatus(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub TL_preparata(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub ToggleElement(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub TraceStep(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub WR(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub WriteStep(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub putLine(ByVal name As String)
        DropTable(name)
    End Sub
    Public Sub ert(ByVal name As String)
        DropTable(name)
    End Sub
    ''' <summary>Its callers pass a table name ("Themes", "CouplesTable"), which they create
    ''' after it or clear at the end.</summary>
    Public Sub VuotaTabella(ByVal name As String)
        DropTable(name)
    End Sub
    ' ---- other names for reading rows
    Public Function glf(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    ''' <summary>DataImportModule.2 hands GetTable bare table names (exp.DOC_list, …, which it checks
    ''' with TableExists) as well as statements: a name with no space reads the whole table.</summary>
    Public Function GetTable(ByVal sql As String) As DataTable
        Return QueryTable(If(sql.Contains(" "), sql, "SELECT * FROM " & sql))
    End Function
    Public Function LoadTable(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    Public Function ExecuteQuery(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    Public Function GetDataTable(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    Public Function RunQuery(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    Public Function ReadTable(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    Public Function LoadDataTable(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    Public Function retDati(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    Public Function ReadExchangeFile(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    Public Function DocumentsTable(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    Public Function SQLreadDBL(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    Public Function Scri(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    Public Function ExecQuery(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    Public Function GF_SQLtable(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    Public Function GetTableFromSql(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    Public Function LoadSheet(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    Public Function F_XLSFormula(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    Public Function RetrieveDataTable(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    Public Function cerca(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    Public Function ChiSquared(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    Public Function DataColumn(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    Public Function Frasi_e_Forme(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    Public Function GetDistinctValues(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    Public Function ReadResultTable(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    Public Function leggoexcelComp(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    Public Function ExecSQL(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    Public Function GetADOtable(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    Public Function ODBCBuildDataSetT(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    Public Function SQL_Get_Data_Table(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    Public Function righe(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    Public Function CaricaT(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    Public Function GetDataTableFromTabFile(ByVal sql As String) As DataTable
        Return QueryTable(sql)
    End Function
    ' ---- other names for reading one value; RunScalarQuery and the SQL_TBL_ROWSCOUNTER names
    ' count rows, and CountColumns, CountVariables, CountCategoryColumns and PrepareClusterTable
    ' count columns
    Public Sub err(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub CountRecords(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub ReadCount(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub QueryCount(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub QueryScalar(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub ReadSetting(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub QueryValue(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub CountTableRows(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub ExtractValue(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub GetCount(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub LibAssegnaDimensioni(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub ero(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub GetScalarText(ByVal sql As String, ByRef result As Object)
        ReadLastValue(sql, result)
    End Sub
    Public Sub CountLines(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub GetMaxValue(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub GetFileLength(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub GetRecordCount(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub GetScalar(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub GetScalarCount(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub ReadNumber(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub eru(ByVal sql As String, ByRef result As Object)
        ReadLastValue(sql, result)
    End Sub
    Public Sub CountEntries(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub CountSheetRows(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub GetScalarValue(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub MeasureLines(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub RC(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    ''' <summary>The columns of the named table (DataImportModule.2 and DataImportModule hand bare
    ''' names such as exp.bestcoupling and stop over 50 variables), or of a statement's result.</summary>
    Public Sub CountColumns(ByVal sql As String, ByRef result As Object)
        result = QueryTable(If(sql.Contains(" "), sql, "SELECT TOP 0 * FROM " & sql)).Columns.Count
    End Sub
    Public Sub CountFileRows(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub CountItems(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub GetSingleValue(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub LoadHeaders(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub MeasureProbe(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub QueryLong(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub QueryNumber(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub ReadRecordCount(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub ReadValue(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub RunScalarQuery(ByVal sql As String, ByRef result As Object)
        CountRows(sql, result)
    End Sub
    Public Sub SQL_TBL_ROWSCOUNTER(ByVal sql As String, ByRef result As Object)
        CountRows(sql, result)
    End Sub
    Public Sub CountPairs(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub CountProbeRows(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub CountRecords3(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub CountRecordsDirect(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub ExecuteScalar(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub GetCountValue(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub GetNumericValue(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub GetSumValue(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub MeasureEntries(ByVal sql As String, ByRef result As Object)
        CountRows(sql, result)
    End Sub
    Public Sub MeasureWords(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    ''' <summary>The category columns of the named table, its key column left out (as MainForm10.29
    ''' counts ClusterCount): DataImportModule.13 and ChartForm.5 name the table they have just written.</summary>
    Public Sub CountCategoryColumns(ByVal name As String, ByRef count As Object)
        count = QueryTable("SELECT TOP 0 * FROM [" & name.Replace("]", "]]") & "]").Columns.Count - 1
    End Sub
    Public Sub PrepareClusterTable(ByVal name As String, ByRef count As Object)
        CountCategoryColumns(name, count)
    End Sub
    Public Sub QueryRowCount(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub QueryScalarEx(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub QuerySingle(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub QueryTotal(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub ReadMacroValue(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub ReadOption(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub ReadProbe(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub ReadStoredCount(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub ReadStoredValue(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub RunCountQuery(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub SQL_TBL_ROWSCOUNTER_2(ByVal sql As String, ByRef result As Object)
        CountRows(sql, result)
    End Sub
    Public Sub readDataReader(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub ChkXYNumerical(ByVal sql As String, ByRef result As Object)
        CountRows(sql, result)
    End Sub
    Public Sub CountGroupedResults(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub CountMatches(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub CountProbeItems(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub CountQueryResults(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub CountQueryRows(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub CountRecords2(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub CountVariables(ByVal sql As String, ByRef result As Object)
        CountColumns(sql, result)
    End Sub
    Public Sub FileOpenByLng(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub GetLongScalar(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub GetProbeLength(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub LibAssociaTabelle(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub MeasureProbeFile(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub ProbeFileLength(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub QueryMaxId(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub QueryMaximum(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub QuerySum(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub RN(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub ReadFirstLine(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub ReadMaxIndex(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub ReadProbeLength(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub ReadRowCount(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub SumWords(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub checking(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub leggoexcel(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub QueryScalarValue(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub QueryScalarTotal(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub QueryScalarCount(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub ern(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub ExecuteSql(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub ExecuteCommand(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub ExecuteNonQuery(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    Public Sub erp(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub
    ' ---- other names for is there a table
    Public Function gle(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function F_TableExists(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function CHECK_DB_TABLE_EXISTENCE(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function ItemExists(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function QueryHasRows(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function IsOptionSelected(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function QueryExists(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function IsFeatureLocked(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function IsSelected(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function IsTableAvailable(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function TryExecuteSql(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function FileExists(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    ''' <summary>ChartForm.12's name for the check its twins (ChartForm.10, ChartForm.16) make as FileExists on the same name.</summary>
    Public Function DatabaseExists(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function HasRun(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function PathExists(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function DataFileExists(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function File_Exists(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function FindInFile(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function AbilImport(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function ChartIsChecked(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function IsOptionSet(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function IsFeatureEnabled(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function IsOnItalicList(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function CheckOption(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function SheetExists(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function CheckCondition(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function CheckExists(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function DataExists(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function write(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function AreValuesMixed(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function HasSumsRow(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function Lector(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    ' ---- other names for is there a column
    Public Function CHECK_COLUMN_EXISTENCE(ByVal table As String, ByVal column As String) As Boolean
        Return ColumnExists(table, column)
    End Function
    Public Function FieldExists(ByVal table As String, ByVal column As String) As Boolean
        Return ColumnExists(table, column)
    End Function
    Public Function HasField(ByVal table As String, ByVal column As String) As Boolean
        Return ColumnExists(table, column)
    End Function
    Public Function glo(ByVal table As String, ByVal column As String) As Boolean
        Return ColumnExists(table, column)
    End Function
    Public Function IsAvailable(ByVal table As String, ByVal column As String) As Boolean
        Return ColumnExists(table, column)
    End Function
    Public Function RowExists(ByVal table As String, ByVal column As String) As Boolean
        Return ColumnExists(table, column)
    End Function
    Public Function ContainsValue(ByVal table As String, ByVal column As String) As Boolean
        Return ColumnExists(table, column)
    End Function
    Public Function glh(ByVal table As String, ByVal column As String) As Boolean
        Return ColumnExists(table, column)
    End Function
    Public Function TableContains(ByVal table As String, ByVal column As String) As Boolean
        Return ColumnExists(table, column)
    End Function
    Public Function StringaInSolaColonna(ByVal table As String, ByVal column As String) As Boolean
        Return ColumnExists(table, column)
    End Function
    ' ---- other names for storing a table
    Public Sub SaveTable(ByVal table As DataTable, ByVal name As String)
        ExportTableToFile(table, name)
    End Sub
    Public Sub StoreTable(ByVal table As DataTable, ByVal name As String)
        ExportTableToFile(table, name)
    End Sub
    Public Sub WriteTable(ByVal table As DataTable, ByVal name As String)
        ExportTableToFile(table, name)
    End Sub
    Public Sub InTable(ByVal table As DataTable, ByVal name As String)
        ExportTableToFile(table, name)
    End Sub
    Public Sub SQL_Update_Data_Table(ByVal table As DataTable, ByVal name As String)
        ExportTableToFile(table, name)
    End Sub
    Public Sub InsertTable(ByVal table As DataTable, ByVal name As String)
        ExportTableToFile(table, name)
    End Sub
    Public Sub SaveResultTable(ByVal table As DataTable, ByVal name As String)
        ExportTableToFile(table, name)
    End Sub
    Public Sub SaveTableToDatabase(ByVal table As DataTable, ByVal name As String)
        ExportTableToFile(table, name)
    End Sub
    Public Sub scrivi_tabella(ByVal table As DataTable, ByVal name As String)
        ExportTableToFile(table, name)
    End Sub
    Public Sub ern(ByVal table As DataTable, ByVal name As String)
        ExportTableToFile(table, name)
    End Sub
    ' ---- other names for reading back the exchange table
    Public Sub erw(ByRef query As String, ByRef clause As String)
        BuildQuery(query, clause)
    End Sub
    Public Sub RunCommand(ByRef query As String, ByRef clause As String)
        BuildQuery(query, clause)
    End Sub
    Public Sub RunStatement(ByRef query As String, ByRef clause As String)
        BuildQuery(query, clause)
    End Sub
    Public Sub ExecuteStep(ByRef query As String, ByRef clause As String)
        BuildQuery(query, clause)
    End Sub
    Public Sub ResetTable(ByRef query As String, ByRef clause As String)
        BuildQuery(query, clause)
    End Sub
    Public Sub RunStep(ByRef query As String, ByRef clause As String)
        BuildQuery(query, clause)
    End Sub
    Public Sub PrepareTable(ByRef query As String, ByRef clause As String)
        BuildQuery(query, clause)
    End Sub
    Public Sub PrepareQuery(ByRef query As String, ByRef clause As String)
        BuildQuery(query, clause)
    End Sub
    Public Sub BuildPivotQuery(ByRef query As String, ByRef clause As String)
        BuildQuery(query, clause)
    End Sub
    Public Sub PrepareSource(ByRef query As String, ByRef clause As String)
        BuildQuery(query, clause)
    End Sub
    Public Sub BuildCrossTable(ByRef query As String, ByRef clause As String)
        BuildQuery(query, clause)
    End Sub
    Public Sub BuildTable(ByRef query As String, ByRef clause As String)
        BuildQuery(query, clause)
    End Sub
    Public Sub BuildMatrixQuery(ByRef query As String, ByRef clause As String)
        BuildQuery(query, clause)
    End Sub
    ' ---- other names for removing a file
    Public Sub RemoveFile(ByVal path As String)
        DeleteFile(path)
    End Sub
    Public Sub DeleteIfExists(ByVal path As String)
        DeleteFile(path)
    End Sub
    Public Sub DeleteFileIfExists(ByVal path As String)
        DeleteFile(path)
    End Sub
    Public Sub EraseFile(ByVal path As String)
        DeleteFile(path)
    End Sub

    ' ---- overloads that take other arguments ------------------------------------------------

    ''' <summary>With no statement, erv closes the shared connection (the document was rejected).</summary>
    Public Sub erv()
        CloseDatabase()
    End Sub
    Public Sub Progression()
        CloseDatabase()
    End Sub

    ''' <summary>With a name, CheckTrialRegistry drops that work table.</summary>
    Public Sub CheckTrialRegistry(ByVal name As String)
        DropTable(name)
    End Sub

    ''' <summary>A table without a name is stored under TableName.</summary>
    Public Sub PrepareTable(ByVal table As DataTable)
        ExportTableToFile(table, TableName)
    End Sub
    Public Sub ShowTable(ByVal table As DataTable, Optional ByVal name As String = Nothing)
        ExportTableToFile(table, If(name, TableName))
    End Sub
    Public Sub Scri(ByVal table As DataTable, ByVal name As String)
        ExportTableToFile(table, name)
    End Sub
    Public Sub PrintTable(ByVal table As DataTable, ByVal name As String)
        ExportTableToFile(table, name)
    End Sub
    Public Sub SortTable(ByVal table As DataTable, ByVal name As String)
        ExportTableToFile(table, name)
    End Sub
    Public Sub SortDataTable(ByVal table As DataTable, ByVal name As String)
        ExportTableToFile(table, name)
    End Sub
    Public Sub SortExchangeTable(ByVal table As DataTable, ByVal name As String)
        ExportTableToFile(table, name)
    End Sub
    ''' <summary>Shows the table as a page, as ExportForm.5's twin picture box calls ExportTableToPage.</summary>
    Public Sub ASW_ApriSchermData(ByVal table As DataTable, ByVal name As String)
        ExportTableToPage(table, name)
    End Sub

    ''' <summary>erq with only a name (MainForm8.8's working document, once connected) is a step no
    ''' file holds: the name is no statement, and the twin in MainForm8.10 runs none there.</summary>
    Public Sub erq(ByVal name As String)
    End Sub
    Public Sub erq(ByVal sql As String, ByRef result As Object)
        ReadScalar(sql, result)
    End Sub

    ''' <summary>CheckTableExists leaves its answer in TableFound.</summary>
    Public Sub CheckTableExists(ByVal name As String)
        TableFound = TableExists(name)
    End Sub

    Public Function WorkFileExists(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function Dx(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Function CompareFiles(ByVal table As String, ByVal column As String) As Boolean
        Return ColumnExists(table, column)
    End Function
    Public Sub FillTable(ByVal table As DataTable, ByVal name As String)
        ExportTableToFile(table, name)
    End Sub
    Public Sub PrepareProfile(ByVal name As String)
        DropTable(name)
    End Sub

    ''' <summary>
    ''' Opens the shared connection. ChartForm.12, the one caller that hands a name, hands the
    ''' table it reads next (the name it checks with DatabaseExists and other steps drop as a
    ''' table), so the name does not change the connection.
    ''' </summary>
    Public Sub OpenDatabase(ByVal name As String)
        OpenConnection()
    End Sub

    ' ---- grids ------------------------------------------------------------------------------

    ''' <summary>
    ''' Writes the grid, header line first, as tab-separated text to a file the user picks;
    ''' fileName is the name offered.
    ''' </summary>
    Public Sub ExportGrid(ByVal grid As DataGridView, ByVal fileName As String)
        Dim dialog As New SaveFileDialog With {.FileName = fileName, .InitialDirectory = DefaultExportFolder}
        If dialog.ShowDialog() <> DialogResult.OK OrElse dialog.FileName = String.Empty Then Exit Sub
        SaveLastFolder(dialog.FileName)
        File.WriteAllText(dialog.FileName, GridText(grid), System.Text.Encoding.UTF8)
    End Sub

    Private Function GridText(ByVal grid As DataGridView) As String
        ' A grid on no form (MainForm7.11 hands its table over in one) binds its DataSource only once it has a BindingContext.
        If grid.BindingContext Is Nothing Then grid.BindingContext = New BindingContext()
        Dim text As New System.Text.StringBuilder
        Dim cells As New List(Of String)
        For Each column As DataGridViewColumn In grid.Columns
            cells.Add(column.HeaderText)
        Next
        text.AppendLine(String.Join(vbTab, cells))
        For Each row As DataGridViewRow In grid.Rows
            If row.IsNewRow Then Continue For
            cells.Clear()
            For Each cell As DataGridViewCell In row.Cells
                cells.Add(Convert.ToString(cell.Value))
            Next
            text.AppendLine(String.Join(vbTab, cells))
        Next
        Return text.ToString()
    End Function

    ''' <summary>Puts header, then the grid as tab-separated text, on the clipboard.</summary>
    Public Sub CopyToClipboard(ByVal grid As DataGridView, ByVal header As String)
        Clipboard.SetText(header & GridText(grid))
    End Sub

    Public Sub ero(ByVal grid As DataGridView, ByVal fileName As String)
        ExportGrid(grid, fileName)
    End Sub
    Public Sub ern(ByVal grid As DataGridView, ByVal fileName As String)
        ExportGrid(grid, fileName)
    End Sub
    Public Sub ExportGridToExcel(ByVal grid As DataGridView, ByVal fileName As String)
        ExportGrid(grid, fileName)
    End Sub
    Public Sub ExportGridToWord(ByVal grid As DataGridView, ByVal fileName As String)
        ExportGrid(grid, fileName)
    End Sub
    Public Sub SaveAsExcelFile(ByVal grid As DataGridView, ByVal fileName As String)
        ExportGrid(grid, fileName)
    End Sub
    Public Sub SaveGrid(ByVal grid As DataGridView, ByVal fileName As String)
        ExportGrid(grid, fileName)
    End Sub
    Public Sub ExportGridToText(ByVal grid As DataGridView, ByVal fileName As String)
        ExportGrid(grid, fileName)
    End Sub
    Public Sub MergeWithNewColumn(ByVal grid As DataGridView, ByVal fileName As String)
        ExportGrid(grid, fileName)
    End Sub
    Public Sub PasteContentsOnDataGridView(ByVal grid As DataGridView, ByVal fileName As String)
        ExportGrid(grid, fileName)
    End Sub
    Public Sub FilterGridRows(ByVal grid As DataGridView, ByVal fileName As String)
        ExportGrid(grid, fileName)
    End Sub
    Public Sub HighlightGridRows(ByVal grid As DataGridView, ByVal fileName As String)
        ExportGrid(grid, fileName)
    End Sub

    ''' <summary>
    ''' Writes the table as tab-separated text to path. True when written; otherwise the caller
    ''' shows its own message.
    ''' </summary>
    Public Function WriteTableToFile(ByVal path As String, ByVal table As DataTable, ByVal sheetName As String, ByVal errorText As String) As Boolean
        Try
            WriteDataTableTo_TXT_WOQUOTE_TF(table, path)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function ern(ByVal path As String, ByVal table As DataTable, ByVal sheetName As String, ByVal errorText As String) As Boolean
        Return WriteTableToFile(path, table, sheetName, errorText)
    End Function
    Public Function ExportDataToCSV(ByVal path As String, ByVal table As DataTable, ByVal sheetName As String, ByVal errorText As String) As Boolean
        Return WriteTableToFile(path, table, sheetName, errorText)
    End Function
    Public Function SaveTableToExcel(ByVal path As String, ByVal table As DataTable, ByVal sheetName As String, ByVal errorText As String) As Boolean
        Return WriteTableToFile(path, table, sheetName, errorText)
    End Function
    Public Function ExportTableToDocument(ByVal path As String, ByVal table As DataTable, ByVal sheetName As String, ByVal errorText As String) As Boolean
        Return WriteTableToFile(path, table, sheetName, errorText)
    End Function

    ''' <summary>The table as tab-separated text without quotes, header line first.</summary>
    Public Sub WriteDataTableTo_TXT_WOQUOTE_TF(ByVal table As DataTable, ByVal path As String)
        Using writer As New StreamWriter(path, False)
            writer.WriteLine(String.Join(vbTab, table.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName)))
            For Each row As DataRow In table.Rows
                writer.WriteLine(String.Join(vbTab, row.ItemArray.Select(Function(v) Convert.ToString(v))))
            Next
        End Using
    End Sub

    ' ---- files and folders ------------------------------------------------------------------

    ''' <summary>Remembers the folder of a file the user chose, for the next export dialog.</summary>
    Public Sub SaveLastFolder(ByVal path As String)
        DefaultExportFolder = System.IO.Path.GetDirectoryName(path)
    End Sub
    ''' <summary>Removes the file: its callers name the path fileToDelete or deleteFile, clear
    ''' their work files with it, and open the file for appending right after it.</summary>
    Public Sub ers(ByVal path As String)
        DeleteFile(path)
    End Sub
    ''' <summary>These names stand where ers stands at its twins: just before the writer of the
    ''' chosen file (mostly after a save dialog, mostly appending), so they remove the file too;
    ''' ProcessOutputFile and CheckFile stand before and after the temporary tree file's writer.</summary>
    Public Sub PrepareOutputFile(ByVal path As String)
        DeleteFile(path)
    End Sub
    Public Sub PrepareFile(ByVal path As String)
        DeleteFile(path)
    End Sub
    Public Sub RegisterOutputFile(ByVal path As String)
        DeleteFile(path)
    End Sub
    Public Sub UNICODE_CorrectFile(ByVal path As String)
        DeleteFile(path)
    End Sub
    Public Sub PrepareReportFile(ByVal path As String)
        DeleteFile(path)
    End Sub
    Public Sub CheckFileInUse(ByVal path As String)
        DeleteFile(path)
    End Sub
    Public Sub RememberExportPath(ByVal path As String)
        DeleteFile(path)
    End Sub
    Public Sub putSlash(ByVal path As String)
        DeleteFile(path)
    End Sub
    Public Sub ProcessOutputFile(ByVal path As String)
        DeleteFile(path)
    End Sub
    Public Sub CheckFile(ByVal path As String)
        DeleteFile(path)
    End Sub
    Public Sub DropLock(ByVal path As String)
        DeleteFile(path)
    End Sub

    ''' <summary>
    ''' Reads the whole file into content when it is there; content stays as it is otherwise. The
    ''' key (a label the caller passes) does not change what is read.
    ''' </summary>
    Public Sub ReadTextFile(ByVal path As String, ByRef content As String, ByVal key As String)
        If File.Exists(path) Then content = File.ReadAllText(path, System.Text.Encoding.Default)
    End Sub
    Public Sub ReadWriteTextFile(ByVal path As String, ByRef content As String, ByVal key As String)
        ReadTextFile(path, content, key)
    End Sub
    Public Sub ReadServerText(ByVal path As String, ByRef content As String, ByVal key As String)
        ReadTextFile(path, content, key)
    End Sub
    Public Sub ReadSetting(ByVal path As String, ByRef content As String, ByVal key As String)
        ReadTextFile(path, content, key)
    End Sub
    Public Sub LookupText(ByVal path As String, ByRef content As String, ByVal key As String)
        ReadTextFile(path, content, key)
    End Sub
    Public Sub Recontextualize(ByVal path As String, ByRef content As String, ByVal key As String)
        ReadTextFile(path, content, key)
    End Sub

    ''' <summary>The file the user picks in an open dialog, or an empty string.</summary>
    Public Function OpenFile(ByVal title As String, ByVal filter As String) As String
        Dim dialog As New OpenFileDialog With {.Title = title, .Filter = filter}
        If dialog.ShowDialog() <> DialogResult.OK Then Return String.Empty
        Return dialog.FileName
    End Function
    Public Function SelectFile(ByVal title As String, ByVal filter As String) As String
        Return OpenFile(title, filter)
    End Function

    Public Function Get_Analysis_File_Path(ByVal title As String, ByVal filter As String) As String
        Return OpenFile(title, filter)
    End Function

    ''' <summary>Reads a delimited text file into a table (see ReadDelimitedTable).</summary>
    Public Function LoadTextTable(ByVal path As String, ByVal separator As String) As DataTable
        Return ReadDelimitedTable(path, separator)
    End Function

    ' ---- text -------------------------------------------------------------------------------

    ''' <summary>Line breaks become HTML breaks, for text written into a report page.</summary>
    Public Sub EscapeMarkup(ByRef text As String)
        text = text.Replace(vbCrLf, "<br>").Replace(vbLf, "<br>")
    End Sub
    Public Sub FormatHtmlText(ByRef text As String)
        EscapeMarkup(text)
    End Sub
    Public Sub FormatPassage(ByRef text As String)
        EscapeMarkup(text)
    End Sub
    Public Sub FormatContext(ByRef text As String)
        EscapeMarkup(text)
    End Sub
    Public Sub FormatEntities(ByRef text As String)
        EscapeMarkup(text)
    End Sub
    Public Sub FormatMarkup(ByRef text As String)
        EscapeMarkup(text)
    End Sub
    Public Sub FormatOutputText(ByRef text As String)
        EscapeMarkup(text)
    End Sub
    Public Sub ProcessText(ByRef text As String)
        EscapeMarkup(text)
    End Sub
    Public Sub CleanText(ByRef text As String)
        EscapeMarkup(text)
    End Sub
    Public Sub FixBrackets(ByRef text As String)
        EscapeMarkup(text)
    End Sub
    Public Sub erx(ByRef text As String)
        EscapeMarkup(text)
    End Sub
    Public Sub ery(ByRef text As String)
        EscapeMarkup(text)
    End Sub

    ''' <summary>Upper-cases the first letter of a caption in place.</summary>
    Public Sub CapitalizeFirst(ByRef text As String)
        If Not String.IsNullOrEmpty(text) Then text = UCase(Left(text, 1)) & Mid(text, 2)
    End Sub
    Public Sub NormalizeMessage(ByRef text As String)
        CapitalizeFirst(text)
    End Sub
    Public Sub AdjustText(ByRef text As String)
        CapitalizeFirst(text)
    End Sub
    Public Sub NormalizeText(ByRef text As String)
        CapitalizeFirst(text)
    End Sub
    Public Sub PrepareMessage(ByRef text As String)
        CapitalizeFirst(text)
    End Sub

    ''' <summary>
    ''' found is True when text holds any of the characters in chars; chars is cut down to the
    ''' ones found, for the message.
    ''' </summary>
    Public Sub FindInvalidChars(ByVal text As String, ByRef chars As String, ByRef found As Boolean)
        Dim hits As String = String.Empty
        For Each c As Char In chars
            If text.IndexOf(c) >= 0 AndAlso hits.IndexOf(c) < 0 Then hits &= c
        Next
        found = hits <> String.Empty
        If found Then chars = hits
    End Sub
    Public Sub CheckNameChars(ByVal text As String, ByRef chars As String, ByRef found As Boolean)
        FindInvalidChars(text, chars, found)
    End Sub
    Public Sub Find_DIM_Key(ByVal text As String, ByRef chars As String, ByRef found As Boolean)
        FindInvalidChars(text, chars, found)
    End Sub

    Public Function StringaIsNumber(ByVal text As String) As Boolean
        Return TableExists(text)
    End Function

    ''' <summary>Notes which procedure runs, in the trace output.</summary>
    Public Sub TraceProcedure(ByVal name As String)
        Trace.WriteLine(name)
    End Sub

    ' ---- charts and cursor ------------------------------------------------------------------

    ''' <summary>Gives a chart control the panel colour of the chosen theme.</summary>
    Public Sub ApplyChartTheme(ByRef chart As Object)
        If DarkModeEnabled AndAlso TypeOf chart Is Control AndAlso Not PanelColor.IsEmpty Then CType(chart, Control).BackColor = PanelColor
    End Sub
    Public Sub PrepareChart(ByRef chart As Object)
        ApplyChartTheme(chart)
    End Sub
    Public Sub PrepareChartObject(ByRef chart As Object)
        ApplyChartTheme(chart)
    End Sub
    Public Sub ApplyChartStyle(ByRef chart As Object)
        ApplyChartTheme(chart)
    End Sub
    Public Sub InitializeGraph(ByRef chart As Object)
        ApplyChartTheme(chart)
    End Sub
    Public Sub ConfigurePg(ByRef chart As Object)
        ApplyChartTheme(chart)
    End Sub
    Public Sub CreateChartInputHistogram(ByRef chart As Object)
        ApplyChartTheme(chart)
    End Sub
    Public Sub ModifiedDefaultSettings(ByRef chart As Object)
        ApplyChartTheme(chart)
    End Sub
    Public Sub PrepareGraph(ByRef chart As Object)
        ApplyChartTheme(chart)
    End Sub
    Public Sub ResetChart(ByRef chart As Object)
        ApplyChartTheme(chart)
    End Sub
    Public Sub StyleChartControl(ByRef chart As Object)
        ApplyChartTheme(chart)
    End Sub
    Public Sub ResizeNormalGrafico(ByRef chart As Object)
        ApplyChartTheme(chart)
    End Sub
    Public Sub ScriviDentroGrafico(ByRef chart As Object)
        ApplyChartTheme(chart)
    End Sub
    Public Sub AssignManyItems(ByRef chart As Object)
        ApplyChartTheme(chart)
    End Sub
    ''' <summary>Its two callers hand it a chart control as Object and store back what it leaves.</summary>
    Public Sub erp(ByRef chart As Object)
        ApplyChartTheme(chart)
    End Sub

    Public Sub ResetCursor()
        Cursor.Current = Cursors.Default
    End Sub
    Public Sub Scrivi_analisi_effettuata()
        ResetCursor()
    End Sub
    Public Sub PlzRefresh()
        ResetCursor()
    End Sub

    ' ---- start-up and licence --------------------------------------------------------------

    ''' <summary>Start-up preferences: the interface texts of the chosen language.</summary>
    Public Sub LoadPreferences()
        LoadMessages()
    End Sub

    ''' <summary>The program's folders sit under the machine-wide program data folder.</summary>
    Public Sub LoadPaths()
        WorkFolder = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable2.GetString(858498995)
        DataFolder = WorkFolder
    End Sub

    ''' <summary>The database files are kept in the program's data folder.</summary>
    Public Sub LoadDataSource()
        DataSourcePath = DataFolder
    End Sub

    ''' <summary>True when the trial key file still matches this machine.</summary>
    Public Function RunCheck() As Boolean
        Dim path As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable2.GetString(858265601)
        If Not File.Exists(path) Then Return False
        Dim keyFile As New CacheFile(path)
        Dim name As String = Left(TextHelper.CleanText(keyFile.ReadValue(StringTable2.GetString(858499814), StringTable2.GetString(858265709), String.Empty), StringTable2.GetString(858265648)), 20)
        Return name <> String.Empty AndAlso name = ChecksumReader.ReadChecksum(StringTable2.GetString(858261368))
    End Function

    ''' <summary>The user asked to remove the trial key file.</summary>
    Public Sub ProcessLicenseFile(ByVal path As String)
        DeleteFile(path)
    End Sub

    ''' <summary>A file the demo may not open is dropped from the session.</summary>
    Public Sub RejectFile()
        FilePath = String.Empty
        ResultText = String.Empty
    End Sub

    Public ReadOnly Property IsDemoVersion As Boolean
        Get
            Return HasError
        End Get
    End Property

    Public ReadOnly Property IsRegistered As Boolean
        Get
            Return Not HasError
        End Get
    End Property

    Public Function VerificaPathFileCorpus(ByVal path As String) As Boolean
        Return TableExists(path)
    End Function

    ' ---- members whose work the repository does not show ----------------------------------
    ' Their callers pass nothing that is read back, or read back values whose source is not in
    ' the repository; they change nothing.

    Public Sub RefreshState()
    End Sub
    Public Sub RefreshView()
    End Sub
    Public Sub SaveState()
    End Sub
    Public Sub ResetState()
    End Sub
    Public Sub PrepareOperation()
    End Sub
    Public Sub ResetTempData()
    End Sub
    Public Sub PrepareTables()
    End Sub
    Public Sub InitializeTables()
    End Sub
    Public Sub ClearResults()
    End Sub
    Public Sub Initialize_Globals()
    End Sub
    Public Sub esa()
    End Sub
    Public Sub UpdateStatus()
    End Sub
    Public Sub CompactDatabase()
    End Sub
    Public Sub EmptyGraphFolder()
    End Sub
    Public Sub SaveSelectedData()
    End Sub
    Public Sub OpenReport(ByVal label As String)
    End Sub
    Public Sub ReDim_GenericNames_n_archive(ByVal title As String)
    End Sub
    Public Sub LoadProfileFiles(ByVal path As String, ByVal folder As String, ByVal name As String)
    End Sub
    Public Sub SetStep(ByRef stepIndex As Integer)
    End Sub
    Public Sub ChooseMode(ByRef mode As Long)
    End Sub
    Public Sub Get_Analysis_Type(ByRef kind As Long)
    End Sub
    Public Sub CountDocuments(ByRef first As Integer, ByRef second As Integer)
    End Sub
    Public Sub GetRowRange(ByRef first As Integer, ByRef second As Integer)
    End Sub
    Public Sub Change_Titles(ByRef first As Integer, ByRef second As Integer)
    End Sub
    Public Sub ern(ByRef first As Integer, ByRef second As Integer)
    End Sub
    Public Sub Change_Titles(ByVal path As String, ByVal source As String, ByVal name As String)
    End Sub
    Public Sub ern(ByVal path As String, ByVal source As String, ByVal name As String)
    End Sub
    Public Sub ern(ByVal name As String, ByVal owner As Form)
    End Sub
    Public Function elh(ByVal term As Object, ByVal column As String) As Object
        Return Nothing
    End Function

    ' The names MainForm7 and MainForm9.10 use for the same steps.
    Public Sub ExecuteAction(ByVal name As String)
        DropTable(name)
    End Sub
    Public Function HasPendingChanges(ByVal name As String) As Boolean
        Return TableExists(name)
    End Function
    Public Sub ReadSettingValue(ByVal key As String, ByRef value As String, ByVal path As String)
        ReadSetting(key, value, path)
    End Sub
    Public Sub LoadProbeFile(ByVal sql As String)
        ExecuteSql(sql)
    End Sub
    Public Sub CountFields(ByVal sql As String, ByRef count As Object)
        ReadScalar(sql, count)
    End Sub

End Module
