' Loads sparse entries from tables, normalizes them into a compressed slice layout, runs
' Calculator.SparseSvd and saves the first 11 components of each slice with its label.
' AnalysisMode picks the input source, the weighting, how many components are requested and the
' follow-up work. Mode 1 passes the loadings to Varimax, saves them with per-row sums of squares,
' then builds a symmetric distance matrix from another table and exports it through
' ExportCenteredCoordinates or TrainAndExportMap. Mode 3 writes three-dimensional points to a text
' file in WorkFolder and calls DataProcessor2.ClusterPoints. AppState.ProbePath is the shared
' argument for each LoadTable and ExecuteSql call, so it must be set immediately before each of
' them.
Partial Module ReportBuilder

    Public Sub RunAnalysis()
        Dim Mtable As System.Data.DataTable
        Dim LT As Integer
        Dim DOCstem() As Integer

        Dim Matrix(,) As Double
        Dim Matrix_bin(,) As Double
        Dim lbls() As String

        Dim row As System.Data.DataRow
        Dim GG() As Single

        Dim DSW As System.Data.DataTable
        Dim Matrix_rev(,) As Double
        Dim FileOUT2, FileOUT3 As String
        Dim DSW2 As System.Data.DataTable
        Dim A() As Integer
        Dim Nrow, Ncol As Integer
        Dim W() As Double
        Dim UW() As Integer
        Dim NcolSU3 As Integer

        Dim NcolX, Nta() As Integer
        Dim DOC() As Double

        Dim Coord(,) As Double
        Dim Ctable, Ptable As System.Data.DataTable
        Dim Xmat(,), Dist(,) As Double
        Dim Npts, Ndim As Integer

        ' ProbeLength is reset to 0 before ReadProbeLength gets it, and the result sets both Nrow
        ' (number of slices) and LT (size of DOCstem).
        AppState.ProbePath = StringTable2.GetString(858426761)
        AppState.ProbeLength = 0
        AppState.ReadProbeLength(AppState.ProbePath, AppState.ProbeLength)
        Nrow = CInt(AppState.ProbeLength)
        LT = CInt(AppState.ProbeLength)
        ReDim DOCstem(LT)
        AppState.ProbePath = StringTable2.GetString(857994485)
        DSW2 = AppState.LoadTable(AppState.ProbePath)
        ' DOCstem is filled by row position from Item(1); later lookups subtract 1 from a 1-based
        ' id to index it, so these rows must be ordered by that id.
        For i As Integer = 0 To DSW2.Rows.Count - 1
            DOCstem(i) = CInt(DSW2.Rows(i).Item(1))
        Next
        ' Mode 1 and the other modes read different entry tables; each row is one entry with a
        ' grouping id in Item(0), a 1-based index in Item(1) and a value in Item(2).
        AppState.ProbePath = If(AppState.AnalysisMode = 1, StringTable2.GetString(857994370), StringTable2.GetString(857995180))
        DSW = AppState.LoadTable(AppState.ProbePath)
        ' Ncol counts entries, not slices.
        Ncol = DSW.Rows.Count
        ReDim UW(Ncol - 1)
        ReDim W(Ncol - 1)
        ReDim A(Nrow)
        ReDim Nta(Nrow)
        ' Nta(id) counts how many entries carry each grouping id; ids up to Nrow fit since Nta has
        ' Nrow+1 slots.
        For i As Integer = 0 To DSW.Rows.Count - 1
            Nta(CInt(DSW.Rows(i).Item(0))) += 1
        Next
        For i As Integer = 0 To DSW.Rows.Count - 1
            UW(i) = CInt(DSW.Rows(i).Item(1) - 1)
            W(i) = CDbl(DSW.Rows(i).Item(2))
            ' Normalize for Cosine
            If AppState.AnalysisMode = 1 Then
                ' Divides by the square roots of both ids' DOCstem values: value 6 with stems 4
                ' and 9 becomes 6/(2*3) = 1.
                W(i) /= (Math.Sqrt(DOCstem(CInt(DSW.Rows(i).Item(0) - 1))) * Math.Sqrt(DOCstem(CInt(DSW.Rows(i).Item(1) - 1))))
            Else
                ' Other modes subtract the grouping id's DOCstem instead: value 6 with stem 4
                ' becomes 2.
                W(i) = (W(i) - DOCstem(CInt(DSW.Rows(i).Item(0) - 1)))
            End If
        Next

        ' A holds slice pointers: slice k of W and UW runs from A(k) to A(k+1)-1. With Nta(1)=2
        ' and Nta(2)=3, A(1)=2 and A(2)=5, so slice 0 holds entries 0..1 and slice 1 holds 2..4.
        ' A(Nrow) is pinned to Ncol so the last slice ends at the final entry. The slices line up
        ' only if the entry rows are sorted by Item(0).
        ReDim A(Nrow)
        A(0) = 0
        For i As Integer = 1 To Nrow - 1
            If i = 1 Then
                A(i) = Nta(i)
            Else
                A(i) = (Nta(i) + A(i - 1))
            End If
        Next
        A(Nrow) = Ncol
        ReDim GG(Nrow)

        Dim NrowS, NcolS As Integer

        NcolS = Nrow
        NrowS = LT
        ' First pass sums squares per slice into GG, second divides each entry by the slice
        ' length, giving unit-length slices: values 3 and 4 give GG=25 and become 0.6 and 0.8. Any
        ' exception is only shown in a message box and the run continues.
        Try
            For k As Integer = 0 To NcolS - 1
                For i As Integer = A(k) To A(k + 1) - 1
                    GG(k) += (W(i) ^ 2)
                Next
            Next
            For k As Integer = 0 To NcolS - 1
                For i As Integer = A(k) To A(k + 1) - 1
                    W(i) = W(i) / Math.Sqrt(GG(k))
                    ' An all-zero slice gives 0/0 = NaN, and those entries become 0.0005.
                    If Double.IsNaN(W(i)) Then W(i) = 0.0005
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        NcolSU3 = 0
        ' Mode 1 requests 11 components and keeps all 11; other modes request 50 but only the
        ' first 11 (NcolSU3) reach the output tables.
        If AppState.AnalysisMode = 1 Then
            AppState.ComponentCount = 11
            NcolSU3 = AppState.ComponentCount
        Else
            AppState.ComponentCount = 50
            NcolSU3 = 11
        End If

        NcolX = NcolS

        DOC = New Double(AppState.ComponentCount) {}
        ' Matrix is indexed (component, slice), which is how Matrix_rev reads it after the SVD
        ' call.
        Matrix = New Double(AppState.ComponentCount - 1, NcolX) {}

        ' Receives the slice data built above (UW indices, A pointers, W values, Ncol entries)
        ' with NcolX given for both dimensions; Matrix is read afterwards as its result.
        Calculator.SparseSvd(NcolX, NcolX, Ncol, UW, A, W, DOC, Matrix)

        AppState.ProbePath = StringTable2.GetString(858447495)
        DSW = AppState.LoadTable(AppState.ProbePath)
        ' Label i goes with output row i, so the label table's row order must match the slice
        ' order.
        ReDim lbls(NcolS)
        For i As Integer = 0 To DSW.Rows.Count - 1
            lbls(i) = CStr(DSW.Rows(i).Item(0))
        Next

        ' The same key that is refreshed here is the one the new table is saved under further
        ' down.
        AppState.RefreshTable(StringTable2.GetString(858431740))
        AppState.ProbePath = StringTable2.GetString(857994819)
        AppState.ExecuteSql(AppState.ProbePath)
        Mtable = New System.Data.DataTable

        ' The label column takes one type name and the eleven value columns share another; the
        ' same column keys address the fields when rows are filled.
        Mtable.Columns.Add(StringTable2.GetString(858444171), Type.GetType(StringTable2.GetString(858415303)))
        Mtable.Columns.Add(StringTable2.GetString(858444183), Type.GetType(StringTable2.GetString(858440778)))
        Mtable.Columns.Add(StringTable2.GetString(858421684), Type.GetType(StringTable2.GetString(858440778)))
        Mtable.Columns.Add(StringTable2.GetString(858421633), Type.GetType(StringTable2.GetString(858440778)))
        Mtable.Columns.Add(StringTable2.GetString(858443875), Type.GetType(StringTable2.GetString(858440778)))
        Mtable.Columns.Add(StringTable2.GetString(857994912), Type.GetType(StringTable2.GetString(858440778)))
        Mtable.Columns.Add(StringTable2.GetString(857994925), Type.GetType(StringTable2.GetString(858440778)))
        Mtable.Columns.Add(StringTable2.GetString(857994942), Type.GetType(StringTable2.GetString(858440778)))
        Mtable.Columns.Add(StringTable2.GetString(857994891), Type.GetType(StringTable2.GetString(858440778)))
        Mtable.Columns.Add(StringTable2.GetString(857994900), Type.GetType(StringTable2.GetString(858440778)))
        Mtable.Columns.Add(StringTable2.GetString(857737569), Type.GetType(StringTable2.GetString(858440778)))
        Mtable.Columns.Add(StringTable2.GetString(857737586), Type.GetType(StringTable2.GetString(858440778)))
        ReDim Matrix_rev(NcolX, NcolSU3 - 1)

        ' Each output row transposes one Matrix column into components 0..10, rounded to 5
        ' decimals, so 0.1234567 is stored as 0.12346.
        For i As Integer = 0 To NcolX - 1
            For k As Integer = 0 To NcolSU3 - 1
                Matrix_rev(i, k) = Math.Round(Matrix(k, i), 5)
            Next
            row = Mtable.NewRow()
            row(StringTable2.GetString(858444171)) = lbls(i)
            row(StringTable2.GetString(858444183)) = Matrix_rev(i, 0)
            row(StringTable2.GetString(858421684)) = Matrix_rev(i, 1)
            row(StringTable2.GetString(858421633)) = Matrix_rev(i, 2)
            row(StringTable2.GetString(858443875)) = Matrix_rev(i, 3)
            row(StringTable2.GetString(857994912)) = Matrix_rev(i, 4)
            row(StringTable2.GetString(857994925)) = Matrix_rev(i, 5)
            row(StringTable2.GetString(857994942)) = Matrix_rev(i, 6)
            row(StringTable2.GetString(857994891)) = Matrix_rev(i, 7)
            row(StringTable2.GetString(857994900)) = Matrix_rev(i, 8)
            row(StringTable2.GetString(857737569)) = Matrix_rev(i, 9)
            row(StringTable2.GetString(857737586)) = Matrix_rev(i, 10)
            Mtable.Rows.Add(row)
        Next
        FileOUT2 = StringTable2.GetString(858431740)
        AppState.SaveTable(Mtable, FileOUT2)

        ' NrowS and NcolS are reused as component count and slice count, so Coord gets bounds
        ' (NcolX, 11).
        NrowS = NcolSU3
        NcolS = NcolX
        Coord = New Double(NcolS, NrowS) {}

        If AppState.AnalysisMode = 1 Then
            ' Matrix_bin is a 1-based copy of Matrix_rev with index 0 unused; Varimax gets this
            ' copy and Matrix_bin is what is read once it returns.
            ReDim Matrix_bin(NcolS, NrowS)
            For i As Integer = 1 To NcolX
                For k As Integer = 1 To NcolSU3
                    Matrix_bin(i, k) = Matrix_rev(i - 1, k - 1)
                Next
            Next
            Varimax(NcolSU3, NcolX, Matrix_bin)
            Dim SL(NcolS) As Double
            ' SL(i) sums the squared values of row i across all components, so a row of 0.6 and
            ' 0.8 gives 1.0.
            For i As Integer = 1 To NcolS
                For k As Integer = 1 To NrowS
                    SL(i) = SL(i) + (Matrix_bin(i, k) ^ 2)
                Next
            Next
            AppState.RefreshTable(StringTable2.GetString(857737596))
            AppState.ProbePath = StringTable2.GetString(857737549)
            AppState.ExecuteSql(AppState.ProbePath)

            Mtable = New System.Data.DataTable

            Mtable.Columns.Add(StringTable2.GetString(858444171), Type.GetType(StringTable2.GetString(858415303)))
            Mtable.Columns.Add(StringTable2.GetString(857737655), Type.GetType(StringTable2.GetString(858440778)))
            Mtable.Columns.Add(StringTable2.GetString(858421684), Type.GetType(StringTable2.GetString(858440778)))
            Mtable.Columns.Add(StringTable2.GetString(858421633), Type.GetType(StringTable2.GetString(858440778)))
            Mtable.Columns.Add(StringTable2.GetString(858443875), Type.GetType(StringTable2.GetString(858440778)))
            Mtable.Columns.Add(StringTable2.GetString(857994912), Type.GetType(StringTable2.GetString(858440778)))
            Mtable.Columns.Add(StringTable2.GetString(857994925), Type.GetType(StringTable2.GetString(858440778)))
            Mtable.Columns.Add(StringTable2.GetString(857994942), Type.GetType(StringTable2.GetString(858440778)))
            Mtable.Columns.Add(StringTable2.GetString(857994891), Type.GetType(StringTable2.GetString(858440778)))
            Mtable.Columns.Add(StringTable2.GetString(857994900), Type.GetType(StringTable2.GetString(858440778)))
            Mtable.Columns.Add(StringTable2.GetString(857737569), Type.GetType(StringTable2.GetString(858440778)))
            Mtable.Columns.Add(StringTable2.GetString(857737586), Type.GetType(StringTable2.GetString(858440778)))

            ' SL fills the second column, which leaves room for Matrix_bin components 1 to 10 in
            ' the remaining ten.
            For i As Integer = 1 To NcolS
                row = Mtable.NewRow()
                row(StringTable2.GetString(858444171)) = lbls(i - 1)
                row(StringTable2.GetString(857737655)) = SL(i)
                row(StringTable2.GetString(858421684)) = Matrix_bin(i, 1)
                row(StringTable2.GetString(858421633)) = Matrix_bin(i, 2)
                row(StringTable2.GetString(858443875)) = Matrix_bin(i, 3)
                row(StringTable2.GetString(857994912)) = Matrix_bin(i, 4)
                row(StringTable2.GetString(857994925)) = Matrix_bin(i, 5)
                row(StringTable2.GetString(857994942)) = Matrix_bin(i, 6)
                row(StringTable2.GetString(857994891)) = Matrix_bin(i, 7)
                row(StringTable2.GetString(857994900)) = Matrix_bin(i, 8)
                row(StringTable2.GetString(857737569)) = Matrix_bin(i, 9)
                row(StringTable2.GetString(857737586)) = Matrix_bin(i, 10)
                Mtable.Rows.Add(row)
            Next
            FileOUT3 = StringTable2.GetString(857737596)
            AppState.SaveTable(Mtable, FileOUT3)

            ' Two refresh and SQL steps run before Ctable is loaded from the next ProbePath.
            AppState.RefreshTable(StringTable2.GetString(857737603))
            AppState.ProbePath = StringTable2.GetString(857737613)
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.RefreshTable(StringTable2.GetString(858426429))
            AppState.ProbePath = StringTable2.GetString(857737248)
            AppState.ExecuteSql(AppState.ProbePath)

            AppState.ProbePath = StringTable2.GetString(857737374)
            Ctable = AppState.LoadTable(AppState.ProbePath)
            NrowS = Ctable.Rows.Count
            ' Only Items 1 to 3 of each row are copied into the 1-based Xmat, while
            ' EuclideanDistanceMatrix is told NcolS, the column count minus one.
            NcolS = Ctable.Columns.Count - 1
            Xmat = New Double(NrowS, NcolS) {}
            Dist = New Double(NrowS, NrowS) {}
            For i As Integer = 0 To Ctable.Rows.Count - 1
                Xmat(i + 1, 1) = CDbl(Ctable.Rows(i).Item(1))
                Xmat(i + 1, 2) = CDbl(Ctable.Rows(i).Item(2))
                Xmat(i + 1, 3) = CDbl(Ctable.Rows(i).Item(3))
            Next
            EuclideanDistanceMatrix(NrowS, NcolS, Xmat, Dist)
            ' Copies each Dist(i,k) with i<k onto Dist(k,i); the later i>k passes rewrite
            ' identical values, so the matrix ends symmetric from its upper triangle.
            For i As Integer = 1 To NrowS
                For k As Integer = 1 To NrowS
                    Dist(k, i) = Dist(i, k)
                Next
            Next
            ' UseMap chooses which routine consumes the distance matrix; both receive the same
            ' NrowS and Dist.
            If Not AppState.UseMap Then
                ExportCenteredCoordinates(NrowS, Dist)
            Else
                TrainAndExportMap(NrowS, Dist)
            End If
        End If

        ' Mode 3 copies Items 1 to 3 of each Ptable row into the 1-based Coord and writes them as
        ' text: a header holding point count and dimension, then one line per point.
        If AppState.AnalysisMode = 3 Then
            AppState.ProbePath = StringTable2.GetString(857738075)
            Ptable = AppState.LoadTable(AppState.ProbePath)
            Npts = Ptable.Rows.Count
            Ndim = 3
            For i As Integer = 0 To Ptable.Rows.Count - 1
                For k As Integer = 1 To Ndim
                    Coord(i + 1, k) = CDbl(Ptable.Rows(i).Item(k))
                Next
            Next
            ' With the file removed before opening, the append-mode StreamWriter starts from an
            ' empty file.
            AppState.DeleteIfExists(AppState.WorkFolder & StringTable2.GetString(858415475))
            Try
                Dim FileName As String = AppState.WorkFolder & StringTable2.GetString(858415475)
                AppState.DeleteIfExists((FileName))
                Using sw As New System.IO.StreamWriter(FileName, True)
                    sw.WriteLine(CStr(Npts) & StringTable2.GetString(858397869) & CStr(Ndim))
                    For i As Integer = 1 To Npts
                        Dim Line As String = String.Empty
                        For k As Integer = 1 To Ndim
                            ' Each coordinate is formatted, has one substring replaced by another,
                            ' and is followed by the separator, including after the last value.
                            Line = Line & Replace(Format(Coord(i, k), StringTable2.GetString(858393088)), StringTable2.GetString(858393101), StringTable2.GetString(858393109)) & StringTable2.GetString(858397869)
                        Next
                        sw.WriteLine(Line)
                    Next
                    sw.Close()
                End Using
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            ' ClusterPoints gets only the count of 5 and a zeroed Centers array with bounds (5,
            ' 3); the points are not passed in this call.
            AppState.DimensionCount = CShort(Ndim)
            AppState.ClusterCount = 5
            Dim Centers(,) As Double = New Double(AppState.ClusterCount, AppState.DimensionCount) {}
            DataProcessor2.ClusterPoints(AppState.ClusterCount, Centers)
        End If

        ' Refreshes five tables at the end, including both tables saved above.
        AppState.RefreshTable(StringTable2.GetString(857737996))
        AppState.RefreshTable(StringTable2.GetString(858431740))
        AppState.RefreshTable(StringTable2.GetString(857737596))
        AppState.RefreshTable(StringTable2.GetString(857737603))
        AppState.RefreshTable(StringTable2.GetString(857738210))
    End Sub

End Module
