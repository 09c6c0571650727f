' Builds a report from session tables reached through the shared cv object, and clears those
' tables again. BuildReport drops stale tables and runs a chain of SQL steps whose text is
' assembled from StringTable2 fragments and the ekz settings. It counts units and contexts, fills
' cv.ItemCodes and cv.ContextNames, optionally reads a matrix and computes column weights, then
' hands everything to ReportWriter.WriteReport. Most commands go through cv.ProbePath, and scalar
' results come back in cv.ProbeLength, so each result must be read before the next query is
' assigned. BuildReport sets cv.SmallCorpus, and ResetSession reads it to decide whether eight
' more tables are dropped.
Imports Nevron.Chart
Imports Nevron.Chart.WinForm

Partial Friend Module DataImportModule
    ''' <summary>
    ''' Runs the whole pipeline in one pass with two checkpoints, fewer than 50 units and fewer than
    ''' 30 contexts. Each shows a message, restores the default cursor, sets cv.ReadMode to 991 and
    ''' skips everything after it, which also leaves SmallCorpus unchanged.
    ''' </summary>
    Public Sub BuildReport()
        ' Filled 1-based from the matrix query. It stays Nothing when the matrix step is skipped
        ' and is still passed to WriteReport in that case.
        Dim matrix(,) As Single
        Dim columnNames() As String
        ' Sized from colCount and filled by ReportBuilder.ComputeColumnWeights. It is Nothing
        ' whenever the matrix step does not run.
        Dim weights() As Single
        Dim contextCount, factorCount As Integer
        Dim contextTable As System.Data.DataTable
        Dim maxIterations As Short = 10
        Dim passNumber As Short
        Dim exportName As String
        ' rowCount first holds the matrix row count, then is overwritten by the scalar read just
        ' before WriteReport.
        Dim rowCount, colCount, docCount, unitCount, categoryCount, answer As Integer
        Dim unitsTable, contextsTable, categoriesTable As System.Data.DataTable
        Dim i, j, k As Integer
        Dim newRow As System.Data.DataRow
        Dim wordCount As Integer
        Dim statsTable, matrixTable As System.Data.DataTable
        Dim queryText As String
        Dim row, col, n As Integer

        ' Drops the table whose name string is later reused as the export name for the context
        ' list, plus a companion table, before any query runs.
        cv.DropTable(StringTable2.GetString(858406757))
        cv.DropTable(StringTable2.GetString(858406747))
        ' Under this ekz(1) value the run is scoped by ekz(2) and ekz(3). ekz(3) has each single
        ' quote doubled before it goes into the SQL text, so a value such as it's becomes it''s
        ' and stays inside its string literal.
        If cv.ekz(1) = StringTable2.GetString(858406261) Then
            cv.DropTable(StringTable2.GetString(858313581))
            cv.DropTable(StringTable2.GetString(858313541))
            ' ekz(2) is spliced in three times and ekz(3) once, each between fixed fragments.
            cv.ProbePath = StringTable2.GetString(858313564) & cv.ekz(2) & StringTable2.GetString(857845871) & cv.ekz(2) & StringTable2.GetString(858315267) & Replace(cv.ekz(3), "'", "''") & StringTable2.GetString(857845817) & cv.ekz(2) & StringTable2.GetString(858416017)
            cv.ExecuteSql(cv.ProbePath)
            ' A fixed follow-up command that runs only in this ekz(1) branch, after the scoped
            ' statement above.
            cv.ProbePath = StringTable2.GetString(858313610)
            cv.ExecuteSql(cv.ProbePath)
        End If
        ' Cleared before any work. Nothing in this method sets it again, so a caller reading it
        ' after BuildReport sees False.
        cv.ReportReady = False
        cv.DropTable(StringTable2.GetString(858405888))
        cv.DropTable(StringTable2.GetString(858405910))
        cv.DropTable(StringTable2.GetString(858406122))
        ' The wait cursor stays on until an abort branch resets it. The successful path sets it
        ' again further down and does not restore the default here.
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        '
        cv.UserChoice = 0
        ' docCount comes from a fixed scalar on this branch, and from a scalar over a freshly
        ' built table on the other. Both read ProbeLength through CInt, which rounds a fractional
        ' value to the nearest even integer, so 2.5 becomes 2.
        If cv.ekz(1) <> StringTable2.GetString(858406261) Then
            cv.ProbePath = StringTable2.GetString(858313944)
            cv.ProbeLength = 0
            ' QueryScalar and CountRows are called with ProbeLength, which is zeroed before each
            ' call and read back afterwards as the result.
            cv.QueryScalar(cv.ProbePath, cv.ProbeLength)
            docCount = CInt(cv.ProbeLength)
        Else
            ' Dropped before the ekz-scoped statement below runs; ResetSession drops the same name
            ' as well.
            cv.DropTable(StringTable2.GetString(858434333))
            cv.ProbePath = StringTable2.GetString(857845996) & cv.ekz(2) & StringTable2.GetString(857845926) & cv.ekz(2) & StringTable2.GetString(858313642) & cv.ekz(2) & StringTable2.GetString(858315267) & Replace(cv.ekz(3), "'", "''") & StringTable2.GetString(857846379)
            cv.ExecuteSql(cv.ProbePath)
            cv.ProbePath = StringTable2.GetString(857812283)
            cv.ProbeLength = 0
            cv.QueryScalar(cv.ProbePath, cv.ProbeLength)
            docCount = CInt(cv.ProbeLength)
            ' Three fixed commands that run only on this branch, after docCount has been read.
            cv.ProbePath = StringTable2.GetString(857846367)
            cv.ExecuteSql(cv.ProbePath)
            cv.ProbePath = StringTable2.GetString(858318970)
            cv.ExecuteSql(cv.ProbePath)
            cv.ProbePath = StringTable2.GetString(857846506)
            cv.ExecuteSql(cv.ProbePath)
        End If
        ' Runs on both branches, after the document count is known.
        cv.ProbePath = StringTable2.GetString(858381877)
        cv.ExecuteSql(cv.ProbePath)

        ' passNumber is concatenated as text into every context query variant below, so the value
        ' 2 appears as the digit 2 inside the SQL.
        passNumber = 2
        ' The context query has four variants, chosen by AnalysisType, ekz(1) and
        ' ekz(11). ekz(2) and ekz(3) are concatenated into the SQL text in
        ' two of them.
        If cv.AnalysisType = 1 Then
            If cv.ekz(1) <> StringTable2.GetString(858406261) Then
                If cv.ekz(11) <> StringTable2.GetString(858391274) Then
                    cv.ProbePath = StringTable2.GetString(857847122) & passNumber & StringTable2.GetString(857847009)
                Else
                    cv.ProbePath = StringTable2.GetString(857846989) & passNumber & StringTable2.GetString(857871247)
                End If
            Else
                If cv.ekz(11) <> StringTable2.GetString(858391274) Then
                    cv.ProbePath = StringTable2.GetString(857847397) & cv.ekz(2) & StringTable2.GetString(858315267) & Replace(cv.ekz(3), "'", "''") & StringTable2.GetString(857852209) & passNumber & StringTable2.GetString(857852303)
                Else
                    cv.ProbePath = StringTable2.GetString(857852017) & cv.ekz(2) & StringTable2.GetString(858315267) & Replace(cv.ekz(3), "'", "''") & StringTable2.GetString(857852706) & passNumber & StringTable2.GetString(857852840)
                End If
            End If
        Else
            If cv.ekz(1) <> StringTable2.GetString(858406261) Then
                If cv.ekz(11) <> StringTable2.GetString(858391274) Then
                    ' Shares its trailing fragment with the AnalysisType 1 variant above; only the
                    ' leading fragment differs.
                    cv.ProbePath = StringTable2.GetString(857852803) & passNumber & StringTable2.GetString(857847009)
                Else
                    cv.ProbePath = StringTable2.GetString(857853270) & passNumber & StringTable2.GetString(857871247)
                End If
            Else
                If cv.ekz(11) <> StringTable2.GetString(858391274) Then
                    ' Shares its leading and trailing fragments with the AnalysisType 1 variant;
                    ' only the middle fragment before passNumber differs.
                    cv.ProbePath = StringTable2.GetString(857847397) & cv.ekz(2) & StringTable2.GetString(858315267) & Replace(cv.ekz(3), "'", "''") & StringTable2.GetString(857853166) & passNumber & StringTable2.GetString(857852303)
                Else
                    ' Same pattern as the AnalysisType 1 variant: identical outer fragments and a
                    ' different middle fragment.
                    cv.ProbePath = StringTable2.GetString(857852017) & cv.ekz(2) & StringTable2.GetString(858315267) & Replace(cv.ekz(3), "'", "''") & StringTable2.GetString(857853764) & passNumber & StringTable2.GetString(857852840)
                End If
            End If
        End If
        ' Exactly one of the eight assembled texts reaches ExecuteSql.
        cv.ExecuteSql(cv.ProbePath)

        cv.ProbePath = StringTable2.GetString(858429628)
        cv.ProbeLength = 0
        cv.QueryScalar(cv.ProbePath, cv.ProbeLength)
        unitCount = CInt(cv.ProbeLength)
        ' Fewer than 50 units ends the run, so 49 stops and 50 continues. Str puts a leading space
        ' before a non-negative count in the message.
        If unitCount < 50 Then
            answer = MsgBox(cv.Messages(539) & Str(unitCount) & cv.Messages(98) & StringTable2.GetString(858391109) & cv.Messages(641), MsgBoxStyle.Information, StringTable2.GetString(858396743))
            Windows.Forms.Cursor.Current = Cursors.Default
            ' Apart from the message and the cursor, setting ReadMode is the abort's only effect.
            ' Tables created above are not dropped here.
            cv.ReadMode = 991
        Else
            cv.ProbePath = StringTable2.GetString(857853906)
            cv.ExecuteSql(cv.ProbePath)
            ' Slots 1 to unitCount are used and slot 0 stays unused, matching the 1-based loops
            ' below.
            ReDim cv.ItemCodes(unitCount)
            If cv.ekz(11) = StringTable2.GetString(858417037) Then
                cv.ProbePath = StringTable2.GetString(857853841)
            Else
                cv.ProbePath = StringTable2.GetString(857853632)
            End If
            ' The loops read row i - 1 for slot i, so the query must return at least unitCount
            ' rows.
            unitsTable = cv.QueryTable(cv.ProbePath)
            If cv.ekz(11) = StringTable2.GetString(858417037) Then
                For i = 1 To unitCount
                    ' Each code joins two columns formatted with the same pattern. Row values 3
                    ' and 7 give Format(3, p) & Format(7, p).
                    cv.ItemCodes(i) = Format(unitsTable.Rows(i - 1).Item(0), StringTable2.GetString(858468547)) & Format(unitsTable.Rows(i - 1).Item(1), StringTable2.GetString(858468547))
                Next i
            Else
                For j = 1 To unitCount
                    ' Without a second column, the second half is the pattern applied to 0, so
                    ' every code keeps the same two-part shape.
                    cv.ItemCodes(j) = Format(unitsTable.Rows(j - 1).Item(0), StringTable2.GetString(858468547)) & Format(0, StringTable2.GetString(858468547))
                Next j
            End If
            ' ItemCount decides SmallCorpus at the end of a successful run.
            cv.ItemCount = unitCount

            If cv.AnalysisType = 1 Then
                If cv.ekz(11) <> StringTable2.GetString(858391274) Then
                    cv.ProbePath = StringTable2.GetString(857850163)
                Else
                    cv.ProbePath = StringTable2.GetString(857849938)
                End If
            Else
                If cv.ekz(11) <> StringTable2.GetString(858391274) Then
                    cv.ProbePath = StringTable2.GetString(857850703)
                Else
                    cv.ProbePath = StringTable2.GetString(857850478)
                End If
            End If
            ' The contexts list depends on AnalysisType and ekz(11) only; ekz(1) plays no part in
            ' choosing this query.
            contextsTable = cv.QueryTable(cv.ProbePath)
            ' Dropped again here, just before the context names are exported under this same name
            ' string.
            cv.DropTable(StringTable2.GetString(858406757))
            cv.ProbePath = StringTable2.GetString(857851243)
            cv.ExecuteSql(cv.ProbePath)
            ' contextCount is taken from the returned rows, so it matches the loop bounds and the
            ' ContextNames size exactly.
            contextCount = contextsTable.Rows.Count
            contextTable = New System.Data.DataTable
            contextTable.Columns.Add(StringTable2.GetString(858417556))
            ReDim cv.ContextNames(contextCount)
            For k = 1 To contextsTable.Rows.Count
                ' Trim removes surrounding spaces, so the stored and exported names agree. A
                ' DBNull cell would make CStr throw InvalidCastException.
                cv.ContextNames(k) = Trim(CStr(contextsTable.Rows(k - 1).Item(0)))
                newRow = contextTable.NewRow
                newRow(StringTable2.GetString(858417556)) = cv.ContextNames(k)
                contextTable.Rows.Add(newRow)
            Next k
            exportName = StringTable2.GetString(858406757)
            ' The one-column table built above goes out under the name string dropped at the start
            ' and again just above.
            cv.ExportTableToFile(contextTable, exportName)
            cv.ProbePath = StringTable2.GetString(857846185)
            cv.ExecuteSql(cv.ProbePath)

            ' Fewer than 30 contexts ends the run the same way as the unit check, so 29 stops and
            ' 30 continues. The export above has already happened by then.
            If contextCount < 30 Then
                answer = MsgBox(cv.Messages(672) & StringTable2.GetString(858416116) & cv.Messages(271) & StringTable2.GetString(858374746) & Str(contextCount) & StringTable2.GetString(857851168) & cv.Messages(641), MsgBoxStyle.Information, StringTable2.GetString(858396743))
                Windows.Forms.Cursor.Current = Cursors.Default
                cv.ReadMode = 991
            Else
                ' If the matrix step is skipped, this 0 is what WriteReport receives, along with
                ' Nothing for matrix, columnNames and weights.
                colCount = 0
                Windows.Forms.Cursor.Current = Cursors.WaitCursor
                If cv.ekz(11) <> StringTable2.GetString(858391274) Then
                    cv.ProbePath = StringTable2.GetString(857851191)
                Else
                    cv.ProbePath = StringTable2.GetString(857850942)
                End If
                categoriesTable = cv.QueryTable(cv.ProbePath)
                ' categoryCount and categoriesTable are passed to WriteReport unchanged.
                categoryCount = categoriesTable.Rows.Count
                ' The word-count and matrix steps run unless WeightingMode is 1. Under the
                ' ekz(1) value that uses ekz(2) and (3), they always run.
                If cv.WeightingMode <> 1 Or cv.ekz(1) = StringTable2.GetString(858406261) Then
                    If cv.ekz(1) <> StringTable2.GetString(858406261) Then
                        cv.ProbePath = StringTable2.GetString(858406213)
                    Else
                        cv.ProbePath = StringTable2.GetString(858406167) & cv.ekz(2) & StringTable2.GetString(858406293) & cv.ekz(3) & StringTable2.GetString(858405991)
                    End If
                    cv.ProbeLength = 0
                    ' CountRows, rather than QueryScalar, fills ProbeLength here.
                    cv.CountRows(cv.ProbePath, cv.ProbeLength)
                    wordCount = CInt(cv.ProbeLength)
                    ' More than 250 only warns, and the run continues. The matrix block below is
                    ' then skipped by its own <= 250 check, while 250 passes both checks.
                    If wordCount > 250 Then
                        MsgBox(cv.Messages(648) & StringTable2.GetString(858402043) & cv.Messages(1104), MsgBoxStyle.Information, StringTable2.GetString(858396743))
                    End If
                    ' A second scalar can veto the matrix. If it is below 1 (below 2 under the
                    ' other ekz(1) value), wordCount is forced to 500. That is above the
                    ' 250 limit, so the check at the matrix block fails and the matrix and weights
                    ' are not built.
                    cv.ProbePath = StringTable2.GetString(858411340)
                    cv.ProbeLength = 0
                    ' Worked case: with wordCount 120 and a scalar of 1, the first ekz(1) branch
                    ' keeps 120 and builds the matrix, while the other branch forces 500 and skips
                    ' it.
                    cv.QueryScalar(cv.ProbePath, cv.ProbeLength)
                    If cv.ekz(1) <> StringTable2.GetString(858406261) Then
                        If cv.ProbeLength < 1 Then
                            wordCount = 500
                        End If
                    Else
                        If cv.ProbeLength < 2 Then
                            wordCount = 500
                        End If
                    End If
                    If wordCount <= 250 Then
                        ' Both tables are cleared before the matrix build. The second is dropped
                        ' again right after the matrix query has been read.
                        cv.DropTable(StringTable2.GetString(858314201))
                        cv.DropTable(StringTable2.GetString(858435051))
                        If cv.ekz(1) <> StringTable2.GetString(858406261) Then
                            cv.ProbePath = StringTable2.GetString(857851885)
                        Else
                            cv.ProbePath = StringTable2.GetString(857851572) & cv.ekz(2) & StringTable2.GetString(857856075) & cv.ekz(2) & StringTable2.GetString(857856085) & cv.ekz(2) & StringTable2.GetString(858315267) & Replace(cv.ekz(3), "'", "''") & StringTable2.GetString(857856048)
                        End If
                        cv.ExecuteSql(cv.ProbePath)
                        queryText = Nothing
                        ' queryText is cleared and passed along, but QueryTable runs cv.QueryText.
                        ' The SQL executed is therefore whatever cv.QueryText holds after
                        ' BuildMatrixQuery returns.
                        cv.BuildMatrixQuery(cv.QueryText, queryText)
                        matrixTable = cv.QueryTable(cv.QueryText)
                        cv.DropTable(StringTable2.GetString(858435051))
                        ' Column 0 of the result is not part of the matrix. With 6 result columns
                        ' colCount is 5, and matrix(r, 1 to 5) holds columns 1 to 5 of row r - 1.
                        rowCount = matrixTable.Rows.Count
                        colCount = matrixTable.Columns.Count - 1
                        ReDim matrix(rowCount, colCount)
                        For row = 1 To rowCount
                            For col = 1 To matrixTable.Columns.Count - 1
                                ' Missing cells count as 0, and any other value must convert with
                                ' CSng.
                                If matrixTable.Rows(row - 1).Item(col) Is DBNull.Value Then
                                    matrix(row, col) = 0
                                Else
                                    matrix(row, col) = CSng(matrixTable.Rows(row - 1).Item(col))
                                End If
                            Next col
                        Next row
                        ' columnNames(n) holds the name of result column n, so it lines up with
                        ' matrix column n; index 0 is left empty.
                        ReDim columnNames(colCount)
                        For n = 1 To matrixTable.Columns.Count - 1
                            columnNames(n) = matrixTable.Columns(n).ColumnName.ToString
                        Next n
                        cv.ProbePath = StringTable2.GetString(858406822)
                        ' Only the column count of this table is used.
                        statsTable = cv.QueryTable(cv.ProbePath)
                        If cv.ekz(1) <> StringTable2.GetString(858406261) Then
                            ' The factor count is the stats column count minus 4, or minus 5 under
                            ' the other ekz(1) value. A negative result is replaced by 2: 3
                            ' columns under the first rule give -1, which becomes 2. A result of
                            ' exactly 0 is kept.
                            factorCount = statsTable.Columns.Count - 4
                        Else
                            factorCount = statsTable.Columns.Count - 5
                        End If
                        ' weights is sized from colCount, independent of factorCount.
                        ReDim weights(colCount)
                        ' Worked case: 3 stats columns under the other ekz(1) value give 3 - 5 =
                        ' -2, which also becomes 2.
                        If factorCount < 0 Then
                            factorCount = 2
                        End If
                        ' Receives 1-based data in arrays allocated as rowCount + 1 by colCount +
                        ' 1 for matrix and colCount + 1 for weights.
                        ReportBuilder.ComputeColumnWeights(colCount, rowCount, weights, matrix, factorCount)
                    End If
                End If
                ' This scalar replaces rowCount, so WriteReport receives it rather than the matrix
                ' row count. The matrix itself keeps its original number of rows.
                cv.ProbePath = StringTable2.GetString(857856202)
                cv.ProbeLength = 0
                cv.QueryScalar(cv.ProbePath, cv.ProbeLength)
                rowCount = CInt(cv.ProbeLength)
                ' CShort throws OverflowException if colCount exceeds 32767. WriteReport runs
                ' whenever 30 or more contexts were found, whether or not the matrix was built.
                ReportWriter.WriteReport(categoryCount, categoriesTable, rowCount, matrix, columnNames, CShort(colCount), weights, StringTable2.GetString(858493794))
                ' An ItemCount of 10000 gives True and 10001 gives False. When this is True,
                ' ResetSession keeps eight tables it would otherwise drop.
                If cv.ItemCount <= 10000 Then
                    cv.SmallCorpus = True
                Else
                    cv.SmallCorpus = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the session. ekz(1) is emptied first, so any later comparison against it no
    ''' longer matches a stored setting. Most tables are dropped unconditionally; the TableExists
    ''' checks guard only the steps that run SQL or inspect a table.
    ''' </summary>
    Public Sub ResetSession()
        cv.ekz(1) = String.Empty
        Dim found As Short
        Dim checkTable As System.Data.DataTable
        Dim tableName As String
        ' With an error flagged, one extra table is dropped first; without a flag, that table is
        ' left in place.
        If cv.HasError Then
            tableName = StringTable2.GetString(858536450)
            cv.DropTable(tableName)
        End If

        ' found is reset before every existence check, so a hit from the previous block cannot
        ' carry over.
        found = 0
        tableName = StringTable2.GetString(857879667)
        If cv.TableExists(tableName) Then
            found = 1
        End If
        ' The command runs only if the table exists, never against a missing one.
        If found = 1 Then
            cv.ProbePath = StringTable2.GetString(857856176)
            cv.ExecuteSql(cv.ProbePath)
        End If

        found = 0
        tableName = StringTable2.GetString(858435355)
        If cv.TableExists(tableName) Then
            found = 1
        End If
        If found = 1 Then
            cv.ProbePath = StringTable2.GetString(857856890)
            cv.ExecuteSql(cv.ProbePath)
        End If

        ' This block drops the table checked in the block above, after that block's command has
        ' already run. It then runs its own command and finally drops the table it checked.
        found = 0
        tableName = StringTable2.GetString(858435387)
        If cv.TableExists(tableName) Then
            found = 1
        End If
        If found = 1 Then
            ' The table from the previous block is dropped before this command runs, not after it.
            tableName = StringTable2.GetString(858435355)
            cv.DropTable(tableName)
            cv.ProbePath = StringTable2.GetString(858364650)
            cv.ExecuteSql(cv.ProbePath)
            tableName = StringTable2.GetString(858435387)
            cv.DropTable(tableName)
        End If

        found = 0
        tableName = StringTable2.GetString(858492249)
        If cv.TableExists(tableName) Then
            found = 1
        End If
        ' A schema check: if the third column of the queried result does not carry the expected
        ' name, this table and two others are dropped. The result needs at least three columns, or
        ' Columns(2) throws.
        If found = 1 Then
            cv.ProbePath = StringTable2.GetString(858401446)
            checkTable = cv.QueryTable(cv.ProbePath)
            If checkTable.Columns(2).ColumnName.ToString <> StringTable2.GetString(858392959) Then
                tableName = StringTable2.GetString(858492249)
                cv.DropTable(tableName)
                tableName = StringTable2.GetString(858492209)
                cv.DropTable(tableName)
                tableName = StringTable2.GetString(858401371)
                cv.DropTable(tableName)
            End If
        End If

        ' From here on every drop is unconditional, apart from the SmallCorpus block.
        tableName = StringTable2.GetString(858434676)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858433556)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858433769)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858433730)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858418200)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858281244)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858433748)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858406064)
        cv.DropTable(tableName)
        ' This name is passed to DropTable again further down.
        tableName = StringTable2.GetString(858465234)
        cv.DropTable(tableName)
        ' Runs only when SmallCorpus is False. When BuildReport has marked the corpus small, these
        ' eight tables, including the context export name, survive the reset.
        If Not cv.SmallCorpus Then
            tableName = StringTable2.GetString(858393557)
            cv.DropTable(tableName)
            tableName = StringTable2.GetString(858393630)
            cv.DropTable(tableName)
            tableName = StringTable2.GetString(858393876)
            cv.DropTable(tableName)
            tableName = StringTable2.GetString(858394068)
            cv.DropTable(tableName)
            tableName = StringTable2.GetString(858394165)
            cv.DropTable(tableName)
            ' The same name that BuildReport drops in its ekz(1)-scoped branch. It is kept for a
            ' small corpus.
            tableName = StringTable2.GetString(858313581)
            cv.DropTable(tableName)
            tableName = StringTable2.GetString(858406757)
            cv.DropTable(tableName)
            tableName = StringTable2.GetString(858406747)
            cv.DropTable(tableName)
        End If
        tableName = StringTable2.GetString(858391958)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858712943)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858406051)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858426811)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(857856780)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434992)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(857856998)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858435039)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858465234)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858281075)
        cv.DropTable(tableName)
        ' The companion of the table kept for a small corpus; it is dropped regardless of
        ' SmallCorpus.
        tableName = StringTable2.GetString(858313541)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858307394)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(857857019)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434954)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858663961)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858281000)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858554445)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434623)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434577)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858281409)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434639)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434598)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858429369)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858316219)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858429326)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858433703)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858433724)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858433690)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(857856974)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434690)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434417)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434375)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858372822)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858281366)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858285559)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434390)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434341)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(857856990)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858779761)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434366)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(857856948)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858281022)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434315)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858281453)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434795)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434763)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858411594)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(857856911)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434705)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(857856614)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858624487)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858429027)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858314906)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858293775)
        cv.DropTable(tableName)
        ' BuildReport also drops this name before its ekz-scoped statement.
        tableName = StringTable2.GetString(858434333)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858281406)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858429046)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858428997)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858616884)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434559)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434522)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434465)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434482)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858429023)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434659)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434198)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434236)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434880)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858426062)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434893)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858428975)
        cv.DropTable(tableName)
        ' These three are the tables BuildReport drops right after clearing ReportReady.
        tableName = StringTable2.GetString(858405888)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858405910)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858406122)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858405609)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(857869420)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858425307)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858391220)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434495)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858338058)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858306729)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858783373)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858435292)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434451)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434461)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434159)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434169)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858389307)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858389266)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858306779)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858306762)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858488044)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858297405)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858573034)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434123)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858429133)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434850)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858762433)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858392192)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858389284)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858389333)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858475093)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434133)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858297220)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858281030)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434874)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434302)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858392180)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858424148)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434085)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858306750)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(857856628)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(857756226)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858306706)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858710568)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858391798)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434110)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858491008)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434267)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434067)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(857856594)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434926)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858406102)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858293805)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858293820)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434276)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858434729)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858454272)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858449131)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858449141)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(857856547)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858281389)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858281429)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858280973)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(857816468)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(857856564)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858559334)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858281041)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858712149)
        cv.DropTable(tableName)
        ' The same name BuildReport drops before and after the matrix query.
        tableName = StringTable2.GetString(858435051)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858664333)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858715656)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858406908)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858377806)
        cv.DropTable(tableName)
        tableName = StringTable2.GetString(858428896)
        ' Last drop. Nothing here resets ReportReady, ItemCodes, ContextNames or SmallCorpus, so
        ' they keep their values from the last BuildReport.
        cv.DropTable(tableName)
    End Sub

End Module
