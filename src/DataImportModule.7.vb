' Builds and reshapes working database tables through AppState, where every SQL text and table or
' column name comes from StringTable2 and is passed through the shared AppState.ProbePath. Row
' counts come back through AppState.ProbeLength or AppState.ResultCount, and each is zeroed before
' its probe. RunWorkflow drops and counts tables, chooses a threshold, may call ComputeTfIdf, then
' shows SettingsDialog before its final SQL. RunWithProgress calls LoadRecords when AppState.Stage
' is not 1, renumbers rows, hands id and label arrays to ReportBuilder.ComputeContingencyTables
' and writes word triples. LoadRecords reports failure by setting ReadMode to 881, and
' BuildLabelTable sets Stage to 1 and ReadMode to 0 for later runs.
Partial Module DataImportModule

    Public Sub RunWorkflow()

        Dim dialog As SettingsDialog
        ' Declared as Object because it holds either AppState.DefaultThreshold or the integer 80.
        ' Each SQL text below puts it between two StringTable2 fragments with &, so its string
        ' form (for example "80") becomes part of the statement.
        Dim threshold As Object
        Dim hasTable As Short
        Dim rowCount As Integer

        Dim tableName As String = StringTable2.GetText(858428997)
        AppState.DropTable(tableName)

        tableName = StringTable2.GetText(858333860)
        AppState.DropTable(tableName)

        tableName = StringTable2.GetText(858468364)
        If AppState.TableExists(tableName) Then
            hasTable = 1
        End If

        AppState.ProbePath = StringTable2.GetText(858489933)
        AppState.ProbeLength = 0L
        AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
        ' CInt narrows the Long count and raises OverflowException if it is above
        ' Integer.MaxValue.
        rowCount = CInt(AppState.ProbeLength)

        ' The threshold is 80 only when ekz(1) matches this text and elr(1) is not
        ' positive. Every other case takes AppState.DefaultThreshold.
        If AppState.ekz(1) <> StringTable2.GetText(858431215) Then
            threshold = AppState.DefaultThreshold
            AppState.ProbePath = StringTable2.GetText(857817424)
            AppState.ExecuteSql(AppState.ProbePath)
        Else
            If AppState.elr(1) > 0 Then
                threshold = AppState.DefaultThreshold
            Else
                threshold = 80
            End If
            AppState.ProbePath = StringTable2.GetText(857817550)
            AppState.ExecuteSql(AppState.ProbePath)
        End If

        If hasTable = 0 And rowCount > 10 Then
            ComputeTfIdf()
            AppState.ProbePath = StringTable2.GetText(858457804) & threshold & StringTable2.GetText(857817168)
            AppState.ExecuteSql(AppState.ProbePath)
            tableName = StringTable2.GetText(857803097)
            AppState.DropTable(tableName)
        Else
            If AppState.ekz(1) <> StringTable2.GetText(858431215) Then
                AppState.ProbePath = StringTable2.GetText(857817857) & threshold & StringTable2.GetText(857817876)
            Else
                AppState.ProbePath = StringTable2.GetText(857817857) & threshold & StringTable2.GetText(857817829)
            End If
            AppState.ExecuteSql(AppState.ProbePath)
        End If

        AppState.ProbePath = StringTable2.GetText(857818563)
        AppState.ExecuteSql(AppState.ProbePath)

        AppState.ProbePath = StringTable2.GetText(857818556) & threshold & StringTable2.GetText(858440087)
        AppState.ExecuteSql(AppState.ProbePath)

        ' ShowDialog is modal, so the steps below run only after the dialog closes. The wait
        ' cursor is set before the ReadMode check.
        dialog = New SettingsDialog
        dialog.ShowDialog()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        If AppState.ReadMode = 999 Then
            Exit Sub
        End If

        tableName = StringTable2.GetText(858428997)
        AppState.DropTable(tableName)

        If AppState.ekz(1) <> StringTable2.GetText(858431215) Then
            AppState.ProbePath = StringTable2.GetText(857818176)
        Else
            AppState.ProbePath = StringTable2.GetText(857818295)
        End If
        AppState.ExecuteSql(AppState.ProbePath)

        tableName = StringTable2.GetText(858333860)
        AppState.DropTable(tableName)

    End Sub

    ''' <summary>
    ''' For each id in source column 1, the weight is the sum of column 2 times ln(docCount /
    ''' docFreq(id)). docFreq(id) is the number of source rows with that id, and docCount is the row
    ''' count from the probe also used by RunWorkflow. Only ids 1 to maxId with a nonzero weight are
    ''' written, as (id, weight) rows, to the table that RunWorkflow reads and then drops.
    ''' </summary>
    Public Sub ComputeTfIdf()

        Dim result As DataTable
        Dim outName As String
        Dim weights As Double()
        Dim docCount, maxId, recordCount As Integer
        Dim source As DataTable
        Dim i, j, k As Integer
        Dim row As DataRow
        Dim dropName As String

        If AppState.ekz(1) <> StringTable2.GetText(858431215) Then
            AppState.ProbePath = StringTable2.GetText(857819111)
        Else
            If AppState.ekz(2) <> StringTable2.GetText(858392959) Then
                AppState.ProbePath = StringTable2.GetText(857818860)
            Else
                AppState.ProbePath = StringTable2.GetText(857818860)
            End If
        End If

        ' Column 1 of each source row is used as an array index and column 2 as a numeric factor,
        ' both through implicit conversion.
        source = AppState.GetTable(AppState.ProbePath)
        recordCount = source.Rows.Count

        AppState.ProbePath = StringTable2.GetText(857823698)
        AppState.ProbeLength = 0L
        ' maxId fixes the array bounds. Every id in source column 1 must lie between 0 and maxId,
        ' or the indexing below raises IndexOutOfRangeException.
        AppState.GetMaxValue(AppState.ProbePath, AppState.ProbeLength)
        maxId = CInt(AppState.ProbeLength)
        ' A VB upper bound of maxId gives maxId + 1 slots, so indexes 0 to maxId are valid.
        Dim docFreq(maxId) As Integer
        For i = 0 To recordCount - 1
            ' Counts the rows per id. For source ids 3, 3 and 5, docFreq(3) = 2 and docFreq(5) =
            ' 1.
            docFreq(source.Rows(i).Item(1)) = docFreq(source.Rows(i).Item(1)) + 1
        Next i

        AppState.ProbePath = StringTable2.GetText(858489933)
        AppState.ProbeLength = 0L
        AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
        docCount = CInt(AppState.ProbeLength)
        ReDim weights(maxId)

        For j = 0 To recordCount - 1
            weights(source.Rows(j).Item(1)) = weights(source.Rows(j).Item(1)) + source.Rows(j).Item(2) * Math.Log(docCount / docFreq(source.Rows(j).Item(1)))
        Next j

        dropName = StringTable2.GetText(857803097)
        AppState.DropTable(dropName)

        AppState.ProbePath = StringTable2.GetText(857798292)
        AppState.ExecuteSql(AppState.ProbePath)

        result = New DataTable
        result.Columns.Add(StringTable2.GetText(858551580))
        result.Columns.Add(StringTable2.GetText(857803085))
        ' Starts at 1, so a weight held at index 0 is never written.
        For k = 1 To maxId
            If weights(k) <> 0 Then
                row = result.NewRow
                row.Item(StringTable2.GetText(858551580)) = k
                row.Item(StringTable2.GetText(857803085)) = weights(k)
                result.Rows.Add(row)
            End If
        Next k

        outName = StringTable2.GetText(857803097)
        AppState.WriteTable(result, outName)

    End Sub

    ''' <summary>
    ''' Shows a progress form and, unless Stage is 1, rebuilds the working tables and calls
    ''' LoadRecords, leaving early when it fails. It then renumbers rows between separators when
    ''' fewer than 30 are reported. It loads 1-based id and label arrays for ReportBuilder and
    ''' writes each run of three non-separator rows as a triple.
    ''' </summary>
    Public Sub RunWithProgress()

        AppState.ProgressFlag = False

        Dim count As Integer
        Dim hasColumn As Short
        Dim progress As MainForm2
        ' MainForm2 is used only as a progress window. All option controls, the header and the OK
        ' button are hidden, leaving the message label and progress indicator.
        progress = New MainForm2
        progress.Text = AppState.Messages(1051)
        progress.HeaderLabel.Visible = False
        progress.MessageLabel.Text = AppState.Messages(424)
        progress.MessageLabel.Visible = True
        progress.InfoLabel.Visible = False
        progress.FirstOption.Visible = False
        progress.SecondOption.Visible = False
        progress.ThirdOption.Visible = False
        progress.OkButton.Visible = False
        progress.ProgressIndicator.Visible = True
        ' Show is non-modal, and Refresh paints the form at once, because the work below runs on
        ' the same thread.
        progress.Show()
        progress.Refresh()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim window As Short
        Dim labels(1) As String
        Dim columnName, targetTable As String
        Dim firstCount, labelCount, itemCount As Integer
        Dim hasLabels As Short
        Dim triples, labelTable, wordTable, idTable As DataTable
        Dim ids() As Integer
        Dim stats, numbered, source As DataTable
        Dim sentenceCount As Integer
        Dim i, j, k, m As Integer
        Dim row, tripleRow As DataRow
        Dim outName As String

        Dim tableName As String = StringTable2.GetText(858434874)
        AppState.DropTable(tableName)

        If AppState.Stage <> 1 Then

            AppState.ProbePath = StringTable2.GetText(857823637)
            AppState.ExecuteSql(AppState.ProbePath)
            tableName = StringTable2.GetText(858435387)
            AppState.DropTable(tableName)
            AppState.ProbePath = StringTable2.GetText(858701145)
            AppState.ExecuteSql(AppState.ProbePath)
            tableName = StringTable2.GetText(858435355)
            AppState.DropTable(tableName)
            AppState.ProbePath = StringTable2.GetText(858450531)
            AppState.ExecuteSql(AppState.ProbePath)
            tableName = StringTable2.GetText(858434926)
            AppState.DropTable(tableName)

            targetTable = StringTable2.GetText(858435355)
            columnName = StringTable2.GetText(858551580)
            If AppState.ColumnExists(targetTable, columnName) Then
                hasColumn = 1
            Else
                hasColumn = 0
            End If

            If hasColumn = 0 Then
                AppState.ProbePath = StringTable2.GetText(858373024)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetText(858373013)
                AppState.ExecuteSql(AppState.ProbePath)
            End If

            ' When ekz(1) differs from this text, LoadRecords reads the existing tables directly.
            ' Otherwise the tables are first rebuilt from the values in ekz(2) and ekz(3).
            If AppState.ekz(1) <> StringTable2.GetText(858428922) Then
                LoadRecords()

            Else

                If AppState.ekz(2) <> StringTable2.GetText(858392959) Then
                    tableName = StringTable2.GetText(858429369)
                    AppState.DropTable(tableName)
                    ' Single quotes in ekz(3) are doubled before it is placed in the SQL text, so
                    ' "it's" becomes "it''s". ekz(2) is inserted twice unchanged.
                    AppState.ProbePath = StringTable2.GetText(858307784) & AppState.ekz(2) & StringTable2.GetText(858307767) & AppState.ekz(2) & StringTable2.GetText(857823237) & Replace(AppState.ekz(3), "'", "''") & StringTable2.GetText(858392976)
                Else
                    tableName = StringTable2.GetText(858429369)
                    AppState.DropTable(tableName)
                    ' This branch also trims ekz(3) before doubling its quotes.
                    AppState.ProbePath = StringTable2.GetText(857972148) & Replace(Trim(AppState.ekz(3)), "'", "''") & StringTable2.GetText(858392976)
                End If
                AppState.ExecuteSql(AppState.ProbePath)

                tableName = StringTable2.GetText(858435355)
                AppState.DropTable(tableName)

                If AppState.ekz(2) <> StringTable2.GetText(858392959) Then
                    AppState.ProbePath = StringTable2.GetText(857823254)
                Else
                    AppState.ProbePath = StringTable2.GetText(857824183) & AppState.ekz(2) & StringTable2.GetText(857823938) & AppState.ekz(2) & StringTable2.GetText(858315267) & Replace(AppState.ekz(3), "'", "''") & StringTable2.GetText(858392976)
                End If
                AppState.ExecuteSql(AppState.ProbePath)

                AppState.ProbePath = StringTable2.GetText(857823914)
                AppState.ExecuteSql(AppState.ProbePath)

                targetTable = StringTable2.GetText(858435355)
                columnName = StringTable2.GetText(858551580)
                If AppState.ColumnExists(targetTable, columnName) Then
                    hasColumn = 1
                Else
                    hasColumn = 0
                End If

                If hasColumn = 0 Then
                    AppState.ProbePath = StringTable2.GetText(858373024)
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetText(858373013)
                    AppState.ExecuteSql(AppState.ProbePath)
                End If

                tableName = StringTable2.GetText(858435355)
                ' Refreshes the rebuilt table before LoadRecords reads from it.
                AppState.RefreshTable(tableName)
                LoadRecords()
            End If
            ' LoadRecords sets ReadMode 881 when reading fails. Either branch then drops every
            ' table built so far and disposes the progress form before leaving.
            If AppState.ReadMode = 881 Then
                tableName = StringTable2.GetText(858429369)
                AppState.DropTable(tableName)
                tableName = StringTable2.GetText(858434276)
                AppState.DropTable(tableName)
                tableName = StringTable2.GetText(858429046)
                AppState.DropTable(tableName)
                tableName = StringTable2.GetText(858435355)
                AppState.DropTable(tableName)
                AppState.ProbePath = StringTable2.GetText(858450531)
                AppState.ExecuteSql(AppState.ProbePath)
                tableName = StringTable2.GetText(858434874)
                AppState.DropTable(tableName)
                progress.Dispose()
                Exit Sub
            End If

            AppState.ProbePath = StringTable2.GetText(858313944)
            AppState.ProbeLength = 0L
            AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
            firstCount = CInt(AppState.ProbeLength)

            AppState.ProbePath = StringTable2.GetText(857824621)
            AppState.ExecuteSql(AppState.ProbePath)

            AppState.ProbePath = StringTable2.GetText(857824538)
            AppState.ExecuteSql(AppState.ProbePath)

            tableName = StringTable2.GetText(857824277)
            AppState.DropTable(tableName)
            AppState.ProbePath = StringTable2.GetText(857824486)
            AppState.ExecuteSql(AppState.ProbePath)
            tableName = StringTable2.GetText(858435355)
            AppState.DropTable(tableName)
            AppState.ProbePath = StringTable2.GetText(857824400)
            AppState.ExecuteSql(AppState.ProbePath)
            tableName = StringTable2.GetText(857824277)
            AppState.DropTable(tableName)
            tableName = StringTable2.GetText(858748342)
            AppState.DropTable(tableName)

            AppState.ProbePath = StringTable2.GetText(858313944)
            AppState.ProbeLength = 0L
            AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
            itemCount = CInt(AppState.ProbeLength)
            ' The row count is placed into the SQL text as a literal number.
            AppState.ProbePath = StringTable2.GetText(857825173) & itemCount & StringTable2.GetText(857824854)
            AppState.ExecuteSql(AppState.ProbePath)

            ' Only when ekz(1) matches this text, a second count is spliced into SQL. ProbeLength
            ' is then zeroed so the count is not carried into later probes.
            If AppState.ekz(1) = StringTable2.GetText(858428922) Then
                AppState.ProbePath = StringTable2.GetText(858313944)
                AppState.ProbeLength = 0L
                AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                AppState.ProbePath = StringTable2.GetText(857824768) & AppState.ProbeLength & StringTable2.GetText(857825009)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbeLength = 0L
            End If

            AppState.ProbePath = StringTable2.GetText(857824977)
            AppState.ExecuteSql(AppState.ProbePath)
        End If

        hasLabels = 0
        tableName = StringTable2.GetText(858468364)
        If AppState.TableExists(tableName) Then
            hasLabels = 1
        End If

        If hasLabels = 1 Then
            AppState.ProbePath = StringTable2.GetText(857821460)
            stats = AppState.GetTable(AppState.ProbePath)
            sentenceCount = stats.Rows(0).Item(1)
            If sentenceCount < 30 Then
                tableName = StringTable2.GetText(858426062)
                AppState.DropTable(tableName)
                AppState.ProbePath = StringTable2.GetText(857821617)
                AppState.ExecuteSql(AppState.ProbePath)

                count = 0
                AppState.ProbePath = StringTable2.GetText(857821296)
                source = AppState.GetTable(AppState.ProbePath)
                numbered = New DataTable
                numbered.Columns.Add(StringTable2.GetText(858420900))
                numbered.Columns.Add(StringTable2.GetText(857821190))
                ' Rows whose column 0 equals the separator text are not copied and restart the
                ' numbering. For column 0 values a, b, separator, c, the copied column 1 values
                ' get numbers 1, 2 and then 1.
                For i = 0 To source.Rows.Count - 1
                    If source.Rows(i).Item(0) <> StringTable2.GetText(857995634) Then
                        row = numbered.NewRow
                        count += 1
                        row.Item(StringTable2.GetText(858420900)) = source.Rows(i).Item(1)
                        row.Item(StringTable2.GetText(857821190)) = count
                        numbered.Rows.Add(row)
                    Else
                        count = 0
                    End If
                Next i

                outName = StringTable2.GetText(858426062)
                AppState.WriteTable(numbered, outName)
            End If
        End If

        AppState.ProbePath = StringTable2.GetText(857990890)
        AppState.ResultCount = 0L
        AppState.CountItems(AppState.ProbePath, AppState.ResultCount)
        itemCount = CInt(AppState.ResultCount)

        AppState.ProbePath = StringTable2.GetText(857821202)
        idTable = AppState.GetTable(AppState.ProbePath)
        ' ids is sized itemCount + 1 and filled from index 1, so ids(0) stays 0. If idTable has
        ' more rows than itemCount, IndexOutOfRangeException follows.
        ReDim ids(itemCount)
        For j = 0 To idTable.Rows.Count - 1
            ids(j + 1) = idTable.Rows(j).Item(0)
        Next j

        AppState.ProbePath = StringTable2.GetText(857821433)
        labelTable = AppState.GetTable(AppState.ProbePath)
        labelCount = labelTable.Rows.Count
        ' labels is also 1-based, with labels(0) left as Nothing, matching the layout of ids for
        ' ReportBuilder.
        ReDim labels(labelCount)
        For k = 0 To labelTable.Rows.Count - 1
            labels(k + 1) = labelTable.Rows(k).Item(1)
        Next k

        ReportBuilder.ComputeContingencyTables(ids, labels)

        AppState.ProbePath = StringTable2.GetText(857821313)
        tableName = StringTable2.GetText(858434267)
        AppState.DropTable(tableName)

        AppState.ProbePath = StringTable2.GetText(857822011)
        AppState.ExecuteSql(AppState.ProbePath)

        triples = New DataTable
        triples.Columns.Add(StringTable2.GetText(857822174), Type.GetType(StringTable2.GetText(858415303)))
        triples.Columns.Add(StringTable2.GetText(857822123), Type.GetType(StringTable2.GetText(858415303)))
        triples.Columns.Add(StringTable2.GetText(857822132), Type.GetType(StringTable2.GetText(858415303)))

        ' Each position m with m + 2 within the table is tested. Rows a, b, c, separator, d, e, f
        ' give the triples (a,b,c) and (d,e,f), because every window that contains a separator is
        ' skipped. With fewer than three rows the loop does not run.
        window = 3
        AppState.ProbePath = StringTable2.GetText(857822081)
        wordTable = AppState.GetTable(AppState.ProbePath)
        Try
            For m = 0 To wordTable.Rows.Count - window
                If wordTable.Rows(m).Item(0) <> StringTable2.GetText(857995634) And
                   wordTable.Rows(m + 1).Item(0) <> StringTable2.GetText(857995634) And
                   wordTable.Rows(m + 2).Item(0) <> StringTable2.GetText(857995634) Then
                    tripleRow = triples.NewRow
                    tripleRow.Item(StringTable2.GetText(857822174)) = wordTable.Rows(m).Item(0)
                    tripleRow.Item(StringTable2.GetText(857822123)) = wordTable.Rows(m + 1).Item(0)
                    tripleRow.Item(StringTable2.GetText(857822132)) = wordTable.Rows(m + 2).Item(0)
                    triples.Rows.Add(tripleRow)
                End If
            Next m
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        AppState.OutputTableName = StringTable2.GetText(858434267)
        AppState.WriteTable(triples, AppState.OutputTableName)
        progress.Close()

    End Sub

    ''' <summary>
    ''' Reads a source table whose column 0 is a value and column 1 a group key, and writes one row
    ''' per record with a running sequence number. A row with value 0 is added wherever the key
    ''' changes. Any failure while reading is reported through ReadMode 881.
    ''' </summary>
    Public Sub LoadRecords()

        Dim hasTable As Short
        Dim rowCount As Integer
        Dim result As DataTable
        Dim i As Integer
        Dim counter As Long
        Dim itemCount As Integer
        Dim mode As Short
        Dim source As DataTable
        Dim row, separatorRow As DataRow

        Dim tableName As String = StringTable2.GetText(858429046)
        AppState.DropTable(tableName)
        AppState.ProbePath = StringTable2.GetText(857821813)
        AppState.ExecuteSql(AppState.ProbePath)
        tableName = StringTable2.GetText(857974829)
        AppState.DropTable(tableName)
        AppState.ProbePath = StringTable2.GetText(857974845)
        AppState.ExecuteSql(AppState.ProbePath)

        ' Closes the status form held by FormHost.Current before the long read.
        FormHost.Current.StatusForm.Close()

        hasTable = 0
        AppState.ProbePath = StringTable2.GetText(858426761)
        AppState.ResultCount = 0L
        AppState.CountItems(AppState.ProbePath, AppState.ResultCount)
        itemCount = CInt(AppState.ResultCount)
        mode = 2

        hasTable = 0
        tableName = StringTable2.GetText(858468364)
        If AppState.TableExists(tableName) Then
            hasTable = 1
        End If

        result = New DataTable

        Try
            tableName = StringTable2.GetText(857821929)
            ' The source query depends on whether this table exists, whether ekz(1) is empty, and
            ' on ekz(2). When the table is absent, three helper tables are first rebuilt.
            If AppState.TableExists(tableName) Then
                If AppState.ekz(1) = "" Then
                    AppState.ProbePath = StringTable2.GetText(857976373)
                Else
                    If AppState.ekz(2) <> StringTable2.GetText(858392959) Then
                        AppState.ProbePath = StringTable2.GetText(857973075)
                    Else
                        tableName = StringTable2.GetText(857972730)
                        AppState.DropTable(tableName)
                        AppState.ProbePath = StringTable2.GetText(857821941)
                        AppState.ExecuteSql(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetText(857822499)
                    End If
                End If
            Else
                tableName = StringTable2.GetText(857792606)
                AppState.DropTable(tableName)
                AppState.ProbePath = StringTable2.GetText(857822287)
                AppState.ExecuteSql(AppState.ProbePath)
                tableName = StringTable2.GetText(857822417)
                AppState.DropTable(tableName)
                AppState.ProbePath = StringTable2.GetText(857822374)
                AppState.ExecuteSql(AppState.ProbePath)
                tableName = StringTable2.GetText(857823143)
                AppState.DropTable(tableName)
                AppState.ProbePath = StringTable2.GetText(857823107)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetText(857822784)
                AppState.ExecuteSql(AppState.ProbePath)
                If AppState.ekz(1) = "" Then
                    AppState.ProbePath = StringTable2.GetText(857822887)
                Else
                    If AppState.ekz(2) <> StringTable2.GetText(858392959) Then
                        AppState.ProbePath = StringTable2.GetText(857827817)
                    Else
                        AppState.ProbePath = StringTable2.GetText(857827565)
                    End If
                End If
            End If

            ' Only adjacent rows are compared below, so a group key that appears in two separate
            ' runs gets a separator row before each run.
            source = AppState.GetTable(AppState.ProbePath)

            tableName = StringTable2.GetText(857972730)
            AppState.DropTable(tableName)

            rowCount = source.Rows.Count
            result.Columns.Add(StringTable2.GetText(858420900))
            result.Columns.Add(StringTable2.GetText(857828345))
            counter = 0L

            ' Example: source rows (x, g1), (y, g1), (z, g2) give (x, 1), (y, 2), (0, 3), (z, 4).
            ' The separator row takes a sequence number and advances counter like any other row.
            For i = 0 To rowCount - 1
                If i <> 0 Then
                    If source.Rows(i).Item(1) <> source.Rows(i - 1).Item(1) Then
                        separatorRow = result.NewRow()

                        separatorRow.Item(StringTable2.GetText(858420900)) = 0
                        separatorRow.Item(StringTable2.GetText(857828345)) = counter + 1

                        result.Rows.Add(separatorRow)

                        counter += 1
                    End If
                End If

                row = result.NewRow()

                row.Item(StringTable2.GetText(858420900)) = source.Rows(i).Item(0)
                row.Item(StringTable2.GetText(857828345)) = counter + 1

                result.Rows.Add(row)

                counter += 1
            Next i

        Catch ex As Exception

            MessageBox.Show(ex.Message)
            AppState.ReadMode = 881

            Exit Sub

        End Try

        tableName = StringTable2.GetText(858434276)
        AppState.DropTable(tableName)

        AppState.ProbePath = StringTable2.GetText(857828299)
        AppState.ExecuteSql(AppState.ProbePath)

        AppState.OutputTableName = StringTable2.GetText(858434276)
        AppState.WriteTable(result, AppState.OutputTableName)

        tableName = StringTable2.GetText(857974829)
        AppState.DropTable(tableName)

        tableName = StringTable2.GetText(857823143)
        AppState.DropTable(tableName)

        tableName = StringTable2.GetText(857792606)
        AppState.DropTable(tableName)

        tableName = StringTable2.GetText(857822417)
        AppState.DropTable(tableName)

    End Sub

    ''' <summary>
    ''' Sets ModeCode to 6, ReadMode to 0 and Stage to 1 before building. ReadMode 0 clears an 881
    ''' or 999 left by earlier runs, and Stage 1 makes a later RunWithProgress skip its rebuild
    ''' block.
    ''' </summary>
    Public Sub BuildLabelTable()

        AppState.ModeCode = 6
        AppState.ReadMode = 0
        AppState.Stage = 1

        Dim rowCount, expected As Integer
        Dim labels As DataTable
        Dim columnCount As Integer
        Dim outName As String
        Dim source As DataTable
        Dim i As Integer
        Dim row, nextRow As DataRow

        Dim tableName As String = StringTable2.GetText(858435387)
        AppState.DropTable(tableName)
        AppState.ProbePath = StringTable2.GetText(858701145)
        AppState.ExecuteSql(AppState.ProbePath)
        tableName = StringTable2.GetText(858435355)
        AppState.DropTable(tableName)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        tableName = StringTable2.GetText(858434926)
        AppState.DropTable(tableName)
        AppState.ProbePath = StringTable2.GetText(857828238)
        AppState.ExecuteSql(AppState.ProbePath)

        If Not AppState.UseColumnNames Then
            AppState.ProbePath = StringTable2.GetText(857827908)
        Else
            tableName = StringTable2.GetText(858520991)
            If Not AppState.TableExists(tableName) Then
                AppState.ProbePath = StringTable2.GetText(858733130)
                AppState.ExecuteSql(AppState.ProbePath)
            End If
            AppState.ProbePath = StringTable2.GetText(857828018)
        End If
        source = AppState.GetTable(AppState.ProbePath)
        rowCount = source.Rows.Count

        ' expected holds the next column 1 value that counts as in order. A match writes column 0,
        ' or a fixed text when it is null, and adds 1.
        expected = 1
        labels = New DataTable
        labels.Columns.Add(StringTable2.GetText(858444171))
        ' Stops at rowCount - 2 so i + 1 is always a valid row. The last source row is written
        ' only through the mismatch branch.
        For i = 0 To rowCount - 2
            row = labels.NewRow
            If source.Rows(i).Item(1) = expected Then
                If IsDBNull(source.Rows(i).Item(0)) Then
                    row.Item(StringTable2.GetText(858444171)) = StringTable2.GetText(857890620)
                Else
                    row.Item(StringTable2.GetText(858444171)) = source.Rows(i).Item(0)
                End If
                expected += 1
                labels.Rows.Add(row)
            Else
                If IsDBNull(source.Rows(i).Item(0)) Then
                    row.Item(StringTable2.GetText(858444171)) = StringTable2.GetText(857890620)
                Else
                    row.Item(StringTable2.GetText(858444171)) = StringTable2.GetText(857995634)
                End If
                labels.Rows.Add(row)
                expected += 2
                nextRow = labels.NewRow
                ' Copies column 0 of the next row as it is, including DBNull, without the null
                ' substitution used above.
                nextRow.Item(StringTable2.GetText(858444171)) = source.Rows(i + 1).Item(0)
                labels.Rows.Add(nextRow)
            End If
        Next i

        outName = StringTable2.GetText(858434926)
        AppState.WriteTable(labels, outName)

        AppState.ProbePath = StringTable2.GetText(857828612)
        AppState.ExecuteSql(AppState.ProbePath)

        tableName = StringTable2.GetText(858435355)
        AppState.DropTable(tableName)

        AppState.ProbePath = StringTable2.GetText(857828859)
        AppState.ExecuteSql(AppState.ProbePath)

        AppState.ProbePath = StringTable2.GetText(858369628)
        AppState.ResultCount = 0L
        AppState.CountItems(AppState.ProbePath, AppState.ResultCount)
        columnCount = CInt(AppState.ResultCount)

        AppState.ProbePath = StringTable2.GetText(858701205)
        AppState.ExecuteSql(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetText(857828426)
        AppState.ExecuteSql(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetText(858720235)
        AppState.ExecuteSql(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetText(857828357)
        AppState.ExecuteSql(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetText(857829229)
        AppState.ExecuteSql(AppState.ProbePath)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

End Module
