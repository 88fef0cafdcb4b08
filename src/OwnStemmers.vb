' The program's own stemmers, used by DatabaseSetup.StemWords for languages whose codes are hidden
' texts. Which language each serves cannot be seen, so none of them knows affixes to remove: each
' gives every word back as its own stem, through the call shapes StemWords uses.

''' <summary>
''' Two-pass stripper: StemFirstPass is tried first; when its result is as long as the word,
''' StemSecondPass is used.
''' </summary>
Friend NotInheritable Class AffixStripper

    ''' <summary>
    ''' Prepares the stripper; it holds no tables.
    ''' </summary>
    Public Sub Prepare()
    End Sub

    Public Sub StemFirstPass(ByVal word As String, ByVal length As Integer, ByRef stem As String)
        stem = word
    End Sub

    Public Sub StemSecondPass(ByVal word As String, ByVal length As Integer, ByRef stem As String)
        stem = word
    End Sub

End Class

Friend NotInheritable Class LexicalStemmer

    ''' <summary>
    ''' Prepares the stemmer; it holds no tables.
    ''' </summary>
    Public Sub Prepare()
    End Sub

    Public Sub Stem(ByVal word As String, ByVal length As Integer, ByRef stem As String)
        stem = word
    End Sub

End Class

''' <summary>
''' Stems word in place; the second argument is not read back by the caller.
''' </summary>
Friend NotInheritable Class SegmentStemmer

    Public Sub Stem(ByRef word As String, ByRef rest As String)
        rest = String.Empty
    End Sub

End Class

''' <summary>
''' Stems word in place; the second argument is not read back by the caller.
''' </summary>
Friend NotInheritable Class TokenStemmer

    Public Sub Stem(ByRef word As String, ByRef rest As String)
        rest = String.Empty
    End Sub

End Class

''' <summary>
''' Root extraction: ExtractRoot returns the root of word in root, with what stands before and
''' after it in prefix and suffix.
''' </summary>
Friend Module RootExtractor

    ''' <summary>
    ''' Prepares the extractor; it holds no tables.
    ''' </summary>
    Public Sub Prepare()
    End Sub

    Public Sub ExtractRoot(ByVal word As String, ByRef prefix As String, ByRef suffix As String, ByRef root As String)
        prefix = String.Empty
        suffix = String.Empty
        root = word
    End Sub

End Module
