' Tests of the computing modules (ReportBuilder, DataBootstrap, DataProcessor …) and of the
' numeric helpers they rest on, on small data made here.
Public Class ModulesTests

    ' --- entry points the windows call ---

    <Fact>
    Public Sub ComputeDistanceMatrix_ProportionalColumnsHaveCosineOne()
        ' AnalysisForm.BuildResultGrid: label column, then counts.
        Dim table As New DataTable
        table.Columns.Add("w") : table.Columns.Add("a", GetType(Integer)) : table.Columns.Add("b", GetType(Integer)) : table.Columns.Add("c", GetType(Integer))
        table.Rows.Add("x", 1, 2, 5) : table.Rows.Add("y", 3, 6, 0) : table.Rows.Add("z", 2, 4, 1)
        Dim cosine(,) As Double = Nothing, euclidean(,) As Double = Nothing
        ReportBuilder.ComputeDistanceMatrix(table, cosine, euclidean, True)
        Assert.Equal(1.0, cosine(1, 2), 5)
        Assert.Equal(0.0, euclidean(1, 2), 5)
        Assert.True(cosine(1, 3) < 0.5)
        ' Every row counts, the last one too: a . c = 1*5 + 3*0 + 2*1 = 7, over |a| = √14 and |c| = √26.
        Assert.Equal(7 / Math.Sqrt(14 * 26), cosine(1, 3), 5)
        Assert.Equal(cosine(1, 3), cosine(3, 1), 10)
        Assert.Equal(euclidean(1, 3), euclidean(3, 1), 10)
        ' The diagonal is left at 0: a column is not paired with itself.
        Assert.Equal(0.0, cosine(2, 2))
        Assert.Equal(Math.Sqrt(2 - 2 * cosine(1, 3)), euclidean(1, 3), 5)
        ' Neighbouring columns are measured too: b, the same direction as a, is as far from c as a is.
        Assert.Equal(euclidean(1, 3), euclidean(2, 3), 5)
        Assert.Equal(0, CInt(AppState.ReadMode))   ' the mode set for the count transform is put back to 0
    End Sub

    <Fact>
    Public Sub ComputeKernelWeights_ScoresEachClassOnEveryWordOfTheText()
        ' AnalysisForm's automatic pick: words by classes, the text's own counts last.
        Dim table As New DataTable
        table.Columns.Add("w") : table.Columns.Add("a", GetType(Integer)) : table.Columns.Add("b", GetType(Integer)) : table.Columns.Add("text", GetType(Integer))
        table.Rows.Add("x", 10, 0, 3) : table.Rows.Add("y", 8, 1, 2) : table.Rows.Add("z", 1, 9, 0) : table.Rows.Add("v", 1, 1, 1)
        Dim weights() As Double = Nothing
        ReportBuilder.ComputeKernelWeights(table, weights, True)
        ' 20/31 (11/24)^3 (9/24)^2 (2/24) against 11/31 (1/15)^3 (2/15)^2 (2/15), rescaled to sum 1.
        Assert.Equal(0.99966, weights(1), 4)
        Assert.Equal(0.00034, weights(2), 4)
        Assert.Equal(0, CInt(AppState.ReadMode))   ' the mode set for the count transform is put back to 0
        ' A long text (1,200 tokens), whose plain product would underflow to 0 for both classes.
        For Each row As DataRow In table.Rows
            row("text") = CInt(row("text")) * 200
        Next
        ReportBuilder.ComputeKernelWeights(table, weights, True)
        Assert.Equal(1.0, weights(1), 6)
        ' A table with a single class gives it all the weight (its share of the counts is 1).
        table.Columns.Remove("b")
        ReportBuilder.ComputeKernelWeights(table, weights, True)
        Assert.Equal(1.0, weights(1), 6)
    End Sub

    <Fact>
    Public Sub ComputeWeights_SumsToTheInertiaOfTheTable()
        ' ChartForm.LoadReportTable: matrix(group, term), one weight per term; a third group with no counts changes nothing.
        Dim m(3, 3) As Single
        m(1, 1) = 10 : m(1, 2) = 20 : m(1, 3) = 2
        m(2, 1) = 10 : m(2, 2) = 20 : m(2, 3) = 30
        Dim weights(3) As Single
        ReportBuilder.ComputeWeights(3, 3, weights, m, 2)
        Dim total As Double = 92, chi2 As Double = 0
        Dim rowSum() As Double = {0, 32, 60}, colSum() As Double = {0, 20, 40, 32}
        For r As Integer = 1 To 2
            For c As Integer = 1 To 3
                Dim e As Double = rowSum(r) * colSum(c) / total
                chi2 += (m(r, c) - e) ^ 2 / e
            Next
        Next
        Assert.Equal(chi2 / total, CDbl(weights(1) + weights(2) + weights(3)), 4)
        Assert.True(weights(3) > weights(1) AndAlso weights(3) > weights(2))
    End Sub

    <Fact>
    Public Sub NormalizePercentage_MakesRowProfiles_AndLeavesSmoothedCountsUnder1988()
        ' ChartForm.30 / AnalysisForm.2: matrix(row, column), flag on.
        Dim m(2, 2) As Single
        m(1, 1) = 1 : m(1, 2) = 3 : m(2, 1) = 0 : m(2, 2) = 0
        AppState.ReadMode = 0
        ReportBuilder.NormalizePercentage_MEANS_FREQ_ITEMS_STDEV(New Integer(2) {}, m, 2, 2, True)
        Assert.Equal(0.25F, m(1, 1), 5)
        Assert.Equal(0.75F, m(1, 2), 5)
        Assert.Equal(1, CInt(AppState.emr))
        ' With the flag off the counts stay.
        Dim counts(1, 2) As Single
        counts(1, 1) = 1 : counts(1, 2) = 3
        ReportBuilder.NormalizePercentage_MEANS_FREQ_ITEMS_STDEV(New Integer(1) {}, counts, 2, 1, False)
        Assert.Equal(1.0F, counts(1, 1))
        Dim smoothed(1, 1) As Single
        smoothed(1, 1) = 4
        AppState.ReadMode = 1988
        ReportBuilder.TransformCounts(New Integer(1) {}, smoothed, 1, 1, True)
        AppState.ReadMode = 0
        Assert.Equal(4.0F, smoothed(1, 1))
    End Sub

    <Fact>
    Public Sub StandardDeviation_IsTheSampleDeviation_AndZeroForOneValue()
        Assert.Equal(Math.Sqrt(32.0 / 7), ReportBuilder.StandardDeviation(New List(Of Double) From {2, 4, 4, 4, 5, 5, 7, 9}), 10)
        Assert.Equal(0.0, ReportBuilder.StandardDeviation(New List(Of Double) From {3}))
        Assert.Equal(Math.Sqrt(2), ReportBuilder.StandardDeviation(New List(Of Double) From {1, 3}), 10)
        Assert.Equal(3.0, ReportBuilder.SimilarityDenominator(3, 5))
    End Sub

    <Fact>
    Public Sub PrepareImport_SplitsThePath_AndRejectsAMissingFile()
        Dim path As String = System.IO.Path.GetTempFileName()
        Try
            Dim name As String = Nothing, folder As String = Nothing
            Assert.Equal(StringTable2.GetString(858354606), DataBootstrap.PrepareImport(path, name, folder))
            Assert.Equal(System.IO.Path.GetFileName(path), name)
            Assert.Equal(System.IO.Path.GetDirectoryName(path), folder)
            Dim missing As String = path & ".none"
            Assert.Equal(String.Empty, DataBootstrap.PrepareImport(missing, name, folder))
        Finally
            System.IO.File.Delete(path)
        End Try
    End Sub

    ' --- the rules the modules rest on ---

    <Fact>
    Public Sub SparseSvd_GivesSingularValuesAndVectors()
        Dim s(2) As Double, u(1, 2) As Double
        ' [[2, 1], [1, 2]] held column by column.
        Calculator.SparseSvd(2, 2, 4, New Integer() {0, 1, 0, 1}, New Integer() {0, 2, 4}, New Double() {2, 1, 1, 2}, s, u)
        Assert.Equal(3.0, s(0), 6)
        Assert.Equal(1.0, s(1), 6)
        Assert.Equal(Math.Sqrt(0.5), Math.Abs(u(0, 0)), 6)
        Assert.Equal(Math.Abs(u(0, 0)), Math.Abs(u(0, 1)), 6)
        ' Singular values 1 and 0.999, which the iteration leaves mixed: the last step separates them.
        Calculator.SparseSvd(2, 2, 4, New Integer() {0, 1, 0, 1}, New Integer() {0, 2, 4}, New Double() {0.9995, 0.0005, 0.0005, 0.9995}, s, u)
        Assert.Equal(1.0, s(0), 9)
        Assert.Equal(0.999, s(1), 9)
        Assert.Equal(Math.Sqrt(0.5), Math.Abs(u(1, 0)), 6)
        Assert.Equal(-u(1, 0), u(1, 1), 6)
        Assert.Equal(u(0, 0), u(0, 1), 6)
        ' Fewer axes than columns: the iteration finds the largest, [[1, 0, 0], [0, 3, 0], [0, 0, 2]] giving 3 and 2.
        Dim two(1, 2) As Double
        Calculator.SparseSvd(3, 3, 3, New Integer() {0, 1, 2}, New Integer() {0, 1, 2, 3}, New Double() {1, 3, 2}, s, two)
        Assert.Equal(3.0, s(0), 6)
        Assert.Equal(2.0, s(1), 6)
        Assert.Equal(1.0, two(0, 1), 6)
        Assert.Equal(1.0, two(1, 2), 6)
    End Sub

    <Fact>
    Public Sub ChiSquareTail_MatchesKnownQuantiles()
        Assert.Equal(0.05, Calculator2.ChiSquareTail(1, 3.841458820694124), 6)
        Assert.Equal(Math.Exp(-1), Calculator2.ChiSquareTail(2, 2), 8)
        Assert.Equal(0.8012519569012008, Calculator2.ChiSquareTail(3, 1), 8)
        Assert.Equal(1.0, Calculator2.ChiSquareTail(3, 0))
    End Sub

    <Fact>
    Public Sub Clusterer_JoinsTheClosePairs_AndRefusesASingleCase()
        ' Condensed distances, column by column: (2,1) (3,1) (4,1) (3,2) (4,2) (4,3).
        Dim d() As Double = {0, 0.1, 0.9, 0.8, 0.85, 0.95, 0.2}
        Clusterer.BuildClusters(4, 4, 2, d)
        Assert.Equal({1, 1, 2, 2}, Clusterer.Membership.Skip(1))
        Assert.Equal(0.1, Clusterer.MergeHeight(1), 10)
        Assert.Equal(0.2, Clusterer.MergeHeight(2), 10)
        ' The last join is at the mean of the four distances between the two pairs (average linkage).
        Assert.Equal(0.875, Clusterer.MergeHeight(3), 10)
        ' Ward's linkage (code 1) joins the same pairs, the two last at 1.6 after its updates.
        Clusterer.RunClustering(4, 4, 1, d)
        Assert.Equal(1.6, Clusterer.MergeHeight(3), 10)
        AppState.ReadMode = 0
        ' Two cases are joined, and cut into two groups; a single one is refused.
        Clusterer.BuildClusters(2, 2, 2, New Double() {0, 0.3})
        Assert.Equal(0, CInt(AppState.ReadMode))
        Assert.Equal(0.3, Clusterer.MergeHeight(1), 10)
        Assert.NotEqual(Clusterer.Membership(1), Clusterer.Membership(2))
        Clusterer.RunClustering(1, 1, 11, New Double(1) {})
        Assert.Equal(77, CInt(AppState.ReadMode))
        AppState.ReadMode = 0
    End Sub

    <Fact>
    Public Sub Optimizer_FindsTheMixtureThatExplainsTheCounts()
        Dim profiles(2, 2) As Double
        profiles(1, 1) = 0.9 : profiles(1, 2) = 0.1 : profiles(2, 1) = 0.1 : profiles(2, 2) = 0.9
        Dim results(3, 2) As Double
        ' Case 1: item 1 nine times, item 2 once. Case 2: each item five times. Case 3, of one entry: item 2 four times.
        Optimizer.Solve(2, New Single() {0, 1, 1, 1}, profiles, results, 3, 2, New Single() {0, 1, 3, 5, 6},
                        New Single() {0, 1, 2, 1, 2, 2}, New Single() {0, 9, 1, 5, 5, 4}, New Integer() {0, 10, 10, 4})
        Assert.True(results(1, 1) > 0.99)
        Assert.Equal(0.5, results(2, 1), 6)
        Assert.Equal(1.0, results(2, 1) + results(2, 2), 6)
        Assert.True(results(3, 2) > 0.99)
    End Sub

    <Fact>
    Public Sub DendrogramTree_WritesNestedNodes_AndRejectsNodeZero()
        ' Three leaves while the records name only a and b: the clustering numbers their join 3.
        Dim tree As New DendrogramTree(3, New String() {"", "a", "b", "c"}, New Integer() {0, 3, 4, 5})
        tree.Merge(1, 3) : tree.Merge(2, 3) : tree.Merge(3, 0)
        Assert.Equal("{""name"":"""",""size"":7,""children"":[{""name"":""a"",""size"":3},{""name"":""b"",""size"":4}]}", tree.ToText())
        Assert.Throws(Of ArgumentOutOfRangeException)(Sub() tree.Merge(0, 3))
    End Sub

    <Fact>
    Public Sub AnalysisData_LaysPlanarPointsOutWithTheirDistances()
        ' As ReportBuilder.TrainAndExportMap runs it: (10, 2, 10), then 500 steps.
        Dim points()() As Double = {New Double() {0, 0, 0}, New Double() {1, 0, 0}, New Double() {0, 1, 0}, New Double() {1, 1, 0}, New Double() {0.5, 0.5, 0}}
        Dim map As New AnalysisData(10, 2, 10)
        map.cio(points)
        For i As Integer = 1 To 500 : map.gki() : Next
        Dim layout()() As Double = map.cio()
        Dim distance = Function(a As Integer, b As Integer) Math.Sqrt((layout(a)(0) - layout(b)(0)) ^ 2 + (layout(a)(1) - layout(b)(1)) ^ 2)
        Assert.Equal(2, layout(0).Length)
        Assert.Equal(1.0, distance(0, 1), 2)
        Assert.Equal(Math.Sqrt(2), distance(0, 3), 2)
        Assert.Equal(Math.Sqrt(0.5), distance(4, 2), 2)
    End Sub

    <Fact>
    Public Sub WeightCalculator_SeparatesDocumentsWithDisjointTerms()
        Dim assignments(5) As Integer, pairCounts(10, 10) As Integer, pairScores(10, 10) As Double, centroids(10, 10) As Double
        ' Terms 0 and 1 in documents 0 and 1, terms 2 and 3 in documents 2 and 3; document 4 has no term and no class.
        WeightCalculator.ComputeClusters(10, assignments, 5, 4, 8, New Integer() {0, 2, 4, 6, 8}, New Integer() {0, 1, 0, 1, 2, 3, 2, 3},
                                         New Double() {1, 1, 1, 1, 1, 1, 1, 1}, pairCounts, pairScores, centroids)
        Assert.Equal(2, CInt(AppState.ClusterResult))
        Assert.Equal(assignments(1), assignments(2))
        Assert.Equal(assignments(3), assignments(4))
        Assert.NotEqual(assignments(1), assignments(3))
        Assert.Equal(0.0, pairScores(1, 2), 10)
        Assert.Equal(1.0, pairScores(1, 1), 10)
        Assert.Equal(0, assignments(5))
        ' A class of two documents with no term in common is split too.
        WeightCalculator.ComputeClusters(10, assignments, 2, 2, 2, New Integer() {0, 1, 2}, New Integer() {0, 1}, New Double() {1, 1}, pairCounts, pairScores, centroids)
        Assert.Equal(2, CInt(AppState.ClusterResult))
        ' Documents at 0, 44.9, 46, 47, 48 and 90 degrees over two terms: the split starts from the farthest two (0 and 90),
        ' then moves the one at 44.9 to the nearer centre, leaving the first alone.
        Dim angles() As Double = {0, 44.9, 46, 47, 48, 90}, six(6) As Integer
        WeightCalculator.ComputeClusters(2, six, 6, 2, 10, New Integer() {0, 5, 10}, New Integer() {0, 1, 2, 3, 4, 1, 2, 3, 4, 5},
                                         angles.Take(5).Select(Function(a) Math.Cos(a * Math.PI / 180)).Concat(angles.Skip(1).Select(Function(a) Math.Sin(a * Math.PI / 180))).ToArray(),
                                         pairCounts, pairScores, centroids)
        Assert.NotEqual(six(1), six(2))
        Assert.True(six.Skip(2).All(Function(c) c = six(2)))
    End Sub

    <Fact>
    Public Sub DataProcessor_GivesEqualRowsEqualCoordinates()
        Dim table As New DataTable
        table.Columns.Add("w") : table.Columns.Add("a", GetType(Double)) : table.Columns.Add("b", GetType(Double))
        table.Rows.Add("x", 10, 1) : table.Rows.Add("y", 1, 10) : table.Rows.Add("z", 10, 1)
        ' A row with no counts stays at the origin and leaves the others as they are.
        table.Rows.Add("o", 0, 0)
        Dim coordinates(,) As Double = DataProcessor.RowCoordinates(table, 2)
        Assert.Equal(coordinates(0, 0), coordinates(2, 0), 10)
        Assert.True(Math.Sign(coordinates(0, 0)) <> Math.Sign(coordinates(1, 0)))
        ' The row's profile less the mean profile, over the deviation of the column masses (21/33 and 12/33).
        Assert.Equal(0.5669467095138407, Math.Abs(coordinates(0, 0)), 6)
        Assert.Equal(0.0, coordinates(3, 0))
    End Sub

    <Fact>
    Public Sub CategoryCalculator_CutsTheWardTreeLevelByLevel()
        Dim data(6, 2) As Double
        data(1, 1) = 0 : data(2, 1) = 0.1 : data(3, 1) = 5 : data(4, 1) = 5.1 : data(5, 1) = 10 : data(6, 1) = 10.1
        Dim membership(,) As Integer = Nothing, categories() As Double = Nothing, chosen As Integer = 0
        CategoryCalculator.calcola_categorie(6, 2, data, chosen, membership, categories)
        ' Three tight pairs far apart: the three classes are chosen (level 2), the pairs split last.
        Assert.Equal(3, chosen)
        Assert.Equal(membership(1, 2), membership(2, 2))
        Assert.Equal(3, Enumerable.Range(1, 6).Select(Function(r) membership(r, 2)).Distinct().Count())
        Assert.Equal(6, Enumerable.Range(1, 6).Select(Function(r) membership(r, 5)).Distinct().Count())
    End Sub

    ' --- more entry points the windows call ---

    <Fact>
    Public Sub Standardize_PutsTheVectorsZScoresInY()
        ' The n values 1, 2, 3, 6 (slot 0 unused), whatever ItemCount the matrix twin left: mean 3, deviation Sqrt(3.5).
        AppState.ItemCount = 2
        Dim x() As Double = {0, 1, 2, 3, 6}, y(4) As Double
        ReportBuilder.Standardize(x, 4.0, y, 0)
        Assert.Equal(New Double() {-2, -1, 0, 3}.Select(Function(d) Math.Round(d / Math.Sqrt(3.5), 10)), y.Skip(1).Select(Function(d) Math.Round(d, 10)))
    End Sub

    <Fact>
    Public Sub StandardizeAndClassify_SpreadsTheSevenBandsOverTheWholeRange()
        ' ChartForm.28 / ChartConfigurator.6: an ItemCount x ItemCount matrix, seven bands.
        ' Values 0 to 6, divided by n = 10, fall one in each band, top band coded 1.
        AppState.ItemCount = 3
        Dim x(3, 3) As Double, y(3, 3) As Double, z(3, 3) As Short, upper(7) As Double, lower(7) As Double
        x(1, 1) = 0 : x(1, 2) = 1 : x(1, 3) = 2 : x(2, 1) = 3 : x(2, 2) = 4 : x(2, 3) = 5 : x(3, 1) = 6 : x(3, 2) = 3 : x(3, 3) = 3
        ReportBuilder.StandardizeAndClassify(x, 10.0, y, 7S, upper, lower, z, 0.0)
        Assert.Equal(y(3, 1), upper(7), 10)
        Assert.Equal(3 / Math.Sqrt(28 / 9), upper(7), 10)
        ' Each band starts where the one below it ends.
        For band As Integer = 1 To 6 : Assert.Equal(upper(band), lower(band + 1), 10) : Next
        Assert.Equal(New Short() {7, 6, 5, 4, 3, 2, 1, 4, 4}, New Short() {z(1, 1), z(1, 2), z(1, 3), z(2, 1), z(2, 2), z(2, 3), z(3, 1), z(3, 2), z(3, 3)})
        ' Equal values with no total (n = 0): nothing is divided, every score stays 0 and every cell codes 7.
        Dim equal(3, 3) As Double, codes(3, 3) As Short
        For i As Integer = 1 To 3
            For j As Integer = 1 To 3 : equal(i, j) = 2 : Next
        Next
        ReportBuilder.StandardizeAndClassify(equal, 0.0, y, 7S, upper, lower, codes, 0.0)
        Assert.True(Enumerable.Range(1, 3).All(Function(i) Enumerable.Range(1, 3).All(Function(j) codes(i, j) = 7)))
        ' Scores -1.5 to 2 give bands of 0.5; the raw 4 scores exactly 1, the top of band 5, and codes 3, not 2.
        Dim onBound(,) As Double = {{0, 0, 0, 0}, {0, -6, -5, -1}, {0, -1, 0, 0}, {0, 1, 4, 8}}
        ReportBuilder.StandardizeAndClassify(onBound, 0.0, y, 7S, upper, lower, codes, 0.0)
        Assert.Equal(1.0, upper(5)) : Assert.Equal(3S, codes(3, 2))
        ' The score 0 is the top of band 3 and codes 5, not 4.
        Assert.Equal(0.0, upper(3)) : Assert.Equal(5S, codes(2, 2))
        ' Counts 0 to 14: the raw 12 scores exactly the top of band 6 and codes 2, not 1.
        Dim onTop(,) As Double = {{0, 0, 0, 0}, {0, 14, 13, 8}, {0, 14, 14, 0}, {0, 12, 10, 5}}
        ReportBuilder.StandardizeAndClassify(onTop, 0.0, y, 7S, upper, lower, codes, 0.0)
        Assert.Equal(upper(6), y(3, 1)) : Assert.Equal(2S, codes(3, 1))
        ' Scores -1.5 to 2 again: the raw 2 scores 0.5, the top of band 4, and codes 4, not 3;
        ' the raw -2 scores -0.5, the top of band 2, and codes 6, not 7.
        Dim onTops(,) As Double = {{0, 0, 0, 0}, {0, -6, 8, 2}, {0, -2, -4, -2}, {0, 0, 0, 4}}
        ReportBuilder.StandardizeAndClassify(onTops, 0.0, y, 7S, upper, lower, codes, 0.0)
        Assert.Equal(0.5, upper(4)) : Assert.Equal(4S, codes(1, 3))
        Assert.Equal(-0.5, upper(2)) : Assert.Equal(6S, codes(2, 1))
    End Sub

    <Fact>
    Public Sub OptimizeLayout_PlacesASquareAtItsDistances()
        ' MatrixAnalysis.RunAnalysis: distances given as they stand (type 858424489), two axes.
        Dim d(4, 4) As Single, coords(4, 2) As Single
        Dim p(,) As Double = {{0, 0}, {0, 0}, {1, 0}, {1, 1}, {0, 1}}
        For i As Integer = 1 To 4
            For j As Integer = 1 To 4
                d(i, j) = CSng(Math.Sqrt((p(i, 0) - p(j, 0)) ^ 2 + (p(i, 1) - p(j, 1)) ^ 2))
            Next
        Next
        MatrixAnalysis.OptimizeLayout(4, 2, d, coords, StringTable2.getLabel(858424489))
        Assert.InRange(AppState.LayoutStress, 0.0000001, 0.002)
        Dim diagonal As Double = Math.Sqrt((coords(1, 1) - coords(3, 1)) ^ 2 + (coords(1, 2) - coords(3, 2)) ^ 2)
        ' The sweep stops once the stress is under its tolerance, so the distances are near, not exact.
        Assert.InRange(diagonal, 1.3, 1.55)
        Assert.InRange(Math.Sqrt((coords(1, 1) - coords(2, 1)) ^ 2 + (coords(1, 2) - coords(2, 2)) ^ 2), 0.9, 1.1)
        ' Targets that no layout can meet (1, 1 and 3) are shared out: every point moves, so rows 2 and 3 end nearer than 3.
        Dim tri(3, 3) As Single, spread(3, 2) As Single
        tri(1, 2) = 1 : tri(2, 1) = 1 : tri(1, 3) = 1 : tri(3, 1) = 1 : tri(2, 3) = 3 : tri(3, 2) = 3
        MatrixAnalysis.OptimizeLayout(3, 2, tri, spread, StringTable2.getLabel(858424489))
        Assert.InRange(Math.Sqrt((spread(2, 1) - spread(3, 1)) ^ 2 + (spread(2, 2) - spread(3, 2)) ^ 2), 0.5, 2.8)
        ' Any other type (ReportBuilder.10 passes "viewclu") places the rows at the distances between
        ' them: points at 0, 1 and 3 on a line give rows √3, √12 and √19 apart.
        Dim line(3, 3) As Single, placed(3, 2) As Single, at() As Double = {0, 0, 1, 3}
        For i As Integer = 1 To 3
            For j As Integer = 1 To 3
                line(i, j) = CSng(Math.Abs(at(i) - at(j)))
            Next
        Next
        MatrixAnalysis.OptimizeLayout(3, 2, line, placed, "viewclu")
        Dim apart = Function(a As Integer, b As Integer) Math.Sqrt((placed(a, 1) - placed(b, 1)) ^ 2 + (placed(a, 2) - placed(b, 2)) ^ 2)
        Assert.InRange(apart(1, 2), 1.45, 2.0) : Assert.InRange(apart(2, 3), 2.95, 4.0) : Assert.InRange(apart(1, 3), 3.7, 5.0)
        ' These rows never get under the tolerance (0.002): the sweeps stop at the hundredth, whose stress is the one left.
        Assert.Equal(0.006835, AppState.LayoutStress, 6)
    End Sub

    <Fact>
    Public Sub FillUniqueRandoms_GivesColourComponentsBelow200ThatDoNotRepeat()
        ' ChartForm.17: one colour per row, each component from 0 to 199.
        Dim reds As New List(Of Short)
        For n As Integer = 1 To 2000
            Dim r, g, b As Short
            ChartConfigurator.FillUniqueRandoms(3, r, g, b)
            Assert.InRange(r, 0S, 199S) : Assert.InRange(g, 0S, 199S) : Assert.InRange(b, 0S, 199S)
            reds.Add(r)
        Next
        Assert.Contains(0S, reds)
        ' The calls remember their last count values: 199 rows of a 200-row chart get 199 different reds.
        reds.Clear()
        For n As Integer = 1 To 199
            Dim r, g, b As Short
            ChartConfigurator.FillUniqueRandoms(200, r, g, b)
            reds.Add(r)
        Next
        Assert.Equal(199, reds.Distinct().Count())
        ' A chart of 499 rows passes 500 (ChartForm.17 adds 1) for each of its rows: only slots 0 to 499 are compared,
        ' which the 501-slot lists hold, and with more rows than the 200 values the picks still end.
        For n As Integer = 1 To 499
            Dim r5, g5, b5 As Short
            ChartConfigurator.FillUniqueRandoms(500, r5, g5, b5)
            Assert.InRange(r5, 0S, 199S) : Assert.InRange(g5, 0S, 199S) : Assert.InRange(b5, 0S, 199S)
        Next
    End Sub

    <Fact>
    Public Sub Median_OfEvenAndOddCounts_KeepsTheCallersOrder()
        ' MainForm10.3 centres the coordinates on it.
        Dim values() As Double = {3, 1, 2, 8}
        Assert.Equal(2.5, ReportBuilder.Median(values))
        Assert.Equal(3.0, values(0))
        Assert.Equal(5.0, ReportBuilder.Median(New Double() {9, 1, 2, 7, 5}))
        Assert.Throws(Of IndexOutOfRangeException)(Function() ReportBuilder.Median(New Double() {}))
    End Sub

    <Fact>
    Public Sub GetTierScore_GivesTheBandOfTheCount_AndZeroOutsideThem()
        ' MainForm10.26 / MainForm8.9.
        Dim lowest() As Integer = {100, 151, 201, 251, 301, 501, 751}
        For band As Integer = 0 To 6
            Assert.Equal(50 + 5 * band, ReportBuilder.GetTierScore(lowest(band)))
            Assert.Equal(If(band = 0, 0, 45 + 5 * band), ReportBuilder.GetTierScore(lowest(band) - 1))
        Next
        Assert.Equal(0, ReportBuilder.GetTierScore(5001))
    End Sub

    <Fact>
    Public Sub CosineSimilarity_UsesTheSharedElements_AndPercentileRankCountsTiesHalf()
        ' AnalysisForm / MainForm10.36.
        Assert.Equal(2 / Math.Sqrt(5), ReportBuilder.CosineSimilarity(New List(Of Double) From {2, 0, 5}, New List(Of Double) From {2, 1}), 10)
        Assert.True(Double.IsNaN(ReportBuilder.CosineSimilarity(New List(Of Double) From {0, 0}, New List(Of Double) From {1, 1})))
        Assert.Equal(50D, ReportBuilder.PercentileRank(New Integer() {1, 2, 2, 3}, 2))
    End Sub

    <Fact>
    Public Sub CircleAndEllipsePoints_GoRoundTheirCentres()
        ' MainForm10.36 / MainForm10.37: index 0 unused, point n at angle 0.
        Dim xs(4) As Double, ys(4) As Double
        Dim rounded = Function(values() As Double) values.Skip(1).Select(Function(v) Math.Round(v, 6)).ToArray()
        ReportBuilder.ComputeCirclePoints(4, 200, xs, ys)
        Assert.Equal(New Double() {10, -190, 10, 210}, rounded(xs)) : Assert.Equal(New Double() {210, 10, -190, 10}, rounded(ys))
        Dim ex(4) As Double, ey(4) As Double
        ReportBuilder.ComputeEllipsePoints(4, ex, ey)
        Assert.Equal(New Double() {10, -190, 10, 210}, rounded(ex)) : Assert.Equal(New Double() {110, 10, -90, 10}, rounded(ey))
    End Sub

    <Fact>
    Public Sub CrossProducts_AreCosinesOrDotProducts_AndDistancesEuclidean()
        ' MainForm9.8 and ExportForm.4: rows 1..num, columns 1..off, upper triangle filled.
        Dim x(2, 2) As Double
        x(1, 1) = 2 : x(1, 2) = 1 : x(2, 1) = 2 : x(2, 2) = 2
        Dim r(2, 2) As Double
        AppState.UseDotProduct = False
        ReportBuilder.ComputeCrossProducts(2, 2, x, r)
        Assert.Equal(6 / Math.Sqrt(40), r(1, 2), 10)
        ' The diagonal stays 0, so MainForm9.8's nearest rows never list a row as its own.
        Assert.Equal(0.0, r(1, 1))
        Dim dot(2, 2) As Double
        AppState.UseDotProduct = True
        ReportBuilder.ComputeCrossProducts(2, 2, x, dot)
        AppState.UseDotProduct = False
        Assert.Equal(6.0, dot(1, 2)) : Assert.Equal(0.0, dot(1, 1))
        Dim p(2, 2) As Double, dist(2, 2) As Double
        p(1, 1) = 1 : p(1, 2) = 2 : p(2, 1) = 4 : p(2, 2) = 6
        ReportBuilder.EuclideanDistanceMatrix(2, 2, p, dist)
        Assert.Equal(5.0, dist(1, 2))
        ' Only the upper triangle is filled: ExportForm.4 links every pair above 0, so the lower one stays 0.
        Assert.Equal(0.0, dist(2, 1))
    End Sub

    ' --- the project's own stemmer (StringTable) and the entity decoder ---

    ''' <summary>A StringTable whose tables hold the given endings (the rest unmatched), hex-coded and decoded as the program does.</summary>
    Private Shared Function Stemmer(ByVal tables As Dictionary(Of String, String())) As StringTable
        Dim st As New StringTable
        For Each f As Reflection.FieldInfo In GetType(StringTable).GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Dim entries() As String = CType(f.GetValue(st), String())
            For i As Integer = 0 To entries.Length - 1
                Dim text As String = If(tables.ContainsKey(f.Name) AndAlso i < tables(f.Name).Length, tables(f.Name)(i), "#" & i)
                entries(i) = BitConverter.ToString(System.Text.Encoding.Unicode.GetBytes(text)).Replace("-", "")
            Next
        Next
        st.DecodeAll()
        Return st
    End Function

    <Fact>
    Public Sub StringTable_ResolveName_ReplacesTheFirstLongEndingThatShortensTheWord()
        ' DataBootstrap.5 (Catalan): ResolveName first.
        Dim st As StringTable = Stemmer(New Dictionary(Of String, String()) From {
            {"s_LongEndings", {"ments", "ment"}}, {"s_LongReplacements", {"X", "Y"}}})
        Dim stem As String = Nothing
        st.ResolveName("abcments", 8, stem) : Assert.Equal("abcX", stem)
        st.ResolveName("abcmentment", 11, stem) : Assert.Equal("abcY", stem)
        st.ResolveName("abcd", 4, stem) : Assert.Equal("abcd", stem)
        ' A word made only of copies of an ending loses every copy, down to the last at its start: only the replacement is left.
        st.ResolveName("mentment", 8, stem) : Assert.Equal("Y", stem)
    End Sub

    <Fact>
    Public Sub StringTable_ResolveLongName_TriesMainEndingsAffixesThenTheGradeTables()
        ' DataBootstrap.5: when ResolveName leaves the word whole, ResolveLongName with its length.
        Dim st As StringTable = Stemmer(New Dictionary(Of String, String()) From {
            {"s_Main", {"es", "#1", "os"}}, {"s_Opposite", {"ona", "#1", "ina"}},
            {"s_Affixes", {"ero", "#b", "#c", "#d", "#e", "#f", "#g", "#h", "#i", "#j", "ita", "illo", "#m", "#n", "#o", "ote", "#q", "#r", "#s", "uco", "#u", "azo"}},
            {"s_Prefixes", {"ble", "#1", "#2", "#3", "#4", "#5", "#6", "#7", "#8", "ura"}},
            {"s_Separators", {"-", "+"}}, {"s_Grade8", {"pq"}}, {"s_Grade7", {"rs"}}, {"s_Grade6", {"tu"}}, {"s_Grade5", {"vw"}},
            {"s_Grade4", {"yz"}}, {"s_Grade3", {"xy"}}, {"s_Grade2", {"kl"}}})
        Dim stem As String = Nothing
        ' Each table is read from its first entry to its last: the main and opposite endings, then the affixes, then the
        ' prefix table. The affixes at positions 10 and 11 leave the first separator in their place, those at 15, 19 and 21
        ' the second, the others none.
        For Each word In {"cases cas", "casos cas", "camiona cami", "camina cam", "panero pan", "bonita bon-", "patillo pat-",
                          "camote cam+", "casuco cas+", "perazo per+", "amable ama", "natura nat"}.Select(Function(pair) pair.Split(" "c))
            st.ResolveLongName(word(0), word(0).Length, stem) : Assert.Equal(word(1), stem)
        Next
        st.ResolveLongName("abcxy", 3, stem) : Assert.Equal("abc", stem)
        ' Grade 8 tries every table from the eighth down to the second.
        For Each ending As String In {"pq", "rs", "tu", "vw", "yz", "xy", "kl"}
            st.ResolveLongName("abcdef" & ending, 8, stem) : Assert.Equal("abcdef", stem)
        Next
        ' A word with none of the endings goes through every entry of the second grade table and comes back whole.
        st.ResolveLongName("abcd", 4, stem) : Assert.Equal("abcd", stem)
        ' A grade below 1 skips the grade tables.
        st.ResolveLongName("abcxy", 0, stem) : Assert.Equal("abcxy", stem)
    End Sub

    <Fact>
    Public Sub StringTable_HexToText_ReadsLittleEndianUtf16_AndRejectsAnOddLength()
        Assert.Equal("AB", StringTable.HexToText("41004200", System.Text.Encoding.Unicode))
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() StringTable.HexToText("410", System.Text.Encoding.Unicode))
    End Sub

    <Fact>
    Public Sub Varimax_KeepsEachRowsCommunality_AndSharpensTheLoadings()
        ' ReportBuilder.8: loadings(word 1..n, axis 1..dims).
        ' A simple structure (two words per axis) turned by 30 degrees.
        Dim simple(,) As Double = {{0, 0}, {1, 0}, {0.9, 0}, {0, 1}, {0, 0.9}}
        Dim c As Double = Math.Cos(Math.PI / 6), s As Double = Math.Sin(Math.PI / 6)
        Dim m(4, 2) As Double
        For r As Integer = 1 To 4
            m(r, 1) = simple(r, 0) * c - simple(r, 1) * s : m(r, 2) = simple(r, 0) * s + simple(r, 1) * c
        Next
        Dim before() As Double = Enumerable.Range(1, 4).Select(Function(r) m(r, 1) ^ 2 + m(r, 2) ^ 2).ToArray()
        ReportBuilder.Varimax(2, 4, m)
        For r As Integer = 1 To 4
            Assert.Equal(before(r - 1), m(r, 1) ^ 2 + m(r, 2) ^ 2, 6)
        Next
        ' Turned back: each word loads on one axis only.
        Assert.True(Math.Min(Math.Abs(m(1, 1)), Math.Abs(m(1, 2))) < 0.01)
        Assert.True(Math.Min(Math.Abs(m(3, 1)), Math.Abs(m(3, 2))) < 0.01)
        ' Words at uneven angles: no grid angle gives the rows, at unit length, a higher varimax
        ' criterion than the turn found.
        Dim uneven(,) As Double = {{0, 0, 0}, {0, 1, 0.2}, {0, 0.8, 0.3}, {0, 0.1, 0.9}, {0, 0.3, 1}, {0, 0.6, 0.5}}
        Dim turned(5, 2) As Double
        Array.Copy(uneven, turned, uneven.Length)
        ReportBuilder.Varimax(2, 5, turned)
        ' The first row, too, gets its length back after the turn (1 + 0.2 squared).
        Assert.Equal(1.04, turned(1, 1) ^ 2 + turned(1, 2) ^ 2, 6)
        ' The criterion of rows 1..n at unit length once axes p and q turn by the angle.
        Dim criterion As Func(Of Double(,), Integer, Integer, Double, Double) =
            Function(a, p, q, angle)
                Dim n As Integer = a.GetLength(0) - 1, axes As Integer = a.GetLength(1) - 1, total As Double = 0
                For axis As Integer = 1 To axes
                    Dim fourth As Double = 0, second As Double = 0
                    For r As Integer = 1 To n
                        Dim row As Integer = r
                        Dim value As Double = a(r, axis)
                        If axis = p Then value = a(r, p) * Math.Cos(angle) + a(r, q) * Math.Sin(angle)
                        If axis = q Then value = a(r, q) * Math.Cos(angle) - a(r, p) * Math.Sin(angle)
                        value /= Math.Sqrt(Enumerable.Range(1, axes).Sum(Function(x) a(row, x) ^ 2))
                        fourth += value ^ 4 : second += value ^ 2
                    Next
                    total += n * fourth - second ^ 2
                Next
                Return total
            End Function
        Dim best As Double = Enumerable.Range(0, 15708).Max(Function(t) criterion(uneven, 1, 2, t / 10000.0))
        Assert.True(criterion(turned, 1, 2, 0) >= best - 0.000000001, $"{criterion(turned, 1, 2, 0)} < {best}")
        ' Three axes take several sweeps over the pairs (for these rows one sweep is not enough): the
        ' loop runs until a sweep gains next to nothing, and then no turn of any pair raises the criterion.
        Dim three(,) As Double = {{0, 0, 0, 0}, {0, 0.3, -0.8, 0.1}, {0, 0.6, -0.2, 0.1}, {0, 0.9, -0.8, 0.3}, {0, -0.2, 0.2, 0.2}, {0, 0.3, -0.2, 0}}
        ReportBuilder.Varimax(3, 5, three)
        Dim found As Double = criterion(three, 1, 2, 0)
        For Each pair As Integer() In {New Integer() {1, 2}, New Integer() {1, 3}, New Integer() {2, 3}}
            Dim pairBest As Double = Enumerable.Range(0, 15708).Max(Function(t) criterion(three, pair(0), pair(1), t / 10000.0))
            Assert.True(found >= pairBest - 0.00001, $"{found} < {pairBest}")
        Next
        ' Two words over three axes take more than one sweep: the sweeps go on until both words lie in the
        ' plane of two axes and the third is left empty.
        Dim flat(,) As Double = {{0, 0, 0, 0}, {0, 0.3, -0.1, 0.2}, {0, 0.8, -1.0, 0.4}}
        ReportBuilder.Varimax(3, 2, flat)
        Assert.Equal(0.0, flat(2, 3), 6)
        ' A word with no loadings stays at 0 and does not stop the turn: no message is shown.
        Dim withEmpty(,) As Double = {{0, 0, 0}, {0, 0, 0}, {0, 0.6, 0.8}}
        Assert.Empty(GalleFen.Tests.ShownBy(Sub() ReportBuilder.Varimax(2, 2, withEmpty)))
        Assert.Equal(New Double() {0, 0}, New Double() {withEmpty(1, 1), withEmpty(1, 2)})
        ' Rows just off such a turn: their first sweep gains less than 1/10000 of the criterion, so the
        ' loop stops after that one sweep, and a second call still turns them (by 0.001 on row 1, axis 3).
        Dim near(,) As Double = {{0, 0, 0, 0}, {0, 0.291, -0.756, -0.288}, {0, 0.59, -0.164, -0.188}, {0, 0.923, -0.765, -0.32}, {0, -0.109, 0.104, 0.312}, {0, 0.274, -0.16, -0.172}}
        ReportBuilder.Varimax(3, 5, near)
        Dim again(,) As Double = CType(near.Clone(), Double(,))
        ReportBuilder.Varimax(3, 5, again)
        Assert.True(Math.Abs(again(1, 3) - near(1, 3)) > 0.0005, $"{again(1, 3)} against {near(1, 3)}")
        ' Rows whose sweeps keep gaining more than 1/10000 until the 41st: the loop gives up after
        ' the 40th sweep and shows its message.
        Dim slow(,) As Double = {{0, 0, 0, 0, 0, 0}, {0, 0.4, -0.5, 0.3, -0.5, 0.8}, {0, -0.5, -0.5, -0.8, 0.7, 0.4}, {0, -0.4, 0.5, 1, -0.2, -0.5}, {0, -0.4, -0.3, 0.3, 0.2, -0.7}, {0, 1, 0.9, 0.4, 0.8, -0.7}, {0, 0.6, -0.8, 0.2, 1, -0.1}, {0, 0.4, -0.2, -0.4, -0.7, -0.6}}
        Dim lengths As Func(Of Double()) = Function() Enumerable.Range(1, 7).Select(Function(r) Enumerable.Range(1, 5).Sum(Function(x) slow(r, x) ^ 2)).ToArray()
        Dim slowLengths() As Double = lengths()
        Assert.Equal({StringTable2.awk(857737928)}, GalleFen.Tests.ShownBy(Sub() ReportBuilder.Varimax(5, 7, slow)))
        ' Even then each row gets its length back.
        Dim slowAfter() As Double = lengths()
        For r As Integer = 0 To 6
            Assert.Equal(slowLengths(r), slowAfter(r), 6)
        Next
    End Sub

    <Fact>
    Public Sub PearsonCorrelation_IsOneForALine_AndZeroForAConstant()
        ' ReportBuilder_part1 correlates the columns with it.
        Dim r As Double
        ReportBuilder.PearsonCorrelation(New Double() {1, 2, 3}, New Double() {2, 4, 6}, r)
        Assert.Equal(1.0, r, 10)
        ReportBuilder.PearsonCorrelation(New Double() {1, 2, 3}, New Double() {1, 3, 2}, r)
        Assert.Equal(0.5, r, 10)
        ReportBuilder.PearsonCorrelation(New Double() {1, 2, 3}, New Double() {5, 5, 5}, r)
        Assert.Equal(0.0, r)
    End Sub

    ' --- r1: more rules the jobs rest on ---

    <Fact>
    Public Sub ComputeCovariance_GivesTheSampleCovariance_AndTheCorrelationWhenAsked()
        ' MainForm10.21 / ReportBuilder.7: bounds, not counts (three rows, two columns).
        Dim v(2, 1) As Single
        v(0, 0) = 2 : v(1, 0) = 4 : v(2, 0) = 6
        v(0, 1) = 3 : v(1, 1) = 2 : v(2, 1) = 1
        Dim copy(,) As Single = CType(v.Clone(), Single(,))
        ReportBuilder.ComputeCovariance(2, 1, copy, False)
        Assert.Equal(New Single() {4, -2, -2, 1}, New Single() {copy(0, 0), copy(0, 1), copy(1, 0), copy(1, 1)})
        ReportBuilder.ComputeCovariance(2, 1, v, True)
        Assert.Equal(1.0, v(0, 0), 5) : Assert.Equal(1.0, v(1, 1), 5)
        Assert.Equal(-1.0, v(0, 1), 5) : Assert.Equal(-1.0, v(1, 0), 5)
    End Sub

    <Fact>
    Public Sub NormalizeCorrelation_GivesTheCorrelationOfACovarianceMatrix()
        ' The covariance is read 1-based and the correlation written 0-based.
        Dim m(2, 2) As Single
        m(1, 1) = 4 : m(1, 2) = 2 : m(2, 1) = 2 : m(2, 2) = 9
        ReportBuilder.NormalizeCorrelation(2, 2, m)
        Assert.Equal(1.0, m(0, 0), 5) : Assert.Equal(1.0, m(1, 1), 5)
        ' Each cell is divided by the standard deviations of the covariance, 2 and 3, not by a
        ' diagonal the same pass has already made 1.
        Assert.Equal(1 / 3, m(0, 1), 5) : Assert.Equal(1 / 3, m(1, 0), 5)
    End Sub

    <Fact>
    Public Sub OptimizeLayout_TakesTheRowDistancesOfAnAssociationMatrix()
        ' ReportBuilder.ExportCenteredCoordinates passes its matrix as "viewclu": rows at 3, 4 and 5 apart.
        Dim b(3, 3) As Single, coords(3, 2) As Single
        b(2, 1) = 3 : b(3, 2) = 4
        MatrixAnalysis.OptimizeLayout(3, 2, b, coords, "viewclu")
        Dim d = Function(i As Integer, j As Integer) Math.Sqrt((coords(i, 1) - coords(j, 1)) ^ 2 + (coords(i, 2) - coords(j, 2)) ^ 2)
        Assert.InRange(d(1, 2), 2.7, 3.3)
        Assert.InRange(d(1, 3), 3.7, 4.3)
        Assert.InRange(d(2, 3), 4.7, 5.3)
        ' Every point starts from its fixed place, not from what the array held: run again on the
        ' array it has just filled, the layout is the same.
        Dim first = CType(coords.Clone(), Single(,))
        MatrixAnalysis.OptimizeLayout(3, 2, b, coords, "viewclu")
        Assert.Equal(first.Cast(Of Single)(), coords.Cast(Of Single)())
        ' Points already at their distances are not moved: on one axis two points start at 1.5 and
        ' 2.5, and rows (0, 0) and (1, 0) are 1 apart, so they stay there, with no stress.
        Dim pair(2, 2) As Single, onAxis(2, 1) As Single
        pair(2, 1) = 1
        MatrixAnalysis.OptimizeLayout(2, 1, pair, onAxis, "viewclu")
        Assert.Equal(New Single() {1.5F, 2.5F}, New Single() {onAxis(1, 1), onAxis(2, 1)})
        Assert.Equal(0.0, AppState.LayoutStress)
        ' The report starts with the first sweep's stress: rows 0.1 apart, brought from 1 to about 0.284 apart, give
        ' (0.284 - 0.1)² / 0.1 over the total 0.1, about 3.38.
        pair(2, 1) = 0.1F
        MatrixAnalysis.OptimizeLayout(2, 1, pair, onAxis, "viewclu")
        Assert.StartsWith(StringTable2.getLabel(858391109) & StringTable2.getLabel(857961784) & Format(3.3835, StringTable2.getLabel(858393088)) & StringTable2.getLabel(858391109), AppState.CsvBuffer)
        ' It goes on with the stress every ten sweeps, one line each: the twentieth follows the tenth.
        Assert.Contains(StringTable2.getLabel(858391109) & StringTable2.getLabel(857961744) & Str(20) & StringTable2.getLabel(857961956), AppState.CsvBuffer)
    End Sub

    <Fact>
    Public Sub NormalizePercentage_Under1911_StandardizesEachLine_AndZeroesAConstantOne()
        ' ChartForm.30: TEMPO_tt(column, row), ReadMode 1911, flag off.
        Dim m(2, 3) As Single
        m(1, 1) = 1 : m(1, 2) = 1.5F : m(1, 3) = 2
        m(2, 1) = 5 : m(2, 2) = 5 : m(2, 3) = 5
        AppState.ReadMode = 1911
        ReportBuilder.NormalizePercentage_MEANS_FREQ_ITEMS_STDEV(New Integer(2) {}, m, 3, 2, False)
        AppState.ReadMode = 0
        Assert.Equal(0.0F, m(1, 1) + m(1, 2) + m(1, 3), 5)
        Assert.True(m(1, 1) < m(1, 2) AndAlso m(1, 2) < m(1, 3))
        Assert.Equal(1.0F, m(1, 3), 5)
        Assert.Equal(New Single() {0, 0, 0}, New Single() {m(2, 1), m(2, 2), m(2, 3)})
    End Sub

    ' --- DataBootstrap's file steps, its stemming by language and DataImportModule's sparse tables ---

    <Fact>
    Public Sub SplitFile_CutsWholeChunksAndTheRemainder_AndLeavesASmallFileWhole()
        ' DataBootstrap.PatchDatabaseScript splits a large corpus, then reads chunks 1..chunkCount.
        Dim root As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "r2split" & Guid.NewGuid().ToString("N"))
        System.IO.Directory.CreateDirectory(root)
        Try
            Dim bytes(2000) As Byte
            For i As Integer = 0 To 2000 : bytes(i) = CByte(i Mod 251) : Next
            Dim input As String = System.IO.Path.Combine(root, "corpus.txt")
            System.IO.File.WriteAllBytes(input, bytes)
            Dim outDir As String = System.IO.Path.Combine(root, "out"), chunkSize As Integer = 1000, chunks As Short = 0
            DataBootstrap.SplitFile(input, outDir, chunkSize, chunks)
            Assert.Equal(3S, chunks)
            Dim parts() As String = System.IO.Directory.GetFiles(root).Where(Function(f) f <> input).OrderBy(Function(f) f).ToArray()
            Assert.Equal(New Long() {1000, 1000, 1}, parts.Select(Function(f) New System.IO.FileInfo(f).Length).ToArray())
            Assert.Equal(bytes, parts.SelectMany(Function(f) System.IO.File.ReadAllBytes(f)).ToArray())
            ' A file of exactly one chunk, which the corpus import sends to the split, gives one chunk
            ' and no remainder file.
            Dim even As String = System.IO.Path.Combine(root, "even"), evenDir As String = System.IO.Path.Combine(root, "e"), evenChunks As Short = 0
            System.IO.File.WriteAllBytes(even, New Byte(999) {})
            DataBootstrap.SplitFile(even, evenDir, chunkSize, evenChunks)
            Assert.Equal(1S, evenChunks)
            ' A file smaller than the chunk is not split and the count is left as it was.
            Dim small As String = System.IO.Path.Combine(root, "small"), smallDir As String = System.IO.Path.Combine(root, "s"), kept As Short = 7
            System.IO.File.WriteAllBytes(small, New Byte(998) {})
            Dim before As Integer = System.IO.Directory.GetFiles(root).Length
            DataBootstrap.SplitFile(small, smallDir, chunkSize, kept)
            Assert.Equal(7S, kept)
            Assert.Equal(before, System.IO.Directory.GetFiles(root).Length)
        Finally
            System.IO.Directory.Delete(root, True)
        End Try
    End Sub

    <Fact>
    Public Sub ConcatenateFiles_AppendsFilesOneToCountAfterWhatTheOutputHolds()
        ' PatchDatabaseScript: tempFiles(1..chunkCount), slot 0 unused.
        Dim root As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "r2cat" & Guid.NewGuid().ToString("N"))
        System.IO.Directory.CreateDirectory(root)
        Dim savedFolder As String = AppState.CurrentFolder
        Try
            AppState.CurrentFolder = System.IO.Path.Combine(root, "w")
            Dim output As String = AppState.CurrentFolder + StringTable2.awk(858523328)
            System.IO.File.WriteAllText(output, "head;")
            Dim files() As String = {System.IO.Path.Combine(root, "none"), System.IO.Path.Combine(root, "1"), System.IO.Path.Combine(root, "2"), System.IO.Path.Combine(root, "3")}
            System.IO.File.WriteAllText(files(1), "ab") : System.IO.File.WriteAllText(files(2), "cd") : System.IO.File.WriteAllText(files(3), "ef")
            DataBootstrap.ConcatenateFiles(files, 2S)
            Assert.Equal("head;abcd", System.IO.File.ReadAllText(output))
        Finally
            AppState.CurrentFolder = savedFolder
            System.IO.Directory.Delete(root, True)
        End Try
    End Sub

    <Fact>
    Public Sub StemWords_StemsWordsOverThreeLetters_AndLeavesThemAllForAnUnknownLanguage()
        ' DataBootstrap.3 (RunSetup): StemWords(lastIndex, words, stems) picks the stemmer by ekz(20).
        Dim stemWords As Reflection.MethodInfo = GetType(DataBootstrap).GetMethod("StemWords", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        Dim savedLanguage As String = AppState.ekz(20)
        Try
            Dim words() As String = {"walking", "ads", "cats"}
            Dim stems(2) As String
            AppState.ekz(20) = StringTable2.GetString(858351330)
            stemWords.Invoke(Nothing, New Object() {2L, words, stems})
            Assert.Equal(New String() {"walk", "ads", "cat"}, stems)
            Dim untouched() As String = {"x", "y", "z"}
            AppState.ekz(20) = "r2-no-language"
            stemWords.Invoke(Nothing, New Object() {2L, words, untouched})
            Assert.Equal(New String() {"x", "y", "z"}, untouched)
            ' Arabic is picked by ekz(20) too: a word of three letters is copied unchanged.
            Dim arabic() As String = {"x"}
            AppState.ekz(20) = StringTable2.GetString(858774430)
            stemWords.Invoke(Nothing, New Object() {0L, New String() {"ads"}, arabic})
            Assert.Equal("ads", arabic(0))
        Finally
            AppState.ekz(20) = savedLanguage
        End Try
    End Sub

    <Fact>
    Public Sub BuildSparseIndex_GivesARowWithNoPositiveCellAnEmptyRange()
        ' csi rows 1 to 3 (1-based): row 2 holds no positive cell.
        Dim csi(3, 3) As Long
        csi(1, 2) = 3 : csi(1, 3) = 4 : csi(3, 1) = 5
        Dim nDoc As Integer, nriga() As Integer = Nothing, causali() As Integer = Nothing, valore() As Double = Nothing
        Assert.Empty(GalleFen.Tests.ShownBy(Sub() DataImportModule.BuildSparseIndex(3, nDoc, csi, nriga, causali, valore)))
        Assert.Equal(New Integer() {0, 2, 2, 3}, nriga.Take(4).ToArray())
        Assert.Equal(New Integer() {1, 2, 0}, causali.Take(3).ToArray())
        Assert.Equal(New Double() {0.6, 0.8, 1}, valore.Take(3).ToArray())
    End Sub

    <Fact>
    Public Sub WriteMatrixTable_CentresEachAxisOnItsMedian()
        ' Rows 1 to 3: axis 1 holds 1, 2, 9 (median 2), axis 2 holds 10, 6, 8 (median 8, row 1's value counts too).
        Dim coords(3, 2) As Single
        coords(1, 1) = 1 : coords(2, 1) = 2 : coords(3, 1) = 9
        coords(1, 2) = 10 : coords(2, 2) = 6 : coords(3, 2) = 8
        Dim names() As String = {"", "a", "b", "c"}
        AppState.CsvBuffer = Nothing
        ' The centred table then goes to the database, which is not here.
        Assert.ThrowsAny(Of Exception)(Sub() MatrixAnalysis.WriteMatrixTable(3, 2, coords, names))
        ' By then the listing's header has named axes 1 and 2 and put one column mark under each.
        Dim label As Func(Of Integer, String) = AddressOf StringTable2.getLabel
        Assert.EndsWith(label(858393217) & "1" & label(858393229) & label(858393217) & "2" & label(858393229) & label(858391109) &
                        label(858393243) & label(858393968) & label(858393968) & label(858391109), AppState.CsvBuffer)
        Assert.Equal(New Single() {-1, 0, 7}, New Single() {coords(1, 1), coords(2, 1), coords(3, 1)})
        Assert.Equal(New Single() {2, -2, 0}, New Single() {coords(1, 2), coords(2, 2), coords(3, 2)})
    End Sub

End Class
