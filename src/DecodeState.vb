''' <summary>
''' Holds a weight, a sample array and two Token values, with no behavior.
''' </summary>
Friend NotInheritable Class DecodeState
    Public Weight As Integer
    Public Primary As Token
    Public Samples As Double()
    Public Secondary As Token
End Class
