' Stands in for Nevron Chart for .NET (Nevron.Chart, Nevron.Chart.WinForm), which no registry here serves.
' Only the types and members that src/ uses: the chart controls are plain controls that keep what the code
' sets and draw a blank area.

Namespace Nevron.Chart

    Public Class NChart
        Public ReadOnly Property Series As New NSeriesCollection()
    End Class

    Public Class NBubbleSeries
        Inherits NSeriesBase
        Public ReadOnly Property XValues As New NDataSeriesDouble()
        Public ReadOnly Property Values As New NDataSeriesDouble()
        Public ReadOnly Property Sizes As New NDataSeriesDouble()
        Public ReadOnly Property Labels As New NDataSeriesString()
        Public Property UseXValues As Boolean
        Public Property MinSize As Nevron.GraphicsCore.NLength
        Public Property MaxSize As Nevron.GraphicsCore.NLength
        Public ReadOnly Property DataLabelStyle As New NDataLabelStyle()
        Public Sub ClearDataPoints()
            XValues.Clear() : Values.Clear() : Sizes.Clear() : Labels.Clear()
        End Sub
    End Class

    Public Class NDataLabelStyle
        Public Property Format As String
    End Class

    Public Class NTextStyle
    End Class

    Public Class NChartPreviewControl
        Inherits Control
    End Class

    Public Class NChartControlEditorUC
        Inherits UserControl
    End Class

End Namespace

Namespace Nevron.Chart.WinForm

    Public Class NState
    End Class

    Public Class NChartControl
        Inherits Control
        Public Property AutoRefresh As Boolean
        Public Property InputKeys As Keys()
        Public Property State As NState
        Public ReadOnly Property Charts As New System.Collections.Generic.List(Of Nevron.Chart.NChart) From {New Nevron.Chart.NChart()}
        Public ReadOnly Property Labels As New Nevron.Chart.NLabelCollection()
    End Class

End Namespace
Namespace Nevron.Chart
    Public Class NSeriesBase
    End Class
    Public Class NSeriesCollection
        Inherits System.Collections.ObjectModel.Collection(Of NSeriesBase)
    End Class
    Public Class NDataSeriesDouble
        Inherits System.Collections.Generic.List(Of Double)
    End Class
    Public Class NDataSeriesString
        Inherits System.Collections.Generic.List(Of String)
    End Class
    Public Class NLabel
        Public Property Text As String
    End Class
    Public Class NLabelCollection
        Inherits System.Collections.ObjectModel.Collection(Of NLabel)
        Public Function AddHeader(ByVal text As String) As NLabel
            Dim l As New NLabel With {.Text = text}
            Add(l)
            Return l
        End Function
    End Class
End Namespace
Namespace Nevron.GraphicsCore
    Public Enum NRelativeUnit
        ParentPercentage
    End Enum
    Public Structure NLength
        Public Value As Single
        Public Unit As NRelativeUnit
        Public Sub New(ByVal value As Single, ByVal unit As NRelativeUnit)
            Me.Value = value
            Me.Unit = unit
        End Sub
    End Structure
End Namespace
