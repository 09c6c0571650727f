' Handles a form's search and report actions: the generate and action buttons check
' AppState.IsReady, then either rebuild working tables and a graph or dispatch to grid, export and
' search routines by the text in SourceCombo. BuildHtmlReport and SaveReportToFile take two terms
' through the same sequence: drop four named tables, run statements through AppState.ExecuteSql
' that embed the upper-cased, quote-doubled terms, load a term list for each, then read context
' rows and mark each term's first whole match in every row. BuildHtmlReport renders the result
' into PreviewBrowser, while SaveReportToFile appends it to a chosen file, opens that file and
' navigates the browser to it. AppState.ProbePath is shared scratch: every query passed to
' ExecuteSql, GetDataTable or ExecuteScalar here is written there first.
Imports System.IO

Partial Friend NotInheritable Class MainForm10
    Inherits Form

    Private Sub HandleGenerateClick(sender As Object, e As EventArgs) Handles ApplyButton2.Click
        ' Does nothing until AppState reports ready; the same gate guards HandleActionButtonClick.
        If Not AppState.IsReady Then Exit Sub

        ' The table is dropped and the graph rebuilt only while the primary chart is shown; with
        ' the chart hidden the click has no effect. The drop runs before ValidateSearchInputs and
        ' LoadGraph, so neither sees that table as it stood after an earlier click.
        If GetPrimaryChart.Visible Then
            AppState.DropTable(StringTable2.GetString(858405609))
            ValidateSearchInputs()
            LoadGraph()
        End If
    End Sub

    Private Sub ValidateSearchInputs()
        ' Identical trimmed selections in TypeCombo and StatusCombo leave every table as it is.
        If Trim(TypeCombo.Text) = Trim(StatusCombo.Text) Then Exit Sub

        ' Only compare mode 0 rebuilds anything; other modes return without running a statement.
        If AppState.CompareMode = 0 Then
            AppState.DropTable(StringTable2.GetString(858426811))
            AppState.DropTable(StringTable2.GetString(858406051))

            ' Val turns each trimmed combo text into a number, so only its leading numeric part
            ' reaches the statement; for example "12 items" gives 12 and non-numeric text gives 0.
            ' The two statements share their opening and middle text and differ only in the
            ' closing string.
            AppState.ProbePath = StringTable2.GetString(858464580) & Val(Trim(TypeCombo.Text)) & StringTable2.GetString(858404593) & Val(Trim(StatusCombo.Text)) & StringTable2.GetString(858464530)
            AppState.ExecuteSql(AppState.ProbePath)

            AppState.ProbePath = StringTable2.GetString(858464580) & Val(Trim(TypeCombo.Text)) & StringTable2.GetString(858404593) & Val(Trim(StatusCombo.Text)) & StringTable2.GetString(858464761)
            AppState.ExecuteSql(AppState.ProbePath)
        End If
    End Sub

    Private Sub SuppressMouseHandling(sender As Object, e As MouseEventArgs)
        ' DirectCast throws InvalidCastException unless the arguments really are
        ' HandledMouseEventArgs, so this handler suits only events that supply that type. Setting
        ' Handled reports the event as already dealt with.
        DirectCast(e, HandledMouseEventArgs).Handled = True
    End Sub

    Private Sub HandleActionButtonClick(sender As Object, e As EventArgs)
        If Not AppState.IsReady Then Exit Sub

        ' The three combos are disabled before dispatch and are not re-enabled here, whichever
        ' branch runs, and also when no case matches.
        RegionCombo.Enabled = False
        TypeCombo.Enabled = False
        StatusCombo.Enabled = False

        ' The last two cases compare with the upper-cased message entry, so those branches expect
        ' the combo to hold the upper-cased form.
        Select Case SourceCombo.Text
            Case AppState.Messages(263)
                ExportReport2()
            Case AppState.Messages(968)
                PopulateGrid()
            Case UCase(AppState.Messages(578))
                ' With analysis mode 1 this case does what the last case does, showing the
                ' formatted grid and hiding both charts; any other mode runs the search filter
                ' instead.
                If AppState.AnalysisMode = 1 Then
                    ShowFormattedGrid()
                    GetPrimaryChart.Visible = False
                    GetSecondaryChart.Visible = False
                Else
                    ApplySearchFilter()
                End If
            Case UCase(AppState.Messages(322))
                ShowFormattedGrid()
                GetPrimaryChart.Visible = False
                GetSecondaryChart.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' Builds the comparison report for two terms as an HTML string and shows it in PreviewBrowser.
    ''' Both arguments are passed ByRef but only read. The statements run in a fixed order because
    ''' each fills tables that later statements and the context query read.
    ''' </summary>
    Private Sub BuildHtmlReport(ByRef strFirst As String, ByRef strSecond As String)
        Cursor.Current = Cursors.WaitCursor

        Dim strPair, strFirstKey As String
        Dim intFirstCount As Integer
        Dim strSecondKey As String
        Dim intSecondCount As Integer
        ' Upper-cased, trimmed, and with each single quote doubled, the usual way to keep a value
        ' inside a quoted SQL literal; for example o'brien becomes O''BRIEN.
        Dim strSecondUpper As String = Replace(UCase(Trim(strSecond)), "'", "''")
        Dim strFirstUpper, strKind, strHtml As String
        Dim dtFirst, dtSecond As DataTable
        Dim strTitle As String
        Dim intPos, intRows As Integer
        Dim dtContexts As DataTable
        Dim strTags As String
        Dim intCount As Integer
        Dim strContext As String
        Dim dtTags As DataTable
        Dim intId, intJ, intK As Integer

        ' Dropping these four tables first clears anything an earlier run left behind; the same
        ' four are dropped again at the end.
        AppState.DropTable(StringTable2.GetString(858434315))
        AppState.DropTable(StringTable2.GetString(858433730))
        AppState.DropTable(StringTable2.GetString(858465507))
        AppState.DropTable(StringTable2.GetString(858465521))

        ' The second term's statement runs before any statement that uses the first term.
        AppState.ProbePath = StringTable2.GetString(858465476) & strSecondUpper & StringTable2.GetString(858466156)
        AppState.ExecuteSql(AppState.ProbePath)

        strFirstUpper = Replace(UCase(Trim(strFirst)), "'", "''")

        ' Data source kinds 1 and 3 each select their own reference value; other kinds leave
        ' strKind empty. Comparing ekz(1) with it then picks one of three statement pairs.
        strKind = String.Empty
        If AppState.DataSourceKind = 1 Then
            strKind = StringTable2.GetString(858425651)
        End If
        If AppState.DataSourceKind = 3 Then
            strKind = StringTable2.GetString(858428922)
        End If

        ' Each branch runs one fixed statement and then one embedding the first term; the first
        ' two branches share their closing text, the third uses its own.
        If AppState.ekz(1) = strKind Then
            If AppState.ekz(2) = StringTable2.GetString(858392959) Then
                AppState.ProbePath = StringTable2.GetString(858466135)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858465909) & strFirstUpper & StringTable2.GetString(858470743)
                AppState.ExecuteSql(AppState.ProbePath)
            Else
                AppState.ProbePath = StringTable2.GetString(858470904)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858470425) & strFirstUpper & StringTable2.GetString(858470743)
                AppState.ExecuteSql(AppState.ProbePath)
            End If
        Else
            AppState.ProbePath = StringTable2.GetString(858471405)
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(858470949) & strFirstUpper & StringTable2.GetString(858471799)
            AppState.ExecuteSql(AppState.ProbePath)
        End If

        ' Runs after whichever branch was taken, and only then are the two intermediate tables
        ' dropped.
        AppState.ProbePath = StringTable2.GetString(858471732)
        AppState.ExecuteSql(AppState.ProbePath)

        AppState.DropTable(StringTable2.GetString(858465507))
        AppState.DropTable(StringTable2.GetString(858465521))

        ' The pair label joins both trimmed, upper-cased terms with a separator and becomes the
        ' report title below.
        strPair = UCase(Trim(strFirst)) & StringTable2.GetString(858392686) & UCase(Trim(strSecond))
        strFirstKey = UCase(Trim(strFirst))
        strSecondKey = UCase(Trim(strSecond))

        ' The same query text is used for both terms; only the quote-doubled key differs. Column 0
        ' of each returned row is a term to be marked in every context.
        AppState.ProbePath = StringTable2.GetString(858471548) & Replace(strFirstKey, "'", "''") & StringTable2.GetString(858471587)
        dtFirst = AppState.GetDataTable(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(858471548) & Replace(strSecondKey, "'", "''") & StringTable2.GetString(858471587)
        dtSecond = AppState.GetDataTable(AppState.ProbePath)

        intFirstCount = dtFirst.Rows.Count
        intSecondCount = dtSecond.Rows.Count

        strTitle = strPair & StringTable2.GetString(858471576)

        ' The document head is assembled from fixed pieces before the Try, so a later failure
        ' still leaves a page carrying its title.
        strHtml = String.Empty
        strHtml &= StringTable2.GetString(858472292)
        strHtml &= StringTable2.GetString(858472254)
        strHtml &= StringTable2.GetString(858472222)
        strHtml &= StringTable2.GetString(858472425)
        strHtml &= StringTable2.GetString(858472393)
        strHtml &= StringTable2.GetString(858472360)
        strHtml &= StringTable2.GetString(858472033)
        strHtml &= StringTable2.GetString(858472047)
        strHtml = strHtml & StringTable2.GetString(858472060) & strTitle & StringTable2.GetString(858471968)

        Try
            strHtml = strHtml & StringTable2.GetString(858471939) & CStr(Today) & StringTable2.GetString(858417031) & CStr(TimeOfDay)
            strHtml &= StringTable2.GetString(858472173)
            strHtml = strHtml & StringTable2.GetString(858472184) & UCase(strFirstKey) & StringTable2.GetString(858468705) & UCase(strSecondKey) & StringTable2.GetString(858468721)
            strHtml &= StringTable2.GetString(858472173)
            strHtml &= StringTable2.GetString(858472173)
            ' A rule of 80 hyphens separates the header from the context entries.
            strHtml &= New String("-"c, 80)
            strHtml &= StringTable2.GetString(858472173)

            AppState.ProbePath = StringTable2.GetString(858468682)
            dtContexts = AppState.GetDataTable(AppState.ProbePath)
            intRows = dtContexts.Rows.Count

            ' One entry per context row. intRows is reassigned inside the loop to the tag count,
            ' but a For loop's upper bound is evaluated once on entry, so the iteration count
            ' stays the context row count.
            For _columnIndex = 0 To intRows - 1
                strContext = CStr(dtContexts.Rows(_columnIndex)(StringTable2.GetString(858468806)))
                strHtml &= StringTable2.GetString(858472173)

                For ReplaceIndex = 0 To intFirstCount - 1
                    ' Context and term are each wrapped in the same delimiter string before InStr,
                    ' so only a match bounded by that delimiter or by the ends of the context
                    ' counts. Both are padded at the front by the same length, so intPos is also
                    ' the term's position in the unpadded context: with a one-character delimiter
                    ' d, context xdy and term y, the padded text dxdyd contains dyd at 3, and y
                    ' sits at 3 in xdy. Upper-cased copies make the match ignore case.
                    intPos = InStr(1, StringTable2.GetString(858397869) & UCase(strContext) & StringTable2.GetString(858397869), StringTable2.GetString(858397869) & UCase(dtFirst.Rows(ReplaceIndex)(0)) & StringTable2.GetString(858397869))
                    If intPos > 0 Then
                        ' The matched span is copied from the original context, keeping its
                        ' casing, and wrapped in the two marker strings. Only the first match of
                        ' each term is marked, since InStr always starts at position 1.
                        strContext = Strings.Left(strContext, intPos - 1) & StringTable2.GetString(858468817) & Mid(strContext, intPos, Len(dtFirst.Rows(ReplaceIndex)(0))) & StringTable2.GetString(858468785) & Mid(strContext, intPos + Len(dtFirst.Rows(ReplaceIndex)(0)))
                    End If
                Next

                ' The second term list runs over the already-marked context, so its searches also
                ' see the markers inserted above.
                For intJ = 0 To intSecondCount - 1
                    intPos = InStr(1, StringTable2.GetString(858397869) & UCase(strContext) & StringTable2.GetString(858397869), StringTable2.GetString(858397869) & UCase(dtSecond.Rows(intJ)(0)) & StringTable2.GetString(858397869))
                    If intPos > 0 Then
                        strContext = Strings.Left(strContext, intPos - 1) & StringTable2.GetString(858468817) & Mid(strContext, intPos, Len(dtSecond.Rows(intJ)(0))) & StringTable2.GetString(858468785) & Mid(strContext, intPos + Len(dtSecond.Rows(intJ)(0)))
                    End If
                Next

                AppState.CleanText(strContext)

                ' Each context's id selects its tag rows; the count query below does not embed the
                ' id.
                intId = CInt(dtContexts.Rows(_columnIndex)(StringTable2.GetString(858468743)))
                AppState.ProbePath = StringTable2.GetString(858468748) & CStr(intId)
                dtTags = AppState.GetDataTable(AppState.ProbePath)
                intRows = dtTags.Rows.Count

                AppState.ProbePath = StringTable2.GetString(858468479)
                ' ScalarResult is shared state, so it is zeroed before each row's count query.
                AppState.ScalarResult = 0
                AppState.ExecuteScalar(AppState.ProbePath, AppState.ScalarResult)
                intCount = CInt(AppState.ScalarResult)

                strTags = String.Empty
                ' Tags are built only when the count exceeds 1; with 0 or 1 the entry gets an
                ' empty tag part. The id line is added only if that table exists, followed by one
                ' line per tag row.
                If intCount > 1 Then
                    strTags = StringTable2.GetString(858468391)
                    If AppState.TableExists(StringTable2.GetString(858468364)) Then
                        strTags = strTags & StringTable2.GetString(858468376) & Trim(Format(intId, StringTable2.GetString(858468547))) & StringTable2.GetString(858468556)
                    End If
                    For intK = 0 To intRows - 1
                        strTags = strTags & StringTable2.GetString(858468575) & Trim(CStr(dtTags.Rows(intK)(StringTable2.GetString(858444171)))) & StringTable2.GetString(858468556)
                    Next
                End If

                ' Each entry is appended as tags, separator, marked context, separator.
                strHtml &= strTags
                strHtml &= StringTable2.GetString(858472173)
                strHtml &= strContext
                strHtml &= StringTable2.GetString(858472173)
            Next

            strHtml &= StringTable2.GetString(858472173)
            strHtml &= StringTable2.GetString(858468537)
            strHtml &= StringTable2.GetString(858468489)

            ' Only reached when nothing above throws.
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ' An error is shown as a message; the Finally still renders whatever HTML was built up
            ' to that point.
            MessageBox.Show(ex.Message)
        Finally
            PreviewBrowser.DocumentText = strHtml
        End Try

        ' Cleanup sits after the Try, so it also runs when an exception was caught.
        AppState.DropTable(StringTable2.GetString(858434315))
        AppState.DropTable(StringTable2.GetString(858433730))
        AppState.DropTable(StringTable2.GetString(858465507))
        AppState.DropTable(StringTable2.GetString(858465521))
    End Sub

    ''' <summary>
    ''' Produces the same report as BuildHtmlReport but appends it to a file the user picks, then
    ''' opens that file in its associated application and in PreviewBrowser. Table setup and term
    ''' lists are identical; the context loop writes lines instead of concatenating a string.
    ''' </summary>
    Private Sub SaveReportToFile(ByRef strFirst As String, ByRef strSecond As String)
        Cursor.Current = Cursors.WaitCursor

        Dim strPair, strFirstKey As String
        Dim intFirstCount As Integer
        Dim strSecondKey As String
        Dim intSecondCount As Integer
        Dim strSecondUpper As String = Replace(UCase(Trim(strSecond)), "'", "''")
        Dim strFirstUpper As String
        Dim dlgSave As SaveFileDialog
        Dim dtFirst, dtSecond As DataTable
        Dim strTitle, strFile As String
        Dim intPos, intRows As Integer
        Dim dtContexts As DataTable
        Dim strTags As String
        Dim intCount As Integer
        Dim strContext As String
        Dim dtTags As DataTable
        Dim intId, intJ, intK As Integer

        AppState.DropTable(StringTable2.GetString(858434315))
        AppState.DropTable(StringTable2.GetString(858433730))
        AppState.DropTable(StringTable2.GetString(858465507))
        AppState.DropTable(StringTable2.GetString(858465521))

        AppState.ProbePath = StringTable2.GetString(858465476) & strSecondUpper & StringTable2.GetString(858466156)
        AppState.ExecuteSql(AppState.ProbePath)

        strFirstUpper = Replace(UCase(Trim(strFirst)), "'", "''")

        ' The same data source test as BuildHtmlReport, so the saved report reads what the screen shows.
        If AppState.ekz(1) = If(AppState.DataSourceKind = 1, StringTable2.GetString(858425651), If(AppState.DataSourceKind = 3, StringTable2.GetString(858428922), String.Empty)) Then
            ' Each branch runs one fixed statement and then one embedding the first term, matching
            ' the three pairs in BuildHtmlReport.
            If AppState.ekz(2) = StringTable2.GetString(858392959) Then
                AppState.ProbePath = StringTable2.GetString(858466135)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858465909) & strFirstUpper & StringTable2.GetString(858470743)
                AppState.ExecuteSql(AppState.ProbePath)
            Else
                AppState.ProbePath = StringTable2.GetString(858470904)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858470425) & strFirstUpper & StringTable2.GetString(858470743)
                AppState.ExecuteSql(AppState.ProbePath)
            End If
        Else
            AppState.ProbePath = StringTable2.GetString(858471405)
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(858470949) & strFirstUpper & StringTable2.GetString(858471799)
            AppState.ExecuteSql(AppState.ProbePath)
        End If

        AppState.ProbePath = StringTable2.GetString(858471732)
        AppState.ExecuteSql(AppState.ProbePath)

        AppState.DropTable(StringTable2.GetString(858465507))
        AppState.DropTable(StringTable2.GetString(858465521))

        strPair = UCase(Trim(strFirst)) & StringTable2.GetString(858392686) & UCase(Trim(strSecond))
        strFirstKey = UCase(Trim(strFirst))
        strSecondKey = UCase(Trim(strSecond))

        AppState.ProbePath = StringTable2.GetString(858471548) & Replace(strFirstKey, "'", "''") & StringTable2.GetString(858471587)
        dtFirst = AppState.GetDataTable(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(858471548) & Replace(strSecondKey, "'", "''") & StringTable2.GetString(858471587)
        dtSecond = AppState.GetDataTable(AppState.ProbePath)

        intFirstCount = dtFirst.Rows.Count
        intSecondCount = dtSecond.Rows.Count

        strTitle = strPair & StringTable2.GetString(858471576)

        dlgSave = New SaveFileDialog()
        dlgSave.FileName = strTitle
        ' Filter, dialog title and starting folder come from fixed strings and the configured
        ' export folder; the suggested file name is the report title.
        dlgSave.Filter = StringTable2.GetString(858468505)
        dlgSave.Title = StringTable2.GetString(858469232)
        dlgSave.InitialDirectory = AppState.DefaultExportFolder

        ' Cancelling or an empty name returns before the Try and before the final drops; the
        ' tables then stay until the next run's opening drops clear them.
        If dlgSave.ShowDialog() <> DialogResult.OK Or dlgSave.FileName = String.Empty Then Exit Sub

        Try
            strFile = dlgSave.FileName
            AppState.PrepareFile(strFile)

            ' The second argument True opens the file for appending, so anything PrepareFile
            ' leaves in it stays ahead of these lines.
            Using writer As New StreamWriter(dlgSave.FileName, True)
                writer.WriteLine(StringTable2.GetString(858472292))
                ' The title line here ends with a different closing string than the one used for
                ' the HTML title in BuildHtmlReport.
                writer.WriteLine(StringTable2.GetString(858472060) & strTitle & StringTable2.GetString(858469192))
                writer.WriteLine(String.Empty)
                writer.WriteLine(String.Empty)
                writer.WriteLine(StringTable2.GetString(858471939) & CStr(Today) & StringTable2.GetString(858417031) & CStr(TimeOfDay))
                writer.WriteLine(StringTable2.GetString(858472173))
                writer.WriteLine(StringTable2.GetString(858472184) & UCase(strFirstKey) & StringTable2.GetString(858468705) & UCase(strSecondKey) & StringTable2.GetString(858468721))
                writer.WriteLine(StringTable2.GetString(858472173))
                writer.WriteLine(StringTable2.GetString(858472173))
                writer.WriteLine(New String("-"c, 80))
                writer.WriteLine(StringTable2.GetString(858472173))

                AppState.ProbePath = StringTable2.GetString(858468682)
                dtContexts = AppState.GetDataTable(AppState.ProbePath)
                intRows = dtContexts.Rows.Count

                ' As in BuildHtmlReport, the For bound is fixed on entry even though intRows is
                ' reused for the tag count.
                For _columnIndex = 0 To intRows - 1
                    strContext = CStr(dtContexts.Rows(_columnIndex)(StringTable2.GetString(858468806)))
                    writer.WriteLine(StringTable2.GetString(858472173))

                    For ReplaceIndex = 0 To intFirstCount - 1
                        ' Same whole-match marking as BuildHtmlReport: both strings are padded
                        ' with the delimiter, so intPos is the term's position in the unpadded
                        ' context.
                        intPos = InStr(1, StringTable2.GetString(858397869) & UCase(strContext) & StringTable2.GetString(858397869), StringTable2.GetString(858397869) & UCase(dtFirst.Rows(ReplaceIndex)(0)) & StringTable2.GetString(858397869))
                        If intPos > 0 Then
                            strContext = Strings.Left(strContext, intPos - 1) & StringTable2.GetString(858468817) & Mid(strContext, intPos, Len(dtFirst.Rows(ReplaceIndex)(0))) & StringTable2.GetString(858468785) & Mid(strContext, intPos + Len(dtFirst.Rows(ReplaceIndex)(0)))
                        End If
                    Next

                    For intJ = 0 To intSecondCount - 1
                        intPos = InStr(1, StringTable2.GetString(858397869) & UCase(strContext) & StringTable2.GetString(858397869), StringTable2.GetString(858397869) & UCase(dtSecond.Rows(intJ)(0)) & StringTable2.GetString(858397869))
                        If intPos > 0 Then
                            strContext = Strings.Left(strContext, intPos - 1) & StringTable2.GetString(858468817) & Mid(strContext, intPos, Len(dtSecond.Rows(intJ)(0))) & StringTable2.GetString(858468785) & Mid(strContext, intPos + Len(dtSecond.Rows(intJ)(0)))
                        End If
                    Next

                    AppState.CleanText(strContext)

                    intId = CInt(dtContexts.Rows(_columnIndex)(StringTable2.GetString(858468743)))
                    AppState.ProbePath = StringTable2.GetString(858468748) & CStr(intId)
                    dtTags = AppState.GetDataTable(AppState.ProbePath)
                    intRows = dtTags.Rows.Count

                    AppState.ProbePath = StringTable2.GetString(858468479)
                    AppState.ScalarResult = 0
                    AppState.ExecuteScalar(AppState.ProbePath, AppState.ScalarResult)
                    intCount = CInt(AppState.ScalarResult)

                    strTags = String.Empty
                    ' Tags only when the count exceeds 1; otherwise an empty line is written where
                    ' they would go.
                    If intCount > 1 Then
                        strTags = StringTable2.GetString(858468391)
                        If AppState.TableExists(StringTable2.GetString(858468364)) Then
                            strTags = strTags & StringTable2.GetString(858468376) & Trim(Format(intId, StringTable2.GetString(858468547))) & StringTable2.GetString(858468556)
                        End If
                        For intK = 0 To intRows - 1
                            strTags = strTags & StringTable2.GetString(858468575) & Trim(CStr(dtTags.Rows(intK)(StringTable2.GetString(858444171)))) & StringTable2.GetString(858468556)
                        Next
                    End If

                    writer.WriteLine(strTags)
                    writer.WriteLine(StringTable2.GetString(858472173))
                    writer.WriteLine(strContext)
                    writer.WriteLine(StringTable2.GetString(858472173))
                Next

                writer.WriteLine(StringTable2.GetString(858472173))

                ' The cursor is reset inside the Using, so only on a run without exceptions.
                Cursor.Current = Cursors.Default
            End Using
            ' The Using block has closed the writer by now, so the file opened next holds every
            ' written line.
            MessageBox.Show(AppState.Messages(1709))
            Process.Start(dlgSave.FileName)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ' Navigate sits outside the Try, so it is attempted even after a caught error.
        PreviewBrowser.Navigate(dlgSave.FileName)

        AppState.DropTable(StringTable2.GetString(858434315))
        AppState.DropTable(StringTable2.GetString(858433730))
        AppState.DropTable(StringTable2.GetString(858465507))
        AppState.DropTable(StringTable2.GetString(858465521))
    End Sub
End Class
