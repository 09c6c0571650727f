' Stands in for Gigasoft ProEssentials, namespace Gigasoft.ProEssentials.Enums: the option enums
' src/ sets on the charts, with the member names the program uses (values arbitrary, distinct).
Namespace Gigasoft.ProEssentials.Enums
    Public Enum AllowDataLabels : None : DataPointLabels : PointLabels : End Enum
    Public Enum AllowZooming : None : HorzAndVert : End Enum
    Public Enum AnnotationInFront : [False] : BackDrop : BehindData : Inside : Outside : OverData : TextInFrontOfData : Top : End Enum
    Public Enum AutoExplode : None : AllSubsets : End Enum
    Public Enum BitmapStyle : None : End Enum
    Public Enum BubbleSize : Medium : End Enum
    Public Enum CursorPromptLocation : ToolTip : End Enum
    Public Enum CursorPromptStyle : XYValues : End Enum
    Public Enum CustomMenu : Show : Hide : End Enum
    Public Enum DataPrecision : OneDecimal : ThreeDecimals : End Enum
    Public Enum DataShadows : None : [Shadows] : ThreeDimensional : End Enum
    Public Enum ExportTypeDef : Bmp : End Enum
    Public Enum FontSize : Large : Medium : Small : End Enum
    Public Enum GradientStyle : None : End Enum
    Public Enum GraphAnnotMoveable : Moveable : End Enum
    Public Enum GraphAnnotationType : DotLine : DotSolid : LineContinue : MediumSolidLine : SmallPlus : ThinSolidLine : End Enum
    Public Enum GraphPlottingMethod : Line : Bar : Area : BarStacked : BarStackedPercent : End Enum
    Public Enum GraphPlusTable : Graph : Both : End Enum
    Public Enum GridLineControl : Both : YAxis : None : Neither : End Enum
    Public Enum GridStyle : Dot : End Enum
    Public Enum HotSpotSize : Large : End Enum
    Public Enum LegendLocation : Top : Right : End Enum
    Public Enum LegendStyle : TwoLine : OneLine : End Enum
    Public Enum LineAnnotationType : DashDot : End Enum
    Public Enum LineType : DashDot : MediumSolid : End Enum
    Public Enum ManualScaleControl : None : Max : MinMax : MinAndMax : End Enum
    Public Enum MenuControl : [Default] : Hide : Show : End Enum
    Public Enum MultiAxisStyle : SeparateAxes : GroupAllAxes : End Enum
    Public Enum PointSize : Large : End Enum
    Public Enum PointType : Dot : DotSolid : Square : SquareSolid : UpTriangle : UpTriangleSolid : DownTriangle : DownTriangleSolid : End Enum
    Public Enum PolyMode : ThreeDBar : Scatter : End Enum
    Public Enum QuickStyle : LightInset : LightShadow : LightLine : LightNoBorder : MediumInset : DarkShadow : End Enum
    Public Enum RenderEngine : GdiPlus : Hybrid : End Enum
    Public Enum RotationDetail : FullDetail : End Enum
    Public Enum RotationIncrement : None : End Enum
    Public Enum SGraphPlottingMethod : Line : Point : Bar : Bubble : End Enum
    Public Enum SGraphTALocation : None : End Enum
    Public Enum ShowAxis : All : Empty : End Enum
    Public Enum TABorder : NoBorder : DropShadow : End Enum
    Public Enum TAJustification : None : End Enum
    Public Enum TALocation : None : End Enum
    Public Enum TextShadows : NoShadows : [Shadows] : BoldText : ShadowedText : End Enum
    Public Enum ViewingStyle : Color : End Enum
    Public Enum ZoomStyle : FramedRect : Transparent : End Enum
End Namespace
