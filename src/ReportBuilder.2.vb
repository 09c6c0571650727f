' Builds keyword relation tables from an ordered list of (keyword id, context unit) rows, and
' computes products between unit-length rows of a sparse matrix. The two Build subs follow the
' same path: run preparatory queries through AppState, read the matrix size as a scalar, load the
' id and group columns into arrays, count pairs inside a forward window that stops at the first
' row of another unit, fold the counts into a symmetric matrix, and save each off-diagonal cell at
' or above AppState.elr(48) through SaveResultTable. BuildCoOccurrenceTable also tallies how often
' each id occurs and writes those tallies into a frequency table fetched over its own
' SqlConnection. ComputeCorrespondence scales each row of values to unit length and, unless
' AppState.elr(38) is 38, fills result with products between rows. Queries and saves read
' AppState.ProbePath, ScalarResult and TableName, so each is set just before the call that uses
' it.
Imports System.Data.SqlClient

Partial Module ReportBuilder

#Region "Tabelle di cooccorrenza"

    ' costruisce la tabella delle cooccorrenze tra parole chiave entro la stessa unita' di contesto
    Public Sub BuildCoOccurrenceTable()

        Dim firstId As Integer
        Dim adapter As SqlDataAdapter
        Dim secondId As Integer
        Dim askFlag As Short
        Dim connString As String
        Dim rowCount As Integer
        Dim resultTable As DataTable
        Dim i As Long
        Dim ids(), groups() As Long
        Dim j As Long
        Dim size As Integer
        Dim counts() As Integer
        Dim matrix(,) As Integer
        Dim window As Short
        Dim cmd As SqlCommand
        Dim cnn As SqlConnection
        Dim sourceTable, freqTable As DataTable
        Dim row As DataRow
        Dim Tprogress As String = StringTable2.awk(858434067)

        AppState.ShowProgress(Tprogress)

        ' When AppState.LoadMode is 3 the first preparatory query is skipped; otherwise the query
        ' that runs depends on whether AppState.ekz(1) is empty.
        If AppState.LoadMode <> 3 Then
            Tprogress = StringTable2.awk(858429046)
            AppState.ShowProgress(Tprogress)
            If AppState.ekz(1) = String.Empty Then
                AppState.ProbePath = StringTable2.awk(857975043)
            Else
                AppState.ProbePath = StringTable2.awk(857975203)
            End If
            AppState.ExecuteQuery(AppState.ProbePath)
        End If

        Tprogress = StringTable2.awk(857974829)
        AppState.ShowProgress(Tprogress)

        AppState.ProbePath = StringTable2.awk(857974845)
        AppState.ExecuteQuery(AppState.ProbePath)

        askFlag = 0

        AppState.ProbePath = StringTable2.awk(858426761)
        AppState.ScalarResult = 0
        AppState.QueryScalar(AppState.ProbePath, AppState.ScalarResult)
        size = CInt(AppState.ScalarResult)

        ' Both arrays span 0 to size, so ids 1 to size index them directly; row and column 0 lie
        ' outside the loops that symmetrize and save.
        ReDim matrix(size, size)
        ' The window is fixed here, so a row is paired with at most the next 2000 rows of its
        ' unit.
        window = 2000
        ReDim counts(size)

        Tprogress = StringTable2.awk(858468364)
        If AppState.IsOptionSet(Tprogress) Then
            askFlag = 1
        End If

        If AppState.ekz(1) = String.Empty Then
            AppState.ProbePath = StringTable2.awk(857975669)
        Else
            If AppState.ekz(2) <> StringTable2.awk(858392959) Then
                AppState.ProbePath = StringTable2.awk(857975734)
            Else
                AppState.ProbePath = StringTable2.awk(857975484)
            End If
        End If

        sourceTable = AppState.QueryTable(AppState.ProbePath)
        rowCount = sourceTable.Rows.Count

        ' With no rows this declares empty arrays and the loops below do nothing.
        ReDim ids(rowCount - 1)
        ReDim groups(rowCount - 1)

        ' The rows must arrive grouped, with each unit's rows next to each other, because the
        ' window below stops at the first change of group.
        For i = 0 To rowCount - 1
            ids(i) = CLng(sourceTable.Rows(CInt(i))(0))
            groups(i) = CLng(sourceTable.Rows(CInt(i))(1))
        Next

        firstId = 0
        secondId = 0

        ' An exception, such as an id above size, stops counting at that row; its message is shown
        ' and nothing is saved.
        Try
            For i = 0 To rowCount - 1
                firstId = CInt(ids(i))
                ' Every occurrence is tallied here, including ids in a unit of one row, which
                ' never enter the matrix.
                counts(firstId) = counts(firstId) + 1
                For j = 1 To window
                    If i + j <= rowCount - 1 Then
                        ' conta solo se appartiene alla stessa unita' di contesto
                        If groups(i + j) = groups(i) Then
                            secondId = CInt(ids(i + j))
                            ' Only the earlier row's id is the first index, so the raw matrix
                            ' counts each pair in one direction; a repeated id pairs with itself
                            ' and lands on the diagonal.
                            matrix(firstId, secondId) = matrix(firstId, secondId) + 1
                        Else
                            ' For groups 5, 5, 7, 5, row 0 pairs only with row 1; the last 5 is
                            ' never reached from row 0.
                            Exit For
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try

        ' rende la matrice simmetrica
        For i = 1 To size
            For j = 1 To size
                ' This pass adds in place: with matrix(2,5)=3 and matrix(5,2)=1, cell (2,5)
                ' becomes 4, then (5,2) becomes 1+4=5, and each diagonal cell doubles.
                matrix(i, j) = matrix(i, j) + matrix(j, i)
            Next
        Next

        For i = 1 To size
            For j = 1 To size
                ' Copying back repairs the uneven first pass: (5,2) is set to 4 from (2,5), then
                ' (2,5) is rewritten with 4, so both cells hold the sum of both directions.
                matrix(j, i) = matrix(i, j)
            Next
        Next

        Tprogress = StringTable2.awk(858433748)
        AppState.ShowProgress(Tprogress)

        Tprogress = StringTable2.awk(858434276)
        AppState.ShowProgress(Tprogress)

        AppState.ProbePath = StringTable2.awk(857976235)
        AppState.ExecuteQuery(AppState.ProbePath)

        resultTable = New DataTable()
        resultTable.Columns.Add(StringTable2.awk(858466982))
        resultTable.Columns.Add(StringTable2.awk(858466994))
        resultTable.Columns.Add(StringTable2.awk(858392315))

        ' A threshold of 0 is raised to 1 so pairs that never co-occur are not saved; the new
        ' value stays in AppState.elr(48) for later calls.
        If AppState.elr(48) = 0 Then
            AppState.elr(48) = 1
        End If

        For i = 1 To size
            For j = 1 To size
                ' non mette dati sulla diagonale
                If i <> j And matrix(i, j) >= AppState.elr(48) Then
                    row = resultTable.NewRow()
                    ' Because the matrix is symmetric, each unordered pair is written twice, as
                    ' (i, j) and as (j, i), with the same count.
                    row(StringTable2.awk(858466982)) = i
                    row(StringTable2.awk(858466994)) = j
                    row(StringTable2.awk(858392315)) = matrix(i, j)
                    resultTable.Rows.Add(row)
                End If
            Next
        Next

        AppState.TableName = StringTable2.awk(858434276)
        ' SaveResultTable stores the table under the name set on the line above.
        AppState.SaveResultTable(resultTable, AppState.TableName)

        Tprogress = StringTable2.awk(858434874)
        AppState.ShowProgress(Tprogress)

        ' This extra query runs only when AppState.IsAvailable reports true for the two given
        ' names.
        If AppState.IsAvailable(StringTable2.awk(858429046), StringTable2.awk(858551580)) Then
            AppState.ProbePath = StringTable2.awk(857975924)
            AppState.ExecuteQuery(AppState.ProbePath)
        End If

        AppState.ProbePath = StringTable2.awk(857975850)
        AppState.ExecuteQuery(AppState.ProbePath)

        AppState.ProbePath = StringTable2.awk(857976004)
        ' The connection string is the three AppState parts joined in this order with no separator
        ' added.
        connString = AppState.ConnectionProvider & AppState.ConnectionOptions & AppState.ConnectionSource

        adapter = New SqlDataAdapter()
        cnn = New SqlConnection(connString)
        freqTable = New DataTable()

        Try
            cnn.Open()
            cmd = New SqlCommand(AppState.ProbePath, cnn)
            adapter.SelectCommand = cmd
            adapter.Fill(freqTable)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        Finally
            ' cmd is still Nothing when Open throws, hence the check before disposing it.
            If cmd IsNot Nothing Then cmd.Dispose()
            adapter.Dispose()
            cnn.Dispose()
        End Try

        ' scrive le frequenze delle parole chiave
        For i = 1 To freqTable.Rows.Count
            ' Row r-1 gets counts(r), so the query must return one row per id in ascending order,
            ' starting at 1. If the fill fails the sub returns before this loop and nothing is saved.
            freqTable.Rows(CInt(i - 1))(1) = counts(CInt(i))
        Next

        Tprogress = StringTable2.awk(858434874)
        AppState.ShowProgress(Tprogress)

        AppState.ProbePath = StringTable2.awk(857975954)
        AppState.ExecuteQuery(AppState.ProbePath)

        AppState.TableName = StringTable2.awk(858434874)
        ' freqTable now carries the per-id tallies in column 1 and is saved over the name set just
        ' above.
        AppState.SaveResultTable(freqTable, AppState.TableName)

        Tprogress = StringTable2.awk(858429046)
        AppState.ShowProgress(Tprogress)

        ' The last query runs after both tables are saved, then two progress messages close the
        ' run.
        AppState.ProbePath = StringTable2.awk(857976590)
        AppState.ExecuteQuery(AppState.ProbePath)

        Tprogress = StringTable2.awk(858434874)
        AppState.ShowProgress(Tprogress)

        Tprogress = StringTable2.awk(857974829)
        AppState.ShowProgress(Tprogress)

    End Sub

    ' costruisce la tabella delle sequenze (predecessori e successori) tra parole chiave
    Public Sub BuildTransitionTable()

        Dim rowCount As Integer = 0
        Dim ids() As Long = Nothing
        Dim groups() As Long = Nothing
        Dim askFlag As Short
        Dim resultTable As DataTable
        Dim i, j, size As Integer
        Dim matrix(,) As Integer
        Dim window As Short
        Dim transitions As Integer
        Dim sourceTable As DataTable
        Dim row As DataRow
        Dim Tprogress As String = StringTable2.awk(858434067)

        AppState.ShowProgress(Tprogress)

        Tprogress = StringTable2.awk(858429046)
        AppState.ShowProgress(Tprogress)

        ' Unlike the co-occurrence sub, this preparatory query always runs, whatever
        ' AppState.LoadMode holds.
        If AppState.ekz(1) = String.Empty Then
            AppState.ProbePath = StringTable2.awk(857975043)
        Else
            AppState.ProbePath = StringTable2.awk(857976746)
        End If
        AppState.ExecuteQuery(AppState.ProbePath)

        Tprogress = StringTable2.awk(857974829)
        AppState.ShowProgress(Tprogress)

        AppState.ProbePath = StringTable2.awk(857974845)
        AppState.ExecuteQuery(AppState.ProbePath)

        askFlag = 0

        AppState.ProbePath = StringTable2.awk(858426761)
        AppState.ScalarResult = 0
        AppState.QueryScalar(AppState.ProbePath, AppState.ScalarResult)
        size = CInt(AppState.ScalarResult)

        ReDim matrix(size, size)
        ' A window of 0 counts no pair, so an unset slot takes 2000 as GALLEFEN.Functions'
        ' BuildReportTables does. CShort throws an overflow if the setting is above 32767.
        If AppState.elr(49) > 0 Then window = CShort(AppState.elr(49)) Else window = 2000

        Tprogress = StringTable2.awk(858468364)
        If AppState.IsOptionSet(Tprogress) Then
            askFlag = 1
        End If

        ' A failure here is shown with its full ToString and the sub carries on with whatever
        ' rowCount and arrays were set; the Finally closes AppState.Connection either way.
        Try
            If AppState.ekz(1) = String.Empty Then
                AppState.ProbePath = StringTable2.awk(857976373)
            Else
                If AppState.ekz(2) <> StringTable2.awk(858392959) Then
                    AppState.ProbePath = StringTable2.awk(857973075)
                Else
                    AppState.ProbePath = StringTable2.awk(857972814)
                End If
            End If

            sourceTable = AppState.QueryTable(AppState.ProbePath)
            rowCount = sourceTable.Rows.Count

            ' These arrays get one slot more than there are rows; slot rowCount stays 0, and the
            ' ids(i + j) > 0 test below treats it as the end of the data, so i + j <= rowCount
            ' never reads past the arrays.
            ReDim ids(rowCount)
            ReDim groups(rowCount)

            For i = 0 To rowCount - 1
                ids(i) = CLng(sourceTable.Rows(i)(0))
                groups(i) = CLng(sourceTable.Rows(i)(1))
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        Finally
            AppState.Connection.Close()
        End Try

        transitions = 0

        Try
            For i = 0 To rowCount - 1
                ' The last row has no successor, so it is skipped and not counted in transitions.
                If i = rowCount - 1 Then
                    Exit For
                End If
                For j = 1 To window
                    If i + j <= rowCount Then
                        ' conta solo se appartiene alla stessa unita' di contesto
                        If groups(i + j) = groups(i) And ids(i + j) > 0 Then
                            ' Before symmetrizing, matrix(a, b) counts a preceding b within the
                            ' window; a zero id also ends the window like a change of unit.
                            matrix(CInt(ids(i)), CInt(ids(i + j))) = matrix(CInt(ids(i)), CInt(ids(i + j))) + 1
                        Else
                            Exit For
                        End If
                    End If
                Next
                ' transitions ends as rowCount - 1 for any non-empty input, so 5 rows give 4, and
                ' 0 rows give 0.
                transitions = transitions + 1
            Next

            ' rende la matrice simmetrica
            For i = 1 To size
                For j = 1 To size
                    matrix(i, j) = matrix(i, j) + matrix(j, i)
                Next
            Next

            For i = 1 To size
                For j = 1 To size
                    matrix(j, i) = matrix(i, j)
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try

        Tprogress = StringTable2.awk(858434123)
        AppState.ShowProgress(Tprogress)

        Tprogress = StringTable2.awk(858434276)
        AppState.ShowProgress(Tprogress)

        AppState.ProbePath = StringTable2.awk(857976235)
        AppState.ExecuteQuery(AppState.ProbePath)

        AppState.ProbePath = StringTable2.awk(857973608)
        AppState.ExecuteQuery(AppState.ProbePath)

        ' The transition count is spliced as text between two fixed query parts.
        AppState.ProbePath = StringTable2.awk(857973590) & CStr(transitions) & StringTable2.awk(858397353)
        AppState.ExecuteQuery(AppState.ProbePath)

        resultTable = New DataTable()
        resultTable.Columns.Add(StringTable2.awk(858466982))
        resultTable.Columns.Add(StringTable2.awk(858466994))
        resultTable.Columns.Add(StringTable2.awk(858392315))

        ' This sub does not raise AppState.elr(48); if it is 0 here every off-diagonal cell, zeros
        ' included, is written.
        For i = 1 To size
            For j = 1 To size
                ' non mette dati sulla diagonale
                If i <> j And matrix(i, j) >= AppState.elr(48) Then
                    row = resultTable.NewRow()
                    row(StringTable2.awk(858466982)) = i
                    row(StringTable2.awk(858466994)) = j
                    row(StringTable2.awk(858392315)) = matrix(i, j)
                    resultTable.Rows.Add(row)
                End If
            Next
        Next

        AppState.TableName = StringTable2.awk(858434276)
        ' Saved over the same name the co-occurrence sub uses for its pair table.
        AppState.SaveResultTable(resultTable, AppState.TableName)

        Tprogress = StringTable2.awk(858434874)
        AppState.ShowProgress(Tprogress)

        ' After the pair table is saved, two more queries run, each preceded by a progress
        ' message.
        AppState.ProbePath = StringTable2.awk(857973557)
        AppState.ExecuteQuery(AppState.ProbePath)

        Tprogress = StringTable2.awk(858429046)
        AppState.ShowProgress(Tprogress)

        AppState.ProbePath = StringTable2.awk(857973304)
        AppState.ExecuteQuery(AppState.ProbePath)

        Tprogress = StringTable2.awk(858434874)
        AppState.ShowProgress(Tprogress)

        Tprogress = StringTable2.awk(857974829)
        AppState.ShowProgress(Tprogress)

    End Sub

#End Region

#Region "matrice"

    ' normalizza i valori per riga e calcola i prodotti tra le righe
    Public Function ComputeCorrespondence(ByRef count As Single, ByRef pairs(,) As Double, ByRef values(,) As Double, ByRef result(,) As Double, ByRef normalized(,) As Double) As Object

        ' Results come back through the ByRef arrays; the function itself has no Return and so
        ' yields Nothing. The wait cursor and progress form are restored and closed only in the
        ' branch that builds result.
        Cursor.Current = Cursors.WaitCursor

        FormHost.Current.ProgressForm.Text = AppState.Messages(1240)
        FormHost.Current.ProgressForm.HeaderLabel.Text = AppState.Messages(422) & StringTable2.awk(857973456)
        FormHost.Current.ProgressForm.MessageLabel.Text = UCase(AppState.Messages(219))
        FormHost.Current.ProgressForm.HeaderLabel.Visible = True
        FormHost.Current.ProgressForm.MessageLabel.Visible = True
        FormHost.Current.ProgressForm.InfoLabel.Visible = False
        FormHost.Current.ProgressForm.FirstOption.Visible = False
        FormHost.Current.ProgressForm.SecondOption.Visible = False
        FormHost.Current.ProgressForm.ThirdOption.Visible = False
        FormHost.Current.ProgressForm.OkButton.Visible = False
        FormHost.Current.ProgressForm.ProgressIndicator.Visible = True
        FormHost.Current.ProgressForm.Show()
        FormHost.Current.ProgressForm.Refresh()

        AppState.ProbePath = StringTable2.awk(858426761)
        AppState.ScalarResult = 0
        AppState.QueryScalar(AppState.ProbePath, AppState.ScalarResult)

        Dim fill As Integer
        Dim k, m, pos, rowPtr As Integer
        ' size comes from the same scalar query the Build subs use, and normalized is
        ' redimensioned 0 to size, so anything the caller put in it is dropped.
        Dim size As Integer = CInt(AppState.ScalarResult)

        ReDim normalized(size, size)

        ' colIndex, rowIndex and cellValue form a 1-based compact list of entries, and rowStart
        ' holds the position where each row's run begins.
        Dim squares(size) As Double
        Dim colIndex(CInt(count)) As Single
        Dim rowIndex(), rowStart() As Single
        Dim cellValue(CInt(count)) As Single

        ReDim rowStart(CInt(count + 1))
        ReDim rowIndex(CInt(count))

        ' pos and fill start at 1 and rise together; rowPtr starts at 2 because rowStart(1) is set
        ' by the first entry.
        rowPtr = 2
        pos = 1
        fill = 1

        ' somma dei quadrati per riga
        For k = 0 To CInt(count - 1)
            ' Column k of pairs holds the row id and column id of one entry, and count is how many
            ' entries there are; a row with values 3 and 4 gets a sum of squares of 25.
            squares(CInt(pairs(0, k))) = squares(CInt(pairs(0, k))) + values(CInt(pairs(0, k)), CInt(pairs(1, k))) ^ 2
        Next

        ' When AppState.elr(38) is 38 only normalized is filled, and result is left as passed in.
        If AppState.elr(38) = 38 Then
            For k = 0 To CInt(count - 1)
                ' Each value is divided by its row's length, so 3 and 4 become 0.6 and 0.8; a row
                ' whose squares sum to 0 gives NaN.
                normalized(CInt(pairs(0, k)), CInt(pairs(1, k))) = values(CInt(pairs(0, k)), CInt(pairs(1, k))) / Math.Sqrt(squares(CInt(pairs(0, k))))
            Next
        Else
            For k = 0 To CInt(count - 1)
                normalized(CInt(pairs(0, k)), CInt(pairs(1, k))) = values(CInt(pairs(0, k)), CInt(pairs(1, k))) / Math.Sqrt(squares(CInt(pairs(0, k))))

                rowIndex(fill) = CSng(pairs(0, k))
                colIndex(fill) = CSng(pairs(1, k))
                cellValue(fill) = CSng(normalized(CInt(pairs(0, k)), CInt(pairs(1, k))))
                fill = fill + 1

                ' inizio di ogni riga nella lista compatta
                If k = 0 Then
                    rowStart(1) = 1
                Else
                    ' A new run starts where the row id changes, so pairs must be sorted by row:
                    ' rows 2, 2, 5 give rowStart(1)=1, rowStart(2)=3 and rowPtr=3.
                    If rowIndex(pos) <> rowIndex(pos - 1) Then
                        rowStart(rowPtr) = pos
                        rowPtr = rowPtr + 1
                    End If
                End If
                pos = pos + 1
            Next

            ' k and pos are used as run ordinals and as row ids of normalized, so result(k, pos)
            ' is the product of rows k and pos when the rows with entries are numbered 1, 2, 3
            ' with none missing; unit rows (0.6, 0.8) and (1, 0) give 0.6. The last run is only
            ' reached as pos, so its unset end in rowStart is never read.
            For k = 1 To rowPtr - 1
                For pos = k + 1 To rowPtr - 1
                    For m = CInt(rowStart(k)) To CInt(rowStart(k + 1) - 1)
                        result(k, pos) = result(k, pos) + cellValue(m) * normalized(pos, CInt(colIndex(m)))
                    Next
                    ' Only the upper triangle is computed and mirrored, the diagonal is never
                    ' written, and products are added into result, so the caller must size it and
                    ' start it at zero.
                    result(pos, k) = result(k, pos)
                Next
            Next

            ' The progress header is changed for the second stage and the form redrawn just before
            ' it is closed.
            FormHost.Current.ProgressForm.Text = AppState.Messages(1240)
            FormHost.Current.ProgressForm.HeaderLabel.Text = AppState.Messages(422) & StringTable2.awk(857973431)
            FormHost.Current.ProgressForm.MessageLabel.Text = UCase(AppState.Messages(219))
            FormHost.Current.ProgressForm.HeaderLabel.Visible = True
            FormHost.Current.ProgressForm.MessageLabel.Visible = True
            FormHost.Current.ProgressForm.InfoLabel.Visible = False
            FormHost.Current.ProgressForm.FirstOption.Visible = False
            FormHost.Current.ProgressForm.SecondOption.Visible = False
            FormHost.Current.ProgressForm.ThirdOption.Visible = False
            FormHost.Current.ProgressForm.OkButton.Visible = False
            FormHost.Current.ProgressForm.ProgressIndicator.Visible = True
            FormHost.Current.ProgressForm.Show()
            FormHost.Current.ProgressForm.Refresh()

            Cursor.Current = Cursors.Default
            FormHost.Current.ProgressForm.Close()
        End If

    End Function

#End Region

End Module
