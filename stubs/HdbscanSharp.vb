' Stands in for HdbscanSharp (HDBSCAN* density clustering), not served here. Members as
' src/DataImportModule.12.vb uses them: HdbscanParameters (DataSet, MinPoints, MinClusterSize,
' DistanceFunction), HdbscanRunner.Run, HdbscanResult (Labels, OutliersScore(i).Id/.Score) and
' Distance.CosineSimilarity. Labels: 0 is noise, each selected cluster has its own number.

Namespace HdbscanSharp.Distance
    Public Interface IDistanceCalculator
        Function ComputeDistance(ByVal attributesOne As Double(), ByVal attributesTwo As Double()) As Double
    End Interface

    ''' <summary>1 - cosine of the angle between the two rows.</summary>
    Public Class CosineSimilarity
        Implements IDistanceCalculator
        Public Function ComputeDistance(ByVal attributesOne As Double(), ByVal attributesTwo As Double()) As Double Implements IDistanceCalculator.ComputeDistance
            Dim dot, m1, m2 As Double
            For i As Integer = 0 To attributesOne.Length - 1
                dot += attributesOne(i) * attributesTwo(i)
                m1 += attributesOne(i) * attributesOne(i)
                m2 += attributesTwo(i) * attributesTwo(i)
            Next
            ' An all-zero row has no direction: it is taken as orthogonal to every other row.
            If m1 = 0 OrElse m2 = 0 Then Return 1
            Return 1 - dot / Math.Sqrt(m1 * m2)
        End Function
    End Class
End Namespace

Namespace HdbscanSharp.Hdbscanstar
    Public Class OutlierScore
        Public Property Score As Double
        Public Property Id As Integer
    End Class
End Namespace

Namespace HdbscanSharp.Runner
    Public Class HdbscanParameters
        Public Property DataSet As Double()()
        Public Property MinPoints As Integer
        Public Property MinClusterSize As Integer
        Public Property DistanceFunction As Distance.IDistanceCalculator
    End Class

    Public Class HdbscanResult
        Public Property Labels As Integer()
        Public Property OutliersScore As List(Of Hdbscanstar.OutlierScore)
    End Class

    Public NotInheritable Class HdbscanRunner
        Private Sub New()
        End Sub

        ''' <summary>Core distances, mutual-reachability minimum spanning tree, condensed cluster
        ''' tree of clusters of at least MinClusterSize points, selection by stability, GLOSH scores.</summary>
        Public Shared Function Run(ByVal p As HdbscanParameters) As HdbscanResult
            Dim data = p.DataSet
            Dim n As Integer = data.Length
            If n = 0 Then Return New HdbscanResult With {.Labels = New Integer() {}, .OutliersScore = New List(Of Hdbscanstar.OutlierScore)}
            Dim d(n - 1, n - 1) As Double
            For i As Integer = 0 To n - 1
                For j As Integer = i + 1 To n - 1
                    d(i, j) = p.DistanceFunction.ComputeDistance(data(i), data(j))
                    d(j, i) = d(i, j)
                Next
            Next
            ' Core distance: distance to the MinPoints-th nearest point, the point itself counted.
            Dim core(n - 1) As Double
            For i As Integer = 0 To n - 1
                Dim row(n - 1) As Double
                For j As Integer = 0 To n - 1
                    row(j) = d(i, j)
                Next
                Array.Sort(row)
                core(i) = row(Math.Min(Math.Max(p.MinPoints, 1), n) - 1)
            Next
            ' Prim's minimum spanning tree over the mutual reachability distances.
            Dim inTree(n - 1) As Boolean, best(n - 1) As Double, bestFrom(n - 1) As Integer
            Dim edges As New List(Of Tuple(Of Double, Integer, Integer))
            For i As Integer = 0 To n - 1
                best(i) = Double.PositiveInfinity
            Next
            Dim current As Integer = 0
            For k As Integer = 1 To n - 1
                inTree(current) = True
                Dim nextPoint As Integer = -1
                For j As Integer = 0 To n - 1
                    If Not inTree(j) Then
                        Dim mr As Double = Math.Max(d(current, j), Math.Max(core(current), core(j)))
                        If mr < best(j) Then best(j) = mr : bestFrom(j) = current
                        If nextPoint < 0 OrElse best(j) < best(nextPoint) Then nextPoint = j
                    End If
                Next
                edges.Add(Tuple.Create(best(nextPoint), bestFrom(nextPoint), nextPoint))
                current = nextPoint
            Next
            edges.Sort(Function(a, b) a.Item1.CompareTo(b.Item1))

            ' Single-linkage tree: leaves 0..n-1, merge nodes n.. in order of rising distance.
            Dim total As Integer = 2 * n - 1
            Dim left(total - 1), right(total - 1), size(total - 1), uf(total - 1) As Integer
            Dim height(total - 1) As Double
            For i As Integer = 0 To total - 1
                uf(i) = i : size(i) = 1 : left(i) = -1 : right(i) = -1
            Next
            Dim findRoot As Func(Of Integer, Integer) = Function(x As Integer)
                                                            While uf(x) <> x
                                                                uf(x) = uf(uf(x)) : x = uf(x)
                                                            End While
                                                            Return x
                                                        End Function
            Dim node As Integer = n
            For Each e In edges
                Dim a As Integer = findRoot(e.Item2), b As Integer = findRoot(e.Item3)
                left(node) = a : right(node) = b : height(node) = e.Item1
                size(node) = size(a) + size(b)
                uf(a) = node : uf(b) = node
                node += 1
            Next

            ' Condense: walk down from the root; the merges of one height are cut together, a split
            ' into two or more parts of at least MinClusterSize points makes new clusters, smaller
            ' parts fall out of the cluster as noise.
            Dim minSize As Integer = Math.Max(p.MinClusterSize, 2)
            Dim parentOf As New List(Of Integer) From {-1}
            Dim birth As New List(Of Double) From {0.0}
            Dim stability As New List(Of Double) From {0.0}
            Dim children As New List(Of List(Of Integer)) From {New List(Of Integer)}
            Dim pointCluster(n - 1) As Integer
            Dim pointLambda(n - 1) As Double
            Dim lambdaOf As Func(Of Double, Double) = Function(h) If(h > 0, 1 / h, Double.MaxValue)
            Dim work As New Stack(Of Tuple(Of Integer, Integer))
            work.Push(Tuple.Create(total - 1, 0))
            While work.Count > 0
                Dim item = work.Pop()
                Dim nd As Integer = item.Item1, cl As Integer = item.Item2
                If nd < n Then
                    ' Only a one-point data set reaches a leaf here.
                    pointCluster(nd) = cl : pointLambda(nd) = birth(cl)
                    Continue While
                End If
                Dim lam As Double = lambdaOf(height(nd))
                ' The parts: what hangs below the merges at this height.
                Dim parts As New List(Of Integer), open As New Stack(Of Integer)
                open.Push(nd)
                While open.Count > 0
                    Dim x As Integer = open.Pop()
                    If x >= n AndAlso height(x) = height(nd) Then
                        open.Push(right(x)) : open.Push(left(x))
                    Else
                        parts.Add(x)
                    End If
                End While
                Dim bigParts As Integer = parts.Where(Function(x) size(x) >= minSize).Count()
                For Each child In parts
                    If size(child) < minSize Then
                        FallOut(child, cl, lam, n, left, right, pointCluster, pointLambda, stability, birth)
                    ElseIf bigParts >= 2 Then
                        parentOf.Add(cl) : birth.Add(lam) : stability.Add(0.0) : children.Add(New List(Of Integer))
                        children(cl).Add(parentOf.Count - 1)
                        stability(cl) += size(child) * (lam - birth(cl))
                        work.Push(Tuple.Create(child, parentOf.Count - 1))
                    Else
                        work.Push(Tuple.Create(child, cl))
                    End If
                Next
            End While

            ' Select clusters bottom-up by stability (the root cluster is never selected).
            Dim count As Integer = parentOf.Count
            Dim selected(count - 1) As Boolean
            Dim subtreeStability(count - 1) As Double
            For c As Integer = count - 1 To 1 Step -1
                Dim childSum As Double = 0
                For Each ch In children(c)
                    childSum += subtreeStability(ch)
                Next
                If children(c).Count = 0 OrElse stability(c) >= childSum Then
                    selected(c) = True : subtreeStability(c) = stability(c)
                Else
                    subtreeStability(c) = childSum
                End If
            Next
            Dim labelOf(count - 1) As Integer
            For c As Integer = 1 To count - 1
                Dim top As Integer = 0, x As Integer = c
                While x > 0
                    If selected(x) Then top = x
                    x = parentOf(x)
                End While
                labelOf(c) = top
            Next

            ' GLOSH: 1 - lambda at which the point left / highest lambda reached in its cluster's subtree.
            Dim maxLambda(count - 1) As Double
            For i As Integer = 0 To n - 1
                Dim c As Integer = pointCluster(i)
                While c >= 0
                    If pointLambda(i) > maxLambda(c) Then maxLambda(c) = pointLambda(i)
                    c = parentOf(c)
                End While
            Next
            Dim result As New HdbscanResult With {.Labels = New Integer(n - 1) {}, .OutliersScore = New List(Of Hdbscanstar.OutlierScore)}
            For i As Integer = 0 To n - 1
                result.Labels(i) = labelOf(pointCluster(i))
                Dim m As Double = maxLambda(pointCluster(i))
                Dim score As Double = If(m = 0, 0, 1 - pointLambda(i) / m)
                result.OutliersScore.Add(New Hdbscanstar.OutlierScore With {.Score = score, .Id = i})
            Next
            result.OutliersScore.Sort(Function(a, b) a.Score.CompareTo(b.Score))
            Return result
        End Function

        ''' <summary>Every point under node nd leaves cluster cl at lambda lam.</summary>
        Private Shared Sub FallOut(ByVal nd As Integer, ByVal cl As Integer, ByVal lam As Double, ByVal n As Integer,
                                   ByVal left As Integer(), ByVal right As Integer(), ByVal pointCluster As Integer(),
                                   ByVal pointLambda As Double(), ByVal stability As List(Of Double), ByVal birth As List(Of Double))
            If nd < n Then
                pointCluster(nd) = cl : pointLambda(nd) = lam
                stability(cl) += lam - birth(cl)
            Else
                FallOut(left(nd), cl, lam, n, left, right, pointCluster, pointLambda, stability, birth)
                FallOut(right(nd), cl, lam, n, left, right, pointCluster, pointLambda, stability, birth)
            End If
        End Sub
    End Class
End Namespace
