' Builds a two-axis scatter or bubble chart in GraphControl and handles the chart's custom menu.
' The menu handler changes AppState.ReadMode and then calls the chart-type combo handler directly.
' RefreshGraph first checks the two axis numbers typed in the combo boxes. It then loads a
' frequency table and turns its counts into percentage bubble sizes. Next it loads a coordinate
' table for the X, Y and label of each point, and places one colored, movable annotation per
' point. AppState.ProbePath is reassigned before each LoadTable call, and the form fields
' TotalValue, DataPointCount and AnnotationIndex carry intermediate results.
Option Strict Off
Option Explicit On
Imports Gigasoft.ProEssentials.Enums
Imports Gigasoft.ProEssentials.EventArg

Partial Friend NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Menu 0 runs the update check for submenu 1 and exits for any other submenu. Menus 1 and 2
    ''' set ReadMode and redraw through the chart-type handler. Each block tests a different
    ''' MenuIndex, so at most one block takes effect per click.
    ''' </summary>
    Private Sub OnCustomMenuClicked(sender As Object, e As CustomMenuEventArgs) Handles GraphControl.PeCustomMenu
        If e.MenuIndex = 0 Then
            If e.SubmenuIndex = 1 Then
                RunUpdateCheck()
            Else
                Exit Sub
            End If
        End If
        If e.MenuIndex = 1 Then
            If e.SubmenuIndex = 1 Then
                ' RefreshGraph below only tests ReadMode = 2, so 75 still plots bubbles there. Any
                ' other effect of 75 lies outside this method.
                AppState.ReadMode = 75
                ' Calling the selection handler directly applies the new mode without the user
                ' touching the combo box.
                ChartTypeComboBox_SelectedIndexChanged(ChartTypeComboBox, New EventArgs())
            Else
                AppState.ReadMode = 0
                ChartTypeComboBox_SelectedIndexChanged(ChartTypeComboBox, New EventArgs())
                Exit Sub
            End If
        End If
        ' Submenu 1 clears the mode to 0, and any other submenu sets 2, which RefreshGraph turns
        ' into point plotting instead of bubbles.
        If e.MenuIndex = 2 Then
            If e.SubmenuIndex = 1 Then
                AppState.ReadMode = 0
            Else
                AppState.ReadMode = 2
            End If
            ChartTypeComboBox_SelectedIndexChanged(ChartTypeComboBox, New EventArgs())
        End If
    End Sub

    Public Sub RefreshGraph()
        ' The extremes start at 0, so the fixed-scale range always includes 0. For example, X
        ' values from 0.3 to 0.8 give maxX 0.8 while minX stays 0.
        Dim maxX, maxY, minX, minY As Single
        MaxInputValue = AppState.ComponentCount

        ' Val of non-numeric text returns 0, which fails the lower bound. With 5 components, "3"
        ' passes and "0" or "6" is rejected. FileClose(2) closes file number 2 before leaving.
        If Val(Trim(AxisComboBox.Text)) < 1 Or Val(Trim(AxisComboBox.Text)) > MaxInputValue Then
            MsgBox(AppState.Messages(835), MsgBoxStyle.OkOnly)
            AxisComboBox.Focus()
            FileClose(2)
            Exit Sub
        End If
        ' Same range check for the second axis, with its own message and focus target.
        If Val(Trim(SecondAxisComboBox.Text)) < 1 Or Val(Trim(SecondAxisComboBox.Text)) > MaxInputValue Then
            MsgBox(AppState.Messages(919), MsgBoxStyle.OkOnly)
            SecondAxisComboBox.Focus()
            FileClose(2)
            Exit Sub
        End If

        ' These arrays are used from index 1, with index 0 left empty. Coordinate rows fill slots
        ' 1 to N, so more than 300 rows would run past the bounds.
        Dim xs(300) As Double
        Dim ys(300) As Double
        Dim labels(300) As String
        Dim sizes(300) As Double
        ' percents is indexed by the integer key in column 0 of the frequency table, so those keys
        ' must lie between 0 and 50.
        Dim percents(50) As Double
        Dim selection As Object = ExportFormatComboBox.Text
        ReportBuilder.LoadTopValues()

        ' hasTable picks which set of frequency paths applies. When the table is absent, the same
        ' path is assigned for every scope combination.
        Dim hasTable As Short = 0
        If AppState.TableExists(StringTable2.GetString(858405888)) Then
            hasTable = 1
        End If
        If Not (hasTable = 1) Then
            If AppState.UnitScope = 1 And AppState.ContextScope = 1 Then
                AppState.ProbePath = StringTable2.GetString(858290851)
            End If
            If AppState.UnitScope = 1 And Not (AppState.ContextScope = 1) Then
                AppState.ProbePath = StringTable2.GetString(858290851)
            End If
            If Not (AppState.UnitScope = 1) And AppState.ContextScope = 1 Then
                AppState.ProbePath = StringTable2.GetString(858290851)
            End If
            If Not (AppState.UnitScope = 1) And Not (AppState.ContextScope = 1) Then
                AppState.ProbePath = StringTable2.GetString(858290851)
            End If
        Else
            If AppState.UnitScope = 1 And AppState.ContextScope = 1 Then
                AppState.ProbePath = StringTable2.GetString(858291467)
            End If
            If AppState.UnitScope = 1 And Not (AppState.ContextScope = 1) Then
                AppState.ProbePath = StringTable2.GetString(858291467)
            End If
            ' Here the path is set only when MeasureType is 1 to 4. Any other value leaves
            ' ProbePath holding whatever it had before.
            If Not (AppState.UnitScope = 1) And AppState.ContextScope = 1 Then
                If AppState.MeasureType = 1 Then
                    AppState.ProbePath = StringTable2.GetString(858291281)
                End If
                If AppState.MeasureType = 2 Then
                    AppState.ProbePath = StringTable2.GetString(858291281)
                End If
                If AppState.MeasureType = 3 Then
                    AppState.ProbePath = StringTable2.GetString(858291281)
                End If
                If AppState.MeasureType = 4 Then
                    AppState.ProbePath = StringTable2.GetString(858291281)
                End If
            End If
            ' As above, MeasureType values outside 1 to 4 assign nothing, so the earlier ProbePath
            ' is reused.
            If Not (AppState.UnitScope = 1) And Not (AppState.ContextScope = 1) Then
                If AppState.MeasureType = 1 Or AppState.MeasureType = 3 Then
                    AppState.ProbePath = StringTable2.GetString(858291347)
                End If
                If AppState.MeasureType = 2 Then
                    AppState.ProbePath = StringTable2.GetString(858291347)
                End If
                If AppState.MeasureType = 4 Then
                    AppState.ProbePath = StringTable2.GetString(858291347)
                End If
            End If
        End If

        ' Column 1 holds the counts. This first pass sums them so the next loop can express each
        ' count as a percentage of the total.
        Dim frequencyTable As System.Data.DataTable = AppState.LoadTable(AppState.ProbePath)
        TotalValue = 0
        For _rowIndex = 0 To frequencyTable.Rows.Count - 1
            TotalValue = TotalValue + Val(frequencyTable.Rows(_rowIndex)(1))
        Next
        ItemValue = 0
        Dim i As Integer
        For i = 0 To frequencyTable.Rows.Count - 1
            ItemValue = CInt(Val(frequencyTable.Rows(i)(1)))
            ' Example: a count of 7 out of a total of 40 gives 17.5. It is formatted with the
            ' table's format string, parsed back with CDbl, and stored under that row's key.
            percents(CInt(Val(frequencyTable.Rows(i)(0)))) = CDbl(Format(ItemValue / TotalValue * 100, StringTable2.GetString(858393088)))
        Next
        Dim j As Integer
        For j = 0 To frequencyTable.Rows.Count - 1
            ' The sizes are stored from slot 1 in frequency-table row order, each looked up
            ' through the row's key. The loop below consumes them in that order.
            sizes(j + 1) = percents(CInt(Val(frequencyTable.Rows(j)(0))))
        Next

        Dim hasAlternate As Short
        ' UseAlternateTables and the ekz(7) comparison choose one of four path pairs. In each
        ' pair, the second path is used only when the checked table exists.
        If AppState.UseAlternateTables Then
            If AppState.ekz(7) = StringTable2.GetString(858286351) Then
                hasAlternate = 0
                If AppState.TableExists(StringTable2.GetString(858406122)) Then
                    hasAlternate = 1
                End If
                If hasAlternate = 0 Then
                    AppState.ProbePath = StringTable2.GetString(858292185)
                Else
                    AppState.ProbePath = StringTable2.GetString(858291763)
                End If
            Else
                hasAlternate = 0
                If AppState.TableExists(StringTable2.GetString(858405910)) Then
                    hasAlternate = 1
                End If
                If hasAlternate = 0 Then
                    AppState.ProbePath = StringTable2.GetString(858291935)
                Else
                    AppState.ProbePath = StringTable2.GetString(858288474)
                End If
            End If
        Else
            If AppState.ekz(7) = StringTable2.GetString(858286351) Then
                hasAlternate = 0
                If AppState.TableExists(StringTable2.GetString(858406122)) Then
                    hasAlternate = 1
                End If
                If hasAlternate = 0 Then
                    AppState.ProbePath = StringTable2.GetString(858288582)
                Else
                    AppState.ProbePath = StringTable2.GetString(858288209)
                End If
            Else
                hasAlternate = 0
                If AppState.TableExists(StringTable2.GetString(858405910)) Then
                    hasAlternate = 1
                End If
                If hasAlternate = 0 Then
                    AppState.ProbePath = StringTable2.GetString(858288330)
                Else
                    AppState.ProbePath = StringTable2.GetString(858288976)
                End If
            End If
        End If

        Dim coordinateTable As System.Data.DataTable = AppState.LoadTable(AppState.ProbePath)
        Dim sizeIndex As Byte = 1
        ' The copy keeps the percentage list intact while sizes is overwritten row by row below.
        Dim sourceSizes As Double() = CType(sizes.Clone(), Double())
        Dim axisX, axisY As Short
        For _rowIndex = 0 To coordinateTable.Rows.Count - 1
            ' Column 0 holds the label, so axis number n reads column n+1. For example, axis 2
            ' reads column 3.
            axisX = CShort(1 + Val(Trim(AxisComboBox.Text)))
            axisY = CShort(1 + Val(Trim(SecondAxisComboBox.Text)))
            xs(_rowIndex + 1) = CDbl(coordinateTable.Rows(_rowIndex)(axisX))
            ys(_rowIndex + 1) = CDbl(coordinateTable.Rows(_rowIndex)(axisY))
            labels(_rowIndex + 1) = CStr(coordinateTable.Rows(_rowIndex)(0))
            ' Only labels starting with the six-character prefix take the next percentage; other
            ' rows get size 0. For rows A, P1, B, P2 where P1 and P2 match, the sizes become 0,
            ' sourceSizes(1), 0, sourceSizes(2).
            If Strings.Left(labels(_rowIndex + 1), 6) <> StringTable2.GetString(858287121) Then
                sizes(_rowIndex + 1) = 0
            Else
                sizes(_rowIndex + 1) = sourceSizes(sizeIndex)
                sizeIndex = sizeIndex + 1
            End If
            ' Replacing an exact zero with 0.001 means no coordinate is 0. Every point therefore
            ' falls into one of the four color cases below.
            If xs(_rowIndex + 1) = 0 Then
                xs(_rowIndex + 1) = 0.001
            End If
            If ys(_rowIndex + 1) = 0 Then
                ys(_rowIndex + 1) = 0.001
            End If
        Next
        ' After a completed For loop the counter sits one past its last value, so this equals the
        ' coordinate row count. With no rows it is 0.
        DataPointCount = _rowIndex

        ' The control is reset before any configuration, so the calls that follow start from its
        ' reset state.
        GraphControl.PeFunction.Reinitialize()
        GraphControl.PeFunction.ReinitializeResetImage()
        GraphControl.PeFunction.Reset()
        Dim seriesCount As Short = 1
        PlotLabel = StringTable2.GetString(858289093)
        GraphControl.PeAnnotation.Show = False
        ' PrepareGraph runs before ConfigureChart, which receives the 1-based arrays, the point
        ' count and a single series.
        AppState.PrepareGraph(GraphControl)
        ChartConfigurator.ConfigureChart(GraphControl, labels, xs, ys, sizes, DataPointCount, seriesCount, PlotLabel)
        ' Manual min/max scaling is turned on for each axis. Explicit bounds are written only in
        ' the FixedScale block that follows.
        GraphControl.PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
        GraphControl.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax
        GraphControl.PeGrid.Configure.ManualScaleControlZ = ManualScaleControl.MinMax

        ' Bounds come from columns 2 and 3 of a separate table, widened by 0.025 on each side. X
        ' data from -0.4 to 0.9 gives a range of -0.425 to 0.925.
        If AppState.FixedScale Then
            AppState.ProbePath = StringTable2.GetString(858409975)
            Dim scaleTable As System.Data.DataTable = AppState.LoadTable(AppState.ProbePath)
            For _rowIndex = 0 To scaleTable.Rows.Count - 1
                ' With Option Strict Off, the Object cell is compared with the Single by late
                ' binding.
                If scaleTable.Rows(_rowIndex)(2) > maxX Then
                    maxX = CSng(scaleTable.Rows(_rowIndex)(2))
                End If
                If scaleTable.Rows(_rowIndex)(2) < minX Then
                    minX = CSng(scaleTable.Rows(_rowIndex)(2))
                End If
                If scaleTable.Rows(_rowIndex)(3) > maxY Then
                    maxY = CSng(scaleTable.Rows(_rowIndex)(3))
                End If
                If scaleTable.Rows(_rowIndex)(3) < minY Then
                    minY = CSng(scaleTable.Rows(_rowIndex)(3))
                End If
            Next
            scaleTable.Dispose()
            GraphControl.PeGrid.Configure.ManualMaxX = maxX + 0.025
            GraphControl.PeGrid.Configure.ManualMinX = minX - 0.025
            GraphControl.PeGrid.Configure.ManualMaxY = maxY + 0.025
            GraphControl.PeGrid.Configure.ManualMinY = minY - 0.025
        End If

        ' Annotation slots are 0-based while the data arrays are 1-based, so slot k shows point
        ' k+1. Point colors use the same slot index in series 0.
        AnnotationIndex = 0
        For _rowIndex = 1 To DataPointCount
            If xs(_rowIndex) > 0 And ys(_rowIndex) > 0 Then
                ' Colors are chosen by quadrant: both coordinates positive, both negative,
                ' negative X with positive Y, and positive X with negative Y. Each case has its
                ' own color.
                GraphControl.PeColor.PointColors(0, AnnotationIndex) = Color.FromArgb(200, 0, 0, 200)
            End If
            If xs(_rowIndex) < 0 And ys(_rowIndex) < 0 Then
                GraphControl.PeColor.PointColors(0, AnnotationIndex) = Color.FromArgb(200, 200, 0, 200)
            End If
            If xs(_rowIndex) < 0 And ys(_rowIndex) > 0 Then
                GraphControl.PeColor.PointColors(0, AnnotationIndex) = Color.FromArgb(200, 200, 0, 0)
            End If
            If xs(_rowIndex) > 0 And ys(_rowIndex) < 0 Then
                GraphControl.PeColor.PointColors(0, AnnotationIndex) = Color.FromArgb(200, 0, 200, 200)
            End If
            GraphControl.PeAnnotation.Graph.X(AnnotationIndex) = xs(_rowIndex)
            GraphControl.PeAnnotation.Graph.Y(AnnotationIndex) = ys(_rowIndex)
            GraphControl.PeAnnotation.Graph.Type(AnnotationIndex) = 37
            GraphControl.PeAnnotation.Graph.Text(AnnotationIndex) = labels(_rowIndex)
            GraphControl.PeAnnotation.Graph.InFront(AnnotationIndex) = AnnotationInFront.Top
            GraphControl.PeFont.GraphAnnotationTextSize = 80
            GraphControl.PeAnnotation.Graph.Bold(AnnotationIndex) = True
            ' Show was turned off before configuration, so annotations appear only when at least
            ' one point exists.
            GraphControl.PeAnnotation.Show = True
            AnnotationIndex = AnnotationIndex + 1
        Next

        GraphControl.PePlot.Option.GraphDataLabels = False
        ' The annotations are movable and respond as hot spots, while hot spots on the data points
        ' themselves are off.
        GraphControl.PeAnnotation.Graph.Moveable = True
        GraphControl.PeUserInterface.HotSpot.Data = False
        GraphControl.PeUserInterface.HotSpot.GraphAnnotation = True
        GraphControl.PeFont.FontSize = FontSize.Medium
        GraphControl.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
        Dim axisTitle As String = Trim(AxisComboBox.Text) + StringTable2.GetString(858410035) + Trim(SecondAxisComboBox.Text)
        GraphControl.PeString.MainTitle = InputTextBox.Text
        ' Long subtitles also name each component through [end], indexed by the axis
        ' number.
        If Not AppState.ShortTitles Then
            GraphControl.PeString.SubTitle = StringTable2.GetString(858403443) + Str(Val(Trim(AxisComboBox.Text))) + StringTable2.GetString(858410043) + String.Format(StringTable2.GetString(858409984), AppState.[end](CInt(Val(Trim(AxisComboBox.Text))))) + StringTable2.GetString(858410003) + Str(Val(Trim(SecondAxisComboBox.Text))) + StringTable2.GetString(858410043) + String.Format(StringTable2.GetString(858409984), AppState.[end](CInt(Val(Trim(SecondAxisComboBox.Text))))) + StringTable2.GetString(858410212)
        Else
            ' Str puts a leading space before positive numbers, so axis 3 appears as " 3" after
            ' the prefix string.
            GraphControl.PeString.SubTitle = StringTable2.GetString(858403443) + Str(Val(Trim(AxisComboBox.Text))) + StringTable2.GetString(858403395) + Str(Val(Trim(SecondAxisComboBox.Text)))
        End If
        GraphControl.PeFont.SubTitle.Font = StringTable2.GetString(858395664)
        GraphControl.PeFont.SubTitle.Bold = False
        GraphControl.PeFont.MainTitle.Font = StringTable2.GetString(858395664)
        GraphControl.PeFont.MainTitle.Bold = False
        GraphControl.PeUserInterface.Cursor.PromptTracking = False
        GraphControl.PeUserInterface.Menu.DataShadow = MenuControl.Hide
        GraphControl.PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        GraphControl.PeUserInterface.Menu.IncludeDataLabels = MenuControl.Hide
        GraphControl.PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
        GraphControl.PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        GraphControl.PeUserInterface.Menu.PlotMethod = MenuControl.Hide
        GraphControl.PePlot.Allow.Bubble = True

        ' These texts fill custom menus 0 to 2, the same indices the click handler above reads as
        ' MenuIndex. Each text joins message entries with a separator string.
        FirstMenuText = AppState.Messages(1445) + StringTable2.GetString(858410145) + AppState.Messages(205) + StringTable2.GetString(858410145) + AppState.Messages(174)
        GraphControl.PeUserInterface.Menu.CustomMenuText(0) = FirstMenuText
        FirstMenuText = StringTable2.GetString(858413846) + AppState.Messages(953) + StringTable2.GetString(858410145) + AppState.Messages(744)
        GraphControl.PeUserInterface.Menu.CustomMenuText(1) = FirstMenuText
        ' Submenus 1 and 2 of menu 1 are hidden in three cases: the first axis is not below the
        ' second, the second axis is the last component, or there are 50 or more points. For
        ' example, axes 3 and 2 hide them.
        If Val(Trim(AxisComboBox.Text)) >= Val(Trim(SecondAxisComboBox.Text)) Or Val(Trim(SecondAxisComboBox.Text)) = AppState.LastComponent Or DataPointCount >= 50 Then
            GraphControl.PeUserInterface.Menu.CustomMenu(1, 1) = CustomMenu.Hide
            GraphControl.PeUserInterface.Menu.CustomMenu(1, 2) = CustomMenu.Hide
        End If
        SecondMenuText = AppState.Messages(1444) + StringTable2.GetString(858410145) + AppState.Messages(953) + StringTable2.GetString(858410145) + AppState.Messages(744)
        GraphControl.PeUserInterface.Menu.CustomMenuText(2) = SecondMenuText

        ' Only ReadMode 2 selects point plotting; 0, 75 and any other value give bubbles.
        If AppState.ReadMode = 2 Then
            GraphControl.PePlot.Method = SGraphPlottingMethod.Point
        Else
            GraphControl.PePlot.Method = SGraphPlottingMethod.Bubble
        End If
        If AppState.ReadMode = 2 Then
            GraphControl.PePlot.Method = SGraphPlottingMethod.Point
        End If

        GraphControl.PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        If AppState.DarkModeEnabled Then
            GraphControl.PeColor.Desk = Color.White
            GraphControl.PeColor.GraphBackground = Color.White
            GraphControl.PeConfigure.BorderTypes = TABorder.NoBorder
        End If

        ' The other three chart controls are hidden, so only GraphControl shows the refreshed
        ' chart. After that, OctonaryButton is enabled and PrintButton is disabled.
        ThreeDChartControl.Visible = False
        PlotControl.Visible = False
        ChartControl.Visible = False
        GraphControl.Refresh()
        GraphControl.Visible = True
        OctonaryButton.Enabled = True
        PrintButton.Enabled = False
    End Sub
End Class
