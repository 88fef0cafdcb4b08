Imports System.IO

''' <summary>
''' k-means clustering of the rows of the work matrix file that the callers write before it (and
''' that SomTrainer reads for its map): a first line with the row and column counts, then one
''' line of values a row, the values separated by the same separator. The centres of the k
''' clusters go to centres(c, j) (c = 1..k, j = 1..columns), and each row's cluster is stored, as
''' SomTrainer stores its map cells, in the table of row numbers and clusters.
''' </summary>
Friend Module ArrayHelper

    Public Sub ComputeClusters(ByVal clusterCount As Integer, ByRef centres(,) As Double)
        ClusterRows(clusterCount, centres)
    End Sub

    Public Sub clu_c_matrix(ByVal clusterCount As Integer, ByRef centres(,) As Double)
        ClusterRows(clusterCount, centres)
    End Sub

    Public Sub DB_Inserisce(ByVal clusterCount As Integer, ByRef centres(,) As Double)
        ClusterRows(clusterCount, centres)
    End Sub

    Private Sub ClusterRows(ByVal clusterCount As Integer, ByRef centres(,) As Double)
        Dim separator As String = StringTable.bst(-1927846139)
        Dim rows As New List(Of Double())
        Using reader As New StreamReader(DataTools.dpp & StringTable.bst(-1927861738))
            reader.ReadLine()
            Dim line As String = reader.ReadLine()
            While line IsNot Nothing
                Dim fields() As String = line.Split(New String() {separator}, StringSplitOptions.RemoveEmptyEntries)
                If fields.Length > 0 Then
                    Dim values(fields.Length) As Double
                    For j As Integer = 1 To fields.Length
                        values(j) = Val(fields(j - 1))
                    Next
                    rows.Add(values)
                End If
                line = reader.ReadLine()
            End While
        End Using
        Dim rowCount As Integer = rows.Count
        Dim k As Integer = Math.Min(clusterCount, rowCount)
        If k <= 0 Then Exit Sub
        Dim columnCount As Integer = 0
        For Each values As Double() In rows
            columnCount = Math.Max(columnCount, values.Length - 1)
        Next

        ' Start from k rows spread evenly over the file.
        Dim centre(k, columnCount) As Double
        For c As Integer = 1 To k
            Dim source() As Double = rows(CInt(Math.Floor((c - 1) * rowCount / k)))
            For j As Integer = 1 To source.Length - 1
                centre(c, j) = source(j)
            Next
        Next

        Dim assigned(rowCount - 1) As Integer
        For iteration As Integer = 1 To 100
            Dim changed As Boolean = False
            For r As Integer = 0 To rowCount - 1
                Dim best As Integer = 1
                Dim bestDistance As Double = Double.MaxValue
                For c As Integer = 1 To k
                    Dim total As Double = 0
                    For j As Integer = 1 To columnCount
                        Dim value As Double = If(j < rows(r).Length, rows(r)(j), 0)
                        total += (value - centre(c, j)) ^ 2
                    Next
                    If total < bestDistance Then bestDistance = total : best = c
                Next
                If assigned(r) <> best Then assigned(r) = best : changed = True
            Next
            If Not changed Then Exit For
            Dim counts(k) As Integer
            Dim sums(k, columnCount) As Double
            For r As Integer = 0 To rowCount - 1
                counts(assigned(r)) += 1
                For j As Integer = 1 To rows(r).Length - 1
                    sums(assigned(r), j) += rows(r)(j)
                Next
            Next
            For c As Integer = 1 To k
                If counts(c) > 0 Then
                    For j As Integer = 1 To columnCount
                        centre(c, j) = sums(c, j) / counts(c)
                    Next
                End If
            Next
        Next

        For c As Integer = 1 To Math.Min(k, centres.GetUpperBound(0))
            For j As Integer = 1 To Math.Min(columnCount, centres.GetUpperBound(1))
                centres(c, j) = centre(c, j)
            Next
        Next

        Dim tableName As String = StringTable.bst(-1927861486)
        Dim assignments As New DataTable()
        assignments.Columns.Add(StringTable.bst(-1927866458))
        assignments.Columns.Add(StringTable.bst(-1927851933))
        For r As Integer = 0 To rowCount - 1
            Dim row As DataRow = assignments.NewRow()
            row(0) = r + 1
            row(1) = assigned(r)
            assignments.Rows.Add(row)
        Next
        DataTools.SaveTable(assignments, tableName)
    End Sub

End Module
