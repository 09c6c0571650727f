' Rebuilds or clears the chart on this form when the legend selection changes or the reset button
' is clicked. UpdateView sets Is3dEnabled according to whether the legend reads "ALL DATA", then
' calls BuildPlot2. BuildPlot2 validates the two subset combo boxes, opens a file through
' AppState.FileOpenByLng to get an item count, shows a progress dialog, clears the form-level
' arrays and has ChartConfigurator.ExportMatrixReport fill them. It then shows either the 3D bar
' chart GraphMenu or the 2D GraphControl. HandleReset zeroes the data of whichever chart is
' visible and re-enables RefreshTimer, so all three methods share the form's arrays, flags and
' BaseValue.
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums

Partial Friend NotInheritable Class ChartForm
    Inherits Form

    ''' <summary>
    ''' Runs only when the user commits a legend choice, not on every text edit. FontButton stays
    ''' disabled while BuildPlot2 runs and is turned back on only for "ALL DATA".
    ''' </summary>
    Private Sub UpdateView() Handles LegendCombo.SelectionChangeCommitted
        FontButton.Enabled = False
        ' The match is on the exact text, so any other entry, including an empty one, takes the 2D
        ' path with Is3dEnabled False.
        Select Case LegendCombo.Text
            Case "ALL DATA"
                IsReady = True
                Is3dEnabled = True
                ApplyButton.Enabled = True
                BuildPlot2()
                FontButton.Enabled = True
            Case Else
                IsReady = True
                Is3dEnabled = False
                ApplyButton.Enabled = True
                BuildPlot2()
                FontButton.Enabled = False
        End Select
        ' Undo and defaults are enabled even when BuildPlot2 rejected the input and drew nothing.
        UndoButton.Enabled = True
        DefaultsButton.Enabled = True
    End Sub
    '----------------------------------------------------------------------------
    Private Sub BuildPlot2()
        Dim extraIndex As Integer
        Dim j As Integer
        ' A match on VarLoaded(1) stops the build with a message and resets nothing.
        If AppState.VarLoaded(1) = "Evan" Then
            MsgBox("YOU CAN ONLY USE TAL-LAB-PLUS RELEASE", MsgBoxStyle.OkOnly)
        ElseIf Val(Trim(GetTertiaryComboBox.Text)) < 1 Or Val(Trim(GetTertiaryComboBox.Text)) > AppState.NumberOfSubsets Then
            ' Reached when the tertiary value is outside 1..NumberOfSubsets. Val returns 0 for
            ' non-numeric text, so "abc" fails as below 1, and 12 fails when there are 10 subsets.
            MsgBox(AppState.Messages(835), MsgBoxStyle.OkOnly)
            GetTertiaryComboBox.Focus()
            FileClose(2)
        ElseIf Val(Trim(GetQuaternaryComboBox.Text)) < 1 Or Val(Trim(GetQuaternaryComboBox.Text)) > AppState.NumberOfSubsets Then
            MsgBox(AppState.Messages(919), MsgBoxStyle.OkOnly)
            GetQuaternaryComboBox.Focus()
            FileClose(2)
        Else
            ' The counters start from zero on each build so totals from an earlier run don't carry
            ' into the export.
            MatchCount = 0
            BaseValue = 0.0F
            AppState.ProbePath = ChrW(116) + ChrW(101) + ChrW(109) + ChrW(112) + ChrW(46) + ChrW(100) + ChrW(97) + ChrW(116)
            AppState.ProbeLength = 0
            ' ProbeLength is zeroed before this call and read afterwards as the item count, so the
            ' count shown in the dialog comes from FileOpenByLng.
            AppState.FileOpenByLng(AppState.ProbePath, AppState.ProbeLength)
            '-------------------------------
            Dim ItemNumber As Integer = CInt(AppState.ProbeLength)      'number of items
            FormHost.Forms.ProgressDialog.Text = AppState.Messages(1055)
            'dialog elements
            FormHost.Forms.ProgressDialog.HeaderLabel.Text = AppState.Messages(422)
            ' Joins a fixed prefix, the item count and an upper-cased suffix; Str puts a leading
            ' space before a non-negative number.
            FormHost.Forms.ProgressDialog.MessageLabel.Text = ChrW(73) + ChrW(32) + Str(ItemNumber) + UCase(ChrW(87))
            FormHost.Forms.ProgressDialog.InfoLabel.Text = UCase(AppState.Messages(219))
            FormHost.Forms.ProgressDialog.HeaderLabel.Visible = True
            FormHost.Forms.ProgressDialog.MessageLabel.Visible = True
            FormHost.Forms.ProgressDialog.InfoLabel.Visible = True
            ' The option buttons and OK are hidden so the dialog only reports progress; Show plus
            ' Refresh paints it before the long work begins.
            FormHost.Forms.ProgressDialog.FirstOption.Visible = False
            FormHost.Forms.ProgressDialog.SecondOption.Visible = False
            FormHost.Forms.ProgressDialog.ThirdOption.Visible = False
            FormHost.Forms.ProgressDialog.OkButton.Visible = False
            FormHost.Forms.ProgressDialog.ProgressIndicator.Visible = True
            FormHost.Forms.ProgressDialog.Show()
            FormHost.Forms.ProgressDialog.Refresh()
            ' invisible objects
            GetChartControl.Visible = False
            ' Every chart surface is hidden during loading, and only the one matching Is3dEnabled
            ' is shown again afterwards.
            GraphControl.Visible = False
            MainGraph.Visible = False
            GraphMenu.Visible = False
            '--------------------------------------
            If Is3dEnabled = True Then
                ' The 1..100000 buffers are cleared only on the 3D path, so in 2D they keep what
                ' the previous build left. Index 0 is never touched.
                _rowIndex = 1
                While _rowIndex <= 100000
                    Heights(_rowIndex) = 0.0F
                    Offsets(_rowIndex) = 0.0F
                    Descriptions(_rowIndex) = ""
                    ColumnTitles(_rowIndex) = ""
                    Codes(_rowIndex) = ""
                    _rowIndex += 1
                End While
            End If
            ' Labels, Counts and the 50 by 50 DataGrid are cleared on every build, over indices
            ' 1..50 in each dimension.
            _rowIndex = 1
            While _rowIndex <= 50
                Labels(_rowIndex) = ""
                Counts(_rowIndex) = 0
                j = 1
                While j <= 50
                    DataGrid(_rowIndex, j) = 0.0
                    j += 1
                End While
                _rowIndex += 1
            End While
            '------------------------------------ READ DATA
            ChartConfigurator.ExportMatrixReport(Me, Labels, Codes, Heights, Offsets, Descriptions, ColumnTitles, BaseValue, IsBusy, IsComplete, AppState.NumberOfSubsets, SelectionState, extraIndex, Is3dEnabled, Limit, DataGrid, MaxValue, IndexGrid, LeftIndices, ColumnMap, CubeData)
            ' After ExportMatrixReport has filled the shared arrays, the text and grid views are
            ' hidden so only a chart remains visible.
            GetRichTextBox.Visible = False : GetGridView.Visible = False
            If Is3dEnabled = True Then
                GraphMenu.PePlot.PolyMode = PolyMode.ThreeDBar
                ' Setting Subsets and Points to the same count makes the 3D data a square matrix,
                ' and the loop zeroes it with 0-based indices.
                GraphMenu.PeData.Subsets = AppState.NumberOfSubsets
                GraphMenu.PeData.Points = AppState.NumberOfSubsets
                For _rowIndex = 0 To AppState.NumberOfSubsets - 1
                    For j = 0 To AppState.NumberOfSubsets - 1
                        GraphMenu.PeData.Y(_rowIndex, j) = 0
                    Next j
                Next _rowIndex
                '----------------------------------- name of the elements 
                For _rowIndex = 0 To AppState.NumberOfSubsets - 1
                    ' Labels is 1-based, so chart index i takes Labels(i+1). With 3 subsets,
                    ' indices 0, 1 and 2 get Labels(1), Labels(2) and Labels(3) on both axes.
                    GraphMenu.PeString.PointLabels(_rowIndex) = Labels(_rowIndex + 1)
                    GraphMenu.PeString.SubsetLabels(_rowIndex) = Labels(_rowIndex + 1)
                Next _rowIndex
                Call ApplyChartSettings(GraphMenu, RefreshTimer)
                MainGraph.Visible = False
                GetChartControl.Visible = False
                GraphMenu.Visible = True
                GraphControl.Visible = False
            Else
                MainGraph.Visible = False
                GetChartControl.Visible = False
                GraphMenu.Visible = False
                GraphControl.Visible = True
            End If
            ' Counts is zeroed again after the export, so counts it produced don't outlast the
            ' build.
            For _rowIndex = 1 To AppState.NumberOfSubsets
                Counts(_rowIndex) = 0
            Next _rowIndex
            ' The table-annotation menu is shown on GraphMenu whichever chart ended up visible.
            GraphMenu.PeUserInterface.Menu.ShowTableAnnotations = MenuControl.Show
            '
            FormHost.Forms.ProgressDialog.Close() '*** closing
        End If
    End Sub
    '----------------------------------------------------------------------------
    Private Sub HandleReset(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExportPdfButton.Click
        ' Bound to ExportPdfButton. It restores the flags to the 3D-ready state and enables the
        ' editing buttons before clearing data.
        IsComplete = False
        IsReady = True
        Is3dEnabled = True
        ApplyButton.Enabled = True
        ResetColorButton.Enabled = True
        DefaultsButton.Enabled = True
        UndoButton.Enabled = True
        FontButton.Enabled = True
        GetRichTextBox.Visible = False : GetGridView.Visible = False
        Dim j As Integer
        ' The flag in VarLoaded(13) is emptied, so this full reinitialization runs once each time
        ' the flag is set.
        If AppState.VarLoaded(13) = ChrW(49) Then
            AppState.VarLoaded(13) = ""
            GraphMenu.PeFunction.Reinitialize()
            GraphMenu.PeFunction.ReinitializeResetImage()
            GraphMenu.PeFunction.Reset()
            GraphMenu.PeAnnotation.Graph.OnSurfaces = False
            GraphMenu.PeUserInterface.Menu.AnnotationControl = False
            GraphMenu.Visible = False
            RefreshChart()
        End If
        ' This can call RefreshChart a second time if the branch above already called it.
        If LegendCombo.Text <> "ALL DATA" And SelectionState = 0 Then RefreshChart()
        '--------------------------------
        For _rowIndex = 1 To AppState.NumberOfSubsets
            Counts(_rowIndex) = 0
        Next _rowIndex
        If LegendCombo.Text = "ALL DATA" Then
            SelectionState = 0
            ' For "ALL DATA", SelectionState returns to 0 and the 2D title is replaced with fixed
            ' text.
            GraphControl.PeString.MainTitle = ChrW(78) + ChrW(79)
        End If
        ' Chart visibility decides which data is cleared. After the hide above, this block runs
        ' only if GraphMenu is visible again at this point.
        If GraphMenu.Visible = True Then
            GraphMenu.PePlot.PolyMode = PolyMode.ThreeDBar
            ' Working picks the annotation table to edit, so both table 0 and table 1 get hidden.
            GraphMenu.PeAnnotation.Table.Working = 0
            GraphMenu.PeAnnotation.Table.Show = False
            GraphMenu.PeAnnotation.Table.Working = 1
            GraphMenu.PeAnnotation.Table.Show = False
            For _rowIndex = 0 To AppState.NumberOfSubsets - 1
                For j = 0 To AppState.NumberOfSubsets - 1
                    GraphMenu.PeData.Y(_rowIndex, j) = 0.0F
                    ' DataGrid is 1-based, hence the +1 offsets against the chart's 0-based Y.
                    DataGrid(_rowIndex + 1, j + 1) = 0.0
                Next j
            Next _rowIndex
            ' The 3D polygons are rebuilt from the zeroed data, and the image is reset before
            ' Refresh so the empty bars are drawn.
            GraphMenu.PeConfigure.RenderEngine = RenderEngine.GdiPlus
            Api.PEreconstruct3dpolygons(GraphMenu.PeSpecial.HObject)
            GraphMenu.PeFunction.ResetImage(0, 0)
            GraphMenu.Refresh()
        End If
        If GraphControl.Visible = True Then ' (2d XY)
            ' Because of the colon, PopulateList runs only when the caption had to be
            ' changed.
            If (ThemeCombo.Text <> AppState.Messages(266)) Then ThemeCombo.Text = AppState.Messages(266) : PopulateList()
            For _rowIndex = 0 To AppState.NumberOfSubsets - 1
                For j = 0 To AppState.NumberOfSubsets - 1
                    DataGrid(_rowIndex + 1, j + 1) = 0.0
                Next j
            Next _rowIndex
            ' The title carries the legend text in upper case.
            GraphControl.PeString.MainTitle = "vAr on RoW dAtA: " + UCase(LegendCombo.Text)
        End If
        '----------------------- reset 
        ExportPdfButton.Enabled = True
        ResetColorButton.Enabled = True
        ' A BaseValue of 0 becomes 200. BuildPlot2 sets it to 0 before exporting, so 200 is used
        ' unless the export left a nonzero value.
        If BaseValue = 0 Then BaseValue = 200
        ' RefreshTimer is re-enabled last, after all the clearing above is done.
        IsBusy = False : IsComplete = False : RefreshTimer.Enabled = True
    End Sub
End Class
