' Rebuilds a set of working database tables and turns their rows into a DendrogramTree that is
' written to a file in the work folder. The flag e picks the starting path: either read the source
' table as it stands, or first rebuild it column by column through a support table that records,
' for each column, the values a query returns and their row positions. When e is set and the row
' count exceeds 500, a filtering pass keeps a limited number of rows per value and reduces the
' data to one level. Counts from each column then feed updates on the next column, and a path
' query yields parent links that are added to the tree one node at a time. AppState.ProbePath
' carries each query text, and AppState.ProbeLength receives counts by reference and is set to
' zero around each use.
Imports Microsoft.VisualBasic.CompilerServices

Partial Module ReportBuilder

#Region "Large Clusters Detection - OK 13ago2017"

    ''' <summary>
    ''' e only selects the path and the filtering test; it is passed ByRef but never assigned here.
    ''' </summary>
    Public Sub RebuildTables(ByRef e As Boolean)

        Dim N As Integer = 0, k4 As Integer = 0
        ' The elp MainForm10.2 leaves (from the chosen file, minus one) is kept in oldelp for the
        ' query text below, and elp stays 0.
        Dim oldelp As Integer = AppState.elp : AppState.elp = 0
        '
        Dim SourceTable, ClusterTable, MatrixTable, ContingencyTable, ColumnTable As DataTable
        Dim FilterTable, ComboTable, MaxTable, PathTable As DataTable
        Dim fromrow, torow, colName, colName2, lastColName, prevName, tableName, filterName As String
        Dim prevCol, curCol, lastCol, iislt, fgs, Std As String
        Dim startCol As Short
        Dim j, col, rowIndex, col2, M, limit, pc, pr, k2, i, v, extra, p, x, y, z, a As Integer
        Dim rowCount, N2 As Integer
        Dim r, r2 As DataRow
        Dim MaxName() As String, t() As Integer, icr() As Integer, icl() As Integer
        Dim rf As DendrogramTree
        '
        If e Then
            Std = StringTable2.Msg(857735840) : AppState.DropTable(Std)
            AppState.ProbePath = StringTable2.Msg(857735861) : AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.Msg(857736565) : SourceTable = AppState.GetTable(AppState.ProbePath)
            ' N is the source table's column count less three and serves as the highest column
            ' index in the loops below.
            N = SourceTable.Columns.Count - 3
            ' The count returned through ProbeLength is kept in k4 for the over-500 test, then
            ' ProbeLength is cleared so later calls start from zero.
            AppState.ProbePath = StringTable2.Msg(858426660) : AppState.ProbeLength = 0 : AppState.ExecuteNonQuery(AppState.ProbePath, AppState.ProbeLength) : k4 = CInt(AppState.ProbeLength) : AppState.ProbeLength = 0
        Else
            AppState.ProbePath = StringTable2.Msg(857736565) : ClusterTable = AppState.GetTable(AppState.ProbePath)
            N = ClusterTable.Columns.Count - 3
            fromrow = ""
            ' startCol is N-1 as a Short, so with N = 3 fromrow lists the prefixed names for
            ' columns 2, 1 and 0 in that order, each followed by the separator text.
            startCol = CShort(N - 1)
            For j = startCol To 0 Step -1 : fromrow = fromrow & StringTable2.Msg(858459893) & Trim(Str(j)) & StringTable2.Msg(858393101) : Next j
            torow = StringTable2.Msg(858459893) & Trim(Str(N))
            Std = StringTable2.Msg(857735840) : AppState.DropTable(Std)
            ' The query text joins the descending column list, column N and the saved oldelp
            ' value.
            AppState.ProbePath = StringTable2.Msg(857892119) & fromrow & StringTable2.Msg(857736481) & torow & StringTable2.Msg(858431201) & CStr(oldelp) & StringTable2.Msg(858545617)
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.Msg(857736682) : AppState.ProbeLength = 0 : AppState.ExecuteNonQuery(AppState.ProbePath, AppState.ProbeLength) : k4 = CInt(AppState.ProbeLength) : AppState.ProbeLength = 0
            AppState.ProbePath = StringTable2.Msg(857736656) : MatrixTable = AppState.GetTable(AppState.ProbePath)
            ' N is read again from MatrixTable, because its column count sets the levels for the
            ' support table and the updates.
            N = MatrixTable.Columns.Count - 3
            Std = StringTable2.Msg(857736582) : AppState.DropTable(Std)
            AppState.ProbePath = StringTable2.Msg(857736598) : AppState.ExecuteSql(AppState.ProbePath)
            ' Create support table
            ContingencyTable = New DataTable
            ContingencyTable.Columns.Add(StringTable2.Msg(858494920))
            ContingencyTable.Columns.Add(StringTable2.Msg(857736232))
            ContingencyTable.Columns.Add(StringTable2.Msg(857736251))
            ' For each column from N down to 0, every row its query returns becomes one support
            ' row holding the column name, the returned value and that value's zero-based position
            ' in the result.
            For col = N To 0 Step -1
                colName = StringTable2.Msg(858459893) & Trim(Str(col))
                AppState.ProbePath = StringTable2.Msg(857892119) & colName & StringTable2.Msg(857736202) & colName & StringTable2.Msg(857736429) & colName & StringTable2.Msg(858397869)
                ColumnTable = AppState.GetTable(AppState.ProbePath)
                For rowIndex = 0 To ColumnTable.Rows.Count - 1
                    r = ContingencyTable.NewRow()
                    r(StringTable2.Msg(858494920)) = colName
                    r(StringTable2.Msg(857736232)) = ColumnTable.Rows(rowIndex)(0)
                    r(StringTable2.Msg(857736251)) = rowIndex
                    ContingencyTable.Rows.Add(r)
                Next rowIndex
            Next col
            tableName = StringTable2.Msg(857736582)
            ' The support table has to be saved before the loop below, whose per-column statements
            ' refer to it.
            AppState.SaveTable(ContingencyTable, tableName)
            For col2 = N To 0 Step -1
                colName2 = StringTable2.Msg(858459893) & Trim(Str(col2))
                AppState.ProbePath = StringTable2.Msg(857736386) & colName2 & StringTable2.Msg(857736355) & colName2 & StringTable2.Msg(857737042) & colName2 & StringTable2.Msg(858460403)
                AppState.ExecuteSql(AppState.ProbePath)
            Next col2
            lastColName = StringTable2.Msg(858459893) & Trim(Str(N))
            AppState.ProbePath = StringTable2.Msg(857737008) & lastColName & ""
            AppState.ExecuteSql(AppState.ProbePath)
            ' From here on this path works with one level fewer than MatrixTable's columns give.
            N = N - 1
        End If

        ' Only the e path filters, so k4 here is the count taken on that path; with e false the
        ' test is False whatever k4 holds.
        If e And k4 > 500 Then
            prevName = StringTable2.Msg(858459893) & Trim(Str(N - 1))
            AppState.ProbePath = StringTable2.Msg(857892119) & prevName & StringTable2.Msg(857737186) & prevName & StringTable2.Msg(857736429) & prevName & "]"
            M = 0 : AppState.QueryNumber(AppState.ProbePath, M)
            Std = StringTable2.Msg(857737159) : AppState.DropTable(Std)
            AppState.ProbePath = StringTable2.Msg(857737179) : AppState.ExecuteSql(AppState.ProbePath)
            ' Create support table
            FilterTable = New DataTable : FilterTable.Columns.Add(StringTable2.Msg(857737107))
            limit = 0
            ' The limit falls as M grows: M up to 20 gives 10, 21 to 30 gives 9, 31 to 40 gives 8,
            ' 41 to 50 gives 7, and above 50 gives 3. For example M = 35 gives 8, and a zero or
            ' negative M gives 10.
            If M <= 20 Then
                limit = 10
            ElseIf M > 20 And M <= 30 Then
                limit = 9
            ElseIf M > 30 And M <= 40 Then
                limit = 8
            ElseIf M > 40 And M <= 50 Then
                limit = 7
            ElseIf M > 50 Then
                limit = 3
            End If

            ' pc runs from 0 to M inclusive, so M+1 queries are run, each using the limit and the
            ' value pc; their first-column results are all appended to the single-column filter
            ' table. A negative M runs no queries.
            For pc = 0 To M
                pr = pc
                AppState.ProbePath = StringTable2.Msg(858457804) & CStr(limit) & StringTable2.Msg(857737119) & Trim(Str(N - 1)) & StringTable2.Msg(857736780) & Trim(Str(N - 1)) & StringTable2.Msg(857736872) & Trim(Str(N - 1)) & StringTable2.Msg(858431201) & CStr(pr) & StringTable2.Msg(857741666) & Trim(Str(N - 1)) & StringTable2.Msg(857741643)
                ComboTable = AppState.GetTable(AppState.ProbePath)
                For k2 = 0 To ComboTable.Rows.Count - 1
                    r2 = FilterTable.NewRow()
                    r2(StringTable2.Msg(857737107)) = ComboTable.Rows(k2)(0)
                    FilterTable.Rows.Add(r2)
                Next k2
            Next pc
            filterName = StringTable2.Msg(857737159) : AppState.SaveTable(FilterTable, filterName)
            Std = StringTable2.Msg(858431921) : AppState.DropTable(Std)
            AppState.ProbePath = StringTable2.Msg(857741606) : AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.Msg(857741744) & Trim(Str(N)) & StringTable2.Msg(857741434) : AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.Msg(857741341) & Trim(Str(N - 1)) & StringTable2.Msg(857741434) : AppState.ExecuteSql(AppState.ProbePath)
            Std = StringTable2.Msg(857735840) : AppState.DropTable(Std)
            AppState.ProbePath = StringTable2.Msg(857741479) : AppState.ExecuteSql(AppState.ProbePath)
            Std = StringTable2.Msg(858431921) : AppState.DropTable(Std)
            AppState.ProbePath = StringTable2.Msg(857742188) : AppState.ExecuteSql(AppState.ProbePath)
            Std = StringTable2.Msg(857735840) : AppState.DropTable(Std)
            AppState.ProbePath = StringTable2.Msg(857741479) : AppState.ExecuteSql(AppState.ProbePath)
            Std = StringTable2.Msg(858431921) : AppState.DropTable(Std)
            Std = StringTable2.Msg(857737159) : AppState.DropTable(Std)
            ' After filtering, k4 becomes the new count plus one and N is set to 1, so the chain
            ' loop below makes a single step.
            AppState.ProbePath = StringTable2.Msg(857736682) : AppState.ProbeLength = 0 : AppState.ExecuteNonQuery(AppState.ProbePath, AppState.ProbeLength) : k4 = CInt(AppState.ProbeLength + 1) : AppState.ProbeLength = 0
            N = 1
        End If

        AppState.ProbePath = StringTable2.Msg(857742246) : AppState.ExecuteSql(AppState.ProbePath)
        ' k4 is always overwritten here with the count plus one, so earlier values of k4 matter
        ' only for the over-500 test.
        AppState.ProbePath = StringTable2.Msg(857736682) : AppState.ProbeLength = 0 : AppState.ExecuteNonQuery(AppState.ProbePath, AppState.ProbeLength) : k4 = CInt(AppState.ProbeLength + 1)
        AppState.ProbePath = StringTable2.Msg(857741926) & CStr(k4) & StringTable2.Msg(858397869) : AppState.ExecuteSql(AppState.ProbePath)
        '
        For i = 1 To N
            prevCol = StringTable2.Msg(858459893) & Trim(Str(i - 1))
            curCol = StringTable2.Msg(858459893) & Trim(Str(i))
            AppState.ProbePath = StringTable2.Msg(857741918) & prevCol & StringTable2.Msg(857741884) : AppState.ProbeLength = 0 : AppState.CountRows(AppState.ProbePath, AppState.ProbeLength) : AppState.ProbeLength = AppState.ProbeLength + 1
            AppState.ProbePath = StringTable2.Msg(857742054) & curCol & StringTable2.Msg(857735774) & curCol & StringTable2.Msg(858679899) & CStr(AppState.ProbeLength) & StringTable2.Msg(858397869) : AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbeLength = 0
        Next i
        lastCol = StringTable2.Msg(858459893) & Trim(Str(N))
        AppState.ProbePath = StringTable2.Msg(857741918) & lastCol & StringTable2.Msg(857741884)
        ' rowCount is the number of rows for the last column and sets the size of the link arrays.
        rowCount = 0 : AppState.CountRows(AppState.ProbePath, rowCount)
        N2 = k4
        ' Both arrays have N2+1 slots; slot 0 stays empty and rows of MaxTable fill slots 1
        ' onward, so MaxTable must return no more than N2 rows.
        ReDim MaxName(N2) : ReDim t(N2)
        AppState.ProbePath = StringTable2.Msg(857742020) : MaxTable = AppState.GetTable(AppState.ProbePath)
        For v = 0 To MaxTable.Rows.Count - 1
            ' Each cell is passed by late binding to a Strings member chosen by name, and the
            ' results are converted to String and Integer.
            MaxName(v + 1) = CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.Msg(858401983), New Object() {MaxTable.Rows(v)(0)}, Nothing, Nothing, Nothing))
            t(v + 1) = CInt(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.Msg(858401983), New Object() {MaxTable.Rows(v)(1)}, Nothing, Nothing, Nothing))
        Next v
        ' extra counts the rows beyond N2; extra+1 goes into ReadMode and 515 into StepCode only
        ' while the tree is built, and both are reset to 0 right after.
        extra = rowCount - N2
        ReDim icr(rowCount) : ReDim icl(rowCount)
        AppState.StepCode = 515 : AppState.ReadMode = CShort(extra + 1) : rf = New DendrogramTree(N2, MaxName, t) : AppState.StepCode = 0 : AppState.ReadMode = 0

        ' The column list covers columns 0 to N, and Left removes the last two characters, so the
        ' trailing separator must be exactly two characters long.
        iislt = "" : For p = 0 To N : iislt = iislt & StringTable2.Msg(858459893) & Trim(Str(p)) & StringTable2.Msg(858397344) : Next p : iislt = Left(iislt, Len(iislt) - 2)
        AppState.ProbePath = StringTable2.Msg(857735904) & iislt & StringTable2.Msg(857741967) : PathTable = AppState.GetTable(AppState.ProbePath)
        For x = 0 To PathTable.Rows.Count - 1
            For y = 0 To PathTable.Columns.Count - 1
                ' Each value v in a path row sets icr(v-1) = v, and every cell but the last also
                ' sets icl(v-1) to the next value in that row. For a row 3, 7, 12 this gives
                ' icr(2)=3, icl(2)=7, icr(6)=7, icl(6)=12 and icr(11)=12, so values must lie
                ' between 1 and rowCount+1.
                icr(CInt(PathTable.Rows(x)(y) - 1)) = CInt(PathTable.Rows(x)(y))
                If y <= PathTable.Columns.Count - 2 Then
                    icl(CInt(PathTable.Rows(x)(y) - 1)) = CInt(PathTable.Rows(x)(y + 1))
                End If
            Next y
        Next x
        '
        icr(rowCount) = rowCount + 1
        ' Slot rowCount becomes an extra node numbered rowCount+1; every link still zero from
        ' index 1 on is pointed at it, index 0 is left as read, and the extra node's own link is
        ' then set to 0.
        For z = 1 To icl.Length - 1
            If icl(z) = 0 Then icl(z) = rowCount + 1
        Next z
        icl(rowCount) = 0
        Try
            ' Nodes go in index order from 0 to rowCount; if AddNode throws, the message is shown,
            ' the remaining nodes are skipped, and the tree is still written.
            For a = 0 To rowCount : rf.AddNode(icr(a), icl(a)) : Next a
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        ' CsvBuffer is cleared before writing, ProcessOutputFile is called on the same path before
        ' and after WriteTree, and the database is closed last.
        AppState.CsvBuffer = "" : fgs = AppState.WorkFolder & StringTable2.Msg(858457109) : AppState.ProcessOutputFile(fgs) : rf.WriteTree(fgs) : AppState.ProcessOutputFile(fgs) : AppState.CloseDatabase()
        Std = StringTable2.Msg(857735840) : AppState.DropTable(Std)
    End Sub

#End Region

End Module
