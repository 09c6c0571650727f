' Builds a text report from the item grid, loads a generated table into the grid view, and
' classifies values into seven intervals by standard score. A click on BrowseButton runs
' ExportReport, which decides from MatchCount and the MainForm2 dialog (through AppState.ReadMode)
' whether to stop, open a fixed file, or write a new report. The report has three tables, each one
' row per label: raw values with row totals, row proportions, and class codes from
' ReportBuilder.StandardizeAndClassify. ApplySettings shows the same dialog and then goes to
' DataImportModule.ExportReport2 or LoadGrid, depending on AppState.TableLoaded, which LoadGrid
' sets. ExportReport and LoadGrid both use the form field _rowIndex as a loop counter.
Imports System.IO
Imports Microsoft.Win32

Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form


#Region " Print table "

    ''' <summary>
    ''' Takes one of three paths. If half of MatchCount, truncated, is below 20, ReadMode is forced
    ''' to 1 and the fixed file opens with no dialog: MatchCount 39 gives Int(19.5) = 19. At 40 or
    ''' more the dialog decides. After the dialog, ReadMode 3 stops, ReadMode 1 opens the fixed
    ''' file, and any other value goes on to write a new report.
    ''' </summary>
    Private Sub ExportReport(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        Dim where_to As String
        Dim manage_file As SaveFileDialog
        Dim fileToOpen, reportPath As String
        Dim openError As Exception
        Dim result As Object
        Dim valueCount As Integer
        Dim col As Integer
        Dim intervalCount As Short
        Dim upperBounds(), lowerBounds() As Double
        Dim meanValue As Double
        Dim rowTotals() As Integer
        Dim rowTotal As Integer
        Dim scores(,) As Double

        '----------------------------------------------------------------------------

        If (Int(MatchCount / 2)) >= 20 Then ' If so, ask what to do with data set

            ' The dialog texts depend on UnitIndex. For a value outside 1 to 4, the four labels
            ' and the first two options keep whatever text MainForm2 already held.
            My.Forms.MainForm2.Text = AppState.Messages(1053)
            Select Case AppState.UnitIndex
                Case 1
                    My.Forms.MainForm2.HeaderLabel.Text = StringTable2.ReturnMessage(858717450)
                    My.Forms.MainForm2.MessageLabel.Text = StringTable2.ReturnMessage(858717667)
                    My.Forms.MainForm2.InfoLabel.Text = StringTable2.ReturnMessage(858717643)
                    My.Forms.MainForm2.FirstOption.Text = StringTable2.ReturnMessage(858717625)
                    My.Forms.MainForm2.SecondOption.Text = StringTable2.ReturnMessage(858717583)
                Case 2
                    My.Forms.MainForm2.HeaderLabel.Text = StringTable2.ReturnMessage(858717599)
                    My.Forms.MainForm2.MessageLabel.Text = StringTable2.ReturnMessage(858717307)
                    My.Forms.MainForm2.InfoLabel.Text = StringTable2.ReturnMessage(858717218)
                    My.Forms.MainForm2.FirstOption.Text = StringTable2.ReturnMessage(858717206)
                    My.Forms.MainForm2.SecondOption.Text = StringTable2.ReturnMessage(858717413)
                Case 3
                    My.Forms.MainForm2.HeaderLabel.Text = StringTable2.ReturnMessage(858717434)
                    My.Forms.MainForm2.MessageLabel.Text = UCase(StringTable2.ReturnMessage(858717400))
                    My.Forms.MainForm2.InfoLabel.Text = UCase(StringTable2.ReturnMessage(858717324))
                    My.Forms.MainForm2.FirstOption.Text = StringTable2.ReturnMessage(858718023)
                    My.Forms.MainForm2.SecondOption.Text = StringTable2.ReturnMessage(858718040)
                Case 4
                    My.Forms.MainForm2.HeaderLabel.Text = StringTable2.ReturnMessage(858717995)
                    My.Forms.MainForm2.MessageLabel.Text = StringTable2.ReturnMessage(858717960)
                    My.Forms.MainForm2.InfoLabel.Text = UCase(StringTable2.ReturnMessage(858718199))
                    My.Forms.MainForm2.FirstOption.Text = StringTable2.ReturnMessage(858718121)
                    My.Forms.MainForm2.SecondOption.Text = StringTable2.ReturnMessage(858718141)
            End Select

            ' ThirdOption's text and all six controls' visibility are set whatever the UnitIndex,
            ' so every branch shows the same three choices.
            My.Forms.MainForm2.ThirdOption.Text = AppState.Messages(1255)
            My.Forms.MainForm2.HeaderLabel.Visible = True
            My.Forms.MainForm2.InfoLabel.Visible = True
            My.Forms.MainForm2.MessageLabel.Visible = True
            My.Forms.MainForm2.SecondOption.Visible = True
            My.Forms.MainForm2.FirstOption.Visible = True
            My.Forms.MainForm2.ThirdOption.Visible = True

            ' ShowDialog blocks until MainForm2 closes. The only thing read back from the dialog
            ' is AppState.ReadMode.
            My.Forms.MainForm2.ShowDialog()

            ' A ReadMode of 3 after the dialog ends the export with nothing opened or written, and is
            ' reset to 0 as in ApplySettings.
            If AppState.ReadMode = 3 Then
                AppState.ReadMode = 0
                ' Close is called after the modal dialog has returned, before leaving without
                ' opening or writing anything.
                My.Forms.MainForm2.Close()
                Exit Sub
            End If

        Else

            ' Too few matches skips the dialog entirely and selects the open-the-fixed-file path
            ' below.
            AppState.ReadMode = 1

        End If

        '----------------------------------------------------------------------------

        If AppState.ReadMode = 1 Then

            ' The wait cursor covers only the Process.Start call and is reset before leaving.
            Cursor.Current = Cursors.WaitCursor
            Try
                ' The file opened here is fixed under WorkFolder. Any failure to start it is
                ' only reported in a message box.
                fileToOpen = AppState.WorkFolder & StringTable2.ReturnMessage(858710314)
                Process.Start(fileToOpen)
            Catch openError
                MsgBox(StringTable2.ReturnMessage(858296046))
            End Try
            Cursor.Current = Cursors.Default
            ' Leaving here means mode 1 never reaches the save dialog or writes a report.
            Exit Sub

        End If

        '----
        Cursor.Current = Cursors.WaitCursor
        '----

        where_to = AppState.WorkFolder & StringTable2.ReturnMessage(858718093)
        ' The save dialog is pre-filled with a name under WorkFolder and starts browsing in
        ' DefaultExportFolder.
        manage_file = New SaveFileDialog
        manage_file.FileName = where_to
        manage_file.Filter = StringTable2.ReturnMessage(858468505)
        manage_file.Title = StringTable2.ReturnMessage(858469232)
        manage_file.InitialDirectory = AppState.DefaultExportFolder

        ' Or evaluates both tests. Cancelling, or confirming an empty name, leaves before any file
        ' is touched.
        If manage_file.ShowDialog <> DialogResult.OK Or manage_file.FileName = String.Empty Then
            Exit Sub
        Else
            Cursor.Current = Cursors.WaitCursor
        End If

        '----------------------------------------------------------------------------

        AppState.ers(manage_file.FileName)
        ' The Using block closes and flushes the writer before Process.Start opens the same path
        ' further down.
        Using using_Writer As New StreamWriter(manage_file.FileName, True)

            ' ers has removed an existing file, so the appending writer starts it anew.
            using_Writer.WriteLine(StringTable2.ReturnMessage(858472292))
            using_Writer.WriteLine(StringTable2.ReturnMessage(858717822))
            using_Writer.WriteLine(StringTable2.ReturnMessage(858717741) & LegendCombo.Text & (StringTable2.ReturnMessage(858395654)))
            using_Writer.WriteLine(StringTable2.ReturnMessage(858472173))
            ' Str puts a leading space before non-negative numbers, so Str(1) appends " 1" and
            ' SelectionState is written the same way.
            using_Writer.WriteLine(StringTable2.ReturnMessage(858717724) & Str(1) & StringTable2.ReturnMessage(858717901) & Str(SelectionState) & StringTable2.ReturnMessage(858395654))
            using_Writer.WriteLine(StringTable2.ReturnMessage(858472173))
            using_Writer.WriteLine(StringTable2.ReturnMessage(858717912))
            using_Writer.WriteLine(StringTable2.ReturnMessage(858479573))
            using_Writer.WriteLine(StringTable2.ReturnMessage(858714445))
            using_Writer.WriteLine(StringTable2.ReturnMessage(858472173))
            using_Writer.WriteLine(StringTable2.ReturnMessage(858714372))
            using_Writer.WriteLine(StringTable2.ReturnMessage(858472173))
            using_Writer.WriteLine(StringTable2.ReturnMessage(858714620))
            using_Writer.WriteLine(StringTable2.ReturnMessage(858479573))

            using_Writer.WriteLine(StringTable2.ReturnMessage(858476168))
            using_Writer.WriteLine(StringTable2.ReturnMessage(858510537))
            using_Writer.WriteLine(StringTable2.ReturnMessage(858714496))
            ' Header row with one cell per label. Labels and DataGrid are read from index 1 to
            ' ItemCount, so index 0 is never written.
            For _rowIndex = 1 To AppState.ItemCount
                using_Writer.WriteLine(StringTable2.ReturnMessage(858714508) & Labels(_rowIndex) & StringTable2.ReturnMessage(858714523))
            Next
            using_Writer.WriteLine(StringTable2.ReturnMessage(858714212))
            using_Writer.WriteLine(StringTable2.ReturnMessage(858714233))

            '----

            ReDim rowTotals(AppState.ItemCount)
            ' Starting at -9999, the scan below leaves MaxValue at the largest grid entry,
            ' provided any entry exceeds -9999.
            MaxValue = -9999
            ' First table: each row's values are followed by their sum. For a row 2, 3, 5, the
            ' total cell is 10, which is also kept in rowTotals for the proportion table.
            For _rowIndex = 1 To AppState.ItemCount
                using_Writer.WriteLine(StringTable2.ReturnMessage(858714508) & Labels(_rowIndex) & StringTable2.ReturnMessage(858714523))
                rowTotal = 0
                For col = 1 To AppState.ItemCount
                    using_Writer.WriteLine(StringTable2.ReturnMessage(858330994) & Str(DataGrid(_rowIndex, col)) & StringTable2.ReturnMessage(858472557))
                    DataGrid(_rowIndex, col) = DataGrid(_rowIndex, col)
                    rowTotal = rowTotal + DataGrid(_rowIndex, col)
                    If DataGrid(_rowIndex, col) > MaxValue Then MaxValue = DataGrid(_rowIndex, col)
                Next
                using_Writer.WriteLine(StringTable2.ReturnMessage(858330994) & Str(rowTotal) & StringTable2.ReturnMessage(858472557))
                using_Writer.WriteLine(StringTable2.ReturnMessage(858714233))
                ' rowTotals is sized 0 to ItemCount and filled at 1 to ItemCount, matching the row
                ' loop of the next table.
                rowTotals(_rowIndex) = rowTotal
            Next
            using_Writer.WriteLine(StringTable2.ReturnMessage(858472593))

            '----

            using_Writer.WriteLine(StringTable2.ReturnMessage(858472173))
            using_Writer.WriteLine(StringTable2.ReturnMessage(858714181))
            using_Writer.WriteLine(StringTable2.ReturnMessage(858472173))

            using_Writer.WriteLine(StringTable2.ReturnMessage(858476168))
            using_Writer.WriteLine(StringTable2.ReturnMessage(858510537))
            using_Writer.WriteLine(StringTable2.ReturnMessage(858714496))
            For _rowIndex = 1 To AppState.ItemCount
                using_Writer.WriteLine(StringTable2.ReturnMessage(858714508) & Labels(_rowIndex) & StringTable2.ReturnMessage(858714523))
            Next
            using_Writer.WriteLine(StringTable2.ReturnMessage(858714212))
            using_Writer.WriteLine(StringTable2.ReturnMessage(858714233))

            ' Second table: each cell is divided by its row total and rounded through Format with
            ' a fixed pattern. CDbl turns it back into a number so Str prints the rounded value.
            ' Row 2, 3, 5 with total 10 gives 0.2, 0.3, 0.5.
            For _rowIndex = 1 To AppState.ItemCount

                using_Writer.WriteLine(StringTable2.ReturnMessage(858477703))
                using_Writer.WriteLine(StringTable2.ReturnMessage(858714508) & Labels(_rowIndex) & StringTable2.ReturnMessage(858714523))

                For col = 1 To AppState.ItemCount
                    ' A total of zero or below would make the division meaningless, so the raw
                    ' value is written instead of a proportion.
                    If rowTotals(_rowIndex) > 0 Then
                        using_Writer.WriteLine(StringTable2.ReturnMessage(858330994) & Str(CDbl(Format(DataGrid(_rowIndex, col) / rowTotals(_rowIndex), StringTable2.ReturnMessage(858393336)))) & StringTable2.ReturnMessage(858472557))
                    Else
                        using_Writer.WriteLine(StringTable2.ReturnMessage(858330994) & Str(CDbl(Format(DataGrid(_rowIndex, col), StringTable2.ReturnMessage(858393336)))) & StringTable2.ReturnMessage(858472557))
                    End If
                Next
                ' The last cell is always written as 1, whatever the rounded proportions sum to,
                ' and also for rows whose total was not positive.
                using_Writer.WriteLine(StringTable2.ReturnMessage(858330994) & Str(1) & StringTable2.ReturnMessage(858472557))
                using_Writer.WriteLine(StringTable2.ReturnMessage(858714233))

            Next
            using_Writer.WriteLine(StringTable2.ReturnMessage(858472593))

            '----

            meanValue = 0
            ReDim scores(AppState.ItemCount, AppState.ItemCount)
            ' Seven intervals match the seven class codes written in the third table. The bound
            ' arrays are sized 0 to 7 so that indices 1 to 7 exist.
            intervalCount = 7

            ReDim upperBounds(intervalCount)
            ReDim lowerBounds(intervalCount)

            ' A cell whose class stays 0, or goes outside 1 to 7, makes the loop below write
            ' nothing for that cell, so its row comes out shorter.
            Dim classes(AppState.ItemCount, AppState.ItemCount) As Int16

            using_Writer.WriteLine(StringTable2.ReturnMessage(858472173))

            using_Writer.WriteLine(StringTable2.ReturnMessage(858714168))

            ' The call takes its arrays by reference and fills scores, the bounds, meanValue and
            ' classes. Only classes is read afterwards.
            result = ReportBuilder.StandardizeAndClassify(DataGrid, valueCount, scores, intervalCount, upperBounds, lowerBounds, classes, meanValue)

            using_Writer.WriteLine(StringTable2.ReturnMessage(858476168))
            using_Writer.WriteLine(StringTable2.ReturnMessage(858510537))
            using_Writer.WriteLine(StringTable2.ReturnMessage(858714496))
            For _rowIndex = 1 To AppState.ItemCount
                using_Writer.WriteLine(StringTable2.ReturnMessage(858714508) & Labels(_rowIndex) & StringTable2.ReturnMessage(858714523))
            Next
            using_Writer.WriteLine(StringTable2.ReturnMessage(858714233))

            ' Third table: each cell becomes one of seven fixed strings chosen by its class code,
            ' from 1 to 7.
            For _rowIndex = 1 To AppState.ItemCount
                using_Writer.WriteLine(StringTable2.ReturnMessage(858714508) & Labels(_rowIndex) & StringTable2.ReturnMessage(858714523))
                rowTotal = 0
                For col = 1 To AppState.ItemCount

                    If classes(_rowIndex, col) = 1 Then using_Writer.WriteLine(StringTable2.ReturnMessage(858714122))
                    If classes(_rowIndex, col) = 2 Then using_Writer.WriteLine(StringTable2.ReturnMessage(858714319))
                    If classes(_rowIndex, col) = 3 Then using_Writer.WriteLine(StringTable2.ReturnMessage(858714256))
                    If classes(_rowIndex, col) = 4 Then using_Writer.WriteLine(StringTable2.ReturnMessage(858714965))
                    If classes(_rowIndex, col) = 5 Then using_Writer.WriteLine(StringTable2.ReturnMessage(858714910))
                    If classes(_rowIndex, col) = 6 Then using_Writer.WriteLine(StringTable2.ReturnMessage(858715043))
                    If classes(_rowIndex, col) = 7 Then using_Writer.WriteLine(StringTable2.ReturnMessage(858714724))
                Next
                using_Writer.WriteLine(StringTable2.ReturnMessage(858714233))
            Next
            using_Writer.WriteLine(StringTable2.ReturnMessage(858472593))

            '----

            using_Writer.WriteLine(StringTable2.ReturnMessage(858472173))
            ' This block is made only of fixed lines and contains no grid data. It is written only
            ' when there are at least three items.
            If AppState.ItemCount >= 3 Then
                using_Writer.WriteLine(StringTable2.ReturnMessage(858472173))
                using_Writer.WriteLine(StringTable2.ReturnMessage(858714670))
                using_Writer.WriteLine(StringTable2.ReturnMessage(858714640))
                using_Writer.WriteLine(StringTable2.ReturnMessage(858714640))
                using_Writer.WriteLine(StringTable2.ReturnMessage(858714863))
                using_Writer.WriteLine(StringTable2.ReturnMessage(858714863))
                using_Writer.WriteLine(StringTable2.ReturnMessage(858714863))
                using_Writer.WriteLine(StringTable2.ReturnMessage(858714863))
                using_Writer.WriteLine(StringTable2.ReturnMessage(858714863))
                using_Writer.WriteLine(StringTable2.ReturnMessage(858714863))
                using_Writer.WriteLine(StringTable2.ReturnMessage(858714863))
                using_Writer.WriteLine(StringTable2.ReturnMessage(858714827))
                using_Writer.WriteLine(StringTable2.ReturnMessage(858714795))
                using_Writer.WriteLine(StringTable2.ReturnMessage(858715501))
                using_Writer.WriteLine(StringTable2.ReturnMessage(858715447))
                using_Writer.WriteLine(StringTable2.ReturnMessage(858715641))
                using_Writer.WriteLine(StringTable2.ReturnMessage(858715523))
                using_Writer.WriteLine(StringTable2.ReturnMessage(858715205))
                using_Writer.WriteLine(StringTable2.ReturnMessage(858715151))
                using_Writer.WriteLine(StringTable2.ReturnMessage(858715350))

                using_Writer.WriteLine(StringTable2.ReturnMessage(858714233))
                using_Writer.WriteLine(StringTable2.ReturnMessage(858472173))
                using_Writer.WriteLine(StringTable2.ReturnMessage(858472593))
            End If
            '----
            using_Writer.WriteLine(StringTable2.ReturnMessage(858472173))
            using_Writer.WriteLine(StringTable2.ReturnMessage(858472173))
            ' Closing line of the report, written just before the Using block closes the file.
            using_Writer.WriteLine(StringTable2.ReturnMessage(858473312))

        End Using
        Cursor.Current = Cursors.WaitCursor

        Try
            reportPath = manage_file.FileName
            ' Process.Start opens the finished report with whatever the shell associates with its
            ' extension. A failure only shows a message box.
            Process.Start(reportPath)
        Catch [error] As Exception
            MsgBox(StringTable2.ReturnMessage(858296046))
        End Try

        Cursor.Current = Cursors.Default

    End Sub


    ''' <summary>
    ''' Standardizes values(2 to count) against the supplied mean, which is not computed here. The
    ''' sum of squared deviations is divided by count and square-rooted, and each value becomes
    ''' (value - mean) / stdDev. If stdDev is 0, Double division gives NaN or Infinity, no
    ''' comparison below succeeds, and classes stays unchanged. When count is below 2 the loops do
    ''' not run.
    ''' </summary>
    Public Function ClassifyValues(ByRef values() As Double, ByRef count As Double, ByRef scores() As Double, ByRef intervalCount As Int16,
                          ByRef upperBounds() As Double, ByRef lowerBounds() As Double, ByRef classes() As Integer, ByRef mean As Double) As Object

        Dim index As Integer
        Dim stdDev As Double = 0
        Dim maxScore, minScore, z_Max, stepSize As Double

        For index = 2 To count ' Sum of squared deviations
            stdDev = stdDev + (values(index) - mean) ^ 2
        Next
        stdDev = stdDev / count
        stdDev = Math.Sqrt(stdDev)
        For index = 2 To count ' Find Standard score
            scores(index) = (values(index) - mean) / stdDev
        Next

        '---- Max and Min

        maxScore = -999999
        minScore = 999999
        For index = 2 To count
            If scores(index) > maxScore Then
                maxScore = scores(index)
            End If
            If scores(index) < minScore Then
                minScore = scores(index)
            End If
        Next index

        ' ----- Range of the scores

        z_Max = System.Math.Abs(minScore) + System.Math.Abs(maxScore)

        '---- Width of each interval

        stepSize = z_Max / intervalCount

        ' Intervals are built by repeated addition of stepSize: -1.4 to -0.9, -0.9 to -0.4, and so
        ' on up to 1.6. Each upper bound equals the next lower bound.
        lowerBounds(1) = minScore
        upperBounds(1) = minScore + stepSize
        lowerBounds(2) = lowerBounds(1) + stepSize
        upperBounds(2) = upperBounds(1) + stepSize
        lowerBounds(3) = lowerBounds(2) + stepSize
        upperBounds(3) = upperBounds(2) + stepSize
        lowerBounds(4) = lowerBounds(3) + stepSize
        upperBounds(4) = upperBounds(3) + stepSize
        lowerBounds(5) = lowerBounds(4) + stepSize
        upperBounds(5) = upperBounds(4) + stepSize
        lowerBounds(6) = lowerBounds(5) + stepSize
        upperBounds(6) = upperBounds(5) + stepSize
        lowerBounds(7) = lowerBounds(6) + stepSize
        ' The top bound is set to maxScore itself rather than to a sum, so rounding in the
        ' additions cannot push the largest score outside class 7.
        upperBounds(7) = maxScore

        ' Tests run from class 7 down to 1 and later matches overwrite earlier ones, so a score
        ' lying exactly on a shared bound gets the lower class. A score of -0.9 gets class 1, not
        ' 2.
        For index = 2 To count
            If scores(index) <= maxScore And scores(index) >= lowerBounds(7) Then classes(index) = 7
            If scores(index) <= upperBounds(6) And scores(index) >= lowerBounds(6) Then classes(index) = 6
            If scores(index) <= upperBounds(5) And scores(index) >= lowerBounds(5) Then classes(index) = 5
            If scores(index) <= upperBounds(4) And scores(index) >= lowerBounds(4) Then classes(index) = 4
            If scores(index) <= upperBounds(3) And scores(index) >= lowerBounds(3) Then classes(index) = 3
            If scores(index) <= upperBounds(2) And scores(index) >= lowerBounds(2) Then classes(index) = 2
            If scores(index) <= upperBounds(1) And scores(index) >= lowerBounds(1) Then classes(index) = 1
        Next index

    End Function

#End Region

#Region " DataTable managing, adding Total column and setting columnwidth "

    ''' <summary>
    ''' Marks the table as loaded before anything else, so ApplySettings routes its later calls
    ''' here. ExportReport2(2) runs before the table is read from ProbePath.
    ''' </summary>
    Private Sub LoadGrid()
        Dim table As DataTable
        Dim columnNumber As Integer
        Dim col As Integer

        AppState.TableLoaded = True
        '---
        DataImportModule.ExportReport2(2)
        '---
        AppState.ProbePath = StringTable2.ReturnMessage(858415783)
        table = AppState.LoadTable(AppState.ProbePath)
        '----
        columnNumber = 1
        ' Columns whose names start with a fixed five-character prefix are renamed with a running
        ' number in column order: 1, 2, 3, and so on.
        For Me._rowIndex = 0 To table.Columns.Count - 1
            If Microsoft.VisualBasic.Left(table.Columns(Me._rowIndex).ColumnName, 5) = StringTable2.ReturnMessage(858415767) Then
                table.Columns(Me._rowIndex).ColumnName = StringTable2.ReturnMessage(858715318) & Str(columnNumber)
                columnNumber += 1
            End If
        Next

        '****
        GetGridView.DataSource = Nothing
        ' The DataGridView is unbound before Rows.Clear because clearing the rows of a data-bound
        ' grid throws InvalidOperationException.
        GetGridView.Rows.Clear()
        '****
        GetGridView.DataSource = table

        '----
        For Me._rowIndex = 0 To GetGridView.Columns.Count - 1
            ' Columns alternate. Odd indices 1, 3, 5 are numeric: formatted, grey, right-aligned
            ' and 70 wide. Even indices are 180 wide, with a background that depends on
            ' DarkModeEnabled.
            If IsOdd(Me._rowIndex) = True Then  ' these are the numeric columns
                GetGridView.Columns(Me._rowIndex).DefaultCellStyle.Format = StringTable2.ReturnMessage(858392567)
                GetGridView.Columns(Me._rowIndex).DefaultCellStyle.BackColor = Color.LightGray
                GetGridView.Columns(Me._rowIndex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                GetGridView.Columns(Me._rowIndex).Width = 70
            Else
                If AppState.DarkModeEnabled = True Then
                    GetGridView.Columns(Me._rowIndex).DefaultCellStyle.BackColor = Color.White
                Else
                    GetGridView.Columns(Me._rowIndex).DefaultCellStyle.BackColor = Color.LightYellow
                End If
                GetGridView.Columns(Me._rowIndex).Width = 180
            End If
        Next

        '----
        For Me._rowIndex = 0 To GetGridView.RowCount - 1
            For col = 0 To GetGridView.Columns.Count - 1
                If IsOdd(col) = True Then  '=== Gray out zero values in the numeric columns
                    ' Value is an Object compared late-bound with 0. A zero cell gets the same
                    ' fore- and background colour, so it shows as an empty grey box.
                    If GetGridView.Rows(Me._rowIndex).Cells(col).Value = System.Convert.ToDouble(0) Then
                        GetGridView.Rows(Me._rowIndex).Cells(col).Style = New DataGridViewCellStyle() With {.ForeColor = Color.LightGray, .BackColor = Color.LightGray}
                    End If
                End If
            Next
        Next

        '----
        For Each column As DataGridViewColumn In GetGridView.Columns
            ' Sorting is switched off on every column, so the rows keep the order in which the
            ' table supplied them.
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        GetGridView.Refresh()

        '----
        RefreshTimer.Enabled = False
        ' While the grid is shown, the colour, font, defaults, undo and apply buttons are
        ' disabled, and the timer stops. Only GetFirstButton stays usable among these.
        ResetColorButton.Enabled = False
        ColorButton.Enabled = False
        FontButton.Enabled = False
        ResetColorButton.Enabled = False
        DefaultsButton.Enabled = False
        UndoButton.Enabled = False
        ApplyButton.Enabled = False
        GetFirstButton.Enabled = True
        '----
        GetGridView.Visible = True
        ' The grid replaces the graph, its menu and the text box, which are all hidden.
        GraphControl.Visible = False
        MainGraph.Visible = False
        GraphMenu.Visible = False
        GetRichTextBox.Visible = False
        '----
        RotateButton.Enabled = True ' Set focus for the keyboard
        ' Focus has no effect on a disabled control, so the button is enabled first.
        RotateButton.Focus()

    End Sub

    ''' <summary>
    ''' Shows MainForm2, then acts on ReadMode. A value of 3 resets it, records a registry value and
    ''' stops. Any other value builds ReportTitle from the upper-cased ProfileName, adding ekz(3)
    ''' only when ekz(1) is not empty, and then refreshes the table.
    ''' </summary>
    Private Sub ApplySettings(ByVal sender As System.Object, ByVal e As System.EventArgs)

        My.Forms.MainForm2.Text = StringTable2.ReturnMessage(858497594)

        My.Forms.MainForm2.ShowDialog()

        If AppState.ReadMode = 3 Then
            AppState.ReadMode = 0
            ' Registry.SetValue creates the key if it is missing. The stored string is Str(1),
            ' which is " 1" with a leading space.
            My.Computer.Registry.SetValue(StringTable2.ReturnMessage(858265822), StringTable2.ReturnMessage(858383132), Str(1), RegistryValueKind.String)
            Exit Sub
        Else
            '----
            AppState.ekz(1) = AppState.ekz(1)
            '----
            If AppState.ekz(1) = String.Empty Then
                AppState.ReportTitle = StringTable2.ReturnMessage(858457331) & UCase(AppState.ProfileName) & StringTable2.ReturnMessage(858715266)
            Else
                AppState.ReportTitle = StringTable2.ReturnMessage(858457331) & UCase(AppState.ProfileName) & StringTable2.ReturnMessage(858392945) & AppState.ekz(3) & StringTable2.ReturnMessage(858715266)
            End If

            Dim tableKind As Integer = 2
            ' Both branches reach ExportReport2(2): directly before the first load, or through
            ' LoadGrid, which also reloads and formats the grid.
            If AppState.TableLoaded = False Then DataImportModule.ExportReport2(tableKind) Else LoadGrid()
        End If
    End Sub

    Public Shared Function IsOdd(ByVal value As Integer) As Boolean
        Dim result As Boolean

        ' VB's Mod keeps the sign of the dividend: -3 Mod 2 is -1, which is not 0, so -3 counts as
        ' odd. 4 Mod 2 is 0, so 4 returns False.
        result = Not (((value) Mod 2) = 0)
        Return result

    End Function

#End Region

End Class
