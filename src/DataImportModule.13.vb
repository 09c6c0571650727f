' Computes a cluster analysis and writes its report. It rebuilds working tables by running SQL
' statements held in StringTable2, then copies the source query into a table with one column per
' cluster. When the result query returns rows, it derives group centroids, profiles, weights and
' sizes from further queries and from the caller's values array. These feed the between-group and
' within-group sums, each document's distance to its group centroid and, for ClusterMethod 0 or
' loaded centroids, a kappa statistic from a cluster cross-count. Everything is then written in a
' fixed order to a report file under AppState.WorkFolder, and intermediate tables are exported
' along the way. AppState.ProbePath serves as the statement buffer for every step, while
' CentroidsLoaded, ClusterMethod, AnalysisKind and SelectionMode choose which branches run.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Module DataImportModule

    ''' <summary>
    ''' values is indexed as values(documentRow, variable), with variables from 1 to
    ''' VariableCount+1, and documentRow taken from column 0 of the member queries. groupCount is
    ''' parsed with Val wherever a number is needed. Because it is ByRef, the caller sees it
    ''' replaced by ClusterLevels when ClusterMethod is 2 and centroids are not loaded. source
    ''' matters only at the end, where it decides whether CentroidsLoaded is cleared.
    ''' </summary>
    Public Sub WriteAnalysisReport(ByRef source As String, ByRef outputName As String, ByRef groupCount As String, ByRef values(,) As Double)

        ' These numeric locals start at zero, and the kappa and totals sums below add to them
        ' without resetting them first.
        Dim kappa, totalCount As Double
        Dim agreementLabel As String
        Dim confusion(,) As Double
        Dim supplementaryTotal As Integer
        Dim expectedAgreement, observedAgreement As Double
        ' Integer totals hold counts read as Double from the cross-count query, converted with
        ' CInt.
        Dim columnTotals(), rowTotals() As Integer

        ' The wait cursor is put back to the default both on the empty-result path and at the
        ' normal end.
        Cursor.Current = Cursors.WaitCursor

        ' The arrays below are sized later: the cluster arrays to a fixed 50, and the group and
        ' variable arrays from groupCount and VariableCount. Index 0 is left unused throughout,
        ' and loops start at 1.
        Dim cellCounts(,) As Short
        Dim groupCentroids(,) As Single
        Dim columnMeans() As Single
        Dim rowTotal, pairCount As Integer
        Dim squareSum As Double
        Dim distances() As Single
        Dim assignmentTable As DataTable
        Dim centroids(,) As Single
        Dim documentCount As Integer
        Dim groupWeights() As Short
        Dim supplementarySizes() As Integer
        Dim hasAssignments As Short
        Dim varianceRatio As Double
        Dim centroidSums(,) As Single
        Dim groupLimit As Integer
        Dim clusterSizes() As Integer
        Dim withinByGroup() As Single
        Dim groupSum As Double
        Dim betweenSum, withinSum As Double
        Dim memberCount As Integer

        ' If an earlier run left tables behind, the related table is dropped and a fixed statement
        ' runs before the main table is dropped unconditionally below. The second pair is cleaned
        ' up the same way and then dropped itself.
        If AppState.TableExists(StringTable2.GetString(858435051)) Then
            AppState.DropTable(StringTable2.GetString(858520603))
            AppState.ProbePath = StringTable2.GetString(857840489)
            AppState.ExecuteSql(AppState.ProbePath)
        End If
        If AppState.TableExists(StringTable2.GetString(858405888)) Then
            AppState.DropTable(StringTable2.GetString(858281791))
            AppState.ProbePath = StringTable2.GetString(857840438)
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.DropTable(StringTable2.GetString(858405888))
        End If
        AppState.DropTable(StringTable2.GetString(858435051))

        ' When AnalysisKind is 1, SelectionMode is ignored and one fixed statement runs. Otherwise
        ' a SelectionMode outside 1..4 leaves ProbePath holding whatever it held before.
        If AppState.SelectionMode = 1 Then
            AppState.ProbePath = StringTable2.GetString(857840630)
        End If
        If AppState.SelectionMode = 2 Then
            AppState.ProbePath = StringTable2.GetString(857840263)
        End If
        If AppState.AnalysisKind <> 1 Then
            If AppState.SelectionMode = 3 Then
                AppState.ProbePath = StringTable2.GetString(857840703)
            End If
            If AppState.SelectionMode = 4 Then
                AppState.ProbePath = StringTable2.GetString(857841608)
            End If
        Else
            AppState.ProbePath = StringTable2.GetString(857837941)
        End If
        ' Runs whichever statement the SelectionMode and AnalysisKind checks above left in
        ' ProbePath.
        AppState.ExecuteSql(AppState.ProbePath)

        ' PrepareSource is called before QueryTable so that QueryText is ready to be read. The
        ' source table is then dropped, so from here on the rows live only in sourceData.
        AppState.PrepareSource(AppState.QueryText, Nothing)
        Dim sourceData As DataTable = AppState.QueryTable(AppState.QueryText)
        AppState.DropTable(StringTable2.GetString(858435051))

        ' ClusterCount must be settled before it is used, because it sizes both the generated
        ' statement and the in-memory columns below.
        If AppState.ClusterMethod = 2 Then
            AppState.ClusterCount = AppState.ClusterLevels
        End If

        AppState.DropTable(StringTable2.GetString(858281429))
        ' Builds the statement by appending one fragment per cluster number, then a closing part.
        ' For example, ClusterCount 3 appends three fragments numbered 1, 2 and 3. A count of zero
        ' leaves only the opening and closing parts.
        AppState.ProbePath = StringTable2.GetString(857837678)
        For i As Integer = 1 To AppState.ClusterCount
            AppState.ProbePath = AppState.ProbePath & StringTable2.GetString(857837605) & Trim(CStr(i)) & StringTable2.GetString(857837619)
        Next
        AppState.ProbePath &= StringTable2.GetString(858397353)
        AppState.ExecuteSql(AppState.ProbePath)

        ' This table has the same layout as the table created above: a key column plus one column
        ' per cluster, named with the same prefix and suffix so each row maps onto it by name.
        assignmentTable = New DataTable()
        assignmentTable.Columns.Add(StringTable2.GetString(858444171))
        For i As Integer = 1 To AppState.ClusterCount
            assignmentTable.Columns.Add(StringTable2.GetString(858416124) & Trim(CStr(i)) & StringTable2.GetString(858416017))
        Next

        Dim sourceRows As Integer = sourceData.Rows.Count
        Dim sourceColumns As Integer = sourceData.Columns.Count
        ' Column 0 of the source is the key, and source column j goes to assignment column j. The
        ' source may therefore have at most ClusterCount columns after the key, or the column name
        ' lookup fails.
        For i As Integer = 0 To sourceRows - 1
            Dim newRow As DataRow = assignmentTable.NewRow()
            newRow(StringTable2.GetString(858444171)) = sourceData.Rows(i)(StringTable2.GetString(858444171))
            For j As Integer = 1 To sourceColumns - 1
                newRow(StringTable2.GetString(858416124) & Trim(CStr(j)) & StringTable2.GetString(858416017)) = sourceData.Rows(i)(j)
            Next
            assignmentTable.Rows.Add(newRow)
        Next
        ' Writes the copied rows into the table created above, which later queries read from.
        AppState.ExportTableToFile(assignmentTable, StringTable2.GetString(858281429))

        AppState.ProbePath = StringTable2.GetString(858621138)
        ' The same statement is run again after the classification step below, so its result is
        ' read twice at different stages.
        Dim resultData As DataTable = AppState.QueryTable(AppState.ProbePath)
        Dim resultRows As Integer = resultData.Rows.Count

        If resultRows < 1 Then
            ' With no result rows, nothing else runs: no centroids are computed and no report is
            ' written; only the cursor is reset.
            MsgBox(AppState.Messages(759) & StringTable2.GetString(858487285) & AppState.Messages(1113), MsgBoxStyle.Exclamation, StringTable2.GetString(858396743))
            Cursor.Current = Cursors.Default
        Else
            ' The assignment table is prepared for ClusterCount clusters before the size
            ' statements run against it.
            AppState.PrepareClusterTable(StringTable2.GetString(858281429), AppState.ClusterCount)
            AppState.ProbePath = StringTable2.GetString(857837631)
            AppState.ExecuteSql(AppState.ProbePath)

            ' Fixed capacity: indices 1 to 50 are used, so both the cluster count and the group
            ' numbers must stay within 50.
            ReDim clusterSizes(50)
            ReDim centroids(50, 50)
            ReDim centroidSums(50, 50)
            ReDim cellCounts(50, 50)

            ' Inside this branch resultRows is at least 1, so this test always holds.
            If resultRows > 0 Then
                For i As Integer = 1 To 50
                    clusterSizes(i) = 0
                Next

                If AppState.AnalysisKind = 1 Then
                    ' For analysis kind 1, the statement chosen depends on whether the twelfth
                    ' entry of ekz matches a fixed text.
                    If AppState.ekz(11) <> StringTable2.GetString(858391274) Then
                        AppState.ProbePath = StringTable2.GetString(857837815)
                    Else
                        AppState.ProbePath = StringTable2.GetString(857838341)
                    End If
                    AppState.ExecuteSql(AppState.ProbePath)
                Else
                    AppState.ProbePath = StringTable2.GetString(857838125)
                    AppState.ExecuteSql(AppState.ProbePath)
                End If

                AppState.ProbePath = StringTable2.GetString(857838901)
                Dim sizeData As DataTable = AppState.QueryTable(AppState.ProbePath)
                ' Row order sets the cluster number, starting at index 1; more than 50 rows exceed
                ' the array.
                For i As Integer = 0 To sizeData.Rows.Count - 1
                    clusterSizes(i + 1) = CInt(sizeData.Rows(i)(StringTable2.GetString(857839090)))
                Next

                ' For analysis kind 1, the source is reloaded and re-exported over the assignment
                ' table before the classification table is built from it.
                If AppState.AnalysisKind = 1 Then
                    AppState.DropTable(StringTable2.GetString(858435051))
                    AppState.ProbePath = StringTable2.GetString(857839102)
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.PrepareSource(AppState.QueryText, Nothing)
                    Dim extraData As DataTable = AppState.QueryTable(AppState.QueryText)
                    AppState.ProbePath = StringTable2.GetString(858406822)
                    AppState.QueryTable(AppState.ProbePath)
                    AppState.ExportTableToFile(extraData, StringTable2.GetString(858281429))
                    AppState.PrepareClusterTable(StringTable2.GetString(858281429), AppState.ClusterCount)
                    AppState.StatusText = StringTable2.GetString(857838772)
                End If

                ' Receives the per-cluster sizes just read, indexed from 1, together with the
                ' table name that the assignment data was exported to.
                ReportBuilder.BuildClassificationTable(StringTable2.GetString(858281429), clusterSizes)

                AppState.ProbePath = StringTable2.GetString(857838722)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(857839472)
                AppState.ExecuteSql(AppState.ProbePath)

                AppState.ProbePath = StringTable2.GetString(858621138)
                Dim totalsData As DataTable = AppState.QueryTable(AppState.ProbePath)
                ' Adds columns 1 through Count-2, leaving out the key column and the last column,
                ' which receives the row total. Example: cells 3, 0 and 2 store 5.
                For i As Integer = 0 To totalsData.Rows.Count - 1
                    Dim rowSum As Integer = 0
                    ' With Option Strict Off, each Object cell is converted implicitly when added
                    ' to the Integer sum, so the cells must hold numeric values.
                    For j As Integer = 1 To totalsData.Columns.Count - 2
                        rowSum = rowSum + totalsData.Rows(i)(j)
                    Next
                    totalsData.Rows(i)(StringTable2.GetString(858284701)) = rowSum
                Next
                AppState.ProbePath = StringTable2.GetString(857839411)
                AppState.ExecuteSql(AppState.ProbePath)
                ' The totals are exported back only after the statement above has run, so the
                ' table now holds the computed row totals.
                AppState.ExportTableToFile(totalsData, StringTable2.GetString(858281429))

                AppState.ProbePath = StringTable2.GetString(857839383)
                Dim memberData As DataTable = AppState.QueryTable(AppState.ProbePath)
                ' Column 0 of values is not used; variables run from 1 to VariableCount+1 here,
                ' one more than the later loops read.
                Dim columnLimit As Integer = AppState.VariableCount + 1

                ' Only the rows up to ClusterCount are reset; the arrays otherwise start at zero
                ' from the ReDim above.
                For i As Integer = 1 To AppState.ClusterCount
                    For j As Integer = 1 To columnLimit
                        cellCounts(i, j) = 0
                        centroidSums(i, j) = 0
                    Next
                Next

                ' In memberData, column 0 is the document's row in values and column 2 is its
                ' group number, which must be 1..50. cellCounts is Short, so one group can count
                ' at most 32767 members per variable before overflow.
                For i As Integer = 0 To memberData.Rows.Count - 1
                    For j As Integer = 1 To columnLimit
                        ' Sums each variable per group and counts members per group and variable,
                        ' so that the centroid below is sum divided by count. For example, members
                        ' with values 2 and 4 in one group give sum 6 and count 2, so the mean is
                        ' 3.
                        centroidSums(CInt(memberData.Rows(i)(2)), j) = centroidSums(CInt(memberData.Rows(i)(2)), j) + values(CInt(memberData.Rows(i)(0)), j)
                        cellCounts(CInt(memberData.Rows(i)(2)), j) = cellCounts(CInt(memberData.Rows(i)(2)), j) + 1
                    Next
                Next

                ' Means are computed here only when centroids were not loaded; otherwise the
                ' loaded values fill centroids further down.
                If Not AppState.CentroidsLoaded Then
                    If AppState.ClusterMethod = 2 Then
                        groupCount = CStr(AppState.ClusterLevels)
                    End If
                    AppState.ProbePath = StringTable2.GetString(858281943)
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetString(858281260)
                    ' The variable count for the exported tables comes from the shape of this
                    ' query result, not from AppState.VariableCount.
                    Dim variableData As DataTable = AppState.QueryTable(AppState.ProbePath)
                    ' Every column except two holds a variable. Centroids are filled only up to
                    ' this count, while later steps read up to AppState.VariableCount, so the two
                    ' counts must agree.
                    Dim variableColumns As Integer = variableData.Columns.Count - 2

                    Dim meanTable As New DataTable()
                    meanTable.Columns.Add(StringTable2.GetString(858394088))
                    meanTable.Columns.Add(StringTable2.GetString(858394103))
                    For i As Integer = 1 To variableColumns
                        meanTable.Columns.Add(StringTable2.GetString(858394056) & Trim(Str(i)))
                    Next
                    ' The loop variable is Double because Val returns Double; it is converted with
                    ' CInt for indexing. Text that Val cannot read as a number gives 0, so no rows
                    ' are added.
                    For groupIndex As Double = 1 To Val(groupCount)
                        Dim meanRow As DataRow = meanTable.NewRow()
                        ' Str puts a leading space before a positive number, for example Str(1)
                        ' gives " 1", so LTrim removes it before the group label is joined.
                        meanRow(StringTable2.GetString(858394088)) = StringTable2.GetString(858287121) & LTrim(Str(groupIndex))
                        meanRow(StringTable2.GetString(858394103)) = StringTable2.GetString(858295041)
                        For j As Integer = 1 To variableColumns
                            ' Single division by a zero count does not throw, so an empty group's
                            ' value here depends on the text check below.
                            centroids(CInt(groupIndex), j) = centroidSums(CInt(groupIndex), j) / cellCounts(CInt(groupIndex), j)
                            ' The mean is turned to text and compared with a fixed string; when
                            ' they match, the stored mean is replaced with 0 before it is
                            ' formatted.
                            If Trim(Str(centroids(CInt(groupIndex), j))) = StringTable2.GetString(858421572) Then
                                centroids(CInt(groupIndex), j) = 0
                            End If
                            meanRow(StringTable2.GetString(858394056) & Trim(Str(j))) = Format(centroids(CInt(groupIndex), j), StringTable2.GetString(858393088))
                        Next
                        meanTable.Rows.Add(meanRow)
                    Next
                    ' The mean table is exported only in this branch, so loaded centroids produce
                    ' no mean export.
                    AppState.ExportTableToFile(meanTable, StringTable2.GetString(858393876))

                    AppState.ProbePath = StringTable2.GetString(858281881)
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetString(857839527)
                    ' The result of this query is not kept; only the call itself is needed at this
                    ' point.
                    AppState.QueryTable(AppState.ProbePath)

                    Dim profileTable As New DataTable()
                    profileTable.Columns.Add(StringTable2.GetString(858394088))
                    profileTable.Columns.Add(StringTable2.GetString(858394103))
                    For i As Integer = 1 To variableColumns
                        profileTable.Columns.Add(StringTable2.GetString(858394056) & Trim(Str(i)))
                    Next
                    For groupIndex As Double = 1 To Val(groupCount)
                        Dim profileRow As DataRow = profileTable.NewRow()
                        profileRow(StringTable2.GetString(858394088)) = StringTable2.GetString(858287121) & LTrim(Str(groupIndex))
                        profileRow(StringTable2.GetString(858394103)) = StringTable2.GetString(858295041)
                        squareSum = 0
                        For j As Integer = 1 To variableColumns
                            ' Squared length of the group's centroid over the variables counted in
                            ' this branch.
                            squareSum = centroids(CInt(groupIndex), j) ^ 2 + squareSum
                        Next
                        ' Each profile entry is the centroid component's share of the centroid's
                        ' squared length, keeping the component's sign. Example: centroid (3,-4)
                        ' gives squareSum 25 and entries 0.36 and -0.64, whose absolute values add
                        ' to 1. An all-zero centroid skips the division and writes the raw zeros.
                        For j As Integer = 1 To variableColumns
                            If squareSum <> 0 Then
                                If centroids(CInt(groupIndex), j) < 0 Then
                                    ' The formatted share is converted back to a number so it can
                                    ' be negated; the written value is therefore the rounded
                                    ' share.
                                    profileRow(StringTable2.GetString(858394056) & Trim(Str(j))) = CDbl(Format(centroids(CInt(groupIndex), j) ^ 2 / squareSum, StringTable2.GetString(858393088))) * -1
                                Else
                                    profileRow(StringTable2.GetString(858394056) & Trim(Str(j))) = Format(centroids(CInt(groupIndex), j) ^ 2 / squareSum, StringTable2.GetString(858393088))
                                End If
                            Else
                                profileRow(StringTable2.GetString(858394056) & Trim(Str(j))) = Format(centroids(CInt(groupIndex), j), StringTable2.GetString(858393088))
                            End If
                        Next
                        profileTable.Rows.Add(profileRow)
                    Next
                    ' The profile table has the same row and column layout as the mean table, with
                    ' each value replaced by its signed share.
                    AppState.ExportTableToFile(profileTable, StringTable2.GetString(858394068))
                End If

                ' Group weights are Short and filled by row position, so row i+1 of the query is
                ' taken as group i+1.
                ReDim groupWeights(CInt(groupCount))
                ' ClusterMethod 1 reads weights with one statement and every other method with
                ' another; both results must have the weight column read below.
                If AppState.ClusterMethod = 1 Then
                    AppState.ProbePath = StringTable2.GetString(857839501)
                Else
                    AppState.ProbePath = StringTable2.GetString(857839338)
                End If
                Dim weightData As DataTable = AppState.QueryTable(AppState.ProbePath)
                Dim weightRows As Integer = weightData.Rows.Count
                For i As Integer = 0 To weightRows - 1
                    ' CShort throws an OverflowException if a weight is above 32767.
                    groupWeights(i + 1) = CShort(weightData.Rows(i)(StringTable2.GetString(858315009)))
                Next

                ReDim supplementarySizes(CInt(groupCount))
                ' Within each ClusterMethod branch the statement depends only on ClusterMethod; a
                ' SelectionMode outside 1..4 leaves ProbePath unchanged.
                If AppState.AnalysisKind <> 1 Then
                    ' In each branch the assigned statement is the same for SelectionModes 1 to 4,
                    ' so the SelectionMode tests only decide whether ProbePath is replaced.
                    If AppState.ClusterMethod = 1 Then
                        If AppState.SelectionMode = 1 Or AppState.SelectionMode = 3 Then
                            AppState.ProbePath = StringTable2.GetString(857844041)
                        End If
                        If AppState.SelectionMode = 2 Then
                            AppState.ProbePath = StringTable2.GetString(857844041)
                        End If
                        If AppState.SelectionMode = 4 Then
                            AppState.ProbePath = StringTable2.GetString(857844041)
                        End If
                    Else
                        If AppState.SelectionMode = 1 Or AppState.SelectionMode = 3 Then
                            AppState.ProbePath = StringTable2.GetString(858291347)
                        End If
                        If AppState.SelectionMode = 2 Then
                            AppState.ProbePath = StringTable2.GetString(858291347)
                        End If
                        If AppState.SelectionMode = 4 Then
                            AppState.ProbePath = StringTable2.GetString(858291347)
                        End If
                    End If
                    Dim supplementaryData As DataTable = AppState.QueryTable(AppState.ProbePath)
                    For i As Integer = 0 To supplementaryData.Rows.Count - 1
                        ' Column 0 is the group number used as the index and column 1 is its size;
                        ' a group number above groupCount is out of range.
                        supplementarySizes(CInt(supplementaryData.Rows(i)(0))) = CInt(supplementaryData.Rows(i)(1))
                        ' supplementaryTotal starts at zero as a local and adds the size of every
                        ' returned row, including rows whose group number is repeated. A repeated
                        ' group number overwrites that group's entry in the array but is still
                        ' added to the total.
                        supplementaryTotal = supplementaryTotal + CInt(supplementaryData.Rows(i)(1))
                    Next
                End If

                ' groupCentroids is resized from the text groupCount, converted with CInt. It
                ' keeps a copy of the centroids that is not affected by the later in-place
                ' rescaling of centroids.
                ReDim groupCentroids(CInt(groupCount), AppState.VariableCount)
                ReDim columnMeans(AppState.VariableCount)

                ' Centroids read from the table replace any computed ones. Columns
                ' 2..VariableCount+1 map to variables 1..VariableCount, and row order gives the
                ' group number.
                If AppState.CentroidsLoaded Then
                    AppState.ProbePath = StringTable2.GetString(857844099)
                    Dim loadedCentroids As DataTable = AppState.QueryTable(AppState.ProbePath)
                    For i As Integer = 0 To loadedCentroids.Rows.Count - 1
                        For j As Integer = 2 To AppState.VariableCount + 1
                            ' Column 0 and column 1 of the loaded table are skipped. Row i becomes
                            ' group i+1, so the rows must be in group order.
                            centroids(i + 1, j - 1) = CSng(loadedCentroids.Rows(i)(j))
                        Next
                    Next
                End If

                For groupIndex As Double = 1 To Val(groupCount)
                    For j As Integer = 1 To AppState.VariableCount
                        ' Copies only VariableCount variables, even though the mean step above may
                        ' have filled columnLimit of them.
                        groupCentroids(CInt(groupIndex), j) = centroids(CInt(groupIndex), j)
                    Next
                Next

                For j As Integer = 1 To AppState.VariableCount
                    For groupIndex As Double = 1 To Val(groupCount)
                        ' An unweighted mean over groups: each group's centroid counts once,
                        ' whatever its size. Zero groups gives 0/0, which is NaN.
                        columnMeans(j) = columnMeans(j) + groupCentroids(CInt(groupIndex), j)
                    Next
                    columnMeans(j) = columnMeans(j) / Val(groupCount)
                Next

                betweenSum = 0
                ' Each group's squared deviation from the unweighted mean of the centroids is
                ' weighted by that group's size from groupWeights. Example: centroids 1 and 3 have
                ' mean 2; with weights 10 and 30 the sum is 1*10 + 1*30 = 40 before the division
                ' by documentCount.
                For groupIndex As Double = 1 To Val(groupCount)
                    groupSum = 0
                    For j As Integer = 1 To AppState.VariableCount
                        ' groupWeights comes from the weight query, not from cellCounts, so the
                        ' two sources must agree on group sizes.
                        groupSum += (groupCentroids(CInt(groupIndex), j) - columnMeans(j)) ^ 2 * groupWeights(CInt(groupIndex))
                    Next
                    betweenSum += groupSum
                Next

                ReDim withinByGroup(CInt(groupCount))
                AppState.ProbePath = StringTable2.GetString(857839383)
                Dim documentData As DataTable = AppState.QueryTable(AppState.ProbePath)
                documentCount = documentData.Rows.Count
                ReDim distances(documentCount)
                ' documentData is read with the same statement as memberData, so both hold the
                ' same member rows in the same order.
                For i As Integer = 1 To documentCount
                    ' Column 2 holds the group number and must lie in 1..groupCount; column 0 is
                    ' the row index into values.
                    Dim documentGroup As Integer = CInt(Val(Trim(CStr(documentData.Rows(i - 1)(2)))))
                    Dim documentIndex As Integer = CInt(documentData.Rows(i - 1)(0))
                    For j As Integer = 1 To AppState.VariableCount
                        withinByGroup(documentGroup) = withinByGroup(documentGroup) + (values(documentIndex, j) - groupCentroids(documentGroup, j)) ^ 2
                        ' The squared difference is added both to the group's within total and to
                        ' this document's distance. For example, values (1,2) against centroid
                        ' (0,0) add 5 to both, and the distance becomes sqrt(5), about 2.236.
                        distances(i) = distances(i) + (values(documentIndex, j) - groupCentroids(documentGroup, j)) ^ 2
                    Next
                    distances(i) = Math.Sqrt(distances(i))
                Next

                withinSum = 0
                For g As Integer = 1 To CInt(Val(groupCount))
                    ' Each group total is divided by the overall document count, not by the
                    ' group's own size, so the group values add up to withinSum. Zero documents
                    ' gives NaN or infinity rather than an error.
                    withinByGroup(g) = withinByGroup(g) / documentCount
                    withinSum += withinByGroup(g)
                Next
                betweenSum /= documentCount
                groupLimit = CInt(Val(groupCount))

                ' The confusion matrix and kappa exist only under this condition; otherwise
                ' confusion and the totals stay Nothing, and the report section that reads them is
                ' skipped by the same test.
                If AppState.ClusterMethod = 0 Or AppState.CentroidsLoaded Then
                    ReDim confusion(AppState.ClusterCount, AppState.ClusterCount)
                    AppState.ProbePath = StringTable2.GetString(857843761)
                    Dim confusionData As DataTable = AppState.QueryTable(AppState.ProbePath)
                    Dim confusionRows As Integer = confusionData.Rows.Count
                    For i As Integer = 0 To confusionRows - 1
                        ' Column 0 is the row cluster, column 1 the column cluster and column 2
                        ' the count; both indices must be within 1..ClusterCount.
                        confusion(CInt(confusionData.Rows(i)(0)), CInt(confusionData.Rows(i)(1))) = CDbl(confusionData.Rows(i)(2))
                    Next

                    ReDim columnTotals(AppState.ClusterCount)
                    ReDim rowTotals(AppState.ClusterCount)
                    For i As Integer = 1 To AppState.ClusterCount
                        ' One pass over i and j fills both arrays: rowTotals(i) adds across row i,
                        ' and columnTotals(i) adds down column i by swapping the indices.
                        For j As Integer = 1 To AppState.ClusterCount
                            rowTotals(i) = CInt(rowTotals(i) + confusion(i, j))
                            columnTotals(i) = CInt(columnTotals(i) + confusion(j, i))
                        Next
                    Next
                    ' totalCount and both agreement values start at 0 because they are locals, and
                    ' these sums rely on that.
                    For i As Integer = 1 To AppState.ClusterCount
                        totalCount += rowTotals(i)
                    Next
                    For i As Integer = 1 To AppState.ClusterCount
                        observedAgreement += confusion(i, i)
                    Next
                    observedAgreement /= totalCount
                    For i As Integer = 1 To AppState.ClusterCount
                        expectedAgreement += rowTotals(i) * columnTotals(i)
                    Next
                    expectedAgreement /= totalCount ^ 2
                    ' Cohen's kappa is (observed - expected) / (1 - expected). Example: counts
                    ' [[40,10],[5,45]] give total 100, observed 0.85, row totals 50 and 50, column
                    ' totals 45 and 55, expected (50*45 + 50*55) / 10000 = 0.5, so kappa = 0.7.
                    ' Expected agreement of 1 or a zero total gives infinity or NaN in Double
                    ' arithmetic, not an exception.
                    kappa = (observedAgreement - expectedAgreement) / (1 - expectedAgreement)
                End If

                ' The report path joins WorkFolder, a fixed separator and the report name with its
                ' extension. The folder created below comes from WorkFolder and a separate fixed
                ' string.
                Dim reportName As String = StringTable2.GetString(857844549)
                Dim profileName As String = AppState.ProfileName
                Dim reportFile As String = reportName & StringTable2.GetString(858471576)
                Dim reportPath As String = AppState.WorkFolder & StringTable2.GetString(858565850) & reportFile
                If Not Directory.Exists(AppState.WorkFolder & StringTable2.GetString(857896791)) Then
                    Directory.CreateDirectory(AppState.WorkFolder & StringTable2.GetString(857896791))
                End If
                ' The extra parentheses pass reportPath by value, so the called method cannot
                ' change the local path.
                AppState.PrepareReportFile((reportPath))

                ' Opened for appending, after PrepareReportFile has removed an existing file.
                Using writer As New StreamWriter(reportPath, True)
                    writer.WriteLine(StringTable2.GetString(858472292))
                    writer.WriteLine(StringTable2.GetString(857844572))
                    ' The profile name is written inside fixed header text.
                    writer.WriteLine(StringTable2.GetString(858510381) & profileName & StringTable2.GetString(857844504))
                    writer.WriteLine(StringTable2.GetString(858479573))

                    If AppState.ClusterMethod = 0 Or AppState.CentroidsLoaded Then
                        writer.WriteLine(StringTable2.GetString(857844678))
                        writer.WriteLine(StringTable2.GetString(858479573))
                        writer.WriteLine(StringTable2.GetString(858476168))
                        writer.WriteLine(StringTable2.GetString(858510537))
                        writer.WriteLine(StringTable2.GetString(858714496))
                        ' Header row: one cell per cluster. Str adds a leading space before each
                        ' positive number.
                        For i As Integer = 1 To AppState.ClusterCount
                            writer.WriteLine(StringTable2.GetString(857844622) & Str(i) & StringTable2.GetString(858714523))
                        Next
                        writer.WriteLine(StringTable2.GetString(858714212))
                        writer.WriteLine(StringTable2.GetString(858714233))
                        ' One row per cluster: its counts across the columns, followed by its row
                        ' total.
                        For i As Integer = 1 To AppState.ClusterCount
                            writer.WriteLine(StringTable2.GetString(857844622) & Str(i) & StringTable2.GetString(858714523))
                            For j As Integer = 1 To AppState.ClusterCount
                                writer.WriteLine(StringTable2.GetString(858330994) & Str(confusion(i, j)) & StringTable2.GetString(858472557))
                            Next
                            writer.WriteLine(StringTable2.GetString(858330994) & Str(rowTotals(i)) & StringTable2.GetString(858472557))
                            writer.WriteLine(StringTable2.GetString(858714233))
                        Next
                        ' Footer row: the column totals, then the grand total, which is also the
                        ' kappa denominator.
                        writer.WriteLine(StringTable2.GetString(858477703))
                        writer.WriteLine(StringTable2.GetString(857844639))
                        For i As Integer = 1 To AppState.ClusterCount
                            writer.WriteLine(StringTable2.GetString(858330994) & Str(columnTotals(i)) & StringTable2.GetString(858472557))
                        Next
                        writer.WriteLine(StringTable2.GetString(858330994) & Str(totalCount) & StringTable2.GetString(858472557))
                        writer.WriteLine(StringTable2.GetString(858714233))

                        ' The cases are tried in order, so each bound is exclusive of the one
                        ' above it. A NaN kappa matches no case and leaves agreementLabel as
                        ' Nothing, which concatenates as an empty string.
                        Select Case kappa
                            Case Is < 0.2
                                agreementLabel = StringTable2.GetString(857844299)
                            Case Is <= 0.4
                                agreementLabel = StringTable2.GetString(857844261)
                            Case Is <= 0.6
                                agreementLabel = StringTable2.GetString(857844242)
                            Case Is <= 0.8
                                agreementLabel = StringTable2.GetString(857844479)
                            Case Is > 0.8
                                agreementLabel = StringTable2.GetString(857844391)
                        End Select

                        writer.WriteLine(StringTable2.GetString(858472593))
                        writer.WriteLine(StringTable2.GetString(858479573))
                        ' kappa is written as a number in a fixed format, followed by the label
                        ' chosen above.
                        writer.WriteLine(StringTable2.GetString(857844362) & Format(kappa, StringTable2.GetString(858392567)))
                        writer.WriteLine(StringTable2.GetString(857845116) & agreementLabel & StringTable2.GetString(857845087))
                        writer.WriteLine(StringTable2.GetString(858479573))
                    End If

                    ' Analysis kind 2 writes the supplementary total as a third count; other kinds
                    ' write only the member count, plus totalCount when ClusterMethod is 0.
                    If AppState.AnalysisKind = 2 Then
                        If AppState.ClusterMethod = 0 Then
                            ' totalCount is filled only when the kappa block ran; ClusterMethod 0
                            ' always meets that block's condition.
                            writer.WriteLine(StringTable2.GetString(857845039) & Str(totalCount))
                            writer.WriteLine(StringTable2.GetString(858479573))
                        End If
                        writer.WriteLine(StringTable2.GetString(857845241) & Str(documentCount))
                        writer.WriteLine(StringTable2.GetString(858479573))
                        writer.WriteLine(StringTable2.GetString(857845129) & Str(supplementaryTotal))
                    Else
                        If AppState.ClusterMethod = 0 Then
                            writer.WriteLine(StringTable2.GetString(857844808) & Str(totalCount))
                            writer.WriteLine(StringTable2.GetString(858479573))
                        End If
                        writer.WriteLine(StringTable2.GetString(857844761) & Str(documentCount))
                        writer.WriteLine(StringTable2.GetString(858479573))
                    End If
                    writer.WriteLine(StringTable2.GetString(858479573))

                    If AppState.AnalysisKind = 2 Then
                        writer.WriteLine(StringTable2.GetString(857844908))
                    Else
                        writer.WriteLine(StringTable2.GetString(857845622))
                    End If
                    writer.WriteLine(StringTable2.GetString(858479573))
                    writer.WriteLine(StringTable2.GetString(858476168))
                    writer.WriteLine(StringTable2.GetString(858510537))

                    ' With external groups, one query total replaces the summed supplementary
                    ' sizes and becomes the denominator for the percentages in the next loop.
                    If AppState.ExternalGroups Then
                        AppState.ProbePath = StringTable2.GetString(857845561)
                        Dim totalData As DataTable = AppState.QueryTable(AppState.ProbePath)
                        ' Only the first cell of the first row is read, so the query must return
                        ' at least one row.
                        supplementaryTotal = CInt(totalData.Rows(0)(0))
                    End If

                    ' Analysis kind 2 reports supplementary sizes against supplementaryTotal;
                    ' every other kind reports groupWeights against documentCount.
                    For g As Integer = 1 To groupLimit
                        If AppState.AnalysisKind = 2 Then
                            ' For example, a size of 25 against a total of 200 gives 12.5. A zero
                            ' denominator gives NaN or infinity in Double division rather than an
                            ' error.
                            writer.WriteLine(StringTable2.GetString(858405189) & Str(g) & StringTable2.GetString(858682557) & Str(supplementarySizes(g)) & StringTable2.GetString(858683239) & Format(supplementarySizes(g) / supplementaryTotal * 100, StringTable2.GetString(858383142)) & StringTable2.GetString(858683220))
                        Else
                            writer.WriteLine(StringTable2.GetString(858405189) & Str(g) & StringTable2.GetString(858682557) & Str(groupWeights(g)) & StringTable2.GetString(858683239) & Format(groupWeights(g) / documentCount * 100, StringTable2.GetString(858383142)) & StringTable2.GetString(858683220))
                        End If
                    Next

                    If AppState.AnalysisKind = 2 Then
                        ' The closing row shows the denominator used above at 100 percent.
                        writer.WriteLine(StringTable2.GetString(857845745) & Str(supplementaryTotal) & StringTable2.GetString(858683239) & Format(100, StringTable2.GetString(858383142)) & StringTable2.GetString(858683220))
                    Else
                        writer.WriteLine(StringTable2.GetString(857845745) & Str(documentCount) & StringTable2.GetString(858683239) & Format(100, StringTable2.GetString(858383142)) & StringTable2.GetString(858683220))
                    End If
                    writer.WriteLine(StringTable2.GetString(858483003))
                    writer.WriteLine(StringTable2.GetString(858472593))
                    writer.WriteLine(StringTable2.GetString(858479573))

                    hasAssignments = 0
                    ' The flag is Short, holding 1 or 0, so that it can be combined with the other
                    ' tests in the cross-table condition.
                    If AppState.TableExists(StringTable2.GetString(858281429)) Then
                        hasAssignments = 1
                    End If
                    AppState.ProbePath = StringTable2.GetString(858369551)
                    ' ProbeLength is set to 0 before CountRows, and pairCount takes whatever
                    ' ProbeLength holds after the call.
                    AppState.ProbeLength = 0
                    AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                    pairCount = CInt(AppState.ProbeLength)

                    ' The cross table is written only when the assignment table exists, the
                    ' counted rows exceed one and groups are not external.
                    If hasAssignments = 1 And pairCount > 1 And Not AppState.ExternalGroups Then
                        writer.WriteLine(StringTable2.GetString(857845727))
                        AppState.ProbePath = StringTable2.GetString(857845353)
                        Dim crossData As DataTable = AppState.QueryTable(AppState.ProbePath)
                        writer.WriteLine(StringTable2.GetString(858476168))
                        writer.WriteLine(StringTable2.GetString(858510537))
                        writer.WriteLine(StringTable2.GetString(857845492))
                        ' The header has one cell per group up to groupLimit, so the cross query
                        ' needs at least groupLimit columns after its label column.
                        For g As Integer = 1 To groupLimit
                            writer.WriteLine(StringTable2.GetString(857844622) & Str(g) & StringTable2.GetString(858714523))
                        Next
                        writer.WriteLine(StringTable2.GetString(858714233))
                        For i As Integer = 0 To crossData.Rows.Count - 1
                            ' Column 0 of each cross row is written as the row label.
                            writer.WriteLine(StringTable2.GetString(858714508) + crossData.Rows(i)(0) + StringTable2.GetString(858714523))
                            rowTotal = 0
                            For g As Integer = 1 To groupLimit
                                ' Row percentages: cell / row total * 100. Example: counts 2 and 6
                                ' give 25 and 75. An all-zero row divides by zero and gives NaN
                                ' rather than an error.
                                rowTotal = rowTotal + crossData.Rows(i)(g)
                            Next
                            For g As Integer = 1 To groupLimit
                                writer.WriteLine(StringTable2.GetString(858330994) & Format(crossData.Rows(i)(g) / rowTotal * 100, StringTable2.GetString(858383142)) & StringTable2.GetString(858472557))
                            Next
                            writer.WriteLine(StringTable2.GetString(858714233))
                        Next
                        writer.WriteLine(StringTable2.GetString(858472593))
                        writer.WriteLine(StringTable2.GetString(858479573))
                    End If

                    writer.WriteLine(StringTable2.GetString(857845448))
                    ' Both sums were already divided by documentCount above, so the written values
                    ' are per-document averages.
                    writer.WriteLine(Format(betweenSum, StringTable2.GetString(858393088)))
                    writer.WriteLine(StringTable2.GetString(858479573))
                    writer.WriteLine(StringTable2.GetString(857845395))
                    writer.WriteLine(Format(withinSum, StringTable2.GetString(858393088)))
                    writer.WriteLine(StringTable2.GetString(858479573))
                    writer.WriteLine(StringTable2.GetString(858476168))
                    writer.WriteLine(StringTable2.GetString(858510537))
                    For g As Integer = 1 To groupLimit
                        ' One line per group with its share of the within total.
                        writer.WriteLine(StringTable2.GetString(858405189) & Str(g) & StringTable2.GetString(858682557) & Format(withinByGroup(g), StringTable2.GetString(858393088)) & StringTable2.GetString(857993014))
                    Next
                    writer.WriteLine(StringTable2.GetString(858472593))
                    writer.WriteLine(StringTable2.GetString(858479573))
                    writer.WriteLine(StringTable2.GetString(857842010))
                    ' Share of the total that lies between groups, between 0 and 1 when both parts
                    ' are non-negative; both parts at zero give NaN.
                    varianceRatio = betweenSum / (betweenSum + withinSum)
                    writer.WriteLine(Format(varianceRatio, StringTable2.GetString(858393088)))
                    writer.WriteLine(StringTable2.GetString(858479573))
                    writer.WriteLine(StringTable2.GetString(857841937))
                    writer.WriteLine(StringTable2.GetString(858479573))
                    writer.WriteLine(StringTable2.GetString(858476168))
                    ' Writes centroids as they are now: the means computed above or the values
                    ' loaded from the table, before any rescaling.
                    For g As Integer = 1 To groupLimit
                        writer.WriteLine(StringTable2.GetString(858510537))
                        writer.WriteLine(StringTable2.GetString(858405189) & Str(g))
                        For j As Integer = 1 To AppState.VariableCount
                            writer.WriteLine(StringTable2.GetString(858682557) & Format(centroids(g, j), StringTable2.GetString(858393088)) & StringTable2.GetString(857842126))
                        Next
                        writer.WriteLine(StringTable2.GetString(857842080))
                    Next
                    writer.WriteLine(StringTable2.GetString(858483003))
                    writer.WriteLine(StringTable2.GetString(858472593))
                    writer.WriteLine(StringTable2.GetString(858479573))

                    ' Rescales the centroids in place after the first centroid table is written,
                    ' so that section shows raw means and the section below shows scaled ones.
                    ' Variance and distances already ran on the copy in groupCentroids, so they
                    ' are unaffected. Each value is multiplied by sqrt(n_g * (N - 1) / (N - n_g)),
                    ' where n_g is the group's member count and N is the total member count.
                    ' Example: N = 100, n_g = 20, centroid 0.5 gives 0.5 * sqrt(24.75), about
                    ' 2.49. A group holding every member divides by zero and gives infinity, not
                    ' an exception.
                    memberCount = memberData.Rows.Count
                    ' Loaded centroids are left as read and are not rescaled, so both centroid
                    ' sections then show the same values.
                    If Not AppState.CentroidsLoaded Then
                        For groupIndex As Double = 1 To Val(groupCount)
                            For j As Integer = 1 To AppState.VariableCount
                                ' cellCounts is Short, but the expression is evaluated in floating
                                ' point, so the division does not truncate.
                                centroids(CInt(groupIndex), j) = centroids(CInt(groupIndex), j) * Math.Sqrt(cellCounts(CInt(groupIndex), j) * ((memberCount - 1) / (memberCount - cellCounts(CInt(groupIndex), j))))
                            Next
                        Next
                    End If

                    writer.WriteLine(StringTable2.GetString(857842097))
                    writer.WriteLine(StringTable2.GetString(858479573))
                    writer.WriteLine(StringTable2.GetString(858476168))
                    For g As Integer = 1 To groupLimit
                        writer.WriteLine(StringTable2.GetString(858510537))
                        writer.WriteLine(StringTable2.GetString(858405189) & Str(g))
                        For j As Integer = 1 To AppState.VariableCount
                            writer.WriteLine(StringTable2.GetString(858682557) & Format(centroids(g, j), StringTable2.GetString(858393088)) & StringTable2.GetString(857842126))
                        Next
                        writer.WriteLine(StringTable2.GetString(857842080))
                    Next

                    ' The distance table is dropped and created again by a fixed statement, then
                    ' filled from distanceTable through an export.
                    AppState.DropTable(StringTable2.GetString(858281041))
                    AppState.ProbePath = StringTable2.GetString(857841774)
                    AppState.ExecuteSql(AppState.ProbePath)

                    Dim distanceTable As New DataTable()
                    distanceTable.Columns.Add(StringTable2.GetString(858444171))
                    distanceTable.Columns.Add(StringTable2.GetString(857841716))

                    writer.WriteLine(StringTable2.GetString(858483003))
                    writer.WriteLine(StringTable2.GetString(858472593))
                    writer.WriteLine(StringTable2.GetString(858479573))

                    AppState.ProbePath = StringTable2.GetString(857841664)
                    ' labelData must have at least documentCount rows in the same order as
                    ' documentData, because row i is matched with distances(i+1).
                    Dim labelData As DataTable = AppState.QueryTable(AppState.ProbePath)
                    writer.WriteLine(StringTable2.GetString(857841904))
                    writer.WriteLine(StringTable2.GetString(858479573))
                    writer.WriteLine(StringTable2.GetString(858476168))
                    writer.WriteLine(StringTable2.GetString(857841842))
                    writer.WriteLine(StringTable2.GetString(858477703))
                    ' labelData column 1 is the document label and column 2 its group; distances
                    ' is read from index 1.
                    For i As Integer = 0 To documentCount - 1
                        ' Each line holds the running number, the trimmed label, the group number
                        ' read with Val and the distance in the shared format.
                        writer.WriteLine(StringTable2.GetString(858714508) & Str(i + 1) & StringTable2.GetString(858591708) & Trim(CStr(labelData.Rows(i)(1))) & StringTable2.GetString(858591661) & Str(Val(Trim(CStr(labelData.Rows(i)(2))))) & StringTable2.GetString(858591633) & Format(distances(i + 1), StringTable2.GetString(858393088)) & StringTable2.GetString(858474363))
                        writer.WriteLine(StringTable2.GetString(858477703))
                        Dim distanceRow As DataRow = distanceTable.NewRow()
                        distanceRow(StringTable2.GetString(858444171)) = Trim(CStr(labelData.Rows(i)(1)))
                        ' The stored distance is the raw Single value, not the formatted text used
                        ' in the report line.
                        distanceRow(StringTable2.GetString(857841716)) = distances(i + 1)
                        distanceTable.Rows.Add(distanceRow)
                    Next
                    ' The export happens inside the writer block, after every distance row has
                    ' been added.
                    AppState.ExportTableToFile(distanceTable, StringTable2.GetString(858281041))

                    writer.WriteLine(StringTable2.GetString(858483003))
                    writer.WriteLine(StringTable2.GetString(858472593))
                    writer.WriteLine(StringTable2.GetString(858476168))
                    writer.WriteLine(StringTable2.GetString(858472593))
                    writer.WriteLine(StringTable2.GetString(858473312))
                    FileClose(3)
                End Using
            End If

            ' The view mode is restored to 0 right after the table is shown.
            If AppState.ExternalGroups Then
                AppState.ProbePath = StringTable2.GetString(857842520)
                ' The external-groups table is read and shown whenever the flag is set; in the
                ' non-empty branch this comes after the report is written.
                Dim viewData As DataTable = AppState.QueryTable(AppState.ProbePath)
                AppState.ViewMode = 812
                AppState.ShowTable(viewData)
                AppState.ViewMode = 0
            End If

            ' Loaded centroids stay flagged for later calls unless source matches this value.
            If source = StringTable2.GetString(858284931) Then
                AppState.CentroidsLoaded = False
            End If
            ' The cursor is restored here for the non-empty path, whether or not the report and
            ' view steps ran.
            Cursor.Current = Cursors.Default
        End If
    End Sub

End Module
