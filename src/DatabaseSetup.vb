' Reads a selected text file, applies ordered search-and-replace pairs to it, and writes the
' result to one output path under DataTools.dpp. Some pairs come from database queries and some
' are hard-coded. RunReplacementPipeline picks a size class from the file length and builds a
' replacement table and an optional word table. It then either edits the whole file in memory, or
' edits numbered chunks one at a time and joins their outputs with MergeFiles. LoadListFromTable
' and ExportListToTable move the list DataTools.duk between a database table and memory.
' FindLongToken scans the start of a text for a long token. DataTools.doc holds the current query
' text and is reassigned before each query.
#Region " Imports "

Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Data.SqlClient
#End Region

Partial Module DatabaseSetup

    '------------ global vars: common ''
    Public LastStemmed As String
    ''' <summary>
    ''' Appends the parts in index order from 1 to partCount and never reads element 0, which
    ''' matches how RunReplacementPipeline fills partFiles. Because the output is only appended to,
    ''' the caller must delete it first; RunReplacementPipeline does this before any chunk is
    ''' written.
    ''' </summary>
    Public Sub MergeFiles(ByRef partFiles() As String, ByRef partCount As Short)
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' merges the partFiles() files into outputPath
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim outputPath As String = (DataTools.dpp & StringTable.bst(-1928178042))
        Dim index As Integer = 0
        '
        Dim reader As System.IO.StreamReader
        Dim content As String
        '
        For index = 1 To partCount
            '
            reader = New System.IO.StreamReader(partFiles(index), System.Text.Encoding.UTF8)
            content = reader.ReadToEnd
            ' AppendAllText creates the output file on the first part and appends each later part
            ' to it.
            System.IO.File.AppendAllText(outputPath, content)
            reader.Close()
            '
        Next
    End Sub

    ''' <summary>
    ''' Reloads DataTools.duk from the first column of a query result, in row order. The reload
    ''' happens only when the table named by tableName exists; otherwise duk keeps its current
    ''' contents.
    ''' </summary>
    Public Sub LoadListFromTable()
        '
        Dim table As System.Data.DataTable
        Dim tableName As String = StringTable.bst(-1927383889)
        Dim tableExists As Boolean = DataTools.TableExists(tableName)
        If tableExists Then
            '
            DataTools.doc = StringTable.bst(-1927383994)
            table = DataTools.GetDataTable(DataTools.doc)
            ' Cleared first, so duk holds exactly the rows of this result and nothing from an
            ' earlier load.
            DataTools.duk.Clear()
            '
            For r As Integer = 0 To table.Rows.Count - 1
                DataTools.duk.Add(CStr(table.Rows(r)(0)))
            Next
            '
        End If
    End Sub

    ''' <summary>
    ''' Writes duk as rows to the table name that LoadListFromTable checks for, since both use the
    ''' same StringTable entry. duk is cleared only after that export.
    ''' </summary>
    Public Sub ExportListToTable()
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'Creates the table with the reference unit selection
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '
        Dim itemCount As Integer
        itemCount = DataTools.duk.Count
        '
        DataTools.doc = StringTable.bst(-1927931307)
        ' Reset to zero before the call; if ExecuteScalar leaves it unchanged, the check below
        ' passes only when duk is empty (0 = 0).
        DataTools.ProbeSize = 0
        DataTools.ExecuteScalar(DataTools.doc, DataTools.ProbeSize)
        ' The export runs only when the count reported by ExecuteScalar matches the number of selected
        ' units. If it does not match, nothing is written and duk is kept.
        If DataTools.ProbeSize = itemCount Then
            '
            Dim table As System.Data.DataTable
            Dim row As System.Data.DataRow
            '
            DataTools.doi = StringTable.bst(-1927383889)
            '
            DataTools.doc = StringTable.bst(-1927384060)
            ' Runs once on the matching-count path, before the new rows are built and exported.
            DataTools.ExecuteCommand(DataTools.doc)
            '
            table = New System.Data.DataTable
            table.Columns.Add(StringTable.bst(-1927847745))
            table.Columns.Add(StringTable.bst(-1927383605))
            '
            For i As Integer = 0 To itemCount - 1
                row = table.NewRow
                ' The first column is the 1-based position; for duk ("a", "b") the rows are (1,
                ' "a") and (2, "b").
                row(StringTable.bst(-1927847745)) = (i + 1)
                row(StringTable.bst(-1927383605)) = DataTools.duk(i).ToString
                table.Rows.Add(row)
            Next
            DataTools.ExportTableToFile(table, DataTools.doi)
            DataTools.duk.Clear()
            '
        End If
    End Sub

    ''' <summary>
    ''' Only the first 1000 characters of text are split, using a separator set chosen by
    ''' DataTools.dti. The first token over 50 characters is copied to token, and found is set to
    ''' True. If no token qualifies, token and found are left as they were, so the caller must set
    ''' found beforehand.
    ''' </summary>
    Public Sub FindLongToken(ByRef text As String, ByRef token As String, ByRef found As Boolean)
        '''''''''''''''''''''''''''''''''''''''''''
        ' Collect the first token longer than 50 characters
        ' to be used as the token name
        '''''''''''''''''''''''''''''''''''''''''''
        '
        Dim head As String = Left(text, 1000)
        Dim lookup As New Dictionary(Of String(), Integer)(New DataTools.ArrayComparer(Of String))
        Dim separators As String = String.Empty
        '
        If Not DataTools.dti Then
            separators = StringTable.bst(-1928303426)
        Else
            separators = StringTable.bst(-1927383578)
        End If
        ' RemoveEmptyEntries drops the empty strings that adjacent separators would otherwise
        ' produce.
        Dim tokens As String() = head.Split(separators.ToCharArray(), StringSplitOptions.RemoveEmptyEntries)
        '
        Try
            For i As Integer = 0 To tokens.Length - 1
                '
                If Len(tokens(i)) > 50 Then
                    '
                    token = tokens(i)
                    ' Left returns the whole token when it is shorter than 150 characters, so for
                    ' tokens of 51 to 150 characters dtd equals token.
                    DataTools.dtd = Left(token, 150)
                    found = True
                    Exit For
                    '
                End If
                '
            Next
            '
        Catch ex As Exception
            ' Any error is only shown in a message box; token and found keep whatever was set
            ' before the error.
            MessageBox.Show(ex.Message)
        End Try
        '
    End Sub

    ''' <summary>
    ''' Replaces characters and words in the selected file using tables from the database. Files
    ''' up to 5,000,000 bytes are handled in memory. Larger files are split into chunks, processed
    ''' one at a time, and merged into the same output path.
    ''' </summary>
    Public Sub RunReplacementPipeline()
        '''''''''''''''''''
        ' create text file
        '''''''''''''''''''
        Dim content As String = Nothing
        Dim partCount As Short
        My.Forms.MainForm8.MISWEnableMenuToolStripMenuItem.Enabled = True
        DataTools.AdvanceProgressBar()
        '
        Dim sizeClass As String
        Dim filePath As String = DataTools.SelectedFilePath
        Dim fileInfo As New System.IO.FileInfo(filePath)
        Dim fileLength As Long = fileInfo.Length
        Dim connection As SqlConnection
        '
        Dim replaceAdapter As SqlDataAdapter
        Dim wordAdapter As SqlDataAdapter
        Dim useWordTable As Boolean
        Dim outputFile, finalFile As String
        Dim replaceTable, wordTable As DataTable
        Dim pairCount As Short
        '
        Dim wordIndex As Integer
        Dim newRow As DataRow
        Dim reader As System.IO.StreamReader
        '
        Dim partIndex As Short
        Dim partFiles As String()
        '
        Dim partSourceFile As String
        Dim partOutputFile As String
        '
        Dim partReader As System.IO.StreamReader
        Dim rowIndex, partRowIndex As Integer
        Dim searchText As String
        Dim replaceText As String
        ' 
        Dim chunkSize As Integer
        '
        Dim occurrences As Integer
        Dim partWordIndex As Integer
        Dim chunkFile As String
        '
        If fileLength <= 5000000 Then
            ' Sizes up to 5,000,000 bytes are edited in memory. Sizes from 5,000,001 to 29,999,999
            ' are chunked and use the word table. Sizes of 30,000,000 and above are chunked
            ' without it. For example, 12,000,000 bytes falls in the middle class, and exactly
            ' 30,000,000 falls in the last because the middle test uses a strict less-than.
            sizeClass = StringTable.bst(-1927383631)
        ElseIf fileLength > 5000000 And fileLength < 30000000 Then
            '
            sizeClass = StringTable.bst(-1927383738)
        Else
            sizeClass = StringTable.bst(-1927383722)
        End If
        '
        If DataTools.DatabasePath.Contains(StringTable.bst(-1927968230)) Then
            ' DatabasePath is changed in place, so the rewritten value persists for later calls.
            DataTools.DatabasePath = DataTools.DatabasePath.Replace(StringTable.bst(-1927968230), StringTable.bst(-1927968212))
        End If
        '
        Dim connectionPrefix As String = StringTable.bst(-1927968203)
        Dim connectionCatalog As String = StringTable.bst(-1927967797)
        Dim connectionServer As String = StringTable.bst(-1927967765) + DataTools.DatabasePath
        connectionServer += StringTable.bst(-1927383707)
        ' DatabasePath is placed inside the server part of the assembled connection string.
        Dim connectionString As String = (connectionPrefix + connectionCatalog + connectionServer)
        connection = New SqlConnection(connectionString)
        '
        Try
        ' The Try starts before Open, so the Finally block disposes the connection even when Open
        ' or any later step throws.
        If Not (connection.State = ConnectionState.Open) Then
            connection.Open()
        End If
        '
        If System.IO.File.Exists(filePath) Then
            '
            searchText = String.Empty
            replaceText = String.Empty
            '
            Select Case DataTools.dpm
                ' DataTools.dpm picks the replacement query; any value outside 1 to 6 uses the
                ' default query.
                Case 1 : DataTools.doc = StringTable.bst(-1927383780)
                Case 2 : DataTools.doc = StringTable.bst(-1927382292)
                Case 3 : DataTools.doc = StringTable.bst(-1927382340)
                Case 4 : DataTools.doc = StringTable.bst(-1927382516)
                Case 5 : DataTools.doc = StringTable.bst(-1927382052)
                Case 6 : DataTools.doc = StringTable.bst(-1927382100)
                Case Else : DataTools.doc = StringTable.bst(-1927382148)
            End Select
            replaceAdapter = New SqlDataAdapter(DataTools.doc, connection)
            replaceTable = New DataTable
            replaceAdapter.Fill(replaceTable)
            '
            Dim searchValues(24) As String
            Dim replaceValues(24) As String
            searchValues(1) = StringTable.bst(-1927382837) : replaceValues(1) = StringTable.bst(-1927382819)
            searchValues(2) = StringTable.bst(-1927382815) : replaceValues(2) = StringTable.bst(-1927382805)
            searchValues(3) = StringTable.bst(-1927382785) : replaceValues(3) = StringTable.bst(-1927382911)
            searchValues(4) = StringTable.bst(-1927382891) : replaceValues(4) = StringTable.bst(-1927382881)
            searchValues(5) = StringTable.bst(-1927382877) : replaceValues(5) = StringTable.bst(-1927382859)
            searchValues(6) = StringTable.bst(-1927382855) : replaceValues(6) = StringTable.bst(-1927382973)
            searchValues(7) = StringTable.bst(-1927382953) : replaceValues(7) = StringTable.bst(-1927382951)
            searchValues(8) = StringTable.bst(-1927382931) : replaceValues(8) = StringTable.bst(-1927382921)
            searchValues(9) = StringTable.bst(-1927382917) : replaceValues(9) = StringTable.bst(-1927383027)
            searchValues(10) = StringTable.bst(-1927383023) : replaceValues(10) = StringTable.bst(-1927383013)
            searchValues(11) = StringTable.bst(-1927382993) : replaceValues(11) = StringTable.bst(-1927382991)
            '
            searchValues(12) = StringTable.bst(-1927382587) : replaceValues(12) = StringTable.bst(-1927382577)
            searchValues(13) = StringTable.bst(-1927382573) : replaceValues(13) = StringTable.bst(-1927382555)
            searchValues(14) = StringTable.bst(-1927382551) : replaceValues(14) = StringTable.bst(-1927382541)
            searchValues(15) = StringTable.bst(-1927382649) : replaceValues(15) = StringTable.bst(-1927382646)
            searchValues(16) = StringTable.bst(-1927382626) : replaceValues(16) = StringTable.bst(-1927382646)
            searchValues(17) = StringTable.bst(-1927382623) : replaceValues(17) = StringTable.bst(-1927382613)
            searchValues(18) = StringTable.bst(-1927382594) : replaceValues(18) = StringTable.bst(-1927382720)
            searchValues(19) = StringTable.bst(-1927382710) : replaceValues(19) = StringTable.bst(-1927382720)
            searchValues(20) = StringTable.bst(-1927382692) : replaceValues(20) = StringTable.bst(-1927382720)
            searchValues(21) = StringTable.bst(-1927382682) : replaceValues(21) = StringTable.bst(-1927382677)
            searchValues(22) = StringTable.bst(-1927989569) & Chr(147) & StringTable.bst(-1927989569) : replaceValues(22) = StringTable.bst(-1927382780) & Chr(147) & StringTable.bst(-1927831721)
            '
            If sizeClass = StringTable.bst(-1927383631) Then
                '
                searchValues(23) = StringTable.bst(-1927382771) : replaceValues(23) = StringTable.bst(-1927382761)
                searchValues(24) = StringTable.bst(-1927382758) : replaceValues(24) = StringTable.bst(-1927382744)
                '
            End If
            '
            ' insert to datatable
            '
            If sizeClass = StringTable.bst(-1927383631) Then
                ' Pairs 23 and 24 are set only for the in-memory class, so the row loop stops at
                ' 22 for chunked files.
                pairCount = 24
            Else : pairCount = 22
            End If
            '
            For pairIndex As Integer = 1 To pairCount
                '
                newRow = replaceTable.NewRow
                ' Columns 0 and 1 of the query result are treated as search and replace. The
                ' hard-coded pairs are appended after the database rows, so they are applied after
                ' them.
                newRow(0) = searchValues(pairIndex)
                newRow(1) = replaceValues(pairIndex)
                replaceTable.Rows.Add(newRow)
            Next
            '
            useWordTable = False
            DataTools.AdvanceProgressBar()
            ' For example, dpm = 3, OptionValues(7) = 1 and an 8,000,000-byte file load the word
            ' table; a 40,000,000-byte file never does.
            If DataTools.OptionValues(7) <> 3 And DataTools.dpm < 7 And Not sizeClass = StringTable.bst(-1927383722) Then
                '
                useWordTable = True
                '
                DataTools.drg = 2
                DataTools.dul(DataTools.drg)
                Select Case DataTools.dpm
                    Case 1 : DataTools.doc = StringTable.bst(-1927382723)
                    Case 2 : DataTools.doc = StringTable.bst(-1927381352)
                    Case 3 : DataTools.doc = StringTable.bst(-1927381381)
                    Case 4 : DataTools.doc = StringTable.bst(-1927381018)
                    Case 5
                        DataTools.doc = StringTable.bst(-1927381183)
                    Case 6
                        DataTools.doc = StringTable.bst(-1927381204)
                End Select
                '
            End If
            '
            wordAdapter = New SqlDataAdapter(DataTools.doc, connection)
            wordTable = New DataTable
            If useWordTable Then wordAdapter.Fill(wordTable)
            '
            outputFile = DataTools.dpp & StringTable.bst(-1928178042)
            ' Any earlier result is deleted here, which MergeFiles relies on because it only
            ' appends.
            DataTools.DeleteFileIfExists(outputFile)
            '
            ' MAIN REPLACEMENT
            '
            If sizeClass = StringTable.bst(-1927383631) Then
                '
                reader = New System.IO.StreamReader(filePath, System.Text.Encoding.GetEncoding(1252))
                content = Nothing
                content = reader.ReadToEnd
                reader.Dispose()
                Try
                    For rowIndex = 0 To replaceTable.Rows.Count - 1
                        ' Mid drops the first and last character of each stored value, so a stored
                        ' "|ab|" yields "ab". Every value must therefore be at least two
                        ' characters long. A shorter value makes Mid throw an ArgumentException,
                        ' which the SqlException handler does not catch.
                        searchText = Mid(replaceTable.Rows(rowIndex)(0).ToString, 2, Len(replaceTable.Rows(rowIndex)(0).ToString) - 2)
                        replaceText = Mid(replaceTable.Rows(rowIndex)(1).ToString, 2, Len(replaceTable.Rows(rowIndex)(1).ToString) - 2)
                        ' Pairs are applied in row order, each to the previous result. If one pair
                        ' turns "x" into "y" and a later pair turns "y" into "z", an original "x"
                        ' ends as "z". String.Replace is case-sensitive.
                        content = content.Replace(searchText, replaceText)
                    Next
                    '
                    If Not DataTools.dti Then
                        ' This extra pair is applied only when DataTools.dti is False, and only
                        ' after all table pairs.
                        searchText = StringTable.bst(-1927381873) : replaceText = StringTable.bst(-1927381865)
                        content = content.Replace(searchText, replaceText)
                    End If
                    '
                    DataTools.AdvanceProgressBar()
                    If useWordTable Then
                        For wordIndex = 0 To wordTable.Rows.Count - 1
                            '
                            searchText = StringTable.bst(-1927846139) & wordTable.Rows(wordIndex)(0).ToString & StringTable.bst(-1927846139)
                            replaceText = StringTable.bst(-1927846139) & wordTable.Rows(wordIndex)(1).ToString & StringTable.bst(-1927846139)
                            ' Both sides are wrapped in the same delimiter string. Regex.Escape
                            ' makes the search literal and IgnoreCase matches any letter case. The
                            ' replacement is not escaped, so a "$" in it is read by Regex.Replace
                            ' as a substitution.
                            content = Regex.Replace(content, Regex.Escape(searchText), replaceText, RegexOptions.IgnoreCase)
                        Next
                    End If
                Catch ex As SqlException
                    MessageBox.Show(ex.Message)
                End Try
                '
            Else
                '
                chunkSize = 5000000
                ' partCount sizes partFiles and drives every later loop, so it must hold the
                ' number of chunks once SplitFile returns.
                SplitFile(filePath, DataTools.dpp, chunkSize, partCount)
                ' With 3 chunks, the array has indexes 0 to 3 and only 1 to 3 are filled, matching
                ' the loop in MergeFiles.
                ReDim partFiles(partCount)
                '
                For partIndex = 1 To partCount
                    '
                    partSourceFile = filePath & StringTable.bst(-1927843405) & Format(partIndex, StringTable.bst(-1927896601))
                    partReader = New System.IO.StreamReader(partSourceFile, System.Text.Encoding.UTF8)
                    content = Nothing
                    content = partReader.ReadToEnd
                    partReader.Dispose()
                    Try
                        For partRowIndex = 0 To replaceTable.Rows.Count - 1
                            searchText = Mid(replaceTable.Rows(partRowIndex)(0).ToString, 2, Len(replaceTable.Rows(partRowIndex)(0).ToString) - 2)
                            replaceText = Mid(replaceTable.Rows(partRowIndex)(1).ToString, 2, Len(replaceTable.Rows(partRowIndex)(1).ToString) - 2)
                            occurrences = content.Split(searchText).Length - 1
                            content = content.Replace(searchText, replaceText)
                        Next
                        '
                        If Not DataTools.dti Then
                            searchText = StringTable.bst(-1927381873) : replaceText = StringTable.bst(-1927381865)
                            content = content.Replace(searchText, replaceText)
                        End If
                        '
                        DataTools.AdvanceProgressBar()
                        ' The word pass runs on chunks only in the middle size class.
                        If useWordTable And sizeClass = StringTable.bst(-1927383738) Then
                            For partWordIndex = 0 To wordTable.Rows.Count - 1
                                '
                                searchText = StringTable.bst(-1927846139) & wordTable.Rows(partWordIndex)(0).ToString & StringTable.bst(-1927846139)
                                replaceText = StringTable.bst(-1927846139) & wordTable.Rows(partWordIndex)(1).ToString & StringTable.bst(-1927846139)
                                content = Regex.Replace(content, Regex.Escape(searchText), replaceText, RegexOptions.IgnoreCase)
                                '
                            Next
                        End If
                        '
                    Catch ex As SqlException
                        MessageBox.Show(ex.Message)
                    End Try
                    '
                    partFiles(partIndex) = DataTools.dpp & StringTable.bst(-1927381863) & Format(partIndex, StringTable.bst(-1927896601))
                    '
                    partOutputFile = DataTools.dpp & StringTable.bst(-1927381863) & Format(partIndex, StringTable.bst(-1927896601))
                    DataTools.DeleteFileIfExists(partOutputFile)
                    IO.File.WriteAllText(DataTools.dpp & StringTable.bst(-1927381863) & Format(partIndex, StringTable.bst(-1927896601)), content)
                    '
                Next
                '
                MergeFiles(partFiles, partCount)
                ' After merging, each per-chunk output and each source chunk is deleted using the
                ' same naming rules, leaving only the merged file.
                For partIndex = 1 To partCount
                    '
                    If System.IO.File.Exists(partFiles(partIndex)) Then System.IO.File.Delete(partFiles(partIndex))
                    '
                    chunkFile = filePath & StringTable.bst(-1927843405) & Format(partIndex, StringTable.bst(-1927896601))
                    If System.IO.File.Exists(chunkFile) Then System.IO.File.Delete(chunkFile)
                Next
                '
            End If
            '
            If sizeClass = StringTable.bst(-1927383631) Then
                '
                finalFile = DataTools.dpp & StringTable.bst(-1928178042)
                DataTools.DeleteFileIfExists(finalFile)
                '
                IO.File.WriteAllText(DataTools.dpp & StringTable.bst(-1928178042), content)
                '
            End If
            '
        Else
            ' Reached when the file is missing; the connection was still opened and is disposed in
            ' Finally.
            MsgBox(StringTable.bst(-1927381836))
        End If
        '
        Finally
            ' Runs on every exit path, including exceptions not caught by the inner SqlException
            ' handlers.
            connection.Dispose()
        End Try
    End Sub
    '
End Module
