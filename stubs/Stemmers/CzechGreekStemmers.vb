' Stands in for the CzechStemmer and GreekStemmer classes that DatabaseSetup.Stemming.vb reaches through
' its Imports of Iveonik.Stemmers (the CzechStemmer is passed on as an IStemmer). Both hand the word
' on to Lucene.Net.Analysis.Common's Czech and Greek stemmers.
Imports System.Globalization
Imports System.Text

Namespace Iveonik.Stemmers

    Public Class CzechStemmer
        Implements IStemmer
        Private ReadOnly stemmer As New Global.Lucene.Net.Analysis.Cz.CzechStemmer()
        Public Function Stem(ByVal s As String) As String Implements IStemmer.Stem
            Return StemCase.Buffer(s, Function(chars As Char(), length As Integer) stemmer.Stem(chars, length))
        End Function
    End Class

    Public Class GreekStemmer
        Implements IStemmer
        Private ReadOnly stemmer As New Global.Lucene.Net.Analysis.El.GreekStemmer()

        ''' <summary>
        ''' Lucene's Greek stemmer wants lower case without accents and with a plain final sigma,
        ''' so the word is brought to that form first.
        ''' </summary>
        Public Function Stem(ByVal s As String) As String Implements IStemmer.Stem
            Return StemCase.Run(s, CultureInfo.InvariantCulture,
                Function(lower As String)
                    Dim plain As New StringBuilder()
                    For Each c As Char In lower.Normalize(NormalizationForm.FormD)
                        If CharUnicodeInfo.GetUnicodeCategory(c) <> UnicodeCategory.NonSpacingMark Then plain.Append(If(c = "ς"c, "σ"c, c))
                    Next
                    Dim chars As Char() = plain.ToString().Normalize(NormalizationForm.FormC).ToCharArray()
                    Dim length As Integer = stemmer.Stem(chars, chars.Length)
                    Return New String(chars, 0, length)
                End Function)
        End Function
    End Class

End Namespace
