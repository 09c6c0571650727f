' Applies one fixed set of chart display settings to whatever object the caller passes. Because
' the parameter is typed Object, every property access is late-bound, so a misspelled or absent
' member fails at run time rather than at compile time. The sub only writes settings and reads
' nothing back.
Imports Gigasoft.ProEssentials.Enums

Partial Module ChartConfigurator

    ''' <summary>
    ''' Pre-set styles for Graphic + Table chart
    ''' </summary>
    Public Sub ApplyChartDefaults(ByVal e As Object)

        e.General.Visible = True
        e.LineGraphOptions.BorderShadows = DataShadows.Shadows
        e.LegendBox.Heading = ""
        e.TableGraphOption.Options.DisplayGraphColors = False
        e.LineGraphOptions.PlottingMethod = GraphPlottingMethod.Area
        e.Grid.LineControl = GridLineControl.Both
        e.Grid.Style = GridStyle.Dot
        e.LineGraphOptions.Options.ColorHolidays = True
        e.TableGraphOption.Options.Zooming = AllowZooming.HorzAndVert
        e.TableGraphOption.Options.ZoomStyle = ZoomStyle.FramedRect

        ' Font color slots 0 to 3 are set by ARGB. Slot 1 has alpha 150 of 255, so it is partly
        ' transparent, while the other three are fully opaque.
        e.Font.Color(0) = Color.FromArgb(255, 0, 255, 0)
        e.Font.Color(1) = Color.FromArgb(150, 0, 0, 10)
        e.Font.Color(2) = Color.FromArgb(255, 255, 0, 0)
        e.Font.Color(3) = Color.FromArgb(255, 0, 255, 255)
        ' ''' ''' ''' ''' 
        ' ''' ''' ''' ''' Line Type
        ' ''' ''' ''' ''' 
        e.LineGraphOptions.LineType(0) = LineType.MediumSolid
        ' Slots 0 to 7 all get the same line type, so series are told apart by color and point
        ' shape, not by line style. This code sets no slot past 7.
        e.LineGraphOptions.LineType(1) = LineType.MediumSolid
        e.LineGraphOptions.LineType(2) = LineType.MediumSolid
        e.LineGraphOptions.LineType(3) = LineType.MediumSolid
        e.LineGraphOptions.LineType(4) = LineType.MediumSolid
        e.LineGraphOptions.LineType(5) = LineType.MediumSolid
        e.LineGraphOptions.LineType(6) = LineType.MediumSolid
        e.LineGraphOptions.LineType(7) = LineType.MediumSolid
        ' ''' ''' ''' ''' 
        ' ''' ''' ''' ''' Point Type
        ' ''' ''' ''' ''' 
        e.LineGraphOptions.PointType(0) = PointType.DotSolid
        e.LineGraphOptions.PointType(1) = PointType.UpTriangleSolid
        e.LineGraphOptions.PointType(2) = PointType.SquareSolid
        e.LineGraphOptions.PointType(3) = PointType.DownTriangleSolid
        ' Slots 4 to 7 repeat the shapes of slots 0 to 3 in hollow form. For example, series 1 and
        ' series 5 both use an up triangle and differ only in fill.
        e.LineGraphOptions.PointType(4) = PointType.Dot
        e.LineGraphOptions.PointType(5) = PointType.UpTriangle
        e.LineGraphOptions.PointType(6) = PointType.Square
        e.LineGraphOptions.PointType(7) = PointType.DownTriangle
        ' ''' ''' ''' ''' 
        ' ''' ''' ''' ''' General
        ' ''' ''' ''' ''' 
        e.LineGraphOptions.Options.ShowToolBar = True
        e.Text.CrossHairCursor = True
        e.Font.NoOverlap = True
        '' Color Style
        e.Font.QuickStyle = QuickStyle.MediumInset
        e.Legend.Draw3D = True
        e.Legend.ShowShading = True
        e.Legend.Style = LegendStyle.OneLine
        e.LineGraphOptions.Marker.Size = 8
        e.LegendBox.TextShadows = TextShadows.ShadowedText

        ' ''' ''' ''' ''' 
        ' ''' ''' ''' ''' Text
        ' ''' ''' ''' ''' 
        e.Text.AllShadows = True
        e.Text.Heading.Shadows = True
        e.Text.GraphHeading.Shadows = True
        e.LineGraphOptions.Marker.ShowShading = True
        e.Text.FontSize = FontSize.Medium
        ' ''' ''' ''' ''' 
        ' ''' ''' ''' ''' DataPrecision
        ' ''' ''' ''' ''' 
        e.Data.Precision = DataPrecision.OneDecimal

        ' Shows the graph and the table together, as the sub's summary describes.
        e.TableGraphOption.Table.GraphPlusTable = GraphPlusTable.Both

        e.LineGraphOptions.CopyToView = True
        e.AutoLayout.MinWidthPercent = 600
        e.AutoLayout.MinHeightPercent = 600

        e.General.RenderEngine = RenderEngine.Hybrid
        e.General.ClickData = True
        e.General.ClickGrid = True
        e.TableGraphOption.ExportDict.FLT = ExportTypeDef.Bmp

    End Sub

End Module
