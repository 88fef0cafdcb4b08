' Stands in for BulStem (BulStem.Stemmer and BulStem.StemmingLevel), the Bulgarian stemmer. The
' word is handed on to Lucene.Net.Analysis.Common's BulgarianStemmer, which has one rule set: the
' level is kept but does not change the result.
Imports System.Globalization

Namespace BulStem

    Public Enum StemmingLevel
        LOW = 1
        MED = 2
    End Enum

    Public Class Stemmer
        Private ReadOnly stemmer As New Global.Lucene.Net.Analysis.Bg.BulgarianStemmer()
        Private level As StemmingLevel

        Public Sub New(ByVal level As StemmingLevel)
            Me.level = level
        End Sub

        Public Sub SetLevel(ByVal level As StemmingLevel)
            Me.level = level
        End Sub

        Public Function Stem(ByVal word As String) As String
            Return Global.Iveonik.Stemmers.StemCase.Buffer(word, Function(chars As Char(), length As Integer) stemmer.Stem(chars, length))
        End Function
    End Class

End Namespace
