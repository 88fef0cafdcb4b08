Partial Module ReportExporter

#Region "Column sums"

    ''' <summary>
    ''' Column sums of a rows-by-columns matrix: sums(j) receives the total of matrix(0..rowCount, j)
    ''' for j = 1 to columnCount. The last argument (the callers' factor count or grand total) does
    ''' not enter the sums.
    ''' </summary>
    Private Sub SumColumns(ByVal columnCount As Integer, ByVal rowCount As Integer, ByRef sums() As Single, ByRef matrix(,) As Single)
        For j As Integer = 1 To columnCount
            Dim total As Double = 0
            For i As Integer = 0 To rowCount
                total += matrix(i, j)
            Next
            sums(j) = CSng(total)
        Next
    End Sub

    Public Sub ComputeMarginals(ByVal columnCount As Integer, ByVal rowCount As Integer, ByRef sums() As Single, ByRef matrix(,) As Single, ByVal extra As Integer)
        SumColumns(columnCount, rowCount, sums, matrix)
    End Sub

    Public Sub ComputeColumnSums(ByVal columnCount As Integer, ByVal rowCount As Integer, ByRef sums() As Single, ByRef matrix(,) As Single, ByVal extra As Integer)
        SumColumns(columnCount, rowCount, sums, matrix)
    End Sub

    Public Sub BuildGroupSums(ByVal columnCount As Integer, ByVal rowCount As Integer, ByRef sums() As Single, ByRef matrix(,) As Single, ByVal extra As Integer)
        SumColumns(columnCount, rowCount, sums, matrix)
    End Sub

#End Region

#Region "Standardized residuals"

    ''' <summary>
    ''' Replaces every cell matrix(column, row), both 1-based, of a contingency table by its
    ''' residual against independence: (observed - expected) / Sqrt(variance), where expected =
    ''' rowTotal * columnTotal / N. The column totals are given, the row totals are summed from the
    ''' matrix, and N is the sum of the column totals. With adjusted False the variance is the
    ''' expected count (Pearson residual); with adjusted True it is expected * (1 - rowTotal / N) *
    ''' (1 - columnTotal / N) (adjusted residual, whose square is the chi-square of the 2x2 table
    ''' of that row and column against the rest). A cell with no variance becomes 0.
    ''' </summary>
    Friend Sub StandardizeCells(ByVal columnTotals() As Double, ByRef matrix(,) As Single, ByVal rowCount As Integer, ByVal columnCount As Integer, ByVal adjusted As Boolean)
        Dim grandTotal As Double = 0
        For j As Integer = 1 To columnCount
            grandTotal += columnTotals(j)
        Next
        If grandTotal <= 0 Then Exit Sub

        Dim rowTotals(rowCount) As Double
        For i As Integer = 1 To rowCount
            For j As Integer = 1 To columnCount
                rowTotals(i) += matrix(j, i)
            Next
        Next

        For i As Integer = 1 To rowCount
            For j As Integer = 1 To columnCount
                Dim expected As Double = rowTotals(i) * columnTotals(j) / grandTotal
                Dim variance As Double = expected
                If adjusted Then variance = expected * (1 - rowTotals(i) / grandTotal) * (1 - columnTotals(j) / grandTotal)
                If variance > 0 Then
                    matrix(j, i) = CSng((matrix(j, i) - expected) / Math.Sqrt(variance))
                Else
                    matrix(j, i) = 0
                End If
            Next
        Next
    End Sub

    Private Sub StandardizeCounts(ByRef columnTotals() As Integer, ByRef matrix(,) As Single, ByVal rowCount As Integer, ByVal columnCount As Integer, ByVal adjusted As Boolean)
        Dim totals(columnCount) As Double
        For j As Integer = 1 To columnCount
            totals(j) = columnTotals(j)
        Next
        StandardizeCells(totals, matrix, rowCount, columnCount, adjusted)
    End Sub

    Public Sub AnalyzeFrequencies(ByRef columnTotals() As Integer, ByRef matrix(,) As Single, ByVal rowCount As Integer, ByVal columnCount As Integer, ByVal adjusted As Boolean)
        StandardizeCounts(columnTotals, matrix, rowCount, columnCount, adjusted)
    End Sub

    Public Sub CalculateChiSquares(ByRef columnTotals() As Integer, ByRef matrix(,) As Single, ByVal rowCount As Integer, ByVal columnCount As Integer, ByVal adjusted As Boolean)
        StandardizeCounts(columnTotals, matrix, rowCount, columnCount, adjusted)
    End Sub

    Public Sub ComputeClassProfiles(ByRef columnTotals() As Integer, ByRef matrix(,) As Single, ByVal rowCount As Integer, ByVal columnCount As Integer, ByVal adjusted As Boolean)
        StandardizeCounts(columnTotals, matrix, rowCount, columnCount, adjusted)
    End Sub

    Public Sub MatrixNormalization(ByRef columnTotals() As Integer, ByRef matrix(,) As Single, ByVal rowCount As Integer, ByVal columnCount As Integer, ByVal adjusted As Boolean)
        StandardizeCounts(columnTotals, matrix, rowCount, columnCount, adjusted)
    End Sub

    Private Sub WeightColumns(ByRef columnTotals() As Integer, ByRef matrix(,) As Single, ByVal rowCount As Integer, ByVal columnCount As Integer, ByVal adjusted As Boolean)
        StandardizeCounts(columnTotals, matrix, rowCount, columnCount, adjusted)
    End Sub

#End Region

#Region "Item similarities and distances"

    ''' <summary>
    ''' Copies DataTools.WeightMatrix (items by items, 1-based) into a Double matrix, at most
    ''' maxItems rows. Returns the number of rows copied; the column count goes to columnCount.
    ''' </summary>
    Private Function CopyWeights(ByVal maxItems As Integer, ByRef data(,) As Double, ByRef columnCount As Integer) As Integer
        If DataTools.WeightMatrix Is Nothing Then
            data = New Double(0, 0) {}
            columnCount = 0
            Return 0
        End If
        Dim itemCount As Integer = Math.Min(DataTools.WeightMatrix.GetUpperBound(0), maxItems)
        columnCount = DataTools.WeightMatrix.GetUpperBound(1)
        data = New Double(itemCount, columnCount) {}
        For i As Integer = 1 To itemCount
            For j As Integer = 1 To columnCount
                data(i, j) = CDbl(DataTools.WeightMatrix(i, j))
            Next
        Next
        Return itemCount
    End Function

    ''' <summary>
    ''' Cosine similarity between the rows 1..itemCount of data (columnCount columns), written to
    ''' both triangles of result. ComputeCosineSimilarity fills the upper triangle only.
    ''' </summary>
    Private Sub CosineOfRows(ByVal itemCount As Integer, ByVal columnCount As Integer, ByRef data(,) As Double, ByRef result(,) As Double)
        Dim items As Long = itemCount
        Dim columns As Short = CShort(columnCount)
        ComputeCosineSimilarity(items, columns, data, result)
        For i As Integer = 1 To itemCount
            For j As Integer = i + 1 To itemCount
                result(j, i) = result(i, j)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Similarity of the items over their weight profiles (DataTools.WeightMatrix rows), measured
    ''' as the cosine between rows. measure names the measure chosen on the form; its names are
    ''' hidden texts, so every measure is taken as the cosine. itemCount and columnCount receive the
    ''' sizes used.
    ''' </summary>
    Private Sub BuildItemSimilarities(ByVal measure As String, ByRef itemCount As Single, ByRef columnCount As Object, ByRef result(,) As Double)
        Dim data(,) As Double = Nothing
        Dim columns As Integer
        Dim items As Integer = CopyWeights(result.GetUpperBound(0), data, columns)
        CosineOfRows(items, columns, data, result)
        itemCount = items
        columnCount = columns
    End Sub

    Public Sub ComputeSimilarityMatrix(ByVal measure As String, ByRef itemCount As Single, ByRef columnCount As Object, ByRef result(,) As Double)
        BuildItemSimilarities(measure, itemCount, columnCount, result)
    End Sub

    ''' <summary>
    ''' Second-order similarity: result(i, j) is the cosine between rows i and j of the first-order
    ''' matrix firstOrder (itemCount items), which is first made symmetric into profiles.
    ''' </summary>
    Public Sub ComputeSecondOrderSimilarity(ByVal itemCount As Single, ByVal columnCount As Object, ByRef firstOrder(,) As Double, ByRef result(,) As Double, ByRef profiles(,) As Double)
        Dim items As Integer = CInt(itemCount)
        profiles = New Double(items, items) {}
        For i As Integer = 1 To items
            For j As Integer = 1 To items
                If firstOrder(i, j) <> 0 Then
                    profiles(i, j) = firstOrder(i, j)
                Else
                    profiles(i, j) = firstOrder(j, i)
                End If
            Next
        Next
        CosineOfRows(items, items, profiles, result)
    End Sub

    ''' <summary>
    ''' Euclidean distances between the items' weight profiles (DataTools.WeightMatrix rows), in
    ''' both triangles of distances; coordinates receives the profiles and scale the largest
    ''' distance. measure is the name chosen on the form (see BuildItemSimilarities).
    ''' </summary>
    Public Sub BuildDistanceMatrix(ByVal measure As String, ByRef scale As Single, ByRef coordinates(,) As Double, ByRef distances(,) As Double)
        Dim columns As Integer
        Dim items As Integer = CopyWeights(distances.GetUpperBound(0), coordinates, columns)
        Dim itemCount As Long = items
        Dim columnCount As Short = CShort(columns)
        ComputeEuclideanDistances(itemCount, columnCount, coordinates, distances)
        scale = 0
        For i As Integer = 1 To items
            For j As Integer = i + 1 To items
                distances(j, i) = distances(i, j)
                If distances(i, j) > scale Then scale = CSng(distances(i, j))
            Next
        Next
    End Sub

    ''' <summary>
    ''' Agglomerative hierarchical clustering of the items 1..n of distances (n = its upper bound):
    ''' the two closest clusters are merged until one is left. method 1 takes the nearest members
    ''' (single link), 2 the farthest (complete link), any other value the size-weighted mean
    ''' (average link). Each merge is stored as a row of the item pair table (first item of each
    ''' cluster, height divided by scale when scale is positive, merge step), which is saved
    ''' under the pair-table name that the caller checks before clustering. workMatrix holds the
    ''' working distances.
    ''' </summary>
    Public Sub RunClustering(ByVal scale As Single, ByRef coordinates(,) As Double, ByRef distances(,) As Double, ByRef workMatrix(,) As Double, ByVal method As Integer)
        Dim n As Integer = Math.Min(distances.GetUpperBound(0), workMatrix.GetUpperBound(0))
        Dim active(n) As Boolean
        Dim sizes(n) As Integer
        Dim nearest(n) As Integer
        For i As Integer = 1 To n
            active(i) = True
            sizes(i) = 1
            For j As Integer = 1 To n
                workMatrix(i, j) = distances(i, j)
            Next
        Next
        For i As Integer = 1 To n
            nearest(i) = FindNearest(i, n, active, workMatrix)
        Next

        Dim pairTable As New DataTable()
        pairTable.Columns.Add(StringTable.GetString(-1927866458))
        pairTable.Columns.Add(StringTable.GetString(-1927871760))
        pairTable.Columns.Add(StringTable.GetString(-1927871749))
        pairTable.Columns.Add(StringTable.GetString(-1927871857))

        For stepIndex As Integer = 1 To n - 1
            Dim a As Integer = 0
            For i As Integer = 1 To n
                If active(i) AndAlso nearest(i) > 0 Then
                    If a = 0 OrElse workMatrix(i, nearest(i)) < workMatrix(a, nearest(a)) Then a = i
                End If
            Next
            If a = 0 Then Exit For
            Dim b As Integer = nearest(a)
            Dim height As Double = workMatrix(a, b)

            Dim row As DataRow = pairTable.NewRow()
            row(0) = Math.Min(a, b)
            row(1) = Math.Max(a, b)
            row(2) = If(scale > 0, height / scale, height)
            row(3) = stepIndex
            pairTable.Rows.Add(row)

            JoinClusters(a, b, n, method, workMatrix, sizes, active)
            For i As Integer = 1 To n
                If active(i) AndAlso (i = a OrElse nearest(i) = a OrElse nearest(i) = b) Then
                    nearest(i) = FindNearest(i, n, active, workMatrix)
                ElseIf active(i) AndAlso workMatrix(i, a) < workMatrix(i, nearest(i)) Then
                    nearest(i) = a
                End If
            Next
        Next

        Dim tableName As String = StringTable.GetString(-1927865075)
        DataTools.SaveTable(pairTable, tableName)
    End Sub

    ''' <summary>
    ''' Cluster b joins cluster a: the distances of a to the other active clusters become the
    ''' linkage of the two (method 1 nearest, 2 farthest, any other value the size-weighted mean),
    ''' a takes b's size and b leaves. Analysis.ClusterDistances merges its groups the same way.
    ''' </summary>
    Friend Sub JoinClusters(ByVal a As Integer, ByVal b As Integer, ByVal n As Integer, ByVal method As Integer,
                            ByVal workMatrix(,) As Double, ByVal sizes() As Integer, ByVal active() As Boolean)
        For k As Integer = 1 To n
            If active(k) AndAlso k <> a AndAlso k <> b Then
                Dim merged As Double
                Select Case method
                    Case 1
                        merged = Math.Min(workMatrix(a, k), workMatrix(b, k))
                    Case 2
                        merged = Math.Max(workMatrix(a, k), workMatrix(b, k))
                    Case Else
                        merged = (workMatrix(a, k) * sizes(a) + workMatrix(b, k) * sizes(b)) / (sizes(a) + sizes(b))
                End Select
                workMatrix(a, k) = merged
                workMatrix(k, a) = merged
            End If
        Next
        sizes(a) += sizes(b)
        active(b) = False
    End Sub

    Private Function FindNearest(ByVal item As Integer, ByVal n As Integer, ByVal active() As Boolean, ByVal workMatrix(,) As Double) As Integer
        Dim best As Integer = 0
        For j As Integer = 1 To n
            If j <> item AndAlso active(j) Then
                If best = 0 OrElse workMatrix(item, j) < workMatrix(item, best) Then best = j
            End If
        Next
        Return best
    End Function

    ''' <summary>
    ''' With SimilarityMode 3 or more the item similarities are built the same way as with the
    ''' lower modes.
    ''' </summary>
    Public Sub BuildItemSimilarityExtended()
        BuildItemSimilarity()
    End Sub

#End Region

#Region "Helpers"

    ''' <summary>
    ''' Denominator of the inclusion index: the smaller of the two frequencies, so that count /
    ''' SmallerFrequency(fi, fj) is the share of the rarer word's occurrences that it shares with
    ''' the other.
    ''' </summary>
    Public Function SmallerFrequency(ByVal first As Double, ByVal second As Double) As Double
        Return Math.Min(first, second)
    End Function

    ''' <summary>
    ''' Euclidean distance between two points of the same dimension.
    ''' </summary>
    Public Function Distance(ByVal first() As Double, ByVal second() As Double) As Double
        Dim total As Double = 0
        For i As Integer = 0 To first.Length - 1
            total += (first(i) - second(i)) ^ 2
        Next
        Return Math.Sqrt(total)
    End Function

    ''' <summary>
    ''' Shuffles the array in place (Fisher-Yates) with the module's Generator.
    ''' </summary>
    Public Sub Int32Shuffle(ByVal values() As Integer)
        For i As Integer = values.Length - 1 To 1 Step -1
            Dim j As Integer = Generator.Next(i + 1)
            Dim swap As Integer = values(i)
            values(i) = values(j)
            values(j) = swap
        Next
    End Sub

#End Region

#Region "Steps with no work of their own in the first commit"

    ' The callers run these between their own table work; the first commit holds no trace of
    ' what they did beyond that, so they do nothing.

    Public Sub ClearResults()
    End Sub

    Public Sub RefreshReport()
    End Sub

    Public Sub ResetCorpus()
    End Sub

    Public Sub InitializeExport()
    End Sub

    Public Sub edq()
    End Sub

    Public Sub edr()
    End Sub

    Public Sub eds()
    End Sub

#End Region

End Module
