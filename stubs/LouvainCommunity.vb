' Stands in for LouvainCommunity (Louvain modularity communities), not served here. Members as
' src/ReportBuilder.11.vb uses them: Graph.AddEdge, Community.BestPartition, Community.GenerateDendrogram,
' Dendrogram.Length / PartitionAtLevel, Globals.GlobalInt / SetGlobalInt.
' GlobalInt = 0 visits the nodes in the order they were added; any other value visits them in a
' random order on every pass.
Namespace LouvainCommunity
    Public NotInheritable Class Globals
        Private Sub New()
        End Sub

        Public Shared GlobalInt As Integer

        Public Shared Sub SetGlobalInt(ByVal value As Integer)
            GlobalInt = value
        End Sub
    End Class

    ''' <summary>Undirected weighted graph; a repeated edge adds its weight to the one it has.</summary>
    Public Class Graph
        Friend ReadOnly Adjacency As New Dictionary(Of Integer, Dictionary(Of Integer, Double))

        Public Sub AddEdge(ByVal a As Integer, ByVal b As Integer, ByVal weight As Double)
            AddNode(a) : AddNode(b)
            Dim w As Double = 0
            Adjacency(a).TryGetValue(b, w)
            Adjacency(a)(b) = w + weight
            Adjacency(b)(a) = w + weight
        End Sub

        Friend Sub AddNode(ByVal a As Integer)
            If Not Adjacency.ContainsKey(a) Then Adjacency(a) = New Dictionary(Of Integer, Double)
        End Sub

        Friend ReadOnly Property Nodes As IEnumerable(Of Integer)
            Get
                Return Adjacency.Keys
            End Get
        End Property

        Friend Function Degree(ByVal a As Integer) As Double
            Dim d As Double = 0
            For Each kv In Adjacency(a)
                d += If(kv.Key = a, 2 * kv.Value, kv.Value)
            Next
            Return d
        End Function

        Friend Function TotalWeight() As Double
            Dim t As Double = 0
            For Each a In Adjacency
                For Each kv In a.Value
                    If a.Key <= kv.Key Then t += kv.Value
                Next
            Next
            Return t
        End Function
    End Class

    ''' <summary>Partitions found level by level; level 0 groups the original nodes.</summary>
    Public Class Dendrogram
        Friend ReadOnly Levels As New List(Of Dictionary(Of Integer, Integer))

        Public ReadOnly Property Length As Integer
            Get
                Return Levels.Count
            End Get
        End Property

        Public Function PartitionAtLevel(ByVal level As Integer) As Dictionary(Of Integer, Integer)
            Dim partition As New Dictionary(Of Integer, Integer)(Levels(0))
            For index As Integer = 1 To level
                For Each node In partition.Keys.ToList()
                    partition(node) = Levels(index)(partition(node))
                Next
            Next
            Return partition
        End Function
    End Class

    Public NotInheritable Class Community
        Private Const MinGain As Double = 0.0000001
        Private Shared ReadOnly Rng As New Random()

        Private Sub New()
        End Sub

        Public Shared Function BestPartition(ByVal graph As Graph) As Dictionary(Of Integer, Integer)
            Dim dendrogram = GenerateDendrogram(graph, Nothing)
            Return dendrogram.PartitionAtLevel(dendrogram.Length - 1)
        End Function

        Public Shared Function GenerateDendrogram(ByVal graph As Graph, ByVal initial As Dictionary(Of Integer, Integer)) As Dendrogram
            Dim result As New Dendrogram
            If graph.TotalWeight() = 0 Then
                Dim alone As New Dictionary(Of Integer, Integer)
                For Each node In graph.Nodes
                    alone(node) = alone.Count
                Next
                result.Levels.Add(alone)
                Return result
            End If
            Dim current As Graph = graph
            Dim status As New Status(current, initial)
            OneLevel(current, status)
            Dim modularity As Double = status.Modularity()
            Dim partition = Renumber(status.NodeToCommunity)
            result.Levels.Add(partition)
            current = Induced(partition, current)
            status = New Status(current, Nothing)
            Do
                OneLevel(current, status)
                Dim newModularity As Double = status.Modularity()
                If newModularity - modularity < MinGain Then Exit Do
                partition = Renumber(status.NodeToCommunity)
                result.Levels.Add(partition)
                modularity = newModularity
                current = Induced(partition, current)
                status = New Status(current, Nothing)
            Loop
            Return result
        End Function

        ''' <summary>Moves single nodes to the neighbouring community of best modularity gain until none moves.</summary>
        Private Shared Sub OneLevel(ByVal graph As Graph, ByVal status As Status)
            Dim modified As Boolean = True
            Dim newModularity As Double = status.Modularity()
            Dim order As List(Of Integer) = graph.Nodes.ToList()
            While modified
                Dim currentModularity As Double = newModularity
                modified = False
                If Globals.GlobalInt <> 0 Then order = order.OrderBy(Function(x) Rng.Next()).ToList()
                For Each node In order
                    Dim comNode As Integer = status.NodeToCommunity(node)
                    Dim degreeShare As Double = status.NodeDegree(node) / (status.Total * 2)
                    Dim neighbours = status.NeighbourCommunities(graph, node)
                    Dim own As Double = 0
                    neighbours.TryGetValue(comNode, own)
                    Dim removeCost As Double = -own + (status.CommunityDegree(comNode) - status.NodeDegree(node)) * degreeShare
                    status.Remove(node, comNode, own)
                    Dim bestCom As Integer = comNode
                    Dim bestIncrease As Double = 0
                    For Each kv In neighbours
                        Dim increase As Double = removeCost + kv.Value - status.CommunityDegree(kv.Key) * degreeShare
                        If increase > bestIncrease Then
                            bestIncrease = increase
                            bestCom = kv.Key
                        End If
                    Next
                    Dim toBest As Double = 0
                    neighbours.TryGetValue(bestCom, toBest)
                    status.Insert(node, bestCom, toBest)
                    If bestCom <> comNode Then modified = True
                Next
                newModularity = status.Modularity()
                If newModularity - currentModularity < MinGain Then Exit While
            End While
        End Sub

        Private Shared Function Renumber(ByVal partition As Dictionary(Of Integer, Integer)) As Dictionary(Of Integer, Integer)
            Dim numbers As New Dictionary(Of Integer, Integer)
            Dim result As New Dictionary(Of Integer, Integer)
            For Each kv In partition
                If Not numbers.ContainsKey(kv.Value) Then numbers(kv.Value) = numbers.Count
                result(kv.Key) = numbers(kv.Value)
            Next
            Return result
        End Function

        ''' <summary>Graph whose nodes are the communities, edge weights summed.</summary>
        Private Shared Function Induced(ByVal partition As Dictionary(Of Integer, Integer), ByVal graph As Graph) As Graph
            Dim result As New Graph
            For Each node In graph.Nodes
                result.AddNode(partition(node))
            Next
            For Each a In graph.Adjacency
                For Each kv In a.Value
                    If a.Key <= kv.Key Then result.AddEdge(partition(a.Key), partition(kv.Key), kv.Value)
                Next
            Next
            Return result
        End Function

        Private Class Status
            Public ReadOnly NodeToCommunity As New Dictionary(Of Integer, Integer)
            Public ReadOnly Total As Double
            Private ReadOnly _degrees As New Dictionary(Of Integer, Double)
            Private ReadOnly _nodeDegrees As New Dictionary(Of Integer, Double)
            Private ReadOnly _internals As New Dictionary(Of Integer, Double)
            Private ReadOnly _loops As New Dictionary(Of Integer, Double)

            Public Sub New(ByVal graph As Graph, ByVal initial As Dictionary(Of Integer, Integer))
                Total = graph.TotalWeight()
                Dim count As Integer = 0
                For Each node In graph.Nodes
                    Dim com As Integer = If(initial Is Nothing, count, initial(node))
                    count += 1
                    NodeToCommunity(node) = com
                    Dim deg As Double = graph.Degree(node)
                    _nodeDegrees(node) = deg
                    _degrees(com) = CommunityDegree(com) + deg
                    Dim selfLoop As Double = 0
                    graph.Adjacency(node).TryGetValue(node, selfLoop)
                    _loops(node) = selfLoop
                    Dim inside As Double = 0
                    If initial Is Nothing Then
                        inside = selfLoop
                    Else
                        For Each kv In graph.Adjacency(node)
                            If initial(kv.Key) = com Then inside += If(kv.Key = node, kv.Value, kv.Value / 2)
                        Next
                    End If
                    _internals(com) = Internal(com) + inside
                Next
            End Sub

            Public Function NodeDegree(ByVal node As Integer) As Double
                Return _nodeDegrees(node)
            End Function

            Public Function CommunityDegree(ByVal com As Integer) As Double
                Dim d As Double = 0
                _degrees.TryGetValue(com, d)
                Return d
            End Function

            Private Function Internal(ByVal com As Integer) As Double
                Dim d As Double = 0
                _internals.TryGetValue(com, d)
                Return d
            End Function

            ''' <summary>Weight from node to each neighbouring community (self-loop left out).</summary>
            Public Function NeighbourCommunities(ByVal graph As Graph, ByVal node As Integer) As Dictionary(Of Integer, Double)
                Dim weights As New Dictionary(Of Integer, Double)
                For Each kv In graph.Adjacency(node)
                    If kv.Key <> node Then
                        Dim com As Integer = NodeToCommunity(kv.Key)
                        Dim w As Double = 0
                        weights.TryGetValue(com, w)
                        weights(com) = w + kv.Value
                    End If
                Next
                Return weights
            End Function

            Public Sub Remove(ByVal node As Integer, ByVal com As Integer, ByVal weight As Double)
                _degrees(com) = CommunityDegree(com) - _nodeDegrees(node)
                _internals(com) = Internal(com) - weight - _loops(node)
                NodeToCommunity(node) = -1
            End Sub

            Public Sub Insert(ByVal node As Integer, ByVal com As Integer, ByVal weight As Double)
                NodeToCommunity(node) = com
                _degrees(com) = CommunityDegree(com) + _nodeDegrees(node)
                _internals(com) = Internal(com) + weight + _loops(node)
            End Sub

            Public Function Modularity() As Double
                Dim q As Double = 0
                For Each com In NodeToCommunity.Values.Distinct()
                    q += Internal(com) / Total - (CommunityDegree(com) / (2 * Total)) ^ 2
                Next
                Return q
            End Function
        End Class
    End Class
End Namespace
