' Stands in for IndonesianStem.Indo, the Indonesian stemmer: stem() stems a word and ToString gives
' back the last stem. The stemming is handed on to Lucene.Net.Analysis.Common's IndonesianStemmer
' (particles, possessive pronouns, prefixes and suffixes).
Namespace IndonesianStem

    Public Class Indo
        Private ReadOnly stemmer As New Global.Lucene.Net.Analysis.Id.IndonesianStemmer()
        Private lastStem As String = String.Empty

        Public Function Stem(ByVal word As String) As String
            lastStem = Global.Iveonik.Stemmers.StemCase.Buffer(word, Function(chars As Char(), length As Integer) stemmer.Stem(chars, length, True))
            Return lastStem
        End Function

        Public Overrides Function ToString() As String
            Return lastStem
        End Function
    End Class

End Namespace
