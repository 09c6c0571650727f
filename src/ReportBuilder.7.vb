' Turns stored word-position rows into co-occurrence statistics and exports them as tables.
' BuildPairCounts reads (word id, segment id) rows and counts how often two words fall in the same
' run of a segment. It then writes the pairs that reach a threshold, and the per-word totals,
' through AppState.ExportTableToFile. ComputeCosineSimilarity reads three-column pair rows and a
' frequency table back from the database and scales each pair value by the square roots of the two
' frequencies. ExportSimilarities loads a square matrix, normalizes and centers its rows, passes
' it to ComputeCovariance and hands every cell to ExportPcaTables. All three take query text from
' StringTable2 and share it through AppState.ProbePath, which is overwritten before most queries.
Partial Module ReportBuilder

    ''' <summary>
    ''' Runs in a fixed order: setup queries chosen by AnalysisMode and _isLocked, the word count,
    ''' the position rows, counting, the pair export, and then a second table of per-word totals.
    ''' Each query text is stored in AppState.ProbePath just before ExecuteQuery, QueryScalar or
    ''' GetTable runs it.
    ''' </summary>
    Public Sub BuildPairCounts()
        'PURPOSE: Count word co-occurrences within segments and export the pairs
        Dim w1 As Integer
        Dim dt As SqlClient.SqlDataAdapter
        Dim w2 As Integer
        Dim co5 As Short
        Dim conn_string As String
        Dim ws As Integer
        Dim tbPairs As DataTable
        Dim v1 As Long
        Dim wordIds(), segIds() As Long
        Dim v2 As Long
        Dim nWords As Integer
        Dim wordFreq() As Integer
        Dim x_bon(,) As Integer
        Dim gx As Short
        Dim cmd As SqlClient.SqlCommand
        Dim conn As SqlClient.SqlConnection
        Dim tb, tb2 As DataTable
        Dim gcd As DataRow
        '----------------------------------------
        AppState.ShowStatus(StringTable2.GetString(858429046))
        If AppState.AnalysisMode = 5 Then
            AppState.ProbePath = StringTable2.GetString(857996580)
        Else
            If Not AppState._isLocked Then
                AppState.ProbePath = StringTable2.GetString(857996354) & Trim(CStr(AppState.AnalysisLevel)) & StringTable2.GetString(857996294)
            Else
                AppState.ProbePath = StringTable2.GetString(857997060) & Trim(CStr(AppState.AnalysisLevel)) & StringTable2.GetString(857997262)
            End If
        End If
        AppState.ExecuteQuery(AppState.ProbePath)
        AppState.ShowStatus(StringTable2.GetString(857974829))
        If AppState.AnalysisMode = 5 Then
            AppState.ProbePath = StringTable2.GetString(857997008)
        Else
            AppState.ProbePath = StringTable2.GetString(857974845)
        End If
        AppState.ExecuteQuery(AppState.ProbePath)
        co5 = 0

        AppState.ProbePath = StringTable2.GetString(858426761)
        AppState.QueryResult = 0

        AppState.QueryScalar(AppState.ProbePath, AppState.QueryResult)
        nWords = CInt(AppState.QueryResult)
        ' ReDim takes upper bounds, so both arrays have nWords+1 slots per dimension and ids 0
        ' through nWords index them directly, with no offset; the matrix grows with the square of
        ' nWords.
        ReDim x_bon(nWords, nWords)
        '-----------------------
        gx = 2000
        '-----------------------
        ReDim wordFreq(nWords)

        Dim gzz As String = StringTable2.GetString(858468364)

        If AppState.TableExists(gzz) Then co5 = 1

        If AppState.AnalysisMode = 5 Then
            AppState.ProbePath = StringTable2.GetString(857993482)
            AppState.ExecuteQuery(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(857993725) & AppState.TableNames(19) & StringTable2.GetString(857993435)
        Else
            If Not AppState._isLocked Then
                AppState.ProbePath = StringTable2.GetString(857993395)
            Else
                AppState.ProbePath = StringTable2.GetString(857994190)
            End If
        End If
        tb = AppState.GetTable(AppState.ProbePath)

        ws = tb.Rows.Count
        ' With no rows, ws is 0, both arrays get upper bound -1 and are empty, and the counting
        ' loop does not run.
        ReDim wordIds(ws - 1)
        ReDim segIds(ws - 1)
        For v1 = 0 To ws - 1
            wordIds(v1) = CLng(tb.Rows(v1).Item(0))
            segIds(v1) = CLng(tb.Rows(v1).Item(1))
        Next

        w1 = 0
        w2 = 0
        '---------  X_buoni & FREQ.TOTAL PER WORD
        Try
            ' Only forward neighbours are visited, so each co-occurrence is counted once, in
            ' x_bon(earlier word, later word); wordFreq counts every occurrence of each word id.
            For v1 = 0 To ws - 1
                w1 = CInt(wordIds(v1))
                wordFreq(w1) += 1
                For v2 = 1 To gx
                    If v1 + v2 <= ws - 1 Then
                        ' The scan stops at the first row with a different segment id, so only an
                        ' unbroken run of rows sharing a segment is counted; rows of one segment
                        ' split by another are not paired across the gap. Near the end of the
                        ' table the remaining steps find no row and do nothing.
                        If segIds(v1 + v2) = segIds(v1) Then
                            w2 = CInt(wordIds(v1 + v2))
                            x_bon(w1, w2) += 1
                        Else
                            Exit For
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
            ' Any failure here, such as a word id outside 0..nWords, shows the message and leaves
            ' the sub before anything is exported.
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try

        ' Together the two passes leave both x_bon(a,b) and x_bon(b,a) equal to the sum of the two
        ' directed counts. Example with a<b, 3 times a before b and once b before a: pass one sets
        ' x(a,b)=4, then x(b,a)=1+4=5; pass two copies 4 into x(b,a) and back, leaving 4 and 4.
        ' The diagonal ends doubled, and the export skips it. Index 0 is left out.
        For v1 = 1 To nWords
            For v2 = 1 To nWords
                x_bon(v1, v2) = x_bon(v1, v2) + x_bon(v2, v1)
            Next
        Next
        For v1 = 1 To nWords
            For v2 = 1 To nWords
                x_bon(v2, v1) = x_bon(v1, v2)
            Next
        Next

        AppState.ShowStatus(StringTable2.GetString(858433748))
        AppState.ShowStatus(StringTable2.GetString(858493521))
        AppState.ProbePath = StringTable2.GetString(857993927)
        AppState.ExecuteQuery(AppState.ProbePath)

        tbPairs = New DataTable()
        tbPairs.Columns.Add(StringTable2.GetString(858466982))
        tbPairs.Columns.Add(StringTable2.GetString(858466994))
        tbPairs.Columns.Add(StringTable2.GetString(858392315))

        For v1 = 1 To nWords
            For v2 = 1 To nWords
                ' Both orders of each pair are written, (a,b) and (b,a), with the same count; a
                ' pair is kept when its count reaches Thresholds(48).
                If v1 <> v2 And x_bon(v1, v2) >= AppState.Thresholds(48) Then
                    gcd = tbPairs.NewRow()
                    gcd.Item(StringTable2.GetString(858466982)) = v1
                    gcd.Item(StringTable2.GetString(858466994)) = v2
                    gcd.Item(StringTable2.GetString(858392315)) = x_bon(v1, v2)
                    tbPairs.Rows.Add(gcd)
                End If
            Next
        Next

        AppState.OutputName = StringTable2.GetString(858493521)
        AppState.ExportTableToFile(tbPairs, AppState.OutputName)
        AppState.ShowStatus(StringTable2.GetString(858434874))
        If AppState.AnalysisMode = 5 Then
            AppState.ProbePath = StringTable2.GetString(857993873)
            AppState.ExecuteQuery(AppState.ProbePath)
        End If
        AppState.ProbePath = StringTable2.GetString(857975850)
        AppState.ExecuteQuery(AppState.ProbePath)

        AppState.ProbePath = StringTable2.GetString(857976004)
        ' The connection string joins three AppState parts. If opening or Fill fails, the message
        ' is shown and the sub exits after the pair export has already been written; Finally
        ' closes the connection either way.
        conn_string = AppState.ConnectionProvider & AppState.ConnectionOptions & AppState.ConnectionSource
        dt = New SqlClient.SqlDataAdapter()
        conn = New SqlClient.SqlConnection(conn_string)
        tb2 = New DataTable()
        Try
            conn.Open()
            cmd = New SqlClient.SqlCommand(AppState.ProbePath, conn)
            dt.SelectCommand = cmd
            dt.Fill(tb2)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        Finally
            conn.Close()
        End Try

        For v1 = 1 To tb2.Rows.Count
            ' Column 1 of the i-th row (1-based) is overwritten with wordFreq(i), so the rows are
            ' taken to run one per word id, in order from 1; column 0 keeps the query's own value.
            tb2.Rows(CInt(v1 - 1)).Item(1) = wordFreq(CInt(v1))
        Next

        AppState.ShowStatus(StringTable2.GetString(858434874))
        AppState.ProbePath = StringTable2.GetString(857994575)
        AppState.ExecuteQuery(AppState.ProbePath)
        AppState.OutputName = StringTable2.GetString(858434874)
        AppState.ExportTableToFile(tb2, AppState.OutputName)

        AppState.ShowStatus(StringTable2.GetString(858429046))
        AppState.ProbePath = StringTable2.GetString(857976590)
        AppState.ExecuteQuery(AppState.ProbePath)
        AppState.ShowStatus(StringTable2.GetString(858434874))
        AppState.ShowStatus(StringTable2.GetString(857974829))

    End Sub

    ''' <summary>
    ''' Both arrays are ByRef and reallocated here, so the caller's arrays are replaced: sim holds
    ''' values indexed by the two ids, and pairs holds first id, second id and value in its three
    ''' rows.
    ''' </summary>
    Public Sub ComputeCosineSimilarity(ByRef sim(,) As Double, ByRef pairs(,) As Single)
        Dim dt As SqlClient.SqlDataAdapter
        Dim co5 As Short = 0
        Dim conn_string As String
        Dim nRows, v1, v2, nMax, nCount As Integer
        Dim freq() As Double
        Dim co6 As Short = 0
        Dim nPairs As Integer = 0
        Dim cmd As SqlClient.SqlCommand
        Dim conn As SqlClient.SqlConnection

        Dim query As String = StringTable2.GetString(857973392)
        AppState.ProbeLength = 0
        AppState.QueryCount(query, AppState.ProbeLength)
        nCount = CInt(AppState.ProbeLength)

        query = StringTable2.GetString(857994751)
        conn_string = AppState.ConnectionProvider & AppState.ConnectionOptions & AppState.ConnectionSource
        dt = New SqlClient.SqlDataAdapter()
        conn = New SqlClient.SqlConnection(conn_string)
        Dim tb As New DataTable()
        Try
            conn.Open()
            cmd = New SqlClient.SqlCommand(query, conn)
            dt.SelectCommand = cmd
            dt.Fill(tb)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        ' A failed Fill only shows a message, so nRows counts whatever rows were loaded, zero if
        ' none, and the later loops shrink to match.
        nRows = tb.Rows.Count

        query = StringTable2.GetString(858447756)
        AppState.ProbeLength = 0
        ' The same query text is used by QueryMaxId, whose ProbeLength result becomes nMax, and by
        ' the second Fill. Row v1-1 of that table gives the frequency of id v1, so its rows must
        ' cover ids 1..nMax in order.
        AppState.QueryMaxId(query, AppState.ProbeLength)
        nMax = CInt(AppState.ProbeLength)
        ' The first Try has no Finally, so the connection is closed here and then reopened for the
        ' second Fill.
        conn.Close()

        Dim tb2 As New DataTable()
        Try
            conn.Open()
            cmd = New SqlClient.SqlCommand(query, conn)
            dt.SelectCommand = cmd
            dt.Fill(tb2)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            conn.Close()
        End Try

        ReDim freq(nMax)
        ReDim sim(nMax, nMax)
        For v1 = 1 To nMax
            freq(v1) = CDbl(tb2.Rows(v1 - 1).Item(1))
        Next

        ReDim pairs(2, nRows)
        v2 = 0
        Try
            For v1 = 0 To nRows - 1
                pairs(0, v1) = CSng(tb.Rows(v1).Item(0))
                pairs(1, v1) = CSng(tb.Rows(v1).Item(1))
                pairs(2, v1) = CSng(tb.Rows(v1).Item(2))
                ' A later row with the same two ids overwrites the earlier value in sim.
                sim(CInt(pairs(0, v1)), CInt(pairs(1, v1))) = pairs(2, v1)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Try
            For v1 = 1 To nMax
                For v2 = 1 To nMax
                    If sim(v1, v2) > 0 Then
                        ' Each positive cell becomes value / (sqrt(freq a) * sqrt(freq b)); e.g. a
                        ' count of 4 with frequencies 4 and 9 gives 4 / (2*3) ≈ 0.667. A frequency
                        ' of 0 gives positive infinity under Double division.
                        sim(v1, v2) = sim(v1, v2) / (Math.Sqrt(freq(v1)) * Math.Sqrt(freq(v2)))
                        nPairs += 1
                        ' The k-th positive cell in row-major order replaces the value of the k-th
                        ' pairs entry, while that entry's ids stay as read. Ids and values match
                        ' only when the rows come sorted by first id, then second id, with no
                        ' duplicates and no non-positive values.
                        pairs(2, nPairs - 1) = CSng(sim(v1, v2))
                    End If
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' When co5 is False, the query is whatever AppState.ProbePath already holds. Column 0 is
    ''' skipped and columns 1 onward form the matrix, so the table is read as square: n rows and n
    ''' value columns.
    ''' </summary>
    Public Sub ExportSimilarities(ByRef co5 As Boolean)

        Cursor.Current = Cursors.WaitCursor

        Dim ekj As DataTable
        Dim q_cat As Integer
        Dim d5 As Boolean
        Dim as_bon(,) As Single
        Dim fm() As Double
        Dim en_argomenti As Integer
        Dim kt As Boolean
        Dim co_occ() As Double
        Dim ex As DataTable
        Dim v1, v2 As Integer
        Dim pcsj, pcsj1 As Integer

        If co5 = True Then
            AppState.ProbePath = StringTable2.GetString(858448342)
        End If
        ex = AppState.GetTable(AppState.ProbePath)
        en_argomenti = ex.Rows.Count - 1

        ReDim as_bon(en_argomenti, en_argomenti)

        ReDim co_occ(en_argomenti)

        For v1 = 0 To ex.Rows.Count - 1

            For v2 = 1 To ex.Columns.Count - 1
                If IsDBNull(ex.Rows(v1).Item(v2)) Then
                    ' Nulls are replaced by 0 in the table itself, so the stored value, the matrix
                    ' cell and the row's sum of squares in co_occ all use the same number.
                    ex.Rows(v1).Item(v2) = 0
                End If
                as_bon(v1, v2 - 1) = CSng(ex.Rows(v1).Item(v2))
                co_occ(v1) += ex.Rows(v1).Item(v2) ^ 2
            Next
        Next

        ReDim fm(ex.Rows.Count - 1)

        For v1 = 0 To ex.Rows.Count - 1
            ' A row that is all zero gets norm 1, so it stays 0 instead of 0/0, which is NaN.
            If co_occ(v1) = 0 Then co_occ(v1) = 1
            For v2 = 0 To ex.Rows.Count - 1
                ' Each row is divided by its norm.
                as_bon(v1, v2) = CSng(as_bon(v1, v2) / Math.Sqrt(co_occ(v1)))
                ' fm accumulates column sums of the normalized rows. Example: row 3,4 has co_occ
                ' 25 and norm 5, and becomes 0.6,0.8.
                fm(v2) += as_bon(v1, v2)
            Next v2
        Next v1
        For v1 = 0 To ex.Rows.Count - 1
            For v2 = 0 To ex.Rows.Count - 1
                ' Subtracting fm(v2)/n shifts each column to mean zero; e.g. two rows holding 0.6
                ' and 0.8 in a column have mean 0.7 and become -0.1 and 0.1.
                as_bon(v1, v2) = CSng(as_bon(v1, v2) - fm(v2) / ex.Rows.Count)
            Next v2
        Next v1

        d5 = False
        q_cat = ex.Rows.Count - 1
        ' q_cat is the upper bound n-1 and is passed as both dimensions; the centered as_bon is
        ' handed over, and its cells are read after the call for export.
        ComputeCovariance(q_cat, q_cat, as_bon, d5)

        d5 = False

        ekj = New DataTable()
        '------- MATRICE PESI (X*X')
        ekj.Columns.Add(StringTable2.GetString(858466982))
        ekj.Columns.Add(StringTable2.GetString(858466994))
        ekj.Columns.Add(StringTable2.GetString(858392315))

        ' Every cell is written, diagonal included, giving (q_cat+1)^2 rows, with indexes shifted
        ' to start at 1 and the same three column names as the pair table in BuildPairCounts.
        For pcsj = 0 To q_cat
            For pcsj1 = 0 To q_cat
                Dim gcd As DataRow = ekj.NewRow()
                gcd.Item(StringTable2.GetString(858466982)) = pcsj + 1
                gcd.Item(StringTable2.GetString(858466994)) = pcsj1 + 1
                gcd.Item(StringTable2.GetString(858392315)) = as_bon(pcsj, pcsj1)

                ekj.Rows.Add(gcd)
            Next

        Next pcsj

        kt = True
        ExportPcaTables(ekj, q_cat + 1, kt)

    End Sub

End Module
