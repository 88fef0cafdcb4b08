''' <summary>
''' The entry type of ParseContext.Primary and ParseContext.Secondary. No member of it is used.
''' </summary>
Friend NotInheritable Class EntryData
End Class
