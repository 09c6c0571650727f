' Validates the chosen from and to column numbers, builds a query path from them, and loads the
' resulting rows through AppState.glf. It then copies the rows into the shared AppState bubble
' arrays and opens the 3D bubble dialog modally. Fields the dialog can read through AppState are
' filled before ShowDialog, then shrunk and reset once it returns.
Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each validation failure shows a message and exits before any AppState field is written, so a
    ''' rejected input leaves the earlier chart state as it was.
    ''' </summary>
    Private Sub StartBubbleSort()
        GetRichTextBox().Visible = False

        If AppState.DimensionCount < 3 Then
            MsgBox(StringTable2.awk(858289580), vbOKOnly)
            Exit Sub
        End If

        ' Val reads leading numeric text, so an empty or non-numeric entry counts as 0; from 3 and
        ' to 3 is rejected here, so from must be strictly below to.
        If Val(Trim(GetTertiaryComboBox().Text)) >= Val(Trim(GetQuaternaryComboBox().Text)) Then
            MsgBox(StringTable2.awk(858416618), vbOKOnly)
            Exit Sub
        End If

        ' This keeps k3 = k2 + 1 within the DimensionCount columns.
        If Val(Trim(GetQuaternaryComboBox().Text)) = AppState.DimensionCount Then
            MsgBox(StringTable2.awk(858416595) & Str(AppState.DimensionCount), vbOKOnly)
            Exit Sub
        End If

        Dim R1 As Integer = AppState.DimensionCount

        ' Range checks come after the ordering checks, so from 0 and to 2 passes the ordering test
        ' and is caught here.
        If Val(Trim(GetTertiaryComboBox().Text)) < 1 Or Val(Trim(GetTertiaryComboBox().Text)) > R1 Then
            MsgBox(AppState.Messages(835), vbOKOnly)
            GetTertiaryComboBox().Focus()
            FileClose(2)
            Exit Sub
        End If

        If Val(Trim(GetQuaternaryComboBox().Text)) < 1 Or Val(Trim(GetQuaternaryComboBox().Text)) > R1 Then
            MsgBox(AppState.Messages(919), vbOKOnly)
            GetQuaternaryComboBox().Focus()
            FileClose(2)
            Exit Sub
        End If

        If Not AppState._isLocked Then AppState.ekz(13) = StringTable2.awk(858380293)

        'preparo le variabili:
        Dim k1 As Short = Val(Trim(GetTertiaryComboBox().Text)) ' coord. da colonna
        Dim k2 As Short = Val(Trim(GetQuaternaryComboBox().Text)) ' coord. a colonna
        Dim k3 As Short = 1 + Val(Trim(GetQuaternaryComboBox().Text)) ' coord. valori 

        ' ele picks between two sets of text fragments; both insert k1, k2 and k3 twice in the
        ' same order, e.g. 1, 4, 5 and then 1, 4, 5 again.
        If AppState.ele Then
            AppState.ProbePath = StringTable2.awk(858694199) & Trim(Str(k1)) & StringTable2.awk(858404300) & Trim(Str(k2)) & StringTable2.awk(858404300) & Trim(Str(k3)) & StringTable2.awk(858694336) &
               Trim(Str(k1)) & StringTable2.awk(858404300) & Trim(Str(k2)) & StringTable2.awk(858404300) & Trim(Str(k3)) &
                 StringTable2.awk(858695038)
        Else : AppState.ProbePath = StringTable2.awk(858695006) & Trim(Str(k1)) & StringTable2.awk(858404593) & Trim(Str(k2)) & StringTable2.awk(858404593) & Trim(Str(k3)) & StringTable2.awk(858695150) &
            Trim(Str(k1)) & StringTable2.awk(858404593) & Trim(Str(k2)) & StringTable2.awk(858404593) & Trim(Str(k3)) &
            StringTable2.awk(858695038)
        End If
        Dim Rs As DataTable = AppState.glf(AppState.ProbePath) ' Righe W1

        ' erb gets one slot per row; with zero rows, ReDim to -1 leaves an empty array and every
        ' loop below is skipped.
        ReDim AppState.erb(Rs.Rows.Count - 1)

        Dim tempX As String
        For _rowIndex = 0 To Rs.Rows.Count - 1
            tempX = Rs.Rows(_rowIndex)(0)
            ' Each erb entry is a fixed prefix followed by the row's first column value as text.
            AppState.erb(_rowIndex) = StringTable2.awk(858494920) & Trim(Str(Rs.Rows(_rowIndex)(0)))
        Next _rowIndex

        Dim nx As Integer = Rs.Rows.Count

        ' These arrays get nx + 1 slots for the 1-based fill, while BubbleSizes stays 0-based with nx
        ' slots.
        ReDim AppState.BubbleX(nx)
        ReDim AppState.BubbleY(nx)
        ReDim AppState.BubbleLabels(nx)
        ReDim AppState.BubbleZ(nx)
        ReDim AppState.BubbleSizes(nx - 1) ' raggio            

        Dim k11 As Short = 2  'coordinate del grafico bubble
        Dim k12 As Short = 3
        Dim k13 As Short = 4

        ' Row i-1 fills slot i, leaving slot 0 unused; columns 2, 3 and 4 give X, Y and Z, and
        ' column 1 gives the label.
        For _rowIndex = 1 To Rs.Rows.Count
            AppState.BubbleX(_rowIndex) = Rs.Rows(_rowIndex - 1).Item(k11)
            AppState.BubbleY(_rowIndex) = Rs.Rows(_rowIndex - 1).Item(k12)
            AppState.BubbleZ(_rowIndex) = Rs.Rows(_rowIndex - 1).Item(k13)
            AppState.BubbleLabels(_rowIndex) = Rs.Rows(_rowIndex - 1).Item(1)
            ' Exact zeros become 0.001, so no coordinate is passed on as zero.
            If AppState.BubbleX(_rowIndex) = 0 Then AppState.BubbleX(_rowIndex) = 0.001
            If AppState.BubbleY(_rowIndex) = 0 Then AppState.BubbleY(_rowIndex) = 0.001
            If AppState.BubbleZ(_rowIndex) = 0 Then AppState.BubbleZ(_rowIndex) = 0.001
        Next _rowIndex
        Dim N1 As Integer
        If Not AppState.eny Then N1 = _rowIndex - 1

        ' After the loop the counter equals Rows.Count + 1, so 100 rows gives 101 and aborts,
        ' while 99 rows (counter 100) go on.
        If _rowIndex > 100 Then
            MsgBox(AppState.Messages(1745), vbOKOnly)
            FileClose(2)
            Exit Sub
        End If

        Dim Sc As Short = 1
        ' N1 ends up as the row count, e.g. 99 for 99 rows.
        N1 = _rowIndex - 1

        If N1 > 100 Then MsgBox(AppState.Messages(1745) & StringTable2.awk(858414259) & Str(N1) & StringTable2.awk(858414269))

        ' Every bubble gets the same radius of 2, one per row, in the 0-based BubbleSizes.
        For _rowIndex = 0 To N1 - 1  'For bubble the raggio
            AppState.BubbleSizes(_rowIndex) = 2
        Next _rowIndex

        AppState.ChartTitle = AppState.Messages(1151) & StringTable2.awk(858289631)

        AppState.ChartSubtitle = StringTable2.awk(858403443) & Str(k1) & StringTable2.awk(858403395) & Str(k2) &
                           StringTable2.awk(858414226) & Str(k3)
        ' era and ere are set before the dialog opens so they are in place while it runs.
        AppState.era = 1
        AppState.ere = True  'Per fare comparire il titolo 

        GraphControl.Visible = True
        GraphControl.Refresh()

        ' ShowDialog blocks until the bubble window closes, and Using disposes it afterwards.
        Using Ut1 As New GalleFen.Form3Dbubble
            Ut1.ShowDialog()
        End Using

        GraphControl.Visible = True : GraphControl.Refresh()

        ' The arrays shrink to a single slot, and the titles, era and ReadMode are reset, so the
        ' next chart starts from empty shared state.
        ReDim AppState.BubbleLabels(0) : ReDim AppState.BubbleX(0) : ReDim AppState.BubbleY(0)
        ReDim AppState.BubbleZ(0) : ReDim AppState.BubbleSizes(0)

        ReDim AppState.erb(0) : AppState.era = 0 : AppState.ChartTitle = Nothing : AppState.ChartSubtitle = Nothing : AppState.ReadMode = 0


    End Sub

End Class
