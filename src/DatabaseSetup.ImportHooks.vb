Imports System.IO

Partial Module DatabaseSetup

    ''' <summary>
    ''' Checks the input file before the import runs: returns the success code the caller compares
    ''' with when the file at filePath exists, is not empty and passes the trial limit of the main
    ''' file (DataTools.EnsureFileWithinTrialLimit, which shows its own message), otherwise an empty
    ''' string. fileName and folderPath are the caller's name and folder of the same file.
    ''' </summary>
    Public Function CheckInputFile(ByVal filePath As String, ByVal fileName As String, ByVal folderPath As String) As String
        If File.Exists(filePath) AndAlso New FileInfo(filePath).Length > 0 AndAlso DataTools.EnsureFileWithinTrialLimit(filePath) Then
            Return StringTable.GetString(-1928039839)
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' The hook StemWords calls for the languages it has no stemmer for. The callers pass no word
    ''' and read nothing back, so there is nothing for it to do.
    ''' </summary>
    Private Sub DoNLPextra(ByVal word As String, ByVal enabled As Boolean)
    End Sub

End Module
