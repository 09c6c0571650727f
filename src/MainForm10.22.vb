' Draws a ProEssentials bubble or scatter chart from a query result, and switches between two
' analysis modes and rebuilds the data that feeds the combo boxes. BuildChart2 reads rows whose
' columns 0 to 3 serve as label, x, y and size. It averages x and y, colors each point by its
' quadrant around those means, and draws dashed lines at the means. ApplyModeChange flips
' AppState.AnalysisMode between 0 and 1 and can call LoadData, which picks its processing branch
' from that mode. Every query or statement goes through AppState.ProbePath, which is set just
' before each ExecuteSql or GetTable call.
Imports Gigasoft.ProEssentials.Enums
Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class MainForm10
    Inherits Form

    Private _rowLabels() As String

    ''' <summary>
    ''' Returns at once unless a given table exists. Otherwise it fills 1-based arrays from the
    ''' query and hands them to ChartConfigurator. It then layers colors, annotations, mean lines
    ''' and UI settings on PeFrm before showing it.
    ''' </summary>
    Private Sub BuildChart2()
        Dim found As Byte = 0
        ' found becomes 1 only when the table exists, so a missing table leaves every AppState
        ' value and the chart untouched.
        If AppState.TableExists(StringTable2.GetText(858434954)) = True Then
            found = 1
        End If

        If found <> 1 Then
            Exit Sub
        End If

        AppState.ReadMode = 68

        Dim flagText As String = 0
        If AppState.TableExists(StringTable2.GetText(858405609)) = True Then
            flagText = 1
        End If

        ' Slots 1 to rowCount hold table rows 0 to rowCount-1, and slot 0 stays empty. The index
        ' bound of 500 is raised to rowCount once the query returns more than 500 rows.
        Dim xValues(500) As Double
        Dim yValues(500) As Double
        Dim labels(500) As String
        Dim sizes(500) As Double
        ' _pointLabels must already be allocated with at least 501 elements, because this clears
        ' indexes 0 to 500.
        Array.Clear(_pointLabels, 0, 501)

        ' The drop and the statement run before the read, so the table read next reflects this
        ' run. The same name is dropped again once the chart is built.
        AppState.DropTable(StringTable2.GetText(858467105))
        AppState.ProbePath = StringTable2.GetText(858468135)
        AppState.ExecuteSql(AppState.ProbePath)
        Dim menuText As String
        AppState.ProbePath = StringTable2.GetText(858468235)
        Dim table As DataTable = AppState.GetTable(AppState.ProbePath)
        Dim rowCount As Integer = table.Rows.Count
        AppState.ItemCount = rowCount
        ' ReDim without Preserve gives fresh, empty arrays, which is harmless because nothing has
        ' been written yet. _pointLabels keeps its contents and only grows, so its length stays at
        ' least rowCount + 1.
        If rowCount > 500 Then
            ReDim xValues(rowCount)
            ReDim yValues(rowCount)
            ReDim labels(rowCount)
            ReDim sizes(rowCount)
            If _pointLabels.Length <= rowCount Then
                ReDim Preserve _pointLabels(rowCount)
            End If
        End If
        ' The sums are Single, so long or large columns lose precision before the means are taken.
        Dim sumX As Single = 0
        Dim sumY As Single = 0
        Dim maxSize As Single = -999999
        Dim meanX As Single
        Dim meanY As Single
        Dim colorR As Short = 0
        Dim colorG As Short = 0
        Dim colorB As Short = 0
        Dim stopIndex As Integer = 0
        Dim i As Integer

        ' First pass over 0-based table rows: columns 1 and 2 are summed as x and y, and column 3
        ' is tracked for its maximum. The Object items are converted by late binding.
        For _rowIndex = 0 To rowCount - 1

            If table.Rows(_rowIndex).Item(3) > maxSize Then
                maxSize = table.Rows(_rowIndex).Item(3)
            End If
            sumX = sumX + table.Rows(_rowIndex).Item(1)
            sumY = sumY + table.Rows(_rowIndex).Item(2)

        Next

        ' With rowCount 0 the Single divisions give NaN rather than an error, and every later
        ' comparison against NaN is False.
        meanX = sumX / rowCount : meanY = sumY / rowCount

        ' Second pass, shifted to 1-based slots: slot 1 reads table row 0, and slot rowCount reads
        ' the last row.
        For _rowIndex = 1 To rowCount
            Dim sourceRow As DataRow = table.Rows(_rowIndex - 1)
            Dim callArgs() As Object = {sourceRow.Item(0)}
            Dim copyBack() As Boolean = {True}
            ' Calls the Strings member named by the text, late-bound, with column 0 as its
            ' argument. copyBack lets a ByRef parameter write its new value back into the row
            ' before the result becomes the label.
            Dim converted As Object = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetText(858401983), callArgs, Nothing, Nothing, copyBack)
            If copyBack(0) Then
                sourceRow.Item(0) = callArgs(0)
            End If
            labels(_rowIndex) = CStr(converted)
            _pointLabels(_rowIndex) = labels(_rowIndex)
            xValues(_rowIndex) = table.Rows(_rowIndex - 1).Item(1)
            yValues(_rowIndex) = table.Rows(_rowIndex - 1).Item(2)
            ' stopIndex keeps the first slot whose column 0 equals the text; later matches are
            ' ignored because it is no longer 0. And does not short-circuit, so the comparison
            ' runs on every row.
            If stopIndex = 0 And table.Rows(_rowIndex - 1).Item(0) = StringTable2.GetText(858394050) Then
                stopIndex = _rowIndex
            End If

            ' Sizes are column 3 scaled by 100; for example, 0.25 becomes 25.
            sizes(_rowIndex) = table.Rows(_rowIndex - 1).Item(3) * 100

            colorR = 0
            colorG = 0
            colorB = 0

        Next

        Dim subsetCount As Short = 1
        ' A match at slot 5 gives _rowCount2 = 4, so only slots 1 to 4 are plotted. A match at
        ' slot 1, or no match, plots all rows.
        If stopIndex > 1 Then
            _rowCount2 = stopIndex - 1
        Else
            _rowCount2 = rowCount
        End If
        _statusText = StringTable2.GetText(858463382)
        ' The chart is cleared and reset before PrepareChart and ConfigureChart. This keeps
        ' settings from an earlier chart from mixing with this one.
        PeFrm.PeFunction.Reinitialize()
        PeFrm.PeFunction.ReinitializeResetImage()
        PeFrm.PeFunction.Reset()
        PeFrm.PeUserInterface.Dialog.Modal = False
        AppState.PrepareChart(PeFrm)
        Call ChartConfigurator.ConfigureChart(PeFrm, labels, xValues, yValues, sizes, _rowCount2, subsetCount, _statusText)
        ' *****************************************
        '           DATI PER IL GRAFICO
        ' *****************************************

        PeFrm.PeColor.QuickStyle = QuickStyle.LightNoBorder
        PeFrm.PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
        PeFrm.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax
        ' Starting at ±9999, the bounds are replaced by any value inside that range. Only maxX,
        ' maxY and minY set the axes, while the X minimum is fixed just below zero.
        Dim maxX As Single = -9999
        Dim minX As Single = 9999
        Dim maxY As Single = -9999
        Dim minY As Single = 9999
        For i = 1 To _rowCount2
            If xValues(i) > maxX Then
                maxX = xValues(i)
            End If
            If yValues(i) > maxY Then
                maxY = yValues(i)
            End If
            If xValues(i) < minX Then
                minX = xValues(i)
            End If
            If yValues(i) < minY Then
                minY = yValues(i)
            End If
        Next
        PeFrm.PeGrid.Configure.ManualMaxX = maxX + 0.01 : PeFrm.PeGrid.Configure.ManualMinX = -0.001
        ' For example, y values from 0.2 to 0.8 give a Y axis from 0.15 to 0.85, and a largest x
        ' of 0.5 gives a top of 0.51.
        PeFrm.PeGrid.Configure.ManualMaxY = maxY + 0.05 : PeFrm.PeGrid.Configure.ManualMinY = minY - 0.05

        ' Annotations are 0-based, so slot i is written to annotation i - 1, the same index used
        ' for PointColors.
        For _rowIndex = 1 To _rowCount2
            PeFrm.PeAnnotation.Graph.X(_rowIndex - 1) = xValues(_rowIndex) : PeFrm.PeAnnotation.Graph.Y(_rowIndex - 1) = yValues(_rowIndex) : PeFrm.PeAnnotation.Graph.Type(_rowIndex - 1) = 37

            ' The quadrant tests use strict comparisons. A point lying exactly on either mean
            ' matches no branch and keeps its default color and annotation text. The text prefix
            ' depends only on whether y is above or below meanY, while the color depends on both
            ' axes.
            If xValues(_rowIndex) > meanX And yValues(_rowIndex) > meanY Then
                PeFrm.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 255, 105, 180)
                PeFrm.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable2.GetText(858464126) + labels(_rowIndex)
            End If

            If xValues(_rowIndex) > meanX And yValues(_rowIndex) < meanY Then
                PeFrm.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 0, 255, 255)
                PeFrm.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable2.GetText(858464113) + labels(_rowIndex)
            End If

            If xValues(_rowIndex) < meanX And yValues(_rowIndex) > meanY Then
                PeFrm.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 124, 252, 0)
                PeFrm.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable2.GetText(858464126) + labels(_rowIndex)
            End If

            If xValues(_rowIndex) < meanX And yValues(_rowIndex) < meanY Then
                PeFrm.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 255, 215, 0)
                PeFrm.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable2.GetText(858464113) + labels(_rowIndex)
            End If

            ' colorR, colorG and colorB are zero on every pass, so each annotation text is opaque
            ' black.
            PeFrm.PeAnnotation.Graph.Color(_rowIndex - 1) = Color.FromArgb(255, colorR, colorG, colorB)
            PeFrm.PeAnnotation.Graph.InFront(_rowIndex - 1) = AnnotationInFront.BackDrop
            ' GraphAnnotationTextSize is set to 90 further down, and that later value is the one
            ' in place at Refresh.
            PeFrm.PeFont.GraphAnnotationTextSize = 1 : PeFrm.PeAnnotation.Graph.Bold(_rowIndex - 1) = True
        Next

        'Punteggiato
        PeFrm.PeAnnotation.Line.XAxis(0) = CDbl(meanX)
        PeFrm.PeAnnotation.Line.XAxisType(0) = LineAnnotationType.DashDot
        PeFrm.PeAnnotation.Line.XAxisColor(0) = Color.FromArgb(255, 198, 0, 0)
        PeFrm.PeAnnotation.Line.XAxisText(0) = String.Empty
        PeFrm.PeAnnotation.Line.XAxisInFront(0) = AnnotationInFront.BackDrop

        PeFrm.PeAnnotation.Line.YAxis(1) = CDbl(meanY)
        PeFrm.PeAnnotation.Line.YAxisType(1) = LineAnnotationType.DashDot
        PeFrm.PeAnnotation.Line.YAxisColor(1) = Color.FromArgb(255, 198, 0, 0)
        PeFrm.PeAnnotation.Line.YAxisText(1) = String.Empty
        PeFrm.PeAnnotation.Line.YAxisInFront(1) = AnnotationInFront.BackDrop

        ' *****************************************
        '     OPZIONI PARTE GRAFICA
        ' *****************************************

        Call AppState.DropTable(StringTable2.GetText(858467105))
        PeFrm.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 255)
        PeFrm.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
        PeFrm.PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        ' evita scalatura data labels
        PeFrm.PePlot.Option.GraphDataLabels = False

        ' *** Annotazione ***
        PeFrm.PeAnnotation.Show = True
        PeFrm.PeFont.GraphAnnotationTextSize = 90
        PeFrm.PeAnnotation.InFront = True
        PeFrm.PeUserInterface.Menu.AnnotationControl = True
        PeFrm.PePlot.Option.GraphDataLabels = False

        ' *** Abilita Hot Spot ***
        PeFrm.PeAnnotation.Graph.Moveable = True
        PeFrm.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
        PeFrm.PeUserInterface.HotSpot.Data = False
        PeFrm.PeFont.Label.Bold = True
        PeFrm.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 0)
        PeFrm.PeUserInterface.HotSpot.GraphAnnotation = True
        ' An empty ekz(11) is first set to the text, so the check that follows passes, and bubble
        ' plotting is then switched on. Any other stored value keeps the method set by
        ' ConfigureChart.
        If AppState.ekz(11) = String.Empty Then
            AppState.ekz(11) = StringTable2.GetText(858391784)
        End If
        If AppState.ekz(11) = StringTable2.GetText(858391784) Then
            PeFrm.PePlot.Allow.Bubble = True
            PeFrm.PePlot.Method = SGraphPlottingMethod.Bubble
        End If
        ' The menu entry joins three messages, with the same separator text between each pair.
        menuText = AppState.Messages(1444) + StringTable2.GetText(858410145) + AppState.Messages(953) + StringTable2.GetText(858410145) + AppState.Messages(744)
        PeFrm.PeUserInterface.Menu.CustomMenuText(0) = menuText
        PeFrm.PeUserInterface.HotSpot.Data = True        ' per abilitare i valori
        PeFrm.PeString.MainTitle = AppState.Messages(1313)
        PeFrm.PeFont.MainTitle.Font = StringTable2.GetText(858395664)
        PeFrm.PeFont.SizeTitleCntl = 0.8
        PeFrm.PeFont.MainTitle.Bold = True
        PeFrm.PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        PeFrm.PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        '---------------------------------------------------
        PeFrm.PeUserInterface.Dialog.PlotCustomization = False
        PeFrm.PeUserInterface.Menu.IncludeDataLabels = MenuControl.Hide
        PeFrm.PeUserInterface.Cursor.PromptTracking = False
        PeFrm.PeUserInterface.Allow.Maximization = True
        ' Refresh follows every property change so the chart is drawn once with the final
        ' settings. Annotations are locked only after the chart is visible.
        PeFrm.Refresh()
        PeFrm.Visible = True

        PeFrm.PeAnnotation.Graph.Moveable = False

        MoveUpButton.Enabled = True
        AppState.ChartMode = 3
        AppState.ChartSubMode = 3


    End Sub
    ''' <summary>
    ''' Toggles the mode: 1 becomes 0 and 0 becomes 1, and any other value does nothing. Only the
    ''' mode-1 path with the second table missing rebuilds data through LoadData.
    ''' </summary>
    Private Sub ApplyModeChange()
        Select Case AppState.AnalysisMode
            Case 1
                Dim found As Short
                found = 0
                If AppState.TableExists(StringTable2.GetText(858434992)) = True Then
                    found = 1
                End If
                ' When the first table is missing, the second statement always runs, and the first
                ' runs only when another table exists.
                If found = 0 Then
                    If AppState.TableExists(StringTable2.GetText(858426811)) = True Then
                        AppState.ProbePath = StringTable2.GetText(858468037)
                        Call AppState.ExecuteSql(AppState.ProbePath)
                    End If
                    AppState.ProbePath = StringTable2.GetText(858467978)
                    Call AppState.ExecuteSql(AppState.ProbePath)
                End If

                Call AppState.DropTable(StringTable2.GetText(858426811))
                Call AppState.DropTable(StringTable2.GetText(858406051))

                found = 0
                If AppState.TableExists(StringTable2.GetText(858393876)) = True Then
                    found = 1
                End If

                ' The two statements share the same spliced values and differ only in their ending
                ' text.
                If found = 1 Then

                    ' The type and status selections are spliced, as the numbers Val reads from
                    ' them, between the fixed statement parts. Their values come from the 1 to
                    ' DimensionCount lists filled in LoadData.
                    AppState.ProbePath = StringTable2.GetText(858464580) + CStr(Val(Trim(TypeCombo.Text))) + StringTable2.GetText(858404593) + CStr(Val(Trim(StatusCombo.Text))) + StringTable2.GetText(858464530)
                    Call AppState.ExecuteSql(AppState.ProbePath)

                    AppState.ProbePath = StringTable2.GetText(858464580) + CStr(Val(Trim(TypeCombo.Text))) + StringTable2.GetText(858404593) + CStr(Val(Trim(StatusCombo.Text))) + StringTable2.GetText(858464761)
                    Call AppState.ExecuteSql(AppState.ProbePath)

                    AppState.AnalysisMode = 0

                Else

                    ' The mode is set to 0 before LoadData, so LoadData takes the DataProcessor
                    ' branch rather than MatrixAnalysis.
                    AppState.AnalysisMode = 0 : LoadData()

                End If


            Case 0

                ' Mode 0 drops the same two tables as mode 1, runs its statements and switches to
                ' mode 1 without reloading the combos.
                Call AppState.DropTable(StringTable2.GetText(858426811))
                Call AppState.DropTable(StringTable2.GetText(858406051))
                If AppState.TableExists(StringTable2.GetText(858434992)) = True Then
                    AppState.ProbePath = StringTable2.GetText(858464679)
                    Call AppState.ExecuteSql(AppState.ProbePath)
                End If
                AppState.ProbePath = StringTable2.GetText(858464360)
                Call AppState.ExecuteSql(AppState.ProbePath)
                AppState.AnalysisMode = 1
        End Select
    End Sub
    ''' <summary>
    ''' Runs one of two analyses on the same table, depending on AnalysisMode. It then rebuilds the
    ''' three combo lists and stores the residual cells that reach the threshold in a table.
    ''' </summary>
    Private Sub LoadData()
        Dim itemCount As Integer
        Cursor.Current = Cursors.WaitCursor
        AppState.CurrentTable = StringTable2.GetText(858464302)
        AppState.ProbePath = StringTable2.GetText(858464308)
        Dim dp As DataTable = AppState.GetTable(AppState.ProbePath)
        Dim Pos_temp As Integer = dp.Rows.Count
        If AppState.AnalysisMode = 1 Then
            Call MatrixAnalysis.RunAnalysis(StringTable2.GetText(858464302))
        Else
            ' The small arrays only satisfy ComputeMatrix's parameters, and their contents are not
            ' read afterwards here.
            Dim matrix(1, 1) As Single
            Dim names(1) As String
            Dim values(1) As Single
            Call DataProcessor.ComputeMatrix(dp, matrix, names, itemCount, values, StringTable2.GetText(858464302), False)
            AppState.AnalysisFlag = False
        End If
        ' Four fixed statements run in this order after either analysis branch.
        AppState.ProbePath = StringTable2.GetText(858464488) : Call AppState.ExecuteSql(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetText(858464416) : Call AppState.ExecuteSql(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetText(858465136) : Call AppState.ExecuteSql(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetText(858465085) : Call AppState.ExecuteSql(AppState.ProbePath)

        Dim tableName As String

        TypeCombo.Items.Clear()
        StatusCombo.Items.Clear()
        RegionCombo.Items.Clear()
        ' Str puts a leading space before positive numbers, so Str(3) is " 3". This is why
        ' ApplyModeChange applies Trim before Val to the selections.
        For _rowIndex = 1 To AppState.DimensionCount
            TypeCombo.Items.Add(Str(_rowIndex))
            StatusCombo.Items.Add(Str(_rowIndex))
            RegionCombo.Items.Add(Str(_rowIndex))
        Next

        TypeCombo.Text = StringTable2.GetText(858406142) : StatusCombo.Text = StringTable2.GetText(858406086)
        RegionCombo.Text = StringTable2.GetText(858406142)
        RegionCombo.Visible = True
        Dim ws As Integer = AppState.DimensionCount
        tableName = StringTable2.GetText(858465234)
        ' The result table's name is dropped first, so SaveTable below writes under a name this
        ' run has just freed.
        AppState.DropTable(tableName)



        AppState.ProbePath = StringTable2.GetText(858465245)
        AppState.ExecuteSql(AppState.ProbePath)
        '-------------------------------------------------------------------------
        Dim resultTable As System.Data.DataTable
        resultTable = New System.Data.DataTable
        resultTable.Columns.Add(StringTable2.GetText(858461711))
        resultTable.Columns.Add(StringTable2.GetText(858395803))
        resultTable.Columns.Add(StringTable2.GetText(858464877))
        Dim query As String
        AppState.ProbePath = StringTable2.GetText(858464894)
        Dim residuals As System.Data.DataTable = AppState.GetTable(AppState.ProbePath)

        ' Columns from index 2 onward are scanned; column 0 supplies the row key. A cell is kept
        ' when its value is at least 1.96 or at most -1.96. Its column is stored as index - 1, so
        ' a value of -2.1 in column 3 of row "A" becomes the row (2, A, -2.1).
        For _rowIndex = 0 To residuals.Rows.Count - 1
            For _columnIndex = 2 To residuals.Columns.Count - 1
                ' Or evaluates both comparisons, each late-bound on an Object item.
                If residuals.Rows.Item(_rowIndex).Item(_columnIndex) >= 1.96 Or residuals.Rows.Item(_rowIndex).Item(_columnIndex) <= -1.96 Then
                    Dim newRow As DataRow = resultTable.NewRow
                    newRow.Item(StringTable2.GetText(858461711)) = _columnIndex - 1
                    newRow.Item(StringTable2.GetText(858395803)) = residuals.Rows.Item(_rowIndex).Item(0)
                    newRow.Item(StringTable2.GetText(858464877)) = residuals.Rows.Item(_rowIndex).Item(_columnIndex)
                    resultTable.Rows.Add(newRow)
                End If

            Next
        Next

        '-------------------------------------------------------------------------

        query = StringTable2.GetText(858465234)
        ' Saves the collected rows, then drops the same two tables that ApplyModeChange drops.
        Call AppState.SaveTable(resultTable, query)
        tableName = StringTable2.GetText(858406051)
        Call AppState.DropTable(tableName)
        tableName = StringTable2.GetText(858426811)
        Call AppState.DropTable(tableName)

        Cursor.Current = Cursors.Default

    End Sub
End Class
