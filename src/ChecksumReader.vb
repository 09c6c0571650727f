Option Strict Off
Option Explicit On

''' <summary>
''' The machine code the licence and trial key files are bound to, and the key derived from it
''' (a stand-in that refuses every key: see ComputeKey).
''' </summary>
Public NotInheritable Class ChecksumReader

    ''' <summary>A 20-digit code for this machine and the given source.</summary>
    Public Shared Function ReadChecksum(ByVal source As String) As String
        Return Digits(source & "|" & Environment.MachineName)
    End Function

    Public Shared Function ReadValue(ByVal source As String) As String
        Return ReadChecksum(source)
    End Function

    Public Shared Function ComputeMachineCode(ByVal source As String) As String
        Return ReadChecksum(source)
    End Function

    ''' <summary>
    ''' The key that belongs to a machine code. The maker's key derivation is not in this repository:
    ''' like a licence server's stand-in, this one refuses every key. It gives a new random value on
    ''' every call, so no licence file matches it and no key can be made for it.
    ''' </summary>
    Public Shared Function ComputeKey(ByVal code As String) As String
        Return Guid.NewGuid().ToString("N")
    End Function

    Public Shared Function DeriveKey(ByVal code As String) As String
        Return ComputeKey(code)
    End Function

    Private Shared Function Digits(ByVal text As String) As String
        Using sha As System.Security.Cryptography.SHA256 = System.Security.Cryptography.SHA256.Create()
            Dim hash As Byte() = sha.ComputeHash(System.Text.Encoding.UTF8.GetBytes(text))
            Dim result As New System.Text.StringBuilder
            For i As Integer = 0 To 19
                result.Append(hash(i) Mod 10)
            Next
            Return result.ToString()
        End Using
    End Function

End Class
