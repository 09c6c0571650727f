' Holds three private ChartForm routines that rebuild cluster result tables, confirm a change in
' file count and fill the form's choice lists, all through AppState calls that drop tables, run
' query text, read results into DataTables and save DataTables back. AppState.ProbePath is reused
' as a holder for each query text just before it is passed on, so every step sets it again.
' AppState._isLocked chooses between two parallel sets of table names and queries throughout
' RefreshData. The class field _rowIndex serves as the loop counter in all three routines, so its
' value after any of them is whatever its last loop left.
Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    Private Sub RefreshData()
        Dim dupCounter As Integer
        Dim fileText As String
        Dim fileIndex As Integer
        Dim rowPos As Integer
        Dim code As Object
        Dim sourceCount As Integer
        Dim targetCount As Integer
        Dim answer As Short
        Dim dialogFlag As Short
        Dim existingCount As Integer
        Dim summaryTable As DataTable
        Dim sourceTable As DataTable
        Dim summaryRow As DataRow
        Dim labelTable As DataTable
        Dim labelText As String
        Dim labelRow As DataRow
        Dim sourceRows As DataTable
        Dim targetRows As DataTable
        Dim dialog As OptionsDialog2

        ' The prompt defaults to No (DefaultButton2), so pressing Enter takes the rebuild path.
        ' Yes only clears SessionCounter when the state is not locked, then exports the report.
        answer = CShort(MsgBox(AppState.Messages(809) & StringTable2.GetString(858402043) & AppState.Messages(341) & StringTable2.GetString(858402043) & AppState.Messages(283), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2))

        If answer = MsgBoxResult.Yes Then
            If Not AppState._isLocked Then
                AppState.SessionCounter = 0
            End If
            ExportReport()
        Else
            ' The summary table is dropped and recreated once, before the cluster loop, so every
            ' cluster's rows below go into the same fresh table.
            AppState.DropTable(StringTable2.GetString(858307435))
            ' ProbePath is set to the query first and then passed to ExecuteSql, the same pattern
            ' used for every query in this routine.
            AppState.ProbePath = StringTable2.GetString(858701572)
            AppState.ExecuteSql(AppState.ProbePath)

            ' Clusters are numbered from 1. With a ClusterCount of zero, nothing runs and the summary
            ' table stays empty.
            For fileIndex = 1 To AppState.ClusterCount
                ' Str puts a leading space before a non-negative number and Trim removes it, so
                ' cluster 7 gives "7".
                fileText = Trim(Str(fileIndex))
                summaryTable = New DataTable()
                ' The seven column names are also the keys the row assignments below use, so a
                ' renamed column must be renamed in both places.
                summaryTable.Columns.Add(StringTable2.GetString(858327829))
                summaryTable.Columns.Add(StringTable2.GetString(858374437))
                summaryTable.Columns.Add(StringTable2.GetString(858444171))
                summaryTable.Columns.Add(StringTable2.GetString(858328033))
                summaryTable.Columns.Add(StringTable2.GetString(858328041))
                summaryTable.Columns.Add(StringTable2.GetString(858284688))
                summaryTable.Columns.Add(StringTable2.GetString(858261368))
                ' The cluster number is put into the query text four times, so each pass reads
                ' that cluster's own rows.
                AppState.ProbePath = StringTable2.GetString(858701711) & fileText & StringTable2.GetString(858374632) & fileText & StringTable2.GetString(858374615) & fileText & StringTable2.GetString(858374157) & fileText & StringTable2.GetString(858465387)
                sourceTable = AppState.GetTable(AppState.ProbePath)

                For _rowIndex = 0 To sourceTable.Rows.Count - 1
                    ' The code depends only on fileIndex, so every row of one cluster gets the
                    ' same code. Only indices below 10 get the 858418117 prefix, and 10 and above
                    ' use the bare number.
                    If fileIndex < 10 Then
                        code = StringTable2.GetString(858418117) & Format(Trim(Str(fileIndex)))
                    Else
                        code = Format(Trim(Str(fileIndex)))
                    End If
                    summaryRow = summaryTable.NewRow()
                    summaryRow(StringTable2.GetString(858327829)) = StringTable2.GetString(858701381) & code
                    summaryRow(StringTable2.GetString(858374437)) = StringTable2.GetString(858293968)
                    ' Source columns 0 to 3 are copied in order into the third to sixth summary
                    ' columns.
                    summaryRow(StringTable2.GetString(858444171)) = sourceTable.Rows(_rowIndex)(0)
                    summaryRow(StringTable2.GetString(858328033)) = sourceTable.Rows(_rowIndex)(1)
                    summaryRow(StringTable2.GetString(858328041)) = sourceTable.Rows(_rowIndex)(2)
                    summaryRow(StringTable2.GetString(858284688)) = sourceTable.Rows(_rowIndex)(3)
                    ' The last column is source column 2 divided by source column 3. For example,
                    ' 6 and 4 give 1.5.
                    summaryRow(StringTable2.GetString(858261368)) = sourceTable.Rows(_rowIndex)(2) / sourceTable.Rows(_rowIndex)(3)
                    summaryTable.Rows.Add(summaryRow)
                Next

                AppState.SaveTable(summaryTable, StringTable2.GetString(858307435))
            Next

            ' Unless ReadMode is 45, the table named by _filePaths(1) is dropped here, and the
            ' same ReadMode test below skips all the label work.
            If AppState.ReadMode <> 45 Then
                AppState.DropTable(_filePaths(1))
            End If
            AppState.ProbePath = StringTable2.GetString(858681642)
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(858701392)
            AppState.ExecuteSql(AppState.ProbePath)

            If AppState.ReadMode <> 45 Then
                If Not AppState._isLocked Then
                    AppState.DropTable(StringTable2.GetString(858492177))
                    AppState.ProbePath = StringTable2.GetString(858681383)
                    AppState.ExecuteSql(AppState.ProbePath)
                    ' Each label row has the cluster name (the 858482030 prefix plus the code) in
                    ' the first column and, in the second, the text returned for that cluster by
                    ' its own scalar query.
                    labelTable = New DataTable()
                    labelTable.Columns.Add(StringTable2.GetString(858394088))
                    labelTable.Columns.Add(StringTable2.GetString(858681589))
                    For _rowIndex = 1 To AppState.ClusterCount
                        labelRow = labelTable.NewRow()
                        If _rowIndex < 10 Then
                            code = StringTable2.GetString(858418117) & Format(Trim(Str(_rowIndex)))
                        Else
                            code = Format(Trim(Str(_rowIndex)))
                        End If
                        labelRow(StringTable2.GetString(858394088)) = StringTable2.GetString(858482030) & code
                        AppState.ProbePath = StringTable2.GetString(858701496) + code + StringTable2.GetString(858392976)
                        ' labelText is reset for each cluster, so a value from the previous cluster is
                        ' not carried into this row.
                        labelText = ""
                        ' The text is read from labelText after the call and stored as this
                        ' cluster's label.
                        AppState.GetScalarText(AppState.ProbePath, labelText)
                        labelRow(StringTable2.GetString(858681589)) = labelText
                        labelTable.Rows.Add(labelRow)
                    Next
                    AppState.SaveTable(labelTable, StringTable2.GetString(858492177))
                Else
                    ' The locked branch repeats the unlocked label build, with another query and
                    ' another table name (858380373 instead of 858492177).
                    AppState.DropTable(StringTable2.GetString(858380373))
                    AppState.ProbePath = StringTable2.GetString(858685716)
                    AppState.ExecuteSql(AppState.ProbePath)
                    labelTable = New DataTable()
                    labelTable.Columns.Add(StringTable2.GetString(858394088))
                    labelTable.Columns.Add(StringTable2.GetString(858681589))
                    For _rowIndex = 1 To AppState.ClusterCount
                        labelRow = labelTable.NewRow()
                        If _rowIndex < 10 Then
                            code = StringTable2.GetString(858418117) & Format(Trim(Str(_rowIndex)))
                        Else
                            code = Format(Trim(Str(_rowIndex)))
                        End If
                        labelRow(StringTable2.GetString(858394088)) = StringTable2.GetString(858482030) & code
                        AppState.ProbePath = StringTable2.GetString(858681544) + code + StringTable2.GetString(858392976)
                        labelText = ""
                        AppState.GetScalarText(AppState.ProbePath, labelText)
                        labelRow(StringTable2.GetString(858681589)) = labelText
                        labelTable.Rows.Add(labelRow)
                    Next
                    AppState.SaveTable(labelTable, StringTable2.GetString(858380373))
                End If

                ' ProbeLength is zeroed before each count, so an earlier count is not read back as
                ' this one. The count is compared with ClusterCount just below.
                If AppState._isLocked Then
                    AppState.ProbePath = StringTable2.GetString(858685864)
                    AppState.ProbeLength = 0
                    AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                    existingCount = CInt(AppState.ProbeLength)
                Else
                    AppState.ProbePath = StringTable2.GetString(858489957)
                    AppState.ProbeLength = 0
                    AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                    existingCount = CInt(AppState.ProbeLength)
                End If

                ' Fewer label rows than clusters means some clusters have no label. Then _filePaths(1)
                ' is dropped and every label is rebuilt with another query. The result is saved
                ' under the name that matches _isLocked.
                If existingCount < AppState.ClusterCount Then
                    AppState.DropTable(_filePaths(1))
                    If Not AppState._isLocked Then
                        AppState.ProbePath = StringTable2.GetString(858681383)
                    Else
                        AppState.ProbePath = StringTable2.GetString(858685716)
                    End If
                    AppState.ExecuteSql(AppState.ProbePath)
                    labelTable = New DataTable()
                    labelTable.Columns.Add(StringTable2.GetString(858394088))
                    labelTable.Columns.Add(StringTable2.GetString(858681589))
                    For _rowIndex = 1 To AppState.ClusterCount
                        labelRow = labelTable.NewRow()
                        If _rowIndex < 10 Then
                            code = StringTable2.GetString(858418117) & Format(Trim(Str(_rowIndex)))
                        Else
                            code = Format(Trim(Str(_rowIndex)))
                        End If
                        labelRow(StringTable2.GetString(858394088)) = StringTable2.GetString(858482030) & code
                        AppState.ProbePath = StringTable2.GetString(858682337) + code + StringTable2.GetString(858426831)
                        labelText = ""
                        AppState.GetScalarText(AppState.ProbePath, labelText)
                        labelRow(StringTable2.GetString(858681589)) = labelText
                        labelTable.Rows.Add(labelRow)
                    Next
                    If Not AppState._isLocked Then
                        AppState.SaveTable(labelTable, StringTable2.GetString(858492177))
                    Else
                        AppState.SaveTable(labelTable, StringTable2.GetString(858380373))
                    End If
                End If

                ' The source query lists the values to look for and the target query lists the
                ' rows to check, and both depend on _isLocked.
                If AppState._isLocked Then
                    AppState.ProbePath = StringTable2.GetString(858685846)
                Else
                    AppState.ProbePath = StringTable2.GetString(858681938)
                End If
                sourceRows = AppState.GetTable(AppState.ProbePath)
                sourceCount = sourceRows.Rows.Count
                If sourceCount > 0 Then
                    If Not AppState._isLocked Then
                        AppState.ProbePath = StringTable2.GetString(858683430)
                    Else
                        AppState.ProbePath = StringTable2.GetString(858685695)
                    End If
                    targetRows = AppState.GetTable(AppState.ProbePath)
                    targetCount = targetRows.Rows.Count
                    ' dupCounter starts at 1 once and is never reset per source value, so suffixes
                    ' keep counting across all matches. For example, two target rows matching "A"
                    ' and then one matching "B" become A+sep+1, A+sep+2 and B+sep+3, where sep is
                    ' the 858392686 text.
                    dupCounter = 1
                    For _rowIndex = 1 To sourceCount
                        For rowPos = 1 To targetCount
                            ' Column 1 of a target row is compared with column 0 of the source
                            ' row, and the indices are shifted down by one because both loops
                            ' count from 1.
                            If targetRows.Rows(rowPos - 1)(1) = sourceRows.Rows(_rowIndex - 1)(0) Then
                                targetRows.Rows(rowPos - 1)(1) = targetRows.Rows(rowPos - 1)(1) + StringTable2.GetString(858392686) + Trim(Str(dupCounter))
                                dupCounter = dupCounter + 1
                            End If
                        Next
                    Next
                End If
            End If

            ' At the end of the rebuild path, the summary table filled in the cluster loop and the
            ' 858327171 table are both dropped.
            AppState.DropTable(StringTable2.GetString(858307435))
            AppState.DropTable(StringTable2.GetString(858327171))
        End If

        ' Everything from here runs after either answer to the first prompt.
        Cursor.Current = Cursors.WaitCursor
        AppState.DropTable(StringTable2.GetString(858435387))
        AppState.ProbePath = StringTable2.GetString(858701145)
        AppState.ExecuteSql(AppState.ProbePath)
        AppState.DropTable(StringTable2.GetString(858435355))

        If AppState._isLocked Then
            ' The default labels are built only when the locked label table is missing. Both
            ' columns get the same code, so each cluster is labelled by its own code. For example,
            ' cluster 4 gets the 858482030 prefix, then the 858418117 prefix, then "4" in both
            ' columns.
            If Not AppState.TableExists(StringTable2.GetString(858380373)) Then
                AppState.DropTable(StringTable2.GetString(858380373))
                AppState.ProbePath = StringTable2.GetString(858685716)
                AppState.ExecuteSql(AppState.ProbePath)
                labelTable = New DataTable()
                labelTable.Columns.Add(StringTable2.GetString(858394088))
                labelTable.Columns.Add(StringTable2.GetString(858681589))
                ' Rows are built for clusters 1 to ClusterCount, so a ClusterCount of zero saves
                ' an empty label table.
                For _rowIndex = 1 To AppState.ClusterCount
                    If _rowIndex < 10 Then
                        code = StringTable2.GetString(858418117) & Format(Trim(Str(_rowIndex)))
                    Else
                        code = Format(Trim(Str(_rowIndex)))
                    End If
                    labelRow = labelTable.NewRow()
                    labelRow(StringTable2.GetString(858394088)) = StringTable2.GetString(858482030) & code
                    labelRow(StringTable2.GetString(858681589)) = StringTable2.GetString(858482030) & code
                    labelTable.Rows.Add(labelRow)
                Next
                AppState.SaveTable(labelTable, StringTable2.GetString(858380373))
            End If
        End If

        ' The query run here depends on _isLocked, and then one shared query runs after it.
        If Not AppState._isLocked Then
            AppState.ProbePath = StringTable2.GetString(858698198)
        Else
            AppState.ProbePath = StringTable2.GetString(858697807)
        End If
        AppState.ExecuteSql(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(858701205)
        AppState.ExecuteSql(AppState.ProbePath)

        If Not AppState._isLocked Then
            AppState.ProbePath = StringTable2.GetString(858697934)
            AppState.ExecuteSql(AppState.ProbePath)
            ' In the unlocked state the results are exported straight away, and no dialog is
            ' shown.
            Me.ExportQueryResults(GraphMenu, RefreshTimer)
        Else
            AppState.ProbePath = StringTable2.GetString(858698720)
            AppState.ExecuteSql(AppState.ProbePath)
            ' In the locked state the label table is dropped before OptionsDialog2 opens, and the
            ' dialog runs modally and is disposed as soon as it closes.
            AppState.DropTable(StringTable2.GetString(858380373))
            AppState.ProbePath = StringTable2.GetString(858701015)
            AppState.ExecuteSql(AppState.ProbePath)
            dialog = New OptionsDialog2()
            dialog.ShowDialog()
            dialog.Dispose()
            dialogFlag = 0
            ' dialogFlag records whether the label table exists again once the dialog has closed.
            If AppState.TableExists(StringTable2.GetString(858380373)) Then
                dialogFlag = 1
            End If
            Cursor.Current = Cursors.Default
        End If

        If Not AppState._isLocked Then
            ' When this column exists in the unlocked state, the routine returns before the cursor
            ' reset and the results step below.
            If AppState.ColumnExists(StringTable2.GetString(858492249), StringTable2.GetString(858392959)) Then
                Return
            End If
        End If

        Cursor.Current = Cursors.Default
        ' Results are shown when the legend panel was open, or when ekz(9) carries the marker
        ' from 858700834. In both cases ekz(9) is cleared, so the results are shown only once
        ' per request.
        If LegendGroup.Visible Then
            LegendGroup.Visible = False
            ExitButton.Visible = True
            ExitButton.Enabled = True
            ShowResults()
            AppState.ekz(9) = ""
        ElseIf AppState.ekz(9) = StringTable2.GetString(858700834) Then
            ShowResults()
            AppState.ekz(9) = ""
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation only when the table named by _filePaths(1) already exists. If there is
    ''' no table, the new count is applied without a prompt.
    ''' </summary>
    Private Sub ResetSelection()
        ' FileCount takes the new value before the user is asked. If the user answers No,
        ' FileCount gets its earlier value back, NewFileCount is not cleared, and LoadAndReport does not run.
        Dim previousCount As Short = CShort(AppState.FileCount)
        AppState.FileCount = CShort(AppState.NewFileCount)
        Dim answer As Short
        Dim exists As Short = 0

        If AppState.TableExists(_filePaths(1)) Then
            exists = 1
        End If
        If exists = 1 Then
            answer = CShort(MsgBox(AppState.Messages(823) & StringTable2.GetString(858402043) & AppState.Messages(1176) & StringTable2.GetString(858402043) & AppState.Messages(1190), MsgBoxStyle.YesNo Or MsgBoxStyle.Question))
            If answer = MsgBoxResult.No Then
                AppState.FileCount = previousCount
                Return
            End If
            ' On Yes, the existing table is dropped before the new count takes effect.
            AppState.DropTable(_filePaths(1))
        End If

        ' NewFileCount is cleared only after it has been copied into FileCount, and GraphMenu is
        ' hidden before LoadAndReport runs.
        AppState.FileCount = CShort(AppState.NewFileCount)
        AppState.NewFileCount = 0
        CType(GraphMenu, Control).Visible = False
        LoadAndReport()
    End Sub

    ''' <summary>
    ''' Resets the form's choice lists. The first entry of the situation list is always
    ''' Messages(266), optional entries follow depending on query results, and the chart type list
    ''' is filled from a table when it exists.
    ''' </summary>
    Private Sub PopulateLists()
        Dim selectedText As Object = Nothing
        ' Clearing ekz(11), rebuilding the 858392515 table and dropping 858492238 happen before
        ' any list is filled.
        AppState.ekz(11) = ""
        Dim rowCount As Integer
        Dim checkValue As Integer
        Dim typeTable As DataTable

        AppState.DropTable(StringTable2.GetString(858392515))
        AppState.ProbePath = StringTable2.GetString(858698301)
        AppState.ExecuteSql(AppState.ProbePath)
        AppState.DropTable(StringTable2.GetString(858492238))
        ' Limits(13) and ChartMode are both set to 3 every time the lists are rebuilt.
        AppState.Limits(13) = 3
        AppState.ChartMode = 3

        CB_UPDATER_Situation.Text = AppState.Messages(266)
        LegendCombo.Items.Clear()
        LegendCombo.Items.Add(StringTable2.GetString(858402430))
        LegendCombo.Text = StringTable2.GetString(858402430)
        CB_UPDATER_Situation.Items.Clear()
        CB_UPDATER_Situation.Items.Add(AppState.Messages(266))

        AppState.ProbePath = StringTable2.GetString(858659946)
        AppState.ProbeValue = 0
        AppState.GetScalarValue(AppState.ProbePath, AppState.ProbeValue)
        checkValue = CInt(AppState.ProbeValue)
        ' Messages(1223) is added only when the first scalar is above 1 and the maximum read next
        ' is below 251. A maximum of 250 adds it, and 251 does not.
        If checkValue > 1 Then
            AppState.ProbePath = StringTable2.GetString(858698455)
            AppState.ProbeLength = 0
            AppState.GetMaxValue(AppState.ProbePath, AppState.ProbeLength)
            _rowIndex = CInt(AppState.ProbeLength)
            If _rowIndex < 251 Then
                CB_UPDATER_Situation.Items.Add(AppState.Messages(1223))
            End If
        End If
        ' These two entries are always added, after any optional entry above.
        CB_UPDATER_Situation.Items.Add(AppState.Messages(672))
        CB_UPDATER_Situation.Items.Add(AppState.Messages(1248))

        ChartTypeCombo.Visible = True
        ' Items.Count is read once when the loop starts, and each pass removes the first item, so
        ' the loop empties the list.
        For _rowIndex = 1 To ChartTypeCombo.Items.Count
            ChartTypeCombo.Items.RemoveAt(0)
        Next

        checkValue = 0
        ' The table check is taken before UpdateControlState runs, so what that call does does not
        ' change which branch is used below.
        If AppState.TableExists(StringTable2.GetString(858425178)) Then
            checkValue = 1
        End If
        UpdateControlState()

        If checkValue = 1 Then
            AppState.ProbePath = StringTable2.GetString(858281290)
            typeTable = AppState.GetTable(AppState.ProbePath)
            rowCount = typeTable.Rows.Count
            ' The first row's first value becomes the selected text, so this branch expects the
            ' query to return at least one row.
            selectedText = typeTable.Rows(0)(0)
            ChartTypeCombo.Items.Clear()
            _rowIndex = 0
            For _rowIndex = 0 To rowCount - 1
                ChartTypeCombo.Items.Add(typeTable.Rows(_rowIndex)(0))
            Next
            ' Mid from position 4 drops the first three characters of Messages(720). For example,
            ' "abcdef" becomes "def". This entry is always added last.
            ChartTypeCombo.Items.Add(Mid(AppState.Messages(720), 4, Len(AppState.Messages(720))))
            ChartTypeCombo.Text = selectedText
        Else
            ChartTypeCombo.Items.Clear()
            ChartTypeCombo.Items.Add(Mid(AppState.Messages(720), 4, Len(AppState.Messages(720))))
            ' With no type table, that trimmed message is the only entry and is also selected.
            ChartTypeCombo.Text = Mid(AppState.Messages(720), 4, Len(AppState.Messages(720)))
        End If

        AppState.ProbePath = StringTable2.GetString(858661261)
        AppState.ProbeValue = 0
        AppState.GetScalarValue(AppState.ProbePath, AppState.ProbeValue)
        ' rowCount now holds the scalar from this query instead of the type table's row count.
        rowCount = CInt(AppState.ProbeValue)
        ' And evaluates both sides. The limits include their bounds: up to 3000 adds the extra
        ' mode, and up to 100000 enables ExitButton. Both require that ekz(1) does not match
        ' 858377767.
        If rowCount <= 3000 And AppState.ekz(1) <> StringTable2.GetString(858377767) Then
            CB_UPDATER_Situation.Items.Add(AppState.Messages(308))
        End If
        If rowCount <= 100000 And AppState.ekz(1) <> StringTable2.GetString(858377767) Then
            ExitButton.Enabled = True
        Else
            ExitButton.Enabled = False
        End If
    End Sub

End Class
