' Configures a chart object for a bubble chart by assigning its properties one at a time through
' late-bound CallByName calls. Every property and sub-object name is fetched at run time from
' StringTable2 by numeric key, so nothing is checked at compile time and a wrong key or name fails
' only when that line runs. The single method reads shared state (AppState.total_clusters, Labels,
' MaxValue and the LegendCombo selection), so those must be filled in before it is called.
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums

Partial Class ChartForm
    Inherits System.Windows.Forms.Form

#Region "Bubble Chart Program"

    ''' <summary>
    ''' Works only on e, fetching the needed sub-object again on every line with CallByName Get and
    ''' then assigning one member with CallByName Let, where any argument before the last is an
    ''' index and the last is the value.
    ''' </summary>
    Private Sub ApplyChartSettings(ByRef e As Object, ByRef [as] As Object)

        ' Runs once per cluster, indices 0 through total_clusters - 1, and not at all when
        ' total_clusters is 0.
        For _rowIndex = 0 To AppState.total_clusters - 1
            ' Labels is read one position ahead of the chart index, so chart index 0 gets
            ' Labels(1) and, with 3 clusters, Labels(1) to Labels(3) are used; Labels must have an
            ' entry at each index from 1 to total_clusters.
            CallByName(CallByName(e, StringTable2.GetString(858677949), CallType.Get), StringTable2.GetString(858710533), CallType.Let, _rowIndex, Labels(_rowIndex + 1))
            ' Writes the same label to a second indexed member of the same sub-object, so both
            ' stay in step for every cluster.
            CallByName(CallByName(e, StringTable2.GetString(858677949), CallType.Get), StringTable2.GetString(858710555), CallType.Let, _rowIndex, Labels(_rowIndex + 1))
        Next

        ' vertical scale
        CallByName(CallByName(CallByName(e, StringTable2.GetString(858678595), CallType.Get), StringTable2.GetString(858710766), CallType.Get), StringTable2.GetString(858710782), CallType.Let, ManualScaleControl.MinMax)
        ' Set after the scale mode on the line above, so the fixed bounds apply under that mode;
        ' the lower bound is pinned at 0.
        CallByName(CallByName(CallByName(e, StringTable2.GetString(858678595), CallType.Get), StringTable2.GetString(858710766), CallType.Get), StringTable2.GetString(858710740), CallType.Let, 0)
        ' The upper bound is twice MaxValue, so MaxValue 40 gives a range of 0 to 80, and MaxValue
        ' 0 collapses the range to 0 to 0.
        CallByName(CallByName(CallByName(e, StringTable2.GetString(858678595), CallType.Get), StringTable2.GetString(858710766), CallType.Get), StringTable2.GetString(858710693), CallType.Let, MaxValue * 2)

        ' 1: 216,0,148,0 2: 216,148,0,0 3: 216,0,0,148 4: 216,148,148,0 5: 216,0,148,148 6: 216,0,182,0 7: 216,182,0,0
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858677786), CallType.Let, 0, Color.FromArgb(216, 0, 148, 0))
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858677786), CallType.Let, 1, Color.FromArgb(216, 148, 0, 0))
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858677786), CallType.Let, 2, Color.FromArgb(216, 0, 0, 148))
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858677786), CallType.Let, 3, Color.FromArgb(216, 148, 148, 0))
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858677786), CallType.Let, 4, Color.FromArgb(216, 0, 148, 148))
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858677786), CallType.Let, 5, Color.FromArgb(216, 0, 182, 0))
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858677786), CallType.Let, 6, Color.FromArgb(216, 182, 0, 0))
        ' Index 7 starts the cycle again with the same color as index 0, as do indices 14 and 21.
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858677786), CallType.Let, 7, Color.FromArgb(216, 0, 148, 0))
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858677786), CallType.Let, 8, Color.FromArgb(216, 148, 0, 0))
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858677786), CallType.Let, 9, Color.FromArgb(216, 0, 0, 148))
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858677786), CallType.Let, 10, Color.FromArgb(216, 148, 148, 0))
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858677786), CallType.Let, 11, Color.FromArgb(216, 0, 148, 148))
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858677786), CallType.Let, 12, Color.FromArgb(216, 0, 182, 0))
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858677786), CallType.Let, 13, Color.FromArgb(216, 182, 0, 0))
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858677786), CallType.Let, 14, Color.FromArgb(216, 0, 148, 0))
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858677786), CallType.Let, 15, Color.FromArgb(216, 148, 0, 0))
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858677786), CallType.Let, 16, Color.FromArgb(216, 0, 0, 148))
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858677786), CallType.Let, 17, Color.FromArgb(216, 148, 148, 0))
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858677786), CallType.Let, 18, Color.FromArgb(216, 0, 148, 148))
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858677786), CallType.Let, 19, Color.FromArgb(216, 0, 182, 0))
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858677786), CallType.Let, 20, Color.FromArgb(216, 182, 0, 0))
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858677786), CallType.Let, 21, Color.FromArgb(216, 0, 148, 0))
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858677786), CallType.Let, 22, Color.FromArgb(216, 148, 0, 0))
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858677786), CallType.Let, 23, Color.FromArgb(216, 0, 0, 148))
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858677786), CallType.Let, 24, Color.FromArgb(216, 148, 148, 0))
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858677786), CallType.Let, 25, Color.FromArgb(216, 0, 148, 148))
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858677786), CallType.Let, 26, Color.FromArgb(216, 0, 182, 0))
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858677786), CallType.Let, 27, Color.FromArgb(216, 182, 0, 0))

        ' titles
        CallByName(CallByName(e, StringTable2.GetString(858677949), CallType.Get), StringTable2.GetString(858710714), CallType.Let, StringTable2.GetString(858710666))
        ' Uses the combo box text as it stands when this method runs; a later change in the combo
        ' does not update the chart until the method runs again.
        CallByName(CallByName(e, StringTable2.GetString(858677949), CallType.Get), StringTable2.GetString(858710684), CallType.Let, LegendCombo.Text)
        CallByName(CallByName(e, StringTable2.GetString(858677949), CallType.Get), StringTable2.GetString(858677917), CallType.Let, StringTable2.GetString(858711407))
        CallByName(CallByName(e, StringTable2.GetString(858677949), CallType.Get), StringTable2.GetString(858677900), CallType.Let, StringTable2.GetString(858711416))
        CallByName(CallByName(e, StringTable2.GetString(858677949), CallType.Get), StringTable2.GetString(858711369), CallType.Let, StringTable2.GetString(858711390))

        ' rotation
        CallByName(CallByName(CallByName(e, StringTable2.GetString(858711341), CallType.Get), StringTable2.GetString(858711303), CallType.Get), StringTable2.GetString(858711319), CallType.Let, 15)
        CallByName(CallByName(CallByName(e, StringTable2.GetString(858711341), CallType.Get), StringTable2.GetString(858711303), CallType.Get), StringTable2.GetString(858711531), CallType.Let, 336)
        ' A single numeric value on a separate sub-object, not part of the rotation sub-object
        ' above.
        CallByName(CallByName(e, StringTable2.GetString(858711490), CallType.Get), StringTable2.GetString(858711503), CallType.Let, 2)
        ' Given as a named RotationDetail member rather than a number, unlike the enum values
        ' further down.
        CallByName(CallByName(e, StringTable2.GetString(858711341), CallType.Get), StringTable2.GetString(858711512), CallType.Let, RotationDetail.FullDetail)

        ' Three members of the same sub-object all get the value 50.
        CallByName(CallByName(e, StringTable2.GetString(858677975), CallType.Get), StringTable2.GetString(858711469), CallType.Let, 50)
        CallByName(CallByName(e, StringTable2.GetString(858677975), CallType.Get), StringTable2.GetString(858711431), CallType.Let, 50)
        CallByName(CallByName(e, StringTable2.GetString(858677975), CallType.Get), StringTable2.GetString(858677925), CallType.Let, 50)

        ' fonts
        CallByName(CallByName(e, StringTable2.GetString(858711454), CallType.Get), StringTable2.GetString(858711147), CallType.Let, FontSize.Medium)
        CallByName(CallByName(e, StringTable2.GetString(858711454), CallType.Get), StringTable2.GetString(858711162), CallType.Let, True)

        ' styles
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858711110), CallType.Let, True)
        ' The integer is cast straight to the library enum, so which style is chosen depends on
        ' the library's numbering for QuickStyle, and the same holds for the GradientStyle and
        ' BitmapStyle casts below.
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858678642), CallType.Let, CType(12, QuickStyle))
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858711135), CallType.Let, CType(2, GradientStyle))
        CallByName(CallByName(e, StringTable2.GetString(858677768), CallType.Get), StringTable2.GetString(858711095), CallType.Let, CType(7, BitmapStyle))
        CallByName(CallByName(e, StringTable2.GetString(858677975), CallType.Get), StringTable2.GetString(858711051), CallType.Let, True)
        CallByName(CallByName(e, StringTable2.GetString(858677975), CallType.Get), StringTable2.GetString(858711071), CallType.Let, True)

        ' Uses the same member-name keys as the first two title assignments, reached through the
        ' font sub-object, so these flags pair with those two titles; the third line does the same
        ' for one more key.
        CallByName(CallByName(CallByName(e, StringTable2.GetString(858711454), CallType.Get), StringTable2.GetString(858710714), CallType.Get), StringTable2.GetString(858711278), CallType.Let, True)
        CallByName(CallByName(CallByName(e, StringTable2.GetString(858711454), CallType.Get), StringTable2.GetString(858710684), CallType.Get), StringTable2.GetString(858711278), CallType.Let, True)
        CallByName(CallByName(CallByName(e, StringTable2.GetString(858711454), CallType.Get), StringTable2.GetString(858711285), CallType.Get), StringTable2.GetString(858711278), CallType.Let, True)

        ' Both of these switch a flag off, each on a different nested sub-object of the rotation
        ' object.
        CallByName(CallByName(CallByName(e, StringTable2.GetString(858711341), CallType.Get), StringTable2.GetString(858711233), CallType.Get), StringTable2.GetString(858711245), CallType.Let, False)
        CallByName(CallByName(CallByName(e, StringTable2.GetString(858711341), CallType.Get), StringTable2.GetString(858711261), CallType.Get), StringTable2.GetString(858678008), CallType.Let, False)
        ' Like the style casts, the value 3 takes its meaning from the library's RotationIncrement
        ' numbering.
        CallByName(CallByName(e, StringTable2.GetString(858711341), CallType.Get), StringTable2.GetString(858711214), CallType.Let, CType(3, RotationIncrement))

        ' image size
        CallByName(CallByName(e, StringTable2.GetString(858711174), CallType.Get), StringTable2.GetString(858711190), CallType.Let, 600)
        CallByName(CallByName(e, StringTable2.GetString(858711174), CallType.Get), StringTable2.GetString(858711197), CallType.Let, 600)

        ' The render engine is again picked by enum number (1) rather than by member name.
        CallByName(CallByName(e, StringTable2.GetString(858677975), CallType.Get), StringTable2.GetString(858711912), CallType.Let, CType(1, RenderEngine))
        ' Writes the same member and the same string as the first title assignment; because it
        ' runs last, it is the final value set on that member.
        CallByName(CallByName(e, StringTable2.GetString(858677949), CallType.Get), StringTable2.GetString(858710714), CallType.Let, StringTable2.GetString(858710666))

    End Sub

#End Region

End Class
