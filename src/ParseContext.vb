''' <summary>
''' Public mutable fields: an index, two EntryData values, a Double array.
''' </summary>
Friend NotInheritable Class ParseContext

    Public Index As Integer
    Public Primary As EntryData
    Public Values() As Double
    Public Secondary As EntryData

End Class
