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
        Assert.Equal(cosine(1, 3), cosine(3, 1), 10)
    End Sub

    <Fact>
    Public Sub ComputeWeights_SumsToTheInertiaOfTheTable()
        ' ChartForm.LoadReportTable: matrix(group, term), one weight per term.
        Dim m(2, 3) As Single
        m(1, 1) = 10 : m(1, 2) = 20 : m(1, 3) = 2
        m(2, 1) = 10 : m(2, 2) = 20 : m(2, 3) = 30
        Dim weights(3) As Single
        ReportBuilder.ComputeWeights(3, 2, weights, m, 2)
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
        Assert.Equal(3.0, ReportBuilder.SimilarityDenominator(3, 5))
    End Sub

    <Fact>
    Public Sub FindOversizedToken_ReportsATokenOverFiftyCharacters()
        ' FormBuilder.4: found and token are set only for a token longer than 50 characters.
        Dim longText As String = New String("x"c, 60)
        Dim token As String = String.Empty, found As Boolean = False
        DataBootstrap.FindOversizedToken(longText, token, found)
        Assert.True(found)
        Assert.Equal(longText, token)
        Dim shortText As String = "abc", none As String = String.Empty, notFound As Boolean = False
        DataBootstrap.FindOversizedToken(shortText, none, notFound)
        Assert.False(notFound)
    End Sub

    <Fact>
    Public Sub RunStemmer_LeavesTheStemOfTheLastWord()
        DataBootstrap.RunStemmer(New Iveonik.Stemmers.EnglishStemmer(), New String() {"walking", "running"})
        Assert.Equal("run", DataBootstrap.LastStem)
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
    End Sub

    <Fact>
    Public Sub ChiSquareTail_MatchesKnownQuantiles()
        Assert.Equal(0.05, Calculator2.ChiSquareTail(1, 3.841458820694124), 6)
        Assert.Equal(Math.Exp(-1), Calculator2.ChiSquareTail(2, 2), 8)
        Assert.Equal(1.0, Calculator2.ChiSquareTail(3, 0))
    End Sub

    <Fact>
    Public Sub Clusterer_JoinsTheClosePairs_AndRefusesASingleCase()
        ' Condensed distances, column by column: (2,1) (3,1) (4,1) (3,2) (4,2) (4,3).
        Dim d() As Double = {0, 0.1, 0.9, 0.8, 0.85, 0.95, 0.2}
        Clusterer.BuildClusters(4, 4, 2, d)
        Assert.Equal(Clusterer.Membership(1), Clusterer.Membership(2))
        Assert.Equal(Clusterer.Membership(3), Clusterer.Membership(4))
        Assert.NotEqual(Clusterer.Membership(1), Clusterer.Membership(3))
        Assert.Equal(0.1, Clusterer.MergeHeight(1), 10)
        AppState.ReadMode = 0
        Clusterer.RunClustering(1, 1, 11, New Double(1) {})
        Assert.Equal(77, CInt(AppState.ReadMode))
        AppState.ReadMode = 0
    End Sub

    <Fact>
    Public Sub Optimizer_FindsTheMixtureThatExplainsTheCounts()
        Dim profiles(2, 2) As Double
        profiles(1, 1) = 0.9 : profiles(1, 2) = 0.1 : profiles(2, 1) = 0.1 : profiles(2, 2) = 0.9
        Dim results(2, 2) As Double
        ' Case 1: item 1 nine times, item 2 once. Case 2: each item five times.
        Optimizer.Solve(2, New Single() {0, 1, 1}, profiles, results, 2, 2, New Single() {0, 1, 3, 5},
                        New Single() {0, 1, 2, 1, 2}, New Single() {0, 9, 1, 5, 5}, New Integer() {0, 10, 10})
        Assert.True(results(1, 1) > 0.99)
        Assert.Equal(0.5, results(2, 1), 6)
        Assert.Equal(1.0, results(2, 1) + results(2, 2), 6)
    End Sub

    <Fact>
    Public Sub DendrogramTree_WritesNestedNodes_AndRejectsNodeZero()
        Dim tree As New DendrogramTree(2, New String() {"", "a", "b"}, New Integer() {0, 3, 4})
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
        Assert.True(map.Stress() < 0.001)
        Assert.Equal(2, map.cio()(0).Length)
    End Sub

    <Fact>
    Public Sub WeightCalculator_SeparatesDocumentsWithDisjointTerms()
        Dim assignments(4) As Integer, pairCounts(10, 10) As Integer, pairScores(10, 10) As Double, centroids(10, 10) As Double
        ' Terms 0 and 1 in documents 0 and 1, terms 2 and 3 in documents 2 and 3.
        WeightCalculator.ComputeClusters(10, assignments, 4, 4, 8, New Integer() {0, 2, 4, 6, 8}, New Integer() {0, 1, 0, 1, 2, 3, 2, 3},
                                         New Double() {1, 1, 1, 1, 1, 1, 1, 1}, pairCounts, pairScores, centroids)
        Assert.Equal(2, CInt(AppState.ClusterResult))
        Assert.Equal(assignments(1), assignments(2))
        Assert.Equal(assignments(3), assignments(4))
        Assert.NotEqual(assignments(1), assignments(3))
        Assert.Equal(0.0, pairScores(1, 2), 10)
    End Sub

    <Fact>
    Public Sub DataProcessor_GivesEqualRowsEqualCoordinates()
        Dim table As New DataTable
        table.Columns.Add("w") : table.Columns.Add("a", GetType(Double)) : table.Columns.Add("b", GetType(Double))
        table.Rows.Add("x", 10, 1) : table.Rows.Add("y", 1, 10) : table.Rows.Add("z", 10, 1)
        DataProcessor.Process(table, Nothing, Nothing, 0, Nothing, "t", False)
        Dim result As DataTable = DataProcessor.LastResult
        Assert.Equal(3, result.Rows.Count)
        Assert.Equal(CDbl(result.Rows(0)(1)), CDbl(result.Rows(2)(1)), 10)
        Assert.True(Math.Sign(CDbl(result.Rows(0)(1))) <> Math.Sign(CDbl(result.Rows(1)(1))))
    End Sub

    <Fact>
    Public Sub CategoryCalculator_CutsTheWardTreeLevelByLevel()
        Dim data(4, 2) As Double
        data(1, 1) = 0 : data(2, 1) = 0.1 : data(3, 1) = 5 : data(4, 1) = 5.2
        Dim membership(,) As Integer = Nothing, categories() As Double = Nothing
        CategoryCalculator.calcola_categorie(4, 2, data, 2, membership, categories)
        Assert.Equal(membership(1, 1), membership(2, 1))
        Assert.NotEqual(membership(1, 1), membership(3, 1))
        Assert.Equal(4, Enumerable.Range(1, 4).Select(Function(r) membership(r, 3)).Distinct().Count())
    End Sub

End Class
