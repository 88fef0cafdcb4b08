' Stands in for the Snowball stemmer classes of Iveonik.Stemmers (StemmersNet): EnglishStemmer,
' ItalianStemmer, FrenchStemmer, SpanishStemmer, PortugalStemmer, GermanStemmer, DanishStemmer,
' DutchStemmer, FinnishStemmer, HungarianStemmer, NorwegianStemmer. Each hands the word on to the
' Snowball program of the same language in Lucene.Net.Analysis.Common.
Imports System.Globalization
Imports Ext = Lucene.Net.Tartarus.Snowball.Ext

Namespace Iveonik.Stemmers

    Public Class EnglishStemmer
        Implements IStemmer
        Private ReadOnly program As New Ext.EnglishStemmer()
        Public Function Stem(ByVal s As String) As String Implements IStemmer.Stem
            Return StemCase.Snowball(program, s, CultureInfo.InvariantCulture)
        End Function
    End Class

    Public Class ItalianStemmer
        Implements IStemmer
        Private ReadOnly program As New Ext.ItalianStemmer()
        Public Function Stem(ByVal s As String) As String Implements IStemmer.Stem
            Return StemCase.Snowball(program, s, CultureInfo.InvariantCulture)
        End Function
    End Class

    Public Class FrenchStemmer
        Implements IStemmer
        Private ReadOnly program As New Ext.FrenchStemmer()
        Public Function Stem(ByVal s As String) As String Implements IStemmer.Stem
            Return StemCase.Snowball(program, s, CultureInfo.InvariantCulture)
        End Function
    End Class

    Public Class SpanishStemmer
        Implements IStemmer
        Private ReadOnly program As New Ext.SpanishStemmer()
        Public Function Stem(ByVal s As String) As String Implements IStemmer.Stem
            Return StemCase.Snowball(program, s, CultureInfo.InvariantCulture)
        End Function
    End Class

    Public Class PortugalStemmer
        Implements IStemmer
        Private ReadOnly program As New Ext.PortugueseStemmer()
        Public Function Stem(ByVal s As String) As String Implements IStemmer.Stem
            Return StemCase.Snowball(program, s, CultureInfo.InvariantCulture)
        End Function
    End Class

    Public Class GermanStemmer
        Implements IStemmer
        Private ReadOnly program As New Ext.GermanStemmer()
        Public Function Stem(ByVal s As String) As String Implements IStemmer.Stem
            Return StemCase.Snowball(program, s, CultureInfo.InvariantCulture)
        End Function
    End Class

    Public Class DanishStemmer
        Implements IStemmer
        Private ReadOnly program As New Ext.DanishStemmer()
        Public Function Stem(ByVal s As String) As String Implements IStemmer.Stem
            Return StemCase.Snowball(program, s, CultureInfo.InvariantCulture)
        End Function
    End Class

    Public Class DutchStemmer
        Implements IStemmer
        Private ReadOnly program As New Ext.DutchStemmer()
        Public Function Stem(ByVal s As String) As String Implements IStemmer.Stem
            Return StemCase.Snowball(program, s, CultureInfo.InvariantCulture)
        End Function
    End Class

    Public Class FinnishStemmer
        Implements IStemmer
        Private ReadOnly program As New Ext.FinnishStemmer()
        Public Function Stem(ByVal s As String) As String Implements IStemmer.Stem
            Return StemCase.Snowball(program, s, CultureInfo.InvariantCulture)
        End Function
    End Class

    Public Class HungarianStemmer
        Implements IStemmer
        Private ReadOnly program As New Ext.HungarianStemmer()
        Public Function Stem(ByVal s As String) As String Implements IStemmer.Stem
            Return StemCase.Snowball(program, s, CultureInfo.InvariantCulture)
        End Function
    End Class

    Public Class NorwegianStemmer
        Implements IStemmer
        Private ReadOnly program As New Ext.NorwegianStemmer()
        Public Function Stem(ByVal s As String) As String Implements IStemmer.Stem
            Return StemCase.Snowball(program, s, CultureInfo.InvariantCulture)
        End Function
    End Class

End Namespace
