' Turns a pairwise matrix read from the database into two-dimensional plot points, and computes
' the products of one row of an occurrence matrix with every row. RunSammonMapping rebuilds
' working tables through SQL text from StringTable2 and fills a square distance matrix from two
' queries. It passes that matrix as jagged rows to GalleFen.SammonBis, can centre the two output
' columns on their medians, saves the points to two tables and calls LoadChart.
' ComputeCorrelations reads AppState.OccurrenceMatrix and AppState.SimilarityMatrix and writes the
' rows it keeps to one table. Both methods do their database work through AppState's ProbePath,
' DropTable, ExecuteSql and SaveTable.
Partial Friend NotInheritable Class MainForm10
    Inherits Form

#Region "  Initial settings"
    Private Sub RunSammonMapping()


        Cursor.Current = Cursors.WaitCursor

        ' Each DropTable is followed by ExecuteSql on text from StringTable2, so the tables read
        ' below are rebuilt on every run; AppState.ekz(19) is spliced into the first statement.
        Dim tableName As String = StringTable2.GetText(858426384)
        AppState.DropTable(tableName)
        Dim suffix As String = AppState.ekz(19)
        AppState.ProbePath = StringTable2.GetText(858426596) & suffix & StringTable2.GetText(858427185)
        AppState.ExecuteSql(AppState.ProbePath)
        tableName = StringTable2.GetText(858427164)
        AppState.DropTable(tableName)
        AppState.ProbePath = StringTable2.GetText(858427379)
        AppState.ExecuteSql(AppState.ProbePath)
        tableName = StringTable2.GetText(858426384)
        AppState.DropTable(tableName)
        AppState.ProbePath = StringTable2.GetText(858427269)
        AppState.ExecuteSql(AppState.ProbePath)

        'VALUES' MATRIX
        AppState.ProbePath = StringTable2.GetText(858426950)
        ' CountRows writes the query's row count into ProbeLength, which sets both n_rows and the
        ' last matrix index ix.
        AppState.ProbeLength = 0
        AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
        Dim n_rows = CInt(AppState.ProbeLength)
        Dim i As Integer = 0
        Dim ix = CInt(AppState.ProbeLength - 1)

        ' Starts as a full distance matrix, with 0 on the diagonal and 1000 elsewhere, so any pair
        ' the queries below do not supply keeps the largest distance.
        Dim M_values(ix, ix) As Double
        For i = 0 To ix
            For _columnIndex = 0 To ix
                If i = _columnIndex Then M_values(i, _columnIndex) = 0 Else M_values(i, _columnIndex) = 1000
            Next
        Next

        AppState.ProbeLength = 0
        AppState.ProbePath = StringTable2.GetText(858426892)
        Dim t09Tu = AppState.GetDataTable(AppState.ProbePath)
        For i = 0 To t09Tu.Rows.Count - 1
            ' Each row gives two 1-based indices and a value, turned into the distance (1 - value)
            ' * 1000: 0.8 becomes 200 and 1 becomes 0. Indices outside 1..n_rows raise an
            ' exception.
            M_values(t09Tu.Rows(i).Item(0) - 1, t09Tu.Rows(i).Item(1) - 1) = (1 - t09Tu.Rows(i).Item(2)) * 1000
        Next

        AppState.ProbePath = StringTable2.GetText(858423596)
        Dim t08Tnu = AppState.GetDataTable(AppState.ProbePath)
        ' Overwrites in the same way, so a pair returned by both queries keeps this later value.
        For i = 0 To t08Tnu.Rows.Count - 1
            M_values(t08Tnu.Rows(i).Item(0) - 1, t08Tnu.Rows(i).Item(1) - 1) = (1 - t08Tnu.Rows(i).Item(2)) * 1000
        Next


        ' Copies the square array into jagged rows, the form SammonBis is given.
        Dim Values = New List(Of Double())()
        i = 0
        While i < M_values.GetLength(0)
            Dim row = New Double(M_values.GetLength(0) - 1) {}
            Dim j2 = 0
            While j2 < M_values.GetLength(0)
                row(j2) = M_values(i, j2)
                ' Only the increment matters here; the result of Max is discarded.
                System.Math.Max(System.Threading.Interlocked.Increment(j2), j2 - 1)
            End While
            Values.Add(row)
            System.Math.Max(System.Threading.Interlocked.Increment(i), i - 1)
        End While
        Dim DatosOriginales As Double()() = Values.ToArray()


        ' Rnd(-1) followed by Randomize with a fixed seed resets the random sequence, so any Rnd
        ' draws start from the same state on every run.
        Rnd(-1)
        Randomize(0)
        Dim MatrizCoordenadasSammon = New GalleFen.SammonBis(DatosOriginales, 2, 1000)

        ' SMapping must run before Result is read, and Result is then read as one row of two
        ' coordinates per input row.
        MatrizCoordenadasSammon.SMapping()
        ' The scale grows tenfold on every call.
        AppState.PlotScale *= 10
        Dim MatrizResultados(2, ix) As Double
        ' Coordinates are filled only for modes 3 and 4; in any other mode every point is saved as
        ' (0, 0). Row 0 of MatrizResultados is never used.
        If AppState.emn = 3 Or AppState.emn = 4 Then
            Dim PrimeraColumna = New Double(ix) {}
            Dim SegundaColumna = New Double(ix) {}
            For i = 0 To ix
                PrimeraColumna(i) = MatrizCoordenadasSammon.Result()(i)(0)
                SegundaColumna(i) = MatrizCoordenadasSammon.Result()(i)(1)
            Next
            ' Subtracting the medians centres the points: a first column of 2, 5, 9 has median 5
            ' and becomes -3, 0, 4. The median is cast to Single before the shift.
            Dim ValorPromediosPrimeraColumna = CType(ReportBuilder.Median(PrimeraColumna), Single)
            Dim ValorPromediosSegundaColumna = CType(ReportBuilder.Median(SegundaColumna), Single)
            i = 0
            _columnIndex = 0

            For i = 0 To ix
                MatrizResultados(1, i) = PrimeraColumna(i) - ValorPromediosPrimeraColumna
                MatrizResultados(2, i) = SegundaColumna(i) - ValorPromediosSegundaColumna
            Next
        End If


        AppState.ProbePath = StringTable2.GetText(858423374)
        Dim dtContexts = AppState.GetDataTable(AppState.ProbePath)
        ' The loops below read only the first n_rows entries, so the context query must return at
        ' least n_rows rows, in matrix order.
        Dim context_IDs = New String(dtContexts.Rows.Count) {}

        For i = 0 To dtContexts.Rows.Count - 1
            context_IDs(i) = CStr(dtContexts.Rows(i).Item(0))
        Next

        tableName = StringTable2.GetText(858426811) : AppState.DropTable(tableName)
        tableName = StringTable2.GetText(858406051) : AppState.DropTable(tableName)
        AppState.ProbePath = StringTable2.GetText(858423299) : AppState.ExecuteSql(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetText(858423470) : AppState.ExecuteSql(AppState.ProbePath)


        ' data1 and data2 get the same columns and the same rows and are saved to two different
        ' tables.
        Dim data1 As New DataTable()
        data1.Columns.Add(StringTable2.GetText(858394103))
        data1.Columns.Add(StringTable2.GetText(858395803))
        data1.Columns.Add(StringTable2.GetText(858421684))
        data1.Columns.Add(StringTable2.GetText(858421633))

        Dim data2 As New DataTable()
        data2.Columns.Add(StringTable2.GetText(858394103))
        data2.Columns.Add(StringTable2.GetText(858395803))
        data2.Columns.Add(StringTable2.GetText(858421684))
        data2.Columns.Add(StringTable2.GetText(858421633))

        For i = 0 To n_rows - 1
            Dim nuovaRiga = data1.NewRow()
            nuovaRiga(StringTable2.GetText(858394103)) = StringTable2.GetText(858390850)
            nuovaRiga(StringTable2.GetText(858395803)) = UCase(context_IDs(i))
            ' Dividing by 1000 undoes the distance scale, so a centred coordinate of 250 is stored
            ' as 0.25.
            nuovaRiga(StringTable2.GetText(858421684)) = MatrizResultados(1, i) / 1000
            nuovaRiga(StringTable2.GetText(858421633)) = MatrizResultados(2, i) / 1000
            data1.Rows.Add(nuovaRiga)
        Next

        For i = 0 To n_rows - 1

            Dim nuovaRiga2 = data2.NewRow()
            nuovaRiga2(StringTable2.GetText(858394103)) = StringTable2.GetText(858390850)
            nuovaRiga2(StringTable2.GetText(858395803)) = UCase(context_IDs(i))
            nuovaRiga2(StringTable2.GetText(858421684)) = MatrizResultados(1, i) / 1000
            nuovaRiga2(StringTable2.GetText(858421633)) = MatrizResultados(2, i) / 1000
            data2.Rows.Add(nuovaRiga2)
        Next


        Dim table = StringTable2.GetText(858426811) : AppState.SaveTable(data1, table)
        table = StringTable2.GetText(858406051) : AppState.SaveTable(data2, table)

        ' Sets the chart modes in AppState and then redraws through LoadChart.
        AppState.ChartMode = 1 : AppState.DisplaySubMode = 1

        LoadChart()


    End Sub
#End Region

#Region "TERMS REDUCTION: UNDER CONSTRUCTION"
    ''' <summary>
    ''' Arrays are used 1-based; n1 must lie within 0..n2, and OccurrenceMatrix must accept indices
    ''' up to n2 in both dimensions.
    ''' </summary>
    Private Sub ComputeCorrelations(ByRef n1 As Short, ByRef n2 As Short)
        Dim nrows, m_righe As Short
        Dim help01(n2) As Short

        nrows = 0
        ' Collects in help01(1..nrows) the columns where row n1 has a positive occurrence, so the
        ' products below skip zero terms.
        For _rowIndex = 1 To n2
            If CDbl(AppState.OccurrenceMatrix(n1, _rowIndex)) > 0 Then
                nrows += 1
                help01(nrows) = _rowIndex
            End If
        Next

        Dim m_values(n2, n2) As Double
        For _rowIndex = 1 To nrows
            For j As Integer = 1 To n2
                ' m_values(n1, j) becomes the dot product of rows n1 and j: row n1 = (1, 0, 2) and
                ' row j = (3, 5, 1) give 1*3 + 2*1 = 5, the middle column being skipped. Only row
                ' n1 is filled.
                m_values(n1, j) += AppState.OccurrenceMatrix(n1, help01(_rowIndex)) * AppState.OccurrenceMatrix(j, help01(_rowIndex))
            Next
        Next

        Dim tableName As String = StringTable2.GetText(858424148)
        AppState.DropTable(tableName)
        AppState.ProbePath = StringTable2.GetText(858424107)
        AppState.ExecuteSql(AppState.ProbePath)


        Dim MatriceDiSupporto = New DataTable()
        MatriceDiSupporto.Columns.Add(StringTable2.GetText(858420900))
        MatriceDiSupporto.Columns.Add(StringTable2.GetText(858424259))
        MatriceDiSupporto.Columns.Add(StringTable2.GetText(858424270))
        MatriceDiSupporto.Columns.Add(StringTable2.GetText(858424282))

        Try
            For i As Integer = 1 To n2
                ' Keeps products above 0.025 that differ from row n1's product with itself, which
                ' drops j = n1 and any row with exactly that value; And evaluates both conditions.
                If m_values(n1, i) > 0.025 And m_values(n1, i) <> m_values(n1, n1) Then
                    Dim nuovaRiga = MatriceDiSupporto.NewRow()
                    nuovaRiga(StringTable2.GetText(858420900)) = n1
                    nuovaRiga(StringTable2.GetText(858424259)) = i
                    nuovaRiga(StringTable2.GetText(858424270)) = m_values(n1, i)
                    nuovaRiga(StringTable2.GetText(858424282)) = AppState.SimilarityMatrix(n1, i)
                    MatriceDiSupporto.Rows.Add(nuovaRiga)
                End If
            Next

        Catch ex As System.Exception
            ' A failure while building rows is shown to the user, and the rows added before it are
            ' still saved below.
            MessageBox.Show(ex.Message)
        End Try

        ' Saves into the table that was dropped and recreated at the start of this method.
        m_righe = MatriceDiSupporto.Rows.Count : Dim table = StringTable2.GetText(858424148) : AppState.SaveTable(MatriceDiSupporto, table)

    End Sub

#End Region

End Class
