' Handles several form actions: exporting stored models and filters to a text report, running a
' selected entry through an input dialog, keeping the grid selection and chart in step, building a
' similarity table, and deciding what the cancel button does. The methods share state through
' fields on cv, mainly the ekz slots, StatusCode, ReadMode and RunMode. cv.ProbePath holds SQL
' text and cv.ProbeLength or cv.ResultCount receive scalar results. A status of 98 set by
' EditSelectedEntry is consumed by RefreshDisplay, and a status of 687 marks the form as closing.
' ComputeCorrelationTable must run before ExportReport in OnRefreshClick2.
Partial Friend NotInheritable Class MainForm10
    Inherits Form

#Region "USER'S MODELS AND FILTERS"
    ''' <summary>
    ''' Writes the report only when the models table exists. It writes a fixed header, then one
    ''' section per row of a query. Each section lists that row's non-null items, each with its
    ''' text, and words from a second query are wrapped in marker strings.
    ''' </summary>
    Private Sub ExportReport5()
        '
        ' exports filters and models
        '
        Dim i, q, intFilters As Int32
        Dim j As Int32
        Dim strWw, strZz As String

        Cursor.Current = Cursors.WaitCursor

        Dim intExists As Int16 = 0
        Dim strModels As String = StringTable2.GetString(858482952)
        ' intExists becomes 1 only when the table is present. Otherwise nothing is asked or
        ' written, and the method ends with the wait cursor still set.
        If cv.TableExists(strModels) Then intExists = 1

        If intExists = 1 Then
            Dim v As String = cv.ProfileName
            Dim w As String = v + StringTable2.GetString(858488408)
            Dim dlgSave As New SaveFileDialog With {.FileName = w,
                                                    .Filter = StringTable2.GetString(858468505),
                                                    .Title = StringTable2.GetString(858469232)}

            ' A cancelled dialog or an empty file name leaves before any table is dropped or any
            ' file is touched.
            If dlgSave.ShowDialog() <> DialogResult.OK Or dlgSave.FileName = String.Empty Then Exit Sub
            ' PrepareOutputFile runs before the writer opens. The writer appends (True), so any
            ' text still in the file stays ahead of the new report.
            Dim Z1z As String = dlgSave.FileName : cv.PrepareOutputFile(Z1z)

            Using objWriter As New System.IO.StreamWriter(dlgSave.FileName, True)
                Cursor.Current = Cursors.WaitCursor

                strModels = StringTable2.GetString(858488372)
                ' The scratch table is dropped and then recreated by the next statement, so the
                ' queries below read fresh contents.
                cv.DropTable(strModels)

                cv.ProbePath = StringTable2.GetString(858488334) : cv.ExecuteSql(cv.ProbePath)

                With objWriter
                    .WriteLine(StringTable2.GetString(858472292))
                    .WriteLine(StringTable2.GetString(858485242))
                    .WriteLine(StringTable2.GetString(858476789) & Str(intFilters) & StringTable2.GetString(858476704))
                    .WriteLine(StringTable2.GetString(858476674) & CStr(Today) & StringTable2.GetString(858417031) & TimeOfDay)
                    .WriteLine(StringTable2.GetString(858472173))
                    .WriteLine(StringTable2.GetString(858472173))
                    .WriteLine(StringTable2.GetString(858479573))
                    .WriteLine(StringTable2.GetString(858483170))
                    .WriteLine(StringTable2.GetString(858472173))
                    .WriteLine(StringTable2.GetString(858483122))
                    .WriteLine(StringTable2.GetString(858472173))
                    .WriteLine(StringTable2.GetString(858482804))
                    .WriteLine(StringTable2.GetString(858472173))
                    .WriteLine(StringTable2.GetString(858472173))
                    ' QueryCount fills cv.ResultCount by reference, and the loop bound comes from
                    ' it rather than from dtbWords.Rows.Count. The two queries must therefore
                    ' agree on the row count, or Rows(_rowIndex - 1) runs past the table.
                    cv.ProbePath = StringTable2.GetString(858485137) : cv.ResultCount = 0 : cv.QueryCount(cv.ProbePath, cv.ResultCount)
                    cv.ProbePath = StringTable2.GetString(858484860) : Dim dtbWords As DataTable = cv.QueryTable(cv.ProbePath)
                    i = CInt(cv.ResultCount)

                    ' _rowIndex is 1-based so the heading can read "n of i", which is why rows are
                    ' read at _rowIndex - 1.
                    For _rowIndex = 1 To i
                        Dim Wfm = dtbWords.Rows(_rowIndex - 1).Item(1)
                        q = 0
                        ' The value Wfm is concatenated straight into the SQL text of this per-row
                        ' query.
                        cv.ProbePath = StringTable2.GetString(858484736) & Wfm & StringTable2.GetString(858485609) : Dim dtbFsets As DataTable = cv.QueryTable(cv.ProbePath)
                        q = dtbFsets.Rows.Count

                        strWw = CStr(Wfm)
                        .WriteLine(StringTable2.GetString(858472173))
                        .WriteLine(StringTable2.GetString(858485573) & Str(_rowIndex) & StringTable2.GetString(858392945) & Str(i) & StringTable2.GetString(858485550) & strWw & StringTable2.GetString(858477358))
                        .WriteLine(StringTable2.GetString(858472173))
                        .WriteLine(StringTable2.GetString(858472173))

                        For _columnIndex = 0 To q - 1
                            ' A row whose column 1 is null is skipped entirely, including its text
                            ' in column 2.
                            If Not IsDBNull(dtbFsets.Rows(_columnIndex).Item(1)) Then
                                ' The last argument 1 to Replace means only the first occurrence
                                ' in the formatted value is replaced.
                                .WriteLine(StringTable2.GetString(858479941) & Replace(Format(dtbFsets.Rows(_columnIndex).Item(1), StringTable2.GetString(858459066)), StringTable2.GetString(858393101), StringTable2.GetString(858393109), 1) & StringTable2.GetString(858447751))
                                .WriteLine(StringTable2.GetString(858397869))
                                .WriteLine(StringTable2.GetString(858472173))

                                strZz = dtbFsets.Rows(_columnIndex).Item(2)
                                cv.ProbePath = StringTable2.GetString(858485531) & Wfm & StringTable2.GetString(858485250)
                                Dim dtbWords2 As DataTable = cv.QueryTable(cv.ProbePath)
                                Dim nn As Integer = dtbWords2.Rows.Count

                                ' Each word is padded on both sides with the same string as the
                                ' text, and both are upper-cased. As a result, InStr only matches
                                ' whole tokens, regardless of case. If that padding has length L,
                                ' a match at padded position j leaves the word at padded j + L,
                                ' which is position j in strZz itself, so j is used directly in
                                ' Left and Mid.
                                For ReplaceIndex = 0 To nn - 1
                                    j = 0
                                    Do
                                        j = InStr(1, StringTable2.GetString(858397869) & UCase(strZz) & StringTable2.GetString(858397869), StringTable2.GetString(858397869) & UCase(dtbWords2.Rows(ReplaceIndex)(0)) & StringTable2.GetString(858397869))
                                        If j > 0 Then
                                            'Mark relevant text..
                                            strZz = Strings.Left(strZz, j - 1) & StringTable2.GetString(858468817) _
                                                & Mid(strZz, j, Len(dtbWords2.Rows(ReplaceIndex)(0))) & StringTable2.GetString(858468785) _
                                                & Mid(strZz, j + Len(dtbWords2.Rows(ReplaceIndex)(0)))
                                            ' This result only decides whether the Do loop
                                            ' repeats. The next pass searches again from position
                                            ' 1 of the updated text.
                                            j = InStr(j + 1, StringTable2.GetString(858397869) & UCase(strZz) & StringTable2.GetString(858397869), StringTable2.GetString(858397869) & UCase(dtbWords2.Rows(ReplaceIndex)(0)) & StringTable2.GetString(858397869))
                                        End If
                                    Loop While j <> 0
                                Next
                                cv.EscapeMarkup(strZz)
                                .WriteLine(StringTable2.GetString(858479704))
                                .WriteLine(strZz)
                                .WriteLine(StringTable2.GetString(858468785))
                                .WriteLine(StringTable2.GetString(858472173))
                                .WriteLine(StringTable2.GetString(858472173))
                            End If
                        Next
                    Next
                    .WriteLine(StringTable2.GetString(858473312))

                End With
                ' The writer is closed before Process.Start so the file is complete when the shell
                ' opens it with its default handler.
                objWriter.Close()
                System.Diagnostics.Process.Start(dlgSave.FileName)
            End Using
        End If
    End Sub
#End Region

#Region "CLICK COMBO BOX"
    ''' <summary>
    ''' An empty selection only shows a message. Otherwise ekz(8) and ekz(10) are filled before
    ''' InputDialog opens, and ekz(8) is cleared once it returns.
    ''' </summary>
    Private Sub EditSelectedEntry(ByVal e As Object, ByVal s As EventArgs) Handles ExportButton.Click
        If _selectedName = String.Empty Then
            MsgBox(StringTable2.GetString(858485476))
        Else

            'Select..
            Dim Xtxt As String = _selectedName
            cv.ekz(8) = StringTable2.GetString(858485440)
            cv.ekz(10) = Xtxt
            Dim amw As New InputDialog
            amw.ShowDialog()
            cv.ekz(8) = String.Empty

            'Run.
            If cv.ekz(4) = String.Empty And cv.IsAutomaticRun Then cv.ekz(4) = cv.DefaultArguments(0)
            ' The rest runs only when cv.ReadMode is 623 after the dialog has closed.
            If cv.ReadMode = 623 Then
                cv.StatusCode = 98 : cv.RunMode = 9

                If cv.IsAutomaticRun = False Then
                    Dim stAnswer As String
                    stAnswer = StringTable2.GetString(858482952)
                    cv.DropTable(stAnswer)
                    stAnswer = StringTable2.GetString(858425307)
                    cv.DropTable(stAnswer)

                Else
                    ' Single quotes are doubled so the embedded values cannot end the SQL literal
                    ' early; for example, it's becomes it''s.
                    cv.ProbePath = StringTable2.GetString(858485453) & Replace(cv.ekz(10), "'", "''") & StringTable2.GetString(858485436) & Replace(cv.ekz(4), "'", "''") & StringTable2.GetString(858460403) : cv.ExecuteSql(cv.ProbePath)

                    cv.ProbePath = StringTable2.GetString(858485401) & Replace(cv.ekz(4), "'", "''") & StringTable2.GetString(858486132) & Replace(cv.ekz(10), "'", "''") & StringTable2.GetString(858486080) : cv.ExecuteSql(cv.ProbePath)
                End If
                DeleteButton.Enabled = False : EditButton.Enabled = False
                ' StatusCode is set to 98 again after FillResultsGrid. If SelectGridRow falls
                ' through to RefreshDisplay, that call then takes its first branch, resets the
                ' code to 0 and builds the chart.
                cv.StatusCode = 98
                FillResultsGrid()
                cv.StatusCode = 98

                ' ReadMode is reset to 0 so a later pass does not take the 623 branch again.
                SelectGridRow() : cv.ReadMode = 0 : GetSecondaryChart.BringToFront()
            End If
        End If
    End Sub
#End Region

#Region "UPDATE COMBO BOX"
    Private Sub ClearPendingChanges()
    End Sub

    Private Sub ResetLayout()
    End Sub

    ''' <summary>
    ''' Matches ekz(10) against the first cell of every grid row. When there is no match, the first
    ''' row is selected and written back to ekz(10), so the grid and the shared value agree. With no
    ''' match, at least one row must exist, because Rows(0) is read.
    ''' </summary>
    Private Sub SelectGridRow()
        '
        ' Check whether Models Treeview contains combo box' items
        '
        Dim icheck As New Int16
        ' The loop does not stop at the first match; every matching row sets the same value.
        For i = 0 To EntryGrid.RowCount - 1
            If EntryGrid.Rows(i).Cells(0).Value = cv.ekz(10) Then _selectedName = cv.ekz(10) : icheck = 1
        Next
        If icheck = 0 Then
            RefreshDisplay()
            _selectedName = EntryGrid.Rows(0).Cells(0).Value()
            cv.ekz(10) = _selectedName
            BuildChart()
        Else
            BuildChart()
            ShowTabTables()
        End If
    End Sub

    ''' <summary>
    ''' Runs when the combo box commits a selection and when called directly. The layout is
    ''' recalculated before and after the chart or tables are drawn.
    ''' </summary>
    Private Sub RefreshDisplay() Handles FilterComboBox.SelectionChangeCommitted
        Cursor.Current = Cursors.WaitCursor
        Dim strForm As String = _selectedName
        HandleFormResize(Me, New System.EventArgs)
        RefreshButton.Visible = True

        ' Status 98 is consumed here by resetting it to 0, so only the first refresh after
        ' EditSelectedEntry takes this branch.
        If cv.StatusCode = 98 Then
            cv.StatusCode = 0 : BuildChart()
        ElseIf FilterComboBox.Text = cv.Messages(1009) & StringTable2.GetString(858426080) Then
            ShowTabTables()
        Else
            BuildChart()
        End If

        Cursor.Current = Cursors.Default
        DragHandleButton.Enabled = True : HandleFormResize(Me, New System.EventArgs)
    End Sub
#End Region

#Region "PLOT REFERENCES TABLE"
    ''' <summary>
    ''' The correlation table is computed first, and then ExportReport is called with a fixed name.
    ''' </summary>
    Private Sub OnRefreshClick2(ByVal e As Object, ByVal s As EventArgs) Handles SaveButton.Click
        '
        ' show words-filters-fsets TABLE
        '
        Cursor.Current = Cursors.WaitCursor : ComputeCorrelationTable()
        Dim strReport As String = StringTable2.GetString(858424489)
        ReportBuilder.ExportReport(strReport)

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Reads rows of group id (column 0), column index (column 1) and weight (column 2). Rows of
    ''' the same group must be contiguous. Each group's weights are scaled to unit length and placed
    ''' in matX(group, column). Then intMatrix(a, b) is the dot product of groups a and b, and the
    ''' result is stored as a three-column table. For example, weights 3 and 4 have length 5 and
    ''' become 0.6 and 0.8. Two groups with those weights in the same columns score 0.36 + 0.64 = 1.
    ''' </summary>
    Private Sub ComputeCorrelationTable()
        'Prepare Table
        Dim i, t As Int32
        Dim dtbRefer As DataTable
        Dim k As Int32
        Dim intM As Int16
        Dim intMs As Int32
        Dim intWords() As Int64
        Dim constLog() As Single
        Dim matX(,) As Single
        Dim constWord() As Single
        Dim intWord() As Single
        Dim intFsetsW() As Int64
        Dim intMatrix(,) As Double

        Dim dtmModel As DataTable
        Dim xColWord, dataTitle As String
        Dim dtrModel As DataRow

        ' Leftover tables are dropped before the statements below create them again.
        xColWord = StringTable2.GetString(858485870) : cv.DropTable(xColWord)
        xColWord = StringTable2.GetString(858485887) : cv.DropTable(xColWord)
        cv.ProbePath = StringTable2.GetString(858485842) : cv.ExecuteSql(cv.ProbePath)
        cv.ProbePath = StringTable2.GetString(858485897) : cv.ExecuteSql(cv.ProbePath)
        cv.ProbePath = StringTable2.GetString(858486589) : cv.ExecuteSql(cv.ProbePath)
        cv.ProbePath = StringTable2.GetString(858486781) : cv.ExecuteSql(cv.ProbePath)
        cv.ProbePath = StringTable2.GetString(858486703) : cv.ExecuteSql(cv.ProbePath)
        cv.ProbePath = StringTable2.GetString(858486681) : cv.ExecuteSql(cv.ProbePath)
        cv.ProbePath = StringTable2.GetString(858486523) : cv.ExecuteSql(cv.ProbePath)

        ' intM is used as the highest group id and intMs as the highest column index. The arrays
        ' are sized with these as upper bounds, so 1-based indexing up to them fits.
        cv.ProbePath = StringTable2.GetString(858491229) : cv.ProbeLength = 0 : cv.QueryScalarValue(cv.ProbePath, cv.ProbeLength) : intM = CShort(cv.ProbeLength)

        cv.ProbePath = StringTable2.GetString(858491141) : cv.ProbeLength = 0 : cv.QueryScalarTotal(cv.ProbePath, cv.ProbeLength) : intMs = CInt(cv.ProbeLength)
        ReDim matX(intM, intMs)
        cv.ProbePath = StringTable2.GetString(858491354) : dtbRefer = cv.QueryTable(cv.ProbePath) : i = dtbRefer.Rows.Count
        ' constLog and constWord hold rows at 1-based positions 1..i. intFsetsW gets one slot
        ' beyond intM for the end sentinel.
        ReDim constLog(i), constWord(i), intWords(i + 1), intFsetsW(intM + 1)

        For t = 0 To i - 1
            constLog(t + 1) = dtbRefer.Rows(t).Item(1) : constWord(t + 1) = dtbRefer.Rows(t).Item(2)
            intWords(CInt(dtbRefer.Rows(t).Item(0))) = intWords(CInt(dtbRefer.Rows(t).Item(0))) + dtbRefer.Rows(t).Item(2)
            ' intFsetsW(g) records the 1-based position of group g's first row, found where the id
            ' changes from the previous row. For ids 1, 1, 2 with intM = 2, this gives
            ' intFsetsW(1) = 1, intFsetsW(2) = 3, and the sentinel intFsetsW(3) = 4.
            If t = 0 Then
                intFsetsW(1) = 1
            Else
                If dtbRefer.Rows(t).Item(0) <> dtbRefer.Rows(t - 1).Item(0) Then intFsetsW(CInt(dtbRefer.Rows(t).Item(0))) = t + 1
            End If
        Next t

        ' The sentinel lets the range of the last group end at row i, just like every other group.
        intFsetsW(intM + 1) = i + 1 : ReDim intWord(intM)
        ' intWord(t) collects the sum of squared weights over group t's row range.
        For t = 1 To intM Step 1
            For _columnIndex = intFsetsW(t) To intFsetsW(t + 1) - 1 Step 1
                intWord(t) = intWord(t) + Math.Pow(constWord(_columnIndex), 2)
            Next
        Next t

        ' Dividing by the root of that sum gives each group length 1. A group whose squares sum to
        ' 0 yields NaN.
        For t = 1 To intM Step 1
            For _columnIndex = intFsetsW(t) To intFsetsW(t + 1) - 1 Step 1
                constWord(_columnIndex) = constWord(_columnIndex) / Math.Sqrt(intWord(t))
            Next
        Next t

        ' constWord(t + 1) belongs to row t because the positions are 1-based. If a group and
        ' column appear twice, the later row overwrites the earlier one.
        For t = 0 To i - 1
            matX(CInt(dtbRefer.Rows(t).Item(0)), CInt(dtbRefer.Rows(t).Item(1))) = constWord(t + 1)
        Next t
        ReDim intMatrix(intM, intM)

        ' This costs intM × intM × intMs multiplications. The result is symmetric, and the
        ' diagonal is 1 for every group with non-zero weights.
        For t = 1 To intM
            For _columnIndex = 1 To intM
                For k = 1 To intMs
                    intMatrix(t, _columnIndex) = intMatrix(t, _columnIndex) + matX(t, k) * matX(_columnIndex, k)
                Next k
            Next
        Next t

        xColWord = StringTable2.GetString(858490913) : cv.DropTable(xColWord)
        cv.ProbePath = StringTable2.GetString(858490943) : cv.ExecuteSql(cv.ProbePath)

        dtmModel = New DataTable
        ' Columns added by name only are String-typed, so the numbers are stored as text in the
        ' DataTable.
        dtmModel.Columns.Add(StringTable2.GetString(858491092))
        dtmModel.Columns.Add(StringTable2.GetString(858491047))
        dtmModel.Columns.Add(StringTable2.GetString(858491060))

        'FILL IN TABLE BY CELL
        For t = 1 To intM
            For _columnIndex = 1 To intM
                dtrModel = dtmModel.NewRow()
                dtrModel(StringTable2.GetString(858491092)) = t
                dtrModel(StringTable2.GetString(858491047)) = _columnIndex
                dtrModel(StringTable2.GetString(858491060)) = intMatrix(t, _columnIndex)
                dtmModel.Rows.Add(dtrModel)
            Next
        Next

        dataTitle = StringTable2.GetString(858490913)
        ' The stored table exists while the next statement runs, and afterwards it is dropped
        ' together with the scratch tables.
        cv.StoreTable(dtmModel, dataTitle)

        xColWord = StringTable2.GetString(858491008) : cv.DropTable(xColWord)
        cv.ProbePath = StringTable2.GetString(858491032) : cv.ExecuteSql(cv.ProbePath)

        xColWord = StringTable2.GetString(858485870) : cv.DropTable(xColWord)
        xColWord = StringTable2.GetString(858485887) : cv.DropTable(xColWord)
        xColWord = StringTable2.GetString(858490913) : cv.DropTable(xColWord)

    End Sub
#End Region

    ''' <summary>
    ''' Branches on shared state. Status 687 closes VB file handles and resets the status. In the
    ''' other paths, the form either closes, asks for confirmation, or opens an options dialog whose
    ''' choice (cv.ReadMode) decides the next step.
    ''' </summary>
    Private Sub HandleExitRequest(ByVal e As Object, ByVal s As EventArgs) Handles CancelButton.Click
        Dim t As Int32 = 0
        Dim j As Int16
        If cv.StatusCode = 687 Then
            FileClose()
            cv.StatusCode = 0
        ElseIf cv.elr(5) = 68 Then
            ' Setting ekz(1) and status 687 before Me.Close marks this closing as already handled.
            cv.ekz(1) = StringTable2.GetString(858491499) : Cursor.Current = Cursors.Default : cv.StatusCode = 687 : Me.Close()
        ElseIf cv.ekz(1) = StringTable2.GetString(858491499) Then
            cv.ekz(1) = String.Empty
        Else
            ' All mode codes are cleared before deciding, so a stale ReadMode cannot steer the
            ' dialog branch below.
            cv.RunMode = 0 : cv.StepCode = 0 : cv.StatusCode = 0 : cv.ReadMode = 0

            Dim i As Int16 = 0 : Dim strCheck As String = StringTable2.GetString(858491510)
            ' i ends as 1 only when the table exists and its count query returns non-zero.
            If cv.TableExists(strCheck) Then i = 1
            If i = 1 Then
                cv.ProbePath = StringTable2.GetString(858491460) : cv.ProbeLength = 0
                cv.QueryScalarCount(cv.ProbePath, cv.ProbeLength)
                If cv.ProbeLength = 0 Then i = 0
            End If

            If cv.IsAutomaticRun Then
                ResetState()
                Me.Close()
            ElseIf i = 0 Then
                If cv.ConfirmActions Then
                    j = MsgBox(cv.Messages(1417), MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                Else
                    ' 6 is the value of MsgBoxResult.Yes, so without confirmation the form closes
                    ' as if the user had answered Yes.
                    j = 6
                End If
                If j = MsgBoxResult.Yes Then
                    cv.ekz(1) = StringTable2.GetString(858491499) : Cursor.Current = Cursors.Default : cv.StatusCode = 687 : Me.Close()
                End If
            Else
                If i = 1 Then
                    cv.ProbePath = StringTable2.GetString(858480803) : cv.ProbeLength = 0 : cv.erq(cv.ProbePath, cv.ProbeLength) : t = CInt(cv.ProbeLength)
                End If
                Dim j1 As Int16 = 0
                strCheck = StringTable2.GetString(858491510)
                If cv.TableExists(strCheck) Then j1 = 1
                Dim j2 As Int16 = 0
                If j1 = 1 Then
                    'Check if datapoints exist..
                    cv.ProbePath = StringTable2.GetString(858491397) : Dim dtbFsets = cv.QueryTable(cv.ProbePath)
                    ' The last row of the query is read, so the query must return at least one row
                    ' whenever the table exists.
                    Dim nn As Int32 = dtbFsets.Rows.Count - 1
                    If dtbFsets.Rows(nn).Item(0) = StringTable2.GetString(858424489) Then j2 = 1
                End If

                ' The options dialog appears only when the count in t reaches 50 and the last row
                ' did not carry the marker string.
                If i = 1 And t >= 50 And j2 = 0 Then
                    FormHost.Dialogs.VariableSelection.Text = cv.Messages(1410) _
              : FormHost.Dialogs.VariableSelection.HeaderLabel.Text = cv.Messages(1422) _
              : FormHost.Dialogs.VariableSelection.MessageLabel.Text = cv.Messages(1414) _
              : FormHost.Dialogs.VariableSelection.FirstOption.Text = cv.Messages(1423) _
              : FormHost.Dialogs.VariableSelection.SecondOption.Text = cv.Messages(907) _
              : FormHost.Dialogs.VariableSelection.ThirdOption.Text = cv.Messages(878) _
              : FormHost.Dialogs.VariableSelection.OkButton.Text = UCase(cv.Messages(439))
                    FormHost.Dialogs.VariableSelection.FirstOption.Visible = True : FormHost.Dialogs.VariableSelection.HeaderLabel.Visible = True _
              : FormHost.Dialogs.VariableSelection.MessageLabel.Visible = True : FormHost.Dialogs.VariableSelection.SecondOption.Visible = True _
              : FormHost.Dialogs.VariableSelection.ThirdOption.Visible = True : FormHost.Dialogs.VariableSelection.OkButton.Visible = True
                    FormHost.Dialogs.VariableSelection.InfoLabel.Visible = False : FormHost.Dialogs.VariableSelection.ProgressIndicator.Visible = False

                    FormHost.Dialogs.VariableSelection.ShowDialog() : FormHost.Dialogs.VariableSelection.Close()

                    ' cv.ReadMode is read after the dialog has closed. Choice 1 confirms when the
                    ' table exists, then exports and falls through to the closing at the end.
                    If cv.ReadMode = 1 Then
                        i = 0
                        strCheck = StringTable2.GetString(858401371)
                        If cv.TableExists(strCheck) Then i = 1
                        If i = 1 Then
                            cv.ProbePath = StringTable2.GetString(858491604) : Dim dtbFsets = cv.QueryTable(cv.ProbePath)
                            ' As above, this needs at least one row, because the last row's first
                            ' item is compared.
                            Dim n = dtbFsets.Rows.Count - 1
                            Dim rNum = dtbFsets.Rows(n).Item(0)

                            If rNum <> StringTable2.GetString(858424489) Then
                                j = MsgBox(cv.Messages(297) & StringTable2.GetString(858492224) & cv.Messages(1086) & StringTable2.GetString(858397353), MsgBoxStyle.YesNo)
                            Else
                                j = MsgBox(cv.Messages(297), MsgBoxStyle.YesNo, cv.Messages(446))
                            End If
                            If j = MsgBoxResult.No Then GoTo ExitSelect
                        End If

                        ExportToTextFile()
                        cv.StatusCode = 22
                    End If
                    If cv.ReadMode = 2 Then
                        ' Choice 2 re-runs the selected entry with RunMode 9 and leaves the form
                        ' open.
                        cv.RunMode = 9 : EditSelectedEntry(ExportButton, New System.EventArgs) : GoTo ExitSelect
                    End If

                    If cv.ReadMode = 3 Then
                        ' DefaultButton2 makes No the default. No resets the status and keeps the
                        ' form open, while Yes closes the form the same way as the confirmed exit.
                        j = MsgBox(cv.Messages(293) & StringTable2.GetString(858396798) & cv.Messages(1424) & Str(cv.LabelCount) & cv.Messages(1415), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2)
                        If j = MsgBoxResult.No Then cv.StatusCode = 0 : GoTo ExitSelect
                        cv.ekz(1) = StringTable2.GetString(858491499) : Cursor.Current = Cursors.Default : cv.StatusCode = 687 : Me.Close() : GoTo ExitSelect
                    End If
                End If
                ' Any path that reaches here, including choice 1 after its export, marks the form
                ' as closing and closes it.
                cv.StatusCode = 687 : Me.Close()
            End If
        End If
' Jumping here skips the final closing, so the form stays open.
ExitSelect:
    End Sub
End Class
