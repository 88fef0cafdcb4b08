''' <summary>
''' How an ItemInfo rule of HtmlEntityDecoder is applied: Text is a literal replacement, Regex a
''' case-insensitive pattern replacement. The default value 0 is neither, so such a rule is skipped.
''' </summary>
Public Enum Owner
    Text = 1
    Regex = 2
End Enum
