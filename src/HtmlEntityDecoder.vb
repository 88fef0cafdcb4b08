' Replaces character references in a string with the characters they stand for, through one static
' entry point. DecodeEntities builds a name-to-code table on every call and runs an ordered list
' of text and regex rules over the input. It then decodes decimal codes, then hexadecimal codes,
' then named references. Each decoding pass collects its matches first and rewrites the string
' from the last match back to the first, with CodeToText turning numeric codes into one or two
' UTF-16 characters. A final regex pass deletes whatever its pattern still matches, and the
' resulting string is returned.
Imports System.Text.RegularExpressions

''' <summary>
''' Has only shared members and a private constructor, so it is used without instances, and
''' NotInheritable stops subclassing.
''' </summary>
Public NotInheritable Class HtmlEntityDecoder
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Turns a Unicode code point into UTF-16 text. Codes above FFFF take the first branch and
    ''' become a surrogate pair, so 65536 (10000 hex) gives a two-character string; codes up to FFFF
    ''' give one character.
    ''' </summary>
    Private Shared Function CodeToText(ByVal code As Integer) As String
        If code > &HFFFF Then Return Char.ConvertFromUtf32(code)
        ' Convert.ToChar accepts 0 through FFFF and throws OverflowException for a negative code.
        ' A code from D800 to DFFF passes through this branch and comes back as a single lone
        ' surrogate character.
        Return Convert.ToChar(code).ToString()
    End Function

    ''' <summary>
    ''' Returns a new string and leaves the caller's string unchanged. The stages run in a fixed
    ''' order: rules, decimal, hexadecimal, named, then a final deletion. Each stage reads the
    ''' output of the one before, so reordering them changes what later stages can match. An empty
    ''' input comes back empty. Nothing as input makes the first rule's Regex.Replace throw
    ''' ArgumentNullException. A malformed numeric match throws out of this method instead of being
    ''' skipped.
    ''' </summary>
    Public Shared Function DecodeEntities(ByVal input As String) As String

        ' Holds the full text of the numeric match being decoded; the decimal and hex loops both
        ' reuse it.
        Dim matchText As String
        ' Running output that every stage reads and then reassigns.
        Dim result As String

        ' Reused by all three scans. Strings are immutable, so each collection stays tied to the
        ' exact string it was built from.
        Dim matches As MatchCollection
        ' Name-to-code table for the named pass, rebuilt on every call. It uses the default
        ' comparer, so lookups are case-sensitive even though the named-pass regex ignores case,
        ' and a match whose case differs from every key is left in place. Add throws
        ' ArgumentException on a repeated key, so each key must be distinct; codes may repeat, as
        ' 8212 and 8211 each appear twice.
        Dim entityCodes As New Dictionary(Of String, Integer)

        ' Every code in this table is at most 9830, well below FFFF. The named pass relies on this
        ' because it calls Convert.ToChar directly rather than CodeToText.
        entityCodes.Add(StringTable.bst(-1927428638), 193)
        entityCodes.Add(StringTable.bst(-1927428623), 225)
        entityCodes.Add(StringTable.bst(-1927428736), 194)
        entityCodes.Add(StringTable.bst(-1927428714), 226)
        entityCodes.Add(StringTable.bst(-1927428700), 180)
        entityCodes.Add(StringTable.bst(-1927428694), 198)
        entityCodes.Add(StringTable.bst(-1927428680), 230)
        entityCodes.Add(StringTable.bst(-1927428786), 192)
        entityCodes.Add(StringTable.bst(-1927428771), 224)
        entityCodes.Add(StringTable.bst(-1927428756), 8501)
        entityCodes.Add(StringTable.bst(-1927428740), 913)
        entityCodes.Add(StringTable.bst(-1927428862), 945)
        entityCodes.Add(StringTable.bst(-1927428848), 38)
        entityCodes.Add(StringTable.bst(-1927428828), 8743)
        entityCodes.Add(StringTable.bst(-1927428824), 8736)
        entityCodes.Add(StringTable.bst(-1927428804), 197)
        entityCodes.Add(StringTable.bst(-1927427390), 229)
        entityCodes.Add(StringTable.bst(-1927427376), 8776)
        entityCodes.Add(StringTable.bst(-1927427354), 195)
        entityCodes.Add(StringTable.bst(-1927427339), 227)
        entityCodes.Add(StringTable.bst(-1927427452), 196)
        entityCodes.Add(StringTable.bst(-1927427447), 228)
        entityCodes.Add(StringTable.bst(-1927427426), 8222)
        entityCodes.Add(StringTable.bst(-1927427412), 914)
        entityCodes.Add(StringTable.bst(-1927427407), 946)
        entityCodes.Add(StringTable.bst(-1927427514), 166)
        entityCodes.Add(StringTable.bst(-1927427499), 8226)
        entityCodes.Add(StringTable.bst(-1927427494), 8745)
        entityCodes.Add(StringTable.bst(-1927427474), 199)
        entityCodes.Add(StringTable.bst(-1927427459), 231)
        entityCodes.Add(StringTable.bst(-1927427572), 184)
        entityCodes.Add(StringTable.bst(-1927427566), 162)
        entityCodes.Add(StringTable.bst(-1927427545), 935)
        entityCodes.Add(StringTable.bst(-1927427541), 967)
        entityCodes.Add(StringTable.bst(-1927427521), 710)
        entityCodes.Add(StringTable.bst(-1927427124), 9827)
        entityCodes.Add(StringTable.bst(-1927427118), 8773)
        entityCodes.Add(StringTable.bst(-1927427097), 169)
        entityCodes.Add(StringTable.bst(-1927427084), 8629)
        entityCodes.Add(StringTable.bst(-1927427078), 8746)
        entityCodes.Add(StringTable.bst(-1927427186), 164)
        entityCodes.Add(StringTable.bst(-1927427171), 8224)
        entityCodes.Add(StringTable.bst(-1927427156), 8225)
        entityCodes.Add(StringTable.bst(-1927427149), 8595)
        entityCodes.Add(StringTable.bst(-1927427264), 8659)
        entityCodes.Add(StringTable.bst(-1927427243), 176)
        entityCodes.Add(StringTable.bst(-1927427239), 916)
        entityCodes.Add(StringTable.bst(-1927427217), 948)
        entityCodes.Add(StringTable.bst(-1927427203), 9830)
        entityCodes.Add(StringTable.bst(-1927427325), 247)
        entityCodes.Add(StringTable.bst(-1927427310), 201)
        entityCodes.Add(StringTable.bst(-1927427295), 233)
        entityCodes.Add(StringTable.bst(-1927427280), 202)
        entityCodes.Add(StringTable.bst(-1927427898), 234)
        entityCodes.Add(StringTable.bst(-1927427884), 200)
        entityCodes.Add(StringTable.bst(-1927427877), 232)
        entityCodes.Add(StringTable.bst(-1927427862), 8212)
        entityCodes.Add(StringTable.bst(-1927427847), 8709)
        entityCodes.Add(StringTable.bst(-1927427953), 8195)
        entityCodes.Add(StringTable.bst(-1927427940), 8211)
        entityCodes.Add(StringTable.bst(-1927427933), 8194)
        entityCodes.Add(StringTable.bst(-1927427920), 917)
        entityCodes.Add(StringTable.bst(-1927428032), 949)
        entityCodes.Add(StringTable.bst(-1927428016), 8801)
        entityCodes.Add(StringTable.bst(-1927427994), 919)
        entityCodes.Add(StringTable.bst(-1927427990), 951)
        entityCodes.Add(StringTable.bst(-1927427970), 208)
        entityCodes.Add(StringTable.bst(-1927428094), 240)
        entityCodes.Add(StringTable.bst(-1927428074), 203)
        entityCodes.Add(StringTable.bst(-1927428069), 235)
        entityCodes.Add(StringTable.bst(-1927428056), 8364)
        entityCodes.Add(StringTable.bst(-1927428035), 8707)
        entityCodes.Add(StringTable.bst(-1927427645), 402)
        entityCodes.Add(StringTable.bst(-1927427632), 8704)
        entityCodes.Add(StringTable.bst(-1927427609), 189)
        entityCodes.Add(StringTable.bst(-1927427594), 188)
        entityCodes.Add(StringTable.bst(-1927427707), 190)
        entityCodes.Add(StringTable.bst(-1927427692), 8260)
        entityCodes.Add(StringTable.bst(-1927427686), 915)
        entityCodes.Add(StringTable.bst(-1927427672), 947)
        entityCodes.Add(StringTable.bst(-1927427650), 8805)
        entityCodes.Add(StringTable.bst(-1927427775), 62)
        entityCodes.Add(StringTable.bst(-1927427756), 8596)
        entityCodes.Add(StringTable.bst(-1927427751), 8660)
        entityCodes.Add(StringTable.bst(-1927427730), 9829)
        entityCodes.Add(StringTable.bst(-1927427715), 8230)
        entityCodes.Add(StringTable.bst(-1927427828), 205)
        entityCodes.Add(StringTable.bst(-1927427821), 237)
        entityCodes.Add(StringTable.bst(-1927427806), 206)
        entityCodes.Add(StringTable.bst(-1927427792), 238)
        entityCodes.Add(StringTable.bst(-1927426362), 161)
        entityCodes.Add(StringTable.bst(-1927426348), 204)
        entityCodes.Add(StringTable.bst(-1927426341), 236)
        entityCodes.Add(StringTable.bst(-1927426326), 8465)
        entityCodes.Add(StringTable.bst(-1927426312), 8734)
        entityCodes.Add(StringTable.bst(-1927426418), 8747)
        entityCodes.Add(StringTable.bst(-1927426414), 921)
        entityCodes.Add(StringTable.bst(-1927426393), 953)
        entityCodes.Add(StringTable.bst(-1927426380), 191)
        entityCodes.Add(StringTable.bst(-1927426373), 8712)
        entityCodes.Add(StringTable.bst(-1927426488), 207)
        entityCodes.Add(StringTable.bst(-1927426467), 239)
        entityCodes.Add(StringTable.bst(-1927426462), 922)
        entityCodes.Add(StringTable.bst(-1927426448), 954)
        entityCodes.Add(StringTable.bst(-1927426554), 923)
        entityCodes.Add(StringTable.bst(-1927426539), 955)
        entityCodes.Add(StringTable.bst(-1927426524), 9001)
        entityCodes.Add(StringTable.bst(-1927426519), 171)
        entityCodes.Add(StringTable.bst(-1927426497), 8592)
        entityCodes.Add(StringTable.bst(-1927426100), 8656)
        entityCodes.Add(StringTable.bst(-1927426095), 8968)
        entityCodes.Add(StringTable.bst(-1927426073), 8220)
        entityCodes.Add(StringTable.bst(-1927426059), 8804)
        entityCodes.Add(StringTable.bst(-1927426056), 8970)
        entityCodes.Add(StringTable.bst(-1927426161), 8727)
        entityCodes.Add(StringTable.bst(-1927426146), 9674)
        entityCodes.Add(StringTable.bst(-1927426142), 8206)
        entityCodes.Add(StringTable.bst(-1927426122), 8249)
        entityCodes.Add(StringTable.bst(-1927426235), 8216)
        entityCodes.Add(StringTable.bst(-1927426229), 60)
        entityCodes.Add(StringTable.bst(-1927426210), 175)
        ' This code was already given to an earlier key, so two different names decode to the same
        ' character.
        entityCodes.Add(StringTable.bst(-1927426205), 8212)
        entityCodes.Add(StringTable.bst(-1927426191), 181)
        entityCodes.Add(StringTable.bst(-1927426297), 183)
        entityCodes.Add(StringTable.bst(-1927426282), 8722)
        entityCodes.Add(StringTable.bst(-1927426268), 924)
        entityCodes.Add(StringTable.bst(-1927426257), 956)
        entityCodes.Add(StringTable.bst(-1927426254), 8711)
        ' This key comes from the same table index as the search text of the only Owner.Text rule.
        ' If both calls return the same string, that rule's literal replacement runs first and
        ' rewrites the case-matching occurrences before the named pass sees them.
        entityCodes.Add(StringTable.bst(-1927426880), 32)
        entityCodes.Add(StringTable.bst(-1927426859), 8211)
        entityCodes.Add(StringTable.bst(-1927426853), 8800)
        entityCodes.Add(StringTable.bst(-1927426834), 8715)
        entityCodes.Add(StringTable.bst(-1927426831), 172)
        entityCodes.Add(StringTable.bst(-1927426939), 8713)
        entityCodes.Add(StringTable.bst(-1927426933), 8836)
        entityCodes.Add(StringTable.bst(-1927426920), 209)
        entityCodes.Add(StringTable.bst(-1927426897), 241)
        entityCodes.Add(StringTable.bst(-1927426882), 925)
        entityCodes.Add(StringTable.bst(-1927427007), 957)
        entityCodes.Add(StringTable.bst(-1927426988), 211)
        entityCodes.Add(StringTable.bst(-1927426981), 243)
        entityCodes.Add(StringTable.bst(-1927426966), 212)
        entityCodes.Add(StringTable.bst(-1927426952), 244)
        entityCodes.Add(StringTable.bst(-1927427058), 338)
        entityCodes.Add(StringTable.bst(-1927427044), 339)
        entityCodes.Add(StringTable.bst(-1927427038), 210)
        entityCodes.Add(StringTable.bst(-1927427023), 242)
        entityCodes.Add(StringTable.bst(-1927426624), 8254)
        entityCodes.Add(StringTable.bst(-1927426602), 937)
        entityCodes.Add(StringTable.bst(-1927426588), 969)
        entityCodes.Add(StringTable.bst(-1927426582), 927)
        entityCodes.Add(StringTable.bst(-1927426566), 959)
        entityCodes.Add(StringTable.bst(-1927426678), 8853)
        entityCodes.Add(StringTable.bst(-1927426664), 8744)
        entityCodes.Add(StringTable.bst(-1927426653), 170)
        entityCodes.Add(StringTable.bst(-1927426640), 186)
        entityCodes.Add(StringTable.bst(-1927426747), 216)
        entityCodes.Add(StringTable.bst(-1927426732), 248)
        entityCodes.Add(StringTable.bst(-1927426725), 213)
        entityCodes.Add(StringTable.bst(-1927426710), 245)
        entityCodes.Add(StringTable.bst(-1927426695), 8855)
        entityCodes.Add(StringTable.bst(-1927426808), 214)
        entityCodes.Add(StringTable.bst(-1927426787), 246)
        entityCodes.Add(StringTable.bst(-1927426782), 182)
        entityCodes.Add(StringTable.bst(-1927426761), 8706)
        entityCodes.Add(StringTable.bst(-1927433532), 8240)
        entityCodes.Add(StringTable.bst(-1927433525), 8869)
        entityCodes.Add(StringTable.bst(-1927433512), 934)
        entityCodes.Add(StringTable.bst(-1927433492), 966)
        entityCodes.Add(StringTable.bst(-1927433488), 928)
        entityCodes.Add(StringTable.bst(-1927433477), 960)
        entityCodes.Add(StringTable.bst(-1927433586), 982)
        entityCodes.Add(StringTable.bst(-1927433582), 177)
        entityCodes.Add(StringTable.bst(-1927433567), 163)
        entityCodes.Add(StringTable.bst(-1927433545), 8242)
        entityCodes.Add(StringTable.bst(-1927433659), 8243)
        entityCodes.Add(StringTable.bst(-1927433653), 8719)
        entityCodes.Add(StringTable.bst(-1927433640), 8733)
        entityCodes.Add(StringTable.bst(-1927433619), 936)
        entityCodes.Add(StringTable.bst(-1927433615), 968)
        entityCodes.Add(StringTable.bst(-1927433723), 34)
        entityCodes.Add(StringTable.bst(-1927433718), 8730)
        entityCodes.Add(StringTable.bst(-1927433704), 9002)
        entityCodes.Add(StringTable.bst(-1927433683), 187)
        entityCodes.Add(StringTable.bst(-1927433677), 8594)
        entityCodes.Add(StringTable.bst(-1927433280), 8658)
        entityCodes.Add(StringTable.bst(-1927433259), 8969)
        entityCodes.Add(StringTable.bst(-1927433253), 8221)
        entityCodes.Add(StringTable.bst(-1927433239), 8476)
        entityCodes.Add(StringTable.bst(-1927433218), 174)
        entityCodes.Add(StringTable.bst(-1927433342), 8971)
        entityCodes.Add(StringTable.bst(-1927433327), 929)
        entityCodes.Add(StringTable.bst(-1927433307), 961)
        entityCodes.Add(StringTable.bst(-1927433303), 8207)
        entityCodes.Add(StringTable.bst(-1927433283), 8250)
        entityCodes.Add(StringTable.bst(-1927433396), 8217)
        entityCodes.Add(StringTable.bst(-1927433390), 8218)
        entityCodes.Add(StringTable.bst(-1927433376), 352)
        entityCodes.Add(StringTable.bst(-1927433353), 353)
        entityCodes.Add(StringTable.bst(-1927433466), 8901)
        entityCodes.Add(StringTable.bst(-1927433461), 167)
        entityCodes.Add(StringTable.bst(-1927433448), 173)
        entityCodes.Add(StringTable.bst(-1927433428), 931)
        entityCodes.Add(StringTable.bst(-1927433422), 963)
        entityCodes.Add(StringTable.bst(-1927434048), 962)
        entityCodes.Add(StringTable.bst(-1927434025), 8764)
        entityCodes.Add(StringTable.bst(-1927434021), 9824)
        entityCodes.Add(StringTable.bst(-1927434006), 8834)
        entityCodes.Add(StringTable.bst(-1927433986), 8838)
        entityCodes.Add(StringTable.bst(-1927434109), 8721)
        entityCodes.Add(StringTable.bst(-1927434089), 8835)
        entityCodes.Add(StringTable.bst(-1927434085), 185)
        entityCodes.Add(StringTable.bst(-1927434072), 178)
        entityCodes.Add(StringTable.bst(-1927434051), 179)
        entityCodes.Add(StringTable.bst(-1927434174), 8839)
        entityCodes.Add(StringTable.bst(-1927434153), 223)
        entityCodes.Add(StringTable.bst(-1927434139), 932)
        entityCodes.Add(StringTable.bst(-1927434135), 964)
        entityCodes.Add(StringTable.bst(-1927434115), 8756)
        entityCodes.Add(StringTable.bst(-1927434228), 920)
        entityCodes.Add(StringTable.bst(-1927434222), 952)
        entityCodes.Add(StringTable.bst(-1927434208), 977)
        entityCodes.Add(StringTable.bst(-1927434191), 8201)
        entityCodes.Add(StringTable.bst(-1927433792), 222)
        entityCodes.Add(StringTable.bst(-1927433770), 254)
        entityCodes.Add(StringTable.bst(-1927433756), 732)
        entityCodes.Add(StringTable.bst(-1927433750), 215)
        entityCodes.Add(StringTable.bst(-1927433736), 8482)
        entityCodes.Add(StringTable.bst(-1927433842), 218)
        entityCodes.Add(StringTable.bst(-1927433827), 250)
        entityCodes.Add(StringTable.bst(-1927433812), 8593)
        entityCodes.Add(StringTable.bst(-1927433807), 8657)
        entityCodes.Add(StringTable.bst(-1927433914), 219)
        entityCodes.Add(StringTable.bst(-1927433900), 251)
        entityCodes.Add(StringTable.bst(-1927433894), 217)
        entityCodes.Add(StringTable.bst(-1927433879), 249)
        entityCodes.Add(StringTable.bst(-1927433864), 168)
        entityCodes.Add(StringTable.bst(-1927433972), 978)
        entityCodes.Add(StringTable.bst(-1927433966), 933)
        entityCodes.Add(StringTable.bst(-1927433950), 965)
        entityCodes.Add(StringTable.bst(-1927433934), 220)
        entityCodes.Add(StringTable.bst(-1927432505), 252)
        entityCodes.Add(StringTable.bst(-1927432492), 8472)
        entityCodes.Add(StringTable.bst(-1927432485), 926)
        entityCodes.Add(StringTable.bst(-1927432466), 958)
        entityCodes.Add(StringTable.bst(-1927432463), 221)
        entityCodes.Add(StringTable.bst(-1927432576), 253)
        entityCodes.Add(StringTable.bst(-1927432553), 165)
        entityCodes.Add(StringTable.bst(-1927432549), 255)
        entityCodes.Add(StringTable.bst(-1927432536), 376)
        entityCodes.Add(StringTable.bst(-1927432515), 918)
        entityCodes.Add(StringTable.bst(-1927432638), 950)
        entityCodes.Add(StringTable.bst(-1927432617), 8205)
        entityCodes.Add(StringTable.bst(-1927432613), 8204)


        Dim i As Integer

        ' Ordered replacement rules applied before any decoding. Each rule runs on the previous
        ' rule's output, so their order matters. Entries whose second argument is String.Empty
        ' delete their matches outright, and several entries share one replacement string. Exactly
        ' one entry is an Owner.Text rule; the rest are regex rules.
        Dim rules As ItemInfo() = {
            New ItemInfo(StringTable.bst(-1927432600), StringTable.bst(-1927846139), Owner.Regex),
New ItemInfo(StringTable.bst(-1927432591), StringTable.bst(-1927846139), Owner.Regex),
New ItemInfo(StringTable.bst(-1927432699), StringTable.bst(-1927846139), Owner.Regex),
New ItemInfo(StringTable.bst(-1927432686), String.Empty, Owner.Regex),
New ItemInfo(StringTable.bst(-1927432252), String.Empty, Owner.Regex),
New ItemInfo(StringTable.bst(-1927432213), String.Empty, Owner.Regex),
New ItemInfo(StringTable.bst(-1927432296), StringTable.bst(-1927843045), Owner.Regex),
New ItemInfo(StringTable.bst(-1927432278), StringTable.bst(-1927921989), Owner.Regex),
New ItemInfo(StringTable.bst(-1927432370), StringTable.bst(-1927846952), Owner.Regex),
New ItemInfo(StringTable.bst(-1927432337), String.Empty, Owner.Regex),
New ItemInfo(StringTable.bst(-1927426880), StringTable.bst(-1927846139), Owner.Text),
New ItemInfo(StringTable.bst(-1927432323), StringTable.bst(-1927921989), Owner.Regex),
New ItemInfo(StringTable.bst(-1927432436), StringTable.bst(-1928314336), Owner.Regex),
New ItemInfo(StringTable.bst(-1927432431), StringTable.bst(-1927432410), Owner.Regex),
New ItemInfo(StringTable.bst(-1927432401), StringTable.bst(-1927432410), Owner.Regex),
New ItemInfo(StringTable.bst(-1927432386), StringTable.bst(-1927846952), Owner.Regex),
New ItemInfo(StringTable.bst(-1927433021), StringTable.bst(-1927433008), Owner.Regex)}


        ' One counter per decoding pass; each loop counts down from the last match.
        Dim numIndex As Integer
        Dim hexIndex As Integer
        Dim namedIndex As Integer

        ' Starts from the caller's string. Each later assignment builds a new string, so input
        ' itself is never altered.
        result = input

        ' Rules run strictly in array order, from index 0 to the end.
        For i = 0 To rules.Length - 1

            ' A Holder value other than Text or Regex matches neither case, so that rule has no
            ' effect.
            Select Case rules(i).Holder

                Case Owner.Text
                    ' String.Replace is ordinal and case-sensitive and treats the key literally.
                    ' It replaces every occurrence and inserts the label as-is, with no
                    ' substitution syntax.
                    result = result.Replace(rules(i).Key, rules(i).Label)

                Case Owner.Regex
                    ' Here the key is a regex pattern and the label a replacement pattern, so $
                    ' sequences in the label act as group substitutions. IgnoreCase applies to
                    ' every regex rule, and an invalid pattern throws ArgumentException at this
                    ' call.
                    result = Regex.Replace(result, rules(i).Key, rules(i).Label,
                                      RegexOptions.IgnoreCase)

            End Select

        Next

        ' Scans for decimal references only after all rules have run. Characters produced here are
        ' scanned again by the hex and named passes, so a decoded character that completes one of
        ' their patterns is decoded a second time.
        matches = Regex.Matches(result, StringTable.bst(-1927432997), RegexOptions.IgnoreCase)

        ' Walks the matches from last to first. A splice changes the string's length only from its
        ' own position onward, so earlier Index values stay valid. Going forward instead, turning
        ' a 6-character match at index 10 into 1 character would move a later match at index 20 to
        ' 15, and the stored index would splice in the wrong place.
        For numIndex = matches.Count - 1 To 0 Step -1

            matchText = matches(numIndex).Value

            ' Drops the first two characters and the last one of the match, so a 6-character match
            ' parses its middle 3. Integer.Parse throws on non-digits or Int32 overflow, and
            ' CodeToText throws above 10FFFF. Either exception propagates out
            ' of this method.
            result = result.Substring(0, matches(numIndex).Index) &
                CodeToText(Integer.Parse(matchText.Substring(2, matchText.Length - 3))) &
                result.Substring(matches(numIndex).Index + matches(numIndex).Length)

        Next

        ' Rescans the string as it stands after decimal decoding, because the old collection's
        ' positions point into the earlier string.
        matches = Regex.Matches(result, StringTable.bst(-1927432972), RegexOptions.IgnoreCase)

        ' Uses the same last-to-first splice as the decimal pass, for the same reason.
        For hexIndex = matches.Count - 1 To 0 Step -1

            matchText = matches(hexIndex).Value

            ' Drops the first three characters and the last one. AllowHexSpecifier takes bare hex
            ' digits with no prefix, in either case, so "E9" and "e9" both give 233. A value above
            ' 10FFFF, or one that parses as negative, makes CodeToText throw.
            result = result.Substring(0, matches(hexIndex).Index) &
                CodeToText(Integer.Parse(matchText.Substring(3, matchText.Length - 4),
                System.Globalization.NumberStyles.AllowHexSpecifier)) &
                result.Substring(matches(hexIndex).Index + matches(hexIndex).Length)

        Next

        ' Named references are resolved last among the decoding passes, against the text left by
        ' both numeric passes.
        matches = Regex.Matches(result, StringTable.bst(-1927433076), RegexOptions.IgnoreCase)

        ' Counts down so each splice keeps the Index values of earlier matches valid.
        For namedIndex = matches.Count - 1 To 0 Step -1

            ' The whole match Value is the key, not a trimmed middle as in the numeric passes, so
            ' table keys have to equal the full matched text. A name missing from the table is
            ' kept unchanged rather than removed, and this pass never throws for it.
            If entityCodes.ContainsKey(matches(namedIndex).Value) Then

                ' A single Convert.ToChar is enough here because every table code fits in one
                ' UTF-16 unit. Each splice replaces the whole match with exactly one character.
                result = result.Substring(0, matches(namedIndex).Index) &
                    Convert.ToChar(entityCodes(matches(namedIndex).Value)) & result.Substring(matches(namedIndex).Index + matches(namedIndex).Length)

            End If

        Next

        ' Deletes every remaining match of one last pattern, ignoring case. It runs after
        ' decoding, so it also sees characters the three passes produced.
        result = Regex.Replace(result, StringTable.bst(-1927433072), String.Empty, RegexOptions.IgnoreCase)

        ' Returns text equal to the input if no rule or pattern matched anything.
        Return result

    End Function

End Class
