Option Strict Off
Option Explicit On

''' <summary>
''' The encoding used for the values in the key files: each character is combined with the
''' matching character of a key and written as four hex digits.
''' </summary>
Public NotInheritable Class TextHelper

    Public Shared Function EncodeText(ByVal text As String, ByVal key As String) As String
        Dim result As New System.Text.StringBuilder
        For i As Integer = 0 To text.Length - 1
            result.Append((AscW(text(i)) Xor AscW(key(i Mod key.Length))).ToString("X4"))
        Next
        Return result.ToString()
    End Function

    ''' <summary>The text EncodeText made with the same key; an empty value gives an empty text.</summary>
    Public Shared Function DecodePart(ByVal text As String, ByVal key As String) As String
        Dim result As New System.Text.StringBuilder
        If text Is Nothing Then Return String.Empty
        For i As Integer = 0 To text.Length \ 4 - 1
            Dim code As Integer = Integer.Parse(text.Substring(i * 4, 4), Globalization.NumberStyles.HexNumber)
            result.Append(ChrW(code Xor AscW(key(i Mod key.Length))))
        Next
        Return result.ToString()
    End Function

    Public Shared Function CleanText(ByVal text As String, ByVal key As String) As String
        Return DecodePart(text, key)
    End Function

    Public Shared Function Extract(ByVal text As String, ByVal key As String) As String
        Return DecodePart(text, key)
    End Function

End Class
