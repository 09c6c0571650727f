Option Strict Off
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' The language resource: interface texts stored under a language prefix (eng, ita, fra, por)
    ''' followed by the message number.
    ''' </summary>
    Friend Class WORDS

        Private Shared _resourceManager As Global.System.Resources.ResourceManager

        Friend Shared ReadOnly Property ResourceManager As Global.System.Resources.ResourceManager
            Get
                If _resourceManager Is Nothing Then
                    _resourceManager = New Global.System.Resources.ResourceManager("GalleFen.WORDS", GetType(WORDS).Assembly)
                End If
                Return _resourceManager
            End Get
        End Property

        Friend Shared Property Culture As Global.System.Globalization.CultureInfo

        Friend Shared ReadOnly Property eng108 As String
            Get
                Return ResourceManager.GetString("eng108", Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property ita108 As String
            Get
                Return ResourceManager.GetString("ita108", Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property fra108 As String
            Get
                Return ResourceManager.GetString("fra108", Culture)
            End Get
        End Property

        Friend Shared ReadOnly Property por108 As String
            Get
                Return ResourceManager.GetString("por108", Culture)
            End Get
        End Property

    End Class

End Namespace
