' Handles an action click by branching on the text in OwnerCombo: one branch turns a queried table
' into a row-normalized, column-centred matrix, exports it and shows a 3D bubble dialog; another
' runs an iterated point layout through AnalysisData; the rest reload or rebuild the primary chart
' and reset RegionCombo. State is shared through AppState: ProbePath is set before each QueryTable
' call, the Bubble arrays live only around the dialog, and LayoutValid and LayoutComputed record
' whether a layout exists for LoadGraph and ApplyModeChange. ComboEventsEnabled works as a guard
' that makes this handler return early.
Imports Nevron.Chart
Imports Nevron.Chart.WinForm
Imports Nevron.GraphicsCore
Imports Nevron.Dom
Partial Class MainForm10
    Inherits System.Windows.Forms.Form

    Private Sub HandleActionClick2(ByVal sender As Object, ByVal e As EventArgs)
        ' These two steps run before the guard below, so the panel is shown and the layout marked
        ' invalid even when combo events are suppressed.
        SpacerPanel.Visible = True
        AppState.LayoutValid = False
        If AppState.ComboEventsEnabled = False Then Exit Sub
        RecordsGrid.Visible = False
        Dim tl = StringTable2.GetString(858405609)
        AppState.SetStatusMessage(tl)
        If OwnerCombo.Text = String.Empty Then Exit Sub
        ' And evaluates both sides; the click is ignored in chart mode 3 when the text is
        ' Messages(1309).
        If (AppState.ChartMode = 3 And OwnerCombo.Text = AppState.Messages(1309)) Then Exit Sub
        If OwnerCombo.Text = StringTable2.GetString(858430664) Then
            Cursor.Current = Cursors.WaitCursor : RegionCombo.Enabled = False

            Dim tlo = StringTable2.GetString(858426811)
            AppState.SetStatusMessage(tlo)

            AppState.ProbePath = StringTable2.GetString(858448342)
            Dim TavC As DataTable = AppState.QueryTable(AppState.ProbePath)
            ' cols is the last row index, and the matrix is square on the row count, so the data
            ' columns after the first (label) column must number no more than the rows.
            Dim cols = TavC.Rows.Count - 1
            Dim Mat(cols, cols) As Single
            Dim Tot(cols) As Double

            For _rowIndex = 0 To TavC.Rows.Count - 1
                For _columnIndex = 1 To TavC.Columns.Count - 1
                    ' Null cells are written back into the table as 0, so later passes read
                    ' numbers.
                    If IsDBNull(TavC.Rows(_rowIndex)(_columnIndex)) Then TavC.Rows(_rowIndex)(_columnIndex) = 0
                    Mat(_rowIndex, _columnIndex - 1) = TavC.Rows(_rowIndex)(_columnIndex)
                    ' Tot holds each row's sum of squares, used to scale that row to unit length.
                    Tot(_rowIndex) += TavC.Rows(_rowIndex)(_columnIndex) ^ 2
                Next
            Next

            Dim perfils(cols) As Double

            For _rowIndex = 0 To TavC.Rows.Count - 1
                For _columnIndex = 0 To TavC.Rows.Count - 1
                    ' With rows [3,4] and [0,5], Tot is 25 for both, giving [0.6,0.8] and [0,1];
                    ' perfils sums each column to [0.6,1.8]. A row of all zeros has Tot 0 and its
                    ' entries become NaN.
                    Mat(_rowIndex, _columnIndex) = Mat(_rowIndex, _columnIndex) / Math.Sqrt(Tot(_rowIndex))
                    perfils(_columnIndex) += Mat(_rowIndex, _columnIndex)
                Next
            Next

            For _rowIndex = 0 To TavC.Rows.Count - 1
                For _columnIndex = 0 To TavC.Rows.Count - 1
                    ' Each entry has its column total subtracted: the example above becomes
                    ' [0,-1.0] and [-0.6,-0.8].
                    Mat(_rowIndex, _columnIndex) -= perfils(_columnIndex)
                Next
            Next

            Dim groupMeans As Boolean = True
            Dim nRows As Integer = TavC.Rows.Count - 1
            ' nRows is the last index, not the count, and is passed for both dimensions.
            ReportBuilder.ComputeCovariance(nRows, nRows, Mat, groupMeans)
            groupMeans = False

            Dim TaBubble As New DataTable
            TaBubble.Columns.Add(StringTable2.GetString(858466982))
            TaBubble.Columns.Add(StringTable2.GetString(858466994))
            TaBubble.Columns.Add(StringTable2.GetString(858392315))

            ' One output row per (row, column) pair, numbered from 1, holding whatever Mat
            ' contains after ComputeCovariance returns; n rows of data give n squared output rows.
            For _rowIndex = 0 To nRows
                For _columnIndex = 0 To nRows
                    Dim Ro As DataRow = TaBubble.NewRow
                    Ro(StringTable2.GetString(858466982)) = _rowIndex + 1
                    Ro(StringTable2.GetString(858466994)) = _columnIndex + 1
                    Ro(StringTable2.GetString(858392315)) = Mat(_rowIndex, _columnIndex)
                    TaBubble.Rows.Add(Ro)
                Next
            Next

            Dim nRig As Boolean = True
            ' Here the count (nRows + 1) is passed, not the last index.
            ReportBuilder.ExportPcaTables(TaBubble, nRows + 1, nRig)

            AppState.ProbePath = StringTable2.GetString(858467004)
            Dim TavS As DataTable = AppState.QueryTable(AppState.ProbePath)
            Dim nrighe As Integer = TavS.Rows.Count
            ' X, Y, Z and labels are filled from index 1 to nrighe, leaving index 0 unused, while
            ' BubbleValues is filled from index 0, hence its smaller bound.
            ReDim AppState.BubbleX(nrighe)
            ReDim AppState.BubbleY(nrighe)
            ReDim AppState.BubbleLabels(nrighe)
            ReDim AppState.BubbleZ(nrighe)
            ReDim AppState.BubbleValues(nrighe - 1)
            ReDim AppState.BubbleCaptions(0)

            Dim nC1 As Short = 1
            Dim nC2 As Short = 2
            Dim nC3 As Short = 3

            For _rowIndex = 1 To TavS.Rows.Count
                AppState.BubbleX(_rowIndex) = TavS.Rows(_rowIndex - 1)(nC1)
                AppState.BubbleY(_rowIndex) = TavS.Rows(_rowIndex - 1)(nC2)
                AppState.BubbleZ(_rowIndex) = TavS.Rows(_rowIndex - 1)(nC3)
                AppState.BubbleLabels(_rowIndex) = TavS.Rows(_rowIndex - 1)(0)
                ' Exact zero coordinates are replaced with 0.001, so no stored coordinate is zero.
                If AppState.BubbleX(_rowIndex) = 0 Then AppState.BubbleX(_rowIndex) = 0.001
                If AppState.BubbleY(_rowIndex) = 0 Then AppState.BubbleY(_rowIndex) = 0.001
                If AppState.BubbleZ(_rowIndex) = 0 Then AppState.BubbleZ(_rowIndex) = 0.001
            Next

            If AppState.SourceMode = 1 Then
                AppState.ProbePath = StringTable2.GetString(858462122)
            Else
                AppState.ProbePath = StringTable2.GetString(858467710)
            End If
            Dim TavZ As DataTable = AppState.QueryTable(AppState.ProbePath)
            ' TavZ must have no more rows than TavS, because BubbleValues has nrighe slots.
            For _rowIndex = 0 To TavZ.Rows.Count - 1
                AppState.BubbleValues(_rowIndex) = TavZ.Rows(_rowIndex)(1)
            Next
            AppState.BubbleTitle = StringTable2.GetString(858467756) : AppState.BubbleSubtitle = StringTable2.GetString(858467731) : AppState.ekz(60) = StringTable2.GetString(858391784) : AppState.BubbleMode = 1 : AppState.BubbleOption = False

            ' The Bubble arrays, titles and BubbleMode are set before ShowDialog and cleared right
            ' after it returns, so they hold this data only while the dialog is open.
            Dim f3Dbub As New GalleFen.Form3Dbubble
            f3Dbub.ShowDialog()
            f3Dbub.Dispose()

            ReDim AppState.BubbleLabels(0), AppState.BubbleX(0), AppState.BubbleY(0), AppState.BubbleZ(0), AppState.BubbleValues(0) : AppState.BubbleMode = 0 : AppState.BubbleTitle = Nothing : AppState.BubbleSubtitle = Nothing : AppState.ReadMode = 0 : ReDim AppState.BubbleCaptions(0)

            Dim tln = StringTable2.GetString(858431740)
            AppState.SetStatusMessage(tln)
            ' ekz(60) is cleared before leaving; the second branch never runs for this click.
            AppState.ekz(60) = String.Empty : Exit Sub

        End If

        If OwnerCombo.Text = StringTable2.GetString(858430716) Then
            AppState.LayoutValid = True
            AppState.LayoutExpField = 10
            AppState.LayoutRadius = 10
            ' Defaults for the layout run: exp field 10, radius 10, 500 iterations, which the
            ' settings dialog may change.
            AppState.LayoutIterations = 500

            If AppState.AskLayoutSettings = True Then
                AppState.ReadMode = 0
                FormHost.Instance.LayoutSettingsForm.ShowDialog()
                FormHost.Instance.LayoutSettingsForm.Close()
                ' A ReadMode of 3 left by the settings dialog abandons the layout and marks it
                ' invalid.
                If AppState.ReadMode = 3 Then
                    AppState.LayoutValid = False
                    AppState.ReadMode = 0
                    Exit Sub
                End If
            End If

            Cursor.Current = Cursors.WaitCursor : RegionCombo.Enabled = False

            Dim tlo = StringTable2.GetString(858426811)
            AppState.SetStatusMessage(tlo)

            AppState.ProbePath = StringTable2.GetString(858448342)
            Dim TavC As DataTable = AppState.QueryTable(AppState.ProbePath)
            Dim cols = TavC.Rows.Count - 1
            Dim MatCov(cols, cols) As Double
            Dim Tot(cols) As Double

            For _rowIndex = 0 To TavC.Rows.Count - 1
                For _columnIndex = 1 To TavC.Columns.Count - 1
                    If IsDBNull(TavC.Rows(_rowIndex)(_columnIndex)) Then TavC.Rows(_rowIndex)(_columnIndex) = 0
                    MatCov(_rowIndex, _columnIndex - 1) = TavC.Rows(_rowIndex)(_columnIndex)
                    Tot(_rowIndex) += TavC.Rows(_rowIndex)(_columnIndex) ^ 2
                Next
            Next

            For _rowIndex = 0 To TavC.Rows.Count - 1
                For _columnIndex = 0 To TavC.Rows.Count - 1
                    ' Unlike the first branch, the diagonal keeps its raw value: rows [3,4] and
                    ' [0,5] become [3,0.8] and [0,5].
                    If Not _rowIndex = _columnIndex Then
                        MatCov(_rowIndex, _columnIndex) = MatCov(_rowIndex, _columnIndex) / Math.Sqrt(Tot(_rowIndex))
                    End If
                Next
            Next

            Dim LisList As New List(Of Double())

            _rowIndex = 0
            ' Copies each matrix row into its own array so the matrix becomes a list of points,
            ' one per row.
            While _rowIndex < MatCov.GetLength(0)
                Dim double2(MatCov.GetLength(0) - 1) As Double

                Dim column As Integer = 0
                While column < MatCov.GetLength(0)
                    double2(column) = MatCov(_rowIndex, column)
                    ' Interlocked.Increment raises column by one; the Max result is discarded.
                    System.Math.Max(System.Threading.Interlocked.Increment(column), column - 1)
                End While
                LisList.Add(double2)
                System.Math.Max(System.Threading.Interlocked.Increment(_rowIndex), _rowIndex - 1)
            End While

            ' _coordinates is a field, so the points stay available after this handler returns.
            ReDim _coordinates(LisList.Count - 1)
            For r1 As Integer = 0 To LisList.Count - 1
                _coordinates(r1) = LisList(r1)
            Next


            ' nI is fixed at 2, and only the first two coordinates of each result point are
            ' checked below.
            Dim expFieldVal As Double = AppState.LayoutExpField : Dim nI As Integer = 2 : Dim rad_or_expField As Double = AppState.LayoutRadius

            _analysisData = New AnalysisData(expFieldVal, nI, rad_or_expField)

            _analysisData.SetPoints(_coordinates)
            ' Each Iterate call advances the layout once; the point count stays the same.
            For iii As Integer = 0 To AppState.LayoutIterations - 1
                _analysisData.Iterate()
            Next

            _distances = _analysisData.GetPoints()

            Dim nMax As Boolean = False
            ' The text form of the first two coordinates of every point is compared with a fixed
            ' string; once one matches, nMax stays True.
            For _rowIndex = 0 To _distances.Length - 1
                Dim Asst As String = vbNullString
                Asst = Trim(Str(_distances(_rowIndex)(0)))
                If Asst = StringTable2.GetString(858421572) Then nMax = True
                If nMax = False Then
                    Asst = Trim(Str(_distances(_rowIndex)(1)))
                    If Asst = StringTable2.GetString(858421572) Then nMax = True
                End If
            Next

            ' LayoutComputed becomes 1 on both paths; only LayoutValid tells LoadGraph whether the
            ' layout succeeded.
            If nMax = True Then

                MsgBox(StringTable2.GetString(858421586))
                AppState.LayoutValid = False
                Call LoadGraph()
                AppState.LayoutComputed = 1

            Else

                AppState.LayoutValid = True
                Call LoadGraph()
                AppState.LayoutComputed = 1

            End If
            Exit Sub

        End If


        ' The text is compared with the trimmed, upper-cased message. This check is not exclusive:
        ' the tests below still run after it.
        If OwnerCombo.Text = Trim(UCase(AppState.Messages(21))) Then
            If AppState.LayoutComputed = 1 Then Call ApplyModeChange()
            ' Events are switched off while the graph reloads and the combos are refilled, so this
            ' handler and any other that checks the flag return early until it is set back to
            ' True.
            AppState.ComboEventsEnabled = False : Call LoadGraph() : PrimaryChart.Refresh()
            ' Str puts a leading space before positive numbers, so the items read " 1", " 2" up to
            ' ClusterCount; with a ClusterCount of 0 no items are added.
            TypeCombo.Enabled = True : StatusCombo.Enabled = True : RegionCombo.Items.Clear() : For _rowIndex = 1 To AppState.ClusterCount
                RegionCombo.Items.Add(Str(_rowIndex))
            Next
            RegionCombo.Text = StringTable2.GetString(858406142) : RegionCombo.Visible = True : RegionCombo.Enabled = True : AppState.ComboEventsEnabled = True
        End If
        ' The Else part runs for any text other than Messages(595), including text already handled
        ' above.
        If OwnerCombo.Text = AppState.Messages(595) Then

            If AppState.SourceMode = 1 Then
                AppState.ProbePath = StringTable2.GetString(858467445)
            Else
                AppState.ProbePath = StringTable2.GetString(858467332)
            End If

            Dim tabF As DataTable = AppState.QueryTable(AppState.ProbePath)
            Dim tcomm = StringTable2.GetString(858468190)
            AppState.ShowTable(tabF, tcomm)

        Else
            If OwnerCombo.Text = AppState.Messages(1309) Then
                Dim tld = StringTable2.GetString(858426811)
                AppState.SetStatusMessage(tld)

                AppState.ComboEventsEnabled = False : TypeCombo.Enabled = False : StatusCombo.Enabled = False : RegionCombo.Items.Clear() : RegionCombo.Items.Add(StringTable2.GetString(858406142)) : RegionCombo.Items.Add(StringTable2.GetString(858406086)) : RegionCombo.Text = StringTable2.GetString(858406142) : RegionCombo.Enabled = True

                ' This is the opposite test to the Messages(21) case: ApplyModeChange runs here
                ' only while no layout has been computed.
                If AppState.LayoutComputed = 0 Then Call ApplyModeChange()
                Call LoadGraph() : PrimaryChart.Refresh() : AppState.ComboEventsEnabled = True
            End If
            ' The chart-building cases disable all three combos so no filter can be changed while
            ' these charts are shown.
            If OwnerCombo.Text = AppState.Messages(1310) Then
                TypeCombo.Enabled = False : StatusCombo.Enabled = False : RegionCombo.Enabled = False : BuildChart2() : PrimaryChart.Refresh()
            End If
            If OwnerCombo.Text = AppState.Messages(218) Then
                TypeCombo.Enabled = False : StatusCombo.Enabled = False : RegionCombo.Enabled = False : LoadChart2()
            End If
        End If


    End Sub

End Class
