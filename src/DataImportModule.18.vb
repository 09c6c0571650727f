Partial Module DataImportModule

    ''' <summary>Runs a statement through the shared connection.</summary>
    Public Sub RunScript(ByVal sql As String)
        AppState.ExecuteSql(sql)
    End Sub

    ''' <summary>Trims the text and collapses every run of white space to one space; the caller's text is updated.</summary>
    Public Sub NormalizeText(ByRef text As String)
        text = System.Text.RegularExpressions.Regex.Replace(If(text, String.Empty), "\s+", " ").Trim()
    End Sub

    Public Sub CleanText(ByRef text As String)
        NormalizeText(text)
    End Sub

    ' The bodies of the steps below are not in the repository; they are kept so that their
    ' callers run.
    Public Sub ManageEventTabCharts(ByVal optionName As String)
    End Sub
    Public Sub Write_MDB_Connection_String()
    End Sub

    ''' <summary>MainForm8.8's name for Write_MDB_Connection_String: both precede the same connection set-up.</summary>
    Public Sub fhv()
        Write_MDB_Connection_String()
    End Sub

    ''' <summary>MainForm10.31's name for ReportBuilder.ExportReport: both pass the same report text.</summary>
    Public Sub fgw(ByRef e As String)
        ReportBuilder.ExportReport(e)
    End Sub

    ' DataImportModule.11.vb's own names for the shared state and the data layer.
    ''' <summary>The distinct-word count ShowRangeWarning checks (99999 when it is out of range).</summary>
    Public nMax As Integer
    ''' <summary>1 once BuildNumberedTable has run, so that RunStartup skips the grouped tables.</summary>
    Public TableMode As Integer
    ''' <summary>False while the results are stale, until the analysis completes.</summary>
    Public ResultsReady As Boolean
    ''' <summary>The open project: (1) its source type (TXT, CSV…), (2) its unit, (4) its name.</summary>
    Public ProjectInfo(4) As String

    Public Function DT_DataSelect(ByVal sql As String) As DataTable
        Return AppState.QueryTable(sql)
    End Function

    Public Sub MsgCustom(ByVal text As String)
        MsgBox(text)
    End Sub

    ''' <summary>Records a step of the report, or the file it writes, in the trace.</summary>
    Public Sub TVPFileWriter(ByVal stepName As String)
        AppState.TraceProcedure(stepName)
    End Sub

    ''' <summary>Starts the chosen report file anew: it stands where ers stands at its twins,
    ''' between the save dialog and the appending writer.</summary>
    Public Sub LogCreate(ByVal fileName As String)
        AppState.DeleteFile(fileName)
    End Sub

    ''' <summary>True once the grouping table of that name has been built.</summary>
    Public Function OkGroupByDone(ByVal tableName As String) As Boolean
        Return AppState.TableExists(tableName)
    End Function

    ''' <summary>True when no process of that name (the word processor) is running.</summary>
    Public Function OkOpenDocument(ByVal appName As String, ByVal processName As String) As Boolean
        Return Process.GetProcessesByName(processName).Length = 0
    End Function

    Public Sub FormatMarkedText(ByRef text As String)
        NormalizeText(text)
    End Sub

    ' DataBootstrap's steps whose bodies are not in the repository; kept so that their callers run.
    Public Sub RefreshDataTables()
    End Sub
    Public Sub LoadRegistrationData()
    End Sub
    Public Sub fgq()
    End Sub

    ''' <summary>The working document's database file, which RunSetup puts after id 858363917 in its
    ''' connection as MainForm8.5, MainForm8.8 and MainForm8.10 put AppState.ResultText.</summary>
    Public Sub ResolveDataPath(ByRef path As String)
        path = AppState.ResultText
    End Sub

End Module
