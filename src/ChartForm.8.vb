' Handles a committed choice in ChartTypeCombo in one of two ways. One combo entry is passed
' straight to BuildPlot. Any other entry runs a query for that chart type, turns null counts into
' zero and, when the result is small enough, draws each row as a 100% stacked bar in MainGraph.
' The user is then asked whether to export. If they agree, a file is chosen and two tables are
' appended to it: raw counts with row and column totals, then the same counts as percentages. The
' file is then opened. AppState.ProbePath carries the query text for every RunQuery call.
' tablePrefix and prefixLength, worked out early, shape both the chart labels and every later
' query.
Imports System.IO
Imports Gigasoft.ProEssentials.Enums

Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The work runs in a fixed order: query and optional chart, then the Yes/No prompt, then the
    ''' save dialog, then the file write. Leaving at the prompt or the dialog keeps the chart but
    ''' writes nothing.
    ''' </summary>
    Private Sub OnExportClick(sender As Object, e As EventArgs) Handles ChartTypeCombo.SelectionChangeCommitted
        Dim prefix As String = Nothing
        Dim warningText As String = Nothing
        Dim fileLength As Integer
        Dim ratio As Single
        Dim fileName As String
        Dim col As Integer
        Dim labelIndex As Integer
        Dim prefixLength As Integer
        Dim labelLength As Integer
        Dim rowTotals As Long()
        Dim tablePrefix As String
        Dim tableName As String
        Dim lastRow As Integer
        Dim rowLabel As String
        Dim hasLabels As Short
        Dim labelCount As Integer
        Dim columnCount As Integer
        Dim rowCount As Integer
        Dim saveDialog As SaveFileDialog
        Dim answer As Short
        Dim grandTotal As Integer
        Dim infoTable As DataTable
        Dim sourceTable As DataTable
        Dim defaultName As String
        Dim labelTable As DataTable
        Dim rowSums As Integer()
        Dim reportTable As DataTable
        Dim headerTable As DataTable
        Dim totalRow As Short
        Dim totalTable As DataTable
        Dim headerTable2 As DataTable
        Dim totalRow2 As Short
        Dim totalTable2 As DataTable

        ' When AppState.IsReady is false the handler does nothing at all.
        If Not AppState.IsReady Then
        Else
            If Not AppState.IsReady Then
                Exit Sub
            End If
            ' RefreshTimer is switched off before any query runs, and nothing in this method
            ' switches it back on, so it stays off after every branch.
            RefreshTimer.Enabled = False
            ' Mid from position 4 drops the first three characters of message 720, so "abcPlot" is
            ' compared as "Plot". A match hands the whole job to BuildPlot, and no query, prompt
            ' or export follows.
            If ChartTypeCombo.Text = Mid(AppState.Messages(720), 4, Len(AppState.Messages(720))) Then
                BuildPlot()
            Else
                ' tableName is tablePrefix minus its first character. When the looked-up string is
                ' one character long, tableName is exactly the combo text. The Mid length of
                ' prefixLength is longer than needed, which is harmless.
                tablePrefix = StringTable2.GetString(858392686) & ChartTypeCombo.Text
                prefixLength = Len(tablePrefix)
                tableName = Mid(tablePrefix, 2, prefixLength)
                ' The first query's last row supplies the three-character prefix read below.
                ' lastRow is used only in the branch where ekz(1) does not match.
                AppState.ProbePath = StringTable2.GetString(858284942) & tableName & StringTable2.GetString(858284647)
                infoTable = AppState.RunQuery(AppState.ProbePath)
                lastRow = infoTable.Rows.Count - 1
                ' ProbeLength is zeroed before GetFileLength is given it, and fileLength is read
                ' from it afterwards. fileLength only matters for choosing tablePrefix in the Else
                ' branch.
                AppState.ProbePath = StringTable2.GetString(858652729)
                AppState.ProbeLength = 0
                AppState.GetFileLength(AppState.ProbePath, AppState.ProbeLength)
                fileLength = CInt(AppState.ProbeLength)
                ' In this branch prefix comes from the first column of the first query's last row.
                ' In the other branch prefix stays Nothing, and tablePrefix changes only when
                ' fileLength is exactly 1. In both branches prefixLength follows the current
                ' tablePrefix.
                If Not (AppState.ekz(1) = StringTable2.GetString(858377767)) Then
                    prefix = Strings.Left(CStr(infoTable.Rows(lastRow)(0)), 3)
                Else
                    If fileLength = 1 Then
                        tablePrefix = StringTable2.GetString(858666933)
                    End If
                    prefixLength = Len(tablePrefix)
                End If
                ' A matching prefix fixes prefixLength at 3 rather than measuring the new
                ' tablePrefix.
                If prefix = StringTable2.GetString(858284670) Then
                    prefixLength = 3
                    tablePrefix = StringTable2.GetString(858284612)
                End If
                ' This substitution sets the tablePrefix value that is tested again at the
                ' point-label step, where it changes the label start by one character.
                If tablePrefix = StringTable2.GetString(858284626) Then
                    tablePrefix = StringTable2.GetString(858284579)
                    prefixLength = Len(tablePrefix)
                End If
                ' Str puts a leading space before non-negative numbers, so prefixLength 3 goes
                ' into the query as " 3". The same query text is built again for the export table.
                AppState.ProbePath = StringTable2.GetString(858666886) & Str(prefixLength) & StringTable2.GetString(858284754) & tablePrefix & StringTable2.GetString(858392976)
                sourceTable = AppState.RunQuery(AppState.ProbePath)
                rowCount = sourceTable.Rows.Count
                columnCount = sourceTable.Columns.Count
                ' Column 0 holds the row label and is skipped. Every count column from 1 on has
                ' its nulls set to 0, so the IsDBNull checks further down see 0 for those cells.
                For _rowIndex = 0 To sourceTable.Rows.Count - 1
                    For col = 1 To sourceTable.Columns.Count - 1
                        If IsDBNull(sourceTable.Rows(_rowIndex)(col)) Then
                            sourceTable.Rows(_rowIndex)(col) = 0
                        End If
                    Next
                Next
                ' The chart is drawn only for fewer than 31 rows and at most 20 clusters.
                ' Otherwise only the warning text is built. The export is still offered either
                ' way.
                If rowCount < 31 And AppState.ClusterCount <= 20 Then
                    ' rowTotals has rowCount+1 slots and is indexed 1..rowCount, so table row i
                    ' goes into slot i+1 and slot 0 stays unused. Only positive cells are added:
                    ' counts 2, -1 and 3 give a total of 5.
                    rowTotals = New Long(rowCount) {}
                    For _rowIndex = 1 To rowCount
                        For col = 1 To columnCount - 1
                            If Not IsDBNull(sourceTable.Rows(_rowIndex - 1)(col)) Then
                                If sourceTable.Rows(_rowIndex - 1)(col) > 0 Then
                                    rowTotals(_rowIndex) = rowTotals(_rowIndex) + sourceTable.Rows(_rowIndex - 1)(col)
                                End If
                            End If
                        Next
                        ' A row whose counts sum to zero divides by 1, as in the report below.
                        If rowTotals(_rowIndex) = 0 Then
                            rowTotals(_rowIndex) = 1
                        End If
                    Next
                    ' These buttons are disabled only when AppState._isLocked is false. When it is
                    ' true they keep whatever state they already had.
                    If Not AppState._isLocked Then
                        ResetColorButton.Enabled = False
                        ColorButton.Enabled = False
                        FontButton.Enabled = False
                        ResetColorButton.Enabled = False
                        DefaultsButton.Enabled = False
                        UndoButton.Enabled = False
                        ApplyButton.Enabled = False
                    End If
                    ' MainGraph stays hidden while it is rebuilt and is shown again only after the
                    ' chart is fully set up.
                    GetRichTextBox.Visible = False
                    MainGraph.Visible = False
                    GetChartControl.Visible = False
                    GraphControl.Visible = False
                    GraphMenu.Visible = False
                    ' The graph is reset before Subsets and Points are set, so an earlier chart's
                    ' sizes and values are cleared first.
                    MainGraph.PeFunction.Reinitialize()
                    MainGraph.PeFunction.ReinitializeResetImage()
                    MainGraph.PeFunction.Reset()
                    ' Each table row becomes one point, meaning one bar. Each count column becomes
                    ' one subset, a stacked segment. Column 0 is left out because it holds the
                    ' label.
                    MainGraph.PeData.Subsets = columnCount - 1
                    MainGraph.PeData.Points = rowCount
                    ' The loop names are swapped here: _rowIndex walks the count columns (subsets)
                    ' and col walks the table rows (points). Point labels are therefore rewritten
                    ' once per subset with the same text.
                    For _rowIndex = 1 To columnCount - 1
                        For col = 1 To rowCount
                            labelLength = Len(sourceTable.Rows(col - 1)(0))
                            ' The label skips the prefix plus one separator character. With
                            ' prefixLength 3, "abc_Foo" gives "Foo". For the special tablePrefix
                            ' no separator is skipped, so the text starts at position
                            ' prefixLength+1.
                            If Not (tablePrefix = StringTable2.GetString(858284579)) Then
                                MainGraph.PeString.PointLabels(col - 1) = Mid(CStr(sourceTable.Rows(col - 1)(0)), prefixLength + 2, labelLength)
                            Else
                                MainGraph.PeString.PointLabels(col - 1) = Mid(CStr(sourceTable.Rows(col - 1)(0)), prefixLength + 1, labelLength)
                            End If
                            If Not IsDBNull(sourceTable.Rows(col - 1)(_rowIndex)) Then
                                ' Each segment is that cell's share of its row's total. A row of 2
                                ' and 3 plots 0.4 and 0.6. An all-zero row divides by the 1 stored
                                ' earlier and plots zeros.
                                ratio = CSng(sourceTable.Rows(col - 1)(_rowIndex) / rowTotals(col))
                                MainGraph.PeData.Y(_rowIndex - 1, col - 1) = ratio
                            End If
                        Next
                    Next
                    hasLabels = 0
                    ' The existence of _filePaths(1) decides where subset names come from: a label
                    ' query, whose second column is used, or generated names.
                    If AppState.FileExists(_filePaths(1)) Then
                        hasLabels = 1
                    End If
                    If hasLabels = 1 Then
                        If Not AppState._isLocked Then
                            AppState.ProbePath = StringTable2.GetString(858666504)
                        Else
                            AppState.ProbePath = StringTable2.GetString(858666668)
                        End If
                        ' The _isLocked flag picks which label query runs. Labels fill subsets in
                        ' row order, however many rows that query returns.
                        labelTable = AppState.RunQuery(AppState.ProbePath)
                        For labelIndex = 0 To labelTable.Rows.Count - 1
                            MainGraph.PeString.SubsetLabels(labelIndex) = CStr(labelTable.Rows(labelIndex)(1))
                        Next
                    Else
                        For labelIndex = 0 To columnCount - 2
                            ' Str(labelIndex + 1) gives " 1", " 2" and so on, so each generated
                            ' name has a space before its number.
                            MainGraph.PeString.SubsetLabels(labelIndex) = StringTable2.GetString(858287121) & Str(labelIndex + 1)
                        Next
                    End If
                    ' The stacked-percent method and the colours are set after ApplyChartDefaults,
                    ' so they replace anything that call set for those properties.
                    ChartConfigurator.ApplyChartDefaults(MainGraph)
                    MainGraph.PeFunction.Reinitialize()
                    MainGraph.PePlot.Method = GraphPlottingMethod.BarStackedPercent
                    Me.ConfigureSeriesColors(MainGraph)
                    ' The title shows the combo text in upper case between message 1154 and a
                    ' fixed suffix.
                    MainGraph.PeString.MainTitle = AppState.Messages(1154) & UCase(ChartTypeCombo.Text) & StringTable2.GetString(858405935)
                    MainGraph.PePlot.Option.GradientBars = 8
                    MainGraph.PePlot.DataShadows = DataShadows.ThreeDimensional
                    MainGraph.PeFont.MainTitle.Font = StringTable2.GetString(858395664)
                    MainGraph.PeFont.SizeTitleCntl = 0.8F
                    MainGraph.PeFont.MainTitle.Bold = True
                    MainGraph.PeUserInterface.Dialog.PlotCustomization = True
                    MainGraph.PeUserInterface.Menu.DataPrecision = MenuControl.Hide
                    MainGraph.PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
                    MainGraph.PeUserInterface.Menu.ShowLegend = MenuControl.Hide
                    MainGraph.PeUserInterface.Menu.GraphPlusTable = MenuControl.Hide
                    GetChartControl.Visible = False
                    GraphControl.Visible = False
                    GraphMenu.Visible = False
                    ' In dark mode the desk and graph background are forced to white.
                    If AppState.DarkModeEnabled Then
                        MainGraph.PeColor.Desk = Color.White
                        MainGraph.PeColor.GraphBackground = Color.White
                    End If
                    MainGraph.Visible = True
                Else
                    ' warningText is set only when the chart is skipped. It names the upper-cased
                    ' table and the row count, and is shown only in the prompt for 31 or more
                    ' rows.
                    warningText = AppState.Messages(647) & UCase(tableName) & AppState.Messages(146) & Str(rowCount) & StringTable2.GetString(858284677) & AppState.Messages(527)
                End If
                ' The grid view is hidden whether or not the chart was drawn.
                GetGridView.Visible = False
                If rowCount < 31 Then
                    ' warningText is set only when the chart was skipped. With fewer than 31 rows
                    ' but more than 20 clusters, the plain prompt is used.
                    answer = CShort(MsgBox(AppState.Messages(1406), MsgBoxStyle.YesNo Or MsgBoxStyle.Question))
                Else
                    answer = CShort(MsgBox(warningText & StringTable2.GetString(858402043) & AppState.Messages(1406), MsgBoxStyle.YesNo Or MsgBoxStyle.Question))
                End If
                ' Answering No leaves any drawn chart on screen and exports nothing.
                If answer = MsgBoxResult.No Then
                    Exit Sub
                End If
                defaultName = UCase(ChartTypeCombo.Text) & StringTable2.GetString(858671448)
                saveDialog = New SaveFileDialog()
                saveDialog.FileName = defaultName
                saveDialog.Filter = StringTable2.GetString(858468505)
                saveDialog.Title = StringTable2.GetString(858469232)
                saveDialog.InitialDirectory = AppState.DefaultExportFolder
                ' A cancelled dialog or an empty file name ends the handler before any file work.
                If Not (saveDialog.ShowDialog() = DialogResult.OK) Or saveDialog.FileName = String.Empty Then
                    Exit Sub
                End If
                fileName = saveDialog.FileName
                ' PrepareOutputFile is called on the chosen path before the writer opens it. The
                ' writer opens in append mode, so any content still in the file stays ahead of the
                ' new report.
                AppState.PrepareOutputFile(fileName)
                ' The Using block closes and flushes the writer before Process.Start opens the
                ' same file.
                Using writer As New StreamWriter(saveDialog.FileName, True)
                    writer.WriteLine(StringTable2.GetString(858472292))
                    writer.WriteLine(StringTable2.GetString(858298908) & UCase(ChartTypeCombo.Text) & StringTable2.GetString(858671404))
                    writer.WriteLine(StringTable2.GetString(858472173))
                    ' The report's opening lines depend on _isLocked. Both variants include the
                    ' upper-cased combo text.
                    If Not AppState._isLocked Then
                        writer.WriteLine(StringTable2.GetString(858671376))
                        writer.WriteLine(StringTable2.GetString(858472173))
                        writer.WriteLine(StringTable2.GetString(858472173))
                        writer.WriteLine(StringTable2.GetString(858671580) & UCase(ChartTypeCombo.Text) & StringTable2.GetString(858671207))
                        writer.WriteLine(StringTable2.GetString(858472173))
                        writer.WriteLine(StringTable2.GetString(858472173))
                        writer.WriteLine(StringTable2.GetString(858671223))
                    Else
                        writer.WriteLine(StringTable2.GetString(858671164))
                        writer.WriteLine(StringTable2.GetString(858472173))
                        writer.WriteLine(StringTable2.GetString(858472173))
                        writer.WriteLine(StringTable2.GetString(858671580) & UCase(ChartTypeCombo.Text) & StringTable2.GetString(858671207))
                        writer.WriteLine(StringTable2.GetString(858472173))
                        writer.WriteLine(StringTable2.GetString(858472173))
                        writer.WriteLine(StringTable2.GetString(858671296))
                    End If
                    writer.WriteLine(StringTable2.GetString(858472173))
                    writer.WriteLine(StringTable2.GetString(858472173))
                    writer.WriteLine(StringTable2.GetString(858476168))
                    ' The source query is run again into a fresh reportTable. rowCount and
                    ' columnCount are reassigned from it, and its nulls are zeroed the same way as
                    ' before.
                    AppState.ProbePath = StringTable2.GetString(858666886) & Str(prefixLength) & StringTable2.GetString(858284754) & tablePrefix & StringTable2.GetString(858392976)
                    reportTable = AppState.RunQuery(AppState.ProbePath)
                    rowCount = reportTable.Rows.Count
                    columnCount = reportTable.Columns.Count
                    For _rowIndex = 0 To reportTable.Rows.Count - 1
                        For col = 1 To reportTable.Columns.Count - 1
                            If IsDBNull(reportTable.Rows(_rowIndex)(col)) Then
                                reportTable.Rows(_rowIndex)(col) = 0
                            End If
                        Next
                    Next
                    hasLabels = 0
                    If AppState.FileExists(_filePaths(1)) Then
                        hasLabels = 1
                    End If
                    writer.WriteLine(StringTable2.GetString(858666276))
                    ' Header names here come from column 0 of the header query, while chart subset
                    ' names came from column 1 of the label query. The _isLocked flag picks the
                    ' query.
                    If hasLabels = 1 Then
                        If Not AppState._isLocked Then
                            AppState.ProbePath = StringTable2.GetString(858671235)
                        Else
                            AppState.ProbePath = StringTable2.GetString(858671873)
                        End If
                        headerTable = AppState.RunQuery(AppState.ProbePath)
                        labelCount = headerTable.Rows.Count
                        For col = 0 To labelCount - 1
                            writer.WriteLine(StringTable2.GetString(858330994) + headerTable.Rows(col)(0) + StringTable2.GetString(858472557))
                        Next
                    Else
                        ' Without a label file, headers are numbered 1..columnCount-1 with Str's
                        ' leading space.
                        For col = 1 To columnCount - 1
                            writer.WriteLine(StringTable2.GetString(858672013) & Str(col) & StringTable2.GetString(858472557))
                        Next
                    End If
                    writer.WriteLine(StringTable2.GetString(858666443))
                    ' rowSums has rowCount+1 slots indexed from 1. Unlike rowTotals it adds every
                    ' cell, negatives included. A row of 2, 0 and 3 writes 5 in its last cell and
                    ' adds 5 to grandTotal.
                    rowSums = New Integer(rowCount) {}
                    grandTotal = 0
                    For _rowIndex = 1 To rowCount
                        ' Only the first character is dropped from the row label, unlike the chart
                        ' labels, which drop prefixLength+1 characters.
                        rowLabel = Mid(CStr(reportTable.Rows(_rowIndex - 1)(0)), 2)
                        writer.WriteLine(StringTable2.GetString(858473742) & rowLabel & StringTable2.GetString(858472557))
                        For col = 1 To columnCount - 1
                            writer.WriteLine(StringTable2.GetString(858330994) & Str(reportTable.Rows(_rowIndex - 1)(col)) & StringTable2.GetString(858472557))
                            If Not IsDBNull(reportTable.Rows(_rowIndex - 1)(col)) Then
                                rowSums(_rowIndex) = rowSums(_rowIndex) + reportTable.Rows(_rowIndex - 1)(col)
                            Else
                                rowSums(_rowIndex) = rowSums(_rowIndex) + 0
                            End If
                        Next
                        writer.WriteLine(StringTable2.GetString(858330994) & Str(rowSums(_rowIndex)) & StringTable2.GetString(858671731))
                        grandTotal = grandTotal + rowSums(_rowIndex)
                    Next
                    writer.WriteLine(StringTable2.GetString(858671685))
                    For col = 1 To columnCount - 1
                        ' Each column total comes from its own query, whose last row is read.
                        ' Trim(Str(col)) removes the leading space from the column number, while
                        ' Str(prefixLength) keeps its leading space.
                        AppState.ProbePath = StringTable2.GetString(858671669) & Trim(Str(col)) & StringTable2.GetString(858671850) & Str(prefixLength) & StringTable2.GetString(858671765) & Str(prefixLength) & StringTable2.GetString(858672469) & tablePrefix & StringTable2.GetString(858392976)
                        totalTable = AppState.RunQuery(AppState.ProbePath)
                        totalRow = CShort(totalTable.Rows.Count - 1)
                        writer.WriteLine(StringTable2.GetString(858330994) & Str(totalTable.Rows(totalRow)(0)) & StringTable2.GetString(858472557))
                    Next
                    ' The grand total cell is the sum of the locally computed row sums, not of the
                    ' queried column totals.
                    writer.WriteLine(StringTable2.GetString(858330994) & Str(grandTotal) & StringTable2.GetString(858474363))
                    writer.WriteLine(StringTable2.GetString(858472593))
                    writer.WriteLine(StringTable2.GetString(858472173))
                    writer.WriteLine(StringTable2.GetString(858476168))
                    hasLabels = 0
                    If AppState.FileExists(_filePaths(1)) Then
                        hasLabels = 1
                    End If
                    writer.WriteLine(StringTable2.GetString(858666276))
                    ' The second table repeats the header logic. Its If is written the other way
                    ' round, but it maps _isLocked to the same two queries.
                    If hasLabels = 1 Then
                        If AppState._isLocked Then
                            AppState.ProbePath = StringTable2.GetString(858671873)
                        Else
                            AppState.ProbePath = StringTable2.GetString(858671235)
                        End If
                        headerTable2 = AppState.RunQuery(AppState.ProbePath)
                        labelCount = headerTable2.Rows.Count
                        For col = 1 To labelCount
                            writer.WriteLine(StringTable2.GetString(858330994) + headerTable2.Rows(col - 1)(0) + StringTable2.GetString(858472557))
                        Next
                    Else
                        For col = 1 To columnCount - 1
                            writer.WriteLine(StringTable2.GetString(858672013) & Str(col) & StringTable2.GetString(858472557))
                        Next
                    End If
                    writer.WriteLine(StringTable2.GetString(858666443))
                    For _rowIndex = 1 To rowCount
                        rowLabel = Mid(CStr(reportTable.Rows(_rowIndex - 1)(0)), 2)
                        writer.WriteLine(StringTable2.GetString(858473742) & rowLabel & StringTable2.GetString(858472557))
                        For col = 1 To columnCount - 1
                            ' A row summing to zero is divided by 1 instead, so its cells come out
                            ' as 0. The replacement happens inside the column loop but changes the
                            ' value only once.
                            If rowSums(_rowIndex) = 0 Then
                                rowSums(_rowIndex) = 1
                            End If
                            If Not IsDBNull(reportTable.Rows(_rowIndex - 1)(col)) Then
                                ' Each cell is its share of the row sum times 100. Values 2 and 3
                                ' with sum 5 give 40 and 60, then go through the looked-up format,
                                ' CDbl and Str.
                                writer.WriteLine(StringTable2.GetString(858330994) & Str(CDbl(Format(reportTable.Rows(_rowIndex - 1)(col) / rowSums(_rowIndex) * 100, StringTable2.GetString(858383142)))) & StringTable2.GetString(858672417))
                            Else
                                writer.WriteLine(StringTable2.GetString(858330994) & Str(CDbl(Format(0 / rowSums(_rowIndex) * 100, StringTable2.GetString(858383142)))) & StringTable2.GetString(858672417))
                            End If
                        Next
                        ' The row total cell is always written as 100, including for a row whose
                        ' cells are all 0.
                        writer.WriteLine(StringTable2.GetString(858330994) & Str(100) & StringTable2.GetString(858672436))
                    Next
                    writer.WriteLine(StringTable2.GetString(858671685))
                    For col = 1 To columnCount - 1
                        AppState.ProbePath = StringTable2.GetString(858671669) & Trim(Str(col)) & StringTable2.GetString(858671850) & Str(prefixLength) & StringTable2.GetString(858671765) & Str(prefixLength) & StringTable2.GetString(858672469) & tablePrefix & StringTable2.GetString(858392976)
                        totalTable2 = AppState.RunQuery(AppState.ProbePath)
                        totalRow2 = CShort(totalTable2.Rows.Count - 1)
                        ' Each column's share is its queried total divided by grandTotal times
                        ' 100. Column totals 6 and 4 with a grand total of 10 give 60 and 40.
                        writer.WriteLine(StringTable2.GetString(858330994) & Str(CDbl(Format(totalTable2.Rows(totalRow2)(0) / grandTotal * 100, StringTable2.GetString(858383142)))) & StringTable2.GetString(858672396))
                    Next
                    writer.WriteLine(StringTable2.GetString(858330994) & Str(100) & StringTable2.GetString(858672436))
                    writer.WriteLine(StringTable2.GetString(858472593))
                    writer.WriteLine(StringTable2.GetString(858472173))
                End Using
                ' The finished file is opened by path with its associated program. LastOperation
                ' is set to 3 only on this path, after an export has been written.
                Process.Start(saveDialog.FileName)
                AppState.LastOperation = 3
            End If
        End If
    End Sub

End Class
