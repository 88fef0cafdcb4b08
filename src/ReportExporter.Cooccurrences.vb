' Counts how often pairs of item codes share a context unit, and later rescales those counts by
' how often each item occurs. BuildCooccurrenceTable runs a sequence of SQL commands through
' DataTools to prepare work tables. It then reads (item code, unit) rows and fills a square count
' matrix in memory, makes the matrix symmetric, and exports the pairs that pass a threshold along
' with per-item totals. ComputeNormalizedMatrix reads a (code1, code2, count) table and a per-item
' frequency table, and divides each count by the geometric mean of the two frequencies. Item codes
' index arrays directly, so they must be integers from 1 to the queried column count. The steps
' pass commands and results through shared DataTools fields such as CurrentCommand, ScalarValue
' and TargetTableName.
Imports System.Data.SqlClient

Partial Module ReportExporter

    Public Sub BuildCooccurrenceTable()
        '-------------------------------------------------------------------------
        ' CO-OCCURRENCES
        ' Counts the pairs of items found in the same context unit
        '-------------------------------------------------------------------------
        Dim code1 As Integer
        Dim adapter As SqlDataAdapter
        Dim code2 As Integer
        Dim tableFlag As Short
        Dim COnexion As String
        Dim numrows As Integer
        Dim tableAll As DataTable
        Dim i As Long
        Dim itemCodes() As Long
        Dim unitIds() As Long
        Dim j As Long
        Dim numcols As Integer
        Dim rowSums() As Integer
        Dim CorreloMatrix(,) As Integer
        Dim maxelem As Short
        Dim sqlCommand As SqlCommand
        Dim connessione As SqlConnection
        Dim conglomeratesTable As DataTable
        Dim rowSumTable As DataTable
        Dim rowTable As DataRow

        DataTools.DropTable(StringTable.GetString(-1927869289))

        ' Categorization type 5 uses its own command. Otherwise UseLegacyConfig picks between two
        ' commands that both embed the trimmed SelectedCode.
        If DataTools.CategorizationType = 5 Then
            DataTools.CurrentCommand = StringTable.GetString(-1927296861)
        ElseIf Not DataTools.UseLegacyConfig Then
            DataTools.CurrentCommand = StringTable.GetString(-1927296635) & Trim(DataTools.SelectedCode) & StringTable.GetString(-1927296703)
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1927295421) & Trim(DataTools.SelectedCode) & StringTable.GetString(-1927295479)
        End If
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.DropTable(StringTable.GetString(-1927342948))

        If DataTools.CategorizationType = 5 Then
            DataTools.CurrentCommand = StringTable.GetString(-1927295209)
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1927342932)
        End If
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        tableFlag = 0
        DataTools.CurrentCommand = StringTable.GetString(-1927866208)
        DataTools.ScalarValue = 0
        DataTools.QueryScalar(DataTools.CurrentCommand, DataTools.ScalarValue)
        ' ReDim bounds are inclusive, so both arrays get numcols+1 slots per dimension. Index 0
        ' stays unused and codes 1..numcols are valid.
        numcols = CInt(DataTools.ScalarValue)

        ReDim CorreloMatrix(numcols, numcols)
        ' Caps how many following rows are compared with each row. A unit with more than 2000 rows
        ' after the current one is only partly counted.
        maxelem = 2000
        ReDim rowSums(numcols)

        If DataTools.TableExists(StringTable.GetString(-1927911672)) Then
            tableFlag = 1
        End If

        If DataTools.CategorizationType = 5 Then
            DataTools.CurrentCommand = StringTable.GetString(-1927295923)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1927295996) & DataTools.LanguageCodes(19) & StringTable.GetString(-1927295714)
        ElseIf Not DataTools.UseLegacyConfig Then
            DataTools.CurrentCommand = StringTable.GetString(-1927295690)
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1927302647)
        End If

        ' Item codes and context units
        conglomeratesTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        ' With zero rows, ReDim to -1 gives empty arrays and both loops below are skipped.
        numrows = conglomeratesTable.Rows.Count
        ReDim itemCodes(numrows - 1)
        ReDim unitIds(numrows - 1)
        For i = 0 To numrows - 1
            itemCodes(i) = CLng(conglomeratesTable.Rows(i)(0))
            unitIds(i) = CLng(conglomeratesTable.Rows(i)(1))
        Next

        code1 = 0
        code2 = 0
        Try
            ' The rows must arrive grouped by unit, because the scan stops at the first following
            ' row with a different unit. Each pair of rows is counted once, in the cell (earlier
            ' code, later code). Example: units [7,7,7,8] with codes [3,5,3,2] add 1 to (3,5),
            ' (3,3) and (5,3). A code above numcols raises here: the message is shown and the
            ' counts so far are kept.
            For i = 0 To numrows - 1
                code1 = CInt(itemCodes(i))
                rowSums(code1) = rowSums(code1) + 1
                For j = 1 To maxelem
                    If i + j <= numrows - 1 Then
                        If unitIds(i + j) = unitIds(i) Then
                            code2 = CInt(itemCodes(i + j))
                            CorreloMatrix(code1, code2) = CorreloMatrix(code1, code2) + 1
                        Else
                            Exit For
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ' Symmetric matrix
        For i = 1 To numcols
            For j = 1 To numcols
                ' This pass updates cells in place, so the second cell of each pair reads the
                ' already-summed first. Counts a=2 at (1,2) and b=1 at (2,1) become 3 and 4, and
                ' the diagonal doubles.
                CorreloMatrix(i, j) = CorreloMatrix(i, j) + CorreloMatrix(j, i)
            Next
        Next
        For i = 1 To numcols
            For j = 1 To numcols
                ' Copies each upper-triangle cell over its mirror, so both (1,2) and (2,1) end at
                ' a+b=3. The doubled diagonal is never exported.
                CorreloMatrix(j, i) = CorreloMatrix(i, j)
            Next
        Next

        DataTools.DropTable(StringTable.GetString(-1927810514))
        DataTools.DropTable(StringTable.GetString(-1927936914))
        DataTools.CurrentCommand = StringTable.GetString(-1927302398)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        tableAll = New DataTable
        ' Columns.Add with only a name creates String columns, so the numbers are stored as text.
        tableAll.Columns.Add(StringTable.GetString(-1927937955))
        tableAll.Columns.Add(StringTable.GetString(-1927937951))
        tableAll.Columns.Add(StringTable.GetString(-1927840419))
        For i = 1 To numcols
            For j = 1 To numcols
                ' Diagonal cells are skipped and only counts at or above ParameterValues(48) are
                ' kept. Because the matrix is symmetric, each kept pair appears twice, as (i,j)
                ' and (j,i).
                If Not (i = j) And CorreloMatrix(i, j) >= DataTools.ParameterValues(48) Then
                    rowTable = tableAll.NewRow()
                    rowTable(StringTable.GetString(-1927937955)) = i
                    rowTable(StringTable.GetString(-1927937951)) = j
                    rowTable(StringTable.GetString(-1927840419)) = CorreloMatrix(i, j)
                    tableAll.Rows.Add(rowTable)
                End If
            Next
        Next

        DataTools.TargetTableName = StringTable.GetString(-1927936914)
        DataTools.ExportTableToFile(tableAll, DataTools.TargetTableName)

        DataTools.DropTable(StringTable.GetString(-1927810744))

        If DataTools.CategorizationType = 5 Then
            DataTools.CurrentCommand = StringTable.GetString(-1927302960)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If

        DataTools.CurrentCommand = StringTable.GetString(-1927341931)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        ' Totals for each item
        DataTools.CurrentCommand = StringTable.GetString(-1927341973)
        ' The connection string is assembled from three DataTools parts, and the same approach is
        ' used in ComputeNormalizedMatrix.
        COnexion = DataTools.ConnectionPrefix & DataTools.ConnectionDatabase & DataTools.ConnectionSuffix
        adapter = New SqlDataAdapter()
        connessione = New SqlConnection(COnexion)
        rowSumTable = New DataTable()
        Try
            connessione.Open()
            sqlCommand = New SqlCommand(DataTools.CurrentCommand, connessione)
            adapter.SelectCommand = sqlCommand
            adapter.Fill(rowSumTable)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' The Finally block still disposes the connection. Exit Sub then skips every export
            ' and cleanup step that follows.
            Exit Sub
        Finally
            connessione.Dispose()
        End Try

        For i = 1 To rowSumTable.Rows.Count
            rowSumTable.Rows(i - 1)(1) = rowSums(i)
        Next

        DataTools.DropTable(StringTable.GetString(-1927810744))
        DataTools.CurrentCommand = StringTable.GetString(-1927303030)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.TargetTableName = StringTable.GetString(-1927810744)
        DataTools.ExportTableToFile(rowSumTable, DataTools.TargetTableName)

        ' The closing drops remove the work tables created above, after the last exported table
        ' has been written.
        DataTools.DropTable(StringTable.GetString(-1927869289))
        DataTools.CurrentCommand = StringTable.GetString(-1927341647)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.DropTable(StringTable.GetString(-1927810744))
        DataTools.DropTable(StringTable.GetString(-1927342948))
    End Sub


    ''' <summary>
    ''' Both arrays are reallocated with ReDim, so the caller receives new arrays. These are a
    ''' (numcols+1)-square matrix and a 3 by (numrows+1) table.
    ''' </summary>
    Public Sub ComputeNormalizedMatrix(ByRef normalizedMatrix(,) As Double, ByRef cooccurrenceData(,) As Single)
        '-------------------------------------------------------------------------
        ' Co-occurrences normalized by the frequencies of the two items
        '-------------------------------------------------------------------------
        Dim adapter As SqlDataAdapter
        Dim COnexion As String
        Dim numrows As Integer
        Dim i As Integer
        Dim j As Integer
        Dim numcols As Integer
        Dim totalItems As Integer
        Dim numerosita() As Double
        Dim cnt As Integer = 0
        Dim sqlCommand As SqlCommand
        Dim connessione As SqlConnection
        Dim queryText As String = StringTable.GetString(-1927347649)

        DataTools.ScalarResult = 0
        DataTools.QueryMaxValue(queryText, DataTools.ScalarResult)
        totalItems = CInt(DataTools.ScalarResult)

        queryText = StringTable.GetString(-1927303046)
        COnexion = DataTools.ConnectionPrefix & DataTools.ConnectionDatabase & DataTools.ConnectionSuffix
        adapter = New SqlDataAdapter()
        connessione = New SqlConnection(COnexion)
        Dim Table_CODE As New DataTable()
        Dim Table_vettoreNumerosita As DataTable
        Try
            connessione.Open()
            sqlCommand = New SqlCommand(queryText, connessione)
            adapter.SelectCommand = sqlCommand
            adapter.Fill(Table_CODE)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            connessione.Close()
            ' The connection is closed and the exception rethrown, so the caller sees the failure
            ' and no output arrays are allocated.
            Throw
        End Try
        numrows = Table_CODE.Rows.Count

        queryText = StringTable.GetString(-1927822136)
        DataTools.ScalarResult = 0
        DataTools.QueryCount(queryText, DataTools.ScalarResult)
        numcols = CInt(DataTools.ScalarResult)
        ' A closed SqlConnection can be opened again, which the next block relies on.
        connessione.Close()

        Table_vettoreNumerosita = New DataTable()
        Try
            connessione.Open()
            sqlCommand = New SqlCommand(queryText, connessione)
            adapter.SelectCommand = sqlCommand
            adapter.Fill(Table_vettoreNumerosita)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            connessione.Dispose()
        End Try

        ReDim numerosita(numcols)
        ReDim normalizedMatrix(numcols, numcols)
        For i = 1 To numcols
            ' Row i-1, column 1 is taken as the frequency of code i, so the rows must be ordered
            ' by code starting at 1.
            numerosita(i) = CDbl(Table_vettoreNumerosita.Rows(i - 1)(1))
        Next

        ReDim cooccurrenceData(2, numrows)
        j = 0
        Try
            For i = 0 To numrows - 1
                cooccurrenceData(0, i) = CSng(Table_CODE.Rows(i)(0))
                cooccurrenceData(1, i) = CSng(Table_CODE.Rows(i)(1))
                cooccurrenceData(2, i) = CSng(Table_CODE.Rows(i)(2))
                normalizedMatrix(CInt(cooccurrenceData(0, i)), CInt(cooccurrenceData(1, i))) = cooccurrenceData(2, i)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Try
            For i = 1 To numcols
                For j = 1 To numcols
                    If normalizedMatrix(i, j) > 0 Then
                        ' Divides the count by sqrt(fi)*sqrt(fj). Example: count 6 with
                        ' frequencies 4 and 9 gives 6/(2*3)=1. A zero frequency makes the Double
                        ' division yield Infinity rather than throw.
                        normalizedMatrix(i, j) = normalizedMatrix(i, j) / (Math.Sqrt(numerosita(i)) * Math.Sqrt(numerosita(j)))
                        cnt = cnt + 1
                        ' Normalized values are written into row 2 in row-major matrix order. They
                        ' line up with rows 0 and 1 only if the source rows were sorted by code1,
                        ' then code2, with no zero counts or repeats.
                        cooccurrenceData(2, cnt - 1) = CSng(normalizedMatrix(i, j))
                    End If
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Module
