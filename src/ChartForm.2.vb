' Scores every item counted into xDocsN against each variable from context tables, labels how
' clearly one variable wins, stores the result as a new table, and then resets the form to show
' it. Clicking Btn_Files_Select runs RunAnalysis, which reads tables through AppState.LoadTable,
' does all the arithmetic in local arrays, and writes back through AppState.WriteTable and
' AppState.ExecuteSql. ProbePath and ProbeLength are reused as scratch by every query and count.
' AppState.StatusValues(13) ends at 0 when the run stops and at 3 when it completes, after which
' ShowResults, LoadGrid and LoadAndReport refresh the display.
Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    Private WithEvents galleryItemsPanel As Nevron.UI.WinForm.Controls.NGalleryPanel
    Friend WithEvents galleryPicture As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Each time the window handle is created, the base styles are kept and &amp;H2000000
    ''' (WS_EX_COMPOSITED) is OR-ed in, so Windows paints the form and its children double-buffered,
    ''' bottom to top.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ExStyle = cp.ExStyle Or &H2000000
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' Runs in one pass on the UI thread; because each query or count overwrites ProbePath and
    ''' ProbeLength, every result is copied into a local before the next call.
    ''' </summary>
    Private Sub RunAnalysis() Handles Btn_Files_Select.Click
        Cursor.Current = Cursors.WaitCursor

        ProbePath = StringTable2.GetString(858376480)

        Dim xDT1 As DataTable = AppState.LoadTable(ProbePath)
        Dim xContextsN As Integer = xDT1.Rows.Count
        ' The first two columns of xDT1 are not variables, hence the minus 2, and variable xVar is
        ' read from column xVar + 1 below.
        Dim xVariablesN As Integer = xDT1.Columns.Count - 2

        Dim xCnd2 As String
        ' ------------------------------
        xCnd2 = StringTable2.GetString(858392175) & Trim(xVariablesN)
        ' ------------------------------

        ProbePath = StringTable2.GetString(858376601)
        ProbeLength = 0 : AppState.CountRows(ProbePath, ProbeLength)
        Dim xDocsN As Integer = ProbeLength

        ' These arrays are filled from index 1, so index 0 stays 0 and xSum(row, 0) reads as 0
        ' wherever xBest or xSecond was never set.
        Dim xFreq(xVariablesN) As Double
        Dim xSum(xDocsN, xVariablesN) As Double

        ProbePath = StringTable2.GetString(858376433) & xCnd2 & StringTable2.GetString(858376407) & xCnd2 & StringTable2.GetString(858376378) & xCnd2 & StringTable2.GetString(858376333) & xCnd2 & StringTable2.GetString(858377039) & xCnd2
        Dim xDT2 As DataTable = AppState.LoadTable(ProbePath)

        ' --- Extract expected frequencies
        For _rowIndex = 1 To xVariablesN
            ' xFreq(i) is column 1 of xDT2 row i-1 divided by the item count; for example, 20 over
            ' 100 items gives 0.2.
            xFreq(_rowIndex) = xDT2.Rows(_rowIndex - 1)(1) / xDocsN
        Next

        Dim xOcc(xContextsN, xVariablesN + 1) As Double

        ' --- Extract MATRIX per contexts
        For _rowIndex = 0 To xContextsN - 1
            For xVar = 1 To xVariablesN
                xOcc(_rowIndex, xVar + 1) = xDT1.Rows(_rowIndex)(xVar + 1)
            Next
        Next

        ' @@@@@@@@@@@@@
        ' Calculate relative frequencies for each context and variable
        For _rowIndex = 0 To xContextsN - 1
            ' Each context count is divided by the same column-1 total used for xFreq, so 5 out of
            ' a total of 20 becomes 0.25.
            For xVar = 1 To xVariablesN
                ' relative FREQUENCY for all contexts
                xOcc(_rowIndex, xVar + 1) /= xDT2.Rows(xVar - 1)(1)
            Next
        Next
        ' @@@@@@@@@@@@@
        ProbePath = StringTable2.GetString(858377008) : Dim xDT3 As DataTable = AppState.LoadTable(ProbePath)
        ' Each xDT3 row links an item (column 0, used directly as the xSum row, so 1 to xDocsN) to
        ' a context (column 1, a 1-based xOcc row, hence the minus 1).
        Dim xOccurrencies As Integer = xDT3.Rows.Count

        ' @@@@@@@@@@@@@
        For _rowIndex = 1 To xDocsN
            For i = 1 To xVariablesN
                ' Seeding with xFreq means an item with no xDT3 rows keeps the plain expected
                ' frequencies.
                xSum(_rowIndex, i) = xFreq(i) ' expected frequency for each category
            Next
        Next
        ' @@@@@@@@@@@@@

        ' @@@@@@@@@@@@
        ' MODIFY the extraction of OCCURRENCIES to include the expected frequencies
        For _rowIndex = 0 To xOccurrencies - 1
            ' Every linked context multiplies in its relative frequency, so 0.2 with contexts at
            ' 0.25 and 0.5 ends as 0.025.
            For i = 1 To xVariablesN
                ' extract the ROW of the context to be considered, according to the column 0 (context value) and column 1 (row of the matrix)
                xSum(xDT3.Rows(_rowIndex)(0), i) *= xOcc(xDT3.Rows(_rowIndex)(1) - 1, i + 1)
            Next
        Next
        ' @@@@@@@@@@@@


        ' @@@@@@@@@@@@
        ' -------------------------------
        Dim xBest(xDocsN), xSecond(xDocsN) As Integer
        Dim xRowTot(xDocsN) As Double
        Dim xCr(xDocsN) As String
        Dim xMax1, xMax2 As Double
        ' -------------------------------

        For _rowIndex = 1 To xDocsN
            ' Both maxima restart at 0 and use strict >, so the lowest index wins a tie and a row
            ' of all zeros leaves xBest at 0.
            xMax1 = 0 : xMax2 = 0
            For i = 1 To xVariablesN
                xRowTot(_rowIndex) += xSum(_rowIndex, i)
                ' ----------
                If xSum(_rowIndex, i) > xMax1 Then xMax1 = xSum(_rowIndex, i) : xBest(_rowIndex) = i
                ' ----------
            Next
            For i = 1 To xVariablesN
                ' The best index is skipped; if every other score is 0, xSecond stays 0.
                If i <> xBest(_rowIndex) And xSum(_rowIndex, i) > xMax2 Then xMax2 = xSum(_rowIndex, i) : xSecond(_rowIndex) = i
            Next
        Next
        ' ================================
        ProbePath = StringTable2.GetString(858376944) & Trim(Str(AppState.ClusterCount)) & StringTable2.GetString(858376916)

        Dim xDT4 As DataTable = AppState.LoadTable(ProbePath)

        Dim xThresh As Single = 1 / 2
        For _rowIndex = 1 To xDocsN
            ' A non-positive total becomes 0.0001, so the share divisions here and in the output
            ' table never divide by zero.
            If xRowTot(_rowIndex) > 0 Then xRowTot(_rowIndex) = xRowTot(_rowIndex) Else xRowTot(_rowIndex) = 1 / 10000
            ' An item is labelled split when its best variable differs from column 0 of the
            ' matching xDT4 row, or when best share minus second share is under 0.5. For example,
            ' shares 0.7 and 0.15 give 0.55, so the item keeps the other label only if xDT4
            ' agrees. Or does not short-circuit, so both sides are evaluated.
            If xBest(_rowIndex) <> xDT4.Rows(_rowIndex - 1)(0) Or xSum(_rowIndex, xBest(_rowIndex)) / xRowTot(_rowIndex) - xSum(_rowIndex, xSecond(_rowIndex)) / xRowTot(_rowIndex) < xThresh Then
                xCr(_rowIndex) = StringTable2.GetString(858395886) ' split
            Else
                xCr(_rowIndex) = StringTable2.GetString(858391784)
            End If
        Next
        ' ================================
        ' ====================
        Dim xCnd As String = StringTable2.GetString(858425307) : AppState.DropTable(xCnd)
        ' ====================

        ' @@@@@@@@@@@@@@@@@@@@@@
        Dim last As Integer = AppState.ClusterCount
        ' One piece is appended per variable 1 to ClusterCount, and the last uses a different
        ' closing string; with ClusterCount 1 the loop is skipped.
        Dim xSQL As String = StringTable2.GetString(858377538)
        For i = 1 To last - 1
            xSQL &= StringTable2.GetString(858392488) & Trim(Str(i)) & StringTable2.GetString(858481863)
        Next
        xSQL &= StringTable2.GetString(858392488) & Trim(Str(last)) & StringTable2.GetString(858481879)
        AppState.ExecuteSql(xSQL)

        ' ===========================
        ' CREATE A NEW TABLE (docsN rows)
        Dim xDTo As New DataTable
        xDTo.Columns.Add(StringTable2.GetString(858481830))
        xDTo.Columns.Add(StringTable2.GetString(858377492))
        xDTo.Columns.Add(StringTable2.GetString(858481840)) ' Best
        xDTo.Columns.Add(StringTable2.GetString(858377698)) ' Split
        For i = 1 To last - 1 : xDTo.Columns.Add(StringTable2.GetString(858392488) & Trim(Str(i)) & StringTable2.GetString(858416017)) : Next
        xDTo.Columns.Add(StringTable2.GetString(858392488) & Trim(Str(last)) & StringTable2.GetString(858416017))

        For _rowIndex = 1 To xDocsN
            Dim newRow As DataRow = xDTo.NewRow
            ' Each row holds the item number, the constant 3, the best index, the label and one
            ' share per variable.
            newRow(StringTable2.GetString(858481830)) = Val(CStr(_rowIndex)) : newRow(StringTable2.GetString(858377492)) = 3
            newRow(StringTable2.GetString(858481840)) = xBest(_rowIndex) : newRow(StringTable2.GetString(858377698)) = xCr(_rowIndex)
            For i = 1 To last - 1
                newRow(StringTable2.GetString(858392488) & Trim(Str(i)) & StringTable2.GetString(858416017)) = xSum(_rowIndex, i) / xRowTot(_rowIndex)
            Next
            ' Shares are read from xSum up to index ClusterCount, so this relies on ClusterCount
            ' not exceeding xVariablesN.
            newRow(StringTable2.GetString(858392488) & Trim(Str(last)) & StringTable2.GetString(858416017)) = xSum(_rowIndex, last) / xRowTot(_rowIndex)
            xDTo.Rows.Add(newRow)
        Next
        ' ===========================
        ' ====================
        ' add the new table to the database
        Dim xTName2 As String = StringTable2.GetString(858425307) : AppState.WriteTable(xDTo, xTName2)
        ' ====================

        ' =================================
        ProbePath = StringTable2.GetString(858377710) & Trim(Str(AppState.ClusterCount)) & StringTable2.GetString(858377639) : AppState.ExecuteSql(ProbePath)
        ProbePath = StringTable2.GetString(858377285)
        Dim xDTst As DataTable = AppState.LoadTable(ProbePath)
        ' Only xDocsText survives from xDTst, because xDocs is overwritten by the row count two
        ' lines below.
        Dim xDocs As Integer = xDTst.Rows(0)(0)
        Dim xDocsText As Object = xDTst.Rows(0)(1)

        ProbePath = StringTable2.GetString(858377461) : ProbeLength = 0 : AppState.ReadRowCount(ProbePath, ProbeLength)
        xDocs = ProbeLength
        ' ==================================
        FormHost.Forms.WaitForm.Close()
        ' The wait form closes and the grid reloads before any message box is shown.
        LoadGrid()

        Cursor.Current = Cursors.Default
        ProbePath = StringTable2.GetString(858377380) : ProbeLength = 0 : AppState.CountRows(ProbePath, ProbeLength)
        ' Equal counts end the run with a message and StatusValues(13) at 0.
        If xDocs = xDocsText Then
            MsgBox(Messages(1372)) : AppState.StatusValues(13) = 0
        Else
            '
            ProbePath = StringTable2.GetString(858378013) : ProbeLength = 0 : AppState.CountRows(ProbePath, ProbeLength)
            ' A count mismatch stops the run, and AppState.StatusValues(13) is reset to 0 as on every
            ' early exit.
            If ProbeLength <> AppState.ClusterCount Then MsgBox(StringTable2.GetString(858378184) & CDbl(Str(AppState.ClusterCount)) & StringTable2.GetString(858378152)) : AppState.StatusValues(13) = 0 : Exit Sub

            Dim xMode As String = Messages(1587)
            ' The prompt shows the difference, the total and their ratio, with one substring of
            ' the formatted ratio swapped by Replace. For example, xDocs 200 and xDocsText 150
            ' give 50 and 0.25.
            Dim msg As Short = MsgBox(Str(xDocs - xDocsText) & StringTable2.GetString(858378138) & Str(xDocs) & StringTable2.GetString(858410043) & Replace(Format((xDocs - xDocsText) / xDocs, StringTable2.GetString(858377827)), StringTable2.GetString(858393101), StringTable2.GetString(858393109)) & StringTable2.GetString(858377839) & LCase(Messages(1360)) & StringTable2.GetString(858397869) & Messages(1373) & StringTable2.GetString(858402043) & xMode & StringTable2.GetString(858431201) & Str(xDocsText) & StringTable2.GetString(858402043) & Messages(920) & StringTable2.GetString(858402043) & Messages(1371), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
            '
            If msg = MsgBoxResult.No Then AppState.StatusValues(13) = 0 : Exit Sub

            ' =================================
            xCnd = StringTable2.GetString(858377844) : AppState.DropTable(xCnd)
            ' Only the confirmed path sets StatusValues(13) to 3 before ShowResults.
            AppState.StatusValues(13) = 3
            ShowResults()
            '
            GetFirstButton.Enabled = False
            MainGraph.Visible = False
            GetChartControl.Visible = False
            GraphControl.Visible = False
            GraphMenu.Visible = False
            ' AppState.ComboReady stays False while the list and the radio buttons are reset, and becomes True
            ' only after the first radio button is checked.
            AppState.ComboReady = False
            ' Four entries are always added; a fifth depends on _isLocked and a count of at most
            ' 3000.
            CB_UPDATER_Situation.Items.Clear()
            CB_UPDATER_Situation.Items.Add(Messages(266))
            CB_UPDATER_Situation.Items.Add(Messages(1223))
            CB_UPDATER_Situation.Items.Add(Messages(672))
            CB_UPDATER_Situation.Items.Add(Messages(1248))

            xCnd = StringTable2.GetString(858377806) : AppState.DropTable(xCnd)
            If _isLocked = False Then
                ProbePath = StringTable2.GetString(858506473) : ProbeLength = 0 : AppState.ReadRowCount(ProbePath, ProbeLength)
                Dim xRunningN As Integer = ProbeLength
                ' When the form is unlocked, the extra entry also needs AppState.ekz(1) to differ
                ' from a stored string.
                If xRunningN <= 3000 And AppState.ekz(1) <> StringTable2.GetString(858377767) Then CB_UPDATER_Situation.Items.Add(Messages(308))
            Else
                ProbePath = StringTable2.GetString(858377782) : ProbeCount = 0 : AppState.CountRows(ProbePath, ProbeCount)
                '
                If ProbeCount <= 3000 Then CB_UPDATER_Situation.Items.Add(Messages(1360))
            End If

            CB_UPDATER_Situation.Text = Messages(266)
            '
            GetSecondRadioButton.ForeColor = Color.White : GetFirstRadioButton.ForeColor = Color.Yellow
            '
            GetFirstRadioButton.Checked = True : AppState.ComboReady = True
            ' LoadAndReport runs only after the combo is filled, the first radio button is checked
            ' and ComboReady is True.
            LoadAndReport()
        End If

        ' Also reached after the equal-count message, which does not exit early.
        Cursor.Current = Cursors.Default

    End Sub


End Class
