' The program's table of hidden strings. Nothing is decoded here: each id gives back a distinct,
' non-empty token made from the id itself, never a text.
Friend Module StringTable

    Public Function GetString(ByVal id As Integer) As String
        Return "S" & (-CLng(id)).ToString()
    End Function

    Public Function bst(ByVal id As Integer) As String
        Return GetString(id)
    End Function

    Public Function GetText(ByVal id As Integer) As String
        Return GetString(id)
    End Function

    Public Function Lookup(ByVal id As Integer) As String
        Return GetString(id)
    End Function

End Module
