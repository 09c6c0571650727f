Option Strict Off
Option Explicit On

Partial Module AppState

    ''' <summary>
    ''' Fills Messages with the interface texts of the language in UnitIndex (1 English, 2
    ''' Italian, 3 French, 4 the fourth language of the WORDS resource). Each text is stored under
    ''' the language prefix followed by its number; an index outside 1 to 4 reads English, as
    ''' CheckFileSize does.
    ''' </summary>
    Public Sub LoadMessages()
        Dim prefix As String
        Select Case UnitIndex
            Case 2 : prefix = "ita"
            Case 3 : prefix = "fra"
            Case 4 : prefix = "por"
            Case Else : prefix = "eng"
        End Select
        For i As Integer = 0 To Messages.Length - 1
            Messages(i) = My.Resources.WORDS.ResourceManager.GetString(prefix & i, My.Resources.WORDS.Culture)
        Next
    End Sub

End Module
