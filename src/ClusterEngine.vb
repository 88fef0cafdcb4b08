''' <summary>
''' The k-means that ChartForm's Load (GalleFen.Form_10.vb) runs on an open corpus. Its arrays come
''' word by word: the rows of word i are offsets(i) to offsets(i + 1) - 1, unitIndexes(r) is the
''' 0-based unit of row r and weights(r) its weight, already weighted and scaled. The work is
''' handed on to DataCalculator.Calculate, which takes the rows unit by unit.
''' </summary>
Module ClusterEngine

    ''' <summary>
    ''' Groups the unitCount units into at most maxClusters clusters (DataTools.ClusterCount when it
    ''' is set). The cluster of each unit, from 0, goes to clusterAssignments (-1 for a unit without
    ''' words), the last cluster number to DataTools.ClusterIndex. The caller reads nothing else, so
    ''' associations, quadraticDistances and reduced are left as they come.
    ''' </summary>
    Public Sub RunKMeans(ByVal maxClusters As Short, ByRef clusterAssignments() As Integer, ByVal unitCount As Integer,
                         ByVal wordCount As Integer, ByVal resultCount As Integer, ByRef offsets() As Integer,
                         ByRef unitIndexes() As Integer, ByRef weights() As Double, ByRef associations(,) As Integer,
                         ByRef quadraticDistances(,) As Double, ByRef reduced(,) As Double)
        ' The rows are put unit by unit, 1-based, as Calculate takes them.
        Dim activeFlags(unitCount) As Integer
        Dim categoryStart(unitCount + 1) As Integer
        Dim rowsPerUnit(unitCount) As Integer
        For r As Integer = 0 To resultCount - 1
            Dim unit As Integer = unitIndexes(r) + 1
            If unit >= 1 And unit <= unitCount Then rowsPerUnit(unit) += 1
        Next
        categoryStart(1) = 1
        For k As Integer = 1 To unitCount
            activeFlags(k) = 1
            categoryStart(k + 1) = categoryStart(k) + rowsPerUnit(k)
        Next
        Dim rowCount As Integer = categoryStart(unitCount + 1) - 1
        Dim frequencies(rowCount) As Single
        Dim docCounts(rowCount) As Single
        Dim nextRow(unitCount) As Integer
        For k As Integer = 1 To unitCount
            nextRow(k) = categoryStart(k)
        Next
        For w As Integer = 0 To wordCount - 1
            For r As Integer = offsets(w) To offsets(w + 1) - 1
                Dim unit As Integer = unitIndexes(r) + 1
                If unit < 1 Or unit > unitCount Then Continue For
                frequencies(nextRow(unit)) = w
                docCounts(nextRow(unit)) = CSng(weights(r))
                nextRow(unit) += 1
            Next
        Next
        ' The weights are already weighted by the inverse frequency. With no spread given, every
        ' word gets the same factor in Calculate, which then only scales each unit to unit length.
        Dim wordsPerFrequency(wordCount) As Integer
        Dim docsPerCategory(unitCount) As Integer
        Dim cumulativeDocs(unitCount) As Integer

        ' Calculate asks for DataTools.ClassCount classes and leaves the number found there.
        Dim classCount As Integer = DataTools.ClassCount
        DataTools.ClassCount = CInt(DataTools.ClusterCount)
        DataCalculator.Calculate(maxClusters, activeFlags, unitCount, wordCount, rowCount, categoryStart, frequencies, docCounts, docsPerCategory, wordsPerFrequency, cumulativeDocs)
        DataTools.ClusterIndex = DataTools.ClassCount - 1
        DataTools.ClassCount = classCount

        For k As Integer = 1 To unitCount
            clusterAssignments(k - 1) = DataCalculator.Classes(k) - 1
        Next
    End Sub

End Module
