Partial Module DataBootstrap

    ''' <summary>
    ''' Splits the chosen file path into its name and folder for the import; returns the text the
    ''' caller expects on success, or an empty string when the file is missing.
    ''' </summary>
    Public Function PrepareImport(ByRef filePath As String, ByRef fileName As String, ByRef folderPath As String) As String
        If String.IsNullOrEmpty(filePath) OrElse Not System.IO.File.Exists(filePath) Then Return String.Empty
        fileName = System.IO.Path.GetFileName(filePath)
        folderPath = System.IO.Path.GetDirectoryName(filePath)
        Return StringTable2.GetString(858354606)
    End Function

    ''' <summary>Stems each word with the given stemmer; LastStem holds the stem of the last one.</summary>
    Public Sub RunStemmer(ByVal stemmer As Iveonik.Stemmers.IStemmer, ByVal words() As String)
        For Each word As String In words
            LastStem = stemmer.Stem(word)
        Next
    End Sub

    ''' <summary>
    ''' The languages served by an outside stemming program. That program is not shipped, so no
    ''' stem is produced and the words keep the stems they had.
    ''' </summary>
    Public Sub RunExternalStemmer(ByRef programPath As String, ByRef useFlag As Boolean)
    End Sub

End Module

''' <summary>
''' Stemmers of DataBootstrap.5 whose affix tables are not in the repository: each gives the word
''' back as its own stem.
''' </summary>
Public NotInheritable Class PrefixRemover
    Public Sub Initialize()
    End Sub
    Public Sub Stem(ByVal word As String, ByVal length As Integer, ByRef result As String)
        result = word
    End Sub
End Class

Public NotInheritable Class TextTransformer
    Public Shared Sub Initialize()
    End Sub
    Public Shared Sub Analyze(ByVal word As String, ByRef prefix As String, ByRef suffix As String, ByRef root As String)
        prefix = String.Empty : suffix = String.Empty : root = word
    End Sub
End Class

Public NotInheritable Class WordNormalizer
    Public Sub Normalize(ByRef word As String, ByRef other As String)
    End Sub
End Class

Public NotInheritable Class StemmingRules
    Public Sub Apply(ByRef word As String, ByRef other As String)
    End Sub
End Class
