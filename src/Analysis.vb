''' <summary>
''' Hierarchical classification of items from their pairwise distances. Every caller packs the
''' lower triangle of an n-by-n distance matrix (1 minus a similarity) column by column into a
''' 1-based vector: pairs (2,1), (3,1) ... (n,1), (3,2) ... (n,n-1), then reads the partition back
''' from the database and drops its table when done (ExportForm, ReportBuilder).
''' </summary>
Module Analysis

    ''' <summary>
    ''' Joins the items 1 to rows by average linkage (the two closest groups are merged, the distance
    ''' of the new group to another being the size-weighted mean of the two) until groups groups
    ''' are left, and stores the partition, one row per item in item order (item, group; groups
    ''' numbered from 1 in the order of their first item), in the classification table that the
    ''' callers drop after use. ErrorCode is set to 77 when there is nothing to classify: fewer than
    ''' two items, no group asked for, or a vector shorter than the item pairs. columns is the
    ''' other side of the square matrix and equals rows at every call.
    ''' </summary>
    Public Sub ClusterDistances(ByVal rows As Integer, ByVal columns As Integer, ByVal groups As Integer, ByVal distances() As Double)
        Dim n As Integer = rows
        Dim pairs As Integer = n * (n - 1) \ 2
        If n < 2 OrElse groups < 1 OrElse distances Is Nothing OrElse distances.GetUpperBound(0) < pairs Then
            DataTools.ErrorCode = 77
            Exit Sub
        End If
        If groups > n Then groups = n

        ' Full symmetric matrix from the packed lower triangle.
        Dim d(n, n) As Double
        Dim position As Integer = 1
        For c As Integer = 1 To n - 1
            For r As Integer = c + 1 To n
                d(r, c) = distances(position)
                d(c, r) = distances(position)
                position += 1
            Next
        Next

        ' owner(i) is the group item i belongs to, named after the group's first surviving item.
        Dim owner(n) As Integer
        Dim size(n) As Integer
        Dim active(n) As Boolean
        For i As Integer = 1 To n
            owner(i) = i
            size(i) = 1
            active(i) = True
        Next

        Dim left As Integer = n
        Do While left > groups
            Dim a As Integer = 0, b As Integer = 0
            For i As Integer = 1 To n
                If active(i) Then
                    For j As Integer = i + 1 To n
                        If active(j) AndAlso (a = 0 OrElse d(i, j) < d(a, b)) Then
                            a = i
                            b = j
                        End If
                    Next
                End If
            Next
            ' Group b joins group a, by average linkage.
            ReportExporter.JoinClusters(a, b, n, 3, d, size, active)
            For i As Integer = 1 To n
                If owner(i) = b Then owner(i) = a
            Next
            left -= 1
        Loop

        Dim number(n) As Integer
        Dim count As Integer = 0
        Dim partition As New DataTable()
        partition.Columns.Add("Item", GetType(Integer))
        partition.Columns.Add("Cluster", GetType(Integer))
        For i As Integer = 1 To n
            If number(owner(i)) = 0 Then
                count += 1
                number(owner(i)) = count
            End If
            partition.Rows.Add(i, number(owner(i)))
        Next

        Dim tableName As String = StringTable.GetString(-1927809371)
        DataTools.SaveTable(partition, tableName)
    End Sub

End Module
