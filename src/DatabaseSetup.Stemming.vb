' Turns each word of S into a stem and stores it at the same index of St, for indexes 0 through e.
' The language is picked by comparing DataTools.LanguageCodes(20) with a chain of StringTable
' entries, and the first match wins. Most branches set the same status text on MainForm8, send
' words longer than three characters to a stemmer, and copy shorter words unchanged. Some branches
' hand off to DoNLPextra instead and write nothing into St. If no entry matches, St is left as it
' was.
Imports Iveonik.Stemmers

Partial Module DatabaseSetup

    ''' <summary>
    ''' e is the last index to process, not a count, so both S and St need at least e + 1 elements.
    ''' St is filled in place, which is how the caller gets the results. This three-argument
    ''' overload calls a two-argument StemWords overload that takes a stemmer object and a word
    ''' array.
    ''' </summary>
    Private Sub StemWords(ByVal e As Long, ByVal S() As String, ByVal St() As String)

        ' LanguageCodes(20) is read again at every ElseIf, so it must not change while this method
        ' runs.
        If DataTools.LanguageCodes(20) = StringTable.bst(-1928090135) Then

            ' The same StringTable entry is shown in each branch that stems word by word. It is
            ' set once, before the loop starts.
            My.Forms.MainForm8.attendere.Text = StringTable.bst(-1927366514)

            ' A single ArabicStemmer instance is reused for every word in the loop.
            Dim M As New MyArabic.ArabicStemmer
            For i As Long = 0 To e
                ' Only words longer than three characters are stemmed. A four-letter word goes to
                ' the stemmer, and a three-letter word is copied to St as it is.
                If Len(S(i)) > 3 Then
                    St(i) = M.StemWord_ARABIC(S(i))
                    ' If the stemmer returns an empty result, the original word is kept, so St(i)
                    ' is never left empty for a stemmed word.
                    If St(i) = String.Empty Then St(i) = S(i)
                Else
                    St(i) = S(i)
                End If
            Next

        ElseIf DataTools.LanguageCodes(20) = StringTable.bst(-1928090114) Then

            My.Forms.MainForm8.attendere.Text = StringTable.bst(-1927366514)

            Dim Stemmer As New AffixStripper
            ' Prepare is called once, before any StemFirstPass or StemSecondPass call in this
            ' branch.
            Stemmer.Prepare()
            Dim HW As String
            Dim HC As Integer
            Dim uu As String
            For i As Long = 0 To e
                HW = S(i)
                HC = Len(HW)
                ' uu is reset for every word, so StemFirstPass never starts with the output from
                ' the previous word. HW and HC are also set for short words, but only the
                ' long-word path uses them.
                uu = String.Empty
                If Len(S(i)) > 3 Then
                    Stemmer.StemFirstPass(HW, HC, uu)
                    ' If StemFirstPass returns a result as long as the input, uu is cleared and
                    ' StemSecondPass is used instead. For example, a six-letter word with a
                    ' six-letter first-pass result goes to StemSecondPass. Its output is then taken
                    ' as it stands, even if it is empty.
                    If Len(HW) = Len(uu) Then
                        uu = String.Empty
                        Stemmer.StemSecondPass(HW, HC, uu)
                        St(i) = uu
                    Else
                        St(i) = uu
                    End If
                Else
                    St(i) = S(i)
                End If
            Next

        ElseIf DataTools.LanguageCodes(20) = StringTable.bst(-1928090228) Then

            My.Forms.MainForm8.attendere.Text = StringTable.bst(-1927366514)

            ' The stemmer is created at LOW and then set to MED before any word is stemmed, so
            ' every word in this branch is stemmed at MED.
            Dim BG As New BulStem.Stemmer(BulStem.StemmingLevel.LOW)
            BG.SetLevel(BulStem.StemmingLevel.MED)
            Dim SRC As String
            For i As Long = 0 To e
                If Len(S(i)) > 3 Then
                    SRC = S(i)
                    ' The module-level LastStemmed is also updated with each stem. When the loop
                    ' ends it holds the stem of the last long word.
                    LastStemmed = BG.Stem(SRC)
                    St(i) = LastStemmed
                Else
                    St(i) = S(i)
                End If
            Next
            LastStemmed = LastStemmed

        ElseIf DataTools.LanguageCodes(20) = StringTable.bst(-1928090212) Then

            Dim CzechWord As String
            Dim Czech As Boolean
            Czech = True
            ' This branch does not stem words itself. It calls DoNLPextra with an unassigned word
            ' variable and a flag set to True. S, St and e are not passed, and no element of St is
            ' written here.
            DoNLPextra(CzechWord, Czech)

        ElseIf DataTools.LanguageCodes(20) = StringTable.bst(-1928090206) Then

            Dim DutchWord As String
            Dim DUTCH As Boolean
            DUTCH = True
            ' This is the same handoff to DoNLPextra, with its own pair of local variables.
            DoNLPextra(DutchWord, DUTCH)

        ElseIf DataTools.LanguageCodes(20) = StringTable.bst(-1928090297) Then

            My.Forms.MainForm8.attendere.Text = StringTable.bst(-1927366514)

            For i As Long = 0 To e
                If Len(S(i)) > 3 Then
                    ' A new stemmer and a one-element word array are created for each long word.
                    ' The word is then sent through the two-argument StemWords overload.
                    Dim cz As New CzechStemmer
                    Dim Words(0) As String
                    Words(0) = S(i)
                    StemWords(cz, Words)
                    ' The stem is read from LastStemmed, not from a return value. The result
                    ' therefore depends on the overload leaving this word's stem in LastStemmed.
                    ' The same is true for every branch that follows this pattern.
                    St(i) = LastStemmed
                Else
                    St(i) = S(i)
                End If
            Next

        ElseIf DataTools.LanguageCodes(20) = StringTable.bst(-1928090293) Then

            My.Forms.MainForm8.attendere.Text = StringTable.bst(-1927366514)

            For i As Long = 0 To e
                If Len(S(i)) > 3 Then
                    ' This uses the same per-word pattern as the CzechStemmer branch, with a new
                    ' DanishStemmer for each word.
                    Dim dk As New DanishStemmer
                    Dim Words(0) As String
                    Words(0) = S(i)
                    StemWords(dk, Words)
                    St(i) = LastStemmed
                Else
                    St(i) = S(i)
                End If
            Next

        ElseIf DataTools.LanguageCodes(20) = StringTable.bst(-1928090280) Then

            My.Forms.MainForm8.attendere.Text = StringTable.bst(-1927366514)

            For i As Long = 0 To e
                If Len(S(i)) > 3 Then
                    ' This also uses the per-word pattern, with a DutchStemmer, and reads the
                    ' result back from LastStemmed.
                    Dim nl As New DutchStemmer
                    Dim Words(0) As String
                    Words(0) = S(i)
                    StemWords(nl, Words)
                    St(i) = LastStemmed
                Else
                    St(i) = S(i)
                End If
            Next

        ElseIf DataTools.LanguageCodes(20) = StringTable.bst(-1928090260) Then

            My.Forms.MainForm8.attendere.Text = StringTable.bst(-1927366514)

            For i As Long = 0 To e
                If Len(S(i)) > 3 Then
                    ' This also uses the per-word pattern, with a FinnishStemmer.
                    Dim fi As New FinnishStemmer
                    Dim Words(0) As String
                    Words(0) = S(i)
                    StemWords(fi, Words)
                    St(i) = LastStemmed
                Else
                    St(i) = S(i)
                End If
            Next

        ElseIf DataTools.LanguageCodes(20) = StringTable.bst(-1928090254) Then

            My.Forms.MainForm8.attendere.Text = StringTable.bst(-1927366514)

            ' Unlike the per-word branches, this one creates a single GreekStemmer and takes each
            ' stem straight from the return value of Stem.
            Dim gr As New GreekStemmer
            For i As Long = 0 To e
                If Len(S(i)) > 3 Then
                    St(i) = gr.Stem(S(i))
                Else
                    St(i) = S(i)
                End If
            Next

        ElseIf DataTools.LanguageCodes(20) = StringTable.bst(-1928090357) Then

            My.Forms.MainForm8.attendere.Text = StringTable.bst(-1927366514)

            Dim Stemmer As New LexicalStemmer
            ' Prepare is called once, before the loop. Each Stem call then gets the word, its
            ' length and an output string that was reset to empty.
            Stemmer.Prepare()
            Dim HW As String
            Dim HC As Integer
            Dim uu As String
            For i As Long = 0 To e
                HW = S(i)
                HC = Len(HW)
                uu = String.Empty
                If Len(S(i)) > 3 Then
                    Stemmer.Stem(HW, HC, uu)
                    ' The Stem output is stored as returned, with no fallback to the original word
                    ' when it is empty.
                    St(i) = uu
                Else
                    St(i) = S(i)
                End If
            Next

        ElseIf DataTools.LanguageCodes(20) = StringTable.bst(-1928090337) Then

            My.Forms.MainForm8.attendere.Text = StringTable.bst(-1927366514)

            For i As Long = 0 To e
                If Len(S(i)) > 3 Then
                    ' This uses the per-word pattern, with a HungarianStemmer.
                    Dim hungarian As New HungarianStemmer
                    Dim Words(0) As String
                    Words(0) = S(i)
                    StemWords(hungarian, Words)
                    St(i) = LastStemmed
                Else
                    St(i) = S(i)
                End If
            Next

        ElseIf DataTools.LanguageCodes(20) = StringTable.bst(-1928090321) Then

            My.Forms.MainForm8.attendere.Text = StringTable.bst(-1927366514)

            Dim s1 As String

            ' A single Indo instance is shared by every word in the loop.
            Dim id As IndonesianStem.Indo = New IndonesianStem.Indo()
            For i As Long = 0 To e
                If Len(S(i)) > 3 Then
                    s1 = S(i)
                    St(i) = id.stem(s1)
                    St(i) = id.ToString
                Else
                    St(i) = S(i)
                End If
            Next

        ElseIf DataTools.LanguageCodes(20) = StringTable.bst(-1928097054) Then

            My.Forms.MainForm8.attendere.Text = StringTable.bst(-1927366514)

            ' SegmentStemmer receives the word in s2, and the stem is read back from s2. s1 is
            ' passed too but is never reset between words, so it can hold whatever an earlier call
            ' left in it.
            Dim ns As New SegmentStemmer()
            Dim s1 As String = String.Empty
            Dim s2 As String = String.Empty
            For i As Long = 0 To e
                If Len(S(i)) > 3 Then
                    s2 = S(i)
                    ' Stem is expected to replace s2 with the stem. If it leaves s2 unchanged, the
                    ' original word is stored.
                    ns.Stem(s2, s1)
                    St(i) = s2
                Else
                    St(i) = S(i)
                End If
            Next

        ElseIf DataTools.LanguageCodes(20) = StringTable.bst(-1928097040) Then

            My.Forms.MainForm8.attendere.Text = StringTable.bst(-1927366514)

            For i As Long = 0 To e
                If Len(S(i)) > 3 Then
                    ' This uses the per-word pattern, with a NorwegianStemmer.
                    Dim nb As New NorwegianStemmer
                    Dim Words(0) As String
                    Words(0) = S(i)
                    StemWords(nb, Words)
                    St(i) = LastStemmed
                Else
                    St(i) = S(i)
                End If
            Next

        ElseIf DataTools.LanguageCodes(20) = StringTable.bst(-1928097132) Then

            My.Forms.MainForm8.attendere.Text = StringTable.bst(-1927366514)

            ' A single TokenStemmer is reused. s1 carries over between words in the same way as in
            ' the SegmentStemmer branch.
            Dim sp As New TokenStemmer()
            Dim s1 As String = String.Empty
            Dim s2 As String = String.Empty
            For i As Long = 0 To e
                If Len(S(i)) > 3 Then
                    s2 = S(i)
                    ' As with SegmentStemmer, the stem is taken from s2 after Stem returns.
                    sp.Stem(s2, s1)
                    St(i) = s2
                Else
                    St(i) = S(i)
                End If
            Next

        ElseIf DataTools.LanguageCodes(20) = StringTable.bst(-1928097126) Then

            Dim PortugueseWord As String
            Dim Portuguese As Boolean
            Portuguese = True
            ' This is another DoNLPextra handoff, which does not write to St.
            DoNLPextra(PortugueseWord, Portuguese)

        ElseIf DataTools.LanguageCodes(20) = StringTable.bst(-1928097105) Then

            Dim RussianWord As String
            Dim RUSSIAN As Boolean
            RUSSIAN = True
            ' This is another DoNLPextra handoff, with its own local variables.
            DoNLPextra(RussianWord, RUSSIAN)

        ElseIf DataTools.LanguageCodes(20) = StringTable.bst(-1928097090) Then

            Dim EnglishWord As String
            Dim EnglishPorter2 As Boolean
            EnglishPorter2 = True
            ' This is another DoNLPextra handoff. The flag passed in is always True.
            DoNLPextra(EnglishWord, EnglishPorter2)

        ElseIf DataTools.LanguageCodes(20) = StringTable.bst(-1928097204) Then

            Dim Word As String
            Dim Enabled As Boolean
            Enabled = True
            ' The next three branches use the same generic Word and Enabled handoff to DoNLPextra.
            DoNLPextra(Word, Enabled)

        ElseIf DataTools.LanguageCodes(20) = StringTable.bst(-1928097198) Then

            Dim Word As String
            Dim Enabled As Boolean
            Enabled = True
            DoNLPextra(Word, Enabled)

        ElseIf DataTools.LanguageCodes(20) = StringTable.bst(-1928097177) Then

            Dim Word As String
            Dim Enabled As Boolean
            Enabled = True
            DoNLPextra(Word, Enabled)

        ElseIf DataTools.LanguageCodes(20) = StringTable.bst(-1928097163) Then

            My.Forms.MainForm8.attendere.Text = StringTable.bst(-1927366514)

            For i As Long = 0 To e
                If Len(S(i)) > 3 Then
                    ' A new TurkishStemmer is created for each long word, and the stem is taken
                    ' directly from its return value.
                    Dim SR As New TurkishStemmer.TurkishStemmer()
                    St(i) = SR.Stem(S(i))
                Else
                    St(i) = S(i)
                End If
            Next

        ElseIf DataTools.LanguageCodes(20) = StringTable.bst(-1928097157) Then

            Dim MarkSwonTWord As String
            Dim MarkSwonT As Boolean
            MarkSwonT = True
            ' This is the final DoNLPextra handoff in the chain.
            DoNLPextra(MarkSwonTWord, MarkSwonT)

        ElseIf DataTools.LanguageCodes(20) = StringTable.bst(-1928097269) Then

            My.Forms.MainForm8.attendere.Text = StringTable.bst(-1927366514)
            ' Prepare runs once before any ExtractRoot call in this branch.
            RootExtractor.Prepare()
            Dim s1 As String
            Dim s2 As String
            Dim s3 As String
            Dim s4 As String
            For i As Long = 0 To e
                If Len(S(i)) > 3 Then
                    ' s4 holds the input word. s2, s1 and s3 are the outputs of ExtractRoot, and
                    ' only s3 is used.
                    s4 = S(i)
                    ' All three outputs are reset before each ExtractRoot call, so the variables
                    ' hold no values from the previous word when ExtractRoot runs.
                    s2 = Nothing
                    s1 = Nothing
                    s3 = Nothing
                    RootExtractor.ExtractRoot(s4, s2, s1, s3)
                    ' The root is taken from s3 after ExtractRoot returns.
                    St(i) = s3.ToString
                    ' An empty root falls back to the original word, as in the ArabicStemmer
                    ' branch.
                    If St(i) = String.Empty Then St(i) = S(i)
                Else
                    St(i) = S(i)
                End If
            Next

        ElseIf DataTools.LanguageCodes(20) = StringTable.bst(-1927968395) Then

            My.Forms.MainForm8.attendere.Text = StringTable.bst(-1927366514)
            For i As Long = 0 To e
                If Len(S(i)) > 3 Then
                    ' From here to the end, each branch uses the per-word pattern with a different
                    ' stemmer class. Each one reads its result from LastStemmed.
                    Dim es As New EnglishStemmer
                    Dim Words(0) As String
                    Words(0) = S(i)
                    StemWords(es, Words)
                    St(i) = LastStemmed
                Else
                    St(i) = S(i)
                End If
            Next

        ElseIf DataTools.LanguageCodes(20) = StringTable.bst(-1927968488) Then

            My.Forms.MainForm8.attendere.Text = StringTable.bst(-1927366514)

            For i As Long = 0 To e
                If Len(S(i)) > 3 Then
                    ' This uses the per-word pattern, with an ItalianStemmer.
                    Dim es As New ItalianStemmer
                    Dim Words(0) As String
                    Words(0) = S(i)
                    StemWords(es, Words)
                    St(i) = LastStemmed
                Else
                    St(i) = S(i)
                End If
            Next

        ElseIf DataTools.LanguageCodes(20) = StringTable.bst(-1927968503) Then

            My.Forms.MainForm8.attendere.Text = StringTable.bst(-1927366514)

            For i As Long = 0 To e
                If Len(S(i)) > 3 Then
                    ' This uses the per-word pattern, with a FrenchStemmer.
                    Dim es As New FrenchStemmer
                    Dim Words(0) As String
                    Words(0) = S(i)
                    StemWords(es, Words)
                    St(i) = LastStemmed
                Else
                    St(i) = S(i)
                End If
            Next

        ElseIf DataTools.LanguageCodes(20) = StringTable.bst(-1927968389) Then

            My.Forms.MainForm8.attendere.Text = StringTable.bst(-1927366514)

            For i As Long = 0 To e
                If Len(S(i)) > 3 Then
                    ' This uses the per-word pattern, with a SpanishStemmer.
                    Dim es As New SpanishStemmer
                    Dim Words(0) As String
                    Words(0) = S(i)
                    StemWords(es, Words)
                    St(i) = LastStemmed
                Else
                    St(i) = S(i)
                End If
            Next

        ElseIf DataTools.LanguageCodes(20) = StringTable.bst(-1928042411) Then

            My.Forms.MainForm8.attendere.Text = StringTable.bst(-1927366514)

            For i As Long = 0 To e
                If Len(S(i)) > 3 Then
                    ' This uses the per-word pattern, with a PortugalStemmer.
                    Dim es As New PortugalStemmer
                    Dim Words(0) As String
                    Words(0) = S(i)
                    StemWords(es, Words)
                    St(i) = LastStemmed
                Else
                    St(i) = S(i)
                End If
            Next

        ElseIf DataTools.LanguageCodes(20) = StringTable.bst(-1928042395) Then

            My.Forms.MainForm8.attendere.Text = StringTable.bst(-1927366514)
            For i As Long = 0 To e
                If Len(S(i)) > 3 Then
                    ' This is the last branch in the chain. If LanguageCodes(20) matches none of
                    ' the entries, the method leaves St and the status text unchanged.
                    Dim es As New GermanStemmer
                    Dim Words(0) As String
                    Words(0) = S(i)
                    StemWords(es, Words)
                    St(i) = LastStemmed
                Else
                    St(i) = S(i)
                End If
            Next

        End If
    End Sub

End Module
