' Stands in for org.pgdn.multidendrograms (the MultiDendrograms clustering library), not served
' here. Members as src/ExportForm.4.vb uses them: multidendrograms.proximity_record,
' multidendrograms.dendrogram_node_record, multidendrograms_pkg.hierarchical_clustering,
' ada_multidendrograms_pkg.adainit/adafinal and hierarchical_clustering_error.
' Agglomerative clustering of items 1..max_index; pairs equally close (within the tolerance, after
' rounding to precision decimals) join in one step into one node, so a node may have more than
' two children. proximity_type: 1 distances, 2 similarities. clustering_type: 1 single linkage,
' 2 complete linkage, 3 unweighted average, 4 weighted average. A pair with no record counts as
' similarity 0, or as the largest distance given.
Namespace org.pgdn
    Namespace multidendrograms
        Public Class proximity_record
            Public index1 As Integer
            Public index2 As Integer
            Public value As Double
        End Class

        ''' <summary>Leaves keep their item numbers, joined nodes follow max_index; the root's parent is 0.</summary>
        Public Class dendrogram_node_record
            Public node_id As Integer
            Public parent_id As Integer
        End Class
    End Namespace

    Public Class hierarchical_clustering_error
        Inherits Exception
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    ''' <summary>Start and end of the library's runtime; this stand-in keeps no state between calls.</summary>
    Public NotInheritable Class ada_multidendrograms_pkg
        Private Sub New()
        End Sub

        Public Shared Sub adainit()
        End Sub

        Public Shared Sub adafinal()
        End Sub
    End Class

    Public NotInheritable Class multidendrograms_pkg
        Private Sub New()
        End Sub

        Public Shared Function hierarchical_clustering(ByVal records As multidendrograms.proximity_record(), ByVal num_records As Integer,
                                                       ByVal max_index As Integer, ByVal proximity_type As Integer, ByVal clustering_type As Integer,
                                                       ByVal precision As Integer, ByVal tolerance As Double) As multidendrograms.dendrogram_node_record()
            If max_index < 1 Then Throw New hierarchical_clustering_error("no items to cluster")
            If proximity_type < 1 OrElse proximity_type > 2 Then Throw New hierarchical_clustering_error("unknown proximity type " & proximity_type)
            If clustering_type < 1 OrElse clustering_type > 4 Then Throw New hierarchical_clustering_error("unknown clustering type " & clustering_type)
            Dim similarity As Boolean = (proximity_type = 2)
            Dim n As Integer = max_index
            Dim missing As Double = 0
            If Not similarity Then
                For r As Integer = 0 To num_records - 1
                    missing = Math.Max(missing, Math.Round(records(r).value, precision))
                Next
            End If
            Dim prox(n, n) As Double
            For i As Integer = 1 To n
                For j As Integer = 1 To n
                    prox(i, j) = missing
                Next
            Next
            For r As Integer = 0 To num_records - 1
                Dim a As Integer = records(r).index1, b As Integer = records(r).index2
                If a < 1 OrElse a > n OrElse b < 1 OrElse b > n Then Throw New hierarchical_clustering_error("index out of range in record " & r)
                If a <> b Then
                    prox(a, b) = Math.Round(records(r).value, precision)
                    prox(b, a) = prox(a, b)
                End If
            Next

            Dim ids(n), sizes(n), root(n) As Integer
            Dim active As New List(Of Integer)
            For i As Integer = 1 To n
                ids(i) = i : sizes(i) = 1 : active.Add(i)
            Next
            Dim findRoot As Func(Of Integer, Integer) = Function(x As Integer)
                                                            While root(x) <> x
                                                                x = root(x)
                                                            End While
                                                            Return x
                                                        End Function
            Dim result As New List(Of multidendrograms.dendrogram_node_record)
            Dim nextId As Integer = n + 1
            While active.Count > 1
                ' The closest proximity among the clusters still apart.
                Dim best As Double = If(similarity, Double.NegativeInfinity, Double.PositiveInfinity)
                For x As Integer = 0 To active.Count - 1
                    For y As Integer = x + 1 To active.Count - 1
                        Dim v As Double = prox(active(x), active(y))
                        If (similarity AndAlso v > best) OrElse (Not similarity AndAlso v < best) Then best = v
                    Next
                Next
                ' Every pair at that proximity joins: connected groups become one node each.
                For Each s In active
                    root(s) = s
                Next
                For x As Integer = 0 To active.Count - 1
                    For y As Integer = x + 1 To active.Count - 1
                        If Math.Abs(prox(active(x), active(y)) - best) <= tolerance Then root(findRoot(active(y))) = findRoot(active(x))
                    Next
                Next
                Dim groups As New Dictionary(Of Integer, List(Of Integer))
                For Each s In active
                    Dim g As Integer = findRoot(s)
                    If Not groups.ContainsKey(g) Then groups(g) = New List(Of Integer)
                    groups(g).Add(s)
                Next
                Dim clusters As List(Of List(Of Integer)) = groups.Values.ToList()
                Dim joined(clusters.Count - 1, clusters.Count - 1) As Double
                For x As Integer = 0 To clusters.Count - 1
                    For y As Integer = x + 1 To clusters.Count - 1
                        joined(x, y) = Linkage(clusters(x), clusters(y), prox, sizes, similarity, clustering_type)
                    Next
                Next
                For Each members In clusters
                    If members.Count > 1 Then
                        For Each m In members
                            result.Add(New multidendrograms.dendrogram_node_record With {.node_id = ids(m), .parent_id = nextId})
                        Next
                        ids(members(0)) = nextId
                        sizes(members(0)) = members.Sum(Function(m) sizes(m))
                        nextId += 1
                    End If
                Next
                active = clusters.Select(Function(c) c(0)).ToList()
                For x As Integer = 0 To active.Count - 1
                    For y As Integer = x + 1 To active.Count - 1
                        prox(active(x), active(y)) = joined(x, y)
                        prox(active(y), active(x)) = joined(x, y)
                    Next
                Next
            End While
            result.Add(New multidendrograms.dendrogram_node_record With {.node_id = ids(active(0)), .parent_id = 0})
            Return result.ToArray()
        End Function

        ''' <summary>Proximity between two groups of clusters, from the proximities of their members.</summary>
        Private Shared Function Linkage(ByVal a As List(Of Integer), ByVal b As List(Of Integer), ByVal prox As Double(,), ByVal sizes As Integer(),
                                        ByVal similarity As Boolean, ByVal clustering_type As Integer) As Double
            Dim closest As Double = If(similarity, Double.NegativeInfinity, Double.PositiveInfinity)
            Dim farthest As Double = If(similarity, Double.PositiveInfinity, Double.NegativeInfinity)
            Dim sizeSum, weightSum, plainSum As Double
            For Each i In a
                For Each j In b
                    Dim v As Double = prox(i, j)
                    If similarity Then
                        closest = Math.Max(closest, v) : farthest = Math.Min(farthest, v)
                    Else
                        closest = Math.Min(closest, v) : farthest = Math.Max(farthest, v)
                    End If
                    sizeSum += sizes(i) * sizes(j) * v
                    weightSum += sizes(i) * sizes(j)
                    plainSum += v
                Next
            Next
            Select Case clustering_type
                Case 1 : Return closest
                Case 2 : Return farthest
                Case 3 : Return sizeSum / weightSum
                Case Else : Return plainSum / (a.Count * b.Count)
            End Select
        End Function
    End Class
End Namespace
