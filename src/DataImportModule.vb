' Builds a result table of label, item and value rows from one of six database sources picked by
' the integer e, then saves that table and writes an HTML-like report file around a dump of
' several queried tables. Each case fills the same three-column DataTable, prm_scopri, from its
' own queries and thresholds, and can abort early with a message after dropping the working table.
' After the switch the table is stored under a fixed key through AppState.SaveTable, and a save
' dialog chooses the output path. Every table named by a listing query is serialised into
' AppState.CsvBuffer, wrapped in language-dependent header and footer text, written to the file
' and opened. AppState.ProbePath is reused as the scratch query string for every call, so each
' query must be assigned just before the call that reads it.
Imports Microsoft.VisualBasic.CompilerServices

Partial Module DataImportModule

    Public Sub ExportReport(ByVal e As Integer)

        Dim fileExtension As String
        Dim footerText As String
        Dim headerText As String
        Dim tableNames() As String
        Dim dataFolder As String
        Dim tableKey As String
        Dim defaultFileName As String
        Dim reportText As String
        Dim SaveFileDialog1 As SaveFileDialog
        ' prm_scopri collects every output row whatever the case; it is saved under the fixed key
        ' at the end and dropped again once the export is written or cancelled.
        Dim prm_scopri As System.Data.DataTable
        Dim tableList As System.Data.DataTable
        Dim rowIndex As Integer
        ' sogliausata is the minimum value a cell must reach in case 1 before it is copied into
        ' the result table.
        Dim sogliausata As Single
        Dim percent As Integer
        Dim dataFlag As Short
        Dim transposed As System.Data.DataTable
        Dim columnIndex As Integer
        Dim newRow As System.Data.DataRow
        Dim groupText As String
        Dim groupIndex As Integer
        Dim itemIndex As Integer
        Dim roundedValue As Integer
        Dim rowCount As Integer
        Dim tableFlag As Short
        Dim groupTable As System.Data.DataTable
        Dim groupLabel As String
        Dim groupNames As System.Data.DataTable
        Dim columnCount As Integer
        Dim rowNumber As Short
        Dim sourceFlag As Short
        Dim sourceTable As System.Data.DataTable
        Dim resultTable As System.Data.DataTable
        Dim resultIndex As Integer
        Dim resultLabel As String
        Dim resultValue As Integer
        Dim resultScore As Single
        Dim scoreTable As System.Data.DataTable
        Dim scoreIndex As Integer
        Dim scoreValue As Single
        Dim variableTable As System.Data.DataTable
        Dim variableIndex As Integer
        Dim tableIndex As Integer
        Dim lastItem As Integer
        Dim itemTable As System.Data.DataTable
        Dim itemRow As Integer

        ' Removes any table under the key this method saves to at the end, so a result left from
        ' an earlier run is not carried into this one.
        AppState.DropTable(StringTable2.GetString(858415177))

        AppState.ProbePath = StringTable2.GetString(858415199)
        AppState.ExecuteCommand(AppState.ProbePath)

        ' The first two columns share one type and the third has its own; every case writes the
        ' label into the first column, the item text into the second and the number into the
        ' third.
        prm_scopri = New System.Data.DataTable
        prm_scopri.Columns.Add(StringTable2.GetString(858415348), Type.GetType(StringTable2.GetString(858415303)))
        prm_scopri.Columns.Add(StringTable2.GetString(858415323), Type.GetType(StringTable2.GetString(858415303)))
        prm_scopri.Columns.Add(StringTable2.GetString(858415271), Type.GetType(StringTable2.GetString(858415280)))

        ' Values 1 to 6 each fill prm_scopri from a different source; any other value skips all
        ' cases, and the still-empty table is saved and offered for export.
        Select Case e

            Case 1

                dataFlag = 0
                If AppState.TableExists(StringTable2.GetString(858306729)) Then
                    dataFlag = 1
                End If

                ' Each early exit in this method drops the working table before returning, so no
                ' partial result remains under that key.
                If dataFlag = 0 Then
                    AppState.DropTable(StringTable2.GetString(858415177))
                    MsgBox(StringTable2.GetString(857808511))
                    Exit Sub
                End If

                ' The lower threshold 3.84 is used when the first statistic option matches the
                ' stored string or was never set; any other setting raises it to 1.96.
                If AppState.StatisticOptions(0) = StringTable2.GetString(858391784) Or AppState.StatisticOptions(0) = Nothing Then
                    sogliausata = 3.84
                Else
                    sogliausata = 1.96
                End If

                AppState.ProbePath = StringTable2.GetString(858322657)
                transposed = AppState.QueryTable(AppState.ProbePath)

                ' Column 0 holds the row label, so only the remaining columns are counted; more
                ' than 50 of them stops the export with a message.
                If transposed.Columns.Count - 1 > 50 Then
                    AppState.DropTable(StringTable2.GetString(858415177))
                    MsgBox(StringTable2.GetString(857808468))
                    Exit Sub
                End If

                ' Scans every data column and every row, keeping only cells at or above
                ' sogliausata.
                For columnIndex = 1 To transposed.Columns.Count - 1
                    For rowIndex = 0 To transposed.Rows.Count - 1

                        If Val(transposed.Rows(rowIndex)(columnIndex)) >= sogliausata Then

                            ' Values that round above 999 are capped at 999, so the stored number
                            ' never exceeds three digits.
                            If Int(Math.Round(Val(transposed.Rows(rowIndex)(columnIndex)))) > 999 Then
                                percent = 999
                            Else
                                percent = CInt(Int(Math.Round(Val(transposed.Rows(rowIndex)(columnIndex)))))
                                ' Math.Round rounds halves to even, and this check pushes them up
                                ' instead: for 2.5, Math.Round gives 2, 2.5 - 2 = 0.5, so percent
                                ' becomes 3, while 3.5 rounds to 4 and stays 4.
                                If transposed.Rows(rowIndex)(columnIndex) - percent >= 0.5 Then percent = percent + 1
                            End If

                            newRow = prm_scopri.NewRow()
                            ' The column name minus its first three characters becomes the label,
                            ' upper-cased and trimmed: a column named abcdef yields DEF.
                            newRow(StringTable2.GetString(858415348)) = Trim(UCase(Mid(transposed.Columns(columnIndex).ColumnName, 4, Len(transposed.Columns(columnIndex).ColumnName))))
                            ' The item text comes from column 0 of the row, passed through a
                            ' Strings member chosen by name at run time, then converted to String
                            ' and trimmed.
                            newRow(StringTable2.GetString(858415323)) = Trim(CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), New Object() {transposed.Rows(rowIndex)(0)}, Nothing, Nothing, Nothing)))
                            newRow(StringTable2.GetString(858415271)) = percent
                            prm_scopri.Rows.Add(newRow)

                        End If

                    Next
                Next

            Case 2

                AppState.ProbePath = StringTable2.GetString(858383214)
                AppState.ProbeLength = 0
                AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)

                ' Which table is checked depends on AppState._isLocked; tableFlag ends at 1 only
                ' when the table for the current lock state exists, and that choice selects one of
                ' the two branches below.
                tableFlag = 0
                If Not AppState._isLocked Then
                    If AppState.TableExists(StringTable2.GetString(858492177)) Then
                        tableFlag = 1
                    End If
                Else
                    If AppState.TableExists(StringTable2.GetString(858380373)) Then
                        tableFlag = 1
                    End If
                End If

                If Not (tableFlag = 1) Then

                    Try
                        ' Groups are numbered 1 to AppState.GroupCount; Str adds a leading space
                        ' to positive numbers, Str(7) = " 7", so Trim is applied before the number
                        ' is spliced into the query.
                        For groupIndex = 1 To AppState.GroupCount

                            groupText = Str(groupIndex)

                            If Not AppState._isLocked Then
                                ' The group number is inserted six times into one query, and the
                                ' lock state picks which set of fixed fragments surrounds it.
                                AppState.ProbePath = StringTable2.GetString(858669537) & Trim(groupText) & StringTable2.GetString(858669520) & Trim(groupText) & StringTable2.GetString(858669492) & Trim(groupText) & StringTable2.GetString(858669520) & Trim(groupText) & StringTable2.GetString(858669118) & Trim(groupText) & StringTable2.GetString(858669288)
                            Else
                                AppState.ProbePath = StringTable2.GetString(858669537) & Trim(groupText) & StringTable2.GetString(858669264) & Trim(groupText) & StringTable2.GetString(858669242) & Trim(groupText) & StringTable2.GetString(858669264) & Trim(groupText) & StringTable2.GetString(858669827) & Trim(groupText) & StringTable2.GetString(858669288)
                            End If

                            groupTable = AppState.QueryTable(AppState.ProbePath)
                            rowCount = groupTable.Rows.Count

                            ' A group that returns no rows ends the whole loop, so later groups
                            ' are not queried even if they would return data.
                            If rowCount > 0 Then

                                For itemIndex = 0 To rowCount - 1

                                    ' A row is kept only when column 1 is at least 3.84 and column
                                    ' 2 is positive; both columns are read through Val.
                                    If Val(groupTable.Rows(itemIndex)(1)) >= 3.84 And Val(groupTable.Rows(itemIndex)(2)) > 0 Then

                                        groupLabel = Nothing
                                        ' Groups below 10 get the fixed prefix before the number,
                                        ' so group 3 and group 12 both produce labels of the same
                                        ' digit width.
                                        If groupIndex < 10 Then
                                            groupLabel = StringTable2.GetString(858418117) & Format(Trim(Str(groupIndex)), String.Empty)
                                        Else
                                            groupLabel = Format(Trim(Str(groupIndex)), String.Empty)
                                        End If

                                        If Int(Math.Round(Val(groupTable.Rows(itemIndex)(1)))) > 999 Then
                                            roundedValue = 999
                                        Else
                                            roundedValue = CInt(Int(Math.Round(Val(groupTable.Rows(itemIndex)(1)))))
                                        End If
                                        ' Same half-up correction as case 1: a column 1 value of
                                        ' 4.5 gives Math.Round 4, then 4.5 - 4 = 0.5 raises it to
                                        ' 5.
                                        If Val(groupTable.Rows(itemIndex)(1)) - roundedValue >= 0.5 Then roundedValue = roundedValue + 1

                                        newRow = prm_scopri.NewRow()
                                        newRow(StringTable2.GetString(858415348)) = StringTable2.GetString(858482030) & groupLabel
                                        newRow(StringTable2.GetString(858415323)) = Trim(CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), New Object() {groupTable.Rows(itemIndex)(0)}, Nothing, Nothing, Nothing)))
                                        newRow(StringTable2.GetString(858415271)) = roundedValue
                                        prm_scopri.Rows.Add(newRow)

                                    End If

                                Next

                            Else

                                Exit For

                            End If

                        Next

                    Catch ex As Exception

                        ' Any error in the loop is shown to the user, and the rows already added
                        ' are kept and still exported.
                        MessageBox.Show(ex.Message)

                    End Try

                Else

                    If Not AppState._isLocked Then
                        AppState.ProbePath = StringTable2.GetString(858670067)
                    Else
                        AppState.ProbePath = StringTable2.GetString(858669637)
                    End If

                    ' groupNames supplies display names for the groups; its row order must match
                    ' the group numbering, because group n reads row n - 1.
                    groupNames = AppState.QueryTable(AppState.ProbePath)

                    Try
                        For groupIndex = 1 To AppState.GroupCount

                            groupText = Str(groupIndex)

                            If Not AppState._isLocked Then
                                AppState.ProbePath = StringTable2.GetString(858669537) & Trim(groupText) & StringTable2.GetString(858669520) & Trim(groupText) & StringTable2.GetString(858669492) & Trim(groupText) & StringTable2.GetString(858669520) & Trim(groupText) & StringTable2.GetString(858669118) & Trim(groupText) & StringTable2.GetString(858669288)
                            Else
                                AppState.ProbePath = StringTable2.GetString(858669537) & Trim(groupText) & StringTable2.GetString(858669264) & Trim(groupText) & StringTable2.GetString(858669242) & Trim(groupText) & StringTable2.GetString(858669264) & Trim(groupText) & StringTable2.GetString(858669827) & Trim(groupText) & StringTable2.GetString(858669288)
                            End If

                            groupTable = AppState.QueryTable(AppState.ProbePath)
                            rowCount = groupTable.Rows.Count

                            If rowCount > 0 Then

                                For itemIndex = 0 To rowCount - 1

                                    ' Same filter as the other branch: column 1 at least 3.84 and
                                    ' column 2 above zero.
                                    If Val(groupTable.Rows(itemIndex)(1)) >= 3.84 And groupTable.Rows(itemIndex)(2) > 0 Then

                                        If Int(Math.Round(Val(groupTable.Rows(itemIndex)(1)))) > 999 Then
                                            roundedValue = 999
                                        Else
                                            ' No half-up step follows in this branch, so
                                            ' Math.Round's half-to-even result stands: 4.5 gives 4
                                            ' and 5.5 gives 6.
                                            roundedValue = CInt(Int(Math.Round(Val(groupTable.Rows(itemIndex)(1)))))
                                        End If

                                        newRow = prm_scopri.NewRow()
                                        ' The label is column 1 of the groupNames row for this
                                        ' group instead of a prefixed number, so a group without a
                                        ' matching row throws and lands in the Catch below.
                                        newRow(StringTable2.GetString(858415348)) = Trim(CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), New Object() {groupNames.Rows(groupIndex - 1)(1)}, Nothing, Nothing, Nothing)))
                                        newRow(StringTable2.GetString(858415323)) = Trim(CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), New Object() {groupTable.Rows(itemIndex)(0)}, Nothing, Nothing, Nothing)))
                                        newRow(StringTable2.GetString(858415271)) = roundedValue
                                        prm_scopri.Rows.Add(newRow)

                                    End If

                                Next

                            Else

                                Exit For

                            End If

                        Next

                    Catch ex As Exception

                        MessageBox.Show(ex.Message)

                    End Try

                End If

            Case 3

                sourceFlag = 0
                ' Case 3 needs its source table to exist, the query to return columns and rows,
                ' and at most 50 columns; each failed check drops the working table, shows a
                ' message and returns.
                If AppState.TableExists(StringTable2.GetString(858435292)) Then
                    sourceFlag = 1
                End If

                If sourceFlag = 0 Then
                    AppState.DropTable(StringTable2.GetString(858415177))
                    MsgBox(StringTable2.GetString(857808511))
                    Exit Sub
                End If

                AppState.ProbePath = StringTable2.GetString(858651545)
                sourceTable = AppState.QueryTable(AppState.ProbePath)

                If sourceTable.Columns.Count = 0 Or sourceTable.Rows.Count = 0 Then
                    AppState.DropTable(StringTable2.GetString(858415177))
                    MsgBox(StringTable2.GetString(857808511))
                    Exit Sub
                End If

                rowCount = sourceTable.Rows.Count
                columnCount = sourceTable.Columns.Count

                If columnCount > 50 Then
                    AppState.DropTable(StringTable2.GetString(858415177))
                    MsgBox(StringTable2.GetString(857808468))
                    Exit Sub
                End If

                Try
                    ' Copies every source row one to one: columns 0 and 1 become label and item,
                    ' with no threshold filter.
                    For rowNumber = 0 To rowCount - 1

                        newRow = prm_scopri.NewRow()
                        newRow(StringTable2.GetString(858415348)) = Trim(CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), New Object() {sourceTable.Rows(rowNumber)(0)}, Nothing, Nothing, Nothing)))
                        newRow(StringTable2.GetString(858415323)) = Trim(CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), New Object() {sourceTable.Rows(rowNumber)(1)}, Nothing, Nothing, Nothing)))
                        ' The third value goes through Str, which gives non-negative numbers a
                        ' leading space, and then through Trim and UCase before it is stored.
                        newRow(StringTable2.GetString(858415271)) = Trim(UCase(Str(sourceTable.Rows(rowNumber)(2))))
                        prm_scopri.Rows.Add(newRow)

                    Next

                Catch ex As Exception

                    MessageBox.Show(ex.Message)

                End Try

            Case 4

                ' AnalysisMode 2 selects one query, any other mode a second, and UseAlternateQuery
                ' overrides both with a third.
                If AppState.AnalysisMode = 2 Then
                    AppState.ProbePath = StringTable2.GetString(857808395)
                Else
                    AppState.ProbePath = StringTable2.GetString(857805168)
                End If

                If AppState.UseAlternateQuery Then
                    AppState.ProbePath = StringTable2.GetString(857805234)
                End If

                resultTable = AppState.QueryTable(AppState.ProbePath)

                For resultIndex = 0 To resultTable.Rows.Count - 1

                    resultLabel = Nothing

                    ' Column 0 is a numeric result number; values below 10 get the fixed prefix,
                    ' as the group labels do in case 2.
                    If resultTable.Rows(resultIndex)(0) < 10 Then
                        resultLabel = StringTable2.GetString(858418117) & Format(Trim(CStr(resultTable.Rows(resultIndex)(0))), String.Empty)
                    Else
                        resultLabel = Format(Trim(CStr(resultTable.Rows(resultIndex)(0))), String.Empty)
                    End If

                    If AppState.AnalysisMode = 2 And Not AppState.UseAlternateQuery Then
                        resultScore = CSng(resultTable.Rows(resultIndex)(2))
                    Else
                        resultScore = CSng(resultTable.Rows(resultIndex)(2))
                    End If

                    ' Rounds the score from column 2 with the 999 cap and the half-up step: a
                    ' score of 6.5 rounds to 6 and is then raised to 7.
                    If Int(Math.Round(Val(resultScore))) > 999 Then
                        resultValue = 999
                    Else
                        resultValue = CInt(Int(Math.Round(Val(resultScore))))
                    End If
                    If Val(resultScore) - resultValue >= 0.5 Then resultValue = resultValue + 1

                    newRow = prm_scopri.NewRow()
                    ' The label is a fixed prefix followed by the result number from column 0.
                    newRow(StringTable2.GetString(858415348)) = StringTable2.GetString(858415966) & Trim(resultLabel)
                    ' Unlike the other cases, this item text is stored as the late-bound call
                    ' returns it, without CStr or Trim.
                    newRow(StringTable2.GetString(858415323)) = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), New Object() {resultTable.Rows(resultIndex)(1)}, Nothing, Nothing, Nothing)
                    newRow(StringTable2.GetString(858415271)) = resultValue
                    prm_scopri.Rows.Add(newRow)

                Next

            Case 5

                AppState.ProbePath = StringTable2.GetString(858425990)
                AppState.ProbeLength = 0
                ' CountRows fills AppState.ProbeLength with the count for this query; more than 50
                ' aborts case 5 with its own message.
                AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)

                If AppState.ProbeLength > 50 Then
                    AppState.DropTable(StringTable2.GetString(858415177))
                    MsgBox(StringTable2.GetString(857805025))
                    Exit Sub
                End If

                AppState.ProbePath = StringTable2.GetString(857805015)
                scoreTable = AppState.QueryTable(AppState.ProbePath)

                ' Starts at row 1, so the first row of the query result is never copied.
                For scoreIndex = 1 To scoreTable.Rows.Count - 1

                    scoreValue = CSng(scoreTable.Rows(scoreIndex)(2))
                    ' The score is scaled by ten and truncated after rounding: 0.437 becomes 4.37,
                    ' which rounds to 4.
                    scoreValue = Int(Math.Round(Val(scoreValue * 10)))

                    newRow = prm_scopri.NewRow()
                    newRow(StringTable2.GetString(858415348)) = Trim(CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), New Object() {scoreTable.Rows(scoreIndex)(0)}, Nothing, Nothing, Nothing)))
                    newRow(StringTable2.GetString(858415323)) = Trim(CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), New Object() {scoreTable.Rows(scoreIndex)(1)}, Nothing, Nothing, Nothing)))
                    newRow(StringTable2.GetString(858415271)) = scoreValue
                    prm_scopri.Rows.Add(newRow)

                Next

            Case 6

                ' Case 6 requires its table, then limits the column count reported by CountColumns
                ' to 50, with the same message as the other column limits.
                If Not AppState.TableExists(StringTable2.GetString(858435051)) Then
                    AppState.DropTable(StringTable2.GetString(858415177))
                    MsgBox(StringTable2.GetString(857808511))
                    Exit Sub
                End If

                AppState.ProbePath = StringTable2.GetString(857805635)
                AppState.ProbeLength = 0
                AppState.CountColumns(AppState.ProbePath, AppState.ProbeLength)

                If AppState.ProbeLength > 50 Then
                    AppState.DropTable(StringTable2.GetString(858415177))
                    MsgBox(StringTable2.GetString(857808468))
                    Exit Sub
                End If

                AppState.ProbePath = StringTable2.GetString(857805621)
                variableTable = AppState.QueryTable(AppState.ProbePath)

                ' As in case 5, row 0 is skipped and each later row is copied with its third
                ' column stored unchanged.
                For variableIndex = 1 To variableTable.Rows.Count - 1

                    newRow = prm_scopri.NewRow()
                    newRow(StringTable2.GetString(858415348)) = Trim(CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), New Object() {variableTable.Rows(variableIndex)(0)}, Nothing, Nothing, Nothing)))
                    newRow(StringTable2.GetString(858415323)) = Trim(CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), New Object() {variableTable.Rows(variableIndex)(1)}, Nothing, Nothing, Nothing)))
                    newRow(StringTable2.GetString(858415271)) = variableTable.Rows(variableIndex)(2)
                    prm_scopri.Rows.Add(newRow)

                Next

        End Select

        tableKey = StringTable2.GetString(858415177)
        ' The filled table is stored under the same key dropped at the start, so the listing query
        ' below can find it among the tables it exports.
        AppState.SaveTable(prm_scopri, tableKey)

        fileExtension = StringTable2.GetString(858471576)

        ' UseSecondLanguage picks the default file name; both forms share the extension, which
        ' also goes into the dialog filter.
        If Not AppState.UseSecondLanguage Then
            defaultFileName = StringTable2.GetString(858760614) & fileExtension
        Else
            defaultFileName = StringTable2.GetString(857805728) & fileExtension
        End If

        SaveFileDialog1 = New SaveFileDialog()

        SaveFileDialog1.FileName = defaultFileName
        SaveFileDialog1.Filter = StringTable2.GetString(858387288) & fileExtension
        SaveFileDialog1.Title = StringTable2.GetString(858503179)
        SaveFileDialog1.InitialDirectory = AppState.DefaultExportFolder

        ' Cancelling the dialog, or confirming an empty name, only resets the cursor and drops the
        ' working table, so nothing is written.
        If Not (SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) _
            Or SaveFileDialog1.FileName = String.Empty Then

            Cursor.Current = Cursors.Default
            AppState.DropTable(StringTable2.GetString(858415177))

        Else

            Cursor.Current = Cursors.WaitCursor
            ' The buffer starts with fixed opening text and then grows one block per table.
            AppState.CsvBuffer = String.Empty

            AppState.CsvBuffer = StringTable2.GetString(857805748)
            AppState.CsvBuffer = AppState.CsvBuffer & StringTable2.GetString(857805698)
            AppState.CsvBuffer = AppState.CsvBuffer & StringTable2.GetString(857805722)

            ' The listing query returns one table name per row in column 0, and each name is
            ' exported in that order.
            AppState.ProbePath = StringTable2.GetString(858415913)
            tableList = AppState.QueryTable(AppState.ProbePath)

            ' With no listed tables the array has upper bound -1, and the loop below does not run.
            ReDim tableNames(tableList.Rows.Count - 1)

            For tableIndex = 0 To tableList.Rows.Count - 1

                tableNames(tableIndex) = CStr(tableList.Rows(tableIndex)(0))

                AppState.CsvBuffer = AppState.CsvBuffer & StringTable2.GetString(857805748)
                ' Each block opens with the table name in upper case between two fixed strings.
                AppState.CsvBuffer = AppState.CsvBuffer & StringTable2.GetString(857805420) & UCase(tableNames(tableIndex)) & StringTable2.GetString(857805439)
                AppState.CsvBuffer = AppState.CsvBuffer & StringTable2.GetString(857805722)

                ' The table name is placed straight into the query text, so the listing query sets
                ' which tables are read.
                AppState.ProbePath = StringTable2.GetString(857805386) & tableNames(tableIndex) & StringTable2.GetString(858415813)
                itemTable = AppState.QueryTable(AppState.ProbePath)

                lastItem = 0

                ' Stops one row short of the end because the last row is written below with a
                ' different closing string. lastItem ends on Count - 1. A table with no rows gets
                ' no entries.
                For itemRow = 0 To itemTable.Rows.Count - 2

                    ' Each entry is built from column 1, passed through the same late-bound
                    ' Strings member, and column 2 after Str, each wrapped in double-quote
                    ' characters.
                    AppState.CsvBuffer = AppState.CsvBuffer & StringTable2.GetString(858503666) & StringTable2.GetString(858437401) & NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), New Object() {itemTable.Rows(itemRow)(1)}, Nothing, Nothing, Nothing) & """"c & StringTable2.GetString(857739645) & """"c & Str(itemTable.Rows(itemRow)(2)) & """"c & StringTable2.GetString(858503646) & StringTable2.GetString(858391109)
                    lastItem = lastItem + 1

                Next

                ' The last row is written with a different closing string than the entries before
                ' it; a table with no rows adds only the closing lines below.
                If itemTable.Rows.Count > 0 Then
                    AppState.CsvBuffer = AppState.CsvBuffer & StringTable2.GetString(858503666) & StringTable2.GetString(858437401) & NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), New Object() {itemTable.Rows(lastItem)(1)}, Nothing, Nothing, Nothing) & """"c & StringTable2.GetString(857739645) & """"c & Str(itemTable.Rows(lastItem)(2)) & """"c & StringTable2.GetString(858397945) & StringTable2.GetString(858391109)
                End If
                AppState.CsvBuffer = AppState.CsvBuffer & StringTable2.GetString(857805343)
                AppState.CsvBuffer = AppState.CsvBuffer & StringTable2.GetString(858472033)

                ' The separator goes between blocks only, so none follows the final table.
                If tableIndex < tableList.Rows.Count - 1 Then
                    AppState.CsvBuffer = AppState.CsvBuffer & StringTable2.GetString(858771957)
                End If

            Next

            ' Closes the structure opened at the start of the buffer, after the last table block.
            AppState.CsvBuffer = AppState.CsvBuffer & StringTable2.GetString(857805343)
            AppState.CsvBuffer = AppState.CsvBuffer & StringTable2.GetString(858472033)

            ' The common application data folder, joined with a fixed suffix, is placed into the
            ' report text.
            dataFolder = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable2.GetString(858498995)

            reportText = Nothing
            reportText = StringTable2.GetString(858498957)
            reportText = reportText & StringTable2.GetString(858498663)
            reportText = reportText & StringTable2.GetString(858498630) & dataFolder & StringTable2.GetString(858498648)
            reportText = reportText & StringTable2.GetString(858498606)

            If Not AppState.UseSecondLanguage Then
                reportText = reportText & StringTable2.GetString(858764250)
                reportText = reportText & StringTable2.GetString(858498770) & AppState.ReportTitle & StringTable2.GetString(857805544)
            Else
                reportText = reportText & StringTable2.GetString(857805518)
                reportText = reportText & StringTable2.GetString(858498770) & AppState.ReportTitle & StringTable2.GetString(857805544)
            End If

            If Not AppState.UseSecondLanguage Then
                reportText = reportText & StringTable2.GetString(858764208)
                reportText = reportText & StringTable2.GetString(858763843)
                reportText = reportText & StringTable2.GetString(857805481)
            Else
                reportText = reportText & StringTable2.GetString(857806181)
            End If

            ' In AnalysisMode 2 the fragment chosen below is always the one for case 3; e was
            ' already used by the first switch, so only the report text changes.
            If AppState.AnalysisMode = 2 Then
                e = 3
            End If

            ' Cases 1, 2 and 4 share one fragment, cases 3 and 6 share another, and case 5 has its
            ' own.
            Select Case e
                Case 1
                    reportText = reportText & StringTable2.GetString(857806115)
                Case 2
                    reportText = reportText & StringTable2.GetString(857806115)
                Case 3
                    reportText = reportText & StringTable2.GetString(858763989)
                Case 4
                    reportText = reportText & StringTable2.GetString(857806115)
                Case 5
                    reportText = reportText & StringTable2.GetString(857806100)
                Case 6
                    reportText = reportText & StringTable2.GetString(858763989)
            End Select

            reportText = reportText & StringTable2.GetString(858764762)

            If Not AppState.UseSecondLanguage Then
                headerText = ImageResources.GetReportHeader()
            Else
                headerText = ImageResources.GetReportHeaderAlt()
            End If

            ' The report is the fixed text, then the header picked by language, then the buffered
            ' table blocks, then the footer, joined by the same separator string.
            reportText = reportText & StringTable2.GetString(858391109) & headerText & StringTable2.GetString(858391109)
            reportText = reportText & AppState.CsvBuffer
            ' The buffer is cleared once it has been copied into reportText, so the table dump is
            ' not kept in AppState after the report is built.
            AppState.CsvBuffer = String.Empty

            If Not AppState.UseSecondLanguage Then
                footerText = ImageResources.GetReportFooter()
            Else
                footerText = ImageResources.GetReportFooterAlt()
            End If

            reportText = reportText & StringTable2.GetString(858391109) & footerText

            Try
                ' CheckFileInUse must run before the writer opens the file, since the writer
                ' appends to whatever file is already at that path.
                AppState.CheckFileInUse(SaveFileDialog1.FileName)

                ' Append mode is on, after CheckFileInUse has removed an existing file.
                Using sw As System.IO.StreamWriter = New System.IO.StreamWriter(SaveFileDialog1.FileName, True)

                    sw.WriteLine(reportText)
                    sw.Close()
                    Cursor.Current = Cursors.Default
                    ' Opens the written file with the program the system associates with its
                    ' extension; an error here or in the write is shown by the Catch.
                    Process.Start(SaveFileDialog1.FileName)

                End Using

            Catch ex As Exception

                MessageBox.Show(ex.Message)

            End Try

            ' The working table is dropped whether or not the write succeeded, so its key is free
            ' for the next run.
            AppState.DropTable(StringTable2.GetString(858415177))

        End If

    End Sub

End Module
