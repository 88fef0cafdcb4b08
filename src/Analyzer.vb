''' <summary>
''' Receives the co-occurrence and topic tables that ReportBuilder.BuildReport() builds: field
''' names, row codes, the rows-by-fields frequencies, the sampled labels and the word pairs
''' (co1, j, k; kk of them).
''' </summary>
Friend Module Analyzer

    ''' <summary>
    ''' The first commit shows nothing of what this step computes or where it writes it (the
    ''' tables read next are named by hidden texts), so it changes nothing.
    ''' </summary>
    Public Sub AnalyzeTopicTables(ByVal fieldCount As Long, ByVal rowCount As Long, ByVal contextCount As Long, ByVal fieldNames() As String, ByVal rowCodes() As String, ByVal frequencies(,) As Single, ByVal sampled() As String, ByVal sampledCount As Long, ByVal pairValues() As Single, ByVal firstWords() As Single, ByVal secondWords() As Single, ByVal pairCount As Long)
    End Sub

End Module
