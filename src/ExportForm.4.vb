' Builds an HTML chart page from the program's working database tables, asks the user where to
' save it, then writes and opens it. ExportReport runs in a fixed order. It checks that a source
' table has rows and prepares working tables according to AppState.SourceKind. It names the file
' by AppState.ChartType, and only after the save dialog is accepted does it compute links, node
' lists or a clustering tree. That data goes between script header and footer blocks taken from
' ImageResources. Shared state lives in AppState fields such as CsvBuffer, ReadMode, IsBusy and
' elr, and in the form fields _currentIndex and _chartKind. The working tables are dropped after
' the write attempt.
Imports System.IO
Imports System.Threading
Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class ExportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The result is the written file plus side effects on AppState and the database. The method
    ''' ends without a file in several cases: the user declines to go on, the count after
    ''' thresholding is below two, a clustering run leaves ReadMode at 77, Case 2 has fewer than 20
    ''' cases, hierarchical_clustering raises its error, or the save dialog is cancelled. When the
    ''' dialog is cancelled, the SourceKind 0 preparation has already run and its tables are not
    ''' dropped.
    ''' </summary>
    Private Sub ExportReport()
        Dim rowCount As Integer
        Dim edgeCount As Integer
        Dim fromIndices() As Integer
        Dim values() As Double
        Dim nodeCount As Integer
        Dim itemCount As Integer
        Dim frequencies() As Integer
        Dim weights() As Double
        Dim labels() As String
        Dim names() As String
        Dim labelCount As Integer
        Dim toIndices() As Integer
        Dim nodeTable As DataTable
        Dim edgeTable As DataTable
        Dim hasTable As Short
        Dim cosineMatrix(,) As Single
        Dim distances() As Double
        Dim cooccurrences(,) As Long
        Dim wordFrequencies() As Integer
        Dim footer As String
        Dim header As String
        Dim distances2() As Double
        Dim cooccurrences2(,) As Long
        Dim frequencies2() As Integer
        Dim extension As String
        Dim skipPreparation As Boolean
        Dim columnCount As Long = 0
        Dim dataMatrix(,) As Double
        Dim proximity(,) As Double
        Dim threshold As Single
        Dim linkIndex As Long = 0
        Dim maxLinks As Long = 0
        Dim itemTotal As Long = 0
        Dim itemTotalCopy As Long = 0
        Dim proximityCount As Integer
        Dim edgeRows As Integer
        Dim defaultFileName As String
        Dim caseCount As Integer
        Dim html As String
        Dim saveDialog As SaveFileDialog
        Dim sql As String
        Dim wordSql As String
        Dim wordTable As DataTable
        Dim saveName As String
        Dim linkTable As DataTable
        Dim pairTable As DataTable
        Dim matrixTable As DataTable
        Dim column As Integer
        Dim newRow As DataRow
        Dim lastIndex As Integer
        Dim percent As Integer
        Dim position As Integer
        Dim level As Integer
        Dim valueTable As DataTable
        Dim labelTable As DataTable
        Dim idText As String
        Dim freqTable As DataTable
        Dim sourceData As DataTable
        Dim labelRow As DataRow
        Dim targetIndex As Long
        Dim settingText As String
        Dim itemTable As DataTable
        Dim similarity(,) As Double
        Dim distanceVector() As Double
        Dim clusterMode As Integer
        Dim pairMatrix(,) As Integer
        Dim script As String
        Dim pairCount As Single
        Dim rowStart As Single
        Dim pairPosition As Single
        Dim edgeIndex As Integer
        Dim dataFolder As String
        Dim countTable As DataTable
        Dim pairSource As DataTable
        Dim innerIndex As Integer
        Dim nodeNames() As String
        Dim exportFlag As Boolean
        Dim cutValue As Double
        Dim rangeTable As DataTable
        Dim sourceMatrix(,) As Double
        Dim nameTable As DataTable
        Dim labelSource As DataTable
        Dim linkSource As DataTable
        Dim caseTable As DataTable
        Dim linkTotal As Integer
        Dim normalized(,) As Double
        Dim positiveCount As Integer
        Dim weightTable As DataTable
        Dim weightCount As Integer
        Dim maxIndex As Integer
        Dim nodeTotal As Integer
        Dim precision As Integer
        Dim proximityRecords() As multidendrograms.proximity_record
        Dim distanceOption As Integer
        Dim linkageOption As Integer
        Dim tolerance As Double
        Dim treeNodes() As multidendrograms.dendrogram_node_record
        Dim nodeLabels() As String
        Dim nodeSizes() As Integer
        Dim tree As DendrogramTree
        Dim clusteringError As hierarchical_clustering_error
        Dim treeFile As String
        Dim outputPath As String
        ' tableName is a scratch name reused by every TableExists and DropTable call below. It
        ' starts as the source table whose presence and row count decide whether the export goes
        ' ahead.
        Dim tableName As String = StringTable2.awk(858405609)
        ' Calls a one-argument member of Microsoft.VisualBasic.Strings through late binding, with
        ' the member name taken from StringTable2, and returns the result as Object. Many label
        ' and node values pass through it before they are written into labels or the page.
        Dim stringFunction As Func(Of Object, Object) = Function(value As Object) NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.awk(858401983), New Object() {value}, Nothing, Nothing, Nothing)

        ' hasTable defaults to zero and becomes 1 only when the table exists. When the table is
        ' missing, rowCount keeps its default of zero, so both failures reach the same question
        ' below.
        If AppState.TableExists(tableName) Then
            hasTable = 1
        End If
        If hasTable = 1 Then
            sql = StringTable2.awk(858750068)
            ' CountRows receives AppState.ProbeLength, which is set to zero first, and the count
            ' is read back from that field after the call. The same reset-and-read pattern is used
            ' wherever ProbeLength or ScalarResult carries a count.
            AppState.ProbeLength = 0
            AppState.CountRows(sql, AppState.ProbeLength)
            rowCount = CInt(AppState.ProbeLength)
        End If
        html = Nothing
        ' Or evaluates both sides. Answering Yes carries on even with zero rows. Answering No
        ' drops the source table, sets LastAction to 3 and closes the form. The MsgBox answer is
        ' stored as a Short in the form field _chartKind.
        If rowCount < 1 Or hasTable = 0 Then
            _chartKind = CShort(MsgBox(AppState.Messages(629) & StringTable2.awk(858402043) & AppState.Messages(1201), MsgBoxStyle.YesNo Or MsgBoxStyle.Question))
            If _chartKind = MsgBoxResult.No Then
                tableName = StringTable2.awk(858405609)
                AppState.DropTable(tableName)
                AppState.LastAction = 3
                Close()
                Exit Sub
            End If
        End If
        skipPreparation = False
        ' MainForm10's mode 5 with chart 1 or 2 skips the SourceKind-based preparation. Chart 1 then
        ' gets its nodes and edges from the block after that preparation. Both sides of And are
        ' always evaluated.
        If AppState.emn = 5 And (AppState.ChartType = 1 Or AppState.ChartType = 2) Then
            skipPreparation = True
        End If
        If Not skipPreparation Then
            ' SourceKind 0 rebuilds a chain of working tables with fixed SQL before the save
            ' dialog opens. Each table is dropped before its create statement, so the export can
            ' run again over tables left from a previous call.
            If AppState.SourceKind = 0 Then
                Cursor.Current = Cursors.WaitCursor
                tableName = StringTable2.awk(858454272)
                AppState.DropTable(tableName)
                tableName = StringTable2.awk(858449131)
                AppState.DropTable(tableName)
                sql = StringTable2.awk(858749982)
                AppState.ExecuteSql(sql)
                sql = StringTable2.awk(858750085)
                AppState.ExecuteSql(sql)
                ' UnitLevel splits the build. A level of 3 or more runs one statement. Any lower
                ' level drops another working table, runs three statements, and then fills names
                ' and the link table below.
                If AppState.UnitLevel >= 3 Then
                    sql = StringTable2.awk(858750834)
                    AppState.ExecuteSql(sql)
                Else
                    tableName = StringTable2.awk(858750934)
                    AppState.DropTable(tableName)
                    sql = StringTable2.awk(858750880)
                    AppState.ExecuteSql(sql)
                    sql = StringTable2.awk(858750532)
                    AppState.ExecuteSql(sql)
                    sql = StringTable2.awk(858750525)
                    AppState.ExecuteSql(sql)
                End If
                If AppState.UnitLevel < 3 Then
                    itemCount = rowCount
                    ' names is used from index 1 up, with slot 0 left empty, and ReDim to rowCount
                    ' gives room for rowCount entries. itemCount is then replaced by the row count
                    ' the word query actually returns.
                    ReDim names(itemCount)
                    wordSql = StringTable2.awk(858750643)
                    wordTable = AppState.QueryTable(wordSql)
                    itemCount = wordTable.Rows.Count
                    For _currentIndex = 0 To itemCount - 1
                        names(_currentIndex + 1) = CStr(stringFunction(wordTable.Rows(_currentIndex)(0)))
                    Next
                    tableName = StringTable2.awk(858434236)
                    AppState.DropTable(tableName)
                    sql = StringTable2.awk(858747203)
                    AppState.ExecuteSql(sql)
                    ' When elr(17) is 12 the links come straight from a query; for any other
                    ' value they are derived from the matrix below.
                    If AppState.elr(17) = 12 Then
                        sql = StringTable2.awk(858747154)
                        linkTable = AppState.QueryTable(sql)
                        saveName = StringTable2.awk(858434236)
                        AppState.SaveTable(linkTable, saveName)
                    Else
                        sql = StringTable2.awk(858448342)
                        matrixTable = AppState.QueryTable(sql)
                        ' The matrix query's first column is skipped, and column c stands for item
                        ' c while row r (0-based) stands for item r+1. A cell therefore becomes a
                        ' pair row from r+1 to c carrying the cell value.
                        pairTable = New DataTable()
                        pairTable.Columns.Add(StringTable2.awk(858747108))
                        pairTable.Columns.Add(StringTable2.awk(858747120))
                        pairTable.Columns.Add(StringTable2.awk(858747074))
                        For _currentIndex = 0 To matrixTable.Rows.Count - 1
                            For column = 1 To matrixTable.Columns.Count - 1
                                ' This skips the diagonal, where the column equals the row's
                                ' 1-based item number. Null cells and cells not above zero are
                                ' skipped too. For example, row 0 with values 5, 0, 2 in columns 1
                                ' to 3 yields only the pair 1 to 3 with weight 2.
                                If Not (column = _currentIndex + 1) Then
                                    If Not IsDBNull(matrixTable.Rows(_currentIndex)(column)) Then
                                        ' The cell is an Object, so this comparison is late-bound
                                        ' and relies on the value converting to a number.
                                        If matrixTable.Rows(_currentIndex)(column) > 0 Then
                                            newRow = pairTable.NewRow()
                                            newRow(StringTable2.awk(858747108)) = _currentIndex + 1
                                            newRow(StringTable2.awk(858747120)) = column
                                            newRow(StringTable2.awk(858747074)) = matrixTable.Rows(_currentIndex)(column)
                                            pairTable.Rows.Add(newRow)
                                        End If
                                    End If
                                End If
                            Next column
                        Next
                        saveName = StringTable2.awk(858434236)
                        AppState.SaveTable(pairTable, saveName)
                    End If
                End If
                If AppState.SourceKind = 0 Then
                    sql = StringTable2.awk(858747087)
                    valueTable = AppState.QueryTable(sql)
                    lastIndex = valueTable.Rows.Count - 1
                    ' values holds lastIndex+1 entries in the order the query returns them, and
                    ' the threshold is picked by position in that order.
                    ReDim values(lastIndex)
                    For _currentIndex = 0 To lastIndex
                        values(_currentIndex) = CDbl(valueTable.Rows(_currentIndex)(0))
                    Next
                    ' The slider is read in reverse and mapped to a percentage capped at 80. With
                    ' Value 4, level is 6 and percent is 60, so for lastIndex 99 position is
                    ' Int(59.4) = 59 and threshold is values(59). With Value 1, level is 9, which
                    ' is above 7, so percent becomes 80 rather than 90.
                    level = 10 - GetVolumeTrackBar().Value
                    percent = level * 10
                    If level > 7 Then
                        percent = 80
                    End If
                    position = CInt(Int(percent * lastIndex / 100))
                    threshold = CSng(values(position))
                    tableName = StringTable2.awk(858449141)
                    AppState.DropTable(tableName)
                    sql = StringTable2.awk(858747660)
                    AppState.ExecuteSql(sql)
                    sql = StringTable2.awk(858747635)
                    ' The count after the threshold table is built comes back through
                    ' AppState.ScalarResult, which is reset to zero before QueryScalar.
                    AppState.ScalarResult = 0
                    AppState.QueryScalar(sql, AppState.ScalarResult)
                    rowCount = CInt(AppState.ScalarResult)
                    ' A chart needs at least two rows here. Otherwise the form is closed through
                    ' its own close handler and the cursor is reset before leaving, and no file is
                    ' written.
                    If rowCount < 2 Then
                        MsgBox(AppState.Messages(738) & StringTable2.awk(858402043) & AppState.Messages(686), MsgBoxStyle.Critical, StringTable2.awk(858396743))
                        CloseButton_Click(GetCloseButton(), New EventArgs())
                        Cursor.Current = Cursors.Default
                        Exit Sub
                    End If
                    sql = StringTable2.awk(858747610)
                    AppState.ExecuteSql(sql)
                    sql = StringTable2.awk(858747531)
                    AppState.ExecuteSql(sql)
                    sql = StringTable2.awk(858748217)
                    AppState.ExecuteSql(sql)
                    tableName = StringTable2.awk(858748342)
                    AppState.DropTable(tableName)
                    sql = StringTable2.awk(858748288)
                    AppState.ExecuteSql(sql)
                    sql = StringTable2.awk(858747952)
                    AppState.ExecuteSql(sql)
                    sql = StringTable2.awk(858748137)
                    AppState.ExecuteSql(sql)
                    tableName = StringTable2.awk(858748342)
                    AppState.DropTable(tableName)
                    sql = StringTable2.awk(858759851)
                    nodeTable = AppState.QueryTable(sql)
                    nodeCount = nodeTable.Rows.Count
                    ' Str formats the threshold with a period as the decimal separator whatever
                    ' the culture, and adds a leading space for non-negative values. The number
                    ' therefore joins the SQL text in a form the database can parse.
                    sql = StringTable2.awk(858748689) & Str(threshold) & StringTable2.awk(858748453)
                    edgeTable = AppState.QueryTable(sql)
                    edgeCount = edgeTable.Rows.Count
                End If
            End If
        End If
        ' Only chart types 1 to 5 set ReportPrefix. Any other value leaves the prefix from an
        ' earlier export, which then names the default file.
        Select Case AppState.ChartType
            Case 1
                AppState.ReportPrefix = StringTable2.awk(858760676)
            Case 2
                AppState.ReportPrefix = StringTable2.awk(858760699)
            Case 3
                AppState.ReportPrefix = StringTable2.awk(858760657)
            Case 4
                AppState.ReportPrefix = StringTable2.awk(858760614)
            Case 5
                AppState.ReportPrefix = StringTable2.awk(858760625)
        End Select
        extension = StringTable2.awk(858471576)
        defaultFileName = AppState.ReportPrefix & extension
        Cursor.Current = Cursors.WaitCursor
        saveDialog = New SaveFileDialog()
        saveDialog.FileName = defaultFileName
        saveDialog.Filter = StringTable2.awk(858387288) & extension
        saveDialog.Title = StringTable2.awk(858503179)
        saveDialog.InitialDirectory = AppState.DefaultExportFolder
        ' Cancelling the dialog, or returning an empty name, only restores the cursor. The table
        ' drops at the end of the method sit in the Else branch, so they run only once a path has
        ' been chosen.
        If Not (saveDialog.ShowDialog() = DialogResult.OK) Or saveDialog.FileName = String.Empty Then
            Cursor.Current = Cursors.Default
        Else
            Cursor.Current = Cursors.WaitCursor
            ' These counters start at zero for every export. Later branches add to them rather
            ' than resetting them, so they count only links found in this run.
            caseCount = 0
            proximityCount = 0
            edgeRows = 0
            ' Links for SourceKind 1 and higher are computed here, after the dialog. SourceKind 1
            ' works from Euclidean distances between rows of data; any other kind works from
            ' cosine similarity over pair counts.
            If AppState.SourceKind > 0 And Not skipPreparation Then
                tableName = StringTable2.awk(858431883)
                AppState.DropTable(tableName)
                If AppState.SourceKind = 1 Then
                    sql = StringTable2.awk(858748650)
                    AppState.ExecuteSql(sql)
                    labelTable = New DataTable()
                    labelTable.Columns.Add(StringTable2.awk(858417556))
                    ' Str puts a leading space before a non-negative number, and Trim removes it
                    ' so the id joins the SQL text directly.
                    idText = Trim(Str(AppState.CurrentId))
                    sql = StringTable2.awk(858760586) & idText & StringTable2.awk(858280677)
                    freqTable = AppState.QueryTable(sql)
                    ' frequencies is 1-based, so it gets one slot more than the row count. Its
                    ' entries come from the query's second column, while the labels saved to the
                    ' label table pass through stringFunction.
                    ReDim frequencies(freqTable.Rows.Count)
                    For _currentIndex = 0 To freqTable.Rows.Count - 1
                        frequencies(_currentIndex + 1) = CInt(freqTable.Rows(_currentIndex)(1))
                        labelRow = labelTable.NewRow()
                        labelRow(StringTable2.awk(858417556)) = stringFunction(freqTable.Rows(_currentIndex)(0))
                        labelTable.Rows.Add(labelRow)
                    Next
                    saveName = StringTable2.awk(858431883)
                    AppState.SaveTable(labelTable, saveName)
                    sql = StringTable2.awk(858760447)
                    sourceData = AppState.QueryTable(sql)
                    itemTotal = sourceData.Rows.Count
                    ' The first column of sourceData is the label and the second is skipped. Data
                    ' column c (from 2) lands in dataMatrix column c-1, so columnCount data
                    ' columns fill columns 1 to columnCount of a 1-based matrix.
                    columnCount = sourceData.Columns.Count - 2
                    ReDim dataMatrix(CInt(itemTotal), CInt(columnCount))
                    ReDim proximity(CInt(itemTotal), CInt(itemTotal))
                    ReDim labels(CInt(itemTotal))
                    For _currentIndex = 0 To sourceData.Rows.Count - 1
                        labels(_currentIndex + 1) = CStr(sourceData.Rows(_currentIndex)(0))
                        labelCount = labelCount + 1
                        For column = 2 To sourceData.Columns.Count - 1
                            dataMatrix(_currentIndex + 1, column - 1) = CDbl(sourceData.Rows(_currentIndex)(column))
                        Next column
                    Next
                    ' proximity was sized (itemTotal, itemTotal) and zeroed just before this call,
                    ' and the loops below read distances from it using 1-based indices.
                    ReportBuilder.EuclideanDistanceMatrix(itemTotal, columnCount, dataMatrix, proximity)
                    itemTotalCopy = itemTotal
                    caseCount = CInt(itemTotal)
                    ' Up to itemTotal squared links fit in the arrays. linkIndex is still zero
                    ' from its declaration, so links are stored from index 0, and after the loop
                    ' it equals the number of links found.
                    maxLinks = itemTotal * itemTotal
                    ReDim fromIndices(CInt(maxLinks))
                    ReDim toIndices(CInt(maxLinks))
                    ReDim weights(CInt(maxLinks))
                    For _currentIndex = 1 To CInt(itemTotal)
                        For targetIndex = 1 To itemTotal
                            If proximity(_currentIndex, CInt(targetIndex)) > 0 Then
                                fromIndices(CInt(linkIndex)) = _currentIndex
                                toIndices(CInt(linkIndex)) = CInt(targetIndex)
                                ' The distance becomes a weight in (0, 1] that falls as distance
                                ' grows, rounded to four decimals. A distance of 3 gives 1/(1+3) =
                                ' 0.25. Pairs at distance 0, including each item with itself,
                                ' never become links.
                                weights(CInt(linkIndex)) = 1 / (1 + proximity(_currentIndex, CInt(targetIndex)))
                                weights(CInt(linkIndex)) = Math.Round(weights(CInt(linkIndex)), 4)
                                proximityCount = proximityCount + 1
                                linkIndex = linkIndex + 1
                            End If
                        Next targetIndex
                    Next
                    ' values now refers to the same array as weights, so the Case 1 page writes
                    ' these weights as its edge values, and edgeRows bounds how many are written.
                    values = weights
                    edgeRows = CInt(linkIndex)
                Else
                    sql = StringTable2.awk(858748650)
                    AppState.ExecuteSql(sql)
                    labelTable = New DataTable()
                    labelTable.Columns.Add(StringTable2.awk(858417556))
                    idText = Trim(Str(AppState.CurrentId))
                    ' AnalysisMode 5 uses one fixed query. Otherwise the query is assembled around
                    ' the current id, and AppState._isLocked picks which middle part joins the
                    ' three id copies.
                    If AppState.AnalysisMode = 5 Then
                        settingText = Trim(AppState.ekz(19))
                        sql = StringTable2.awk(858761017)
                    Else
                        If Not AppState._isLocked Then
                            sql = StringTable2.awk(858748605) & Trim(idText) & StringTable2.awk(858753402) & Trim(idText) & StringTable2.awk(858753518) & Trim(idText) & StringTable2.awk(858418169)
                        Else
                            sql = StringTable2.awk(858748605) & Trim(idText) & StringTable2.awk(858753495) & Trim(idText) & StringTable2.awk(858753518) & Trim(idText) & StringTable2.awk(858418169)
                        End If
                    End If
                    freqTable = AppState.QueryTable(sql)
                    ' frequencies is sized from the label query, but it is filled below from
                    ' itemTable's third column at index i+1. Its length therefore has to cover
                    ' itemTable's row count.
                    ReDim frequencies(freqTable.Rows.Count)
                    For _currentIndex = 0 To freqTable.Rows.Count - 1
                        labelRow = labelTable.NewRow()
                        labelRow(StringTable2.awk(858417556)) = freqTable.Rows(_currentIndex)(0)
                        labelTable.Rows.Add(labelRow)
                    Next
                    saveName = StringTable2.awk(858431883)
                    AppState.SaveTable(labelTable, saveName)
                    If AppState.AnalysisMode = 5 Then
                        sql = StringTable2.awk(858761153)
                    Else
                        sql = StringTable2.awk(858753105) & Trim(idText) & StringTable2.awk(858753262)
                    End If
                    itemTable = AppState.QueryTable(sql)
                    itemTotal = itemTable.Rows.Count
                    ReDim labels(CInt(itemTotal))
                    For _currentIndex = 0 To itemTable.Rows.Count - 1
                        labels(_currentIndex + 1) = CStr(itemTable.Rows(_currentIndex)(0))
                        frequencies(_currentIndex + 1) = CInt(itemTable.Rows(_currentIndex)(2))
                        labelCount = labelCount + 1
                    Next
                    tableName = StringTable2.awk(858493521)
                    ' ReportBuilder.BuildPairCounts runs only when that table is missing, so pair
                    ' counts left by an earlier run are reused as they are.
                    If Not AppState.TableExists(tableName) Then
                        ReportBuilder.BuildPairCounts()
                    End If
                    ' proximity is sized and zeroed here, then handed to ComputeCosineSimilarity
                    ' together with cosineMatrix. What the loops below read from proximity is
                    ' whatever that call leaves in it.
                    ReDim proximity(CInt(itemTotal), CInt(itemTotal))
                    ReportBuilder.ComputeCosineSimilarity(proximity, cosineMatrix)
                    caseCount = CInt(itemTotal)
                    proximityCount = 0
                    If AppState.ChartType = 2 Then
                        ReDim similarity(caseCount, caseCount)
                        ' The lower triangle is copied one row up, so similarity(r, c) holds
                        ' proximity(r+1, c) for c up to r. This lets the next loop read it with a
                        ' row index that stops at caseCount-1.
                        For _currentIndex = 2 To caseCount
                            For column = 1 To _currentIndex - 1
                                If _currentIndex = column Then
                                    similarity(_currentIndex - 1, column) = 0
                                Else
                                    similarity(_currentIndex - 1, column) = proximity(_currentIndex, column)
                                End If
                            Next column
                        Next
                        ' The pairs form a 1-based condensed vector of caseCount*(caseCount-1)/2
                        ' distances, with slot 0 unused, in column order. For 4 cases, positions 1
                        ' to 6 hold the pairs (2,1), (3,1), (4,1), (3,2), (4,2), (4,3). Each
                        ' distance is 1 minus the cosine similarity, so 0.8 becomes 0.2.
                        pairCount = CSng(caseCount * (caseCount - 1) / 2)
                        rowStart = 0
                        pairPosition = 1
                        ReDim distanceVector(CInt(pairCount))
                        For column = 1 To caseCount - 1
                            rowStart += 1
                            For _currentIndex = CInt(rowStart) To caseCount - 1
                                distanceVector(CInt(pairPosition)) = 1 - similarity(_currentIndex, column)
                                pairPosition += 1
                                If _currentIndex = caseCount Then Exit For
                            Next
                            If column = caseCount Then Exit For
                        Next column
                        ' RunClustering is called with clusterMode 11 while elr(15) is 2 and
                        ' IsBusy is True. Both are set back below once the call returns without
                        ' ReadMode 77. A ReadMode of 77 ends the export with a message and no
                        ' file.
                        clusterMode = 11
                        AppState.elr(15) = 2
                        AppState.IsBusy = True
                        Clusterer.RunClustering(caseCount, caseCount, clusterMode, distanceVector)
                        If AppState.ReadMode = 77 Then
                            MsgBox(StringTable2.awk(858760719), MsgBoxStyle.OkOnly)
                            AppState.ReadMode = 0
                            Exit Sub
                        End If
                        ' pairMatrix gets counts from rows whose second column is above zero,
                        ' indexed by the first two columns as 1-based item numbers and valued by
                        ' the third.
                        ReDim pairMatrix(CInt(itemTotal), CInt(itemTotal))
                        sql = StringTable2.awk(858760945)
                        pairSource = AppState.QueryTable(sql)
                        For _currentIndex = 0 To pairSource.Rows.Count - 1
                            If pairSource.Rows(_currentIndex)(1) > 0 Then
                                pairMatrix(CInt(pairSource.Rows(_currentIndex)(0)), CInt(pairSource.Rows(_currentIndex)(1))) = CInt(pairSource.Rows(_currentIndex)(2))
                            End If
                        Next
                        ' Every cell moves one row and one column toward the origin, in place.
                        ' Ascending order reads each cell before a later step overwrites it. Row
                        ' and column caseCount keep their old values.
                        For _currentIndex = 1 To caseCount
                            For innerIndex = 1 To caseCount
                                pairMatrix(_currentIndex - 1, innerIndex - 1) = pairMatrix(_currentIndex, innerIndex)
                            Next innerIndex
                        Next
                        AppState.elr(15) = 0
                        AppState.IsBusy = False
                        ' names becomes 0-based here, so names(k) is the label of node k in the
                        ' node list written below.
                        ReDim names(labelCount)
                        For _currentIndex = 0 To labelCount - 1
                            names(_currentIndex) = labels(_currentIndex + 1)
                        Next
                        ' Every page variant starts with the same opening blocks, which point at a
                        ' folder under the common application data path where the page's script
                        ' resources are looked for.
                        dataFolder = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable2.awk(858498995)
                        html = StringTable2.awk(858498957)
                        html &= StringTable2.awk(858498663)
                        html = html & StringTable2.awk(858498630) & dataFolder & StringTable2.awk(858498648)
                        html &= StringTable2.awk(858498606)
                        html &= StringTable2.awk(858760839)
                        html &= StringTable2.awk(858503496)
                        script = ImageResources.NetworkScriptHeader()
                        html = html & StringTable2.awk(858391109) & script & StringTable2.awk(858391109)
                        html &= StringTable2.awk(858765673)
                        html &= StringTable2.awk(858503454)
                        sql = StringTable2.awk(858765635)
                        countTable = AppState.QueryTable(sql)
                        ' All entries but the last end with one separator and the last ends with
                        ' another. After the For loop, _currentIndex equals the row count minus 1,
                        ' so the line after it writes the final row. With 5 rows, the loop covers
                        ' 0 to 3 and leaves 4.
                        For _currentIndex = 0 To countTable.Rows.Count - 2
                            html = html & StringTable2.awk(858765578) & UCase(names(_currentIndex)) & StringTable2.awk(858765598) & Trim(Str(countTable.Rows(_currentIndex)(1))) & StringTable2.awk(858503288)
                        Next
                        html = html & StringTable2.awk(858765578) & UCase(names(_currentIndex)) & StringTable2.awk(858765598) & Trim(Str(countTable.Rows(_currentIndex)(1))) & StringTable2.awk(858472033)
                        html &= StringTable2.awk(858503591)
                        html &= StringTable2.awk(858503602)
                        edgeIndex = 0
                        ' Only the lower triangle is scanned, so each unordered pair is written at
                        ' most once, as a link between 0-based node numbers with its count. Every
                        ' link line ends with the same separator.
                        For _currentIndex = 1 To countTable.Rows.Count - 1
                            For innerIndex = 0 To _currentIndex - 1
                                If pairMatrix(_currentIndex, innerIndex) > 0 And Not (_currentIndex = innerIndex) Then
                                    html = html & StringTable2.awk(858503558) & Trim(Str(_currentIndex)) & StringTable2.awk(858503579) & Trim(Str(innerIndex)) & StringTable2.awk(858503272) & Trim(CStr(pairMatrix(_currentIndex, innerIndex))) & StringTable2.awk(858503288)
                                End If
                            Next innerIndex
                        Next
                        html &= StringTable2.awk(858503239)
                        script = ImageResources.NetworkScriptFooter()
                        html = html & StringTable2.awk(858391109) & script
                        ' The table dropped here is dropped again at the end of Case 2 and Case
                        ' Else, so none of these page builds leaves it behind.
                        tableName = StringTable2.awk(858434639)
                        AppState.DropTable(tableName)
                    Else
                        ' For chart types other than 2, the node list comes from a query, and the
                        ' links are rebuilt from proximity into the saved link table. Self pairs
                        ' and pairs not above zero are left out.
                        sql = StringTable2.awk(858753870)
                        nodeTable = AppState.QueryTable(sql)
                        ' itemTotal here is the row count of nodeTable, and the link loops below
                        ' run from 1 to itemTotal against proximity.
                        itemTotal = nodeTable.Rows.Count
                        ReDim nodeNames(CInt(itemTotal))
                        For _currentIndex = 0 To CInt(itemTotal) - 1
                            nodeNames(_currentIndex) = CStr(nodeTable.Rows(_currentIndex)(0))
                        Next
                        tableName = StringTable2.awk(858434236)
                        AppState.DropTable(tableName)
                        sql = StringTable2.awk(858747203)
                        AppState.ExecuteSql(sql)
                        linkTable = New DataTable()
                        linkTable.Columns.Add(StringTable2.awk(858747108))
                        linkTable.Columns.Add(StringTable2.awk(858747120))
                        linkTable.Columns.Add(StringTable2.awk(858747074))
                        For _currentIndex = 1 To CInt(itemTotal)
                            For targetIndex = 1 To itemTotal
                                If Not (_currentIndex = targetIndex) And proximity(_currentIndex, CInt(targetIndex)) > 0 Then
                                    newRow = linkTable.NewRow()
                                    newRow(StringTable2.awk(858747108)) = _currentIndex
                                    newRow(StringTable2.awk(858747120)) = targetIndex
                                    newRow(StringTable2.awk(858747074)) = proximity(_currentIndex, CInt(targetIndex))
                                    linkTable.Rows.Add(newRow)
                                End If
                            Next targetIndex
                        Next
                        saveName = StringTable2.awk(858434236)
                        AppState.SaveTable(linkTable, saveName)
                        ' Chart type 1 thresholds by the same slider rule as above, but the
                        ' position uses the row count instead of the last index. With 50 weights
                        ' and percent 80, position is 40, and values was sized so that even index
                        ' 50 exists.
                        If AppState.ChartType = 1 Then
                            sql = StringTable2.awk(858753803)
                            weightTable = AppState.QueryTable(sql)
                            weightCount = weightTable.Rows.Count
                            ReDim values(weightTable.Rows.Count)
                            For _currentIndex = 0 To weightTable.Rows.Count - 1
                                values(_currentIndex) = CDbl(weightTable.Rows(_currentIndex)(2))
                            Next
                            level = 10 - GetVolumeTrackBar().Value
                            percent = level * 10
                            If level > 7 Then
                                percent = 80
                            End If
                            position = CInt(Int(percent * weightCount / 100))
                            threshold = CSng(values(position))
                            sql = StringTable2.awk(858754009) & Str(threshold) & StringTable2.awk(858753736)
                        Else
                            sql = StringTable2.awk(858765807)
                        End If
                        ' The edge query's columns 1, 3 and 4 supply the from node, the to node
                        ' and the weight. nodeCount and edgeCount are the sizes the Case 1 page
                        ' loops over.
                        edgeTable = AppState.QueryTable(sql)
                        ReDim values(edgeTable.Rows.Count)
                        ReDim fromIndices(edgeTable.Rows.Count)
                        ReDim toIndices(edgeTable.Rows.Count)
                        For _currentIndex = 0 To edgeTable.Rows.Count - 1
                            fromIndices(_currentIndex) = CInt(edgeTable.Rows(_currentIndex)(1))
                            toIndices(_currentIndex) = CInt(edgeTable.Rows(_currentIndex)(3))
                            values(_currentIndex) = CDbl(edgeTable.Rows(_currentIndex)(4))
                        Next
                        edgeRows = edgeTable.Rows.Count
                        nodeCount = nodeTable.Rows.Count
                        edgeCount = edgeRows
                    End If
                    ' Chart types 3 to 5 need proximity records for clustering. The link arrays
                    ' are rebuilt from every positive cell, including the diagonal, with the raw
                    ' proximity as the weight rounded to four decimals.
                    If AppState.ChartType > 2 Then
                        linkIndex = 0
                        maxLinks = itemTotal * itemTotal
                        ReDim fromIndices(CInt(maxLinks))
                        ReDim toIndices(CInt(maxLinks))
                        ReDim weights(CInt(maxLinks))
                        For _currentIndex = 1 To CInt(itemTotal)
                            For targetIndex = 1 To itemTotal
                                If proximity(_currentIndex, CInt(targetIndex)) > 0 Then
                                    fromIndices(CInt(linkIndex)) = _currentIndex
                                    toIndices(CInt(linkIndex)) = CInt(targetIndex)
                                    weights(CInt(linkIndex)) = proximity(_currentIndex, CInt(targetIndex))
                                    weights(CInt(linkIndex)) = Math.Round(weights(CInt(linkIndex)), 4)
                                    proximityCount = proximityCount + 1
                                    linkIndex = linkIndex + 1
                                End If
                            Next targetIndex
                        Next
                    End If
                End If
            End If
            ' This is the block the earlier comment points to for mode 5 with chart 1.
            ' ReportBuilder.ExportSimilarities is called with True before the node, range and edge
            ' queries run.
            If AppState.ChartType = 1 And AppState.emn = 5 Then
                exportFlag = True
                ReportBuilder.ExportSimilarities(exportFlag)
                sql = StringTable2.awk(858765539)
                nodeTable = AppState.QueryTable(sql)
                nodeCount = nodeTable.Rows.Count
                sql = StringTable2.awk(858766117)
                rangeTable = AppState.QueryTable(sql)
                ' Division binds tighter than addition, so the cut is the first value plus half
                ' the second, not their midpoint. Values of 0.2 and 0.8 give 0.2 + 0.4 = 0.6. Both
                ' operands are Objects, so the arithmetic is late-bound.
                cutValue = CDbl(rangeTable.Rows(0)(0) + rangeTable.Rows(0)(1) / 2)
                sql = StringTable2.awk(858766328) & Str(cutValue) & StringTable2.awk(858766052)
                edgeTable = AppState.QueryTable(sql)
                edgeCount = edgeTable.Rows.Count
            End If
            Select Case AppState.ChartType
                Case 1
                    dataFolder = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable2.awk(858498995)
                    html = StringTable2.awk(858498957)
                    html &= StringTable2.awk(858498663)
                    html = html & StringTable2.awk(858498630) & dataFolder & StringTable2.awk(858498648)
                    html &= StringTable2.awk(858498606)
                    html &= StringTable2.awk(858765988)
                    html = html & StringTable2.awk(858498770) & AppState.ReportTitle & StringTable2.awk(858498736)
                    html &= StringTable2.awk(858503496)
                    script = ImageResources.SimilarityScriptHeader()
                    html = html & StringTable2.awk(858391109) & script & StringTable2.awk(858391109)
                    html &= StringTable2.awk(858503428)
                    html &= StringTable2.awk(858503454)
                    ' SourceKind 0 and 8 write nodes straight from nodeTable columns 0 and 2,
                    ' quoted. The last node and last edge are written only when their count is
                    ' above zero, which covers empty results.
                    If AppState.SourceKind = 0 Or AppState.SourceKind = 8 Then
                        For _currentIndex = 0 To nodeCount - 2
                            html = html & StringTable2.awk(858503666) & StringTable2.awk(858437401) & stringFunction(nodeTable.Rows(_currentIndex)(0)) & ControlChars.Quote & StringTable2.awk(858503617) & ControlChars.Quote & stringFunction(nodeTable.Rows(_currentIndex)(2)) & ControlChars.Quote & StringTable2.awk(858503646) & StringTable2.awk(858391109)
                        Next
                        If nodeCount > 0 Then html = html & StringTable2.awk(858503666) & StringTable2.awk(858437401) & stringFunction(nodeTable.Rows(_currentIndex)(0)) & ControlChars.Quote & StringTable2.awk(858503617) & ControlChars.Quote & stringFunction(nodeTable.Rows(_currentIndex)(2)) & ControlChars.Quote & StringTable2.awk(858397945) & StringTable2.awk(858391109)
                        html &= StringTable2.awk(858503591)
                        html &= StringTable2.awk(858503602)
                        ' Edge endpoints in the table are 1-based and are reduced by one to match
                        ' the 0-based node order of the list above.
                        For _currentIndex = 0 To edgeCount - 2
                            html = html & StringTable2.awk(858503558) & Str(stringFunction(edgeTable.Rows(_currentIndex)(1) - 1)) & StringTable2.awk(858503579) & Str(stringFunction(edgeTable.Rows(_currentIndex)(3) - 1)) & StringTable2.awk(858503272) & Str(stringFunction(edgeTable.Rows(_currentIndex)(4))) & StringTable2.awk(858503288)
                        Next
                        If edgeCount > 0 Then html = html & StringTable2.awk(858503558) & Str(stringFunction(edgeTable.Rows(_currentIndex)(1) - 1)) & StringTable2.awk(858503579) & Str(stringFunction(edgeTable.Rows(_currentIndex)(3) - 1)) & StringTable2.awk(858503272) & Str(stringFunction(edgeTable.Rows(_currentIndex)(4))) & StringTable2.awk(858472033)
                        html &= StringTable2.awk(858503239)
                    Else
                        ' Other source kinds write labels and frequencies from the 1-based arrays.
                        ' The loop stops at caseCount-1 and leaves _currentIndex at caseCount for
                        ' the final entry, so there must be at least one case.
                        For _currentIndex = 1 To caseCount - 1
                            html = html & StringTable2.awk(858765578) & UCase(labels(_currentIndex)) & StringTable2.awk(858765959) & Trim(Str(frequencies(_currentIndex))) & StringTable2.awk(858766690)
                        Next
                        html = html & StringTable2.awk(858765578) & UCase(labels(_currentIndex)) & StringTable2.awk(858765959) & Trim(Str(frequencies(_currentIndex))) & StringTable2.awk(858766702)
                        html &= StringTable2.awk(858503591)
                        html &= StringTable2.awk(858503602)
                        ' Edges come from the arrays filled earlier, shifted to 0-based. The final
                        ' edge is written unconditionally at index edgeRows-1.
                        For _currentIndex = 0 To edgeRows - 2
                            html = html & StringTable2.awk(858503558) & Str(UCase(CStr(fromIndices(_currentIndex) - 1))) & StringTable2.awk(858503579) & Str(UCase(CStr(toIndices(_currentIndex) - 1))) & StringTable2.awk(858503272) & Str(UCase(CStr(values(_currentIndex)))) & StringTable2.awk(858503288)
                        Next
                        html = html & StringTable2.awk(858503558) & Str(UCase(CStr(fromIndices(_currentIndex) - 1))) & StringTable2.awk(858503579) & Str(UCase(CStr(toIndices(_currentIndex) - 1))) & StringTable2.awk(858503272) & Str(UCase(CStr(values(_currentIndex)))) & StringTable2.awk(858472033)
                        html &= StringTable2.awk(858503239)
                    End If
                    script = ImageResources.SimilarityScriptFooter()
                    html = html & StringTable2.awk(858391109) & script
                Case 2
                    ' Case 2 builds a page only for SourceKind 0 or 8. For other kinds html keeps
                    ' whatever the link step above already put in it.
                    If AppState.SourceKind = 0 Or AppState.SourceKind = 8 Then
                        If Not (AppState.emn = 5) Then
                            ' Outside mode 5, AnalysisMode 3 first rebuilds a working table and
                            ' counts over it, and every other mode counts with one fixed query.
                            ' Neither path fills names here.
                            If AppState.AnalysisMode = 3 Then
                                tableName = StringTable2.awk(858766709)
                                AppState.DropTable(tableName)
                                sql = StringTable2.awk(858766663)
                                AppState.ExecuteSql(sql)
                                sql = StringTable2.awk(858766450)
                                AppState.ExecuteSql(sql)
                                sql = StringTable2.awk(858766379)
                            Else
                                sql = StringTable2.awk(858762710)
                            End If
                            AppState.ProbeLength = 0
                            AppState.CountRows(sql, AppState.ProbeLength)
                            caseCount = CInt(AppState.ProbeLength)
                        Else
                            sql = StringTable2.awk(858766364)
                            AppState.ProbeLength = 0
                            AppState.CountRows(sql, AppState.ProbeLength)
                            caseCount = CInt(AppState.ProbeLength)
                            ReDim names(caseCount)
                            nameTable = AppState.QueryTable(sql)
                            For _currentIndex = 0 To nameTable.Rows.Count - 1
                                names(_currentIndex + 1) = CStr(nameTable.Rows(_currentIndex)(0))
                            Next
                        End If
                        ' Fewer than 20 cases ends the export with a message, before the file
                        ' write and before the table drops at the end.
                        If caseCount < 20 Then
                            MsgBox(StringTable2.awk(858766547), MsgBoxStyle.OkOnly)
                            Exit Sub
                        End If
                        ReDim sourceMatrix(caseCount, caseCount)
                        itemCount = caseCount
                        ' distances, cooccurrences and wordFrequencies are not assigned anywhere
                        ' else in this method, so what the clustering call and the link loop read
                        ' from them comes out of BuildCooccurrenceMatrix.
                        BuildCooccurrenceMatrix(caseCount, itemCount, sourceMatrix, distances, cooccurrences, names, wordFrequencies)
                        clusterMode = 11
                        AppState.elr(15) = 2
                        AppState.IsBusy = True
                        ' The clustering run here goes through the same steps as the network page
                        ' above. elr(15) is set to 2 and IsBusy to True before the call, and both
                        ' are reset only when ReadMode is not 77.
                        Clusterer.RunClustering(caseCount, caseCount, clusterMode, distances)
                        If AppState.ReadMode = 77 Then
                            MsgBox(StringTable2.awk(858760719), MsgBoxStyle.OkOnly)
                            AppState.ReadMode = 0
                            Exit Sub
                        End If
                        AppState.elr(15) = 0
                        AppState.IsBusy = False
                        tableName = StringTable2.awk(858750934)
                        AppState.DropTable(tableName)
                        ' The cooccurrence block moves toward the origin in place just as
                        ' pairMatrix does above, so names and counts share 0-based node numbers.
                        For _currentIndex = 1 To caseCount
                            ' The names move down with them, as the node list reads names(k) for node k.
                            names(_currentIndex - 1) = names(_currentIndex)
                            For innerIndex = 1 To caseCount
                                cooccurrences(_currentIndex - 1, innerIndex - 1) = cooccurrences(_currentIndex, innerIndex)
                            Next innerIndex
                        Next
                        dataFolder = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable2.awk(858498995)
                        html = StringTable2.awk(858498957)
                        html &= StringTable2.awk(858498663)
                        html = html & StringTable2.awk(858498630) & dataFolder & StringTable2.awk(858498648)
                        html &= StringTable2.awk(858498606)
                        html &= StringTable2.awk(858760839)
                        html = html & StringTable2.awk(858498770) & AppState.ReportTitle & StringTable2.awk(858498736)
                        html &= StringTable2.awk(858503496)
                        script = ImageResources.NetworkScriptHeader()
                        html = html & StringTable2.awk(858391109) & script & StringTable2.awk(858391109)
                        html &= StringTable2.awk(858765673)
                        html &= StringTable2.awk(858503454)
                        sql = StringTable2.awk(858765635)
                        countTable = AppState.QueryTable(sql)
                        For _currentIndex = 0 To countTable.Rows.Count - 2
                            html = html & StringTable2.awk(858765578) & UCase(names(_currentIndex)) & StringTable2.awk(858765598) & Trim(Str(countTable.Rows(_currentIndex)(1))) & StringTable2.awk(858503288)
                        Next
                        html = html & StringTable2.awk(858765578) & UCase(names(_currentIndex)) & StringTable2.awk(858765598) & Trim(Str(countTable.Rows(_currentIndex)(1))) & StringTable2.awk(858472033)
                        html &= StringTable2.awk(858503591)
                        html &= StringTable2.awk(858503602)
                        edgeIndex = 0
                        ' Links come from the lower triangle of the shifted cooccurrence counts,
                        ' written with the raw count as the weight.
                        For _currentIndex = 1 To countTable.Rows.Count - 1
                            For innerIndex = 0 To _currentIndex - 1
                                If cooccurrences(_currentIndex, innerIndex) > 0 And Not (_currentIndex = innerIndex) Then
                                    html = html & StringTable2.awk(858503558) & Trim(Str(_currentIndex)) & StringTable2.awk(858503579) & Trim(Str(innerIndex)) & StringTable2.awk(858503272) & Trim(CStr(cooccurrences(_currentIndex, innerIndex))) & StringTable2.awk(858503288)
                                End If
                            Next innerIndex
                        Next
                        html &= StringTable2.awk(858503239)
                        script = ImageResources.NetworkScriptFooter()
                        html = html & StringTable2.awk(858391109) & script
                        tableName = StringTable2.awk(858434639)
                        AppState.DropTable(tableName)
                    End If
                Case Else
                    ' Chart types 3 to 5 reach this branch. Only SourceKind 0 builds the proximity
                    ' links and labels here. Other kinds use the arrays filled in the SourceKind
                    ' branch before the chart switch.
                    If AppState.SourceKind = 0 Then
                        If AppState.AnalysisMode = 3 Then
                            sql = StringTable2.awk(858766517)
                            labelSource = AppState.QueryTable(sql)
                            tableName = StringTable2.awk(858431883)
                            AppState.DropTable(tableName)
                            sql = StringTable2.awk(858748650)
                            AppState.ExecuteSql(sql)
                            labelTable = New DataTable()
                            labelTable.Columns.Add(StringTable2.awk(858417556))
                            For _currentIndex = 0 To labelSource.Rows.Count - 1
                                labelRow = labelTable.NewRow()
                                labelRow(StringTable2.awk(858417556)) = stringFunction(labelSource.Rows(_currentIndex)(0))
                                labelTable.Rows.Add(labelRow)
                            Next
                            saveName = StringTable2.awk(858431883)
                            AppState.SaveTable(labelTable, saveName)
                            sql = StringTable2.awk(858767186)
                            caseTable = AppState.QueryTable(sql)
                            caseCount = caseTable.Rows.Count
                            ' The arrays hold up to caseCount squared links. proximityCount is
                            ' then reset so that it counts the rows actually read from the link
                            ' query.
                            proximityCount = caseCount * caseCount
                            ReDim fromIndices(proximityCount)
                            ReDim toIndices(proximityCount)
                            ReDim weights(proximityCount)
                            tableName = StringTable2.awk(858449131)
                            AppState.DropTable(tableName)
                            sql = StringTable2.awk(858767108)
                            linkSource = AppState.QueryTable(sql)
                            linkIndex = 0
                            linkTotal = 0
                            proximityCount = 0
                            ' Link query columns 1, 3 and 4 give the two endpoints and the weight,
                            ' rounded to four decimals as in the other link builders.
                            For _currentIndex = 0 To linkSource.Rows.Count - 1
                                fromIndices(_currentIndex) = CInt(linkSource.Rows(_currentIndex)(1))
                                toIndices(_currentIndex) = CInt(linkSource.Rows(_currentIndex)(3))
                                weights(_currentIndex) = CDbl(linkSource.Rows(_currentIndex)(4))
                                weights(_currentIndex) = Math.Round(weights(_currentIndex), 4)
                                proximityCount = proximityCount + 1
                            Next
                        Else
                            sql = StringTable2.awk(858762710)
                            AppState.ProbeLength = 0
                            AppState.CountRows(sql, AppState.ProbeLength)
                            caseCount = CInt(AppState.ProbeLength)
                            ReDim sourceMatrix(caseCount, caseCount)
                            positiveCount = 0
                            ' Outside AnalysisMode 4, each count is divided by the square roots of
                            ' both frequencies. A count of 6 with frequencies 4 and 9 gives
                            ' 6/(2*3) = 1. A zero frequency gives Double infinity for a positive
                            ' count, which passes the test below, or NaN for a zero count, which
                            ' does not.
                            If Not (AppState.AnalysisMode = 4) Then
                                BuildCooccurrenceMatrix(caseCount, itemCount, sourceMatrix, distances2, cooccurrences2, names, frequencies2)
                                ReDim normalized(caseCount, caseCount)
                                For column = 1 To caseCount
                                    For innerIndex = 1 To caseCount
                                        If column = innerIndex Then
                                            normalized(column, innerIndex) = 0
                                        Else
                                            normalized(column, innerIndex) = cooccurrences2(column, innerIndex) / (Math.Sqrt(frequencies2(column)) * Math.Sqrt(frequencies2(innerIndex)))
                                        End If
                                    Next innerIndex
                                Next column
                                ' The scan includes row and column 0, so positiveCount counts
                                ' every positive cell and sets the size of the link arrays filled
                                ' next.
                                For column = 0 To caseCount
                                    For innerIndex = 0 To caseCount
                                        If normalized(column, innerIndex) > 0 Then
                                            positiveCount = positiveCount + 1
                                        End If
                                    Next innerIndex
                                Next column
                            Else
                                ReDim normalized(caseCount, caseCount)
                                sql = StringTable2.awk(858766886)
                                weightTable = AppState.QueryTable(sql)
                                For _currentIndex = 0 To weightTable.Rows.Count - 1
                                    ' AndAlso skips the comparison for null weights. A duplicate
                                    ' (row, column) pair adds to positiveCount twice but fills one
                                    ' cell, so the arrays below can be longer than the part the
                                    ' scan fills.
                                    If Not IsDBNull(weightTable.Rows(_currentIndex)(2)) AndAlso weightTable.Rows(_currentIndex)(2) > 0 Then
                                        normalized(CInt(weightTable.Rows(_currentIndex)(0)), CInt(weightTable.Rows(_currentIndex)(1))) = CDbl(weightTable.Rows(_currentIndex)(2))
                                        positiveCount = positiveCount + 1
                                    End If
                                Next
                            End If
                            ReDim fromIndices(positiveCount)
                            ReDim toIndices(positiveCount)
                            ReDim weights(positiveCount)
                            ' proximityCount is still zero on this path, so links are stored from
                            ' index 0 in row order. Its final value is the number of positive
                            ' cells, which sets how many records are handed to clustering.
                            For _currentIndex = 0 To caseCount
                                For innerIndex = 0 To caseCount
                                    If normalized(_currentIndex, innerIndex) > 0 Then
                                        fromIndices(proximityCount) = _currentIndex
                                        toIndices(proximityCount) = innerIndex
                                        weights(proximityCount) = normalized(_currentIndex, innerIndex)
                                        proximityCount = proximityCount + 1
                                    End If
                                Next innerIndex
                            Next
                        End If
                        ReDim labels(caseCount)
                        ReDim frequencies(caseCount)
                        ' The label query follows AnalysisMode: mode 4 has its own query, and mode
                        ' 3 replaces whichever one was picked. Labels and frequencies come from
                        ' the query's first two columns, stored from index 1.
                        If AppState.AnalysisMode = 4 Then
                            sql = StringTable2.awk(858763620)
                        Else
                            sql = StringTable2.awk(858763723)
                        End If
                        If AppState.AnalysisMode = 3 Then
                            sql = StringTable2.awk(858763297)
                        End If
                        labelSource = AppState.QueryTable(sql)
                        For _currentIndex = 0 To labelSource.Rows.Count - 1
                            If AppState.ChartType = 4 Then
                                labels(_currentIndex + 1) = CStr(stringFunction(labelSource.Rows(_currentIndex)(0)))
                            Else
                                labels(_currentIndex + 1) = CStr(stringFunction(labelSource.Rows(_currentIndex)(0)))
                            End If
                            frequencies(_currentIndex + 1) = CInt(labelSource.Rows(_currentIndex)(1))
                        Next
                    End If
                    ' Each proximity record copies one link, and maxIndex ends as the largest
                    ' endpoint seen, which is passed to hierarchical_clustering. With no links the
                    ' array is empty and maxIndex stays 0.
                    labelCount = caseCount
                    ada_multidendrograms_pkg.adainit()
                    maxIndex = 0
                    proximityRecords = New multidendrograms.proximity_record(proximityCount - 1) {}
                    _currentIndex = 0
                    While _currentIndex < proximityCount
                        proximityRecords(_currentIndex) = New multidendrograms.proximity_record()
                        proximityRecords(_currentIndex).index1 = fromIndices(_currentIndex)
                        proximityRecords(_currentIndex).index2 = toIndices(_currentIndex)
                        proximityRecords(_currentIndex).value = weights(_currentIndex)
                        If proximityRecords(_currentIndex).index1 > maxIndex Then
                            maxIndex = proximityRecords(_currentIndex).index1
                        End If
                        If proximityRecords(_currentIndex).index2 > maxIndex Then
                            maxIndex = proximityRecords(_currentIndex).index2
                        End If
                        ' Math.Max discards its result, so the only effect is that
                        ' Interlocked.Increment adds one to _currentIndex.
                        Math.Max(Interlocked.Increment(_currentIndex), _currentIndex - 1)
                    End While
                    nodeTotal = labelCount
                    ReDim nodeLabels(labelCount)
                    ReDim nodeSizes(labelCount)
                    _currentIndex = 0
                    ' Node arrays run from 0 to labelCount. In every path here that fills labels
                    ' and frequencies, slot 0 is left unwritten, so node 0 gets Nothing and 0, and
                    ' both arrays need at least labelCount+1 entries.
                    While _currentIndex < labelCount + 1
                        nodeSizes(_currentIndex) = frequencies(_currentIndex)
                        nodeLabels(_currentIndex) = labels(_currentIndex)
                        Math.Max(Interlocked.Increment(_currentIndex), _currentIndex - 1)
                    End While
                    ' These fixed values are passed unchanged to hierarchical_clustering as its
                    ' distance, linkage, precision and tolerance arguments.
                    distanceOption = 2
                    linkageOption = 2
                    precision = 8
                    tolerance = 0
                    ' Only hierarchical_clustering_error is caught here; any other exception
                    ' leaves this method. When the error is caught, CsvBuffer is cleared, the
                    ' error is shown and the method ends without writing a file.
                    Try
                        treeNodes = multidendrograms_pkg.hierarchical_clustering(proximityRecords, proximityRecords.Length, maxIndex, distanceOption, linkageOption, precision, tolerance)
                        tree = New DendrogramTree(nodeTotal, nodeLabels, nodeSizes)
                        _currentIndex = 0
                        While _currentIndex < treeNodes.Length
                            ' Each returned node is linked to its parent in the order the
                            ' clustering returns them, which builds the DendrogramTree before it
                            ' is exported.
                            tree.AddLink(treeNodes(_currentIndex).node_id, treeNodes(_currentIndex).parent_id)
                            Math.Max(Interlocked.Increment(_currentIndex), _currentIndex - 1)
                        End While
                        ' CsvBuffer is emptied just before ExportCsv runs, so the text appended to
                        ' the page below is only what that export leaves there. The temporary file
                        ' is deleted both before and after the export.
                        AppState.CsvBuffer = String.Empty
                        treeFile = AppState.TempFolder & StringTable2.awk(858457109)
                        AppState.DeleteFile(treeFile)
                        tree.ExportCsv(treeFile)
                        AppState.DeleteFile(treeFile)
                    Catch ex As hierarchical_clustering_error
                        clusteringError = ex
                        Console.WriteLine(StringTable2.awk(858276314) & clusteringError.ToString())
                        AppState.CsvBuffer = String.Empty
                        Cursor.Current = Cursors.Default
                        MsgBox(clusteringError.Message, MsgBoxStyle.Critical)
                        Exit Sub
                    End Try
                    ' adafinal is followed at once by adainit, so the library is left initialised
                    ' for the next export in this process.
                    ada_multidendrograms_pkg.adafinal()
                    ada_multidendrograms_pkg.adainit()
                    dataFolder = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable2.awk(858498995)
                    html = StringTable2.awk(858498957)
                    html &= StringTable2.awk(858498663)
                    html = html & StringTable2.awk(858498630) & dataFolder & StringTable2.awk(858498648)
                    html &= StringTable2.awk(858498606)
                    ' Each of chart types 3, 4 and 5 adds its own head blocks with the report
                    ' title. Any other value adds none.
                    If AppState.ChartType = 3 Then
                        html &= StringTable2.awk(858763392)
                        html = html & StringTable2.awk(858498770) & AppState.ReportTitle & StringTable2.awk(858498736)
                        html &= StringTable2.awk(858763420)
                        html &= StringTable2.awk(858764154)
                    End If
                    If AppState.ChartType = 4 Then
                        html &= StringTable2.awk(858764250)
                        html = html & StringTable2.awk(858498770) & AppState.ReportTitle & StringTable2.awk(858498736)
                        html &= StringTable2.awk(858764208)
                        html &= StringTable2.awk(858763843)
                        html &= StringTable2.awk(858763823)
                        html &= StringTable2.awk(858764010)
                        html &= StringTable2.awk(858763989)
                    End If
                    If AppState.ChartType = 5 Then
                        html &= StringTable2.awk(858763965)
                        html = html & StringTable2.awk(858498770) & AppState.ReportTitle & StringTable2.awk(858498736)
                        html &= StringTable2.awk(858763420)
                        html &= StringTable2.awk(858764154)
                        html &= StringTable2.awk(858763933)
                    End If
                    html &= StringTable2.awk(858764762)
                    ' header and footer are set only for chart types 3 to 5. For any other value
                    ' they stay Nothing, which concatenates as an empty string.
                    If AppState.ChartType = 3 Then
                        header = ImageResources.DendrogramScriptHeader()
                    End If
                    If AppState.ChartType = 4 Then
                        header = ImageResources.TreeScriptHeader()
                    End If
                    If AppState.ChartType = 5 Then
                        header = ImageResources.RadialScriptHeader()
                    End If
                    html = html & StringTable2.awk(858391109) & header & StringTable2.awk(858391109)
                    ' The exported tree text goes between the header and footer scripts, and
                    ' CsvBuffer is cleared right after so it is not carried into a later export.
                    html &= AppState.CsvBuffer
                    AppState.CsvBuffer = String.Empty
                    If AppState.ChartType = 3 Then
                        footer = ImageResources.DendrogramScriptFooter()
                    End If
                    If AppState.ChartType = 4 Then
                        footer = ImageResources.TreeScriptFooter()
                    End If
                    If AppState.ChartType = 5 Then
                        footer = ImageResources.RadialScriptFooter()
                    End If
                    html = html & StringTable2.awk(858391109) & footer
                    tableName = StringTable2.awk(858434639)
                    AppState.DropTable(tableName)
            End Select
            Try
                outputPath = saveDialog.FileName
                ' The existing file is deleted first, so the StreamWriter opened in append mode
                ' starts an empty file.
                AppState.DeleteFile(outputPath)
                Using writer As New StreamWriter(saveDialog.FileName, True)
                    writer.WriteLine(html)
                    writer.Close()
                    Cursor.Current = Cursors.Default
                    ' Process.Start opens the saved page with whatever program the system
                    ' associates with its extension. It runs after the writer is closed, so the
                    ' page is complete on disk.
                    Process.Start(saveDialog.FileName)
                End Using
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            ' Three working tables are dropped after every completed export attempt, and two more
            ' when UnitLevel is below 3, matching the tables only that level creates.
            tableName = StringTable2.awk(858454272)
            AppState.DropTable(tableName)
            tableName = StringTable2.awk(858449131)
            AppState.DropTable(tableName)
            tableName = StringTable2.awk(858449141)
            AppState.DropTable(tableName)
            If AppState.UnitLevel < 3 Then
                tableName = StringTable2.awk(858434236)
                AppState.DropTable(tableName)
                tableName = StringTable2.awk(858750934)
                AppState.DropTable(tableName)
            End If
        End If
    End Sub

End Class
