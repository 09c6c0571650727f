' Stands in for Gigasoft ProEssentials (namespace Gigasoft.ProEssentials): the chart controls Pego,
' Pesgo, Pe3do and Pepco with their Pe* property groups, and Api. A renderer stand-in: the controls
' keep every value the program sets so that it can read them back, and draw only a blank area;
' PeFunction.Reinitialize draws nothing; PeFunction.Reset puts the Pe* groups but PeSpecial back to
' their defaults. The custom menu opens on a right click or PeFunction.Dialog.PopupMenu and raises
' PeCustomMenu; the hot-spot events exist for the handlers.

Namespace Gigasoft.ProEssentials

    ''' <summary>Indexed store behind every indexed property: keeps each value set under its index (or index pair).</summary>
    Public Class PeArray(Of T)
        Private ReadOnly _values As New Dictionary(Of (Integer, Integer), T)
        Default Public Property Item(ByVal i As Integer) As T
            Get
                Return Me(i, -1)
            End Get
            Set(ByVal value As T)
                Me(i, -1) = value
            End Set
        End Property
        Default Public Property Item(ByVal i As Integer, ByVal j As Integer) As T
            Get
                Dim v As T = Nothing
                _values.TryGetValue((i, j), v)
                Return v
            End Get
            Set(ByVal value As T)
                _values((i, j)) = value
            End Set
        End Property
    End Class

    Public Class Pego
        Inherits PeChart
    End Class
    Public Class Pesgo
        Inherits PeChart
    End Class
    Public Class Pe3do
        Inherits PeChart
    End Class
    Public Class Pepco
        Inherits PeChart
    End Class

    Public NotInheritable Class Api
        Public Shared Function PEreconstruct3dpolygons(ByVal hObject As Integer) As Integer
            Return 0
        End Function
    End Class

    ''' <summary>What the four chart controls share (the program sets the same groups on each).</summary>
    Public MustInherit Class PeChart
        Inherits Control

        Public Event PeCustomMenu(ByVal sender As Object, ByVal e As CustomMenuEventArgs)
        Public Event PeDataHotSpot(ByVal sender As Object, ByVal e As DataHotSpotEventArgs)
        Public Event PePointHotSpot(ByVal sender As Object, ByVal e As PointHotSpotEventArgs)
        Public Event PeGraphAnnotation(ByVal sender As Object, ByVal e As GraphAnnotHotSpotEventArgs)
        Public Event PeTitleHotSpot(ByVal sender As Object, ByVal e As TitleHotSpotEventArgs)

        Public Sub New()
            PeFunction = New PeFunctionGroup(Me)
        End Sub

        Public ReadOnly Property PeAnnotation As New PeAnnotationGroup
        Public ReadOnly Property PeColor As New PeColorGroup
        Public ReadOnly Property PeConfigure As New PeConfigureGroup
        Public ReadOnly Property PeData As New PeDataGroup
        Public ReadOnly Property PeFont As New PeFontGroup
        ' Pepco callers name the font group PeFonts.
        Public ReadOnly Property PeFonts As PeFontGroup
            Get
                Return PeFont
            End Get
        End Property
        Public ReadOnly Property PeFunction As PeFunctionGroup
        Public ReadOnly Property PeGrid As New PeGridGroup
        Public ReadOnly Property PeLegend As New PeLegendGroup
        Public ReadOnly Property PePlot As New PePlotGroup
        Public ReadOnly Property PeSpecial As New PeSpecialGroup
        Public ReadOnly Property PeString As New PeStringGroup
        Public ReadOnly Property PeTable As New PeTableGroup
        Public ReadOnly Property PeUserInterface As New PeUserInterfaceGroup

        ''' <summary>PeFunction.Reset: the Pe* groups but PeSpecial (handle, DPI) back to their defaults, as on a
        ''' new control; the late-bound groups are only written, so they stay.</summary>
        Friend Sub ResetProperties()
            _PeAnnotation = New PeAnnotationGroup : _PeColor = New PeColorGroup : _PeConfigure = New PeConfigureGroup
            _PeData = New PeDataGroup : _PeFont = New PeFontGroup : _PeGrid = New PeGridGroup : _PeLegend = New PeLegendGroup
            _PePlot = New PePlotGroup : _PeString = New PeStringGroup : _PeTable = New PeTableGroup
            _PeUserInterface = New PeUserInterfaceGroup
        End Sub

        ' Reached late-bound (through Object) by ChartConfigurator.ApplyChartDefaults and
        ' ChartForm.ConfigureSeriesColors; Text and Font shadow the Control members of those names.
        Public ReadOnly Property General As New PeLateGeneral
        Public ReadOnly Property LineGraphOptions As New PeLateLineGraphOptions
        Public ReadOnly Property LegendBox As New PeLateLegendBox
        Public ReadOnly Property TableGraphOption As New PeLateTableGraphOption
        Public ReadOnly Property Grid As New PeLateGrid
        Public ReadOnly Property Legend As New PeLateLegend
        Public ReadOnly Property Data As New PeLateData
        Public ReadOnly Property AutoLayout As New PeLateAutoLayout
        Public ReadOnly Property Appearance As New PeLateAppearance
        Public ReadOnly Property Labels As New PeLateLabels
        Public ReadOnly Property PeLayout As New PeLateLayout
        Public ReadOnly Property Label As New PeLateLabel
        Public ReadOnly Property Graph As New PeLateGraph(Me)
        Public Shadows ReadOnly Property Font As New PeLateFont
        Private ReadOnly _textOptions As New PeLateText
        Public Shadows Property Text As Object
            Get
                Return _textOptions
            End Get
            Set(ByVal value As Object)
                MyBase.Text = CStr(value)
            End Set
        End Property

        ''' <summary>Shows the custom menu (CustomMenuText(i) = "item|submenu 1|submenu 2…", CustomMenu(i, j) = Hide leaves one out); a click raises PeCustomMenu.</summary>
        Friend Sub ShowCustomMenu(ByVal location As Point)
            Dim menu As PeMenuGroup = PeUserInterface.Menu
            Dim strip As New ContextMenuStrip()
            Dim i As Integer = 0
            Do While menu.CustomMenuText(i) IsNot Nothing
                Dim parts() As String = menu.CustomMenuText(i).Split("|"c)
                Dim menuIndex As Integer = i
                If menu.CustomMenu(i, 0) <> CustomMenu.Hide Then
                    Dim item As New ToolStripMenuItem(parts(0))
                    For j As Integer = 1 To parts.Length - 1
                        Dim submenuIndex As Integer = j
                        If menu.CustomMenu(i, j) <> CustomMenu.Hide Then item.DropDownItems.Add(parts(j), Nothing, Sub() RaiseEvent PeCustomMenu(Me, New CustomMenuEventArgs(menuIndex, submenuIndex)))
                    Next
                    If parts.Length = 1 Then AddHandler item.Click, Sub() RaiseEvent PeCustomMenu(Me, New CustomMenuEventArgs(menuIndex, 0))
                    strip.Items.Add(item)
                End If
                i += 1
            Loop
            If strip.Items.Count > 0 Then strip.Show(Me, location)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If e.Button = MouseButtons.Right AndAlso PeUserInterface.Allow.Popup Then ShowCustomMenu(e.Location)
        End Sub
    End Class

    Public Class PeAnnotationGroup
        Public Property Show As Boolean
        Public Property InFront As Boolean
        Public ReadOnly Property Graph As New PeGraphAnnotationGroup
        Public ReadOnly Property Line As New PeLineAnnotationGroup
        Public ReadOnly Property Table As New PeTableAnnotationGroup
    End Class

    Public Class PeGraphAnnotationGroup
        Public Property BackColor As Color
        Public Property Moveable As Integer
        Public Property OnSurfaces As Boolean
        Public Property Show As Boolean
        Public Property TextDodge As Integer
        Public ReadOnly Property Bold As New PeArray(Of Boolean)
        Public ReadOnly Property Color As New PeArray(Of Color)
        Public ReadOnly Property Font As New PeArray(Of String)
        Public ReadOnly Property FontSize As New PeArray(Of Single)
        Public ReadOnly Property InFront As New PeArray(Of AnnotationInFront)
        Public ReadOnly Property SubsetObstacles As New PeArray(Of Boolean)
        Public ReadOnly Property Text As New PeArray(Of String)
        Public ReadOnly Property Type As New PeArray(Of Integer)
        Public ReadOnly Property Underline As New PeArray(Of Boolean)
        Public ReadOnly Property X As New PeArray(Of Double)
        Public ReadOnly Property Y As New PeArray(Of Double)
    End Class

    Public Class PeLineAnnotationGroup
        Public ReadOnly Property XAxis As New PeArray(Of Double)
        Public ReadOnly Property XAxisColor As New PeArray(Of Color)
        Public ReadOnly Property XAxisInFront As New PeArray(Of AnnotationInFront)
        Public ReadOnly Property XAxisText As New PeArray(Of String)
        Public ReadOnly Property XAxisType As New PeArray(Of Integer)
        Public ReadOnly Property YAxis As New PeArray(Of Double)
        Public ReadOnly Property YAxisColor As New PeArray(Of Color)
        Public ReadOnly Property YAxisInFront As New PeArray(Of AnnotationInFront)
        Public ReadOnly Property YAxisText As New PeArray(Of String)
        Public ReadOnly Property YAxisType As New PeArray(Of Integer)
    End Class

    Public Class PeTableAnnotationGroup
        Public Property BackColor As Color
        Public Property ForeColor As Color
        Public Property Columns As Integer
        Public Property Rows As Integer
        Public Property HeaderRows As Integer
        Public Property Working As Integer
        Public Property Location As Integer
        Public Property Show As Boolean
        Public Property X As Integer
        Public Property Y As Integer
        Public ReadOnly Property Color As New PeArray(Of Color)
        Public ReadOnly Property Justification As New PeArray(Of TAJustification)
        Public ReadOnly Property Text As New PeArray(Of String)
    End Class

    Public Class PeColorGroup
        Public Property BitmapGradientMode As Boolean
        Public Property Desk As Color
        Public Property GraphBackground As Color
        Public Property GraphForeground As Color
        Public Property Text As Color
        Public Property QuickStyle As Enums.QuickStyle
        Public Property ViewingStyle As Enums.ViewingStyle
        Public ReadOnly Property PointColors As New PeArray(Of Color)
        Public ReadOnly Property SubsetColors As New PeArray(Of Color)
    End Class

    Public Class PeConfigureGroup
        Public Property AntiAliasGraphics As Boolean
        Public Property AntiAliasText As Boolean
        Public Property CacheBmp As Boolean
        Public Property PrepareImages As Boolean
        Public Property BorderTypes As TABorder
        Public Property RenderEngine As Enums.RenderEngine
        Public Property ImageAdjustBottom As Integer
        Public Property ImageAdjustLeft As Integer
        Public Property ImageAdjustRight As Integer
    End Class

    Public Class PeDataGroup
        Public Property Subsets As Integer
        Public Property Points As Integer
        Public Property Precision As DataPrecision
        Public ReadOnly Property X As New PeArray(Of Double)
        Public ReadOnly Property Y As New PeArray(Of Double)
        Public ReadOnly Property Z As New PeArray(Of Double)
    End Class

    Public Class PeFontGroup
        Public Property Fixed As Boolean
        Public Property FontSize As Enums.FontSize
        Public Property GraphAnnotationTextSize As Integer
        Public Property LineAnnotationTextSize As Integer
        Public Property SizeTitleCntl As Single
        Public ReadOnly Property MainTitle As New PeFontStyle
        Public ReadOnly Property SubTitle As New PeFontStyle
        Public ReadOnly Property Label As New PeFontStyle
    End Class

    Public Class PeFontStyle
        Public Property Bold As Boolean
        Public Property Italic As Boolean
        Public Property Underline As Boolean
        Public Property Font As String
    End Class

    Public Class PeFunctionGroup
        Private ReadOnly _chart As PeChart
        Friend Sub New(ByVal chart As PeChart)
            _chart = chart : Dialog = New PeDialogFunctions(chart)
        End Sub
        Public ReadOnly Property Dialog As PeDialogFunctions
        Public Sub Reinitialize()
        End Sub
        Public Sub ReinitializeResetImage()
        End Sub
        Public Sub Reset()
            _chart.ResetProperties()
        End Sub
        Public Sub ResetImage(ByVal width As Integer, ByVal height As Integer)
        End Sub
        ''' <summary>The graph area: the whole client area here, as nothing is drawn around it.</summary>
        Public Function GetRectGraph() As Rectangle
            Return _chart.ClientRectangle
        End Function
    End Class

    Public Class PeDialogFunctions
        Private ReadOnly _chart As PeChart
        Friend Sub New(ByVal chart As PeChart)
            _chart = chart
        End Sub
        Public Function PopupMenu(ByVal x As Integer, ByVal y As Integer) As Integer
            _chart.ShowCustomMenu(New Point(x, y))
            Return 0
        End Function
    End Class

    Public Class PeGridGroup
        Public Property InFront As Boolean
        Public Property LineControl As GridLineControl
        Public Property Style As GridStyle
        Public ReadOnly Property Configure As New PeGridConfigure
        Public ReadOnly Property [Option] As New PeGridOption
    End Class

    Public Class PeGridConfigure
        Public Property AutoMinMaxPadding As Integer
        Public Property ManualMaxX As Double
        Public Property ManualMaxY As Double
        Public Property ManualMaxZ As Double
        Public Property ManualMinX As Double
        Public Property ManualMinY As Double
        Public Property ManualMinZ As Double
        Public Property ManualScaleControlX As ManualScaleControl
        Public Property ManualScaleControlY As ManualScaleControl
        Public Property ManualScaleControlZ As ManualScaleControl
        Public Property ManualXAxisLine As Double
        Public Property ManualYAxisLine As Double
        Public Property ManualXAxisTicknLine As Boolean
        Public Property ManualYAxisTicknLine As Boolean
        Public Property TargetPointsToTable As Integer
    End Class

    Public Class PeGridOption
        Public Property AxisFormatX As Boolean
        Public Property ForceRightYAxis As Boolean
        Public Property ForceTopXAxis As Boolean
        Public Property GridAspect As Double
        Public Property MultiAxisStyle As Enums.MultiAxisStyle
        Public Property ShowRYAxis As ShowAxis
        Public Property ShowTXAxis As ShowAxis
        Public Property ShowXAxis As ShowAxis
        Public Property ShowYAxis As ShowAxis
    End Class

    Public Class PeLegendGroup
        Public Property Location As LegendLocation
        Public Property Show As Boolean = True
        Public Property SimpleLine As Boolean
        Public Property SimplePoint As Boolean
        Public Property Style As LegendStyle
        Public ReadOnly Property SubsetLineTypes As New PeArray(Of LineType)
        Public ReadOnly Property SubsetPointTypes As New PeArray(Of PointType)
        Public ReadOnly Property SubsetsToLegend As New PeArray(Of Integer)
    End Class

    Public Class PePlotGroup
        Public Property DataShadows As Enums.DataShadows
        ' Pego takes GraphPlottingMethod, Pesgo SGraphPlottingMethod.
        Public Property Method As Integer
        Public Property PointSize As Enums.PointSize
        Public Property PolyMode As Enums.PolyMode
        Public Property Show3DShadow As Boolean
        Public ReadOnly Property Allow As New PePlotAllow
        Public ReadOnly Property [Option] As New PePlotOption
    End Class

    Public Class PePlotAllow
        Public Property Area As Boolean
        Public Property Bar As Boolean
        Public Property BestFitCurve As Boolean
        Public Property BestFitLine As Boolean
        Public Property Bubble As Boolean
        Public Property PointsPlusSpline As Boolean
        Public Property Spline As Boolean
    End Class

    Public Class PePlotOption
        Public Property AllowDataLabels As Enums.AllowDataLabels
        Public Property BubbleSize As Enums.BubbleSize
        Public Property GradientBars As Integer
        Public Property GraphDataLabels As Boolean
        Public Property LineShadows As Boolean
    End Class

    Public Class PeSpecialGroup
        Public Property DpiX As Integer
        Public Property DpiY As Integer
        Public Property HObject As Integer
    End Class

    Public Class PeStringGroup
        Public Property MainTitle As String = ""
        Public Property SubTitle As String = ""
        Public Property XAxisLabel As String = ""
        Public Property YAxisLabel As String = ""
        Public Property RYAxisLabel As String = ""
        Public Property TXAxisLabel As String = ""
        Public Property TextShadows As Enums.TextShadows
        Public ReadOnly Property DataPointLabels As New PeArray(Of String)
        Public ReadOnly Property PointLabels As New PeArray(Of String)
        Public ReadOnly Property SubsetLabels As New PeArray(Of String)
    End Class

    Public Class PeTableGroup
        Public Property Show As GraphPlusTable
    End Class

    Public Class PeUserInterfaceGroup
        Public Property AutoExplode As Enums.AutoExplode
        Public ReadOnly Property Allow As New PeAllowGroup
        Public ReadOnly Property Cursor As New PeCursorGroup
        Public ReadOnly Property Dialog As New PeDialogGroup
        Public ReadOnly Property HotSpot As New PeHotSpotGroup
        Public ReadOnly Property Menu As New PeMenuGroup
        Public ReadOnly Property Scrollbar As New PeScrollbarGroup
    End Class

    Public Class PeAllowGroup
        Public Property Customization As Boolean = True
        Public Property FocalRect As Boolean
        Public Property Maximization As Boolean
        Public Property Popup As Boolean = True
        Public Property UserInterface As Boolean = True
        Public Property ZoomStyle As Enums.ZoomStyle
        Public Property Zooming As AllowZooming
    End Class

    Public Class PeCursorGroup
        Public Property MouseCursorControl As Boolean
        Public Property PromptLocation As CursorPromptLocation
        Public Property PromptStyle As CursorPromptStyle
        Public Property PromptTracking As Boolean
    End Class

    Public Class PeDialogGroup
        Public Property ExportTypeDef As Enums.ExportTypeDef
        Public Property Modal As Boolean
        Public Property PlotCustomization As Boolean
        Public Property RandomPointsToExport As Boolean
    End Class

    Public Class PeHotSpotGroup
        Public Property Data As Boolean
        Public Property GraphAnnotation As Boolean
        Public Property Point As Boolean
        Public Property Title As Boolean
        Public Property Size As HotSpotSize
    End Class

    Public Class PeMenuGroup
        Public Property AnnotationControl As Boolean
        Public Property DataPrecision As MenuControl
        Public Property DataShadow As MenuControl
        Public Property GraphPlusTable As MenuControl
        Public Property GridLine As MenuControl
        Public Property IncludeDataLabels As MenuControl
        Public Property MarkDataPoints As MenuControl
        Public Property Maximize As MenuControl
        Public Property PlotMethod As MenuControl
        Public Property QuickStyle As MenuControl
        Public Property ShowAnnotations As MenuControl
        Public Property ShowLegend As MenuControl
        Public Property ShowTableAnnotations As MenuControl
        Public Property ViewingStyle As MenuControl
        Public ReadOnly Property CustomMenu As New PeArray(Of Enums.CustomMenu)
        Public ReadOnly Property CustomMenuText As New PeArray(Of String)
    End Class

    Public Class PeScrollbarGroup
        Public Property ScrollingHorzZoom As Boolean
        Public Property ScrollingVertZoom As Boolean
    End Class

    ' Groups reached only late-bound, under the names ApplyChartDefaults and ConfigureSeriesColors use.
    Public Class PeLateGeneral
        Public Property Visible As Object
        Public Property RenderEngine As Object
        Public Property ClickData As Object
        Public Property ClickGrid As Object
    End Class

    Public Class PeLateLineGraphOptions
        Public Property BorderShadows As Object
        Public Property PlottingMethod As Object
        Public Property CopyToView As Object
        Public ReadOnly Property LineType As New PeArray(Of Object)
        Public ReadOnly Property PointType As New PeArray(Of Object)
        Public ReadOnly Property Options As New PeLateOptions
        Public ReadOnly Property Marker As New PeLateMarker
    End Class

    Public Class PeLateOptions
        Public Property ColorHolidays As Object
        Public Property ShowToolBar As Object
        Public Property DisplayGraphColors As Object
        Public Property Zooming As Object
        Public Property ZoomStyle As Object
    End Class

    Public Class PeLateMarker
        Public Property Size As Object
        Public Property ShowShading As Object
    End Class

    Public Class PeLateLegendBox
        Public Property Heading As Object
        Public Property TextShadows As Object
    End Class

    Public Class PeLateTableGraphOption
        Public ReadOnly Property Options As New PeLateOptions
        Public ReadOnly Property Table As New PeLateTable
        Public ReadOnly Property ExportDict As New PeLateExportDict
    End Class

    Public Class PeLateTable
        Public Property GraphPlusTable As Object
    End Class

    Public Class PeLateExportDict
        Public Property FLT As Object
    End Class

    Public Class PeLateGrid
        Public Property LineControl As Object
        Public Property Style As Object
        Public Property XAxisVisible As Object
    End Class

    Public Class PeLateLegend
        Public Property Draw3D As Object
        Public Property ShowShading As Object
        Public Property Style As Object
        Public Property Location As Object
    End Class

    Public Class PeLateData
        Public Property Precision As Object
    End Class

    Public Class PeLateAutoLayout
        Public Property MinWidthPercent As Object
        Public Property MinHeightPercent As Object
    End Class

    Public Class PeLateAppearance
        Public Property DefaultX As Object
    End Class

    Public Class PeLateLabels
        Public Property XAxis As Object
        Public Property YAxis As Object
    End Class

    Public Class PeLateLayout
        Public Property LayoutType As Object
        Public ReadOnly Property SetCustomColor As New PeArray(Of Color)
    End Class

    Public Class PeLateLabel
        Public ReadOnly Property ScreenLocation As New PeLateLocation
    End Class

    Public Class PeLateLocation
        Public Property X As Object
        Public Property Y As Object
    End Class

    Public Class PeLateGraph
        Private ReadOnly _chart As PeChart
        Friend Sub New(ByVal chart As PeChart)
            _chart = chart
        End Sub
        Public Sub Reinitialize()
        End Sub
        Public Function GetGraphArea() As Rectangle
            Return _chart.PeFunction.GetRectGraph()
        End Function
    End Class

    Public Class PeLateFont
        Public Property NoOverlap As Object
        Public Property QuickStyle As Object
        Public ReadOnly Property Color As New PeArray(Of Color)
    End Class

    Public Class PeLateText
        Public Property CrossHairCursor As Object
        Public Property AllShadows As Object
        Public Property FontSize As Object
        Public ReadOnly Property Heading As New PeLateShadows
        Public ReadOnly Property GraphHeading As New PeLateShadows
    End Class

    Public Class PeLateShadows
        Public Property [Shadows] As Object
    End Class

End Namespace
