' Stands in for TurkishStemmer.TurkishStemmer. The word is lower-cased by Turkish rules (I to
' dotless i) and handed on to the Turkish Snowball program of Lucene.Net.Analysis.Common.
Imports System.Globalization

Namespace TurkishStemmer

    Public Class TurkishStemmer
        Private Shared ReadOnly Turkish As CultureInfo = CultureInfo.GetCultureInfo("tr-TR")
        Private ReadOnly program As New Global.Lucene.Net.Tartarus.Snowball.Ext.TurkishStemmer()

        Public Function Stem(ByVal word As String) As String
            Return Global.Iveonik.Stemmers.StemCase.Snowball(program, word, Turkish)
        End Function
    End Class

End Namespace
