Option Strict Off
Option Explicit On

''' <summary>
''' A small key file: [section] lines, each followed by key=value lines. Values are read from
''' the file when it is opened; WriteValue changes them in memory and Flush writes the file.
''' </summary>
Public Class CacheFile

    Private ReadOnly _path As String
    Private ReadOnly _sections As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)

    Public Sub New(ByVal path As String)
        _path = path
        If Not File.Exists(path) Then Return
        Dim section As String = String.Empty
        For Each line As String In File.ReadAllLines(path)
            Dim text As String = line.Trim()
            If text.StartsWith("[") AndAlso text.EndsWith("]") Then
                section = text.Substring(1, text.Length - 2)
            ElseIf text.Contains("=") Then
                Dim split As Integer = text.IndexOf("="c)
                Values(section)(text.Substring(0, split).Trim()) = text.Substring(split + 1).Trim()
            End If
        Next
    End Sub

    Private Function Values(ByVal section As String) As Dictionary(Of String, String)
        If Not _sections.ContainsKey(section) Then _sections(section) = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Return _sections(section)
    End Function

    Public Function ReadValue(ByVal section As String, ByVal key As String, ByVal defaultValue As String) As String
        Dim value As String = Nothing
        If _sections.ContainsKey(section) AndAlso _sections(section).TryGetValue(key, value) Then Return value
        Return defaultValue
    End Function

    Public Sub WriteValue(ByVal section As String, ByVal key As String, ByVal value As String)
        Values(section)(key) = value
    End Sub

    Public Sub Flush()
        Using writer As New StreamWriter(_path, False)
            For Each section As KeyValuePair(Of String, Dictionary(Of String, String)) In _sections
                writer.WriteLine("[" & section.Key & "]")
                For Each item As KeyValuePair(Of String, String) In section.Value
                    writer.WriteLine(item.Key & "=" & item.Value)
                Next
            Next
        End Using
    End Sub

End Class
