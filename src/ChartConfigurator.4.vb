' Fills a late-bound ProEssentials chart with 3D scatter points in subset 0, then draws drop
' lines, labelled dots and a grey axis frame using graph annotations, and ends with a long run of
' display options. The coordinate arrays feed three places: a min/max pass that fixes the padded
' axis limits, the point data and marker colours, and the annotation coordinates, which reuse the
' same padded limits. One running annotation index carries on from the per-point annotations into
' the frame annotations, so the frame's slots move with pointCount. All member names are looked up
' in StringTable2.awk, and most assigned values come from the imported ProEssentials enums.
Imports Gigasoft.ProEssentials.Enums

Partial Module ChartConfigurator
    ''' <summary>
    ''' Configures a late-bound ProEssentials chart object as a 3D scatter of labelled points. The
    ''' data arrays are read from index 1, with element pointIndex + 1 belonging to point
    ''' pointIndex, and element 0 is never read. None of the ByRef parameters is assigned here.
    ''' </summary>
    Public Function ConfigureChart(ByRef chart As Object, ByRef labels() As String, ByRef xValues() As Double, ByRef zValues() As Double, ByRef yValues() As Double, ByRef pointCount As Integer, ByRef subsetCount As Short) As Object
        ' red, green and blue are reset and refilled for each point in two separate loops, first
        ' for the annotations and then for the markers. annotationIndex is not reset between the
        ' point loop and the frame, so the frame starts from whatever the point loop left in it.
        ' With pointCount 0 it keeps its default of 0.
        Dim red As Integer, green As Integer, blue As Integer, annotationIndex As Integer
        ' subsetIndex is a Short like subsetCount. The bound subsetCount - 1 is evaluated as
        ' Integer because the literal 1 is an Integer. A subsetCount of 0 gives an upper bound of
        ' -1 and an empty loop.
        Dim subsetIndex As Short
        ' title is assigned only near the end, where it is built from two messages and written at
        ' index 0.
        Dim title As String
        ' pointIndex is reused as the counter of three separate loops: the min/max pass, the data
        ' and annotation pass, and the inner marker loop. seriesIndex holds the subset used by the
        ' data pass. nextAnnotation carries the next free annotation slot from one point to the
        ' next.
        Dim pointIndex As Integer, seriesIndex As Integer, nextAnnotation As Integer

        ' Every member is reached through CallByName, so names resolve only at run time. A wrong
        ' member name or argument type raises an exception when the line runs, not a compile
        ' error. CallType.Get reads a sub-object and CallType.Let assigns a property.
        CallByName(CallByName(chart, StringTable2.awk(858711490), CallType.Get), StringTable2.awk(857866128), CallType.Let, PolyMode.Scatter)
        ' The subset and point counts are set before any value below that is indexed by subset and
        ' point.
        CallByName(CallByName(chart, StringTable2.awk(857865189), CallType.Get), StringTable2.awk(858292985), CallType.Let, subsetCount)
        ' A zero or negative pointCount makes every point loop below empty. The chart still
        ' receives that count, but no data, marker or point annotation is written.
        CallByName(CallByName(chart, StringTable2.awk(857865189), CallType.Get), StringTable2.awk(857865206), CallType.Let, pointCount)

        ' The sentinels start outside the expected data so that the first point replaces them. If
        ' every value on an axis is below -9999, its maximum stays -9999. If every value is above
        ' 9999, its minimum stays 9999. The limits are Single, so Double inputs are rounded to
        ' about seven significant digits.
        Dim xMax As Single = -9999, xMin As Single = 9999, zMax As Single = -9999, zMin As Single = 9999, yMax As Single = -9999, yMin As Single = 9999

        ' These extremes feed the axis limits, the floor of the drop lines and the frame corners,
        ' which keeps all three aligned.
        For pointIndex = 0 To pointCount - 1
            ' Each comparison widens the Single extreme to Double and compares it with the raw
            ' Double value. A True result narrows the value back to Single, and that implicit
            ' narrowing compiles only with Option Strict off. Example: for x values -1.5, 2 and
            ' 0.5 at indices 1 to 3, xMax ends at 2 and xMin at -1.5.
            If xValues(pointIndex + 1) > xMax Then xMax = xValues(pointIndex + 1)
            ' The max and min tests are separate Ifs, not ElseIf, so the first point can set both
            ' extremes. Starting from the sentinels, a single point at x = 3 makes both xMax and
            ' xMin equal 3.
            If xValues(pointIndex + 1) < xMin Then xMin = xValues(pointIndex + 1)

            ' z is tracked the same way. Its extremes drive the z limits and the z ends of the
            ' frame, and its sign together with x picks each point's colour.
            If zValues(pointIndex + 1) > zMax Then zMax = zValues(pointIndex + 1)
            If zValues(pointIndex + 1) < zMin Then zMin = zValues(pointIndex + 1)

            ' y gets the same treatment. Its minimum also sets the floor height yMin - 0.25, where
            ' each drop line starts and where the floor lines of the frame lie.
            If yValues(pointIndex + 1) > yMax Then yMax = yValues(pointIndex + 1)
            ' If any coordinate array holds fewer than pointCount + 1 elements, reading element
            ' pointIndex + 1 throws IndexOutOfRangeException before any axis limit is written.
            If yValues(pointIndex + 1) < yMin Then yMin = yValues(pointIndex + 1)
        Next

        ' impostazioni assi
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(857866042), CallType.Let, ManualScaleControl.MinMax)
        ' All three axes use manual min/max scaling, so that the padded limits written below are
        ' the ones applied.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(857865827), CallType.Let, ManualScaleControl.MinMax)
        ' The third axis is switched to manual min/max after the first two. The six limit writes
        ' that follow come in max-then-min order for x, then y, then z.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(858710782), CallType.Let, ManualScaleControl.MinMax)
        ' Adding the Double literal 0.25 to a Single gives a Double, so the padded limit is
        ' computed in Double from the already rounded extreme. With xMax 2, the maximum written is
        ' 2.25.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(857865347), CallType.Let, xMax + 0.25)
        ' With xMin -1.5, the minimum written is -1.75. Data spanning 3.5 units therefore gets an
        ' x range of 4 units, 0.25 on each side.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(857865360), CallType.Let, xMin - 0.25)
        ' The padded y maximum written here is also the top of the vertical axis line drawn in the
        ' frame.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(858710693), CallType.Let, yMax + 0.25)
        ' With yMin -3, this lower limit is -3.25, the same height at which each drop line and
        ' small plus is placed.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(858710740), CallType.Let, yMin - 0.25)
        ' zMax + 0.25 is also where the z axis line ends and where the far floor line and one z
        ' drop of the frame are placed.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(857866021), CallType.Let, zMax + 0.25)
        ' After these six writes the axis limits are final. The frame annotations rebuild the same
        ' six expressions from the local extremes rather than reading the limits back from the
        ' chart.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678595), CallType.Get), StringTable2.awk(858710766), CallType.Get), StringTable2.awk(857866068), CallType.Let, zMin - 0.25)

        ' accendo ogni punto singolarmente e gli assegno le annotazioni
        seriesIndex = 0
        ' Annotation slots start at 0 and are shared between the per-point marks and the frame
        ' drawn after the loop.
        nextAnnotation = 0
        ' seriesIndex is never changed, so every point is written into subset 0 whatever
        ' subsetCount is. With pointCount 0 the body never runs, and no point data or point
        ' annotations are written.
        For pointIndex = 0 To pointCount - 1
            ' Each data write passes the subset and the point as two index arguments ahead of the
            ' value, which is taken from element pointIndex + 1. The three member-name entries
            ' used here for x, y and z are the same three entries used for each annotation's
            ' coordinates below, in the same order.
            CallByName(CallByName(chart, StringTable2.awk(857865189), CallType.Get), StringTable2.awk(858678732), CallType.Let, seriesIndex, pointIndex, xValues(pointIndex + 1))
            ' y is written second and z third, matching the annotations below, where y is the
            ' coordinate the drop lines run along.
            CallByName(CallByName(chart, StringTable2.awk(857865189), CallType.Get), StringTable2.awk(858678740), CallType.Let, seriesIndex, pointIndex, yValues(pointIndex + 1))
            ' No coordinate is cached in a local. Each array element is read again for the colour
            ' tests and for all four annotations of the point.
            CallByName(CallByName(chart, StringTable2.awk(857865189), CallType.Get), StringTable2.awk(857960894), CallType.Let, seriesIndex, pointIndex, zValues(pointIndex + 1))
            ' The same label is also written as the annotation text on the solid dot below.
            CallByName(CallByName(chart, StringTable2.awk(858677949), CallType.Get), StringTable2.awk(857865849), CallType.Let, seriesIndex, pointIndex, labels(pointIndex + 1))

            ' colori punti in base al segno dei valori
            red = 0 : green = 0 : blue = 0
            ' The colour follows the signs of x and z: both positive gives blue, x positive and z
            ' negative gives green, x negative and z positive gives red, and both negative gives
            ' magenta. Because of the reset just above, a point with x or z exactly 0 matches no
            ' branch and stays black. Alpha 200 of 255 leaves the marks slightly transparent.
            If xValues(pointIndex + 1) > 0 And zValues(pointIndex + 1) > 0 Then
                red = 0 : green = 0 : blue = 200
            End If
            ' The four tests are separate Ifs rather than ElseIf, but their conditions cannot
            ' overlap, so at most one of them changes the colour. Example: x = 1.5 and z = -0.2
            ' match only this test and give dark green (0, 100, 0).
            If xValues(pointIndex + 1) > 0 And zValues(pointIndex + 1) < 0 Then
                red = 0 : green = 100 : blue = 0
            End If
            If xValues(pointIndex + 1) < 0 And zValues(pointIndex + 1) > 0 Then
                ' Example: x = -2 and z = 4 match only this test and give red (200, 0, 0).
                red = 200 : green = 0 : blue = 0
            End If
            If xValues(pointIndex + 1) < 0 And zValues(pointIndex + 1) < 0 Then
                ' And is used rather than AndAlso, so both comparisons run in each test. The
                ' result is the same, because the comparisons have no side effects.
                red = 200 : green = 0 : blue = 200
            End If

            ' piccoli segmenti
            annotationIndex = nextAnnotation
            ' Each point takes four consecutive annotation slots: a dotted-line start on the
            ' floor, a line continuation up to the point, a solid dot carrying the label, and a
            ' small plus back on the floor. Point p uses slots 4p to 4p + 3, so point 2 uses slots
            ' 8 to 11 and hands slot 12 to the next point.
            CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678732), CallType.Let, annotationIndex, xValues(pointIndex + 1))
            ' The start of the drop line is placed on the floor at the point's own x and z, so the
            ' line stands directly under the point. With yMin -3 it starts at y = -3.25.
            CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678740), CallType.Let, annotationIndex, yMin - 0.25)
            CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857960894), CallType.Let, annotationIndex, zValues(pointIndex + 1))
            CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865811), CallType.Let, annotationIndex, GraphAnnotationType.DotLine)
            ' The colour comes from the red, green and blue chosen by the sign tests above, with
            ' alpha 200. The next three annotations of this point are given the same colour
            ' values.
            CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865822), CallType.Let, annotationIndex, Color.FromArgb(200, red, green, blue))
            ' This True is written to the annotation sub-object as a whole, not to a slot. The
            ' same write follows each annotation, so it repeats four times per point with the same
            ' value.
            CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(858398326), CallType.Let, True)
            ' The increment moves to the slot of the next annotation. Skipping or doubling it
            ' would shift this point's remaining annotations onto slots that belong to a
            ' neighbouring point.
            annotationIndex += 1

            ' seconda come linea
            CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678732), CallType.Let, annotationIndex, xValues(pointIndex + 1))
            ' This LineContinue joins the floor annotation just before it to the point itself,
            ' which draws the drop line. It has to stay directly after that start annotation, or
            ' the segment would begin from a different annotation.
            CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678740), CallType.Let, annotationIndex, yValues(pointIndex + 1))
            CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857960894), CallType.Let, annotationIndex, zValues(pointIndex + 1))
            CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865811), CallType.Let, annotationIndex, GraphAnnotationType.LineContinue)
            ' The segment's end gets the same colour as its start, so the whole drop line shares
            ' the point's sign colour.
            CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865822), CallType.Let, annotationIndex, Color.FromArgb(200, red, green, blue))
            CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(858398326), CallType.Let, True)
            ' After this increment the slot is 4p + 2, the slot the solid dot uses.
            annotationIndex += 1

            ' The solid dot sits on the point and carries its label as annotation text.
            CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678732), CallType.Let, annotationIndex, xValues(pointIndex + 1))
            ' The dot repeats the coordinates of the segment end just before it, so the label sits
            ' exactly where the drop line finishes.
            CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678740), CallType.Let, annotationIndex, yValues(pointIndex + 1))
            CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857960894), CallType.Let, annotationIndex, zValues(pointIndex + 1))
            CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865811), CallType.Let, annotationIndex, GraphAnnotationType.DotSolid)
            CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865822), CallType.Let, annotationIndex, Color.FromArgb(200, red, green, blue))
            ' Element pointIndex + 1 of labels is read again here. labels must therefore hold at
            ' least pointCount + 1 elements, the same as the coordinate arrays.
            CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865770), CallType.Let, annotationIndex, labels(pointIndex + 1))
            CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(858398326), CallType.Let, True)
            ' After this increment the slot is 4p + 3, the small plus on the floor.
            annotationIndex += 1

            ' The small plus marks where the point's drop line meets the floor at yMin - 0.25. Its
            ' text is empty, so the label appears only once.
            CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678732), CallType.Let, annotationIndex, xValues(pointIndex + 1))
            ' Like the start of the drop line, the plus sits at yMin - 0.25 under the point. For
            ' point 0, slots 0 and 3 have the same coordinates and differ in annotation type.
            CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678740), CallType.Let, annotationIndex, yMin - 0.25)
            CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857960894), CallType.Let, annotationIndex, zValues(pointIndex + 1))
            CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865811), CallType.Let, annotationIndex, GraphAnnotationType.SmallPlus)
            CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865822), CallType.Let, annotationIndex, Color.FromArgb(200, red, green, blue))
            CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865770), CallType.Let, annotationIndex, String.Empty)
            CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(858398326), CallType.Let, True)
            ' This last increment leaves annotationIndex at 4p + 4, the first slot of the next
            ' point, which nextAnnotation then copies.
            annotationIndex += 1

            ' This passes the running slot to the next point. After the loop it equals 4 ×
            ' pointCount.
            nextAnnotation = annotationIndex
        Next

        ' Marker style and colour are set for every subset and point, using the same sign test as
        ' the annotations above.
        For subsetIndex = 0 To subsetCount - 1
            ' The inner loop runs pointCount times for each subset. With subsetCount 3 and
            ' pointCount 5, the marker style and colour are each written 15 times, although the
            ' data pass filled only subset 0.
            For pointIndex = 0 To pointCount - 1
                ' The marker type is written per subset and point on the same sub-object that
                ' received the scatter mode at the start.
                CallByName(CallByName(chart, StringTable2.awk(858711490), CallType.Get), StringTable2.awk(857865777), CallType.Let, subsetIndex, pointIndex, PointType.DotSolid)
                ' Resetting here is what keeps a point with x or z equal to 0 black. Without the
                ' reset, such a point would keep the colour left by the previous point or subset
                ' pass.
                red = 0 : green = 0 : blue = 0

                ' The colour depends only on the point, yet it is recomputed on each subset pass,
                ' so the four tests run subsetCount times per point.
                If xValues(pointIndex + 1) > 0 And zValues(pointIndex + 1) > 0 Then
                    red = 0 : green = 0 : blue = 200
                End If
                If xValues(pointIndex + 1) > 0 And zValues(pointIndex + 1) < 0 Then
                    red = 0 : green = 100 : blue = 0
                End If
                If xValues(pointIndex + 1) < 0 And zValues(pointIndex + 1) > 0 Then
                    red = 200 : green = 0 : blue = 0
                End If
                If xValues(pointIndex + 1) < 0 And zValues(pointIndex + 1) < 0 Then
                    red = 200 : green = 0 : blue = 200
                End If

                ' The same alpha and sign colours as the annotations are used here, so each marker
                ' matches its drop line.
                CallByName(CallByName(chart, StringTable2.awk(858677768), CallType.Get), StringTable2.awk(857865734), CallType.Let, subsetIndex, pointIndex, Color.FromArgb(200, red, green, blue))
            Next
        Next

        ' True is written here to the same member that is set True again in the options block
        ' further down, so the later write leaves the same value.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711341), CallType.Get), StringTable2.awk(857866207), CallType.Get), StringTable2.awk(857865748), CallType.Let, True)
        ' The frame starts one slot past the last point slot. With 10 points the points use slots
        ' 0 to 39 and the frame begins at 41. With no points it begins at 1.
        annotationIndex += 1

        ' linee degli assi e dei bordi
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678732), CallType.Let, annotationIndex, 0)
        ' The frame lines are all grey (144, 144, 144). Medium lines through the origin form the
        ' three axes, and thin lines lie on the floor at y = yMin - 0.25 or drop from the axis
        ' ends down to it. Each start annotation is followed by its LineContinue end, so every
        ' pair must stay adjacent and in this order. This first pair is the z axis at x = 0, y =
        ' 0, running from zMin - 0.25 to zMax + 0.25.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678740), CallType.Let, annotationIndex, 0)
        ' Example: with z data from -1 to 4, the z axis line runs from -1.25 to 4.25.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857960894), CallType.Let, annotationIndex, zMin - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865811), CallType.Let, annotationIndex, GraphAnnotationType.MediumSolidLine)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865822), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        ' Frame annotations that set text set it to String.Empty. The end annotations of the three
        ' axis pairs write no text.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865770), CallType.Let, annotationIndex, String.Empty)
        ' As in the point loop, the same True follows each frame annotation.
        CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(858398326), CallType.Let, True)
        ' With 10 points, this start sits in slot 41, and the increment moves to slot 42 for the
        ' end.
        annotationIndex += 1

        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678732), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678740), CallType.Let, annotationIndex, 0)
        ' The end uses the padded maximum, so the line spans the full z range between the two z
        ' limits written earlier.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857960894), CallType.Let, annotationIndex, zMax + 0.25)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865811), CallType.Let, annotationIndex, GraphAnnotationType.LineContinue)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865822), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        ' This write of 90 goes to a different sub-object and takes no annotation index. It does
        ' not change which slot the end of the z axis uses.
        CallByName(CallByName(chart, StringTable2.awk(858711454), CallType.Get), StringTable2.awk(857865964), CallType.Let, 90)
        CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(858398326), CallType.Let, True)
        ' After the z axis pair, annotationIndex is 4 × pointCount + 3, the start of the x axis
        ' pair.
        annotationIndex += 1

        ' This pair is the x axis at y = 0, z = 0 across the padded x range. A line placed at 0 on
        ' an axis lies inside the plotted box only when 0 falls within that axis's padded range.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678732), CallType.Let, annotationIndex, xMin - 0.25)
        ' Example: with y data from 1 to 5, the padded y range is 0.75 to 5.25, so this line at y
        ' = 0 falls below the lower y limit.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678740), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857960894), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865811), CallType.Let, annotationIndex, GraphAnnotationType.MediumSolidLine)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865822), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865770), CallType.Let, annotationIndex, String.Empty)
        CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(858398326), CallType.Let, True)
        annotationIndex += 1

        ' The end at xMax + 0.25 matches the upper x limit written earlier, so the axis line spans
        ' the whole x range.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678732), CallType.Let, annotationIndex, xMax + 0.25)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678740), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857960894), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865811), CallType.Let, annotationIndex, GraphAnnotationType.LineContinue)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865822), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(858398326), CallType.Let, True)
        ' annotationIndex is now 4 × pointCount + 5, the first slot of the vertical axis.
        annotationIndex += 1

        ' This pair is the vertical axis at x = 0, z = 0, running from the floor up to yMax +
        ' 0.25. y is the height here, since the drop lines fall along y.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678732), CallType.Let, annotationIndex, 0)
        ' Like the other two axes, this one starts at the padded minimum of its own coordinate,
        ' which here is the floor height.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678740), CallType.Let, annotationIndex, yMin - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857960894), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865811), CallType.Let, annotationIndex, GraphAnnotationType.MediumSolidLine)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865822), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865770), CallType.Let, annotationIndex, String.Empty)
        CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(858398326), CallType.Let, True)
        annotationIndex += 1

        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678732), CallType.Let, annotationIndex, 0)
        ' Example: with y data from -3 to 2, the vertical axis runs from -3.25 to 2.25.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678740), CallType.Let, annotationIndex, yMax + 0.25)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857960894), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865811), CallType.Let, annotationIndex, GraphAnnotationType.LineContinue)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865822), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(858398326), CallType.Let, True)
        ' The slot is now 4 × pointCount + 7. The remaining twelve frame annotations form six thin
        ' pairs, two lying on the floor and four dropping to it.
        annotationIndex += 1

        ' This is the floor line along x, at z = 0.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678732), CallType.Let, annotationIndex, xMin - 0.25)
        ' This floor line copies the x axis at floor height. It keeps the same x ends and z = 0,
        ' with y lowered from 0 to yMin - 0.25.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678740), CallType.Let, annotationIndex, yMin - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857960894), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865811), CallType.Let, annotationIndex, GraphAnnotationType.ThinSolidLine)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865822), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865770), CallType.Let, annotationIndex, String.Empty)
        CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(858398326), CallType.Let, True)
        annotationIndex += 1

        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678732), CallType.Let, annotationIndex, xMax + 0.25)
        ' The end keeps the floor height, so the whole line lies on the lower y limit.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678740), CallType.Let, annotationIndex, yMin - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857960894), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865811), CallType.Let, annotationIndex, GraphAnnotationType.LineContinue)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865822), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(858398326), CallType.Let, True)
        annotationIndex += 1

        ' This is the floor line along z at x = 0, running from zMax + 0.25 back to zMin - 0.25.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678732), CallType.Let, annotationIndex, 0)
        ' This floor line mirrors the z axis at floor height, but it runs from the zMax end to the
        ' zMin end, the opposite direction to the z axis itself.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678740), CallType.Let, annotationIndex, yMin - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857960894), CallType.Let, annotationIndex, zMax + 0.25)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865811), CallType.Let, annotationIndex, GraphAnnotationType.ThinSolidLine)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865822), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865770), CallType.Let, annotationIndex, String.Empty)
        CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(858398326), CallType.Let, True)
        annotationIndex += 1

        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678732), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678740), CallType.Let, annotationIndex, yMin - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857960894), CallType.Let, annotationIndex, zMin - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865811), CallType.Let, annotationIndex, GraphAnnotationType.LineContinue)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865822), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865770), CallType.Let, annotationIndex, String.Empty)
        CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(858398326), CallType.Let, True)
        annotationIndex += 1

        ' This drop runs from the zMin - 0.25 end of the z axis down to the floor.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678732), CallType.Let, annotationIndex, 0)
        ' The drop starts on the z axis itself at y = 0, and its end keeps x and z while only y
        ' falls to the floor. Example: with yMin -3 and zMin -1, it runs from (0, 0, -1.25) to (0,
        ' -3.25, -1.25).
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678740), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857960894), CallType.Let, annotationIndex, zMin - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865811), CallType.Let, annotationIndex, GraphAnnotationType.ThinSolidLine)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865822), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865770), CallType.Let, annotationIndex, String.Empty)
        CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(858398326), CallType.Let, True)
        annotationIndex += 1

        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678732), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678740), CallType.Let, annotationIndex, yMin - 0.25)
        ' The end reuses zMin - 0.25, so the drop meets the floor line along z at its zMin end.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857960894), CallType.Let, annotationIndex, zMin - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865811), CallType.Let, annotationIndex, GraphAnnotationType.LineContinue)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865822), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865770), CallType.Let, annotationIndex, String.Empty)
        CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(858398326), CallType.Let, True)
        annotationIndex += 1

        ' This drop runs from the zMax + 0.25 end of the z axis down to the floor.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678732), CallType.Let, annotationIndex, 0)
        ' This drop has the same shape as the previous one, at the zMax + 0.25 end of the z axis.
        ' Only y changes between its two ends.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678740), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857960894), CallType.Let, annotationIndex, zMax + 0.25)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865811), CallType.Let, annotationIndex, GraphAnnotationType.ThinSolidLine)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865822), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865770), CallType.Let, annotationIndex, String.Empty)
        CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(858398326), CallType.Let, True)
        annotationIndex += 1

        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678732), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678740), CallType.Let, annotationIndex, yMin - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857960894), CallType.Let, annotationIndex, zMax + 0.25)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865811), CallType.Let, annotationIndex, GraphAnnotationType.LineContinue)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865822), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865770), CallType.Let, annotationIndex, String.Empty)
        CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(858398326), CallType.Let, True)
        annotationIndex += 1

        ' This drop runs from the xMax + 0.25 end of the x axis down to the floor.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678732), CallType.Let, annotationIndex, xMax + 0.25)
        ' The drops at the ends of the x axis keep z at 0 and vary only y, just as the two z drops
        ' keep x at 0.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678740), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857960894), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865811), CallType.Let, annotationIndex, GraphAnnotationType.ThinSolidLine)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865822), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865770), CallType.Let, annotationIndex, String.Empty)
        CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(858398326), CallType.Let, True)
        annotationIndex += 1

        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678732), CallType.Let, annotationIndex, xMax + 0.25)
        ' The end lands on the xMax end of the floor line along x.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678740), CallType.Let, annotationIndex, yMin - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857960894), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865811), CallType.Let, annotationIndex, GraphAnnotationType.LineContinue)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865822), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865770), CallType.Let, annotationIndex, String.Empty)
        CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(858398326), CallType.Let, True)
        annotationIndex += 1

        ' This drop runs from the xMin - 0.25 end of the x axis down to the floor. It uses the
        ' last slot, so annotationIndex is not advanced after it.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678732), CallType.Let, annotationIndex, xMin - 0.25)
        ' Example: with xMin -1.5 and yMin -3, this drop runs from (-1.75, 0, 0) to (-1.75, -3.25,
        ' 0).
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678740), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857960894), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865811), CallType.Let, annotationIndex, GraphAnnotationType.ThinSolidLine)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865822), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865770), CallType.Let, annotationIndex, String.Empty)
        CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(858398326), CallType.Let, True)
        annotationIndex += 1

        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678732), CallType.Let, annotationIndex, xMin - 0.25)
        ' The end of this last pair is slot 4 × pointCount + 18. With 10 points the frame fills
        ' slots 41 to 58, and with no points slots 1 to 18.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(858678740), CallType.Let, annotationIndex, yMin - 0.25)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857960894), CallType.Let, annotationIndex, 0)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865811), CallType.Let, annotationIndex, GraphAnnotationType.LineContinue)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865822), CallType.Let, annotationIndex, Color.FromArgb(200, 144, 144, 144))
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857865770), CallType.Let, annotationIndex, String.Empty)
        ' This is the last per-annotation True write. The display options that follow do not use
        ' annotationIndex.
        CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(858398326), CallType.Let, True)

        ' opzioni grafico
        CallByName(CallByName(chart, StringTable2.awk(858677768), CallType.Get), StringTable2.awk(858678642), CallType.Let, CType(4, QuickStyle))
        ' The three texts written here come from fixed StringTable2.awk entries. They go to three
        ' members of the same sub-object that received each point's label.
        CallByName(CallByName(chart, StringTable2.awk(858677949), CallType.Get), StringTable2.awk(858677900), CallType.Let, StringTable2.awk(858395840))
        CallByName(CallByName(chart, StringTable2.awk(858677949), CallType.Get), StringTable2.awk(858677917), CallType.Let, StringTable2.awk(858395853))
        CallByName(CallByName(chart, StringTable2.awk(858677949), CallType.Get), StringTable2.awk(858711369), CallType.Let, StringTable2.awk(858395895))
        ' FontSize.Large is written here, and FontSize.Medium goes to the same member later in
        ' this block. The later value is the one left in place.
        CallByName(CallByName(chart, StringTable2.awk(858711454), CallType.Get), StringTable2.awk(858711147), CallType.Let, FontSize.Large)
        ' CType(0, MenuControl) turns the number 0 into a MenuControl member, so the choice
        ' depends on that enum's numeric values. The same value is written to two more members of
        ' this sub-object just below.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711341), CallType.Get), StringTable2.awk(857866207), CallType.Get), StringTable2.awk(857865934), CallType.Let, CType(0, MenuControl))
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711341), CallType.Get), StringTable2.awk(857866207), CallType.Get), StringTable2.awk(857865890), CallType.Let, CType(0, MenuControl))
        ' The same sub-object receives the ExportTypeDef value in the final write.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711341), CallType.Get), StringTable2.awk(858711261), CallType.Get), StringTable2.awk(857865914), CallType.Let, False)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711341), CallType.Get), StringTable2.awk(857866207), CallType.Get), StringTable2.awk(857865874), CallType.Let, CType(0, MenuControl))
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711341), CallType.Get), StringTable2.awk(857864894), CallType.Get), StringTable2.awk(858348523), CallType.Let, True)
        CallByName(CallByName(chart, StringTable2.awk(858677768), CallType.Get), StringTable2.awk(857862499), CallType.Let, Color.FromArgb(255, 255, 255, 255))
        CallByName(CallByName(chart, StringTable2.awk(858677768), CallType.Get), StringTable2.awk(857862512), CallType.Let, Color.FromArgb(255, 220, 220, 220))
        ' This True is written, with no index, to the annotation sub-object that holds the
        ' per-slot values, after all point and frame annotations are in place.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858678765), CallType.Get), StringTable2.awk(857865540), CallType.Get), StringTable2.awk(857862470), CallType.Let, True)
        ' This is the same member and value as the True written just after the marker loop.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711341), CallType.Get), StringTable2.awk(857866207), CallType.Get), StringTable2.awk(857865748), CallType.Let, True)
        CallByName(CallByName(chart, StringTable2.awk(858677768), CallType.Get), StringTable2.awk(858711110), CallType.Let, True)
        ' Index 0 receives the value 0 on the sub-object whose True two lines below is later
        ' replaced by False.
        CallByName(CallByName(chart, StringTable2.awk(858677993), CallType.Get), StringTable2.awk(857862487), CallType.Let, 0, 0)
        ' The string for index 0 comes from a fixed table entry.
        CallByName(CallByName(chart, StringTable2.awk(858677949), CallType.Get), StringTable2.awk(858710555), CallType.Let, 0, StringTable2.awk(857862441))
        CallByName(CallByName(chart, StringTable2.awk(858677993), CallType.Get), StringTable2.awk(858398326), CallType.Let, True)
        ' CType(3, AllowDataLabels) picks the enum member by number, as the other CType
        ' conversions in this block do.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711490), CallType.Get), StringTable2.awk(857865170), CallType.Get), StringTable2.awk(857865183), CallType.Let, CType(3, AllowDataLabels))
        ' The title text joins message 1151 and AppState.ekz(11) with fixed table strings, so
        ' changes to those entries show up here.
        CallByName(CallByName(chart, StringTable2.awk(858677949), CallType.Get), StringTable2.awk(858710714), CallType.Let, AppState.Messages(1151) & StringTable2.awk(858464935) & AppState.ekz(11) & StringTable2.awk(858463844))
        ' The same table string is written to the same member of two sub-objects, here and two
        ' lines below.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711454), CallType.Get), StringTable2.awk(858710714), CallType.Get), StringTable2.awk(857862458), CallType.Let, StringTable2.awk(858395664))
        ' This False is replaced by True on the same member later in this block.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711454), CallType.Get), StringTable2.awk(858710714), CallType.Get), StringTable2.awk(858711278), CallType.Let, False)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711454), CallType.Get), StringTable2.awk(858710684), CallType.Get), StringTable2.awk(857862458), CallType.Let, StringTable2.awk(858395664))
        ' The values 15 and 220 go to two members of one sub-object.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711341), CallType.Get), StringTable2.awk(858711303), CallType.Get), StringTable2.awk(858711319), CallType.Let, 15)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711341), CallType.Get), StringTable2.awk(858711303), CallType.Get), StringTable2.awk(858711531), CallType.Let, 220)
        CallByName(CallByName(chart, StringTable2.awk(858711490), CallType.Get), StringTable2.awk(858711503), CallType.Let, 0)
        ' This Medium overrides the Large written earlier to the same member.
        CallByName(CallByName(chart, StringTable2.awk(858711454), CallType.Get), StringTable2.awk(858711147), CallType.Let, FontSize.Medium)
        CallByName(CallByName(chart, StringTable2.awk(858711454), CallType.Get), StringTable2.awk(858711162), CallType.Let, True)
        ' CType(2, LegendLocation) picks the member by number.
        CallByName(CallByName(chart, StringTable2.awk(858677993), CallType.Get), StringTable2.awk(858677956), CallType.Let, CType(2, LegendLocation))
        ' This False replaces the True written to the same member earlier in this block, so False
        ' is what remains.
        CallByName(CallByName(chart, StringTable2.awk(858677993), CallType.Get), StringTable2.awk(858398326), CallType.Let, False)
        CallByName(CallByName(chart, StringTable2.awk(858677975), CallType.Get), StringTable2.awk(858711051), CallType.Let, True)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711341), CallType.Get), StringTable2.awk(858711233), CallType.Get), StringTable2.awk(858711245), CallType.Let, False)
        CallByName(CallByName(chart, StringTable2.awk(858677975), CallType.Get), StringTable2.awk(858711071), CallType.Let, True)
        ' The RotationDetail value here and the CType(4, RotationIncrement) two lines below go to
        ' the same sub-object that holds the menu settings written above.
        CallByName(CallByName(chart, StringTable2.awk(858711341), CallType.Get), StringTable2.awk(858711512), CallType.Let, RotationDetail.FullDetail)
        CallByName(CallByName(chart, StringTable2.awk(858711341), CallType.Get), StringTable2.awk(857862401), CallType.Let, 50)
        CallByName(CallByName(chart, StringTable2.awk(858711341), CallType.Get), StringTable2.awk(858711214), CallType.Let, CType(4, RotationIncrement))
        CallByName(CallByName(chart, StringTable2.awk(858711341), CallType.Get), StringTable2.awk(857862421), CallType.Let, False)
        ' The value 100 is written to three members of one sub-object.
        CallByName(CallByName(chart, StringTable2.awk(858677975), CallType.Get), StringTable2.awk(858711469), CallType.Let, 100)
        CallByName(CallByName(chart, StringTable2.awk(858677975), CallType.Get), StringTable2.awk(858711431), CallType.Let, 100)
        CallByName(CallByName(chart, StringTable2.awk(858677975), CallType.Get), StringTable2.awk(858677925), CallType.Let, 100)
        ' CType(0, TextShadows) picks the member by number.
        CallByName(CallByName(chart, StringTable2.awk(858677949), CallType.Get), StringTable2.awk(857865526), CallType.Let, CType(0, TextShadows))
        ' This True replaces the False written to the same member earlier. The next two lines
        ' write True to the same member of two sibling sub-objects.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711454), CallType.Get), StringTable2.awk(858710714), CallType.Get), StringTable2.awk(858711278), CallType.Let, True)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711454), CallType.Get), StringTable2.awk(858710684), CallType.Get), StringTable2.awk(858711278), CallType.Let, True)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711454), CallType.Get), StringTable2.awk(858711285), CallType.Get), StringTable2.awk(858711278), CallType.Let, True)
        ' The same value, 600, goes to two members of one sub-object.
        CallByName(CallByName(chart, StringTable2.awk(858711174), CallType.Get), StringTable2.awk(858711190), CallType.Let, 600)
        CallByName(CallByName(chart, StringTable2.awk(858711174), CallType.Get), StringTable2.awk(858711197), CallType.Let, 600)

        ' This title is built from messages 953 and 744 and written at index 0.
        title = StringTable2.awk(857862632) & AppState.Messages(953) & StringTable2.awk(858410145) & AppState.Messages(744)
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711341), CallType.Get), StringTable2.awk(857866207), CallType.Get), StringTable2.awk(857862646), CallType.Let, 0, title)
        ' CType(1, RenderEngine) picks the engine by number. It is written after the annotations
        ' and most options.
        CallByName(CallByName(chart, StringTable2.awk(858677975), CallType.Get), StringTable2.awk(858711912), CallType.Let, CType(1, RenderEngine))
        CallByName(CallByName(chart, StringTable2.awk(858677975), CallType.Get), StringTable2.awk(857865690), CallType.Let, True)
        ' These three writes repeat the QuickStyle and colour values set earlier with the same
        ' arguments. The later writes are the values left in place, so keep both places in step.
        CallByName(CallByName(chart, StringTable2.awk(858677768), CallType.Get), StringTable2.awk(858678642), CallType.Let, CType(4, QuickStyle))
        CallByName(CallByName(chart, StringTable2.awk(858677768), CallType.Get), StringTable2.awk(857862499), CallType.Let, Color.FromArgb(255, 255, 255, 255))
        CallByName(CallByName(chart, StringTable2.awk(858677768), CallType.Get), StringTable2.awk(857862512), CallType.Let, Color.FromArgb(255, 220, 220, 220))
        ' The last write assigns CType(2, ExportTypeDef) to the sub-object that also received a
        ' False earlier in this block.
        CallByName(CallByName(CallByName(chart, StringTable2.awk(858711341), CallType.Get), StringTable2.awk(858711261), CallType.Get), StringTable2.awk(857866048), CallType.Let, CType(2, ExportTypeDef))
    End Function
End Module
