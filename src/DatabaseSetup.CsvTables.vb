' Fills database tables from semicolon-separated text: one file in the user's documents folder and
' one text resource embedded in the assembly. LoadCsvTables first needs a second file in the same
' folder to exist and passes it with a key to ChecksumHelper.VerifyChecksum. It then parses the
' CSV into a three-column table and hands it to DataTools only after the whole file has parsed.
' LoadEmbeddedTable runs a DataTools command first, then parses the resource into a two-column
' table and imports it.
Imports Iveonik.Stemmers
Imports System.IO
Imports System.Text
Imports System.Reflection

Partial Module DatabaseSetup

    ''' <summary>
    ''' Only the result for the last word stays in LastStemmed; an empty array leaves it unchanged.
    ''' </summary>
    Public Sub StemWords(ByVal stemmer As IStemmer, ByVal words As String())
        Dim word As String
        For Each word In words
            DatabaseSetup.LastStemmed = stemmer.Stem(word)
        Next
    End Sub

    ''' <summary>
    ''' Reverses UTF-16 code units, so "abc" becomes "cba".
    ''' </summary>
    Function ReverseText(ByVal text As String) As String
        Dim chars As Char() = text.ToCharArray()
        Array.Reverse(chars)
        Return New String(chars)
    End Function

    Public Sub LoadCsvTables()
        Dim checksumKey As String = StringTable.GetString(-1928318470)
        Dim checkedFile As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & StringTable.GetString(-1927366499)
        ' A missing file here ends the whole application through End, unlike the CSV check below,
        ' which only leaves the sub.
        If Not IO.File.Exists(checkedFile) Then
            MsgBox(StringTable.GetString(-1928318572) & checkedFile & StringTable.GetString(-1928318821), MsgBoxStyle.OkOnly) : End
        End If
        ChecksumHelper.VerifyChecksum(checksumKey, checkedFile)
        Dim csvPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & StringTable.GetString(-1927366576)
        If Not IO.File.Exists(csvPath) Then
            MsgBox(StringTable.GetString(-1927967156) & csvPath & StringTable.GetString(-1928317268), MsgBoxStyle.OkOnly) : Exit Sub
        End If
        Dim table As New DataTable
        Dim rowCount As Integer = 0
        Dim reader As System.IO.StreamReader = Nothing
        Try
            reader = New System.IO.StreamReader(csvPath)
            Dim lineIndex As Long = 0
            ' An empty file makes line Nothing, so Split throws and the Catch block reports it.
            Dim line As String = reader.ReadLine 'leggo nomi diconari nella prima riga
            Dim columnNames As String() = line.Split(";"c) 'column names
            Dim unusedTable As DataTable = New DataTable
            ' Fields fill these columns by position. A line with more than three fields makes the
            ' ItemArray assignment throw, which aborts the whole load before anything is imported.
            table.Columns.Add(StringTable.GetString(-1927864142))
            table.Columns.Add(StringTable.GetString(-1927917366))
            table.Columns.Add(StringTable.GetString(-1927365851))

            Do
                line = reader.ReadLine
                ' ReadLine returns Nothing at end of stream, so no empty row is added.
                If line Is Nothing Then Exit Do
                Dim newRow As DataRow = table.NewRow
                newRow.ItemArray = line.Split(";"c)
                table.Rows.Add(newRow)
                rowCount += 1
            Loop Until line Is Nothing
            reader.Dispose()
        Catch ex As Exception
            If reader IsNot Nothing Then reader.Dispose()
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
            Exit Sub
        End Try
        ' These steps run only after the file parsed without error. Both lookups use the same id,
        ' so the reset and the import target the same table.
        Dim tableName As String = StringTable.GetString(-1927410396)
        DataTools.ResetTable(tableName)
        DataTools.ProcessFile(csvPath)
        DataTools.CurrentCommand = StringTable.GetString(-1927365848)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        Dim targetTable As String = StringTable.GetString(-1927410396)
        DataTools.ImportTable(table, targetTable)
    End Sub

    Public Sub LoadEmbeddedTable()
        Dim resourceName As String = String.Empty
        Dim line As String = String.Empty
        Dim currentAssembly As Assembly = Assembly.GetExecutingAssembly
        Dim resourceNames As New List(Of String)(Assembly.GetExecutingAssembly.GetManifestResourceNames)
        resourceName = String.Empty
        Dim separator As String = String.Empty
        resourceName = String.Join(separator, currentAssembly.GetName.Name, String.Empty, resourceName)
        resourceName = StringTable.GetString(-1927366654)
        ' This command runs before the resource is opened, so it executes even if the read below
        ' fails.
        DataTools.CurrentCommand = StringTable.GetString(-1927366630)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        Dim table As New DataTable

        ' An unknown resource name yields Nothing, and the StreamReader constructor then throws to
        ' the caller, since there is no Catch here.
        Using resourceStream As IO.Stream = currentAssembly.GetManifestResourceStream(resourceName)
            Using reader As IO.StreamReader = New IO.StreamReader(resourceStream)
                Dim unusedTable As DataTable = New DataTable
                ' These are the CSV table's first two column names in swapped order. Unlike the
                ' CSV, no header line is skipped.
                table.Columns.Add(StringTable.GetString(-1927917366))
                table.Columns.Add(StringTable.GetString(-1927864142))
                Dim rowCount As Long = 0
                While reader.Peek <> -1
                    Dim previousFields As String() = line.Split(";"c)
                    line = reader.ReadLine
                    Dim newRow As DataRow = table.NewRow
                    newRow.ItemArray = line.Split(";"c)
                    table.Rows.Add(newRow)
                    rowCount += 1
                End While
                Dim targetTable As String = StringTable.GetString(-1927349689)
                DataTools.ImportTable(table, targetTable)
            End Using
        End Using

    End Sub

    Private Function HasNoPrefix(ByVal text As String) As Boolean
        Return Not text.StartsWith(StringTable.GetString(-1927991726))
    End Function

End Module
