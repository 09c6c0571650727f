''' <summary>
''' Groups a title, a path and a DataSource in public fields, set directly or through the
''' three-argument constructor.
''' </summary>
Public NotInheritable Class ExportItem

    Public Title As String
    Public Path As String
    Public Source As DataSource

    Public Sub New()
    End Sub

    Public Sub New(ByVal title As String, ByVal path As String, ByVal source As DataSource)
        Me.Title = title
        Me.Path = path
        Me.Source = source
    End Sub

End Class
