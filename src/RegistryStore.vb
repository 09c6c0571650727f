Option Strict Off
Option Explicit On

''' <summary>
''' Makes sure named values exist under a registry key (main hive plus sub key), so that later
''' reads find them.
''' </summary>
Public Class RegistryStore

    Private _mainKey As Microsoft.Win32.RegistryKey
    Private _subKey As String

    Public Sub SetMainKey(ByVal mainKey As Microsoft.Win32.RegistryKey)
        _mainKey = mainKey
    End Sub

    Public Sub SetSubKey(ByVal subKey As String)
        _subKey = subKey
    End Sub

    ''' <summary>Creates the value, empty, when the key does not hold it yet.</summary>
    Public Sub AddKeys(ByVal name As String)
        Using key As Microsoft.Win32.RegistryKey = _mainKey.CreateSubKey(_subKey)
            If key.GetValue(name) Is Nothing Then key.SetValue(name, String.Empty)
        End Using
    End Sub

End Class
