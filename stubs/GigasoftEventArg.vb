' Stands in for Gigasoft ProEssentials, namespace Gigasoft.ProEssentials.EventArg: the arguments of
' the chart events (custom menu, hot spots) that the forms' handlers take.
Namespace Gigasoft.ProEssentials.EventArg

    Public Class CustomMenuEventArgs
        Inherits EventArgs
        Public Sub New(ByVal menuIndex As Integer, ByVal submenuIndex As Integer)
            Me.MenuIndex = menuIndex : Me.SubmenuIndex = submenuIndex
        End Sub
        Public ReadOnly Property MenuIndex As Integer
        Public ReadOnly Property SubmenuIndex As Integer
    End Class

    Public Class DataHotSpotEventArgs
        Inherits EventArgs
        Public ReadOnly Property PointIndex As Integer
    End Class

    Public Class PointHotSpotEventArgs
        Inherits EventArgs
        Public ReadOnly Property PointIndex As Integer
    End Class

    Public Class GraphAnnotHotSpotEventArgs
        Inherits EventArgs
        Public ReadOnly Property AnnotationIndex As Integer
        Public ReadOnly Property DoubleClick As Boolean
    End Class

    Public Class TitleHotSpotEventArgs
        Inherits EventArgs
    End Class

End Namespace
