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

    ' --- more entry points the windows call ---

    <Fact>
    Public Sub StandardizeAndClassify_SpreadsTheSevenBandsOverTheWholeRange()
        ' ChartForm.28 / ChartConfigurator.6: an ItemCount x ItemCount matrix, seven bands.
        AppState.ItemCount = 2
        Dim x(2, 2) As Double, y(2, 2) As Double, z(2, 2) As Short, upper(7) As Double, lower(7) As Double
        x(1, 1) = 0 : x(1, 2) = 1 : x(2, 1) = 2 : x(2, 2) = 3
        ReportBuilder.StandardizeAndClassify(x, 1.0, y, 7S, upper, lower, z, 0.0)
        Assert.Equal(y(2, 2), upper(7), 10)
        Assert.Equal(New Short() {7, 5, 3, 1}, New Short() {z(1, 1), z(1, 2), z(2, 1), z(2, 2)})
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
        Assert.True(AppState.LayoutStress < 0.002)
        Dim diagonal As Double = Math.Sqrt((coords(1, 1) - coords(3, 1)) ^ 2 + (coords(1, 2) - coords(3, 2)) ^ 2)
        ' The sweep stops once the stress is under its tolerance, so the distances are near, not exact.
        Assert.InRange(diagonal, 1.3, 1.55)
    End Sub

    <Fact>
    Public Sub FillUniqueRandoms_GivesColourComponentsBelow200AndNeverTheEmptySlot()
        ' ChartForm.17: one colour per row; the used lists start at 0, so 0 is never picked.
        For n As Integer = 1 To 200
            Dim r, g, b As Short
            ChartConfigurator.FillUniqueRandoms(3, r, g, b)
            Assert.InRange(r, 1S, 199S) : Assert.InRange(g, 1S, 199S) : Assert.InRange(b, 1S, 199S)
        Next
    End Sub

    <Fact>
    Public Sub ApplyChartDefaults_SetsTheSeriesMarkers()
        ' FormTabCharts.2: the chart of the tab window.
        Dim chart As New Gigasoft.ProEssentials.Pego()
        ChartConfigurator.ApplyChartDefaults(chart)
        Assert.Equal(Gigasoft.ProEssentials.Enums.PointType.UpTriangleSolid, chart.LineGraphOptions.PointType(1))
        Assert.Equal(Gigasoft.ProEssentials.Enums.PointType.Square, chart.LineGraphOptions.PointType(6))
    End Sub

    <Fact>
    Public Sub Median_OfEvenAndOddCounts_KeepsTheCallersOrder()
        ' MainForm10.3 centres the coordinates on it.
        Dim values() As Double = {3, 1, 2, 8}
        Assert.Equal(2.5, ReportBuilder.Median(values))
        Assert.Equal(3.0, values(0))
        Assert.Equal(2.0, ReportBuilder.Median(New Double() {9, 1, 2}))
        Assert.Throws(Of IndexOutOfRangeException)(Function() ReportBuilder.Median(New Double() {}))
    End Sub

    <Fact>
    Public Sub GetTierScore_GivesTheBandOfTheCount_AndZeroOutsideThem()
        ' MainForm10.26 / MainForm8.9.
        Assert.Equal(50, ReportBuilder.GetTierScore(100))
        Assert.Equal(75, ReportBuilder.GetTierScore(750))
        Assert.Equal(0, ReportBuilder.GetTierScore(99))
        Assert.Equal(0, ReportBuilder.GetTierScore(5001))
    End Sub

    <Fact>
    Public Sub CosineSimilarity_UsesTheSharedElements_AndPercentileRankCountsTiesHalf()
        ' AnalysisForm / MainForm10.36.
        Assert.Equal(1 / Math.Sqrt(2), ReportBuilder.CosineSimilarity(New List(Of Double) From {1, 0, 5}, New List(Of Double) From {1, 1}), 10)
        Assert.True(Double.IsNaN(ReportBuilder.CosineSimilarity(New List(Of Double) From {0, 0}, New List(Of Double) From {1, 1})))
        Assert.Equal(50D, ReportBuilder.PercentileRank(New Integer() {1, 2, 2, 3}, 2))
    End Sub

    <Fact>
    Public Sub CircleAndEllipsePoints_GoRoundTheirCentres()
        ' MainForm10.36 / MainForm10.37: index 0 unused, point n at angle 0.
        Dim xs(4) As Double, ys(4) As Double
        ReportBuilder.ComputeCirclePoints(4, 200, xs, ys)
        Assert.Equal(210.0, xs(4), 6) : Assert.Equal(10.0, ys(4), 6)
        Assert.Equal(210.0, ys(1), 6)
        ReportBuilder.ComputeEllipsePoints(4, xs, ys)
        Assert.Equal(210.0, xs(4), 6) : Assert.Equal(110.0, ys(1), 6)
    End Sub

    <Fact>
    Public Sub CrossProducts_AreCosinesOrDotProducts_AndDistancesEuclidean()
        ' MainForm9.8 and ExportForm.4: rows 1..num, columns 1..off, upper triangle filled.
        Dim x(2, 2) As Double
        x(1, 1) = 1 : x(1, 2) = 0 : x(2, 1) = 1 : x(2, 2) = 1
        Dim r(2, 2) As Double
        AppState.UseDotProduct = False
        ReportBuilder.ComputeCrossProducts(2, 2, x, r)
        Assert.Equal(1 / Math.Sqrt(2), r(1, 2), 10)
        Dim dot(2, 2) As Double
        AppState.UseDotProduct = True
        ReportBuilder.ComputeCrossProducts(2, 2, x, dot)
        AppState.UseDotProduct = False
        Assert.Equal(1.0, dot(1, 2))
        Dim p(2, 2) As Double, dist(2, 2) As Double
        p(1, 1) = 1 : p(1, 2) = 2 : p(2, 1) = 4 : p(2, 2) = 6
        ReportBuilder.EuclideanDistanceMatrix(2, 2, p, dist)
        Assert.Equal(5.0, dist(1, 2))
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
    End Sub

    <Fact>
    Public Sub StringTable_ResolveLongName_TriesMainEndingsAffixesThenTheGradeTables()
        ' DataBootstrap.5: when ResolveName leaves the word whole, ResolveLongName with its length.
        Dim st As StringTable = Stemmer(New Dictionary(Of String, String()) From {
            {"s_Main", {"es"}}, {"s_Affixes", {"#a", "#b", "#c", "#d", "#e", "#f", "#g", "#h", "#i", "#j", "ita"}},
            {"s_Separators", {"-"}}, {"s_Grade3", {"xy"}}})
        Dim stem As String = Nothing
        st.ResolveLongName("cases", 5, stem) : Assert.Equal("cas", stem)
        st.ResolveLongName("bonita", 6, stem) : Assert.Equal("bon-", stem)
        st.ResolveLongName("abcxy", 3, stem) : Assert.Equal("abc", stem)
        ' A grade below 1 skips the grade tables.
        st.ResolveLongName("abcxy", 0, stem) : Assert.Equal("abcxy", stem)
    End Sub

    <Fact>
    Public Sub StringTable_HexToText_ReadsLittleEndianUtf16_AndRejectsAnOddLength()
        Assert.Equal("AB", StringTable.HexToText("41004200", System.Text.Encoding.Unicode))
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() StringTable.HexToText("410", System.Text.Encoding.Unicode))
    End Sub

    <Fact>
    Public Sub HtmlEntityDecoder_RunsItsReplacementList_AndRefusesNothing()
        ' Replacement 3 (a pattern with no replacement) deletes its match; replacement 10 (the
        ' plain-text one) swaps its text. The hidden patterns stand here as their ids.
        Assert.Equal("ab", HtmlEntityDecoder.Decode("a" & StringTable2.GetString(858130113) & "b"))
        Assert.Equal("x" & StringTable2.GetString(858397869), HtmlEntityDecoder.Decode("x" & StringTable2.GetString(858128819)))
        Assert.Equal("plain text", HtmlEntityDecoder.Decode("plain text"))
        Assert.Throws(Of ArgumentNullException)(Function() HtmlEntityDecoder.Decode(Nothing))
    End Sub

    <Fact>
    Public Sub GetFileLength_GivesTheBytes_AndThrowsForAMissingFile()
        ' ChartForm.8 / MainForm8.7 check the corpus size with it.
        Dim path As String = System.IO.Path.GetTempFileName()
        Try
            System.IO.File.WriteAllBytes(path, New Byte() {1, 2, 3, 4, 5})
            Assert.Equal(5L, DataBootstrap.GetFileLength(path))
        Finally
            System.IO.File.Delete(path)
        End Try
        Assert.Throws(Of System.IO.FileNotFoundException)(Function() DataBootstrap.GetFileLength(path))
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
    End Sub

    <Fact>
    Public Sub PearsonCorrelation_IsOneForALine_AndZeroForAConstant()
        ' ReportBuilder_part1 correlates the columns with it.
        Dim r As Double
        ReportBuilder.PearsonCorrelation(New Double() {1, 2, 3}, New Double() {2, 4, 6}, r)
        Assert.Equal(1.0, r, 10)
        ReportBuilder.PearsonCorrelation(New Double() {1, 2, 3}, New Double() {5, 5, 5}, r)
        Assert.Equal(0.0, r)
    End Sub

End Class
