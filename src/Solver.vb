''' <summary>
''' Scores each case (document) against each dimension: scores(d, j) is the mean, over the
''' document's words, of dimension j's share of the word (proportions(j, word)), weighted by the
''' word counts and by the case weight. The document's rows in the word table run from
''' groupStarts(d) to the next recorded start minus 1; each row gives the word number in words
''' and its count in counts, and groupSizes(d) is the document's total count. A document with no
''' rows (start 0) keeps scores of 0.
''' </summary>
Friend Module Solver

    Public Sub Solve(ByVal dimensionCount As Integer, ByRef weights() As Single, ByRef proportions(,) As Double, ByRef scores(,) As Double, ByVal caseCount As Integer, ByVal termCount As Integer, ByRef groupStarts() As Single, ByRef words() As Single, ByRef counts() As Single, ByRef groupSizes() As Integer)
        For d As Integer = 1 To caseCount
            Dim first As Integer = CInt(groupStarts(d))
            If first = 0 OrElse groupSizes(d) = 0 Then Continue For
            Dim nextCase As Integer = d + 1
            While nextCase < caseCount + 1 AndAlso groupStarts(nextCase) = 0
                nextCase += 1
            End While
            Dim last As Integer = CInt(groupStarts(nextCase)) - 1
            For j As Integer = 1 To dimensionCount
                Dim total As Double = 0
                For r As Integer = first To last
                    Dim word As Integer = CInt(words(r))
                    If word >= 1 AndAlso word <= termCount Then total += counts(r) * proportions(j, word)
                Next
                scores(d, j) = total / groupSizes(d) * weights(d)
            Next
        Next
    End Sub

End Module
