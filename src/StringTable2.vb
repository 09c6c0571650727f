' Stand-in for the program's hidden string table. The real table is not part of this
' repository: every member hands back the id it is asked for, as text ("858528601"),
' and decodes nothing. StringLookup, w, Txt, xTrad and a bare awk are the same table under other names.
Public Class StringTable2

    Public Shared Function GetString(ByVal id As Integer) As String
        Return id.ToString()
    End Function

    Public Shared Function awk(ByVal id As Integer) As String
        Return GetString(id)
    End Function

    Public Shared Function GetText(ByVal id As Integer) As String
        Return GetString(id)
    End Function

    Public Shared Function Lookup(ByVal id As Integer) As String
        Return GetString(id)
    End Function

    Public Shared Function ReturnMessage(ByVal id As Integer) As String
        Return GetString(id)
    End Function

    Public Shared Function getLabel(ByVal id As Integer) As String
        Return GetString(id)
    End Function

    Public Shared Function Msg(ByVal id As Integer) As String
        Return GetString(id)
    End Function

    Public Shared Function Frase(ByVal id As Integer) As String
        Return GetString(id)
    End Function

    Public Shared Function rs(ByVal id As Integer) As String
        Return GetString(id)
    End Function

    Public Shared Function Text(ByVal id As Integer) As String
        Return GetString(id)
    End Function

    Public Shared Function Tradotto(ByVal id As Integer) As String
        Return GetString(id)
    End Function
End Class

Public Module StringTableNames

    Public Function Txt(ByVal id As Integer) As String
        Return StringTable2.GetString(id)
    End Function

    Public Function xTrad(ByVal id As Integer) As String
        Return StringTable2.GetString(id)
    End Function

    Public Function awk(ByVal id As Integer) As String
        Return StringTable2.GetString(id)
    End Function
End Module
