Partial Public Class FormTabTables

    ' The names FormTabTables.2/.6/.7/.8 use for the shared settings and steps.
    Private UnitType As Integer
    Private CollocationSpan As Integer
    Private DbPrefix As String

    Private ReadOnly Property TextSettings As String()
        Get
            Return AppState.ekz
        End Get
    End Property

    Private ReadOnly Property IntSettings As Integer()
        Get
            Return AppState.elr
        End Get
    End Property

    Private ReadOnly Property LongSettings As Integer()
        Get
            Return AppState.elr
        End Get
    End Property

    ''' <summary>Reads the hint text kept under the key into text.</summary>
    Private Sub TabHint(ByVal key As String, ByRef text As String)
        AppState.ReadSetting(key, text, AppState.CurrentLabel)
    End Sub

    Private Sub CountersTable(ByVal sql As String, ByRef result As Object)
        AppState.CountRows(sql, result)
    End Sub

    Private Sub ExportToFile(ByVal grid As DataGridView, ByVal fileName As String)
        AppState.ExportGrid(grid, fileName)
    End Sub

    ''' <summary>Removes the chosen file before the appending writer opens it, as the program's
    ''' other exports do with DeleteFile or ers at the same place.</summary>
    Private Sub LTrimFile(ByVal path As String)
        AppState.DeleteFile(path)
    End Sub

    ''' <summary>Collapses the white space of a sequence text before it is written.</summary>
    Private Sub CreateCHAINCRONO(ByRef text As String)
        DataImportModule.NormalizeText(text)
    End Sub

    ' The glossary and alternate-table exports: their bodies are not in the repository.
    Private Sub GlossaryToCSV()
    End Sub
    Private Sub ExportAlternateTables()
    End Sub

End Class
