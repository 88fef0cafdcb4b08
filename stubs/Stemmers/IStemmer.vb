' Stands in for Iveonik.Stemmers (StemmersNet): the IStemmer interface and the shared helper that
' the stemmer stand-ins in this folder use. The stemming itself is handed on to
' Lucene.Net.Analysis.Common (Snowball programs and its light stemmers).
Imports System.Globalization

Namespace Iveonik.Stemmers

    Public Interface IStemmer
        Function Stem(ByVal s As String) As String
    End Interface

    ''' <summary>
    ''' The Lucene stemmers work on lower-case text. A word is stemmed in lower case; a word given
    ''' wholly in capitals gets its stem back in capitals.
    ''' </summary>
    Friend NotInheritable Class StemCase

        Friend Shared Function Run(ByVal word As String, ByVal culture As CultureInfo, ByVal stemLower As Func(Of String, String)) As String
            If String.IsNullOrEmpty(word) Then Return word
            Dim lower As String = word.ToLower(culture)
            Dim result As String = stemLower(lower)
            If word <> lower AndAlso word = word.ToUpper(culture) Then Return result.ToUpper(culture)
            Return result
        End Function

        Friend Shared Function Snowball(ByVal program As Global.Lucene.Net.Tartarus.Snowball.SnowballProgram, ByVal word As String, ByVal culture As CultureInfo) As String
            Return Run(word, culture,
                Function(lower As String)
                    program.SetCurrent(lower)
                    program.Stem()
                    Return program.Current
                End Function)
        End Function

        ''' <summary>Runs one of Lucene's char-buffer stemmers (they return the new length).</summary>
        Friend Shared Function Buffer(ByVal word As String, ByVal stemChars As Func(Of Char(), Integer, Integer)) As String
            Return Run(word, CultureInfo.InvariantCulture,
                Function(lower As String)
                    Dim chars As Char() = lower.ToCharArray()
                    Dim length As Integer = stemChars(chars, chars.Length)
                    Return New String(chars, 0, length)
                End Function)
        End Function

    End Class

End Namespace
