' Generates point coordinates on a circle or a fixed ellipse, and builds a similarity matrix from
' query results for clustering. BuildSimilarityMatrix reads an item count, pairwise counts and
' per-item frequencies through DataTools. It normalizes the counts into lower-triangle
' similarities and packs them as distances. It then hands the distances to
' Analysis.ClusterDistances. Arrays are used from index 1, and index 0 is left unused.
Partial Module ReportExporter


    ''' <summary>
    ''' Fills xs(1..count) and ys(1..count), so both arrays need an upper bound of at least count. A
    ''' count of 0 runs no iterations.
    ''' </summary>
    Sub ComputeCirclePoints(ByRef count As Integer, ByRef size As Integer, ByRef xs() As Double, ByRef ys() As Double)

        ' *************************************************
        ' *        generate coordinates of circle         *
        ' *************************************************

        Dim radius As Single, offset As Single
        Dim i As Integer, pointCount As Integer


        ' half "size" of the circle

        pointCount = count
        radius = size
        ' The centre sits at (offset, offset); with size 100 the radius is 100 and the centre is
        ' (5, 5).
        offset = size / 20

        ' The angle for i = count is 2π, so the last point lands back at angle 0.
        For i = 1 To pointCount

            xs(i) = offset + radius * Math.Cos(2 * Math.PI * i / pointCount)
            ys(i) = offset + radius * Math.Sin(2 * Math.PI * i / pointCount)

        Next i

    End Sub

    ''' <summary>
    ''' Coordinates of an ellipse.
    ''' </summary>
    Sub ComputeRingPoints(ByRef count As Integer, ByRef xs As Double(), ByRef ys As Double())

        Dim radiusY As Single, radiusX As Single
        Dim i As Integer

        ' The semi-axes are fixed at 200 and 100 around (10, 10); with count 4 the points are
        ' (10,110), (-190,10), (10,-90) and (210,10).
        radiusX = 200
        radiusY = 100

        For i = 1 To count
            xs(i) = 10 + radiusX * Math.Cos(2 * Math.PI * i / count)
            ys(i) = 10 + radiusY * Math.Sin(2 * Math.PI * i / count)
        Next

    End Sub

    Sub BuildSimilarityMatrix()

        ' ==================
        ' MULTIDIMENSIONAL
        ' ==================

        Dim pairCount As Single, startRow As Single, position As Single

        Dim method As Integer, itemCount As Integer, i As Integer

        Dim j As Integer, row As Integer, k As Single

        Dim similarity(,) As Double, distances() As Double

        Dim labels() As String, frequencies() As Integer

        ' per comodità questi valori sono salvati al momento della
        ' costruizione della m. d.

        DataTools.CurrentCommand = StringTable.GetText(-1927865562)
        DataTools.ScalarResult = 0
        DataTools.RunScalar(DataTools.CurrentCommand, DataTools.ScalarResult)

        ' Every array below is sized itemCount + 1 so items can be indexed 1..itemCount.
        itemCount = DataTools.ScalarResult

        similarity = New Double(itemCount, itemCount) {}

        labels = New String(itemCount) {}

        frequencies = New Integer(itemCount) {}
        Dim pair As Long(,) = New Long(itemCount, itemCount) {}


        DataTools.CurrentCommand = StringTable.GetText(-1927300243)
        Dim dr As DataTable
        dr = DataTools.GetTable(DataTools.CurrentCommand)

        For row = 0 To dr.Rows.Count() - 1
            ' Columns 0 and 1 are used directly as indices, so they must lie within 0..itemCount.
            pair(dr.Rows(row)(0), dr.Rows(row)(1)) = dr.Rows(row)(2)

        Next

        ' Because of the loop order, each cell ends up holding the value stored at (smaller index,
        ' larger index), which makes the matrix symmetric.
        For i = 1 To itemCount
            For row = 1 To itemCount
                pair(row, i) = pair(i, row)

            Next row

        Next i


        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        DataTools.CurrentCommand = StringTable.GetText(-1927300318)

        dr = DataTools.GetTable(DataTools.CurrentCommand)


        For method = 0 To dr.Rows.Count() - 1   ' riga
            frequencies(method + 1) = dr.Rows(method)(1)
        Next method
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        similarity = New Double(itemCount, itemCount) {}

        For row = 2 To itemCount
            For i = 1 To row - 1
                If (row = i) Then
                    similarity(row - 1, i) = 0

                Else
                    ' The count is divided by the geometric mean of the two frequencies; for
                    ' example, 6 / (√4·√9) = 1. Results are stored one row up, so similarity(r, i)
                    ' holds the pair of items r+1 and i.
                    similarity(row - 1, i) = pair(row, i) / (System.Math.Sqrt(frequencies(row)) * System.Math.Sqrt(frequencies(i)))

                End If

            Next i

        Next row


        ' This is the number of distinct item pairs; for example, 4 items give 6.
        pairCount = (itemCount * (itemCount - 1)) / 2
        startRow = 0
        position = 1
        distances = New Double(pairCount) {}

        For j = 1 To itemCount - 1

            startRow = startRow + 1

            ' The pairs are packed column by column: with 4 items, j=1 gives 3 entries, j=2 gives
            ' 2, and j=3 gives 1.
            For k = startRow To itemCount - 1

                distances(position) = 1 - similarity(k, j)

                position = position + 1

                If k = itemCount Then Exit For

            Next k

            If j = itemCount Then Exit For

        Next j


        method = 9

        ' These shared settings are assigned before the clustering call so they are in place when
        ' it runs.
        DataTools.Parameters(15) = 2
        DataTools.UseSimilarity = True

        Analysis.ClusterDistances(itemCount, itemCount, method, distances)


    End Sub


End Module
