''' <summary>
''' The classification that the workbench runs on a reopened session (ChartForm.SessionSetup, RefreshScreen):
''' the text units (categories) are grouped into classes by the words they share. The arrays come
''' as RefreshScreen builds them, 1-based: the words of unit k are the rows categoryStart(k) to
''' categoryStart(k + 1) - 1, frequencies(r) holds the word number of row r, docCounts(r) its weight
''' and wordsPerFrequency(w) the number of units holding word w. The number of classes asked for is
''' DataTools.ClassCount (classLimit when it is not set), at most classLimit; the number found is
''' left in DataTools.ClassCount and the class of each unit in Classes.
''' </summary>
Module DataCalculator

    ''' <summary>The class (1 to DataTools.ClassCount) of each unit, 0 for an inactive unit.</summary>
    Public Classes() As Integer

    Public Sub Calculate(ByVal classLimit As Short, ByRef activeFlags() As Integer, ByVal totalDocs As Integer,
                         ByVal lemmaCount As Integer, ByVal rowCount As Integer, ByRef categoryStart() As Integer,
                         ByRef frequencies() As Single, ByRef docCounts() As Single, ByRef docsPerCategory() As Integer,
                         ByRef wordsPerFrequency() As Integer, ByRef cumulativeDocs() As Integer)
        ReDim Classes(totalDocs)
        ' Each active unit becomes a tf-idf vector of unit length over its own rows.
        Dim vectors(totalDocs) As Dictionary(Of Integer, Double)
        Dim units As New List(Of Integer)
        For k As Integer = 1 To totalDocs
            If activeFlags(k) = 0 Then Continue For
            Dim vector As New Dictionary(Of Integer, Double)
            For r As Integer = categoryStart(k) To categoryStart(k + 1) - 1
                If r < 1 Or r > rowCount Then Continue For
                Dim w As Integer = CInt(frequencies(r))
                Dim spread As Integer = If(w >= 0 And w <= UBound(wordsPerFrequency), wordsPerFrequency(w), 0)
                Dim weight As Double = docCounts(r) * Math.Log(totalDocs / Math.Max(1, spread) + 1)
                If vector.ContainsKey(w) Then vector(w) += weight Else vector(w) = weight
            Next
            Dim norm As Double = Math.Sqrt(vector.Values.Sum(Function(v) v * v))
            If norm = 0 Then Continue For
            For Each w As Integer In vector.Keys.ToList()
                vector(w) /= norm
            Next
            vectors(k) = vector
            units.Add(k)
        Next

        Dim wanted As Integer = If(DataTools.ClassCount > 1, DataTools.ClassCount, CInt(classLimit))
        wanted = Math.Min(Math.Min(wanted, CInt(classLimit)), units.Count)
        If wanted < 1 Then
            DataTools.ClassCount = 0
            Exit Sub
        End If

        ' Seeds: the first unit, then each time the unit least like every seed so far.
        Dim centres As New List(Of Dictionary(Of Integer, Double))
        centres.Add(New Dictionary(Of Integer, Double)(vectors(units(0))))
        While centres.Count < wanted
            Dim farthest As Integer = -1, lowest As Double = Double.MaxValue
            For Each k As Integer In units
                Dim best As Double = centres.Max(Function(c) Similarity(vectors(k), c))
                If best < lowest Then lowest = best : farthest = k
            Next
            centres.Add(New Dictionary(Of Integer, Double)(vectors(farthest)))
        End While

        ' k-means on the cosine: each unit goes to the most similar centre, each centre becomes the
        ' mean of its units, until no unit moves.
        For pass As Integer = 1 To 50
            Dim moved As Boolean = False
            For Each k As Integer In units
                Dim best As Integer = 1, bestValue As Double = Double.MinValue
                For c As Integer = 0 To centres.Count - 1
                    Dim value As Double = Similarity(vectors(k), centres(c))
                    If value > bestValue Then bestValue = value : best = c + 1
                Next
                If Classes(k) <> best Then Classes(k) = best : moved = True
            Next
            If Not moved Then Exit For
            For c As Integer = 0 To centres.Count - 1
                Dim mean As New Dictionary(Of Integer, Double)
                Dim members As Integer = 0
                For Each k As Integer In units
                    If Classes(k) <> c + 1 Then Continue For
                    members += 1
                    For Each pair In vectors(k)
                        If mean.ContainsKey(pair.Key) Then mean(pair.Key) += pair.Value Else mean(pair.Key) = pair.Value
                    Next
                Next
                If members > 0 Then centres(c) = mean
            Next
        Next

        ' Classes left empty are dropped and the others numbered from 1.
        Dim renumber As New Dictionary(Of Integer, Integer)
        For Each k As Integer In units
            If Not renumber.ContainsKey(Classes(k)) Then renumber(Classes(k)) = renumber.Count + 1
            Classes(k) = renumber(Classes(k))
        Next
        DataTools.ClassCount = renumber.Count
    End Sub

    Private Function Similarity(ByVal a As Dictionary(Of Integer, Double), ByVal b As Dictionary(Of Integer, Double)) As Double
        Dim dot As Double = 0, normB As Double = 0
        For Each pair In b
            normB += pair.Value * pair.Value
            Dim value As Double
            If a.TryGetValue(pair.Key, value) Then dot += value * pair.Value
        Next
        If normB = 0 Then Return 0
        Return dot / Math.Sqrt(normB)
    End Function

End Module
