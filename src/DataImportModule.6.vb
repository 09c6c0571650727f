' Scores every pair of items by a user-selected association index and records the non-zero pairs
' with their sequence numbers, then fills in a chi-square value for each pair from its 2x2
' contingency table. The lower triangle of the similarity matrix becomes a vector of distances (1
' minus similarity) that is handed to the clusterer. A fixed series of stored statements then
' runs, and the co-occurrence matrix is rebuilt from grouped rows, made symmetric and exported
' with one column per label. Setting AppState.ReadMode to 999 is the abort signal shared by both
' methods: the caller checks it after ComputeChiSquare returns.
Partial Module DataImportModule

#Region "Association Statistics"

    ''' <summary>
    ''' Builds the table of association indexes between pairs of items, clusters the items
    ''' and rebuilds the co-occurrence matrix.
    ''' </summary>
    ''' <param name="crosstable">Co-occurrence matrix</param>
    Public Sub BuildSimilarityTables(ByRef crosstable As Long(,))

        Dim lastRowIndex As Long
        Dim wordsTable As DataTable
        Dim labels() As String
        Dim tableName As String
        Dim windowSize As Integer
        Dim itemCount As Long
        Dim tableFound As Short = 0
        Dim sourceFound As Short
        Dim resultTable, labelTable, pairTable As DataTable
        Dim labelCount As Integer
        Dim coefficient As Double
        Dim similarityMatrix(,) As Double
        Dim distances() As Double
        Dim clusterCount As Integer
        Dim frequencies() As Long
        Dim itemNames() As String
        Dim colCount As Long
        Dim pairCount, k, position As Single
        Dim totalFrequency As Long
        Dim rowCount As Long
        Dim startColumn As Long
        Dim itemTable As DataTable
        Dim pairIndex As Long
        Dim i As Integer
        Dim pairsTable As DataTable
        Dim pairRows As Integer
        Dim row, col As Long
        Dim newRow As DataRow
        Dim answer As Short
        Dim lowerRow, lowerCol As Long
        Dim outerIndex As Long
        Dim innerIndex As Single
        Dim labelIndex As Integer
        Dim wordRow As DataRow
        Dim pairRow As Long
        Dim offset As Integer
        Dim symCol, symRow As Integer
        Dim n As Integer
        Dim matrixTable As DataTable
        Dim columnIndex As Integer
        Dim newColumn As DataColumn
        Dim matrixRowIndex, matrixColIndex As Integer
        Dim matrixRow As DataRow

        ' When this table already exists, the whole scoring and clustering block is skipped and
        ' only the statements and matrix rebuild that follow it run.
        If AppState.TableExists(StringTable2.GetString(858434598)) Then
            tableFound = 1
        End If

        If tableFound = 0 Then

            AppState.ProbePath = StringTable2.GetString(857816568)
            itemTable = AppState.QueryTable(AppState.ProbePath)
            ' Both arrays get Count+1 slots and are filled from index 1, leaving slot 0 unused, so
            ' item i lines up with row and column i of crosstable.
            frequencies = New Long(itemTable.Rows.Count) {}
            itemNames = New String(itemTable.Rows.Count) {}
            itemCount = itemTable.Rows.Count
            totalFrequency = 0
            For i = 0 To itemTable.Rows.Count - 1
                frequencies(i + 1) = CInt(itemTable.Rows(i)(1))
                itemNames(i + 1) = CStr(itemTable.Rows(i)(0))
                ' totalFrequency is the sum of all item frequencies and is the denominator for the
                ' probabilities in index 6.
                totalFrequency = totalFrequency + frequencies(i + 1)
            Next

            AppState.DropTable(StringTable2.GetString(857816468))

            Try
                AppState.ProbePath = StringTable2.GetString(857816169)
                AppState.ExecuteSql(AppState.ProbePath)

                pairsTable = New DataTable()
                pairsTable.Columns.Add(StringTable2.GetString(858441114))
                pairsTable.Columns.Add(StringTable2.GetString(858440816))
                pairsTable.Columns.Add(StringTable2.GetString(858440831))
                pairsTable.Columns.Add(StringTable2.GetString(858396946))
                pairsTable.Columns.Add(StringTable2.GetString(858426333))
                pairsTable.Columns.Add(StringTable2.GetString(858441096))
                pairsTable.Columns.Add(StringTable2.GetString(858440806))
                pairsTable.Columns.Add(StringTable2.GetString(858468364))

                pairIndex = 0
                ' startColumn begins at 2 and grows by one per row, so col is always greater than
                ' row. Only the upper triangle is visited, each unordered pair once, and the
                ' diagonal is never scored here.
                startColumn = 2
                For row = 1 To itemCount
                    For col = startColumn To itemCount

                        '# Association index selected by the user
                        Select Case AppState.SimilarityIndex
                            ' a / sqrt(fi*fj). With a=4, fi=10 and fj=5: 4 / sqrt(50) ≈ 0.566.
                            ' Every case rounds through the same format string and converts back
                            ' to Double.
                            Case 1
                                coefficient = CDbl(Format(crosstable(row, col) / (Math.Sqrt(frequencies(row)) * Math.Sqrt(frequencies(col))), StringTable2.GetString(858392567)))
                            ' 2a / (2a + (fi-a) + (fj-a)), which reduces to 2a / (fi+fj). With
                            ' a=4, fi=10 and fj=5: 8/15 ≈ 0.533.
                            Case 2
                                coefficient = CDbl(Format(2 * crosstable(row, col) / (2 * crosstable(row, col) + (frequencies(row) - crosstable(row, col)) + (frequencies(col) - crosstable(row, col))), StringTable2.GetString(858392567)))
                            ' a / (fi + fj - a). With a=4, fi=10 and fj=5: 4/11 ≈ 0.364.
                            Case 3
                                coefficient = CDbl(Format(crosstable(row, col) / (frequencies(row) + (frequencies(col) - crosstable(row, col))), StringTable2.GetString(858392567)))
                            ' a² / (fi*fj). With a=4, fi=10 and fj=5: 16/50 = 0.32. Case Else uses
                            ' the same formula, so any unlisted index value behaves like 4.
                            Case 4
                                coefficient = CDbl(Format(crosstable(row, col) ^ 2 / (frequencies(row) * frequencies(col)), StringTable2.GetString(858392567)))
                            ' a / min(fi, fj). With a=4, fi=10 and fj=5: 4/5 = 0.8.
                            Case 5
                                coefficient = CDbl(Format(crosstable(row, col) / ReportBuilder.MinOf(frequencies(row), frequencies(col)), StringTable2.GetString(858392567)))
                            ' log2(p(ij) / (p(i)p(j))) divided by -log2(p(ij)), where each p is a
                            ' count over totalFrequency. The a>0 guard avoids taking the log of
                            ' zero and scores such pairs 0.
                            Case 6
                                If crosstable(row, col) > 0 Then
                                    coefficient = CDbl(Format(Math.Log(crosstable(row, col) / totalFrequency / (frequencies(row) / totalFrequency * frequencies(col) / totalFrequency)) / Math.Log(2) / -(Math.Log(crosstable(row, col) / totalFrequency) / Math.Log(2)), StringTable2.GetString(858392567)))
                                Else
                                    coefficient = 0
                                End If
                            Case Else
                                coefficient = CDbl(Format(crosstable(row, col) ^ 2 / (frequencies(row) * frequencies(col)), StringTable2.GetString(858392567)))
                        End Select

                        ' Only pairs with a non-zero score become rows, so pairsTable can hold
                        ' fewer than n(n-1)/2 rows.
                        If row <> col And coefficient <> 0 Then
                            newRow = pairsTable.NewRow
                            newRow(StringTable2.GetString(858441114)) = crosstable(row, col)
                            newRow(StringTable2.GetString(858440816)) = frequencies(col)
                            newRow(StringTable2.GetString(858440831)) = frequencies(row)
                            ' The score is stored as trimmed formatted text, not as a number.
                            newRow(StringTable2.GetString(858396946)) = Trim(Format(coefficient, StringTable2.GetString(858392567)))
                            ' This column is filled with 0 here. ComputeChiSquare builds its table
                            ' with the same column name and the same sequence-number column, so
                            ' its values can be matched to these rows by number.
                            newRow(StringTable2.GetString(858426333)) = 0
                            newRow(StringTable2.GetString(858441096)) = itemNames(row)
                            newRow(StringTable2.GetString(858440806)) = itemNames(col)
                            ' The sequence number is 1-based and counts only the rows kept, in
                            ' row-major upper-triangle order.
                            newRow(StringTable2.GetString(858468364)) = pairIndex + 1
                            pairsTable.Rows.Add(newRow)
                            pairIndex = pairIndex + 1
                        End If
                    Next
                    startColumn = startColumn + 1
                Next

                AppState.ExportTableToFile(pairsTable, StringTable2.GetString(857816468))

                pairRows = 0
                AppState.ProbePath = StringTable2.GetString(857816260)
                AppState.CountRows(AppState.ProbePath, pairRows)

                ' Above two million pair rows the user is asked to continue, with No as the
                ' default button. Any answer other than Yes drops the working tables, sets
                ' ReadMode to 999 and leaves.
                If pairRows > 2000000 Then
                    answer = CShort(MsgBox(StringTable2.GetString(857816242) & Str(pairRows) & StringTable2.GetString(857816931) & AppState.Messages(920), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable2.GetString(858396743)))
                    If answer <> MsgBoxResult.Yes Then
                        AppState.DropTable(StringTable2.GetString(858434763))
                        AppState.DropTable(StringTable2.GetString(858434705))
                        AppState.DropTable(StringTable2.GetString(858428997))
                        AppState.DropTable(StringTable2.GetString(857816468))
                        AppState.ReadMode = 999
                        Exit Sub
                    End If
                End If

                AppState.DropTable(StringTable2.GetString(858431501))
                AppState.ProbePath = StringTable2.GetString(857816868)
                AppState.ExecuteSql(AppState.ProbePath)

                ' ComputeChiSquare catches errors inside its own Try and signals them through
                ' ReadMode. An exception in its counting step before that Try still lands in the
                ' Catch below.
                ComputeChiSquare()
                If AppState.ReadMode = 999 Then
                    Exit Sub
                End If

            Catch ex As Exception
                ' Any failure while building, exporting or scoring pairs shows the message, drops
                ' the same four tables as the large-result path and sets the abort flag.
                MessageBox.Show(ex.Message)
                AppState.DropTable(StringTable2.GetString(858434763))
                AppState.DropTable(StringTable2.GetString(858434705))
                AppState.DropTable(StringTable2.GetString(858428997))
                AppState.DropTable(StringTable2.GetString(857816468))
                AppState.ReadMode = 999
                Exit Sub
            End Try

            AppState.DropTable(StringTable2.GetString(858429133))

            '# Lower triangle of the similarity matrix
            ReDim similarityMatrix(CInt(itemCount), CInt(itemCount))
            ' Only cells with lowerCol < lowerRow are visited, so the diagonal stays 0. Each value
            ' is stored one row up, at (lowerRow-1, lowerCol), which is the layout the distance
            ' loop reads.
            For lowerRow = 2 To itemCount
                For lowerCol = 1 To lowerRow - 1

                    Select Case AppState.SimilarityIndex
                        Case 1
                            coefficient = CDbl(Format(crosstable(lowerRow, lowerCol) / (Math.Sqrt(frequencies(lowerRow)) * Math.Sqrt(frequencies(lowerCol))), StringTable2.GetString(858392567)))
                        Case 2
                            coefficient = CDbl(Format(2 * crosstable(lowerRow, lowerCol) / (2 * crosstable(lowerRow, lowerCol) + (frequencies(lowerRow) - crosstable(lowerRow, lowerCol)) + (frequencies(lowerCol) - crosstable(lowerRow, lowerCol))), StringTable2.GetString(858392567)))
                        Case 3
                            coefficient = CDbl(Format(crosstable(lowerRow, lowerCol) / (frequencies(lowerRow) + (frequencies(lowerCol) - crosstable(lowerRow, lowerCol))), StringTable2.GetString(858392567)))
                        Case 4
                            coefficient = CDbl(Format(crosstable(lowerRow, lowerCol) ^ 2 / (frequencies(lowerRow) * frequencies(lowerCol)), StringTable2.GetString(858392567)))
                        Case 5
                            coefficient = CDbl(Format(crosstable(lowerRow, lowerCol) / ReportBuilder.MinOf(frequencies(lowerRow), frequencies(lowerCol)), StringTable2.GetString(858392567)))
                        Case 6
                            If crosstable(lowerRow, lowerCol) > 0 Then
                                coefficient = CDbl(Format(Math.Log(crosstable(lowerRow, lowerCol) / totalFrequency / (frequencies(lowerRow) / totalFrequency * frequencies(lowerCol) / totalFrequency)) / Math.Log(2) / -(Math.Log(crosstable(lowerRow, lowerCol) / totalFrequency) / Math.Log(2)), StringTable2.GetString(858392567)))
                            Else
                                coefficient = 0
                            End If
                        Case Else
                            coefficient = CDbl(Format(crosstable(lowerRow, lowerCol) ^ 2 / (frequencies(lowerRow) * frequencies(lowerCol)), StringTable2.GetString(858392567)))
                    End Select

                    If lowerRow = lowerCol Then
                        coefficient = 0
                    End If
                    similarityMatrix(lowerRow - 1, lowerCol) = coefficient
                Next
            Next

            AppState.DropTable(StringTable2.GetString(857817019))

            '# Distances (1 - similarity) as a vector
            pairCount = CSng(itemCount * (itemCount - 1) / 2)
            ' pairCount = n(n-1)/2; with n=4 that is 6. distances is filled from index 1, column
            ' by column down the lower triangle.
            k = 0
            position = 1
            ReDim distances(CInt(pairCount))
            For outerIndex = 1 To itemCount - 1
                k = k + 1
                For innerIndex = k To itemCount - 1
                    ' With n=4, outerIndex 1 reads rows 1..3, giving pairs (2,1), (3,1) and (4,1).
                    ' outerIndex 2 reads rows 2..3, giving (3,2) and (4,2). outerIndex 3 reads row
                    ' 3, giving (4,3). That is 6 positions in all.
                    distances(CInt(position)) = 1 - similarityMatrix(CInt(innerIndex), outerIndex)
                    position = position + 1
                    If innerIndex = itemCount Then Exit For
                Next
                If outerIndex = itemCount Then Exit For
            Next

            rowCount = itemCount
            colCount = itemCount
            ' A stored cluster count is used only if it lies between 50 and MaxClusters. Otherwise
            ' the count is derived from the number of items.
            If AppState.ClusterParameters(1) < 50 Or AppState.ClusterParameters(1) > AppState.MaxClusters Then
                clusterCount = ReportBuilder.GetTierScore(CInt(rowCount))
            Else
                clusterCount = AppState.ClusterParameters(1)
            End If

            AppState.AnalysisFlag = False
            ' AnalysisFlag is cleared before clustering. The clusterer receives the item count as
            ' both dimensions along with the 1-based distance vector.
            Clusterer.BuildClusters(rowCount, colCount, clusterCount, distances)

            AppState.DropTable(StringTable2.GetString(858712149))
            AppState.ProbePath = StringTable2.GetString(857816965)
            AppState.ExecuteSql(AppState.ProbePath)

            AppState.ProbePath = StringTable2.GetString(857816630)
            AppState.ProbeLength = 0
            AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
            ' Fewer than three rows in the counted result abort the run: two tables are dropped, a
            ' warning is shown and ReadMode is set to 999.
            If AppState.ProbeLength < 3 Then
                AppState.DropTable(StringTable2.GetString(858434639))
                AppState.DropTable(StringTable2.GetString(858712149))
                MsgBox(AppState.Messages(262) & StringTable2.GetString(857816603), MsgBoxStyle.Exclamation, StringTable2.GetString(858396743))
                AppState.ReadMode = 999
                Exit Sub
            End If

            If AppState.ekz(1) <> StringTable2.GetString(858431215) Then
                AppState.ProbePath = StringTable2.GetString(857816823)
            Else
                AppState.ProbePath = StringTable2.GetString(857816823)
            End If
            AppState.ExecuteSql(AppState.ProbePath)

        End If

        ' From here on the code runs whether or not the earlier block was skipped. itemCount is
        ' reset to the row count of this result.
        AppState.ProbePath = StringTable2.GetString(858498013)
        resultTable = AppState.QueryTable(AppState.ProbePath)
        itemCount = resultTable.Rows.Count
        ' Two extra statements run only when the queried table has five or fewer columns.
        If resultTable.Columns.Count <= 5 Then
            AppState.ProbePath = StringTable2.GetString(857813283)
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(857813279)
            AppState.ExecuteSql(AppState.ProbePath)
        End If

        AppState.DropTable(StringTable2.GetString(858434795))
        AppState.DropTable(StringTable2.GetString(858434577))
        AppState.DropTable(StringTable2.GetString(857813459))
        AppState.DropTable(StringTable2.GetString(857813408))
        AppState.DropTable(StringTable2.GetString(857813425))
        AppState.DropTable(StringTable2.GetString(858434729))
        AppState.DropTable(StringTable2.GetString(858434795))
        AppState.DropTable(StringTable2.GetString(857813380))
        AppState.DropTable(StringTable2.GetString(857813396))

        If AppState.ekz(1) <> StringTable2.GetString(858431215) Then
            AppState.ProbePath = StringTable2.GetString(857813092)
            AppState.ExecuteSql(AppState.ProbePath)
        Else
            AppState.ProbePath = StringTable2.GetString(857813092)
            AppState.ExecuteSql(AppState.ProbePath)
        End If

        AppState.ProbePath = StringTable2.GetString(857813861)
        AppState.ExecuteSql(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857813988)
        AppState.ExecuteSql(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857813579)
        AppState.ExecuteSql(AppState.ProbePath)

        AppState.DropTable(StringTable2.GetString(857813380))
        AppState.DropTable(StringTable2.GetString(857813396))

        AppState.ProbePath = StringTable2.GetString(857813647)
        AppState.ExecuteSql(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857814511)
        AppState.ExecuteSql(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857814243)
        AppState.ExecuteSql(AppState.ProbePath)

        ' The statement is chosen in three ways: one when ekz(1) differs from the reference value,
        ' and otherwise one of two depending on ekz(2).
        If AppState.ekz(1) <> StringTable2.GetString(858431215) Then
            AppState.ProbePath = StringTable2.GetString(857814827)
        ElseIf AppState.ekz(2) = StringTable2.GetString(858392959) Then
            AppState.ProbePath = StringTable2.GetString(857814619)
        Else
            AppState.ProbePath = StringTable2.GetString(857819403)
        End If
        AppState.ExecuteSql(AppState.ProbePath)

        AppState.DropTable(StringTable2.GetString(857813459))
        AppState.DropTable(StringTable2.GetString(857813408))
        AppState.DropTable(StringTable2.GetString(857813425))
        AppState.DropTable(StringTable2.GetString(857813459))

        AppState.ProbePath = StringTable2.GetString(857819383)
        AppState.ExecuteSql(AppState.ProbePath)

        AppState.DropTable(StringTable2.GetString(858434729))

        AppState.ProbePath = StringTable2.GetString(857819989)
        AppState.ExecuteSql(AppState.ProbePath)

        AppState.DropTable(StringTable2.GetString(857813459))

        sourceFound = 0
        If AppState.TableExists(StringTable2.GetString(858434623)) Then
            sourceFound = 1
        End If
        ' The follow-up statements run only when that table exists. The missing field is added
        ' first, so the two statements after it can rely on it.
        If sourceFound = 1 Then
            If Not AppState.FieldExists(StringTable2.GetString(858434623), StringTable2.GetString(857819927)) Then
                AppState.ProbePath = StringTable2.GetString(857820128)
                AppState.ExecuteSql(AppState.ProbePath)
            End If
            AppState.ProbePath = StringTable2.GetString(857820081)
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(857819891)
            AppState.ExecuteSql(AppState.ProbePath)
        End If

        AppState.DropTable(StringTable2.GetString(857820467))
        AppState.ProbePath = StringTable2.GetString(857820479)
        AppState.ExecuteSql(AppState.ProbePath)

        ' wordsTable keeps column 0 and column 2 of each label row. It is exported under the same
        ' name that is dropped at the end of the method.
        wordsTable = New DataTable()
        wordsTable.Columns.Add(StringTable2.GetString(858444171))
        wordsTable.Columns.Add(StringTable2.GetString(858494920))

        AppState.ProbePath = StringTable2.GetString(857820670)
        AppState.ExecuteSql(AppState.ProbePath)

        AppState.ProbePath = StringTable2.GetString(857820546)
        labelTable = AppState.QueryTable(AppState.ProbePath)
        labelCount = labelTable.Rows.Count
        ' labels is 1-based like frequencies, so labels(k) names row and column k of the rebuilt
        ' crosstable.
        labels = New String(labelCount) {}
        For labelIndex = 0 To labelTable.Rows.Count - 1
            labels(labelIndex + 1) = CStr(labelTable.Rows(labelIndex)(0))
            wordRow = wordsTable.NewRow
            wordRow(StringTable2.GetString(858444171)) = labelTable.Rows(labelIndex)(0)
            wordRow(StringTable2.GetString(858494920)) = labelTable.Rows(labelIndex)(2)
            wordsTable.Rows.Add(wordRow)
        Next

        tableName = StringTable2.GetString(857820467)
        AppState.ExportTableToFile(wordsTable, tableName)

        '# Co-occurrence matrix
        AppState.ProbePath = StringTable2.GetString(857820238)
        pairTable = AppState.QueryTable(AppState.ProbePath)
        ' The caller's matrix is replaced, because it is passed ByRef, and is sized
        ' (labelCount+1)² with index 0 unused. Column 1 of pairTable must therefore hold label
        ' numbers in 1..labelCount.
        crosstable = New Long(labelCount, labelCount) {}
        windowSize = 2000
        lastRowIndex = pairTable.Rows.Count - 1
        ' Rows sharing a key in column 0 must be contiguous. Each row is paired with up to 2000
        ' following rows, and the scan stops at the first row whose key differs. Pairs more than
        ' 2000 rows apart in one group are not counted.
        For pairRow = 0 To lastRowIndex
            For offset = 1 To windowSize
                If pairRow + offset <= lastRowIndex Then
                    If pairTable.Rows(CInt(pairRow + offset))(0) = pairTable.Rows(CInt(pairRow))(0) Then
                        ' The count goes to (earlier label, later label). For a group with labels
                        ' 3, 5 and 7 in that order, cells (3,5), (3,7) and (5,7) each rise by 1.
                        crosstable(CInt(pairTable.Rows(CInt(pairRow))(1)), CInt(pairTable.Rows(CInt(pairRow + offset))(1))) = crosstable(CInt(pairTable.Rows(CInt(pairRow))(1)), CInt(pairTable.Rows(CInt(pairRow + offset))(1))) + 1
                    Else
                        Exit For
                    End If
                End If
            Next
        Next

        '# Make the matrix symmetric
        For symCol = 1 To labelCount
            ' The first pass adds the transpose into each cell in place. With (1,2)=3 and (2,1)=2,
            ' cell (1,2) becomes 5 and cell (2,1) then becomes 7. Each diagonal cell doubles.
            For symRow = 1 To labelCount
                crosstable(symCol, symRow) = crosstable(symCol, symRow) + crosstable(symRow, symCol)
            Next
        Next
        ' The second pass copies (c,r) onto (r,c) in the same order, so (2,1) takes the 5 from
        ' (1,2) and both cells end equal. Without it the matrix would stay asymmetric.
        For symCol = 1 To labelCount
            For symRow = 1 To labelCount
                crosstable(symRow, symCol) = crosstable(symCol, symRow)
            Next
        Next

        Try
            ' The statement text is built by wrapping each trimmed label in fragments. The last
            ' label gets a different closing fragment, so the text is only complete once that
            ' label has been appended.
            AppState.ProbePath = StringTable2.GetString(857970337)
            For n = 1 To labelCount - 1
                AppState.ProbePath = AppState.ProbePath & StringTable2.GetString(858416124) & Trim(labels(n)) & StringTable2.GetString(858441995)
            Next
            AppState.ProbePath = AppState.ProbePath & StringTable2.GetString(858416124) & Trim(labels(labelCount)) & StringTable2.GetString(858392449)
            AppState.ExecuteSql(AppState.ProbePath)

            matrixTable = New DataTable()
            matrixTable.Columns.Add(StringTable2.GetString(858494920))
            ' One column is added per label, named by the label text. A repeated label makes
            ' Columns.Add throw, and the Catch below reports it.
            For columnIndex = 1 To labelCount
                newColumn = New DataColumn()
                newColumn.ColumnName = labels(columnIndex)
                matrixTable.Columns.Add(newColumn)
            Next

            For matrixRowIndex = 1 To labelCount
                matrixRow = matrixTable.NewRow
                matrixRow(StringTable2.GetString(858494920)) = labels(matrixRowIndex)
                For matrixColIndex = 1 To labelCount
                    ' Cell values come straight from the symmetric crosstable, including the
                    ' doubled diagonal.
                    matrixRow(labels(matrixColIndex)) = crosstable(matrixRowIndex, matrixColIndex)
                Next
                matrixTable.Rows.Add(matrixRow)
            Next

            AppState.ExportTableToFile(matrixTable, StringTable2.GetString(858434577))

        Catch ex As Exception
            ' This Catch only shows the message. The method does not abort here, so the final drop
            ' and the reset of AnalysisStep still run.
            MessageBox.Show(ex.Message)
        End Try

        AppState.DropTable(StringTable2.GetString(857820467))
        ' AnalysisStep is reset to 0 on every path that reaches the end, including after a failed
        ' matrix export.
        AppState.AnalysisStep = 0

    End Sub

    ''' <summary>
    ''' Computes the chi-square value of each pair from its 2x2 contingency table.
    ''' </summary>
    Public Sub ComputeChiSquare()

        Dim colTotal1, colTotal2 As Single
        Dim cellA, cellB, cellC, cellD As Single
        Dim chiA, chiB, chiC, chiD As Single
        Dim lastIndex As Integer
        Dim expectedA, expectedB, expectedC, expectedD As Single
        Dim chiSquare, rowTotal1, rowTotal2 As Single
        Dim total As Long
        Dim chiTable As DataTable
        Dim countsTable As DataTable
        Dim i As Integer
        Dim newRow As DataRow

        ' total is the grand count N of the 2x2 tables. It comes from one of three queries and two
        ' counting helpers, chosen by ekz(1) and ekz(2).
        If AppState.ekz(1) <> StringTable2.GetString(858431215) Then
            AppState.ProbePath = StringTable2.GetString(858548455)
            AppState.ProbeLength = 0
            AppState.CountQueryResults(AppState.ProbePath, AppState.ProbeLength)
            total = AppState.ProbeLength
        Else
            If AppState.ekz(2) <> StringTable2.GetString(858392959) Then
                AppState.ProbePath = StringTable2.GetString(857820346)
            Else
                AppState.ProbePath = StringTable2.GetString(857820933)
            End If
            AppState.ProbeLength = 0
            AppState.CountGroupedResults(AppState.ProbePath, AppState.ProbeLength)
            total = AppState.ProbeLength
        End If

        Try
            AppState.ProbePath = StringTable2.GetString(857820771)
            countsTable = AppState.QueryTable(AppState.ProbePath)
            ' Each row of countsTable gives one pair's cells a, b and c, in the order the query
            ' returns them.
            lastIndex = countsTable.Rows.Count - 1

            AppState.DropTable(StringTable2.GetString(857820723))
            AppState.ProbePath = StringTable2.GetString(857820674)
            AppState.ExecuteSql(AppState.ProbePath)

            chiTable = New DataTable()
            chiTable.Columns.Add(StringTable2.GetString(858426333))
            chiTable.Columns.Add(StringTable2.GetString(858468364))

            For i = 0 To lastIndex
                chiSquare = 0
                cellA = CSng(countsTable.Rows(i)(0))
                cellB = CSng(countsTable.Rows(i)(1))
                cellC = CSng(countsTable.Rows(i)(2))
                ' d is the remainder N - (a + b + c). When d is 0 the pair keeps a chi-square of 0
                ' and the expected-value arithmetic is skipped.
                cellD = total - (cellA + cellB + cellC)
                If cellD <> 0 Then
                    rowTotal1 = cellA + cellB
                    rowTotal2 = cellC + cellD
                    colTotal1 = cellA + cellC
                    colTotal2 = cellB + cellD

                    '# Expected frequencies
                    expectedA = rowTotal1 * colTotal1 / total
                    ' Each expected value is row total × column total / N. With N=100, a=10, b=20,
                    ' c=30 and d=40, the expected values are 12, 18, 28 and 42.
                    expectedB = rowTotal1 * colTotal2 / total
                    expectedC = rowTotal2 * colTotal1 / total
                    expectedD = rowTotal2 * colTotal2 / total

                    chiA = CSng((cellA - expectedA) ^ 2 / expectedA)
                    chiB = CSng((cellB - expectedB) ^ 2 / expectedB)
                    chiC = CSng((cellC - expectedC) ^ 2 / expectedC)
                    chiD = CSng((cellD - expectedD) ^ 2 / expectedD)
                    ' Each term is (observed - expected)² / expected. For the example the terms
                    ' are 0.333, 0.222, 0.143 and 0.095, summing to about 0.794, which matches
                    ' N(ad-bc)² / (r1·r2·c1·c2).
                    chiSquare = chiA + chiB + chiC + chiD
                End If

                newRow = chiTable.NewRow
                newRow(StringTable2.GetString(858426333)) = chiSquare
                ' Rows are numbered i+1, the same 1-based scheme as the pair sequence numbers in
                ' BuildSimilarityTables.
                newRow(StringTable2.GetString(858468364)) = i + 1
                chiTable.Rows.Add(newRow)
            Next

            AppState.ExportTableToFile(chiTable, StringTable2.GetString(857820723))

        Catch ex As Exception
            ' This cleanup drops the same four tables as the caller's Catch and sets ReadMode to
            ' 999. BuildSimilarityTables checks that flag right after this call returns.
            MessageBox.Show(ex.Message)
            AppState.DropTable(StringTable2.GetString(858434763))
            AppState.DropTable(StringTable2.GetString(858434705))
            AppState.DropTable(StringTable2.GetString(858428997))
            AppState.DropTable(StringTable2.GetString(857816468))
            AppState.ReadMode = 999
            Exit Sub
        End Try

        ' The stored statement runs after the chi-square table has been exported, and the table is
        ' dropped afterwards.
        AppState.ProbePath = StringTable2.GetString(857820922)
        AppState.ExecuteSql(AppState.ProbePath)
        AppState.DropTable(StringTable2.GetString(857820723))

    End Sub

#End Region

End Module
