' Stands in for the MultiDendrograms clustering library (ada_multidendrograms_pkg.adainit/adafinal,
' multidendrograms.proximity_record, multidendrograms.dendrogram_node_record,
' multidendrograms_pkg.hierarchical_clustering, hierarchical_clustering_error): agglomerative
' hierarchical clustering of items 1..maxIndex from a list of pairwise proximities. Pairs tied at
' the best proximity are joined in one step, so a node of the tree can have more than two children.

Namespace multidendrograms

    ''' <summary>The proximity of items index1 and index2 (both 1 to maxIndex).</summary>
    Public Class proximity_record
        Public index1 As Integer
        Public index2 As Integer
        Public value As Double
    End Class

    ''' <summary>
    ''' One node of the tree and the node it hangs from. Leaves are the items 1 to maxIndex; joined
    ''' clusters are numbered maxIndex + 1, maxIndex + 2 ... in the order they form; the root has
    ''' parent 0.
    ''' </summary>
    Public Class dendrogram_node_record
        Public node_id As Integer
        Public parent_id As Integer
    End Class

End Namespace

''' <summary>The library's runtime start and end; the stand-in has nothing to set up or release.</summary>
Public NotInheritable Class ada_multidendrograms_pkg
    Public Shared Sub adainit()
    End Sub

    Public Shared Sub adafinal()
    End Sub
End Class

Public Class hierarchical_clustering_error
    Inherits Exception

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
End Class

Public NotInheritable Class multidendrograms_pkg

    ''' <summary>Proximity type 2: the values are similarities (higher means closer).</summary>
    Private Const Similarity As Integer = 2
    ''' <summary>Linkage type 2: complete linkage (a cluster's similarity to another is that of its least similar pair of items).</summary>
    Private Const CompleteLinkage As Integer = 2

    ''' <summary>
    ''' Clusters items 1..maxIndex from the first count proximities. Values are rounded to
    ''' precision decimal digits, and values equal after rounding count as ties. A pair not given
    ''' has similarity 0. ratio is not used by the types handled here. Only similarity type 2 and
    ''' linkage type 2 are handled; other types, no items, or an index outside 1..maxIndex raise
    ''' hierarchical_clustering_error.
    ''' </summary>
    Public Shared Function hierarchical_clustering(ByVal proximities As multidendrograms.proximity_record(), ByVal count As Integer, ByVal maxIndex As Integer, ByVal similarityType As Integer, ByVal linkageType As Integer, ByVal precision As Integer, ByVal ratio As Double) As multidendrograms.dendrogram_node_record()
        If similarityType <> Similarity Then Throw New hierarchical_clustering_error("Proximity type " & similarityType & " is not handled.")
        If linkageType <> CompleteLinkage Then Throw New hierarchical_clustering_error("Linkage type " & linkageType & " is not handled.")
        If maxIndex < 1 Then Throw New hierarchical_clustering_error("There are no items to cluster.")
        If count > proximities.Length Then Throw New hierarchical_clustering_error("Fewer proximities than " & count & ".")

        Dim n As Integer = maxIndex
        ' Slot k holds the cluster that item k started; a joined cluster takes the slot of its
        ' first member.
        Dim near(n, n) As Double
        For k As Integer = 0 To count - 1
            Dim p As multidendrograms.proximity_record = proximities(k)
            If p.index1 < 1 OrElse p.index1 > n OrElse p.index2 < 1 OrElse p.index2 > n Then
                Throw New hierarchical_clustering_error("Index out of range in proximity " & k & ".")
            End If
            near(p.index1, p.index2) = Math.Round(p.value, precision)
            near(p.index2, p.index1) = near(p.index1, p.index2)
        Next

        Dim parents As New List(Of Integer)(2 * n)
        parents.Add(0) ' node ids start at 1
        Dim nodeOfSlot(n) As Integer
        Dim active As New List(Of Integer)
        For slot As Integer = 1 To n
            parents.Add(0)
            nodeOfSlot(slot) = slot
            active.Add(slot)
        Next

        While active.Count > 1
            Dim best As Double = Double.NegativeInfinity
            For a As Integer = 0 To active.Count - 1
                For b As Integer = a + 1 To active.Count - 1
                    If near(active(a), active(b)) > best Then best = near(active(a), active(b))
                Next
            Next

            ' Clusters tied at the best value, directly or through one another, form one group.
            Dim group(n) As Integer
            For Each slot As Integer In active
                group(slot) = slot
            Next
            For a As Integer = 0 To active.Count - 1
                For b As Integer = a + 1 To active.Count - 1
                    If near(active(a), active(b)) = best Then
                        Dim ga As Integer = FindGroup(group, active(a))
                        Dim gb As Integer = FindGroup(group, active(b))
                        If ga <> gb Then group(Math.Max(ga, gb)) = Math.Min(ga, gb)
                    End If
                Next
            Next
            Dim members As New Dictionary(Of Integer, List(Of Integer))
            For Each slot As Integer In active
                Dim g As Integer = FindGroup(group, slot)
                If Not members.ContainsKey(g) Then members.Add(g, New List(Of Integer))
                members(g).Add(slot)
            Next

            ' Complete linkage: the least similar pair across two groups.
            Dim heads As List(Of Integer) = members.Keys.ToList()
            For a As Integer = 0 To heads.Count - 1
                For b As Integer = a + 1 To heads.Count - 1
                    Dim least As Double = Double.PositiveInfinity
                    For Each i As Integer In members(heads(a))
                        For Each j As Integer In members(heads(b))
                            If near(i, j) < least Then least = near(i, j)
                        Next
                    Next
                    near(heads(a), heads(b)) = least
                    near(heads(b), heads(a)) = least
                Next
            Next

            For Each head As Integer In heads
                If members(head).Count < 2 Then Continue For
                Dim joined As Integer = parents.Count
                parents.Add(0)
                For Each slot As Integer In members(head)
                    parents(nodeOfSlot(slot)) = joined
                Next
                nodeOfSlot(head) = joined
            Next
            active = heads
            active.Sort()
        End While

        Dim nodes(parents.Count - 2) As multidendrograms.dendrogram_node_record
        For id As Integer = 1 To parents.Count - 1
            nodes(id - 1) = New multidendrograms.dendrogram_node_record()
            nodes(id - 1).node_id = id
            nodes(id - 1).parent_id = parents(id)
        Next
        Return nodes
    End Function

    Private Shared Function FindGroup(ByVal group As Integer(), ByVal slot As Integer) As Integer
        While group(slot) <> slot
            slot = group(slot)
        End While
        Return slot
    End Function

End Class
