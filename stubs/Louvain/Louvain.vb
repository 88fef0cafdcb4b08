' Stands in for the LouvainCommunity library (Graph.AddEdge, Community.BestPartition,
' Community.GenerateDendrogram, Dendrogram.Length and PartitionAtLevel, Globals.GlobalInt and
' SetGlobalInt): community detection on a weighted undirected graph by the Louvain method, which
' moves single nodes between communities while modularity rises, then folds each community into one
' node and repeats on the folded graph; every pass that raises modularity adds one dendrogram level.
' Nodes are visited in the order they were first added, so a graph always gives the same result.

Namespace LouvainCommunity

    ''' <summary>A shared stage number that the caller sets before each step; it is kept as given.</summary>
    Public NotInheritable Class Globals
        Private Shared stage As Integer

        Public Shared ReadOnly Property GlobalInt As Integer
            Get
                Return stage
            End Get
        End Property

        Public Shared Sub SetGlobalInt(ByVal value As Integer)
            stage = value
        End Sub
    End Class

    ''' <summary>A weighted undirected graph; an edge added twice takes the weight given last.</summary>
    Public Class Graph
        Friend ReadOnly Nodes As New List(Of Integer)
        Friend ReadOnly Links As New Dictionary(Of Integer, Dictionary(Of Integer, Double))

        Public Sub AddEdge(ByVal node1 As Integer, ByVal node2 As Integer, ByVal weight As Double)
            AddNode(node1)
            AddNode(node2)
            Links(node1)(node2) = weight
            Links(node2)(node1) = weight
        End Sub

        Friend Sub AddNode(ByVal node As Integer)
            If Not Links.ContainsKey(node) Then
                Links.Add(node, New Dictionary(Of Integer, Double))
                Nodes.Add(node)
            End If
        End Sub

        ''' <summary>Sum of the weights, each edge (and each self-loop) once.</summary>
        Friend Function TotalWeight() As Double
            Dim total As Double = 0
            For Each node As Integer In Nodes
                total += Degree(node)
            Next
            Return total / 2
        End Function

        ''' <summary>Sum of the weights at a node, its self-loop counted twice.</summary>
        Friend Function Degree(ByVal node As Integer) As Double
            Dim total As Double = 0
            For Each link In Links(node)
                If link.Key = node Then
                    total += link.Value * 2
                Else
                    total += link.Value
                End If
            Next
            Return total
        End Function

        Friend Function SelfLoop(ByVal node As Integer) As Double
            Dim weight As Double = 0
            Links(node).TryGetValue(node, weight)
            Return weight
        End Function
    End Class

    ''' <summary>
    ''' The levels found by the Louvain method: level 0 maps each node of the graph to its first
    ''' community, each later level maps the communities of the level below to larger ones.
    ''' </summary>
    Public Class Dendrogram
        Private ReadOnly levels As List(Of Dictionary(Of Integer, Integer))

        Friend Sub New(ByVal levels As List(Of Dictionary(Of Integer, Integer)))
            Me.levels = levels
        End Sub

        Public ReadOnly Property Length As Integer
            Get
                Return levels.Count
            End Get
        End Property

        ''' <summary>Each node of the graph with its community at the given level (0 to Length - 1).</summary>
        Public Function PartitionAtLevel(ByVal level As Integer) As Dictionary(Of Integer, Integer)
            Dim partition As New Dictionary(Of Integer, Integer)(levels(0))
            For upper As Integer = 1 To level
                For Each node As Integer In partition.Keys.ToList()
                    partition(node) = levels(upper)(partition(node))
                Next
            Next
            Return partition
        End Function
    End Class

    Public NotInheritable Class Community

        ''' <summary>Smallest rise in modularity that counts as an improvement.</summary>
        Private Const MinimumGain As Double = 0.0000001

        ''' <summary>The partition of the dendrogram's top level: the one of highest modularity found.</summary>
        Public Shared Function BestPartition(ByVal graph As Graph) As Dictionary(Of Integer, Integer)
            Dim levels As Dendrogram = GenerateDendrogram(graph, Nothing)
            Return levels.PartitionAtLevel(levels.Length - 1)
        End Function

        ''' <summary>
        ''' Runs the Louvain method, starting the first pass from the given partition (node to
        ''' community; Nothing or a missing node starts a node in a community of its own).
        ''' Communities are numbered 0, 1, 2 ... at every level.
        ''' </summary>
        Public Shared Function GenerateDendrogram(ByVal graph As Graph, ByVal partInit As Dictionary(Of Integer, Integer)) As Dendrogram
            Dim levels As New List(Of Dictionary(Of Integer, Integer))
            If graph.TotalWeight() = 0 Then
                Dim own As New Dictionary(Of Integer, Integer)
                For Each node As Integer In graph.Nodes
                    own.Add(node, own.Count)
                Next
                levels.Add(own)
                Return New Dendrogram(levels)
            End If

            Dim current As Graph = graph
            Dim state As New PassState(current, partInit)
            MoveNodes(state)
            Dim modularity As Double = state.Modularity()
            Dim partition As Dictionary(Of Integer, Integer) = state.Renumbered()
            levels.Add(partition)
            Do
                current = Fold(current, partition)
                state = New PassState(current, Nothing)
                MoveNodes(state)
                Dim raised As Double = state.Modularity()
                If raised - modularity < MinimumGain Then Exit Do
                modularity = raised
                partition = state.Renumbered()
                levels.Add(partition)
            Loop
            Return New Dendrogram(levels)
        End Function

        ''' <summary>
        ''' One level: each node in turn leaves its community and joins the neighbouring community
        ''' (or its own again) where modularity gains most, until a round moves nothing or gains
        ''' too little.
        ''' </summary>
        Private Shared Sub MoveNodes(ByVal state As PassState)
            Dim g As Graph = state.Graph
            Dim modularity As Double = state.Modularity()
            Dim moved As Boolean = True
            While moved
                moved = False
                For Each node As Integer In g.Nodes
                    Dim home As Integer = state.CommunityOf(node)
                    Dim toCommunity As Dictionary(Of Integer, Double) = state.WeightsToCommunities(node)
                    Dim nodeDegree As Double = state.NodeDegree(node)
                    Dim toHome As Double = 0
                    toCommunity.TryGetValue(home, toHome)
                    state.Remove(node, home, toHome)

                    Dim best As Integer = home
                    Dim bestGain As Double = toHome - state.CommunityDegree(home) * nodeDegree / (2 * state.Total)
                    For Each candidate In toCommunity
                        Dim gain As Double = candidate.Value - state.CommunityDegree(candidate.Key) * nodeDegree / (2 * state.Total)
                        If gain > bestGain Then
                            bestGain = gain
                            best = candidate.Key
                        End If
                    Next
                    Dim toBest As Double = 0
                    toCommunity.TryGetValue(best, toBest)
                    state.Insert(node, best, toBest)
                    If best <> home Then moved = True
                Next
                Dim raised As Double = state.Modularity()
                If raised - modularity < MinimumGain Then Exit While
                modularity = raised
            End While
        End Sub

        ''' <summary>The graph whose nodes are the communities; weights between them are summed.</summary>
        Private Shared Function Fold(ByVal g As Graph, ByVal partition As Dictionary(Of Integer, Integer)) As Graph
            Dim folded As New Graph()
            For Each node As Integer In g.Nodes
                folded.AddNode(partition(node))
            Next
            For Each node As Integer In g.Nodes
                For Each link In g.Links(node)
                    ' Each edge is met from both ends; a self-loop only once.
                    If link.Key < node Then Continue For
                    Dim c1 As Integer = partition(node)
                    Dim c2 As Integer = partition(link.Key)
                    Dim weight As Double = 0
                    folded.Links(c1).TryGetValue(c2, weight)
                    folded.Links(c1)(c2) = weight + link.Value
                    folded.Links(c2)(c1) = weight + link.Value
                Next
            Next
            Return folded
        End Function

        ''' <summary>Community of each node, with each community's degree sum and inner weight.</summary>
        Private Class PassState
            Friend ReadOnly Graph As Graph
            Friend ReadOnly Total As Double
            Private ReadOnly nodeCommunity As New Dictionary(Of Integer, Integer)
            Private ReadOnly degrees As New Dictionary(Of Integer, Double)
            Private ReadOnly communityDegrees As New Dictionary(Of Integer, Double)
            Private ReadOnly inner As New Dictionary(Of Integer, Double)

            Friend Sub New(ByVal g As Graph, ByVal partInit As Dictionary(Of Integer, Integer))
                Graph = g
                Total = g.TotalWeight()
                Dim nextFree As Integer = 0
                If partInit IsNot Nothing AndAlso partInit.Count > 0 Then nextFree = partInit.Values.Max() + 1
                For Each node As Integer In g.Nodes
                    Dim community As Integer
                    If partInit Is Nothing OrElse Not partInit.TryGetValue(node, community) Then
                        community = nextFree
                        nextFree += 1
                    End If
                    nodeCommunity(node) = community
                    degrees(node) = g.Degree(node)
                    If Not communityDegrees.ContainsKey(community) Then
                        communityDegrees(community) = 0
                        inner(community) = 0
                    End If
                Next
                For Each node As Integer In g.Nodes
                    Dim community As Integer = nodeCommunity(node)
                    communityDegrees(community) += degrees(node)
                    For Each link In g.Links(node)
                        If link.Key = node Then
                            inner(community) += link.Value
                        ElseIf link.Key > node AndAlso nodeCommunity(link.Key) = community Then
                            inner(community) += link.Value
                        End If
                    Next
                Next
            End Sub

            Friend Function CommunityOf(ByVal node As Integer) As Integer
                Return nodeCommunity(node)
            End Function

            Friend Function NodeDegree(ByVal node As Integer) As Double
                Return degrees(node)
            End Function

            Friend Function CommunityDegree(ByVal community As Integer) As Double
                Return communityDegrees(community)
            End Function

            ''' <summary>Weight from the node to each neighbouring community (self-loop left out).</summary>
            Friend Function WeightsToCommunities(ByVal node As Integer) As Dictionary(Of Integer, Double)
                Dim weights As New Dictionary(Of Integer, Double)
                For Each link In Graph.Links(node)
                    If link.Key = node Then Continue For
                    Dim community As Integer = nodeCommunity(link.Key)
                    Dim weight As Double = 0
                    weights.TryGetValue(community, weight)
                    weights(community) = weight + link.Value
                Next
                Return weights
            End Function

            Friend Sub Remove(ByVal node As Integer, ByVal community As Integer, ByVal weightToCommunity As Double)
                communityDegrees(community) -= degrees(node)
                inner(community) -= weightToCommunity + Graph.SelfLoop(node)
                nodeCommunity(node) = -1
            End Sub

            Friend Sub Insert(ByVal node As Integer, ByVal community As Integer, ByVal weightToCommunity As Double)
                communityDegrees(community) += degrees(node)
                inner(community) += weightToCommunity + Graph.SelfLoop(node)
                nodeCommunity(node) = community
            End Sub

            Friend Function Modularity() As Double
                Dim q As Double = 0
                For Each community As Integer In communityDegrees.Keys
                    q += inner(community) / Total - (communityDegrees(community) / (2 * Total)) ^ 2
                Next
                Return q
            End Function

            ''' <summary>Node to community, the communities renumbered 0, 1, 2 ... in node order.</summary>
            Friend Function Renumbered() As Dictionary(Of Integer, Integer)
                Dim numbers As New Dictionary(Of Integer, Integer)
                Dim partition As New Dictionary(Of Integer, Integer)
                For Each node As Integer In Graph.Nodes
                    Dim community As Integer = nodeCommunity(node)
                    If Not numbers.ContainsKey(community) Then numbers.Add(community, numbers.Count)
                    partition.Add(node, numbers(community))
                Next
                Return partition
            End Function
        End Class

    End Class

End Namespace
