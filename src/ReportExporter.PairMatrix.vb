Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.CompilerServices

Partial Module ReportExporter

    Public Sub BuildPairMatrix(ByRef sourceName As String, ByRef fieldName As String, ByRef groupName As String, ByRef pairMatrix As Long(,), ByRef itemCount As Long, ByRef outputMode As String)
        Dim firstItem, secondItem As Integer
        Dim rowCount As Long
        Dim sameGroup As Boolean
        Dim groupTable As DataTable
        Dim itemIds(), groupIds() As Long
        Dim groupNumber As Integer
        Dim itemLabels() As String
        Dim groupFile As String
        Dim windowSize As Short
        Dim itemFrequencies() As Integer
        Dim occurrences, sourceRows, labelRows, frequencyRows As DataTable
        Dim newRow As DataRow
        Dim i, j As Long
        Dim offset As Integer
        Dim frequencyTable As DataTable
        Dim frequencyFile As String
        Dim frequencyRow As DataRow
        Dim matrixTable As DataTable
        Dim matrixFile As String
        Dim matrixColumn As DataColumn
        Dim matrixRow As DataRow
        Dim listTable As DataTable
        Dim listFile As String
        Dim listRow As DataRow

        DataTools.DropTable(StringTable.bst(-1927809511))

        If DataTools.LanguageCodes(1) = StringTable.bst(-1927871167) Then
            If sourceName <> StringTable.bst(-1927843111) Then
                DataTools.DropTable(StringTable.bst(-1927869218))
                DataTools.CurrentCommand = StringTable.bst(-1927997798) & sourceName & StringTable.bst(-1928237086) & sourceName & StringTable.bst(-1928002387) & fieldName & StringTable.bst(-1927843274)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
            Else
                DataTools.DropTable(StringTable.bst(-1927869218))
                DataTools.CurrentCommand = StringTable.bst(-1927337189) & Trim(DataTools.LanguageCodes(3)) & StringTable.bst(-1927843274)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
            End If
        End If

        If DataTools.LanguageCodes(2) = "" Then
            DataTools.CurrentCommand = StringTable.bst(-1927337800) & groupName & StringTable.bst(-1927337478) & groupName & StringTable.bst(-1927337564)
        Else
            If DataTools.LanguageCodes(2) = StringTable.bst(-1927843111) Then
                DataTools.DropTable(StringTable.bst(-1927337627))
                DataTools.CurrentCommand = StringTable.bst(-1927337601)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.bst(-1927336288) & groupName & StringTable.bst(-1927335999)
            Else
                DataTools.CurrentCommand = StringTable.bst(-1927336096) & groupName & StringTable.bst(-1927336761) & groupName & StringTable.bst(-1927336856)
            End If
        End If
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.DropTable(StringTable.bst(-1927337627))
        DataTools.DropTable(StringTable.bst(-1928243278))
        DataTools.CurrentCommand = StringTable.bst(-1927336550)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.DropTable(StringTable.bst(-1927809053))
        DataTools.CurrentCommand = StringTable.bst(-1928243422)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        'number the groups in order of appearance
        groupTable = New DataTable
        groupTable.Columns.Add(StringTable.bst(-1928243993))
        groupTable.Columns.Add(StringTable.bst(-1927841710))
        DataTools.CurrentCommand = StringTable.bst(-1927343373)
        sourceRows = DataTools.GetDataTable(DataTools.CurrentCommand)
        groupNumber = 0
        sameGroup = False
        For r As Integer = 0 To sourceRows.Rows.Count - 1
            newRow = groupTable.NewRow
            newRow(StringTable.bst(-1928243993)) = sourceRows.Rows(r)(0)
            If r = 0 Then
                newRow(StringTable.bst(-1927841710)) = groupNumber + 1
                groupNumber = groupNumber + 1
                groupTable.Rows.Add(newRow)
            Else
                If NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {sourceRows.Rows(r)(1)}, Nothing, Nothing, Nothing) = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {sourceRows.Rows(r - 1)(1)}, Nothing, Nothing, Nothing) Then
                    sameGroup = True
                Else
                    sameGroup = False
                End If
                If Not sameGroup Then
                    groupNumber = groupNumber + 1
                    newRow(StringTable.bst(-1927841710)) = groupNumber
                Else
                    newRow(StringTable.bst(-1927841710)) = groupNumber
                End If
                groupTable.Rows.Add(newRow)
            End If
        Next
        groupFile = StringTable.bst(-1927809053)
        DataTools.ExportTableToFile(groupTable, groupFile)

        DataTools.DropTable(StringTable.bst(-1928243278))
        DataTools.CurrentCommand = StringTable.bst(-1927343164)
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        itemCount = DataTools.ScalarResult
        ReDim pairMatrix(CInt(itemCount), CInt(itemCount))

        DataTools.CurrentCommand = StringTable.bst(-1927343246)
        occurrences = DataTools.GetDataTable(DataTools.CurrentCommand)
        rowCount = occurrences.Rows.Count
        If DataTools.doz(49) > 0 Then
            windowSize = CShort(DataTools.doz(49))
            DataTools.doz(49) = 0
        Else
            windowSize = 2000
        End If

        ReDim itemIds(CInt(rowCount - 1))
        ReDim groupIds(CInt(rowCount - 1))
        For i = 0 To rowCount - 1
            itemIds(i) = CLng(occurrences.Rows(i)(0))
            groupIds(i) = CLng(occurrences.Rows(i)(1))
        Next

        'count the pairs of items that share a group
        firstItem = 0
        secondItem = 0
        Try
            For i = 0 To rowCount - 1
                firstItem = CInt(itemIds(i))
                For offset = 1 To windowSize
                    If i + offset <= rowCount - 1 Then
                        If groupIds(i + offset) = groupIds(i) Then
                            secondItem = CInt(itemIds(i + offset))
                            pairMatrix(firstItem, secondItem) = pairMatrix(firstItem, secondItem) + 1
                        Else
                            Exit For
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        'make the matrix symmetric
        For i = 1 To itemCount
            For j = 1 To itemCount
                pairMatrix(i, j) = pairMatrix(i, j) + pairMatrix(j, i)
            Next
        Next
        For i = 1 To itemCount
            For j = 1 To itemCount
                pairMatrix(j, i) = pairMatrix(i, j)
            Next
        Next

        DataTools.DropTable(StringTable.bst(-1927344061))
        DataTools.CurrentCommand = StringTable.bst(-1927344046)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        ReDim itemFrequencies(CInt(itemCount))
        ReDim itemLabels(CInt(itemCount))
        DataTools.CurrentCommand = StringTable.bst(-1927343709)
        frequencyRows = DataTools.GetDataTable(DataTools.CurrentCommand)
        For r As Integer = 0 To frequencyRows.Rows.Count - 1
            itemFrequencies(r + 1) = CInt(frequencyRows.Rows(r)(1))
        Next

        DataTools.DropTable(StringTable.bst(-1927344061))
        DataTools.CurrentCommand = StringTable.bst(-1927343751)
        labelRows = DataTools.GetDataTable(DataTools.CurrentCommand)
        For r As Integer = 0 To labelRows.Rows.Count - 1
            itemLabels(r + 1) = CStr(labelRows.Rows(r)(0))
        Next

        If outputMode = StringTable.bst(-1927984834) Then
            DataTools.DropTable(StringTable.bst(-1927809415))
            DataTools.CurrentCommand = StringTable.bst(-1927342401)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            frequencyTable = New DataTable
            frequencyTable.Columns.Add(StringTable.bst(-1927863618))
            frequencyTable.Columns.Add(StringTable.bst(-1927832923))
            For i = 0 To itemCount - 1
                frequencyRow = frequencyTable.NewRow
                frequencyRow(StringTable.bst(-1927863618)) = itemLabels(i + 1)
                frequencyRow(StringTable.bst(-1927832923)) = itemFrequencies(i + 1)
                frequencyTable.Rows.Add(frequencyRow)
            Next
            frequencyFile = StringTable.bst(-1927809415)
            DataTools.ExportTableToFile(frequencyTable, frequencyFile)

            Try
                DataTools.CurrentCommand = StringTable.bst(-1927342584)
                For i = 1 To itemCount - 1
                    DataTools.CurrentCommand = DataTools.CurrentCommand & StringTable.bst(-1927861861) & Trim(itemLabels(i)) & StringTable.bst(-1927811756)
                Next
                DataTools.CurrentCommand = DataTools.CurrentCommand & StringTable.bst(-1927861861) & Trim(itemLabels(itemCount)) & StringTable.bst(-1927840729)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)

                matrixTable = New DataTable
                matrixTable.Columns.Add(StringTable.bst(-1927935771))
                For i = 1 To itemCount
                    matrixColumn = New DataColumn
                    matrixColumn.ColumnName = itemLabels(i)
                    matrixTable.Columns.Add(matrixColumn)
                Next
                For i = 1 To itemCount
                    matrixRow = matrixTable.NewRow
                    matrixRow(StringTable.bst(-1927935771)) = itemLabels(i)
                    For c As Integer = 1 To matrixTable.Columns.Count - 1
                        matrixRow(itemLabels(c)) = pairMatrix(i, c)
                    Next
                    matrixTable.Rows.Add(matrixRow)
                Next
                matrixFile = StringTable.bst(-1927809437)
                DataTools.ExportTableToFile(matrixTable, matrixFile)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            DataTools.DropTable(StringTable.bst(-1927869384))
            DataTools.CurrentCommand = StringTable.bst(-1927342129)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            listTable = New DataTable
            listTable.Columns.Add(StringTable.bst(-1927820605))
            listTable.Columns.Add(StringTable.bst(-1927342178))
            For i = 0 To itemCount - 1
                listRow = listTable.NewRow
                listRow(StringTable.bst(-1927820605)) = itemLabels(i + 1)
                listRow(StringTable.bst(-1927342178)) = itemFrequencies(i + 1)
                listTable.Rows.Add(listRow)
            Next
            listFile = StringTable.bst(-1927869384)
            DataTools.ExportTableToFile(listTable, listFile)
        End If
    End Sub

    Public Sub ComputeCorrelation(ByVal x As Double(), ByVal y As Double(), ByRef result As Double)
        Dim meanX, meanY As Double
        Dim i As Integer
        Dim n As Integer = x.Length
        Dim sumXX, sumXY As Double
        Dim sumYY As Double = 0
        sumXY = 0
        sumXX = 0
        meanY = 0
        meanX = 0
        i = 0
        While i < n
            meanX += x(i)
            meanY += y(i)
            i += 1
        End While
        meanX /= n
        meanY /= n
        i = 0
        While i < n
            Dim dx, dy As Double
            dx = x(i) - meanX
            dy = y(i) - meanY
            sumXX += dx * dx
            sumYY += dy * dy
            sumXY += dx * dy
            i += 1
        End While
        result = sumXY / (Math.Sqrt(sumXX * sumYY) + 1.0E-20)
    End Sub

    Public Sub BuildItemSimilarity()
        Dim firstItem As Integer
        Dim adapter As SqlDataAdapter
        Dim secondItem As Integer
        Dim hasOption As Short
        Dim connectionString As String
        Dim rowCount As Integer
        Dim pairTable As DataTable
        Dim i As Long
        Dim itemIds(), groupIds() As Long
        Dim j As Long
        Dim itemCount As Integer
        Dim itemFrequencies() As Integer
        Dim pairCounts(,) As Integer
        Dim windowSize As Short
        Dim command As SqlCommand
        Dim connection As SqlConnection
        Dim occurrences, frequencyTable As DataTable
        Dim newRow As DataRow

        DataTools.DropTable(StringTable.bst(-1927810975))
        If DataTools.AnalysisMode <> 3 Then
            DataTools.DropTable(StringTable.bst(-1927869289))
            If DataTools.LanguageCodes(1) = "" Then
                DataTools.CurrentCommand = StringTable.bst(-1927342162)
            Else
                DataTools.CurrentCommand = StringTable.bst(-1927342322)
            End If
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If

        DataTools.DropTable(StringTable.bst(-1927342948))
        DataTools.CurrentCommand = StringTable.bst(-1927342932)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        hasOption = 0
        DataTools.CurrentCommand = StringTable.bst(-1927866208)
        DataTools.doe = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.doe)
        itemCount = CInt(DataTools.doe)
        ReDim pairCounts(itemCount, itemCount)
        windowSize = 2000
        ReDim itemFrequencies(itemCount)
        If DataTools.TableExists(StringTable.bst(-1927911672)) Then
            hasOption = 1
        End If

        If DataTools.LanguageCodes(1) = "" Then
            DataTools.CurrentCommand = StringTable.bst(-1927342620)
        Else
            If DataTools.LanguageCodes(2) <> StringTable.bst(-1927843111) Then
                DataTools.CurrentCommand = StringTable.bst(-1927342823)
            Else
                DataTools.CurrentCommand = StringTable.bst(-1927341533)
            End If
        End If
        occurrences = DataTools.GetDataTable(DataTools.CurrentCommand)
        rowCount = occurrences.Rows.Count
        ReDim itemIds(rowCount - 1)
        ReDim groupIds(rowCount - 1)
        For i = 0 To rowCount - 1
            itemIds(i) = CLng(occurrences.Rows(i)(0))
            groupIds(i) = CLng(occurrences.Rows(i)(1))
        Next

        'count the items and the pairs of items that share a group
        firstItem = 0
        secondItem = 0
        Try
            For i = 0 To rowCount - 1
                firstItem = CInt(itemIds(i))
                itemFrequencies(firstItem) = itemFrequencies(firstItem) + 1
                For j = 1 To windowSize
                    If i + j <= rowCount - 1 Then
                        If groupIds(i + j) = groupIds(i) Then
                            secondItem = CInt(itemIds(i + j))
                            pairCounts(firstItem, secondItem) = pairCounts(firstItem, secondItem) + 1
                        Else
                            Exit For
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        'make the matrix symmetric
        For i = 1 To itemCount
            For j = 1 To itemCount
                pairCounts(i, j) = pairCounts(i, j) + pairCounts(j, i)
            Next
        Next
        For i = 1 To itemCount
            For j = 1 To itemCount
                pairCounts(j, i) = pairCounts(i, j)
            Next
        Next

        DataTools.DropTable(StringTable.bst(-1927810514))
        DataTools.DropTable(StringTable.bst(-1927810946))
        DataTools.CurrentCommand = StringTable.bst(-1927341290)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        pairTable = New DataTable
        pairTable.Columns.Add(StringTable.bst(-1927937955))
        pairTable.Columns.Add(StringTable.bst(-1927937951))
        pairTable.Columns.Add(StringTable.bst(-1927840419))
        If DataTools.doz(48) = 0 Then
            DataTools.doz(48) = 1
        End If
        For i = 1 To itemCount
            For j = 1 To itemCount
                If i <> j And pairCounts(i, j) >= DataTools.doz(48) Then
                    newRow = pairTable.NewRow
                    newRow(StringTable.bst(-1927937955)) = i
                    newRow(StringTable.bst(-1927937951)) = j
                    newRow(StringTable.bst(-1927840419)) = pairCounts(i, j)
                    pairTable.Rows.Add(newRow)
                End If
            Next
        Next
        DataTools.doi = StringTable.bst(-1927810946)
        DataTools.ExportTableToFile(pairTable, DataTools.doi)

        DataTools.DropTable(StringTable.bst(-1927810744))
        If DataTools.ColumnExists(StringTable.bst(-1927869289), StringTable.bst(-1928194861)) Then
            DataTools.CurrentCommand = StringTable.bst(-1927341861)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
        End If
        DataTools.CurrentCommand = StringTable.bst(-1927341931)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927341973)
        connectionString = DataTools.ProviderString & DataTools.ExtendedProperties & DataTools.DataSourceString
        adapter = New SqlDataAdapter
        connection = New SqlConnection(connectionString)
        frequencyTable = New DataTable
        Try
            connection.Open()
            command = New SqlCommand(DataTools.CurrentCommand, connection)
            adapter.SelectCommand = command
            adapter.Fill(frequencyTable)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        Finally
            connection.Dispose()
        End Try

        For i = 1 To frequencyTable.Rows.Count
            frequencyTable.Rows(i - 1)(1) = itemFrequencies(i)
        Next

        DataTools.DropTable(StringTable.bst(-1927810744))
        DataTools.CurrentCommand = StringTable.bst(-1927342019)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.doi = StringTable.bst(-1927810744)
        DataTools.ExportTableToFile(frequencyTable, DataTools.doi)

        DataTools.DropTable(StringTable.bst(-1927869289))
        DataTools.CurrentCommand = StringTable.bst(-1927341647)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.DropTable(StringTable.bst(-1927810744))
        DataTools.DropTable(StringTable.bst(-1927342948))
    End Sub

End Module
