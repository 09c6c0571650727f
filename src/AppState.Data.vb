Option Strict Off
Option Explicit On

''' <summary>
''' The data layer: the program keeps its work tables in SQL Server and reaches them through one
''' shared connection. Each job has one implementation; the other names the callers use hand on
''' to it.
''' </summary>
Partial Module AppState

    Public Connection As SqlClient.SqlConnection
    Public ConnectionProvider As String, ConnectionOptions As String, ConnectionSource As String

    ''' <summary>The connection string the forms build: provider, options and data source.</summary>
    Public ReadOnly Property ConnectionString As String
        Get
            Return ConnectionProvider & ConnectionOptions & ConnectionSource
        End Get
    End Property

    ''' <summary>
    ''' The shared connection, made from ConnectionString when no form has made it yet, and
    ''' opened on first use. A failure to open reaches the caller.
    ''' </summary>
    Private Function OpenConnection() As SqlClient.SqlConnection
        If Connection Is Nothing Then Connection = New SqlClient.SqlConnection(ConnectionString)
        If Connection.State <> ConnectionState.Open Then Connection.Open()
        Return Connection
    End Function

    ''' <summary>A command on the shared connection; values become the parameters @p0, @p1, ...</summary>
    Private Function NewCommand(ByVal sql As String, ByVal ParamArray values() As Object) As SqlClient.SqlCommand
        Dim command As New SqlClient.SqlCommand(sql, OpenConnection())
        For i As Integer = 0 To values.Length - 1
            command.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return command
    End Function

    ' ---- statements -------------------------------------------------------------------------

    ''' <summary>Runs a statement that returns no rows.</summary>
    Public Sub ExecuteSql(ByVal sql As String)
        Using command As SqlClient.SqlCommand = NewCommand(sql)
            command.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Closes the shared connection; the next statement opens it again.</summary>
    Public Sub CloseDatabase()
        If Connection IsNot Nothing Then Connection.Close()
    End Sub

    ''' <summary>Drops the table when it exists. The name goes in as a parameter.</summary>
    Public Sub DropTable(ByVal name As String)
        Using command As SqlClient.SqlCommand = NewCommand("DECLARE @s nvarchar(max) = N'DROP TABLE ' + QUOTENAME(@p0); IF OBJECT_ID(@p0, 'U') IS NOT NULL EXEC(@s)", name)
            command.ExecuteNonQuery()
        End Using
    End Sub

    ' ---- reading ----------------------------------------------------------------------------

    ''' <summary>The rows a query returns.</summary>
    Public Function QueryTable(ByVal sql As String) As DataTable
        Dim table As New DataTable
        Using adapter As New SqlClient.SqlDataAdapter(NewCommand(sql))
            adapter.Fill(table)
        End Using
        Return table
    End Function

    ''' <summary>
    ''' Puts the first value a query returns into result; no row or a null gives 0.
    ''' </summary>
    Public Sub ReadScalar(ByVal sql As String, ByRef result As Object)
        Using command As SqlClient.SqlCommand = NewCommand(sql)
            Dim value As Object = command.ExecuteScalar()
            If value Is Nothing OrElse IsDBNull(value) Then value = 0
            result = value
        End Using
    End Sub

    ''' <summary>
    ''' Puts into result the first value of the last row a query returns, and leaves it as it was
    ''' when there is no row or that value is null: MainForm10.30, MainForm10.31 and
    ''' ReportBuilder.3 read statement 858491604 that way before the test DataImportModule.9 makes
    ''' after eru; eru's callers and those of GetScalarText (ChartForm.14 reads the class labels
    ''' FormTabTables.9 reads with eru) clear the value first.
    ''' </summary>
    Public Sub ReadLastValue(ByVal sql As String, ByRef result As Object)
        Dim table As DataTable = QueryTable(sql)
        If table.Rows.Count = 0 Then Return
        Dim value As Object = table.Rows(table.Rows.Count - 1)(0)
        If Not IsDBNull(value) Then result = value
    End Sub

    ''' <summary>
    ''' Puts into result the number of rows a query returns (its callers count distinct words,
    ''' units, categories or the rows of a table); a query whose one column has no name, an
    ''' aggregate such as Count (*), gives its value instead. No row or a null gives 0.
    ''' </summary>
    Public Sub CountRows(ByVal sql As String, ByRef result As Object)
        Using command As SqlClient.SqlCommand = NewCommand(sql)
            Using reader As SqlClient.SqlDataReader = command.ExecuteReader()
                Dim aggregate As Boolean = reader.FieldCount = 1 AndAlso reader.GetName(0) = String.Empty
                Dim rows As Integer = 0
                result = 0
                While reader.Read()
                    rows += 1
                    If aggregate AndAlso Not IsDBNull(reader(0)) Then result = reader(0)
                End While
                If Not aggregate Then result = rows
            End Using
        End Using
    End Sub

    Public Function TableExists(ByVal name As String) As Boolean
        ' MainForm10.20 asks with the statement that reads the table ("select * from dfrvgroup").
        If name.StartsWith("select * from ", StringComparison.OrdinalIgnoreCase) Then name = name.Substring(14)
        Using command As SqlClient.SqlCommand = NewCommand("SELECT OBJECT_ID(@p0, 'U')", name)
            Return Not IsDBNull(command.ExecuteScalar())
        End Using
    End Function

    Public Function ColumnExists(ByVal table As String, ByVal column As String) As Boolean
        Using command As SqlClient.SqlCommand = NewCommand("SELECT COL_LENGTH(@p0, @p1)", table, column)
            Return Not IsDBNull(command.ExecuteScalar())
        End Using
    End Function

    ''' <summary>
    ''' Sets query to read back the exchange table the caller has just filled, followed by
    ''' clause (an ordering or a filter, or nothing).
    ''' </summary>
    Public Sub BuildQuery(ByRef query As String, ByRef clause As String)
        query = "SELECT * FROM " & "[" & StringTable2.GetString(858435051).Replace("]", "]]") & "] " & clause
    End Sub

    ' ---- writing ----------------------------------------------------------------------------

    ''' <summary>
    ''' Stores the rows of table in the database table name, creating it from the columns when it
    ''' does not exist yet.
    ''' </summary>
    Public Sub ExportTableToFile(ByVal table As DataTable, ByVal name As String)
        If Not TableExists(name) Then
            Dim columns As New List(Of String)
            Dim values As New List(Of Object) From {name}
            For Each column As DataColumn In table.Columns
                values.Add(column.ColumnName)
                columns.Add("QUOTENAME(@p" & (values.Count - 1) & ") + N' " & SqlType(column.DataType) & "'")
            Next
            Using command As SqlClient.SqlCommand = NewCommand("DECLARE @s nvarchar(max) = N'CREATE TABLE ' + QUOTENAME(@p0) + N' (' + " & String.Join(" + N', ' + ", columns) & " + N')'; EXEC(@s)", values.ToArray())
                command.ExecuteNonQuery()
            End Using
        End If
        Using copy As New SqlClient.SqlBulkCopy(OpenConnection())
            copy.DestinationTableName = "[" & name.Replace("]", "]]") & "]"
            copy.WriteToServer(table)
        End Using
    End Sub

    Private Function SqlType(ByVal type As Type) As String
        Select Case Type.GetTypeCode(type)
            Case TypeCode.Int16, TypeCode.Int32, TypeCode.Byte : Return "int"
            Case TypeCode.Int64 : Return "bigint"
            Case TypeCode.Single, TypeCode.Double, TypeCode.Decimal : Return "float"
            Case TypeCode.Boolean : Return "bit"
            Case TypeCode.DateTime : Return "datetime"
            Case Else : Return "nvarchar(max)"
        End Select
    End Function

    ' ---- files ------------------------------------------------------------------------------

    ''' <summary>Removes the file when it is there, so that an appending writer starts empty.</summary>
    Public Sub DeleteFile(ByVal path As String)
        If File.Exists(path) Then File.Delete(path)
    End Sub

End Module
