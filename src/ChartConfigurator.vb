' Fills a chart object with one series of points, each carrying a y value, an x value, a size and
' an upper-cased label, and then applies a long fixed list of display settings to it. The chart is
' reached only through late-bound CallByName calls whose member names come from StringTable2.awk
' with numeric keys, so nothing is checked until each line runs. Data moves from the 1-based
' caller arrays into 0-based chart indices, and the same pass records the x and y extremes. Those
' extremes, widened by a margin chosen from the mode string, become axis limits near the end, and
' a separate scan of the sizes then sets one more pair of limits.
Imports Gigasoft.ProEssentials.Enums

Partial Module ChartConfigurator

    ''' <summary>
    ''' Every argument is taken ByRef, yet the body never assigns to any parameter, so the caller's
    ''' variables keep their values and all effects are writes on members of chart. Nothing is
    ''' assigned to the function's name, so a call returns Nothing. The arrays must reach index
    ''' pointCount, and mode selects both the text branch and the margin branch by plain string
    ''' comparison.
    ''' </summary>
    Public Function ConfigureChart(ByRef chart As Object,
                         ByRef labels() As String,
                         ByRef yValues() As Double, ByRef xValues() As Double, ByRef sizes() As Double,
                         ByRef pointCount As Integer, ByRef subsetCount As Short,
                         ByRef mode As String)

        Dim n As Integer
        ' The bounds are Single while the data arrives as Double, so each recorded min and max is
        ' rounded to Single precision before any margin is added.
        Dim sizeMax As Single, sizeMin As Single, yMax As Single, xMax As Single, yMin As Single, xMin As Single
        Dim i As Integer

        ' Every member here is resolved by name at run time through CallByName on an Object. A
        ' name the chart does not expose throws when its line runs, not at compile time.
        CallByName(CallByName(chart, StringTable2.awk(858678572), CallType.Get), StringTable2.awk(857864970), CallType.Method)
        CallByName(CallByName(chart, StringTable2.awk(858678572), CallType.Get), StringTable2.awk(857864982), CallType.Method)
        ' This same member is written True a second time after the first pair of title texts is
        ' set.
        CallByName(CallByName(chart, StringTable2.awk(858677975), CallType.Get), StringTable2.awk(858711051), CallType.Let, True)
        ' n holds the point count only until the size scans near the end, which reuse it as their
        ' loop counter.
        n = pointCount
        ' subsetCount is written as given, with no check against the four subset indices that get
        ' colours and markers below.
        CallByName(CallByName(chart, StringTable2.awk(857865189), CallType.Get), StringTable2.awk(858292985), CallType.Let, subsetCount)
        ' The loop below writes indices 0 to n - 1, which matches the point count set here.
        CallByName(CallByName(chart, StringTable2.awk(857865189), CallType.Get), StringTable2.awk(857865206), CallType.Let, n)

        ' The ±9999 starting values mean the bounds only follow data that lies inside that range.
        ' With pointCount 0 the loop never runs, so yMax stays -9999 and yMin stays 9999, and that
        ' inverted pair flows into the axis limits below.
        yMax = -9999 : yMin = 9999 : xMax = -9999 : xMin = 9999
        ' For pointCount 3 the loop runs i = 0, 1, 2 and reads array elements 1, 2 and 3.
        For i = 0 To n - 1
            ' The input arrays are 1-based and the chart indices are 0-based. Chart point i reads
            ' element i + 1, so each array needs at least pointCount + 1 elements, and element 0
            ' is never read. Every point goes into subset 0, whatever subsetCount is.
            CallByName(CallByName(chart, StringTable2.awk(857865189), CallType.Get), StringTable2.awk(858678732), CallType.Let, 0, i, yValues(i + 1))
            CallByName(CallByName(chart, StringTable2.awk(857865189), CallType.Get), StringTable2.awk(858678740), CallType.Let, 0, i, xValues(i + 1))
            ' The sizes written here are the same elements the two scans at the end read again for
            ' sizeMin and sizeMax.
            CallByName(CallByName(chart, StringTable2.awk(857865189), CallType.Get), StringTable2.awk(857960894), CallType.Let, 0, i, sizes(i + 1))
            ' Labels are stored upper-cased, while the caller's array keeps its original case.
            CallByName(CallByName(chart, StringTable2.awk(857865155), CallType.Get), StringTable2.awk(858710533), CallType.Let, i, UCase(labels(i + 1)))
            ' Each test compares the Double element with the Single bound, and a new extreme is
            ' stored narrowed to Single. The maximum and minimum tests are independent, so with a
            ' single point yMax and yMin both become that point's y value. If every y value is
            ' 20000, yMax becomes 20000 while yMin stays 9999.
            If yValues(i + 1) > yMax Then yMax = yValues(i + 1)
            If xValues(i + 1) > xMax Then xMax = xValues(i + 1)
            If yValues(i + 1) < yMin Then yMin = yValues(i + 1)
            If xValues(i + 1) < xMin Then xMin = xValues(i + 1)
        Next i

        ' Both of these first settings go through the same two-level path, and
        ' AllowDataLabels.DataPointLabels is applied before any of the styling writes that follow.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711490), CallType.Get), StringTable2.awk(857865170), CallType.Get), StringTable2.awk(857865183), CallType.Let, AllowDataLabels.DataPointLabels)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711490), CallType.Get), StringTable2.awk(857865170), CallType.Get), StringTable2.awk(857865137), CallType.Let, True)
        CallByName(CallByName(chart, StringTable2.awk(858711490), CallType.Get), StringTable2.awk(857865099), CallType.Let, DataShadows.Shadows)
        ' One text member receives a looked-up string and a second is cleared here; the
        ' mode-dependent pair below and the two cleared near the axis setup are other members of
        ' this same child.
        CallByName(CallByName(chart, StringTable2.awk(858677949), CallType.Get), StringTable2.awk(858710714), CallType.Let, StringTable2.awk(857865113))
        CallByName(CallByName(chart, StringTable2.awk(858677949), CallType.Get), StringTable2.awk(858710684), CallType.Let, String.Empty)
        ' This grandchild path is the same one that receives the zoom settings a few steps further
        ' down.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711341), CallType.Get), StringTable2.awk(858711233), CallType.Get), StringTable2.awk(858711245), CallType.Let, False)
        CallByName(CallByName(chart, StringTable2.awk(858677975), CallType.Get), StringTable2.awk(858711051), CallType.Let, True)
        CallByName(CallByName(chart, StringTable2.awk(858677975), CallType.Get), StringTable2.awk(858711071), CallType.Let, True)
        ' GraphPlottingMethod.Line is written to this key pair now; the same pair is written again
        ' later in the method with SGraphPlottingMethod.Point.
        CallByName(CallByName(chart, StringTable2.awk(858711490), CallType.Get), StringTable2.awk(858711503), CallType.Let, GraphPlottingMethod.Line)
        ' GridLineControl.Both and GridStyle.Dot go to the same child that later holds all the
        ' axis limits through a further level.
        CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858678604), CallType.Let, GridLineControl.Both)
        CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858678008), CallType.Let, GridStyle.Dot)
        ' AllowZooming.HorzAndVert and ZoomStyle.Transparent are written to the grandchild that
        ' received False just above.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711341), CallType.Get), StringTable2.awk(858711233), CallType.Get), StringTable2.awk(857864817), CallType.Let, AllowZooming.HorzAndVert)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711341), CallType.Get), StringTable2.awk(858711233), CallType.Get), StringTable2.awk(857864771), CallType.Let, ZoomStyle.Transparent)
        ' Every mode except this one sets two text values here. This mode clears text instead and
        ' sets ShowAxis.Empty on two axis properties.
        If mode <> StringTable2.awk(858433483) Then
            ' Any mode value not equal to the compared key takes this branch, so both members get
            ' their looked-up texts for every other mode.
            CallByName(CallByName(chart, StringTable2.awk(858677949), CallType.Get), StringTable2.awk(858677917), CallType.Let, StringTable2.awk(858403414))
            CallByName(CallByName(chart, StringTable2.awk(858677949), CallType.Get), StringTable2.awk(858677900), CallType.Let, StringTable2.awk(858403361))
        Else
            CallByName(CallByName(chart, StringTable2.awk(858677949), CallType.Get), StringTable2.awk(858677917), CallType.Let, String.Empty)
            CallByName(CallByName(chart, StringTable2.awk(858677949), CallType.Get), StringTable2.awk(858677900), CallType.Let, String.Empty)
            ' These two ShowAxis.Empty writes go through the grid child and one more level, the
            ' same path used later for MultiAxisStyle.GroupAllAxes.
            CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(857865170), CallType.Get), StringTable2.awk(857864787), CallType.Let, ShowAxis.Empty)
            CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(857865170), CallType.Get), StringTable2.awk(857864739), CallType.Let, ShowAxis.Empty)
        End If

        ' Colours, line types and markers are set only for subset indices 0 to 3. An alpha of 128
        ' makes each colour about half transparent.
        CallByName(CallByName(chart, StringTable2.awk(858677768), CallType.Get), StringTable2.awk(858677786), CallType.Let, 0, Color.FromArgb(128, 198, 0, 0))
        ' Color.FromArgb takes alpha, red, green and blue in that order, so subset 1 here has no
        ' red, green 198 and blue 198.
        CallByName(CallByName(chart, StringTable2.awk(858677768), CallType.Get), StringTable2.awk(858677786), CallType.Let, 1, Color.FromArgb(128, 0, 198, 198))
        CallByName(CallByName(chart, StringTable2.awk(858677768), CallType.Get), StringTable2.awk(858677786), CallType.Let, 2, Color.FromArgb(128, 198, 198, 0))
        CallByName(CallByName(chart, StringTable2.awk(858677768), CallType.Get), StringTable2.awk(858677786), CallType.Let, 3, Color.FromArgb(128, 0, 198, 0))
        ' All four subsets get LineType.MediumSolid, so the subsets differ only in colour and in
        ' the point type set next.
        CallByName(CallByName(chart, StringTable2.awk(858711490), CallType.Get), StringTable2.awk(857864755), CallType.Let, 0, LineType.MediumSolid)
        CallByName(CallByName(chart, StringTable2.awk(858711490), CallType.Get), StringTable2.awk(857864755), CallType.Let, 1, LineType.MediumSolid)
        CallByName(CallByName(chart, StringTable2.awk(858711490), CallType.Get), StringTable2.awk(857864755), CallType.Let, 2, LineType.MediumSolid)
        CallByName(CallByName(chart, StringTable2.awk(858711490), CallType.Get), StringTable2.awk(857864755), CallType.Let, 3, LineType.MediumSolid)
        ' Each subset index 0 to 3 gets a different solid marker: dot, up triangle, square and
        ' down triangle.
        CallByName(CallByName(chart, StringTable2.awk(858711490), CallType.Get), StringTable2.awk(857864709), CallType.Let, 0, PointType.DotSolid)
        CallByName(CallByName(chart, StringTable2.awk(858711490), CallType.Get), StringTable2.awk(857864709), CallType.Let, 1, PointType.UpTriangleSolid)
        CallByName(CallByName(chart, StringTable2.awk(858711490), CallType.Get), StringTable2.awk(857864709), CallType.Let, 2, PointType.SquareSolid)
        CallByName(CallByName(chart, StringTable2.awk(858711490), CallType.Get), StringTable2.awk(857864709), CallType.Let, 3, PointType.DownTriangleSolid)
        CallByName(CallByName(chart, StringTable2.awk(858711454), CallType.Get), StringTable2.awk(858711162), CallType.Let, True)
        ' Three legend settings go to one child, ending with LegendStyle.OneLine, which is written
        ' under the same member key that took GridStyle.Dot on the grid child.
        CallByName(CallByName(chart, StringTable2.awk(858677993), CallType.Get), StringTable2.awk(857864732), CallType.Let, True)
        CallByName(CallByName(chart, StringTable2.awk(858677993), CallType.Get), StringTable2.awk(857864946), CallType.Let, True)
        CallByName(CallByName(chart, StringTable2.awk(858677993), CallType.Get), StringTable2.awk(858678008), CallType.Let, LegendStyle.OneLine)

        ' MultiAxisStyle.GroupAllAxes is set on the grid path that also received the two
        ' ShowAxis.Empty writes in the mode branch above.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(857865170), CallType.Get), StringTable2.awk(857864899), CallType.Let, MultiAxisStyle.GroupAllAxes)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711341), CallType.Get), StringTable2.awk(857864916), CallType.Get), StringTable2.awk(857864865), CallType.Let, True)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711341), CallType.Get), StringTable2.awk(857864894), CallType.Get), StringTable2.awk(858348523), CallType.Let, True)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711341), CallType.Get), StringTable2.awk(857864916), CallType.Get), StringTable2.awk(857864840), CallType.Let, True)
        ' The cursor prompt is configured to show XY values as a tooltip, on the same grandchild
        ' that received two True flags just before.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711341), CallType.Get), StringTable2.awk(857864916), CallType.Get), StringTable2.awk(857864861), CallType.Let, CursorPromptStyle.XYValues)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711341), CallType.Get), StringTable2.awk(857864916), CallType.Get), StringTable2.awk(857865587), CallType.Let, CursorPromptLocation.ToolTip)
        ' HotSpotSize.Large goes to the grandchild that had a True flag set two steps earlier.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711341), CallType.Get), StringTable2.awk(857864894), CallType.Get), StringTable2.awk(858746818), CallType.Let, HotSpotSize.Large)
        ' GraphAnnotMoveable.Moveable is the only write in the method to this three-level path.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865552), CallType.Let, GraphAnnotMoveable.Moveable)
        CallByName(CallByName(chart, StringTable2.awk(858677768), CallType.Get), StringTable2.awk(858711110), CallType.Let, True)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711490), CallType.Get), StringTable2.awk(857865170), CallType.Get), StringTable2.awk(857865507), CallType.Let, 8)
        CallByName(CallByName(chart, StringTable2.awk(858677949), CallType.Get), StringTable2.awk(857865526), CallType.Let, TextShadows.Shadows)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711454), CallType.Get), StringTable2.awk(858710684), CallType.Get), StringTable2.awk(858711278), CallType.Let, True)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711454), CallType.Get), StringTable2.awk(858711285), CallType.Get), StringTable2.awk(858711278), CallType.Let, True)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711490), CallType.Get), StringTable2.awk(857865170), CallType.Get), StringTable2.awk(857865476), CallType.Let, True)
        CallByName(CallByName(chart, StringTable2.awk(858711454), CallType.Get), StringTable2.awk(858711147), CallType.Let, FontSize.Medium)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711341), CallType.Get), StringTable2.awk(858711303), CallType.Get), StringTable2.awk(857865498), CallType.Let, True)
        ' DataPrecision.OneDecimal goes to the same child that received the subset count, the
        ' point count and every point value.
        CallByName(CallByName(chart, StringTable2.awk(857865189), CallType.Get), StringTable2.awk(857865714), CallType.Let, DataPrecision.OneDecimal)
        ' Both 600 values go to the same child through two different member keys.
        CallByName(CallByName(chart, StringTable2.awk(858711174), CallType.Get), StringTable2.awk(858711190), CallType.Let, 600)
        CallByName(CallByName(chart, StringTable2.awk(858711174), CallType.Get), StringTable2.awk(858711197), CallType.Let, 600)
        ' RenderEngine.Hybrid and two True flags go to the child that was written True twice
        ' earlier in the method.
        CallByName(CallByName(chart, StringTable2.awk(858677975), CallType.Get), StringTable2.awk(858711912), CallType.Let, RenderEngine.Hybrid)
        CallByName(CallByName(chart, StringTable2.awk(858677975), CallType.Get), StringTable2.awk(857865666), CallType.Let, True)
        CallByName(CallByName(chart, StringTable2.awk(858677975), CallType.Get), StringTable2.awk(857865690), CallType.Let, True)
        ' This later write to the key pair first set with GraphPlottingMethod.Line uses
        ' SGraphPlottingMethod.Point.
        CallByName(CallByName(chart, StringTable2.awk(858711490), CallType.Get), StringTable2.awk(858711503), CallType.Let, SGraphPlottingMethod.Point)
        ' Five members of this grandchild are written False in a row; the same second-level key is
        ' used under another parent for the zoom settings.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711490), CallType.Get), StringTable2.awk(858711233), CallType.Get), StringTable2.awk(857865646), CallType.Let, False)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711490), CallType.Get), StringTable2.awk(858711233), CallType.Get), StringTable2.awk(857865659), CallType.Let, False)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711490), CallType.Get), StringTable2.awk(858711233), CallType.Get), StringTable2.awk(857865618), CallType.Let, False)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711490), CallType.Get), StringTable2.awk(858711233), CallType.Get), StringTable2.awk(857865312), CallType.Let, False)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711490), CallType.Get), StringTable2.awk(858711233), CallType.Get), StringTable2.awk(857865335), CallType.Let, False)
        ' QuickStyle.LightShadow goes to the child that already holds the four semi-transparent
        ' subset colours.
        CallByName(CallByName(chart, StringTable2.awk(858677768), CallType.Get), StringTable2.awk(858678642), CallType.Let, QuickStyle.LightShadow)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(857865170), CallType.Get), StringTable2.awk(857865282), CallType.Let, 0)
        ' These four writes, two True flags and two values of 100, go to the grandchild that
        ' receives the axis limits below.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(857865299), CallType.Let, True)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(857865262), CallType.Let, True)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(857865221), CallType.Let, 100)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(857865247), CallType.Let, 100)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(857865170), CallType.Get), StringTable2.awk(857865457), CallType.Let, True)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(857865170), CallType.Get), StringTable2.awk(857865413), CallType.Let, True)
        ' Two further text members of the title child are cleared, alongside the one cleared at
        ' the start of the styling.
        CallByName(CallByName(chart, StringTable2.awk(858677949), CallType.Get), StringTable2.awk(857865439), CallType.Let, String.Empty)
        CallByName(CallByName(chart, StringTable2.awk(858677949), CallType.Get), StringTable2.awk(857865389), CallType.Let, String.Empty)

        ' Axis margins depend on mode. This mode gets a fixed 0.05 on every side. The Else branch
        ' first sets 0.005 for one mode and 0.25 for all others, and the checks after it then
        ' overwrite those limits for their own modes. Within the Else branch, the last matching
        ' assignment wins.
        If mode = StringTable2.awk(858498527) Then
            ' For yMax 3.2 and yMin 1.0 the y limits become 3.25 and 0.95. With pointCount 0 they
            ' become -9998.95 for the top and 9998.95 for the bottom.
            CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(857865347), CallType.Let, yMax + 0.05)
            CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(857865360), CallType.Let, yMin - 0.05)
            CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(858710693), CallType.Let, xMax + 0.05)
            CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(858710740), CallType.Let, xMin - 0.05)
        Else
            ' With the 0.005 margin, xMin 1 and xMax 2 give x limits of 0.995 and 2.005.
            If mode = StringTable2.awk(858463382) Then
                CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(857865347), CallType.Let, yMax + 0.005)
                CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(857865360), CallType.Let, yMin - 0.005)
                CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(858710693), CallType.Let, xMax + 0.005)
                CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(858710740), CallType.Let, xMin - 0.005)
            Else
                ' Every mode besides the 0.005 one gets these limits first, including the modes
                ' that the checks below then handle.
                CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(857865347), CallType.Let, yMax + 0.25)
                CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(857865360), CallType.Let, yMin - 0.25)
                CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(858710693), CallType.Let, xMax + 0.25)
                CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(858710740), CallType.Let, xMin - 0.25)
            End If

            If mode = StringTable2.awk(858496995) Then
                ' This is a proportional margin. The upper limit is yMax plus 20 percent of its
                ' magnitude, and the lower limit is yMin minus 20 percent of its magnitude. For
                ' yMax 10 and yMin -5, the range becomes -6 to 12.
                CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(857865347), CallType.Let, yMax + Math.Abs(yMax) * 20 / 100)
                ' The lower limit also drops by 20 percent when yMin is positive, so yMin 5 gives
                ' 4. A bound of exactly 0 gets no margin at all, so its limit stays 0.
                CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(857865360), CallType.Let, yMin - Math.Abs(yMin) * 20 / 100)
                ' The x limits follow the same rule as y, so xMax 0 yields an upper x limit of 0,
                ' while xMax 50 yields 60.
                CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(858710693), CallType.Let, xMax + Math.Abs(xMax) * 20 / 100)
                CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(858710740), CallType.Let, xMin - Math.Abs(xMin) * 20 / 100)
            End If

            ' These writes use the same 0.25 margin as the default branch and replace whatever the
            ' earlier branch wrote for these two modes.
            If mode = StringTable2.awk(858420961) Or mode = StringTable2.awk(858463632) Then
                CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(857865347), CallType.Let, yMax + 0.25)
                CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(857865360), CallType.Let, yMin - 0.25)
                CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(858710693), CallType.Let, xMax + 0.25)
                CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(858710740), CallType.Let, xMin - 0.25)
            End If

            ' This mode gets a 20 percent proportional margin like the one above, computed from
            ' the recorded bounds.
            If mode = StringTable2.awk(857866081) Then
                ' With pointCount 0 the inverted starting bounds give a top y limit of about
                ' -7999.2 and a bottom of about 7999.2.
                CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(857865347), CallType.Let, yMax + Math.Abs(yMax) * 20 / 100)
                CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(857865360), CallType.Let, yMin - Math.Abs(yMin) * 20 / 100)
                CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(858710693), CallType.Let, xMax + Math.Abs(xMax) * 20 / 100)
                CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(858710740), CallType.Let, xMin - Math.Abs(xMin) * 20 / 100)
            End If
        End If

        ' BubbleSize.Medium and ExportTypeDef.Bmp are set after the axis limits and before the
        ' size scan.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711490), CallType.Get), StringTable2.awk(857865170), CallType.Get), StringTable2.awk(857866099), CallType.Let, Gigasoft.ProEssentials.Enums.BubbleSize.Medium)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711341), CallType.Get), StringTable2.awk(858711261), CallType.Get), StringTable2.awk(857866048), CallType.Let, ExportTypeDef.Bmp)

        ' The size range is scanned over elements 1 to pointCount, the same values written as each
        ' point's third value in the first loop. With pointCount 0 both sizeMax and sizeMin keep
        ' their ±9999 starting values.
        sizeMax = -9999
        ' n is reused as the loop counter here, so after both scans it no longer holds the point
        ' count, and no later line reads it as a count.
        For n = 1 To pointCount
            If sizes(n) > sizeMax Then sizeMax = sizes(n)
        Next n

        sizeMin = 9999
        ' This second pass reads the same elements 1 to pointCount as the maximum scan.
        For n = 1 To pointCount
            If sizes(n) < sizeMin Then sizeMin = sizes(n)
        Next n

        ' The minimum is written negated: for sizes 2, 5 and 8 this member gets -2 and the next
        ' one gets 8. With pointCount 0 they get -9999 and -9999.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(857866068), CallType.Let, -sizeMin)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(857866021), CallType.Let, sizeMax)
        ' ManualScaleControl.MinMax applies both limits set just above rather than leaving that
        ' range to automatic scaling.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(857866042), CallType.Let, ManualScaleControl.MinMax)
        ' The value 20 is the final write, made after both limits and their scale control are in
        ' place.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(857866000), CallType.Let, 20)

    End Function
End Module
