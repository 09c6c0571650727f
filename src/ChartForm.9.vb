' Builds a normalised bar chart of clusters and resets the form's graph controls when the view is
' refreshed. BuildPlot reads point labels and cluster values from AppState query tables. It
' divides each cluster's transformed column values by their sum, so each bar's subsets add up to
' one, then styles MainGraph and records graph type 3. RefreshView hands off to RefreshChart when
' LogRadio is checked. Otherwise it disables the editing buttons, rebuilds the list, may run a SQL
' step, and, when the legend text differs from AppState.ekz(5), clears DataGrid and Counts and
' reloads SelectionState and Limit.
Imports System.Data
Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class ChartForm
    Inherits Form

    ''' <summary>
    ''' Draws one bar per cluster with one subset per column, each value transformed and then divided
    ''' by its row total.
    ''' </summary>
    Private Sub BuildPlot()

        GetGridView.Visible = False

        ' NSel holds the cluster count only long enough for the size warning below.
        Dim NSel As Int32 = AppState.ClusterCount

        Dim dv As DataTable
        Dim dt As DataTable
        Dim e As Double
        Dim CountCol, CountRow, MaxCol As Int32
        Dim x As Double
        Dim varGroup As String
        Dim sControlLabels As String
        Dim nLabel As Short

        ' More than 30 clusters only triggers a warning; the chart is still built.
        If NSel > 30 Then
            ' Str puts a leading space before a positive count, so the number shows separated from
            ' the preceding text.
            varGroup = AppState.Messages(647) & AppState.Messages(266) & AppState.Messages(146) & Str(AppState.ClusterCount) & StringTable2.GetString(858672608) & AppState.Messages(527)
            MsgBox(varGroup)
        End If

        varGroup = String.Empty
        ' NSel is reused below as a plain loop counter, so the cluster count it held is dropped here.
        NSel = 0

        GetRichTextBox.Visible = False
        MainGraph.Visible = False
        GetChartControl.Visible = False
        GraphControl.Visible = False
        GraphMenu.Visible = False

        ' The chart is cleared before Subsets and Points are set, so values and labels from an
        ' earlier plot are not mixed into this one.
        MainGraph.PeFunction.Reinitialize()
        MainGraph.PeFunction.ReinitializeResetImage()
        MainGraph.PeFunction.Reset()
        ' Columns become subsets and clusters become points, so Y is indexed (column, cluster).
        MainGraph.PeData.Subsets = AppState.ColumnCount
        MainGraph.PeData.Points = AppState.ClusterCount

        Dim LabelsMark As Short = 0
        ' LabelsMark becomes 1 only when the query named by _filePaths(1) exists; it chooses
        ' between table labels and generated labels.
        If AppState.QueryExists(_filePaths(1)) = True Then
            LabelsMark = 1
        End If

        If LabelsMark = 1 Then
            ' The _isLocked flag chooses which of two queries supplies the label table.
            If AppState._isLocked = False Then
                AppState.ProbePath = StringTable2.GetString(858666504)
            Else
                AppState.ProbePath = StringTable2.GetString(858666668)
            End If
            dv = AppState.QueryTable(AppState.ProbePath)
            ' Labels come from column 1 of each row, and the number of labels written is the row
            ' count of that table, not ClusterCount.
            For NSel = 0 To dv.Rows.Count - 1
                MainGraph.PeString.PointLabels(NSel) = dv.Rows(NSel)(1)
            Next NSel
        Else
            ' Without the label query, clusters are numbered from 1: the third cluster gets the prefix
            ' followed by "3".
            For _rowIndex = 1 To AppState.ClusterCount
                ' Trim(_rowIndex) turns the counter into text, and CDbl and Str turn it back into
                ' text with a leading space, which the outer Trim removes.
                MainGraph.PeString.PointLabels(_rowIndex - 1) = StringTable2.GetString(858287121) & Trim(Str(CDbl(Trim(_rowIndex))))
            Next _rowIndex
        End If

        AppState.ProbePath = StringTable2.GetString(858672620)

        dt = AppState.QueryTable(AppState.ProbePath)

        ' Table row _rowIndex - 1 holds cluster _rowIndex, and its values sit in columns 2 to
        ' ColumnCount + 1. Columns 0 and 1 are not plotted.
        For _rowIndex = 1 To AppState.ClusterCount
            ' e is reset for each cluster and becomes the sum of that cluster's transformed
            ' values.
            e = 0
            For CountCol = 2 To AppState.ColumnCount + 1
                e = e + NewLateBinding.LateGet(Nothing, GetType(Math), StringTable2.GetString(858411175), New Object() {dt.Rows(_rowIndex - 1)(CountCol)}, Nothing, Nothing, Nothing)
            Next
            For CountCol = 2 To AppState.ColumnCount + 1
                ' For example, transformed values 2, 3 and 5 give e = 10 and bar heights 0.2, 0.3
                ' and 0.5. When e is zero, the Double division gives Infinity or NaN instead of
                ' raising an error.
                x = NewLateBinding.LateGet(Nothing, GetType(Math), StringTable2.GetString(858411175), New Object() {dt.Rows(_rowIndex - 1)(CountCol)}, Nothing, Nothing, Nothing) / e
                ' CSng narrows the ratio to Single to store it in the chart's Y array.
                MainGraph.PeData.Y(CountCol - 2, _rowIndex - 1) = CSng(x)
            Next
        Next _rowIndex

        nLabel = AppState.ColumnCount
        For NSel = 0 To nLabel - 1
            ' Subsets are numbered from 1, and Str keeps its leading space: index 0 gives the
            ' prefix followed by " 1".
            MainGraph.PeString.SubsetLabels(NSel) = StringTable2.GetString(858285331) & Str(NSel + 1)
        Next

        CountRow = MaxCol
        sControlLabels = StringTable2.GetString(858433483)

        ' Defaults are applied before the settings that follow, so the later assignments override
        ' any default for the same property.
        ChartConfigurator.ApplyChartDefaults(MainGraph)
        MainGraph.PeFunction.Reinitialize()
        MainGraph.PePlot.Method = Gigasoft.ProEssentials.Enums.GraphPlottingMethod.Bar
        ConfigureSeriesColors(MainGraph)
        ' Mid starting at position 4 drops the first three characters of message 720 from the
        ' title.
        MainGraph.PeString.MainTitle = AppState.Messages(266) & StringTable2.GetString(858426048) & Mid(AppState.Messages(720), 4, Len(AppState.Messages(720))) & StringTable2.GetString(858285343)
        MainGraph.PePlot.Option.GradientBars = 8
        MainGraph.PePlot.DataShadows = Gigasoft.ProEssentials.Enums.DataShadows.ThreeDimensional
        MainGraph.PeFont.MainTitle.Font = StringTable2.GetString(858395664)
        MainGraph.PeFont.SizeTitleCntl = 0.8
        MainGraph.PeFont.MainTitle.Bold = True
        MainGraph.PeUserInterface.Dialog.PlotCustomization = True
        MainGraph.PeUserInterface.Menu.DataPrecision = Gigasoft.ProEssentials.Enums.MenuControl.Hide
        MainGraph.PeUserInterface.Menu.MarkDataPoints = Gigasoft.ProEssentials.Enums.MenuControl.Hide
        MainGraph.PeUserInterface.Menu.ShowLegend = Gigasoft.ProEssentials.Enums.MenuControl.Hide
        MainGraph.PeUserInterface.Menu.GraphPlusTable = Gigasoft.ProEssentials.Enums.MenuControl.Hide
        GetChartControl.Visible = False
        GraphControl.Visible = False
        GraphMenu.Visible = False
        ' In dark mode the desk and graph background are set to white.
        If AppState.DarkModeEnabled = True Then
            MainGraph.PeColor.Desk = Color.White
            MainGraph.PeColor.GraphBackground = Color.White
        End If
        MainGraph.Visible = True

        ' GraphType 3 marks this normalised bar plot as the one on display.
        AppState.GraphType = 3

    End Sub

    Private Sub RefreshView()

        Dim w As Short
        Dim ColumnRowAdd As Short
        Dim dt As DataTable
        Dim query As String
        Dim i As Int32

        ExportPdfButton.Enabled = False
        ResetColorButton.Enabled = False
        DefaultsButton.Enabled = False
        UndoButton.Enabled = False
        ApplyButton.Enabled = False

        SelectionState = 0
        ' A checked LogRadio leaves the chart work to RefreshChart; every other path below belongs
        ' to the unchecked case.
        If LogRadio.Checked = True Then

            RefreshTimer.Enabled = False
            GraphMenu.Visible = True
            GraphControl.Visible = False
            RefreshChart()
        Else
            GraphMenu.Visible = False
            LegendCombo.Text = StringTable2.GetString(858402430)
            If ThemeCombo.Text <> AppState.Messages(266) Then
                ThemeCombo.Text = AppState.Messages(266)
                PopulateList()
            End If
            GraphControl.Visible = True

            RefreshTimer.Enabled = False

            AppState.ekz(7) = String.Empty
            ' When elr(13) is 3, file saving and colour selection are turned off, Browse is turned
            ' on, and the table form is closed.
            If AppState.elr(13) = 3 Then
                SaveButton.Enabled = False
                BrowseButton.Enabled = True
                Btn_Files_Select.Enabled = False
                ColorButton.Enabled = False
            End If
            If AppState.elr(13) = 3 Then
                FormHost.GetForms().GetTableForm().Close()
            End If

            ResetColorButton.Enabled = False
            ColorButton.Enabled = False
            FontButton.Enabled = False
            ResetColorButton.Enabled = False
            DefaultsButton.Enabled = False
            UndoButton.Enabled = False
            ApplyButton.Enabled = False
            ApplyButton.Enabled = False
            AppState.UseVariableColumn = True

            ColumnRowAdd = 0
            query = StringTable2.GetString(858405910)
            ' ColumnRowAdd records whether the query exists before the table below is dropped.
            If AppState.QueryExists(query) = True Then
                ColumnRowAdd = 1
            End If

            query = StringTable2.GetString(858405888)
            AppState.DropTable(query)

            ' UseVariableColumn was set to True just above, so this SQL step depends only on
            ' ColumnRowAdd.
            If ColumnRowAdd = 1 And AppState.UseVariableColumn Then
                AppState.ProbePath = StringTable2.GetString(858411312)
                AppState.ApplySql(AppState.ProbePath)
            End If
            PopulateList()
            UndoButton.Enabled = False
            DefaultsButton.Enabled = False
            ApplyButton.Enabled = False
            IsComplete = True
            AppState.ekz(5) = LegendCombo.Text
            If LegendCombo.Text <> StringTable2.GetString(858402430) Then
                GraphControl.PeString.MainTitle = StringTable2.GetString(858672529) & UCase(LegendCombo.Text)
                w = 0
                AppState.ProbePath = StringTable2.GetString(858672231) & AppState.ekz(11) & StringTable2.GetString(858672167) & AppState.ekz(11) & StringTable2.GetString(858672141)
                dt = AppState.QueryTable(AppState.ProbePath)
                ' w ends as the 1-based row whose column 1 matches the legend text. If no row
                ' matches, the loop finishes with w equal to the row count plus one.
                For w = 1 To dt.Rows.Count
                    If Trim(dt.Rows(w - 1)(1)) = Trim(LegendCombo.Text) Then Exit For
                Next
            End If

            If AppState.ekz(5) <> LegendCombo.Text Then
                AppState.ekz(5) = LegendCombo.Text
                SelectionState = 0
                ' DataGrid and Counts are addressed from index 1 to ClusterCount.
                For _rowIndex = 1 To AppState.ClusterCount
                    ' Every DataGrid cell from (1,1) to (ClusterCount, ClusterCount) is zeroed.
                    ' Counts(_rowIndex) is zeroed again on each inner pass, which leaves it at
                    ' zero.
                    For i = 1 To AppState.ClusterCount
                        DataGrid(_rowIndex, i) = 0
                        Counts(_rowIndex) = 0
                    Next i
                Next _rowIndex

                If LegendCombo.Text <> StringTable2.GetString(858402430) Then
                    ' w from the lookup above indexes both LeftIndices and ColumnMap.
                    SelectionState = LeftIndices(w)
                    Limit = ColumnMap(w)
                End If
            End If

            GraphControl.Visible = True
            GraphMenu.Visible = False
            IsComplete = False

            ExportPdfButton.Enabled = True

        End If
        ' ExportPdfButton is enabled after both branches, including the LogRadio path.
        ExportPdfButton.Enabled = True

    End Sub

End Class
