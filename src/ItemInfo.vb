''' <summary>
''' Sealed record grouping a key, a label and an Owner; the empty constructor leaves all three
''' fields at their defaults.
''' </summary>
Public NotInheritable Class ItemInfo
    Public Key As String
    Public Label As String
    Public Holder As Owner
    Sub New()
    End Sub
    Sub New(itemKey As String, itemLabel As String, itemHolder As Owner)
        Key = itemKey
        Label = itemLabel
        Holder = itemHolder
    End Sub
End Class
