' Computes topic weights for text units and writes them to database tables, along one of two paths
' chosen by AppState._isLocked. When it is not set, each unit starts from per-topic column means,
' multiplied by the normalised unit–topic value of each row assigned to it. The top two topics are
' then picked, and each unit is labelled by whether its top topic matches clusterTable and leads
' by at least 0.5. The share table is written, and the user may then switch the form to its result
' view. When it is set, TF-IDF style weights are built for topics and for the ids in a cell table,
' each vector is scaled to unit length, and their dot products become per-item scores and
' per-group topic shares. AppState.ProbePath and ProbeLength carry query text and counts into and
' out of each AppState call, and the InfoBox progress dialog stays open until the tables are
' written.
Partial Friend Class ChartForm
    Inherits System.Windows.Forms.Form

#Region " Topic tables "

    ' ********************************************************************************************************************
    ''' <summary>
    ''' Computes the topic weights of the text units, classifies each unit and writes the result tables.
    ''' </summary>
    Private Sub RunAnalysis2()

        Dim topicIndex As Integer
        ' Indexed 1-based as scores(unit, topic); row 0 and column 0 are never written, so they
        ' read 0.
        Dim scores(,) As Double
        Dim k As Integer
        ' tfidf(topic, term) where term is the docTable row number plus one; used only on the
        ' locked path.
        Dim tfidf(,) As Double
        Dim countText As String
        Dim dimCount As Short
        Dim i As Integer
        Dim j As Integer
        Dim positiveCount As Integer
        Dim cellColumns As Integer
        Dim topicCount As Integer
        Dim groupCount As Integer
        Dim maxGroupId As Integer
        Dim cellCount As Integer
        Dim assignCount As Integer
        Dim docScores(,) As Double
        Dim normScores(,) As Double
        Dim maxValue As Double
        Dim secondValue As Double
        Dim labels() As String
        Dim totals() As Integer
        Dim firstIndex() As Integer
        Dim secondIndex() As Integer
        Dim threshold As Single
        ' Reused: first it counts, per docTable row, the topics where that row is nonzero; later
        ' it counts the cellTable rows for each term index in column 1.
        Dim docFreq() As Integer
        Dim totalValue As Object
        Dim norms() As Double
        Dim countValue As Object
        Dim rowSums() As Double
        Dim rowCount As Integer
        Dim itemCount As Integer
        Dim unitCount As Integer
        Dim colAverages() As Double
        Dim answer As Short
        Dim sql As String
        Dim colSums() As Double
        Dim rowNorms() As Double
        Dim values(,) As Double
        Dim resultTableName As String
        Dim unitTopicTable As DataTable
        Dim columnTotalTable As DataTable
        Dim columnMeanTable As DataTable
        Dim assignTable As DataTable
        Dim clusterTable As DataTable
        Dim checkTable As DataTable
        Dim resultTable As DataTable
        Dim unusedIndex As Long
        Dim unusedRow As Long
        Dim newRow As DataRow
        Dim lineCount As Integer
        Dim itemScoreTable As DataTable
        Dim itemShareTable As DataTable
        Dim unusedFlag As Boolean
        ' cellTable transposed as cells(column, row): column 0 is the id, column 1 is the term
        ' index into tfidf, and column 2 is the weight computed below.
        Dim cells(,) As Single
        Dim scoreTableName As String
        Dim shareTableName As String
        Dim docTable As DataTable
        Dim sumTable As DataTable
        Dim cellTable As DataTable
        Dim groupTable As DataTable
        Dim itemTable As DataTable
        Dim itemTable2 As DataTable
        Dim scoreRow As DataRow
        Dim newColumn As DataColumn
        Dim shareRow As DataRow
        Dim tableName As String

        ' The unlocked path classifies units against clusterTable, and the locked path scores
        ' items against topics.
        If Not AppState._isLocked Then

            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            FormHost.Forms.InfoBox.Text = AppState.Messages(1053)
            FormHost.Forms.InfoBox.HeaderLabel.Text = AppState.Messages(422)
            FormHost.Forms.InfoBox.MessageLabel.Text = UCase(AppState.Messages(219))
            FormHost.Forms.InfoBox.HeaderLabel.Visible = True
            FormHost.Forms.InfoBox.MessageLabel.Visible = True

            FormHost.Forms.InfoBox.InfoLabel.Visible = False
            FormHost.Forms.InfoBox.FirstOption.Visible = False
            FormHost.Forms.InfoBox.SecondOption.Visible = False
            FormHost.Forms.InfoBox.ThirdOption.Visible = False
            FormHost.Forms.InfoBox.OkButton.Visible = False
            FormHost.Forms.InfoBox.ProgressIndicator.Visible = True

            FormHost.Forms.InfoBox.Show()
            FormHost.Forms.InfoBox.Refresh()

            ' The first two columns of this table are not topic values, so topic i is read from
            ' column i + 1.
            AppState.ProbePath = StringTable2.GetText(858687343)
            unitTopicTable = AppState.LoadTable(AppState.ProbePath)
            rowCount = unitTopicTable.Rows.Count
            topicCount = unitTopicTable.Columns.Count - 2
            countText = StringTable2.GetText(858392175) & Trim(CStr(topicCount))

            ' Row i - 1, column 1 of this table holds the total that divides topic i further down.
            AppState.ProbePath = StringTable2.GetText(858687444) & countText & StringTable2.GetText(858687412) & countText &
                                 StringTable2.GetText(858376378) & countText & StringTable2.GetText(858687381) & countText &
                                 StringTable2.GetText(858687059) & countText
            columnTotalTable = AppState.LoadTable(AppState.ProbePath)

            ' ProbeLength is reset and then read back after CountRows, and that count sizes scores
            ' and divides the column means.
            AppState.ProbePath = StringTable2.GetText(858687030)
            AppState.ProbeLength = 0L
            AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
            unitCount = CInt(AppState.ProbeLength)
            ' Arrays get upper bound n so that indexes 1..n are usable; index 0 stays 0.
            colAverages = New Double(topicCount) {}
            scores = New Double(unitCount, topicCount) {}

            AppState.ProbePath = StringTable2.GetText(858687444) & countText & StringTable2.GetText(858687412) & countText &
                                 StringTable2.GetText(858376378) & countText & StringTable2.GetText(858687381) & countText &
                                 StringTable2.GetText(858687059) & countText
            columnMeanTable = AppState.LoadTable(AppState.ProbePath)

            ' Mean per unit: a column value of 50 over 200 units gives colAverages = 0.25.
            For _rowIndex = 1 To topicCount
                colAverages(_rowIndex) = CDbl(columnMeanTable.Rows(_rowIndex - 1)(1) / unitCount)
            Next

            ' values keeps each topic at the same column position i + 1 as in unitTopicTable.
            values = New Double(rowCount, topicCount + 1) {}
            For _rowIndex = 0 To rowCount - 1
                For i = 1 To topicCount
                    values(_rowIndex, i + 1) = CDbl(unitTopicTable.Rows(_rowIndex)(i + 1))
                Next
            Next

            ' Each value becomes a share of its topic's total: 5 against a total of 20 becomes
            ' 0.25.
            For _rowIndex = 0 To rowCount - 1
                For i = 1 To topicCount
                    values(_rowIndex, i + 1) = CDbl(values(_rowIndex, i + 1) / columnTotalTable.Rows(i - 1)(1))
                Next
            Next

            ' Column 0 of each assignment is the unit number indexing scores, and column 1 is the
            ' one-based row of unitTopicTable, hence the minus one.
            AppState.ProbePath = StringTable2.GetText(858687110)
            assignTable = AppState.LoadTable(AppState.ProbePath)
            assignCount = assignTable.Rows.Count

            ' Every unit starts from the topic means, so a unit with no rows in assignTable keeps
            ' them as its scores.
            For _rowIndex = 1 To unitCount
                For j = 1 To topicCount
                    scores(_rowIndex, j) = colAverages(j)
                Next
            Next

            ' Each assigned row multiplies the unit's topic score by that row's share, so row
            ' order does not matter: a mean of 0.25 with shares 0.1 and 0.4 gives 0.25 × 0.1 × 0.4
            ' = 0.01.
            For _rowIndex = 0 To assignCount - 1
                For j = 1 To topicCount
                    unusedIndex = CLng(assignTable.Rows(_rowIndex)(1) - 1)
                    unusedRow = j + 1
                    scores(CInt(assignTable.Rows(_rowIndex)(0)), j) = scores(CInt(assignTable.Rows(_rowIndex)(0)), j) *
                        values(CInt(assignTable.Rows(_rowIndex)(1) - 1), j + 1)
                Next
            Next

            firstIndex = New Integer(unitCount) {}
            rowSums = New Double(unitCount) {}
            secondIndex = New Integer(unitCount) {}
            labels = New String(unitCount) {}

            ' rowSums collects each unit's total. The strict > keeps the lower topic on ties, and
            ' firstIndex stays 0 when no score is positive.
            For _rowIndex = 1 To unitCount
                maxValue = 0
                secondValue = 0
                For i = 1 To topicCount
                    rowSums(_rowIndex) = rowSums(_rowIndex) + scores(_rowIndex, i)
                    If scores(_rowIndex, i) > maxValue Then
                        maxValue = scores(_rowIndex, i)
                        firstIndex(_rowIndex) = i
                    End If
                Next
                ' The runner-up skips the top topic. With no other positive score, secondIndex
                ' stays 0 and points at column 0 of scores, which reads 0.
                For i = 1 To topicCount
                    If i <> firstIndex(_rowIndex) And scores(_rowIndex, i) > secondValue Then
                        secondValue = scores(_rowIndex, i)
                        secondIndex(_rowIndex) = i
                    End If
                Next
            Next

            ' Row u - 1, column 0 of clusterTable holds the topic that unit u is compared against.
            AppState.ProbePath = StringTable2.GetText(858682652) & Trim(Str(AppState.ClusterCount)) & StringTable2.GetText(858692009)
            clusterTable = AppState.LoadTable(AppState.ProbePath)
            threshold = 0.5F

            ' A sum that is zero or negative is lifted to 0.0001, so the divisions below stay
            ' defined.
            For _rowIndex = 1 To unitCount
                If rowSums(_rowIndex) > 0 Then
                    rowSums(_rowIndex) = rowSums(_rowIndex)
                Else
                    rowSums(_rowIndex) = 0.0001
                End If
                ' For unit scores 8, 1, 1 the shares are 0.8 and 0.1 and the margin is 0.7, so a
                ' matching top topic gets the second label. Scores 6, 3, 1 give a margin of 0.3 <
                ' 0.5, so that unit gets the first label even when it matches.
                If firstIndex(_rowIndex) <> clusterTable.AsEnumerable().ElementAtOrDefault(_rowIndex - 1)(0) Or
                   scores(_rowIndex, firstIndex(_rowIndex)) / rowSums(_rowIndex) - scores(_rowIndex, secondIndex(_rowIndex)) / rowSums(_rowIndex) < threshold Then
                    labels(_rowIndex) = StringTable2.GetText(858395886)
                Else
                    labels(_rowIndex) = StringTable2.GetText(858391784)
                End If
            Next

            ' The table is dropped and recreated before being written. countText now holds
            ' ClusterCount, so the output has one share column per cluster.
            tableName = StringTable2.GetText(858425307)
            AppState.DropTable(tableName)
            countText = CStr(AppState.ClusterCount)

            sql = StringTable2.GetText(858377538)
            ' Columns 1..n-1 share one closing text, and the last column gets a different closing
            ' text.
            For k = 1 To CInt(CDbl(countText) - 1)
                sql = sql & StringTable2.GetText(858392488) & Trim(Str(k)) & StringTable2.GetText(858481863)
            Next
            sql = sql & StringTable2.GetText(858392488) & Trim(Str(CDbl(countText))) & StringTable2.GetText(858481879)
            AppState.ExecuteSql(sql)

            ' These column names must match the names used when each row is filled below.
            resultTable = New DataTable
            resultTable.Columns.Add(StringTable2.GetText(858481830))
            resultTable.Columns.Add(StringTable2.GetText(858377492))
            resultTable.Columns.Add(StringTable2.GetText(858481840))
            resultTable.Columns.Add(StringTable2.GetText(858377698))
            For k = 1 To CInt(CDbl(countText) - 1)
                resultTable.Columns.Add(StringTable2.GetText(858392488) & Trim(Str(k)) & StringTable2.GetText(858416017))
            Next
            resultTable.Columns.Add(StringTable2.GetText(858392488) & Trim(Str(CDbl(countText))) & StringTable2.GetText(858416017))

            ' Each row holds the unit number, the constant 3, the top topic, the label, and the
            ' shares. Each share is the score over the floored sum, so scores 6, 3, 1 are written
            ' as 0.6, 0.3 and 0.1.
            For _rowIndex = 1 To unitCount
                newRow = resultTable.NewRow
                newRow(StringTable2.GetText(858481830)) = Val(CStr(_rowIndex))
                newRow(StringTable2.GetText(858377492)) = 3
                newRow(StringTable2.GetText(858481840)) = firstIndex(_rowIndex)
                newRow(StringTable2.GetText(858377698)) = labels(_rowIndex)
                For k = 1 To CInt(CDbl(countText) - 1)
                    newRow(StringTable2.GetText(858392488) & Trim(Str(k)) & StringTable2.GetText(858416017)) = scores(_rowIndex, k) / rowSums(_rowIndex)
                Next
                newRow(StringTable2.GetText(858392488) & Trim(Str(CDbl(countText))) & StringTable2.GetText(858416017)) =
                    scores(_rowIndex, CInt(countText)) / rowSums(_rowIndex)
                resultTable.Rows.Add(newRow)
            Next

            resultTableName = StringTable2.GetText(858425307)
            AppState.WriteTable(resultTable, resultTableName)

            ' This statement is built from ClusterCount and runs only after the share table has
            ' been written.
            AppState.ProbePath = StringTable2.GetText(858691661) & Trim(Str(AppState.ClusterCount)) & StringTable2.GetText(858691588) &
                                 Trim(Str(AppState.ClusterCount)) & StringTable2.GetText(858416017)
            AppState.ExecuteSql(AppState.ProbePath)

            ' Row 0 of checkTable supplies two values. They are compared as Object, and their
            ' difference drives the message below.
            AppState.ProbePath = StringTable2.GetText(858377285)
            checkTable = AppState.LoadTable(AppState.ProbePath)
            countValue = checkTable.Rows(0)(0)
            totalValue = checkTable.Rows(0)(1)

            ' The progress box is closed and the grid reloaded before any message box, so the user
            ' sees the refreshed grid behind it.
            FormHost.Forms.InfoBox.Close()
            LoadGrid()
            Windows.Forms.Cursor.Current = Cursors.Default

            If countValue = totalValue Then
                MsgBox(AppState.Messages(1372), MsgBoxStyle.OkOnly)
                AppState.StatusValues(13) = 0L
            Else
                ' The prompt shows the difference, the clusterTable row count and the difference
                ' per cluster row, formatted and with one substring replaced; for example, 12 over
                ' 4 rows gives 3 before formatting.
                answer = CShort(MsgBox(Str(countValue - totalValue) & StringTable2.GetText(858378138) &
                                       Str(clusterTable.Rows.Count) & StringTable2.GetText(858410043) &
                                       Replace(Format((countValue - totalValue) / clusterTable.Rows.Count, StringTable2.GetText(858377827)),
                                               StringTable2.GetText(858393101), StringTable2.GetText(858393109)) &
                                       StringTable2.GetText(858377839) & LCase(AppState.Messages(313)) &
                                       StringTable2.GetText(858397869) & AppState.Messages(1373) &
                                       StringTable2.GetText(858402043) & AppState.Messages(1519) &
                                       StringTable2.GetText(858431201) & Str(totalValue) &
                                       StringTable2.GetText(858402043) & AppState.Messages(920) &
                                       StringTable2.GetText(858402043) & AppState.Messages(1371),
                                       MsgBoxStyle.YesNo Or MsgBoxStyle.Question))
                ' No leaves StatusValues(13) at 0 and returns with the form's view unchanged.
                If answer = MsgBoxResult.No Then
                    AppState.StatusValues(13) = 0L
                    Exit Sub
                End If

                ' StatusValues(13) is set to 3 before ShowResults and LoadAndReport run.
                tableName = StringTable2.GetText(858377844)
                AppState.DropTable(tableName)
                AppState.StatusValues(13) = 3L
                ShowResults()

                GetFirstButton.Enabled = False
                MainGraph.Visible = False
                GetChartControl.Visible = False
                GraphControl.Visible = False
                GraphMenu.Visible = False
                LoadAndReport()

                ' ComboReady stays False while the items are rebuilt, and is set back to True only
                ' after the text and radio buttons have been set.
                AppState.ComboReady = False
                CB_UPDATER_Situation.Items.Clear()
                CB_UPDATER_Situation.Items.Add(AppState.Messages(266))
                CB_UPDATER_Situation.Items.Add(AppState.Messages(1223))
                CB_UPDATER_Situation.Items.Add(AppState.Messages(672))
                CB_UPDATER_Situation.Items.Add(AppState.Messages(1248))

                tableName = StringTable2.GetText(858377806)
                AppState.DropTable(tableName)

                ' _isLocked is read again after the calls above. Either way, the extra item is
                ' offered only when the counted rows are at most 3000, and this branch also
                ' requires ekz(1) to differ from a fixed string.
                If Not AppState._isLocked Then
                    AppState.ProbePath = StringTable2.GetText(858506473)
                    AppState.ProbeLength = 0L
                    AppState.ReadRowCount(AppState.ProbePath, AppState.ProbeLength)
                    lineCount = CInt(AppState.ProbeLength)
                    If lineCount <= 3000 And AppState.ekz(1) <> StringTable2.GetText(858377767) Then
                        CB_UPDATER_Situation.Items.Add(AppState.Messages(308))
                    End If
                Else
                    AppState.ProbePath = StringTable2.GetText(858377782)
                    AppState.ProbeCount = 0L
                    AppState.CountRows(AppState.ProbePath, AppState.ProbeCount)
                    If AppState.ProbeCount <= 3000L Then
                        CB_UPDATER_Situation.Items.Add(AppState.Messages(1360))
                    End If
                End If

                CB_UPDATER_Situation.Text = AppState.Messages(266)
                GetSecondRadioButton.ForeColor = Color.White
                GetFirstRadioButton.ForeColor = Color.Yellow
                GetFirstRadioButton.Checked = True
                AppState.ComboReady = True
            End If

            Windows.Forms.Cursor.Current = Cursors.Default

        Else

            ' The locked path shows the same progress box with a different title.
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            FormHost.Forms.InfoBox.Text = AppState.Messages(1059)
            FormHost.Forms.InfoBox.HeaderLabel.Text = AppState.Messages(422)
            FormHost.Forms.InfoBox.MessageLabel.Text = UCase(AppState.Messages(219))
            FormHost.Forms.InfoBox.HeaderLabel.Visible = True
            FormHost.Forms.InfoBox.MessageLabel.Visible = True

            FormHost.Forms.InfoBox.InfoLabel.Visible = False
            FormHost.Forms.InfoBox.FirstOption.Visible = False
            FormHost.Forms.InfoBox.SecondOption.Visible = False
            FormHost.Forms.InfoBox.ThirdOption.Visible = False
            FormHost.Forms.InfoBox.OkButton.Visible = False
            FormHost.Forms.InfoBox.ProgressIndicator.Visible = True

            FormHost.Forms.InfoBox.Show()
            FormHost.Forms.InfoBox.Refresh()

            ' Either source must have the same layout: two leading columns, then one column per
            ' topic.
            tableName = StringTable2.GetText(858406757)
            If AppState.TableExists(tableName) Then
                AppState.ProbePath = StringTable2.GetText(858691735)
            Else
                AppState.ProbePath = StringTable2.GetText(858692547)
            End If
            docTable = AppState.LoadTable(AppState.ProbePath)
            rowCount = docTable.Rows.Count
            topicCount = docTable.Columns.Count - 2
            totals = New Integer(topicCount) {}
            dimCount = AppState.ClusterCount

            ' After the For loop, k is ClusterCount, or 2 when ClusterCount is below 3, and that
            ' value builds the closing term; for ClusterCount 4 the loop adds 2 and 3 and then
            ' leaves k = 4.
            sql = StringTable2.GetText(858692152)
            For k = 2 To AppState.ClusterCount - 1
                sql = sql & StringTable2.GetText(858692346) & Trim(Str(k)) & StringTable2.GetText(858692258) & Trim(Str(k)) & StringTable2.GetText(858393101)
            Next
            sql = sql & StringTable2.GetText(858692346) & Trim(Str(k)) & StringTable2.GetText(858692258) & Trim(Str(k)) & StringTable2.GetText(858663224)
            sumTable = AppState.LoadTable(sql)

            ' totals(t) comes from column t - 1 of the first row of sumTable, so sumTable may have
            ' at most topicCount columns.
            For _rowIndex = 0 To sumTable.Columns.Count - 1
                totals(_rowIndex + 1) = CInt(sumTable.Rows(0)(_rowIndex))
            Next

            ' docFreq(r) counts the topics in which docTable row r - 1 is nonzero.
            docFreq = New Integer(rowCount) {}
            For _rowIndex = 1 To topicCount
                For i = 0 To rowCount - 1
                    If docTable.Rows(i)(_rowIndex + 1) <> 0 Then
                        docFreq(i + 1) = docFreq(i + 1) + 1
                    End If
                Next
            Next

            ' Weight = value / topic total × ln((topicCount + 1) / docFreq); for example, 3 of 60
            ' with topicCount 4 and a row in 2 topics gives 0.05 × ln 2.5 ≈ 0.046. The +1 keeps a
            ' row that appears in every topic above zero, and rows in no topic stay 0.
            tfidf = New Double(topicCount, rowCount) {}
            rowNorms = New Double(topicCount) {}
            For _rowIndex = 1 To topicCount
                For i = 0 To rowCount - 1
                    If docFreq(i + 1) > 0 Then
                        tfidf(_rowIndex, i + 1) = CDbl(tfidf(_rowIndex, i + 1) +
                            docTable.Rows(i)(_rowIndex + 1) / totals(_rowIndex) * Math.Log((topicCount + 1) / docFreq(i + 1)))
                    End If
                Next
            Next

            ' The three loops below scale each topic's weight vector to length 1 (Euclidean norm),
            ' so each later dot product with another unit vector is a cosine.
            For _rowIndex = 1 To topicCount
                For i = 1 To rowCount
                    rowNorms(_rowIndex) = rowNorms(_rowIndex) + tfidf(_rowIndex, i) ^ 2
                Next
            Next

            For _rowIndex = 1 To topicCount
                rowNorms(_rowIndex) = Math.Sqrt(rowNorms(_rowIndex))
            Next

            For _rowIndex = 1 To topicCount
                For i = 1 To rowCount
                    tfidf(_rowIndex, i) = tfidf(_rowIndex, i) / rowNorms(_rowIndex)
                Next
            Next

            AppState.ProbePath = StringTable2.GetText(858692272)
            AppState.ExecuteSql(AppState.ProbePath)

            AppState.ProbePath = StringTable2.GetText(858692931)
            cellTable = AppState.LoadTable(AppState.ProbePath)
            cellCount = cellTable.Rows.Count
            cellColumns = cellTable.Columns.Count
            ' The first index is the cellTable column and the second is the row.
            cells = New Single(cellColumns, cellCount) {}

            ' Column 2 is zeroed on every inner step, so it ends at 0 for each row and later holds
            ' weights built from cellTable's raw column 2. A conversion error shows its message
            ' and the method carries on.
            Try
                For _rowIndex = 0 To cellCount - 1
                    For i = 0 To cellColumns - 1
                        cells(i, _rowIndex) = CSng(cellTable.Rows(_rowIndex)(i))
                        cells(2, _rowIndex) = 0.0F
                    Next
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            ' The id in the last row sizes totals, so groupTable rows are expected in ascending id
            ' order; totals(id) takes column 1.
            AppState.ProbePath = StringTable2.GetText(858692644)
            groupTable = AppState.LoadTable(AppState.ProbePath)
            groupCount = groupTable.Rows.Count
            maxGroupId = CInt(groupTable.Rows(groupCount - 1)(0))
            totals = New Integer(maxGroupId) {}

            For _rowIndex = 1 To groupCount
                totals(CInt(groupTable.Rows(_rowIndex - 1)(0))) = CInt(groupTable.Rows(_rowIndex - 1)(1))
            Next

            ' ReadMaxIndex leaves the highest id in ProbeLength, which sizes norms, and docFreq is
            ' reset to count cells per term index.
            AppState.ProbePath = StringTable2.GetText(858692793)
            AppState.ProbeLength = 0L
            AppState.ReadMaxIndex(AppState.ProbePath, AppState.ProbeLength)
            itemCount = CInt(AppState.ProbeLength)
            norms = New Double(itemCount) {}
            docFreq = New Integer(rowCount) {}

            Try
                For _rowIndex = 0 To cellCount - 1
                    docFreq(CInt(cellTable.Rows(_rowIndex)(1))) = docFreq(CInt(cellTable.Rows(_rowIndex)(1))) + 1
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            ' Weight = raw value / totals(id) × ln((itemCount + 1) / docFreq(term)). Any term
            ' present in cellTable has docFreq ≥ 1; for example, 2 / 10 × ln(101 / 5) ≈ 0.60.
            Try
                For _rowIndex = 0 To cellCount - 1
                    cells(2, _rowIndex) = CSng(cells(2, _rowIndex) +
                        cellTable.Rows(_rowIndex)(2) / totals(CInt(cellTable.Rows(_rowIndex)(0))) *
                        Math.Log((itemCount + 1) / docFreq(CInt(cellTable.Rows(_rowIndex)(1)))))
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            ' Squares are summed per id, and a running sum that is still 0 after an addition
            ' becomes 0.001. After the square root, an all-zero id therefore has a norm of about
            ' 0.032 and its weights stay 0 instead of being divided by zero.
            For _rowIndex = 0 To cellCount - 1
                norms(CInt(cells(0, _rowIndex))) = norms(CInt(cells(0, _rowIndex))) + cells(2, _rowIndex) ^ 2
                If norms(CInt(cells(0, _rowIndex))) = 0 Then
                    norms(CInt(cells(0, _rowIndex))) = 0.001
                End If
            Next

            For _rowIndex = 1 To itemCount
                norms(_rowIndex) = Math.Sqrt(norms(_rowIndex))
            Next

            For _rowIndex = 0 To cellCount - 1
                cells(2, _rowIndex) = CSng(cells(2, _rowIndex) / norms(CInt(cells(0, _rowIndex))))
            Next

            ' docScores(topic, id) sums weight × tfidf over the id's cells, which is the dot
            ' product of the two length-1 vectors.
            docScores = New Double(topicCount, itemCount) {}
            For j = 1 To topicCount
                For _rowIndex = 0 To cellCount - 1
                    docScores(j, CInt(cells(0, _rowIndex))) = docScores(j, CInt(cells(0, _rowIndex))) +
                        cells(2, _rowIndex) * tfidf(j, CInt(cells(1, _rowIndex)))
                Next
            Next

            ' The score table is dropped and recreated before it is written.
            tableName = StringTable2.GetText(858389307)
            AppState.DropTable(tableName)
            AppState.ProbePath = StringTable2.GetText(858693502)
            AppState.ExecuteSql(AppState.ProbePath)

            itemScoreTable = New DataTable
            itemScoreTable.Columns.Add(StringTable2.GetText(858382401))
            itemScoreTable.Columns.Add(StringTable2.GetText(858693389))
            itemScoreTable.Columns.Add(StringTable2.GetText(858428841))

            AppState.ProbePath = StringTable2.GetText(858693404)
            itemTable = AppState.LoadTable(AppState.ProbePath)
            ' From here itemCount is the row count of itemTable, not the maximum index read above.
            ' The loops below over columns of normScores and colSums are bounded by groupCount,
            ' which sizes them.
            itemCount = itemTable.Rows.Count

            ' Column 0 of itemTable is the id and column 1 the topic, and both select the score.
            ' On an error, the rows added so far are still written.
            Try
                For i = 0 To itemCount - 1
                    scoreRow = itemScoreTable.NewRow
                    scoreRow(StringTable2.GetText(858382401)) = itemTable.Rows(i)(0)
                    scoreRow(StringTable2.GetText(858693389)) = itemTable.Rows(i)(1)
                    topicIndex = CInt(itemTable.Rows(i)(1))
                    scoreRow(StringTable2.GetText(858428841)) = docScores(topicIndex, CInt(itemTable.Rows(i)(0)))
                    itemScoreTable.Rows.Add(scoreRow)
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            scoreTableName = StringTable2.GetText(858389307)
            AppState.WriteTable(itemScoreTable, scoreTableName)

            ' The second index of normScores is the group's position in groupTable, not its id.
            normScores = New Double(topicCount, groupCount) {}
            For _rowIndex = 1 To topicCount
                positiveCount = 0
                For i = 1 To groupCount
                    If docScores(_rowIndex, CInt(groupTable.Rows(i - 1)(0))) > 0 Then
                        positiveCount = positiveCount + 1
                        ' Each group keeps the position of its row in groupTable, in id order, and
                        ' zero or negative scores stay 0.
                        normScores(_rowIndex, i) = docScores(_rowIndex, CInt(groupTable.Rows(i - 1)(0)))
                    End If
                Next
            Next

            ' Each group's positive scores are divided by their sum, so they add up to 1: 0.2, 0.6
            ' and 0 become 0.25, 0.75 and 0.
            colSums = New Double(groupCount) {}
            firstIndex = New Integer(groupCount) {}
            For _rowIndex = 1 To topicCount
                For i = 1 To groupCount
                    colSums(i) = colSums(i) + normScores(_rowIndex, i)
                Next
            Next

            For _rowIndex = 1 To groupCount
                For i = 1 To topicCount
                    If normScores(i, _rowIndex) > 0 Then
                        normScores(i, _rowIndex) = normScores(i, _rowIndex) / colSums(_rowIndex)
                    End If
                Next
            Next

            ' firstIndex is reused per group position for the topic with the largest share, and
            ' stays 0 when there is none.
            For _rowIndex = 1 To groupCount
                maxValue = 0
                For i = 1 To topicCount
                    If normScores(i, _rowIndex) > maxValue Then
                        maxValue = normScores(i, _rowIndex)
                        firstIndex(_rowIndex) = i
                    End If
                Next
            Next

            ' countText now holds topicCount. The loop leaves k = topicCount for the closing term,
            ' or k = 1 when topicCount is 1.
            countText = CStr(topicCount)
            tableName = StringTable2.GetText(858389266)
            AppState.DropTable(tableName)

            sql = StringTable2.GetText(858693222)
            For k = 1 To CInt(CDbl(countText) - 1)
                sql = sql & StringTable2.GetText(858693174) & Trim(Str(k)) & StringTable2.GetText(858481863)
            Next
            sql = sql & StringTable2.GetText(858693174) & Trim(Str(k)) & StringTable2.GetText(858481879)
            AppState.ExecuteSql(sql)

            ' After the three fixed columns, one share column is added per topic, named by the
            ' suffix j.
            itemShareTable = New DataTable
            itemShareTable.Columns.Add(StringTable2.GetText(858382401))
            itemShareTable.Columns.Add(StringTable2.GetText(858693121))
            itemShareTable.Columns.Add(StringTable2.GetText(858693136))
            For j = 1 To CInt(CDbl(countText))
                newColumn = New DataColumn
                newColumn.ColumnName = StringTable2.GetText(858428841) & Trim(Str(j))
                itemShareTable.Columns.Add(newColumn)
            Next

            ' Column 3 of each item row is used as a group position (1..groupCount) into
            ' firstIndex and normScores. The fixed fields are rewritten with the same values on
            ' each topic pass.
            AppState.ProbePath = StringTable2.GetText(858693404)
            itemTable2 = AppState.LoadTable(AppState.ProbePath)
            itemCount = itemTable2.Rows.Count
            unusedFlag = False

            Try
                For i = 0 To itemCount - 1
                    shareRow = itemShareTable.NewRow
                    For _rowIndex = 1 To topicCount
                        shareRow(StringTable2.GetText(858382401)) = Val(itemTable2.Rows(i)(0))
                        shareRow(StringTable2.GetText(858693121)) = itemTable2.Rows(i)(1)
                        shareRow(StringTable2.GetText(858693136)) = firstIndex(CInt(itemTable2.Rows(i)(3)))
                        shareRow(StringTable2.GetText(858428841) & Trim(Str(_rowIndex))) = normScores(_rowIndex, CInt(itemTable2.Rows(i)(3)))
                    Next
                    itemShareTable.Rows.Add(shareRow)
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            ' The share table is written before the final statement runs and before the progress
            ' box closes.
            shareTableName = StringTable2.GetText(858389266)
            AppState.WriteTable(itemShareTable, shareTableName)

            AppState.ProbePath = StringTable2.GetText(858693149)
            AppState.ExecuteSql(AppState.ProbePath)
            FormHost.Forms.InfoBox.Close()
            Windows.Forms.Cursor.Current = Cursors.Default

        End If

    End Sub

#End Region ' Topic tables

End Class
