' Writes a text report of a cluster classification to a file the user picks, then opens that file.
' ExportReport rebuilds supporting tables through AppState, reads counts and per-cluster tables
' back with AppState queries, and writes the results through a StreamWriter. These tables are a
' per-cluster word summary and a cluster label table with a fallback query. The method has two
' branches keyed on AppState._isLocked that run the same stages in a different order: the unlocked
' branch rebuilds tables before asking for a file name, while the locked branch asks first and
' rebuilds inside the writer block. Every query goes through the shared AppState.ProbePath,
' ProbeLength and ProbeValue fields, so each is set just before the call that reads it.
' LoadClusterLabels fills AppState.ClusterLabels and must run before the context section reads
' those labels.
Imports System.IO

Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

#Region "#### Reports"

    ''' <summary>
    ''' Takes no arguments and returns nothing. Its inputs are AppState fields (ClusterCount,
    ''' ProfileName, ReadMode, OutputMode, _isLocked) and tables AppState already holds. Its outputs
    ''' are the chosen file plus the tables it rebuilds or drops along the way. In the unlocked
    ''' branch, cancelling the save dialog writes no file, but the supporting tables have already
    ''' been rebuilt by then.
    ''' </summary>
    Private Sub ExportReport()
        ' Declared outside the cluster loops, so its value survives from one cluster to the next.
        ' If a cluster skips the label lookup, its header shows the label set for an earlier
        ' cluster.
        Dim lastLabel As Object
        Dim matchPos, hasExtraInfo As Integer
        Dim clusterText As Object
        Dim reportProfile, baseName As String
        Dim rowNo, clusterNo, colNo, wordNo, wordCount, totalTexts As Integer
        Dim clusterCode, textNumberKey As Object
        Dim profileName, firstCaption As String
        Dim clusterIndex, variableCount, classifiedTexts, extraCount, extraValue As Integer
        Dim chiSquare As Object
        Dim tableFlag, summaryFlag As Short
        Dim specificityRows As Integer
        Dim contextText, contextHeader, reportFileName As String
        Dim typicalRows, clusterRows As Integer
        ' Set once, from whether a given table exists on entry. Only the context-header choice
        ' near the end reads it.
        Dim labelsFlag As Short = 0
        Dim textKey, textNumber As Object
        Dim labelRowCount As Integer
        Dim summaryTable As DataTable
        Dim reportPath, summaryTableName As String
        Dim reportDialog As SaveFileDialog
        Dim clusterTable, wordTable As DataTable
        Dim summaryRow As DataRow
        Dim labelTable As DataTable
        Dim labelTableName, labelText As String
        Dim labelRow As DataRow
        Dim labelTable2 As DataTable
        Dim labelTableName2, labelText2 As String
        Dim labelRow2 As DataRow
        Dim lastRowIndex As Long
        Dim extraTable, extraRows, specificityTable, typicalTable, segmentTable As DataTable
        Dim segmentIndex As Integer
        Dim clusterSuffix As String
        Dim variableTable, contextWords As DataTable
        Dim exportPath As String
        Dim exportDialog As SaveFileDialog
        Dim exportSummaryTable As DataTable
        Dim exportSummaryName As String
        Dim exportClusterTable, exportWordTable As DataTable
        Dim exportSummaryRow As DataRow
        Dim exportLabelTable As DataTable
        Dim exportLabelName, exportLabelText As String
        Dim exportLabelRow As DataRow
        Dim exportLabelTable2 As DataTable
        Dim exportLabelName2, exportLabelText2 As String
        Dim exportLabelRow2 As DataRow
        Dim exportSpecificityTable, exportTypicalTable As DataTable
        Dim exportLastRow As Long
        Dim exportExtraTable, exportExtraRows As DataTable
        ' tableKey is reused for several different table names below. Each DropTable or
        ' TableExists call uses whatever name was assigned to it just before.
        Dim tableKey As String = StringTable2.GetString(858468364)

        ' This runs before anything in the method drops or stores a table, so labelsFlag reflects
        ' the state on entry rather than anything rebuilt here.
        If AppState.TableExists(tableKey) Then
            labelsFlag = 1
        End If

        ' Both branches produce a report of the same general shape. They differ in query strings,
        ' in which sections are gated by mode checks, and in whether the tables are rebuilt before
        ' or after the save dialog.
        If Not AppState._isLocked Then
            ' The progress form is set up with its header and message labels and the indicator
            ' shown, and the OK button, info label and option controls hidden. Refresh forces a
            ' paint before the long synchronous work below keeps the UI thread busy.
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            FormHost.Forms.ProgressForm.Text = AppState.Messages(1055)
            FormHost.Forms.ProgressForm.HeaderLabel.Text = AppState.Messages(422)
            FormHost.Forms.ProgressForm.MessageLabel.Text = UCase(AppState.Messages(219))
            FormHost.Forms.ProgressForm.HeaderLabel.Visible = True
            FormHost.Forms.ProgressForm.MessageLabel.Visible = True
            FormHost.Forms.ProgressForm.OkButton.Visible = False
            FormHost.Forms.ProgressForm.InfoLabel.Visible = False
            FormHost.Forms.ProgressForm.FirstOption.Visible = False
            FormHost.Forms.ProgressForm.SecondOption.Visible = False
            FormHost.Forms.ProgressForm.ThirdOption.Visible = False
            FormHost.Forms.ProgressForm.ProgressIndicator.Visible = False
            FormHost.Forms.ProgressForm.ProgressIndicator.Visible = True
            FormHost.Forms.ProgressForm.Show()
            FormHost.Forms.ProgressForm.Refresh()
            ' Both variables hold the same profile name: profileName goes into the suggested file
            ' name and reportProfile into the report header.
            profileName = AppState.ProfileName
            reportProfile = AppState.ProfileName
            ' The summary table name is dropped and a command is run before the DataTable below is
            ' stored under that same name. Each run therefore replaces the stored summary instead
            ' of adding to an earlier one.
            tableKey = StringTable2.GetString(858307435)
            AppState.DropTable(tableKey)
            AppState.ProbePath = StringTable2.GetString(858377942)
            AppState.ExecuteCommand(AppState.ProbePath)
            ' Seven columns whose names also serve as the keys for every row assignment in the
            ' loop. The locked branch adds the identical seven columns, so both branches store the
            ' same layout.
            summaryTable = New DataTable()
            summaryTable.Columns.Add(StringTable2.GetString(858327829))
            summaryTable.Columns.Add(StringTable2.GetString(858374437))
            summaryTable.Columns.Add(StringTable2.GetString(858444171))
            summaryTable.Columns.Add(StringTable2.GetString(858328033))
            summaryTable.Columns.Add(StringTable2.GetString(858328041))
            summaryTable.Columns.Add(StringTable2.GetString(858284688))
            summaryTable.Columns.Add(StringTable2.GetString(858261368))
            ' One word query per cluster, numbered from 1. With a ClusterCount of 0 the loop body
            ' never runs and an empty table with only its columns is stored.
            For clusterNo = 1 To AppState.ClusterCount
                ' Str(3) yields " 3" with a leading space for the sign, and Trim leaves "3". That
                ' text is spliced four times into the query built next.
                clusterText = Trim(Str(clusterNo))
                AppState.ProbePath = StringTable2.GetString(858374451) + clusterText + StringTable2.GetString(858374632) + clusterText + StringTable2.GetString(858374615) + clusterText + StringTable2.GetString(858374157) + clusterText + StringTable2.GetString(858465387)
                wordTable = AppState.GetTable(AppState.ProbePath)
                ' _rowIndex is not declared in this method. It is reused as the counter of every
                ' top-level loop here, while the nested loops use rowNo, colNo, segmentIndex and
                ' wordNo so they don't disturb it.
                For _rowIndex = 0 To wordTable.Rows.Count - 1
                    summaryRow = summaryTable.NewRow()
                    ' clusterText holds a string, and the late-bound comparison with the number 10
                    ' converts it to a number. So "9" takes the first prefix and "10" takes the
                    ' second, and the cluster number is then appended through the format string.
                    If clusterText < 10 Then
                        summaryRow(StringTable2.GetString(858327829)) = StringTable2.GetString(858374393) & String.Format(StringTable2.GetString(858328414), clusterText)
                    Else
                        summaryRow(StringTable2.GetString(858327829)) = StringTable2.GetString(858287121) & String.Format(StringTable2.GetString(858328414), clusterText)
                    End If
                    ' The second column gets the same constant text in every row.
                    summaryRow(StringTable2.GetString(858374437)) = StringTable2.GetString(858293968)
                    ' Columns 0 to 3 of each word row are copied in order into the third to sixth
                    ' summary columns.
                    summaryRow(StringTable2.GetString(858444171)) = wordTable.Rows(_rowIndex)(0)
                    summaryRow(StringTable2.GetString(858328033)) = wordTable.Rows(_rowIndex)(1)
                    summaryRow(StringTable2.GetString(858328041)) = wordTable.Rows(_rowIndex)(2)
                    summaryRow(StringTable2.GetString(858284688)) = wordTable.Rows(_rowIndex)(3)
                    ' The last column is column 2 divided by column 3 of the same word row. For
                    ' example, 6 and 4 give 1.5, because the / operator always divides as floating
                    ' point.
                    summaryRow(StringTable2.GetString(858261368)) = wordTable.Rows(_rowIndex)(2) / wordTable.Rows(_rowIndex)(3)
                    summaryTable.Rows.Add(summaryRow)
                Next
            Next
            summaryTableName = StringTable2.GetString(858307435)
            AppState.StoreTable(summaryTable, summaryTableName)
            ' Unless ReadMode is 45, the table named by _filePaths(1) is dropped here. The label
            ' rebuild further down is skipped for the same mode.
            If AppState.ReadMode <> 45 Then
                AppState.DropTable(_filePaths(1))
            End If
            ' These two commands run in this order in both branches, after the summary table is
            ' stored and before any label work.
            AppState.ProbePath = StringTable2.GetString(858681642)
            AppState.ExecuteCommand(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(858681825)
            AppState.ExecuteCommand(AppState.ProbePath)
            If AppState.ReadMode <> 45 Then
                If AppState.ReadMode <> 1431 Then
                    ' The label rebuild runs only when ReadMode is neither 45 nor 1431. It drops
                    ' the label table, runs a command, then builds a two-column table with one row
                    ' per cluster.
                    tableKey = StringTable2.GetString(858492177)
                    AppState.DropTable(tableKey)
                    AppState.ProbePath = StringTable2.GetString(858681383)
                    AppState.ExecuteCommand(AppState.ProbePath)
                    labelTable = New DataTable()
                    labelTable.Columns.Add(StringTable2.GetString(858394088))
                    labelTable.Columns.Add(StringTable2.GetString(858681589))
                    For _rowIndex = 1 To AppState.ClusterCount
                        labelRow = labelTable.NewRow()
                        ' Cluster 7 becomes the prefix string 858418117 followed by "7", while
                        ' cluster 12 is used as plain "12". This same padding rule is repeated
                        ' wherever a cluster code is built in this method.
                        If _rowIndex < 10 Then
                            clusterCode = StringTable2.GetString(858418117) & Format(Trim(Str(_rowIndex)), "")
                        Else
                            clusterCode = Format(Trim(Str(_rowIndex)), "")
                        End If
                        ' The first column pairs the prefix 858482030 with the cluster code. The
                        ' second column holds the text returned by the per-cluster query.
                        labelRow(StringTable2.GetString(858394088)) = StringTable2.GetString(858482030) & clusterCode
                        AppState.ProbePath = StringTable2.GetString(858681544) + clusterCode + StringTable2.GetString(858392976)
                        ' The variable is cleared before each GetScalarText call. A cluster whose
                        ' query returns nothing then gets an empty label rather than the previous
                        ' cluster's text.
                        labelText = ""
                        AppState.GetScalarText(AppState.ProbePath, labelText)
                        labelRow(StringTable2.GetString(858681589)) = labelText
                        labelTable.Rows.Add(labelRow)
                    Next
                    labelTableName = StringTable2.GetString(858492177)
                    AppState.StoreTable(labelTable, labelTableName)
                    ' After storing, the stored label rows are counted. ProbeLength is zeroed
                    ' first so the result does not start from an earlier query's count.
                    AppState.ProbePath = StringTable2.GetString(858489957)
                    AppState.ProbeLength = 0
                    AppState.GetCount(AppState.ProbePath, AppState.ProbeLength)
                    labelRowCount = CInt(AppState.ProbeLength)
                    ' Fewer label rows than clusters triggers a second pass with a different
                    ' per-cluster query. For example, a ClusterCount of 6 with 4 rows counted
                    ' rebuilds the table; 6 rows counted keeps the first table.
                    If labelRowCount < AppState.ClusterCount Then
                        ' The fallback drops the _filePaths(1) table, reruns the same command as
                        ' the first pass, and then builds a fresh table with the same two columns.
                        AppState.DropTable(_filePaths(1))
                        AppState.ProbePath = StringTable2.GetString(858681383)
                        AppState.ExecuteCommand(AppState.ProbePath)
                        labelTable2 = New DataTable()
                        labelTable2.Columns.Add(StringTable2.GetString(858394088))
                        labelTable2.Columns.Add(StringTable2.GetString(858681589))
                        For _rowIndex = 1 To AppState.ClusterCount
                            labelRow2 = labelTable2.NewRow()
                            If _rowIndex < 10 Then
                                clusterCode = StringTable2.GetString(858418117) & Format(Trim(Str(_rowIndex)), "")
                            Else
                                clusterCode = Format(Trim(Str(_rowIndex)), "")
                            End If
                            labelRow2(StringTable2.GetString(858394088)) = StringTable2.GetString(858482030) & clusterCode
                            ' Only the query prefix and suffix differ from the first pass. The
                            ' cluster code and the first-column value are built the same way.
                            AppState.ProbePath = StringTable2.GetString(858682337) + clusterCode + StringTable2.GetString(858426831)
                            labelText2 = ""
                            AppState.GetScalarText(AppState.ProbePath, labelText2)
                            labelRow2(StringTable2.GetString(858681589)) = labelText2
                            labelTable2.Rows.Add(labelRow2)
                        Next
                        ' The fallback table is stored under the same label table name, replacing
                        ' the first attempt.
                        labelTableName2 = StringTable2.GetString(858492177)
                        AppState.StoreTable(labelTable2, labelTableName2)
                    End If
                    ' The second count below is taken only when the first one is positive.
                    ' Together the two counts set extraCount, extraValue and hasExtraInfo.
                    AppState.ProbePath = StringTable2.GetString(858681938)
                    AppState.ProbeLength = 0
                    AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                    extraCount = CInt(AppState.ProbeLength)
                    If extraCount > 0 Then
                        AppState.ProbePath = StringTable2.GetString(858683430)
                        AppState.ProbeLength = 0
                        AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                        extraValue = CInt(AppState.ProbeLength)
                        hasExtraInfo = 1
                    End If
                End If
            End If
            ' This command runs in every case, even when the label rebuild above was skipped.
            AppState.ProbePath = StringTable2.GetString(858682039)
            AppState.ExecuteCommand(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(858496420)
            AppState.ProbeLength = 0
            ' The resulting classifiedTexts is the denominator for every per-cluster percentage
            ' written later.
            AppState.GetCount(AppState.ProbePath, AppState.ProbeLength)
            classifiedTexts = CInt(AppState.ProbeLength)
            ' ClusterCount is spliced into the query five times, each time as text without a
            ' leading space. With 5 clusters every insertion is "5".
            AppState.ProbePath = StringTable2.GetString(858682652) & Trim(Str(AppState.ClusterCount)) & StringTable2.GetString(858682818) & Trim(Str(AppState.ClusterCount)) & StringTable2.GetString(858682785) & Trim(Str(AppState.ClusterCount)) & StringTable2.GetString(858682814) & Trim(Str(AppState.ClusterCount)) & StringTable2.GetString(858682490) & Trim(Str(AppState.ClusterCount)) & ""
            clusterTable = AppState.GetTable(AppState.ProbePath)
            ' clusterRows is the number of rows the query returned, which can differ from
            ' ClusterCount. It bounds only the cluster listing in the header; the per-cluster
            ' sections loop over ClusterCount.
            clusterRows = clusterTable.Rows.Count
            AppState.ProbePath = StringTable2.GetString(858506473)
            totalTexts = 0
            ' totalTexts is passed directly as the output argument and starts at 0. It is the
            ' denominator for the classified-share percentage in the header.
            AppState.GetCount(AppState.ProbePath, totalTexts)
            ' Profile "P" with 5 clusters gives "P", then string 858682463, "5" and string
            ' 858478742, with string 858471576 appended on the next line.
            baseName = profileName & StringTable2.GetString(858682463) & Trim(Str(AppState.ClusterCount)) & StringTable2.GetString(858478742)
            reportFileName = baseName
            reportFileName = baseName & StringTable2.GetString(858471576)
            ' The dialog opens with the suggested name, filter and title, starting in
            ' AppState.DefaultExportFolder.
            reportDialog = New SaveFileDialog()
            reportDialog.FileName = reportFileName
            reportDialog.Filter = StringTable2.GetString(858468505)
            reportDialog.Title = StringTable2.GetString(858469232)
            reportDialog.InitialDirectory = AppState.DefaultExportFolder
            ' The Or operator evaluates both sides. A cancelled dialog or a blank file name closes
            ' the progress form and writes nothing, while the tables rebuilt above stay as they
            ' are.
            If reportDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Or reportDialog.FileName = "" Then
                FormHost.Forms.ProgressForm.Close()
            Else
                reportPath = reportDialog.FileName
                AppState.PrepareOutputFile(reportPath)
                ' The writer appends, after PrepareOutputFile has removed an existing file.
                Using writer As New StreamWriter(reportDialog.FileName, True)
                    ' These four header lines are written in every read mode, and only the third
                    ' one carries the profile name.
                    writer.WriteLine(StringTable2.GetString(858472292))
                    writer.WriteLine(StringTable2.GetString(858479456))
                    writer.WriteLine(StringTable2.GetString(858510381) & reportProfile & StringTable2.GetString(858682410))
                    writer.WriteLine(StringTable2.GetString(858479573))
                    ' With ReadMode 1431 the date line, the counts, the cluster listing and the
                    ' optional value block are all left out of the header.
                    If AppState.ReadMode <> 1431 Then
                        ' Today and TimeOfDay are read at write time and turned into text by CStr,
                        ' so their layout follows the current culture.
                        writer.WriteLine(StringTable2.GetString(858471939) & CStr(Today) & StringTable2.GetString(858417031) & CStr(TimeOfDay))
                        writer.WriteLine(StringTable2.GetString(858472173))
                        writer.WriteLine(StringTable2.GetString(858472173))
                        ' The share is classifiedTexts over totalTexts times 100: 45 of 60 gives
                        ' 75. That number is formatted with the format string 858383142, read back
                        ' with CDbl and written with Str, which adds a leading space.
                        writer.WriteLine(StringTable2.GetString(858682376) & Str(classifiedTexts) & StringTable2.GetString(858682587) & Str(CDbl(Format(classifiedTexts / totalTexts * 100, StringTable2.GetString(858383142)))) & StringTable2.GetString(858682529) & Str(totalTexts) & StringTable2.GetString(858397353))
                        writer.WriteLine(StringTable2.GetString(858479573))
                        writer.WriteLine(StringTable2.GetString(858671223))
                        writer.WriteLine(StringTable2.GetString(858479573))
                        writer.WriteLine(StringTable2.GetString(858476168))
                        writer.WriteLine(StringTable2.GetString(858510537))
                        ' Listing rows are numbered by position, 1 to clusterRows, rather than by
                        ' any id column. Each row shows its count from column 1 and that count as
                        ' a percentage of classifiedTexts; for example, 12 of 48 gives 25.
                        For _rowIndex = 1 To clusterRows
                            writer.WriteLine(AppState.Messages(266) & Str(_rowIndex) & StringTable2.GetString(858682557) & Str(clusterTable.Rows(_rowIndex - 1)(1)) & StringTable2.GetString(858683239) & Str(CDbl(Format(clusterTable.Rows(_rowIndex - 1)(1) / classifiedTexts * 100, StringTable2.GetString(858383142)))) & StringTable2.GetString(858683220))
                        Next
                        writer.WriteLine(StringTable2.GetString(858483003))
                        writer.WriteLine(StringTable2.GetString(858472593))
                        writer.WriteLine(StringTable2.GetString(858479573))
                        summaryFlag = 0
                        ' The optional value block is written only when the table 858392192
                        ' exists.
                        tableKey = StringTable2.GetString(858392192)
                        If AppState.TableExists(tableKey) Then
                            summaryFlag = 1
                        End If
                        If summaryFlag = 1 Then
                            writer.WriteLine(StringTable2.GetString(858683188))
                            ' The query takes ClusterCount through CInt and CStr. ProbeValue is
                            ' zeroed first, so if the call leaves it untouched the block prints 0.
                            AppState.ProbePath = StringTable2.GetString(858683342) & CStr(CInt(AppState.ClusterCount)) & StringTable2.GetString(858440087)
                            AppState.ProbeValue = 0
                            AppState.GetSingleValue(AppState.ProbePath, AppState.ProbeValue)
                            ' The value is formatted with the format string 858392567, and each
                            ' occurrence of string 858393101 is replaced with 858393109. The
                            ' context scores and the locked branch use the same replacement pair.
                            writer.WriteLine(Replace(Format(AppState.ProbeValue, StringTable2.GetString(858392567)), StringTable2.GetString(858393101), StringTable2.GetString(858393109)))
                            writer.WriteLine(StringTable2.GetString(858479573))
                        End If
                        ' These four lines appear only when OutputMode is 5, the same mode that
                        ' turns on the context section at the end.
                        If AppState.OutputMode = 5 Then
                            writer.WriteLine(StringTable2.GetString(858682990))
                            writer.WriteLine(StringTable2.GetString(858479573))
                            writer.WriteLine(StringTable2.GetString(858682886))
                            writer.WriteLine(StringTable2.GetString(858479573))
                        End If
                    End If
                    ' Every cluster from 1 to ClusterCount is visited. In ReadMode 1431 the
                    ' queries in this loop still run, but nothing in it is written.
                    For _rowIndex = 1 To AppState.ClusterCount
                        clusterIndex = _rowIndex
                        ' The per-cluster value uses the unpadded cluster number through CStr. If
                        ' the call leaves the zeroed ProbeValue untouched, chiSquare stays 0 and
                        ' the cluster fails the 3.84 test below.
                        AppState.ProbePath = StringTable2.GetString(858683049) & CStr(clusterIndex) & StringTable2.GetString(858440087)
                        AppState.ProbeValue = 0
                        AppState.GetSingleValue(AppState.ProbePath, AppState.ProbeValue)
                        chiSquare = AppState.ProbeValue
                        tableFlag = 0
                        ' The existence check is repeated for each cluster, so it reflects any
                        ' drop made by the fallback label pass.
                        If AppState.TableExists(_filePaths(1)) Then
                            tableFlag = 1
                        End If
                        If tableFlag = 1 Then
                            AppState.ProbePath = StringTable2.GetString(858683430)
                            ' This table is fetched only to read its first column caption, which
                            ' decides which of two queries supplies the label.
                            extraTable = AppState.GetTable(AppState.ProbePath)
                            firstCaption = extraTable.Columns(0).Caption
                            If _rowIndex < 10 Then
                                clusterCode = StringTable2.GetString(858418117) & Format(Trim(Str(_rowIndex)), "")
                            Else
                                clusterCode = Format(Trim(Str(_rowIndex)), "")
                            End If
                            ' String 858394088 is the same name given to the first column of the
                            ' label table built above. A match selects the first query form, and
                            ' any other caption selects the second.
                            If firstCaption = StringTable2.GetString(858394088) Then
                                AppState.ProbePath = StringTable2.GetString(858687813) + clusterCode + StringTable2.GetString(858687970)
                            Else
                                AppState.ProbePath = StringTable2.GetString(858687943) + clusterCode + StringTable2.GetString(858392824)
                            End If
                            extraRows = AppState.GetTable(AppState.ProbePath)
                            ' The label is column 1 of the last returned row. The query must
                            ' return at least one row: with none, lastRowIndex is -1 and Rows(-1)
                            ' throws.
                            lastRowIndex = extraRows.Rows.Count - 1
                            lastLabel = extraRows.Rows(CInt(lastRowIndex))(1)
                        End If
                        If AppState.ReadMode <> 1431 Then
                            writer.WriteLine(StringTable2.GetString(858472173))
                            ' The section header carries the cluster number, with the leading
                            ' space from Str, and the label in upper case.
                            writer.WriteLine(StringTable2.GetString(858687901) & Str(_rowIndex) & StringTable2.GetString(858687562) & UCase(lastLabel) & StringTable2.GetString(858687529))
                            writer.WriteLine(StringTable2.GetString(858479573))
                            ' A cluster at or above 3.84 gets two tables; for example, 3.84 passes
                            ' and 3.83 writes the single alternative line instead.
                            If chiSquare >= 3.84 Then
                                writer.WriteLine(StringTable2.GetString(858476168))
                                writer.WriteLine(StringTable2.GetString(858687494))
                                writer.WriteLine(StringTable2.GetString(858477703))
                                If _rowIndex < 10 Then
                                    clusterCode = StringTable2.GetString(858418117) & Format(Trim(Str(_rowIndex)), "")
                                Else
                                    clusterCode = Format(Trim(Str(_rowIndex)), "")
                                End If
                                AppState.ProbePath = StringTable2.GetString(858687673) + clusterCode + StringTable2.GetString(858688265)
                                specificityTable = AppState.GetTable(AppState.ProbePath)
                                specificityRows = specificityTable.Rows.Count
                                For rowNo = 1 To specificityRows
                                    For colNo = 2 To 5
                                        ' A value containing string 858393101 is parsed with CDbl,
                                        ' which follows the current culture, and rewritten with
                                        ' Str, which always uses a period and a leading space for
                                        ' non-negative numbers. Other values are written trimmed
                                        ' as they stand.
                                        If InStr(1, CStr(specificityTable.Rows(rowNo - 1)(colNo)), StringTable2.GetString(858393101)) > 0 Then
                                            writer.WriteLine(StringTable2.GetString(858483066) & Str(CDbl(Trim(CStr(specificityTable.Rows(rowNo - 1)(colNo))))) & StringTable2.GetString(858472557))
                                        Else
                                            writer.WriteLine(StringTable2.GetString(858483066) & Trim(CStr(specificityTable.Rows(rowNo - 1)(colNo))) & StringTable2.GetString(858472557))
                                        End If
                                    Next
                                    writer.WriteLine(StringTable2.GetString(858482987))
                                Next
                                writer.WriteLine(StringTable2.GetString(858483003))
                                writer.WriteLine(StringTable2.GetString(858472593))
                                writer.WriteLine(StringTable2.GetString(858479573))
                                writer.WriteLine(StringTable2.GetString(858479573))
                                If _rowIndex < 10 Then
                                    clusterCode = StringTable2.GetString(858418117) & Format(Trim(Str(_rowIndex)), "")
                                Else
                                    clusterCode = Format(Trim(Str(_rowIndex)), "")
                                End If
                                ' The query mixes the padded cluster code, ClusterCount twice and
                                ' the unpadded cluster number. For cluster 3 of 5 it gets the
                                ' padded 3, then "5", "5" and "3".
                                AppState.ProbePath = StringTable2.GetString(858688500) + clusterCode + StringTable2.GetString(858688211) + Trim(Str(AppState.ClusterCount)) + StringTable2.GetString(858688891) + Trim(Str(AppState.ClusterCount)) + StringTable2.GetString(858374746) + Trim(Str(_rowIndex)) + StringTable2.GetString(858688861)
                                typicalTable = AppState.GetTable(AppState.ProbePath)
                                typicalRows = typicalTable.Rows.Count
                                writer.WriteLine(StringTable2.GetString(858476168))
                                writer.WriteLine(StringTable2.GetString(858688779))
                                writer.WriteLine(StringTable2.GetString(858477703))
                                ' Typical rows are written from columns 0 to 3, using the same
                                ' value rule and markers as the specificity rows.
                                For rowNo = 1 To typicalRows
                                    For colNo = 0 To 3
                                        If InStr(1, CStr(typicalTable.Rows(rowNo - 1)(colNo)), StringTable2.GetString(858393101)) > 0 Then
                                            writer.WriteLine(StringTable2.GetString(858483066) & Str(CDbl(Trim(CStr(typicalTable.Rows(rowNo - 1)(colNo))))) & StringTable2.GetString(858472557))
                                        Else
                                            writer.WriteLine(StringTable2.GetString(858483066) & Trim(CStr(typicalTable.Rows(rowNo - 1)(colNo))) & StringTable2.GetString(858472557))
                                        End If
                                    Next
                                    writer.WriteLine(StringTable2.GetString(858482987))
                                Next
                                writer.WriteLine(StringTable2.GetString(858483003))
                                writer.WriteLine(StringTable2.GetString(858472593))
                                writer.WriteLine(StringTable2.GetString(858479573))
                            Else
                                ' Clusters below the threshold get only this line and a separator,
                                ' with no tables.
                                writer.WriteLine(StringTable2.GetString(858688614))
                                writer.WriteLine(StringTable2.GetString(858479573))
                            End If
                        End If
                    Next
                    ' This assignment changes the shared AppState.OutputMode, so it stays 5 after
                    ' the method returns. That makes ReadMode 1431 always produce the context
                    ' section.
                    If AppState.ReadMode = 1431 Then
                        AppState.OutputMode = 5
                    End If
                    If AppState.OutputMode = 5 Then
                        writer.WriteLine(StringTable2.GetString(858472173))
                        ' In ReadMode 1431 the context section omits its first two lines.
                        ' Everything after them is written in every mode that reaches here.
                        If AppState.ReadMode <> 1431 Then
                            writer.WriteLine(StringTable2.GetString(858688530))
                            writer.WriteLine(StringTable2.GetString(858479573))
                        End If
                        writer.WriteLine(StringTable2.GetString(858688714))
                        writer.WriteLine(StringTable2.GetString(858472173))
                        writer.WriteLine(StringTable2.GetString(858479224))
                        writer.WriteLine(StringTable2.GetString(858472173))
                        writer.WriteLine(StringTable2.GetString(858479109))
                        writer.WriteLine(StringTable2.GetString(858472173))
                        ' The labels must be loaded before the loop, because each context header
                        ' reads AppState.ClusterLabels.
                        LoadClusterLabels()
                        For _rowIndex = 1 To AppState.ClusterCount
                            writer.WriteLine(StringTable2.GetString(858472173))
                            ' Each cluster gets a heading here even when its value below fails the
                            ' threshold and no segments follow.
                            writer.WriteLine(StringTable2.GetString(858687901) & Str(_rowIndex) & StringTable2.GetString(858395654))
                            writer.WriteLine(StringTable2.GetString(858479573))
                            clusterIndex = _rowIndex
                            ' This threshold value comes from a different query than the one in
                            ' the per-cluster loop above. The cluster number is again unpadded.
                            AppState.ProbePath = StringTable2.GetString(858689390) & CStr(clusterIndex) & StringTable2.GetString(858397353)
                            AppState.ProbeValue = 0
                            AppState.GetSingleValue(AppState.ProbePath, AppState.ProbeValue)
                            chiSquare = AppState.ProbeValue
                            If chiSquare >= 3.84 Then
                                ' Segment rows are read by position: column 0 is a score, column 1
                                ' a text key, column 2 a text number and column 3 the segment
                                ' text.
                                AppState.ProbePath = StringTable2.GetString(858689372) & Trim(Str(AppState.ClusterCount)) & StringTable2.GetString(858689492) & Trim(Str(AppState.ClusterCount)) & StringTable2.GetString(858374746) & Trim(Str(_rowIndex)) & StringTable2.GetString(858689114)
                                segmentTable = AppState.GetTable(AppState.ProbePath)
                                For segmentIndex = 0 To segmentTable.Rows.Count - 1
                                    textKey = segmentTable.Rows(segmentIndex)(1)
                                    ' The text key is spliced into the query that returns the
                                    ' variables for that text. Each variable is later appended to
                                    ' the header.
                                    AppState.ProbePath = StringTable2.GetString(858468748) & textKey & ""
                                    variableTable = AppState.GetTable(AppState.ProbePath)
                                    variableCount = variableTable.Rows.Count
                                    ' With at least two labels loaded, text key 3 shows
                                    ' ClusterLabels(2), since the keys start at 1. With zero or
                                    ' one label, labelsFlag decides whether the raw key is shown
                                    ' or the header starts empty.
                                    If AppState.ClusterLabels.Count > 1 Then
                                        contextHeader = StringTable2.GetString(858479284) & Trim(AppState.ClusterLabels(CInt(textKey - 1)).ToString())
                                    ElseIf labelsFlag = 1 Then
                                        contextHeader = StringTable2.GetString(858479238) & Trim(CStr(textKey))
                                    Else
                                        contextHeader = ""
                                    End If
                                    ' Each variable row appends separator 858457869 and its
                                    ' 858444171 column. Two rows give the base header plus
                                    ' separator, value one, separator, value two.
                                    For colNo = 1 To variableCount
                                        contextHeader = contextHeader & StringTable2.GetString(858457869) & variableTable.Rows(colNo - 1)(StringTable2.GetString(858444171)).ToString()
                                    Next
                                    textNumber = segmentTable.Rows(segmentIndex)(2)
                                    contextText = CStr(segmentTable.Rows(segmentIndex)(3))
                                    writer.WriteLine(StringTable2.GetString(858479252) & contextHeader & StringTable2.GetString(858479994))
                                    writer.WriteLine(StringTable2.GetString(858472173))
                                    ' The score uses format string 858459066 and then gets the
                                    ' same string replacement as the value block.
                                    writer.WriteLine(StringTable2.GetString(858479941) & Replace(Format(segmentTable.Rows(segmentIndex)(0), StringTable2.GetString(858459066)), StringTable2.GetString(858393101), StringTable2.GetString(858393109)) & StringTable2.GetString(858447751))
                                    writer.WriteLine(StringTable2.GetString(858472173))
                                    writer.WriteLine(StringTable2.GetString(858472173))
                                    textNumberKey = textNumber
                                    ' Same padding rule as the cluster codes, built without the
                                    ' Format call.
                                    If _rowIndex < 10 Then
                                        clusterSuffix = StringTable2.GetString(858418117) & Trim(Str(_rowIndex))
                                    Else
                                        clusterSuffix = Trim(Str(_rowIndex))
                                    End If
                                    ' This query returns the words found in this text for this
                                    ' cluster: column 0 is the word and column 1 the value
                                    ' compared with 3.84.
                                    AppState.ProbePath = StringTable2.GetString(858689033) & clusterSuffix & StringTable2.GetString(858685731) & textNumberKey & StringTable2.GetString(858516809)
                                    contextWords = AppState.GetTable(AppState.ProbePath)
                                    wordCount = contextWords.Rows.Count
                                    For wordNo = 1 To wordCount
                                        matchPos = 0
                                        ' The search restarts one position past the previous hit
                                        ' in the rebuilt text, which now includes the inserted
                                        ' marks. The loop ends only when InStr returns 0.
                                        Do
                                            ' Both the segment and the word are wrapped in string
                                            ' 858397869 and compared in upper case, so a match is
                                            ' found regardless of case. The wrapping lets words at
                                            ' the very start or end of the text match as well.
                                            ' Because the text and the word get the same wrapping,
                                            ' the hit position in the padded text equals the
                                            ' word's 1-based start in contextText.
                                            matchPos = InStr(matchPos + 1, StringTable2.GetString(858397869) & UCase(contextText) & StringTable2.GetString(858397869), StringTable2.GetString(858397869) & UCase(contextWords.Rows(wordNo - 1)(0)) & StringTable2.GetString(858397869))
                                            If matchPos > 0 Then
                                                ' Words valued at 3.84 or more get opening mark
                                                ' 858468817 and others get 858332151, and both are
                                                ' closed with 858468785. Mid copies the word from
                                                ' contextText, so its original casing is kept.
                                                If contextWords.Rows(wordNo - 1)(1) >= 3.84 Then
                                                    contextText = Strings.Left(contextText, matchPos - 1) & StringTable2.GetString(858468817) & Mid(contextText, matchPos, Len(contextWords.Rows(wordNo - 1)(0))) & StringTable2.GetString(858468785) & Mid(contextText, matchPos + Len(contextWords.Rows(wordNo - 1)(0)))
                                                Else
                                                    contextText = Strings.Left(contextText, matchPos - 1) & StringTable2.GetString(858332151) & Mid(contextText, matchPos, Len(contextWords.Rows(wordNo - 1)(0))) & StringTable2.GetString(858468785) & Mid(contextText, matchPos + Len(contextWords.Rows(wordNo - 1)(0)))
                                                End If
                                            End If
                                        Loop While matchPos <> 0
                                    Next
                                    ' The per-segment tables are disposed inside the loop. The
                                    ' segment table itself is disposed once all its rows are done.
                                    variableTable.Dispose()
                                    contextWords.Dispose()
                                    AppState.FormatOutputText(contextText)
                                    writer.WriteLine(StringTable2.GetString(858479704))
                                    writer.WriteLine(contextText)
                                    writer.WriteLine(StringTable2.GetString(858468785))
                                    writer.WriteLine(StringTable2.GetString(858472173))
                                    writer.WriteLine(StringTable2.GetString(858472173))
                                Next
                                segmentTable.Dispose()
                            End If
                        Next
                        ' The summary table stored at the start is dropped only on this path. When
                        ' OutputMode is not 5 it stays stored after the method returns.
                        tableKey = StringTable2.GetString(858307435)
                        AppState.DropTable(tableKey)
                    End If
                    writer.WriteLine(StringTable2.GetString(858479573))
                    writer.WriteLine(StringTable2.GetString(858479672))
                    ' FileClose(3) acts on runtime file number 3 and is separate from the
                    ' StreamWriter.
                    FileClose(3)
                    ' Closing the writer flushes the file before Process.Start opens it; the
                    ' disposal at the end of the Using block then has nothing left to flush.
                    writer.Close()
                    FormHost.Forms.ProgressForm.Close()
                    Process.Start(reportDialog.FileName)
                End Using
            End If
        Else
            ' The locked branch uses the same progress form setup with title Messages(1059) and no
            ' Refresh call.
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            FormHost.Forms.ProgressForm.Text = AppState.Messages(1059)
            FormHost.Forms.ProgressForm.HeaderLabel.Text = AppState.Messages(422)
            FormHost.Forms.ProgressForm.MessageLabel.Text = UCase(AppState.Messages(219))
            FormHost.Forms.ProgressForm.HeaderLabel.Visible = True
            FormHost.Forms.ProgressForm.MessageLabel.Visible = True
            FormHost.Forms.ProgressForm.OkButton.Visible = False
            FormHost.Forms.ProgressForm.InfoLabel.Visible = False
            FormHost.Forms.ProgressForm.FirstOption.Visible = False
            FormHost.Forms.ProgressForm.SecondOption.Visible = False
            FormHost.Forms.ProgressForm.ProgressIndicator.Visible = False
            FormHost.Forms.ProgressForm.ProgressIndicator.Visible = True
            FormHost.Forms.ProgressForm.Show()
            reportProfile = AppState.ProfileName
            profileName = AppState.ProfileName
            ' The suggested name uses middle string 858685701 instead of the unlocked branch's
            ' string.
            baseName = profileName & StringTable2.GetString(858685701) & Trim(Str(AppState.ClusterCount)) & StringTable2.GetString(858478742)
            reportFileName = baseName & StringTable2.GetString(858471576)
            exportDialog = New SaveFileDialog()
            exportDialog.FileName = reportFileName
            exportDialog.Filter = StringTable2.GetString(858468505)
            exportDialog.Title = StringTable2.GetString(858469232)
            exportDialog.InitialDirectory = AppState.DefaultExportFolder
            ' Here the dialog comes first, so cancelling leaves every table untouched.
            If exportDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Or exportDialog.FileName = "" Then
                FormHost.Forms.ProgressForm.Close()
            Else
                exportPath = exportDialog.FileName
                AppState.PrepareOutputFile(exportPath)
                ' All the table rebuilding below runs with the output file already open. The
                ' header is written only after the summary and label work is finished.
                Using exportWriter As New StreamWriter(exportDialog.FileName, True)
                    tableKey = StringTable2.GetString(858307435)
                    AppState.DropTable(tableKey)
                    AppState.ProbePath = StringTable2.GetString(858377942)
                    AppState.ExecuteCommand(AppState.ProbePath)
                    ' The summary table is built exactly as in the unlocked branch: the same
                    ' columns, cluster prefixes and ratio.
                    exportSummaryTable = New DataTable()
                    exportSummaryTable.Columns.Add(StringTable2.GetString(858327829))
                    exportSummaryTable.Columns.Add(StringTable2.GetString(858374437))
                    exportSummaryTable.Columns.Add(StringTable2.GetString(858444171))
                    exportSummaryTable.Columns.Add(StringTable2.GetString(858328033))
                    exportSummaryTable.Columns.Add(StringTable2.GetString(858328041))
                    exportSummaryTable.Columns.Add(StringTable2.GetString(858284688))
                    exportSummaryTable.Columns.Add(StringTable2.GetString(858261368))
                    For clusterNo = 1 To AppState.ClusterCount
                        clusterText = Trim(Str(clusterNo))
                        AppState.ProbePath = StringTable2.GetString(858374451) + clusterText + StringTable2.GetString(858374632) + clusterText + StringTable2.GetString(858374615) + clusterText + StringTable2.GetString(858374157) + clusterText + StringTable2.GetString(858465387)
                        exportWordTable = AppState.GetTable(AppState.ProbePath)
                        For _rowIndex = 0 To exportWordTable.Rows.Count - 1
                            exportSummaryRow = exportSummaryTable.NewRow()
                            If clusterText < 10 Then
                                exportSummaryRow(StringTable2.GetString(858327829)) = StringTable2.GetString(858374393) & String.Format(StringTable2.GetString(858328414), clusterText)
                            Else
                                exportSummaryRow(StringTable2.GetString(858327829)) = StringTable2.GetString(858287121) & String.Format(StringTable2.GetString(858328414), clusterText)
                            End If
                            exportSummaryRow(StringTable2.GetString(858374437)) = StringTable2.GetString(858293968)
                            exportSummaryRow(StringTable2.GetString(858444171)) = exportWordTable.Rows(_rowIndex)(0)
                            exportSummaryRow(StringTable2.GetString(858328033)) = exportWordTable.Rows(_rowIndex)(1)
                            exportSummaryRow(StringTable2.GetString(858328041)) = exportWordTable.Rows(_rowIndex)(2)
                            exportSummaryRow(StringTable2.GetString(858284688)) = exportWordTable.Rows(_rowIndex)(3)
                            exportSummaryRow(StringTable2.GetString(858261368)) = exportWordTable.Rows(_rowIndex)(2) / exportWordTable.Rows(_rowIndex)(3)
                            exportSummaryTable.Rows.Add(exportSummaryRow)
                        Next
                    Next
                    exportSummaryName = StringTable2.GetString(858307435)
                    AppState.StoreTable(exportSummaryTable, exportSummaryName)
                    ' Unless ReadMode is 45, this branch drops and rebuilds the label table under
                    ' name 858380373, with no separate check for ReadMode 1431.
                    If AppState.ReadMode <> 45 Then
                        tableKey = StringTable2.GetString(858380373)
                        AppState.DropTable(tableKey)
                    End If
                    AppState.ProbePath = StringTable2.GetString(858681642)
                    AppState.ExecuteCommand(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetString(858681825)
                    AppState.ExecuteCommand(AppState.ProbePath)
                    If AppState.ReadMode <> 45 Then
                        tableKey = StringTable2.GetString(858380373)
                        AppState.DropTable(tableKey)
                        AppState.ProbePath = StringTable2.GetString(858685716)
                        AppState.ExecuteCommand(AppState.ProbePath)
                        exportLabelTable = New DataTable()
                        exportLabelTable.Columns.Add(StringTable2.GetString(858394088))
                        exportLabelTable.Columns.Add(StringTable2.GetString(858681589))
                        For _rowIndex = 1 To AppState.ClusterCount
                            exportLabelRow = exportLabelTable.NewRow()
                            If _rowIndex < 10 Then
                                clusterCode = StringTable2.GetString(858418117) & Format(Trim(Str(_rowIndex)), "")
                            Else
                                clusterCode = Format(Trim(Str(_rowIndex)), "")
                            End If
                            exportLabelRow(StringTable2.GetString(858394088)) = StringTable2.GetString(858482030) & clusterCode
                            AppState.ProbePath = StringTable2.GetString(858681544) + clusterCode + StringTable2.GetString(858392976)
                            exportLabelText = ""
                            AppState.GetScalarText(AppState.ProbePath, exportLabelText)
                            exportLabelRow(StringTable2.GetString(858681589)) = exportLabelText
                            exportLabelTable.Rows.Add(exportLabelRow)
                        Next
                        exportLabelName = StringTable2.GetString(858380373)
                        AppState.StoreTable(exportLabelTable, exportLabelName)
                        ' The same fallback rule applies: fewer stored label rows than clusters
                        ' triggers a second pass with another per-cluster query.
                        AppState.ProbePath = StringTable2.GetString(858685864)
                        AppState.ProbeLength = 0
                        AppState.GetCount(AppState.ProbePath, AppState.ProbeLength)
                        labelRowCount = CInt(AppState.ProbeLength)
                        If labelRowCount < AppState.ClusterCount Then
                            tableKey = StringTable2.GetString(858380373)
                            AppState.DropTable(tableKey)
                            AppState.ProbePath = StringTable2.GetString(858685716)
                            AppState.ExecuteCommand(AppState.ProbePath)
                            exportLabelTable2 = New DataTable()
                            exportLabelTable2.Columns.Add(StringTable2.GetString(858394088))
                            exportLabelTable2.Columns.Add(StringTable2.GetString(858681589))
                            For _rowIndex = 1 To AppState.ClusterCount
                                exportLabelRow2 = exportLabelTable2.NewRow()
                                If _rowIndex < 10 Then
                                    clusterCode = StringTable2.GetString(858418117) & Format(Trim(Str(_rowIndex)), "")
                                Else
                                    clusterCode = Format(Trim(Str(_rowIndex)), "")
                                End If
                                exportLabelRow2(StringTable2.GetString(858394088)) = StringTable2.GetString(858482030) & clusterCode
                                ' The fallback here changes only the query prefix and keeps the
                                ' first pass's suffix.
                                AppState.ProbePath = StringTable2.GetString(858682337) + clusterCode + StringTable2.GetString(858392976)
                                exportLabelText2 = ""
                                AppState.GetScalarText(AppState.ProbePath, exportLabelText2)
                                exportLabelRow2(StringTable2.GetString(858681589)) = exportLabelText2
                                exportLabelTable2.Rows.Add(exportLabelRow2)
                            Next
                            exportLabelName2 = StringTable2.GetString(858380373)
                            AppState.StoreTable(exportLabelTable2, exportLabelName)
                        End If
                        ' These counts follow the same pattern as in the unlocked branch but use
                        ' this branch's own queries.
                        AppState.ProbePath = StringTable2.GetString(858685846)
                        AppState.ProbeLength = 0
                        AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                        extraCount = CInt(AppState.ProbeLength)
                        If extraCount > 0 Then
                            AppState.ProbePath = StringTable2.GetString(858685695)
                            AppState.ProbeLength = 0
                            AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                            extraValue = CInt(AppState.ProbeLength)
                            hasExtraInfo = 1
                        End If
                    End If
                    AppState.ProbePath = StringTable2.GetString(858682039)
                    AppState.ExecuteCommand(AppState.ProbePath)
                    ' classifiedTexts comes from a different query than in the unlocked branch,
                    ' and no total is read. As a result the header carries no share of the total.
                    AppState.ProbePath = StringTable2.GetString(858377461)
                    AppState.ProbeLength = 0
                    AppState.GetCount(AppState.ProbePath, AppState.ProbeLength)
                    classifiedTexts = CInt(AppState.ProbeLength)
                    ' ClusterCount is spliced into this query four times.
                    AppState.ProbePath = StringTable2.GetString(858376944) & Trim(Str(AppState.ClusterCount)) & StringTable2.GetString(858685613) & Trim(Str(AppState.ClusterCount)) & StringTable2.GetString(858682785) & Trim(Str(AppState.ClusterCount)) & StringTable2.GetString(858685590) & Trim(Str(AppState.ClusterCount)) & ""
                    exportClusterTable = AppState.GetTable(AppState.ProbePath)
                    clusterRows = exportClusterTable.Rows.Count
                    exportWriter.WriteLine(StringTable2.GetString(858472292))
                    exportWriter.WriteLine(StringTable2.GetString(858686294))
                    exportWriter.WriteLine(StringTable2.GetString(858472173))
                    exportWriter.WriteLine(StringTable2.GetString(858471939) & CStr(Today) & StringTable2.GetString(858417031) & CStr(TimeOfDay))
                    exportWriter.WriteLine(StringTable2.GetString(858479573))
                    exportWriter.WriteLine(StringTable2.GetString(858510381) & reportProfile & StringTable2.GetString(858682410))
                    exportWriter.WriteLine(StringTable2.GetString(858479573))
                    ' This line carries only the classified count, with Str's leading space.
                    exportWriter.WriteLine(StringTable2.GetString(858686230) & Str(classifiedTexts) & StringTable2.GetString(858395654))
                    exportWriter.WriteLine(StringTable2.GetString(858479573))
                    exportWriter.WriteLine(StringTable2.GetString(858476168))
                    exportWriter.WriteLine(StringTable2.GetString(858510537))
                    ' The listing is identical to the unlocked branch: rows are numbered by
                    ' position and each count is shown as a percentage of classifiedTexts.
                    For _rowIndex = 1 To clusterRows
                        exportWriter.WriteLine(AppState.Messages(266) & Str(_rowIndex) & StringTable2.GetString(858682557) & Str(exportClusterTable.Rows(_rowIndex - 1)(1)) & StringTable2.GetString(858683239) & Str(CDbl(Format(exportClusterTable.Rows(_rowIndex - 1)(1) / classifiedTexts * 100, StringTable2.GetString(858383142)))) & StringTable2.GetString(858683220))
                    Next
                    exportWriter.WriteLine(StringTable2.GetString(858483003))
                    exportWriter.WriteLine(StringTable2.GetString(858472593))
                    ' This block is written only when table 858392192 exists, with the same query
                    ' and formatting as the unlocked branch's value block.
                    tableFlag = 0
                    tableKey = StringTable2.GetString(858392192)
                    If AppState.TableExists(tableKey) Then
                        tableFlag = 1
                    End If
                    If tableFlag = 1 Then
                        exportWriter.WriteLine(StringTable2.GetString(858479573))
                        exportWriter.WriteLine(StringTable2.GetString(858686410))
                        AppState.ProbePath = StringTable2.GetString(858683342) & CStr(CInt(AppState.ClusterCount)) & StringTable2.GetString(858440087)
                        AppState.ProbeValue = 0
                        AppState.GetSingleValue(AppState.ProbePath, AppState.ProbeValue)
                        exportWriter.WriteLine(Replace(Format(AppState.ProbeValue, StringTable2.GetString(858392567)), StringTable2.GetString(858393101), StringTable2.GetString(858393109)))
                    End If
                    exportWriter.WriteLine(StringTable2.GetString(858479573))
                    exportWriter.WriteLine(StringTable2.GetString(858686365))
                    exportWriter.WriteLine(StringTable2.GetString(858479573))
                    ' In this branch every cluster gets both tables; no threshold value is read or
                    ' tested.
                    For _rowIndex = 1 To AppState.ClusterCount
                        exportWriter.WriteLine(StringTable2.GetString(858472173))
                        tableFlag = 0
                        ' Whether to look up a label depends on this branch's own label table, not
                        ' on _filePaths(1).
                        tableKey = StringTable2.GetString(858380373)
                        If AppState.TableExists(tableKey) Then
                            tableFlag = 1
                        End If
                        If tableFlag = 1 Then
                            AppState.ProbePath = StringTable2.GetString(858685695)
                            exportExtraTable = AppState.GetTable(AppState.ProbePath)
                            firstCaption = exportExtraTable.Columns(0).Caption
                            If _rowIndex < 10 Then
                                clusterCode = StringTable2.GetString(858418117) & Format(Trim(Str(_rowIndex)), "")
                            Else
                                clusterCode = Format(Trim(Str(_rowIndex)), "")
                            End If
                            ' The first column caption chooses between two queries, as in the
                            ' unlocked branch. The result again needs at least one row, because
                            ' the last row's column 1 is read.
                            If firstCaption = StringTable2.GetString(858394088) Then
                                AppState.ProbePath = StringTable2.GetString(858685999) + clusterCode + StringTable2.GetString(858686158)
                            Else
                                AppState.ProbePath = StringTable2.GetString(858686129) + clusterCode + StringTable2.GetString(858686801)
                            End If
                            exportExtraRows = AppState.GetTable(AppState.ProbePath)
                            exportLastRow = exportExtraRows.Rows.Count - 1
                            lastLabel = exportExtraRows.Rows(CInt(exportLastRow))(1)
                        End If
                        exportWriter.WriteLine(StringTable2.GetString(858687901) & Str(_rowIndex) & StringTable2.GetString(858687562) & UCase(lastLabel) & StringTable2.GetString(858687529))
                        exportWriter.WriteLine(StringTable2.GetString(858479573))
                        exportWriter.WriteLine(StringTable2.GetString(858476168))
                        exportWriter.WriteLine(StringTable2.GetString(858687494))
                        exportWriter.WriteLine(StringTable2.GetString(858477703))
                        If _rowIndex < 10 Then
                            clusterCode = StringTable2.GetString(858418117) & Format(Trim(Str(_rowIndex)), "")
                        Else
                            clusterCode = Format(Trim(Str(_rowIndex)), "")
                        End If
                        ' The specificity query matches the unlocked branch, and its columns 2 to
                        ' 5 are written with the same value rule.
                        AppState.ProbePath = StringTable2.GetString(858687673) + clusterCode + StringTable2.GetString(858688265)
                        exportSpecificityTable = AppState.GetTable(AppState.ProbePath)
                        specificityRows = exportSpecificityTable.Rows.Count
                        For rowNo = 1 To specificityRows
                            For colNo = 2 To 5
                                If InStr(1, CStr(exportSpecificityTable.Rows(rowNo - 1)(colNo)), StringTable2.GetString(858393101)) > 0 Then
                                    exportWriter.WriteLine(StringTable2.GetString(858483066) & Str(CDbl(Trim(CStr(exportSpecificityTable.Rows(rowNo - 1)(colNo))))) & StringTable2.GetString(858472557))
                                Else
                                    exportWriter.WriteLine(StringTable2.GetString(858483066) & Trim(CStr(exportSpecificityTable.Rows(rowNo - 1)(colNo))) & StringTable2.GetString(858472557))
                                End If
                            Next
                            exportWriter.WriteLine(StringTable2.GetString(858482987))
                        Next
                        exportWriter.WriteLine(StringTable2.GetString(858483003))
                        exportWriter.WriteLine(StringTable2.GetString(858472593))
                        exportWriter.WriteLine(StringTable2.GetString(858479573))
                        If _rowIndex < 10 Then
                            clusterCode = StringTable2.GetString(858418117) & Format(Trim(Str(_rowIndex)), "")
                        Else
                            clusterCode = Format(Trim(Str(_rowIndex)), "")
                        End If
                        ' Only the leading parts of this typical query differ from the unlocked
                        ' branch. It still embeds the padded code, ClusterCount twice and the
                        ' unpadded cluster number.
                        AppState.ProbePath = StringTable2.GetString(858686777) + clusterCode + StringTable2.GetString(858686489) + Trim(Str(AppState.ClusterCount)) + StringTable2.GetString(858686599) + Trim(Str(AppState.ClusterCount)) + StringTable2.GetString(858374746) + Trim(Str(_rowIndex)) + StringTable2.GetString(858688861)
                        exportTypicalTable = AppState.GetTable(AppState.ProbePath)
                        typicalRows = exportTypicalTable.Rows.Count
                        exportWriter.WriteLine(StringTable2.GetString(858476168))
                        exportWriter.WriteLine(StringTable2.GetString(858688779))
                        exportWriter.WriteLine(StringTable2.GetString(858477703))
                        For rowNo = 1 To typicalRows
                            For colNo = 0 To 3
                                If InStr(1, CStr(exportTypicalTable.Rows(rowNo - 1)(colNo)), StringTable2.GetString(858393101)) > 0 Then
                                    exportWriter.WriteLine(StringTable2.GetString(858483066) & Str(CDbl(Trim(CStr(exportTypicalTable.Rows(rowNo - 1)(colNo))))) & StringTable2.GetString(858472557))
                                Else
                                    exportWriter.WriteLine(StringTable2.GetString(858483066) & Trim(CStr(exportTypicalTable.Rows(rowNo - 1)(colNo))) & StringTable2.GetString(858472557))
                                End If
                            Next
                            exportWriter.WriteLine(StringTable2.GetString(858482987))
                        Next
                        exportWriter.WriteLine(StringTable2.GetString(858483003))
                        exportWriter.WriteLine(StringTable2.GetString(858472593))
                        exportWriter.WriteLine(StringTable2.GetString(858479573))
                    Next
                    exportWriter.WriteLine(StringTable2.GetString(858479672))
                End Using
                ' These calls run after End Using, so the writer is already disposed and the file
                ' complete when it is opened.
                FormHost.Forms.ProgressForm.Close()
                Process.Start(exportDialog.FileName)
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Fills AppState.ClusterLabels from column 1 of the group label table that BuildSessionTables
    ''' reads, one label per cluster in row order.
    ''' </summary>
    Private Sub LoadClusterLabels()
        Dim labelTable As DataTable
        ' The query depends on AppState._isLocked. ExportReport calls this method only from its
        ' unlocked branch, so that call always uses the first query.
        If AppState._isLocked = False Then
            AppState.ProbePath = StringTable2.GetText(858670067)
        Else
            AppState.ProbePath = StringTable2.GetText(858669637)
        End If
        ' This uses AppState.QueryTable, unlike the GetTable calls in ExportReport.
        labelTable = AppState.QueryTable(AppState.ProbePath)
        ' ReDim sizes the array to the row count and replaces any earlier labels. With zero rows
        ' the bound is -1 and the array is empty, so a context header then falls back to
        ' labelsFlag.
        ReDim AppState.ClusterLabels(labelTable.Rows.Count - 1)
        For i As Integer = 0 To labelTable.Rows.Count - 1
            ' Labels are taken in row order, so label i belongs to cluster i + 1 when ExportReport
            ' looks them up by text key minus 1. Column 1 must not be DBNull, which CStr cannot
            ' convert.
            AppState.ClusterLabels(i) = CStr(labelTable.Rows(i)(1))
        Next
    End Sub

End Class
