' Stands in for MyArabic.ArabicStemmer (StemWord_ARABIC). The word is normalised and stemmed by
' Lucene.Net.Analysis.Common's Arabic normaliser and light stemmer.
Namespace MyArabic

    Public Class ArabicStemmer
        Private ReadOnly normalizer As New Global.Lucene.Net.Analysis.Ar.ArabicNormalizer()
        Private ReadOnly stemmer As New Global.Lucene.Net.Analysis.Ar.ArabicStemmer()

        ''' <summary>Returns the stem; a word that stems away to nothing gives an empty string.</summary>
        Public Function StemWord_ARABIC(ByVal word As String) As String
            If String.IsNullOrEmpty(word) Then Return String.Empty
            Dim chars As Char() = word.ToCharArray()
            Dim length As Integer = normalizer.Normalize(chars, chars.Length)
            length = stemmer.Stem(chars, length)
            Return New String(chars, 0, length)
        End Function
    End Class

End Namespace
