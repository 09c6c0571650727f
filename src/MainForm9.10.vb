' Validates two column choices from the layout and mode combo boxes, builds a query over those
' columns, and plots the result as a 3-D bubble chart. StartSimulation reads each returned row
' into shared bubble arrays and reads a second query into BubbleExtra. It then sets the chart
' title, subtitle and state flags. All of this shared state is filled before the modal
' Form3Dbubble opens and is reset after it closes.
Partial Friend NotInheritable Class MainForm9
    Inherits Form

#Region "graph8"
    ' Bubble's plotting
    Public Sub StartSimulation()
        Dim jk As Form3Dbubble
        Dim c, cop3, cop4, cop5, id As Short : c = 0
        Dim num As Integer

        ' When the data isn't preloaded, the call sets c from ProbePath, and fewer than three is
        ' rejected.
        If Not IsPreloaded Then
            ProbePath = StringTable2.GetString(858416468)
            CountFields(ProbePath, c) : If c < 3 Then MsgBox(StringTable2.GetString(858416446)) : Exit Sub
        End If

        ' The layout value must be below the mode value: layout 3 with mode 2 stops here.
        If Val(Trim(LayoutComboBox.Text)) >= Val(Trim(ModeComboBox.Text)) Then
            MsgBox(StringTable2.GetString(858416618)) : Exit Sub
        End If

        If ModeComboBox.Text = MaxLimit Then
            MsgBox(StringTable2.GetString(858416595) & Str(MaxLimit)) : Exit Sub
        End If

        _counterA = c

        If Not IsPreloaded Then
            ' Both choices are 1-based and bounded by _counterA. Mode must stay below it because
            ' cop5 is mode+1: with a count of 5, mode 4 gives cop5 = 5 and passes, while mode 5
            ' fails.
            If Val(Trim(LayoutComboBox.Text)) < 1 Or Val(Trim(LayoutComboBox.Text)) > _counterA Then MsgBox(Messages(835)) : LayoutComboBox.Focus() : FileClose(2) : Exit Sub
            If Val(Trim(ModeComboBox.Text)) < 1 Or Val(Trim(ModeComboBox.Text)) >= _counterA Then MsgBox(Messages(919)) : ModeComboBox.Focus() : FileClose(2) : Exit Sub
        End If

        cop3 = CShort(Val(Trim(LayoutComboBox.Text))) : cop4 = CShort(Val(Trim(ModeComboBox.Text))) : cop5 = CShort(1 + Val(Trim(ModeComboBox.Text)))

        ' One of two query templates is chosen, and the three column numbers are spliced into it.
        If UseAltQuery Then ProbePath = StringTable2.GetString(858416566) & Trim(Str(cop3)) & StringTable2.GetString(858404300) & Trim(Str(cop4)) & StringTable2.GetString(858404300) _
                                & Trim(Str(cop5)) & StringTable2.GetString(858416225) Else ProbePath = StringTable2.GetString(858416141) & Trim(Str(cop3)) & StringTable2.GetString(858404593) & Trim(Str(cop4)) & StringTable2.GetString(858404593) _
                                & Trim(Str(cop5)) & StringTable2.GetString(858416326)

        Dim x As DataTable = QueryTable(ProbePath)

        ReDim BubbleTags(0 To x.Rows.Count - 1)
        num = x.Rows.Count

        ' X, Y, Z and the labels are 1-based with slot 0 unused, while BubbleExtra and BubbleTags
        ' are 0-based with one slot per row.
        ReDim BubbleX(0 To num), BubbleY(0 To num), BubbleLabels(0 To num), BubbleZ(0 To num), BubbleExtra(0 To num - 1)

        ' Column 0 is the label, and columns 1 to 3 are X, Y and Z.
        For _rowIndex = 1 To x.Rows.Count
            BubbleX(_rowIndex) = x.Rows(_rowIndex - 1)(1)
            BubbleY(_rowIndex) = x.Rows(_rowIndex - 1)(2)
            BubbleZ(_rowIndex) = x.Rows(_rowIndex - 1)(3)
            BubbleLabels(_rowIndex) = x.Rows(_rowIndex - 1)(0)
            ' Zeros become 0.001, so no coordinate is stored as exactly zero.
            If BubbleX(_rowIndex) = 0 Then BubbleX(_rowIndex) = 0.001
            If BubbleY(_rowIndex) = 0 Then BubbleY(_rowIndex) = 0.001
            If BubbleZ(_rowIndex) = 0 Then BubbleZ(_rowIndex) = 0.001
        Next

        If Not KeepPointCount Then PointCount = _rowIndex - 1

        id = 1
        ' After the loop _rowIndex is Rows.Count + 1, so PointCount is the row count. Above 150
        ' only a warning is shown and plotting continues.
        PointCount = _rowIndex - 1
        If PointCount > 150 Then MsgBox(Messages(1745) & StringTable2.GetString(858414259) & Str(PointCount) & StringTable2.GetString(858417019))

        Dim er As String = StringTable2.GetString(858409556) : CheckTrialRegistry(er)

        If emu = 4 Then ProbePath = StringTable2.GetString(858409514) Else ProbePath = StringTable2.GetString(858409627)

        ExecuteCommand(ProbePath)

        ProbePath = StringTable2.GetString(858416968)
        Dim x1 As DataTable = QueryTable(ProbePath)

        ' Column 1 of each row fills BubbleExtra by 0-based index, so this query must return no
        ' more rows than the first.
        For _rowIndex = 0 To x1.Rows.Count - 1
            BubbleExtra(_rowIndex) = x1.Rows(_rowIndex)(1)
        Next

        er = StringTable2.GetString(858409556) : CheckTrialRegistry(er)

        emu = emu

        If emu = 13 Then
            ChartTitle = Messages(1151) & StringTable2.GetString(858417079)
        Else
            ChartTitle = Messages(1151) & StringTable2.GetString(858417031) & ekz(11)
        End If

        ' These cases replace whichever title was set just above.
        If emu = 10 Or ekz(11) = StringTable2.GetString(858417037) Or ekz(11) = StringTable2.GetString(858391274) Or ekz(11) = StringTable2.GetString(858416738) Then ChartTitle = Messages(1151) & StringTable2.GetString(858417031) & Messages(672)

        ChartSubtitle = StringTable2.GetString(858403443) & Str(cop3) & StringTable2.GetString(858403395) & Str(cop4) & StringTable2.GetString(858414226) & Str(cop5)

        ekz(20) = StringTable2.GetString(858395886)
        ChartState = 1 : ChartReady = True

        AnnotatedChart.Visible = True : AnnotatedChart.Refresh()
        ' ShowDialog blocks, so the cleanup below runs only after the bubble form closes.
        jk = New Form3Dbubble : jk.ShowDialog() : jk.Dispose()

        AnnotatedChart.Visible = True : AnnotatedChart.Refresh()

        ' The arrays shrink to one slot and the chart state is cleared, so the next call starts
        ' empty.
        ReDim BubbleLabels(0), BubbleX(0), BubbleY(0), BubbleZ(0), BubbleExtra(0), BubbleTags(0)
        ChartState = 0 : ChartTitle = Nothing : ChartSubtitle = Nothing
        ReadMode = 0 : ekz(20) = String.Empty
    End Sub
#End Region
End Class
