' Builds an interactive HTML page from labelled item data held in database tables, saves it to a
' file the user picks, and opens it. The page is a tree graph, a network map or one of three
' dendrogram-style views, chosen by DataTools.OutputType. RunClusteringAndExport first checks the
' source table and may prepare intermediate tables with SQL taken from StringTable. It then asks
' for a file name and turns the data into labels, frequencies and weighted index pairs, which it
' clusters with Analysis.ClusterDistances or the multidendrograms package. Finally it joins
' StringTable fragments, resource scripts and the node and link lists into one string. Shared
' state lives in DataTools (modes, ErrorCode, ExportBuffer, Flags(15), IsBusy) and in the form
' fields _itemCount and _stateFlags; the normal end, the clustering-error exits and a failed file
' write all reach DropWorkTables, which drops the intermediate tables.
Option Explicit On

Partial Friend NotInheritable Class ExportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Everything happens in this one procedure, with branches chosen by DataTools.SourceMode,
    ''' SelectionMode, ProcessLevel and OutputType. The loop counter _itemCount is a form field, and
    ''' several HTML lists depend on its value after a For loop ends. A finished For leaves the
    ''' counter one step past its end value, so the line after the loop reuses it to write the final
    ''' element with a different closing fragment. Example: with 5 partition rows the loop runs 0 to
    ''' 3 and ends with _itemCount = 4, so row 4 is written after the loop with the closing
    ''' fragment.
    ''' </summary>
    Private Sub RunClusteringAndExport()
        Dim rowCount As Integer
        Dim pairCount As Integer
        Dim firstIndex() As Integer
        Dim values() As Double
        Dim labelCount As Integer
        Dim tempCount As Integer
        Dim frequencies() As Integer
        Dim weights() As Double
        Dim labels() As String
        Dim names() As String
        Dim labelTotal As Integer
        Dim secondIndex() As Integer
        Dim nodesTable As System.Data.DataTable
        Dim edgesTable As System.Data.DataTable
        Dim tableExists As Short
        Dim normalizedMatrix(,) As Single
        Dim distanceVector() As Double
        Dim pairCounts(,) As Long
        Dim itemFrequencies() As Integer
        Dim footerScript As String
        Dim headerScript As String
        Dim cosineVector() As Double
        Dim cosineCounts(,) As Long
        Dim cosineFrequencies() As Integer
        Dim extension As String
        Dim oktemp As Boolean
        Dim columnCount As Long = 0
        Dim dataMatrix(,) As Double
        Dim distances(,) As Double
        Dim threshold As Single
        Dim edgeIndex As Long = 0
        Dim maxEdges As Long = 0
        Dim nodeCount As Long = 0
        Dim nodeTotal As Long = 0
        Dim edgeCount As Integer
        Dim edgeRows As Integer
        Dim fileName As String
        Dim matrixSize As Integer
        Dim html As String
        Dim saveFile As System.Windows.Forms.SaveFileDialog
        Dim query As String
        Dim listQuery As String
        Dim labelsTable As System.Data.DataTable
        Dim resultTableName As String
        Dim matrixTable As System.Data.DataTable
        Dim pairsTable As System.Data.DataTable
        Dim pairsTableName As String
        Dim sourceTable As System.Data.DataTable
        Dim column As Integer
        Dim pairRow As System.Data.DataRow
        Dim lastIndex As Integer
        Dim percent As Integer
        Dim position As Integer
        Dim zoomStep As Integer
        Dim valuesTable As System.Data.DataTable
        Dim seriesLabels As System.Data.DataTable
        Dim seriesTableName As String
        Dim seriesText As String
        Dim seriesTable As System.Data.DataTable
        Dim profileTable As System.Data.DataTable
        Dim labelRow As System.Data.DataRow
        Dim profileColumn As Integer
        Dim columnIndex As Long
        Dim keysTable As System.Data.DataTable
        Dim keysTableName As String
        Dim seriesKey As String
        Dim keysSource As System.Data.DataTable
        Dim frequencyTable As System.Data.DataTable
        Dim referenceCode As String
        Dim keyRow As System.Data.DataRow
        Dim similarity(,) As Double
        Dim distanceList() As Double
        Dim clusterMethod As Integer
        Dim clusters(,) As Integer
        Dim networkFooter As String
        Dim networkHeader As String
        Dim pairTotal As Single
        Dim startRow As Single
        Dim listPosition As Single
        Dim linkCounter As Integer
        Dim dataFolder As String
        Dim partitionTable As System.Data.DataTable
        Dim clusterTable As System.Data.DataTable
        Dim innerColumn As Integer
        Dim outerColumn As Integer
        Dim clusterColumn As Integer
        Dim linkColumn As Integer
        Dim graphTable As System.Data.DataTable
        Dim graphLabels() As String
        Dim graphTableName As String
        Dim graphColumn As Long
        Dim graphRow As System.Data.DataRow
        Dim rowTotal As Integer
        Dim percentLimit As Integer
        Dim cutIndex As Integer
        Dim zoomLevel As Integer
        Dim weightTable As System.Data.DataTable
        Dim targetColumn As Long
        Dim rebuild As Boolean
        Dim midpoint As Double
        Dim rangeTable As System.Data.DataTable
        Dim treeFooter As String
        Dim treeHeader As String
        Dim treeFolder As String
        Dim cooccurrence(,) As Double
        Dim pairColumn As Integer
        Dim mapMethod As Integer
        Dim mapFooter As String
        Dim mapHeader As String
        Dim mapLinks As Integer
        Dim mapFolder As String
        Dim mapPartition As System.Data.DataTable
        Dim mapLabels As System.Data.DataTable
        Dim linkageType As Integer
        Dim ratio As Double
        Dim dendrogram() As multidendrograms.dendrogram_node_record
        Dim dendrogramFolder As String
        Dim dendrogramLabels() As String
        Dim maxIndex As Integer
        Dim leafCount As Integer
        Dim precision As Integer
        Dim proximities() As multidendrograms.proximity_record
        Dim similarityType As Integer
        Dim leafFrequencies() As Integer
        Dim itemsSource As System.Data.DataTable
        Dim itemsTable As System.Data.DataTable
        Dim itemsTableName As String
        Dim linkTotal As Integer
        Dim itemsList As System.Data.DataTable
        Dim linksTable As System.Data.DataTable
        Dim termsTable As System.Data.DataTable
        Dim itemRow As System.Data.DataRow
        Dim cosineMatrix(,) As Double
        Dim similarityMatrix(,) As Double
        Dim positiveCount As Integer
        Dim rowIndex As Integer
        Dim colIndex As Integer
        Dim cellIndex As Integer
        Dim proximityTable As System.Data.DataTable
        Dim targetIndex As Integer
        Dim gridFile As String
        Dim grid As CellGrid
        Dim outputFile As String
        ' tableExists keeps its default of 0 unless this table is found, and both the row count
        ' and the prompt below depend on that flag.
        Dim tableName As String = StringTable.GetString(-1927850051)

        If DataTools.TableExists(tableName) Then
            tableExists = 1
        End If
        ' rowCount is read only when the table exists; otherwise it keeps its default of 0, so the
        ' test below treats a missing table and an empty one alike. ScalarResult is zeroed before
        ' the call and converted with CInt afterwards.
        If tableExists = 1 Then
            query = StringTable.GetString(-1928076464)
            DataTools.ScalarResult = 0
            DataTools.GetScalar(query, DataTools.ScalarResult)
            rowCount = CInt(DataTools.ScalarResult)
        End If
        html = Nothing
        ' With no rows or no table the user decides. No drops the table, sets DataTools.Progress
        ' to 3, closes the form and leaves; Yes carries on with the export. The answer is kept as
        ' a Short in the form field _stateFlags, and Or evaluates both comparisons.
        If rowCount < 1 Or tableExists = 0 Then
            _stateFlags = CShort(MsgBox(DataTools.Messages(629) & StringTable.GetString(-1927843940) & DataTools.Messages(1201), MsgBoxStyle.YesNo Or MsgBoxStyle.Question))
            If _stateFlags = MsgBoxResult.No Then
                tableName = StringTable.GetString(-1927850051)
                DataTools.DropTable(tableName)
                DataTools.Progress = 3
                Close()
                Exit Sub
            End If
        End If

        ' oktemp is True only for SourceMode 5 with OutputType 1 or 2. Those combinations skip the
        ' table preparation below and the SelectionMode > 0 branch after the save dialog.
        oktemp = False
        If DataTools.SourceMode = 5 And (DataTools.OutputType = 1 Or DataTools.OutputType = 2) Then
            oktemp = True
        End If

        If Not oktemp Then
            ' SelectionMode 0 prepares the intermediate tables. Each is dropped before the
            ' statements run, and these are the same names DropWorkTables drops at the end.
            If DataTools.SelectionMode = 0 Then
                Cursor.Current = Cursors.WaitCursor
                tableName = StringTable.GetString(-1927824300)
                DataTools.DropTable(tableName)
                tableName = StringTable.GetString(-1927825037)
                DataTools.DropTable(tableName)
                query = StringTable.GetString(-1928076482)
                DataTools.ExecuteSql(query)
                query = StringTable.GetString(-1928077151)
                DataTools.ExecuteSql(query)
                ' ProcessLevel 3 or above runs one statement. Below 3, another table is dropped
                ' and three statements run, and only then do the label list and pair export
                ' further down happen.
                If DataTools.ProcessLevel >= 3 Then
                    query = StringTable.GetString(-1928077238)
                    DataTools.ExecuteSql(query)
                Else
                    tableName = StringTable.GetString(-1928076810)
                    DataTools.DropTable(tableName)
                    query = StringTable.GetString(-1928076924)
                    DataTools.ExecuteSql(query)
                    query = StringTable.GetString(-1928076960)
                    DataTools.ExecuteSql(query)
                    query = StringTable.GetString(-1928077031)
                    DataTools.ExecuteSql(query)
                End If
                If DataTools.ProcessLevel < 3 Then
                    ' names is 1-based: index 0 stays empty and row k of the label query lands,
                    ' upper-cased, in names(k+1). The array has rowCount+1 slots, so the label
                    ' query must return no more than rowCount rows.
                    tempCount = rowCount
                    names = New String(tempCount) {}
                    listQuery = StringTable.GetString(-1928075637)
                    labelsTable = DataTools.QueryTable(listQuery)
                    tempCount = labelsTable.Rows.Count
                    For _itemCount = 0 To tempCount - 1
                        names(_itemCount + 1) = CStr(UCase(labelsTable.Rows(_itemCount)(0)))
                    Next
                    tableName = StringTable.GetString(-1927810602)
                    DataTools.DropTable(tableName)
                    query = StringTable.GetString(-1928075685)
                    DataTools.ExecuteSql(query)
                    ' When Options(17) is 12 a query result is exported as it stands; otherwise
                    ' the pair list is built here from a square result table.
                    If DataTools.Options(17) = 12 Then
                        query = StringTable.GetString(-1928075734)
                        matrixTable = DataTools.QueryTable(query)
                        resultTableName = StringTable.GetString(-1927810602)
                        DataTools.ExportTableToFile(matrixTable, resultTableName)
                    Else
                        query = StringTable.GetString(-1927826404)
                        sourceTable = DataTools.QueryTable(query)
                        pairsTable = New System.Data.DataTable()
                        pairsTable.Columns.Add(StringTable.GetString(-1928076096))
                        pairsTable.Columns.Add(StringTable.GetString(-1928076076))
                        pairsTable.Columns.Add(StringTable.GetString(-1928076070))
                        ' Turns the square table into (row item, column item, value) triples. Row
                        ' r stands for item r+1 and column c for item c, so the cell where c = r+1
                        ' is the diagonal and is skipped. Column 0 is never read, and only
                        ' non-null positive cells make a triple. Example: row 0 holding 2 in
                        ' column 3 gives (1, 3, 2), while row 2 column 3 is a diagonal cell and is
                        ' skipped.
                        For _itemCount = 0 To sourceTable.Rows.Count - 1
                            For column = 1 To sourceTable.Columns.Count - 1
                                If column <> _itemCount + 1 Then
                                    If Not IsDBNull(sourceTable.Rows(_itemCount)(column)) Then
                                        If sourceTable.Rows(_itemCount)(column) > 0 Then
                                            pairRow = pairsTable.NewRow()
                                            pairRow(StringTable.GetString(-1928076096)) = _itemCount + 1
                                            pairRow(StringTable.GetString(-1928076076)) = column
                                            pairRow(StringTable.GetString(-1928076070)) = sourceTable.Rows(_itemCount)(column)
                                            pairsTable.Rows.Add(pairRow)
                                        End If
                                    End If
                                End If
                            Next
                        Next
                        ' The triples go out under the same table name the Options(17) = 12 branch
                        ' exports to, so later queries read one table name either way.
                        pairsTableName = StringTable.GetString(-1927810602)
                        DataTools.ExportTableToFile(pairsTable, pairsTableName)
                    End If
                End If
                If DataTools.SelectionMode = 0 Then
                    ' values holds the first column of every row, zero-based, for the threshold
                    ' lookup below; lastIndex is its last index.
                    query = StringTable.GetString(-1928076049)
                    valuesTable = DataTools.QueryTable(query)
                    lastIndex = valuesTable.Rows.Count - 1
                    values = New Double(lastIndex) {}
                    For _itemCount = 0 To lastIndex
                        values(_itemCount) = CDbl(valuesTable.Rows(_itemCount)(0))
                    Next
                    ' The edge cut-off comes from ZoomTrackBar. zoomStep = 10 - Value and percent
                    ' = 10 * zoomStep, capped at 80; position is that percentage of lastIndex,
                    ' truncated by Int. Example: 101 values (lastIndex 100) with Value 3 give
                    ' zoomStep 7, percent 70 and position 70. Value 0 gives zoomStep 10, capped to
                    ' 80, so position 80; Value 10 gives position 0.
                    zoomStep = 10 - ZoomTrackBar.Value
                    percent = zoomStep * 10
                    If zoomStep > 7 Then
                        percent = 80
                    End If
                    position = CInt(Int(percent * lastIndex / 100))
                    ' threshold is the value at that position in the query's row order, narrowed
                    ' to Single before it is spliced into SQL below.
                    threshold = CSng(values(position))
                    ' The table dropped here is recreated by the next statement, and the count
                    ' read afterwards decides whether the export can go on.
                    tableName = StringTable.GetString(-1927825151)
                    DataTools.DropTable(tableName)
                    query = StringTable.GetString(-1928076248)
                    DataTools.ExecuteSql(query)
                    query = StringTable.GetString(-1928074549)
                    DataTools.LongResult = 0
                    DataTools.GetLongValue(query, DataTools.LongResult)
                    rowCount = CInt(DataTools.LongResult)
                    ' A count below 2 ends the export before the save dialog: an error message is
                    ' shown and CloseButton_Click is called directly, with ActionButton4 as
                    ' sender, to close the form.
                    If rowCount < 2 Then
                        MsgBox(DataTools.Messages(738) & StringTable.GetString(-1927843940) & DataTools.Messages(686), MsgBoxStyle.Critical, StringTable.GetString(-1927846943))
                        CloseButton_Click(ActionButton4, New EventArgs())
                        Cursor.Current = Cursors.Default
                        Exit Sub
                    End If
                    query = StringTable.GetString(-1928074510)
                    DataTools.ExecuteSql(query)
                    query = StringTable.GetString(-1928074589)
                    DataTools.ExecuteSql(query)
                    query = StringTable.GetString(-1928074723)
                    DataTools.ExecuteSql(query)
                    ' This table is dropped before the three statements that follow and again
                    ' right after them, so it exists only while they run.
                    tableName = StringTable.GetString(-1928074346)
                    DataTools.DropTable(tableName)
                    query = StringTable.GetString(-1928074332)
                    DataTools.ExecuteSql(query)
                    query = StringTable.GetString(-1928074476)
                    DataTools.ExecuteSql(query)
                    query = StringTable.GetString(-1928075059)
                    DataTools.ExecuteSql(query)
                    tableName = StringTable.GetString(-1928074346)
                    DataTools.DropTable(tableName)
                    query = StringTable.GetString(-1928087793)
                    nodesTable = DataTools.QueryTable(query)
                    labelCount = nodesTable.Rows.Count
                    ' Str always writes a period as the decimal separator and puts a leading space
                    ' before non-negative numbers, so the spliced SQL does not depend on the
                    ' user's culture. nodesTable, edgesTable, labelCount and pairCount set here
                    ' are read by Case 1 further down.
                    query = StringTable.GetString(-1928075211) & Str(threshold) & StringTable.GetString(-1928075007)
                    edgesTable = DataTools.QueryTable(query)
                    pairCount = edgesTable.Rows.Count
                End If
            End If
        End If

        ' OutputName becomes the default file name. An OutputType outside 1 to 5 keeps whatever
        ' OutputName already held.
        Select Case DataTools.OutputType
            Case 1
                DataTools.OutputName = StringTable.GetString(-1928088500)
            Case 2
                DataTools.OutputName = StringTable.GetString(-1928088481)
            Case 3
                DataTools.OutputName = StringTable.GetString(-1928088463)
            Case 4
                DataTools.OutputName = StringTable.GetString(-1928088574)
            Case 5
                DataTools.OutputName = StringTable.GetString(-1928088559)
        End Select
        extension = StringTable.GetString(-1927913316)
        fileName = DataTools.OutputName & extension
        Cursor.Current = Cursors.WaitCursor
        ' The dialog proposes OutputName plus the fixed extension, ends its filter with that same
        ' extension and starts in DataTools.InitialDirectory.
        saveFile = New System.Windows.Forms.SaveFileDialog()
        saveFile.FileName = fileName
        saveFile.Filter = StringTable.GetString(-1928063750) & extension
        saveFile.Title = StringTable.GetString(-1927872988)
        saveFile.InitialDirectory = DataTools.InitialDirectory
        ' Cancelling, or returning an empty name, only restores the cursor. Nothing is written,
        ' and because DropWorkTables sits inside the Else, the tables prepared above stay in
        ' place.
        If saveFile.ShowDialog() <> System.Windows.Forms.DialogResult.OK Or saveFile.FileName = String.Empty Then
            Cursor.Current = Cursors.Default
        Else
            Cursor.Current = Cursors.WaitCursor
            ' matrixSize, edgeCount and edgeRows restart at 0 for this export; each branch below
            ' sets the ones its output type uses.
            matrixSize = 0
            edgeCount = 0
            edgeRows = 0
            ' For positive selection modes the data is rebuilt from DataTools.SeriesNumber.
            ' SelectionMode 1 computes Euclidean distances between rows of a numeric table. Every
            ' other positive mode uses ReportExporter.BuildCooccurrenceTable and
            ' ComputeNormalizedMatrix.
            If DataTools.SelectionMode > 0 And Not oktemp Then
                tableName = StringTable.GetString(-1927808295)
                DataTools.DropTable(tableName)
                If DataTools.SelectionMode = 1 Then
                    query = StringTable.GetString(-1928073534)
                    DataTools.ExecuteSql(query)
                    seriesLabels = New System.Data.DataTable()
                    seriesLabels.Columns.Add(StringTable.GetString(-1927864142))
                    ' Str puts a leading space before a non-negative number, and Trim removes it
                    ' before the number is spliced into SQL.
                    seriesText = Trim(Str(DataTools.SeriesNumber))
                    query = StringTable.GetString(-1928088530) & seriesText & StringTable.GetString(-1927977947)
                    seriesTable = DataTools.QueryTable(query)
                    ' frequencies is 1-based: row k's column 1 goes to index k+1 and index 0 stays
                    ' 0. Column 0, upper-cased, fills the exported label table in the same order.
                    frequencies = New Integer(seriesTable.Rows.Count) {}
                    For _itemCount = 0 To seriesTable.Rows.Count - 1
                        frequencies(_itemCount + 1) = CInt(seriesTable.Rows(_itemCount)(1))
                        labelRow = seriesLabels.NewRow()
                        labelRow(StringTable.GetString(-1927864142)) = UCase(seriesTable.Rows(_itemCount)(0))
                        seriesLabels.Rows.Add(labelRow)
                    Next
                    seriesTableName = StringTable.GetString(-1927808295)
                    DataTools.ExportTableToFile(seriesLabels, seriesTableName)
                    query = StringTable.GetString(-1928088229)
                    profileTable = DataTools.QueryTable(query)
                    nodeCount = profileTable.Rows.Count
                    ' Table columns 0 and 1 are not used as coordinates; columns 2 onward become
                    ' matrix columns 1..columnCount. Example: 6 table columns give columnCount 4,
                    ' with table column 5 stored at matrix column 4. Rows shift the same way, so
                    ' row k goes to matrix row k+1 and labels(k+1).
                    columnCount = profileTable.Columns.Count - 2
                    dataMatrix = New Double(CInt(nodeCount), CInt(columnCount)) {}
                    distances = New Double(CInt(nodeCount), CInt(nodeCount)) {}
                    labels = New String(CInt(nodeCount)) {}
                    For _itemCount = 0 To profileTable.Rows.Count - 1
                        labels(_itemCount + 1) = CStr(profileTable.Rows(_itemCount)(0))
                        labelTotal = labelTotal + 1
                        For profileColumn = 2 To profileTable.Columns.Count - 1
                            dataMatrix(_itemCount + 1, profileColumn - 1) = CDbl(profileTable.Rows(_itemCount)(profileColumn))
                        Next
                    Next
                    ' dataMatrix and distances are both 1-based, with row and column 0 left at
                    ' zero. distances is filled by this call and read by the edge loop below.
                    ReportExporter.ComputeEuclideanDistances(nodeCount, columnCount, dataMatrix, distances)
                    nodeTotal = nodeCount
                    matrixSize = CInt(nodeCount)
                    ' Room is made for every ordered pair, n*n plus one slot. Each pair with
                    ' positive distance becomes an edge, both (i,j) and (j,i), weighted 1/(1+d)
                    ' and rounded to 4 decimals, so closer items get heavier edges. Zero
                    ' distances, including the diagonal, give no edge. Example: d = 3 gives 0.25
                    ' and d = 0.5 gives 0.6667.
                    maxEdges = nodeCount * nodeCount
                    firstIndex = New Integer(CInt(maxEdges)) {}
                    secondIndex = New Integer(CInt(maxEdges)) {}
                    weights = New Double(CInt(maxEdges)) {}
                    For _itemCount = 1 To CInt(nodeCount)
                        For columnIndex = 1 To nodeCount
                            If distances(_itemCount, columnIndex) > 0 Then
                                firstIndex(edgeIndex) = _itemCount
                                secondIndex(edgeIndex) = CInt(columnIndex)
                                weights(edgeIndex) = 1 / (1 + distances(_itemCount, columnIndex))
                                weights(edgeIndex) = Math.Round(weights(edgeIndex), 4)
                                edgeCount = edgeCount + 1
                                edgeIndex = edgeIndex + 1
                            End If
                        Next
                    Next
                Else
                    query = StringTable.GetString(-1928073534)
                    DataTools.ExecuteSql(query)
                    keysTable = New System.Data.DataTable()
                    keysTable.Columns.Add(StringTable.GetString(-1927864142))
                    seriesKey = Trim(Str(DataTools.SeriesNumber))
                    ' SourceMode 5 uses a fixed query and sets referenceCode from
                    ' LanguageCodes(19). Otherwise the series number is spliced in three times,
                    ' and UseLegacyConfig swaps only the second joining fragment.
                    If DataTools.SourceMode = 5 Then
                        referenceCode = Trim(DataTools.LanguageCodes(19))
                        query = StringTable.GetString(-1928086887)
                    Else
                        If Not DataTools.UseLegacyConfig Then
                            query = StringTable.GetString(-1928073575) & Trim(seriesKey) & StringTable.GetString(-1928073646) & Trim(seriesKey) & StringTable.GetString(-1928073266) & Trim(seriesKey) & StringTable.GetString(-1927862561)
                        Else
                            query = StringTable.GetString(-1928073575) & Trim(seriesKey) & StringTable.GetString(-1928073225) & Trim(seriesKey) & StringTable.GetString(-1928073266) & Trim(seriesKey) & StringTable.GetString(-1927862561)
                        End If
                    End If
                    keysSource = DataTools.QueryTable(query)
                    ' frequencies is sized from this key query but filled from frequencyTable
                    ' below at index k+1, so frequencyTable must not return more rows than
                    ' keysSource.
                    frequencies = New Integer(keysSource.Rows.Count) {}
                    For _itemCount = 0 To keysSource.Rows.Count - 1
                        keyRow = keysTable.NewRow()
                        keyRow(StringTable.GetString(-1927864142)) = keysSource.Rows(_itemCount)(0)
                        keysTable.Rows.Add(keyRow)
                    Next
                    keysTableName = StringTable.GetString(-1927808295)
                    ' The key column goes out under the same table name used by SelectionMode 1,
                    ' which was dropped at the start of this branch.
                    DataTools.ExportTableToFile(keysTable, keysTableName)
                    If DataTools.SourceMode = 5 Then
                        query = StringTable.GetString(-1928086943)
                    Else
                        query = StringTable.GetString(-1928073355) & Trim(seriesKey) & StringTable.GetString(-1928074034)
                    End If
                    frequencyTable = DataTools.QueryTable(query)
                    nodeCount = frequencyTable.Rows.Count
                    labels = New String(CInt(nodeCount)) {}
                    ' labels(k+1) takes column 0 and frequencies(k+1) column 2 of frequency row k;
                    ' labelTotal counts the rows read.
                    For _itemCount = 0 To frequencyTable.Rows.Count - 1
                        labels(_itemCount + 1) = CStr(frequencyTable.Rows(_itemCount)(0))
                        frequencies(_itemCount + 1) = CInt(frequencyTable.Rows(_itemCount)(2))
                        labelTotal = labelTotal + 1
                    Next
                    ' The co-occurrence table is built only when it is missing, so one left by an
                    ' earlier step is reused.
                    tableName = StringTable.GetString(-1927936914)
                    If Not DataTools.TableExists(tableName) Then
                        ReportExporter.BuildCooccurrenceTable()
                    End If
                    ' distances is 1-based and (nodeCount+1) square. ComputeNormalizedMatrix fills
                    ' it, and every output type in this branch reads it.
                    distances = New Double(CInt(nodeCount), CInt(nodeCount)) {}
                    ReportExporter.ComputeNormalizedMatrix(distances, normalizedMatrix)
                    matrixSize = CInt(nodeCount)
                    edgeCount = 0
                    If DataTools.OutputType = 2 Then
                        ' For OutputType 2 the lower triangle of distances is copied into
                        ' similarity, shifted up one row: similarity(i-1, j) = distances(i, j) for
                        ' j < i. Because innerColumn stops at _itemCount - 1, the diagonal test
                        ' never matches here.
                        similarity = New Double(matrixSize, matrixSize) {}
                        For _itemCount = 2 To matrixSize
                            For innerColumn = 1 To _itemCount - 1
                                If _itemCount = innerColumn Then
                                    similarity(_itemCount - 1, innerColumn) = 0
                                Else
                                    similarity(_itemCount - 1, innerColumn) = distances(_itemCount, innerColumn)
                                End If
                            Next
                        Next
                        ' Packs 1 - similarity into a condensed list, column by column, starting
                        ' at index 1. Trace for matrixSize 4: pairTotal is 6. Column 1 reads
                        ' distances (2,1), (3,1), (4,1); column 2 reads (3,2), (4,2); column 3
                        ' reads (4,3). listPosition ends at 7 and distanceList(0) stays unused.
                        ' startRow and listPosition are Single and go through CInt when used as
                        ' indexes.
                        pairTotal = CSng(matrixSize * (matrixSize - 1) / 2)
                        startRow = 0
                        listPosition = 1
                        distanceList = New Double(CInt(pairTotal)) {}
                        For outerColumn = 1 To matrixSize - 1
                            startRow += 1
                            For _itemCount = CInt(startRow) To matrixSize - 1
                                distanceList(CInt(listPosition)) = 1 - similarity(_itemCount, outerColumn)
                                listPosition += 1
                                If _itemCount = matrixSize Then
                                    Exit For
                                End If
                            Next
                            If outerColumn = matrixSize Then
                                Exit For
                            End If
                        Next
                        ' Flags(15) = 2 and IsBusy are set only while ClusterDistances runs, and
                        ' both are reset on the error path and the normal one. ErrorCode 77 shows
                        ' a message, clears ErrorCode and jumps to DropWorkTables, so no file is
                        ' written.
                        clusterMethod = 11
                        DataTools.Flags(15) = 2
                        DataTools.IsBusy = True
                        Analysis.ClusterDistances(matrixSize, matrixSize, clusterMethod, distanceList)
                        If DataTools.ErrorCode = 77 Then
                            MsgBox(StringTable.GetString(-1928086613), MsgBoxStyle.OkOnly)
                            DataTools.ErrorCode = 0
                            DataTools.Flags(15) = 0
                            DataTools.IsBusy = False
                            Cursor.Current = Cursors.Default
                            GoTo DropWorkTables
                        End If
                        ' The cluster query returns (row, column, value) triples. Rows whose
                        ' column is 0 or less are skipped, and the rest land at their 1-based
                        ' positions in clusters.
                        clusters = New Integer(CInt(nodeCount), CInt(nodeCount)) {}
                        query = StringTable.GetString(-1928086703)
                        clusterTable = DataTools.QueryTable(query)
                        For _itemCount = 0 To clusterTable.Rows.Count - 1
                            If clusterTable.Rows(_itemCount)(1) > 0 Then
                                clusters(CInt(clusterTable.Rows(_itemCount)(0)), CInt(clusterTable.Rows(_itemCount)(1))) = CInt(clusterTable.Rows(_itemCount)(2))
                            End If
                        Next
                        ' Shifts the matrix to 0-based by moving cell (i,j) to (i-1,j-1). Because
                        ' i and j rise, each source cell is read before the later step that
                        ' overwrites it; row and column matrixSize keep their old values.
                        For _itemCount = 1 To matrixSize
                            For clusterColumn = 1 To matrixSize
                                clusters(_itemCount - 1, clusterColumn - 1) = clusters(_itemCount, clusterColumn)
                            Next
                        Next
                        DataTools.Flags(15) = 0
                        DataTools.IsBusy = False
                        ' names becomes a 0-based copy of labels(1..labelTotal), matching the
                        ' 0-based partition rows and cluster matrix written into the page.
                        names = New String(labelTotal) {}
                        For _itemCount = 0 To labelTotal - 1
                            names(_itemCount) = labels(_itemCount + 1)
                        Next
                        ' The page head inserts the CommonApplicationData path plus a fixed
                        ' subfolder between two fragments. The NetworkGraphScript resource is
                        ' wrapped between two copies of the same separator fragment.
                        dataFolder = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable.GetString(-1927874420)
                        html = StringTable.GetString(-1927874398)
                        html &= StringTable.GetString(-1927874376)
                        html = html & StringTable.GetString(-1927874465) & dataFolder & StringTable.GetString(-1927874443)
                        html &= StringTable.GetString(-1927874553)
                        html &= StringTable.GetString(-1928086749)
                        html &= StringTable.GetString(-1927874203)
                        networkHeader = My.Resources.NetworkGraphScript()
                        html = html & StringTable.GetString(-1927841309) & networkHeader & StringTable.GetString(-1927841309)
                        html &= StringTable.GetString(-1928087351)
                        html &= StringTable.GetString(-1927874249)
                        query = StringTable.GetString(-1928087321)
                        partitionTable = DataTools.QueryTable(query)
                        ' One node is written per partition row, with its upper-cased label and
                        ' the row's column 1 value. All but the last end with one fragment; the
                        ' last, written after the loop with the leftover _itemCount, ends with
                        ' another. partitionTable needs at least one row and no more rows than
                        ' names has entries.
                        For _itemCount = 0 To partitionTable.Rows.Count - 2
                            html = html & StringTable.GetString(-1928087378) & UCase(names(_itemCount)) & StringTable.GetString(-1928087366) & Trim(Str(partitionTable.Rows(_itemCount)(1))) & StringTable.GetString(-1927872939)
                        Next
                        html = html & StringTable.GetString(-1928087378) & UCase(names(_itemCount)) & StringTable.GetString(-1928087366) & Trim(Str(partitionTable.Rows(_itemCount)(1))) & StringTable.GetString(-1927913051)
                        html &= StringTable.GetString(-1927872776)
                        html &= StringTable.GetString(-1927872893)
                        linkCounter = 0
                        ' Links cover only the lower triangle (linkColumn < _itemCount), so each
                        ' unordered pair appears at most once. Each link uses 0-based indexes and
                        ' the shifted cluster value as its weight, and a zero cell gives no link.
                        ' Unlike the node list, every link ends with the same fragment.
                        For _itemCount = 1 To partitionTable.Rows.Count - 1
                            For linkColumn = 0 To _itemCount - 1
                                If clusters(_itemCount, linkColumn) > 0 And _itemCount <> linkColumn Then
                                    html = html & StringTable.GetString(-1927872865) & Trim(Str(_itemCount)) & StringTable.GetString(-1927872844) & Trim(Str(linkColumn)) & StringTable.GetString(-1927872955) & Trim(CStr(clusters(_itemCount, linkColumn))) & StringTable.GetString(-1927872939)
                                End If
                            Next
                        Next
                        html &= StringTable.GetString(-1927872936)
                        ' NetworkGraphFooter closes the page after the separator. The table
                        ' dropped next is also dropped in Case 2 and after the dendrogram page.
                        networkFooter = My.Resources.NetworkGraphFooter()
                        html = html & StringTable.GetString(-1927841309) & networkFooter
                        tableName = StringTable.GetString(-1927809371)
                        DataTools.DropTable(tableName)
                    Else
                        ' For output types other than 2, the node list comes from a query. From
                        ' here on nodeCount is the last row index (Rows.Count - 1), and
                        ' graphLabels holds every row's first column, 0-based.
                        query = StringTable.GetString(-1928074130)
                        nodesTable = DataTools.QueryTable(query)
                        nodeCount = nodesTable.Rows.Count - 1
                        graphLabels = New String(CInt(nodeCount)) {}
                        For _itemCount = 0 To CInt(nodeCount)
                            graphLabels(_itemCount) = CStr(nodesTable.Rows(_itemCount)(0))
                        Next
                        tableName = StringTable.GetString(-1927810602)
                        DataTools.DropTable(tableName)
                        query = StringTable.GetString(-1928075685)
                        DataTools.ExecuteSql(query)
                        ' Every off-diagonal positive cell of distances is written as a (row,
                        ' column, value) triple, in both directions. It goes under the table name
                        ' the SelectionMode 0 preparation also recreates, so the edge queries
                        ' below read it.
                        graphTable = New System.Data.DataTable()
                        graphTable.Columns.Add(StringTable.GetString(-1928076096))
                        graphTable.Columns.Add(StringTable.GetString(-1928076076))
                        graphTable.Columns.Add(StringTable.GetString(-1928076070))
                        For _itemCount = 1 To CInt(nodeCount)
                            For graphColumn = 1 To nodeCount
                                If _itemCount <> graphColumn And distances(_itemCount, graphColumn) > 0 Then
                                    graphRow = graphTable.NewRow()
                                    graphRow(StringTable.GetString(-1928076096)) = _itemCount
                                    graphRow(StringTable.GetString(-1928076076)) = graphColumn
                                    graphRow(StringTable.GetString(-1928076070)) = distances(_itemCount, graphColumn)
                                    graphTable.Rows.Add(graphRow)
                                End If
                            Next
                        Next
                        graphTableName = StringTable.GetString(-1927810602)
                        DataTools.ExportTableToFile(graphTable, graphTableName)
                        ' OutputType 1 picks its threshold the same way as the preparation step,
                        ' but it is read from column 2 and scaled by rowTotal instead of the last
                        ' index. Example: rowTotal 50 with ZoomTrackBar.Value 5 gives 50 percent
                        ' and cutIndex 25. values has rowTotal+1 slots and cutIndex is at most 80
                        ' percent of rowTotal, so the lookup stays inside the array even with no
                        ' rows.
                        If DataTools.OutputType = 1 Then
                            query = StringTable.GetString(-1928074205)
                            weightTable = DataTools.QueryTable(query)
                            rowTotal = weightTable.Rows.Count
                            values = New Double(weightTable.Rows.Count) {}
                            For _itemCount = 0 To weightTable.Rows.Count - 1
                                values(_itemCount) = CDbl(weightTable.Rows(_itemCount)(2))
                            Next
                            zoomLevel = 10 - ZoomTrackBar.Value
                            percentLimit = zoomLevel * 10
                            If zoomLevel > 7 Then
                                percentLimit = 80
                            End If
                            cutIndex = CInt(Int(percentLimit * rowTotal / 100))
                            threshold = CSng(values(cutIndex))
                            query = StringTable.GetString(-1928073731) & Str(threshold) & StringTable.GetString(-1928080660)
                        Else
                            query = StringTable.GetString(-1928087477)
                        End If
                        ' Each edge row gives column 1 as source, column 3 as target and column 4
                        ' as weight, stored 0-based in the arrays. edgeRows records how many rows
                        ' Case 1 writes.
                        edgesTable = DataTools.QueryTable(query)
                        values = New Double(edgesTable.Rows.Count) {}
                        firstIndex = New Integer(edgesTable.Rows.Count) {}
                        secondIndex = New Integer(edgesTable.Rows.Count) {}
                        For _itemCount = 0 To edgesTable.Rows.Count - 1
                            firstIndex(_itemCount) = CInt(edgesTable.Rows(_itemCount)(1))
                            secondIndex(_itemCount) = CInt(edgesTable.Rows(_itemCount)(3))
                            values(_itemCount) = CDbl(edgesTable.Rows(_itemCount)(4))
                        Next
                        edgeRows = edgesTable.Rows.Count
                    End If
                    ' For OutputType above 2, the edge arrays are rebuilt from distances. They
                    ' keep the raw values rounded to 4 decimals rather than 1/(1+d), and both
                    ' directions of each pair; edgeCount continues from the 0 set above.
                    If DataTools.OutputType > 2 Then
                        edgeIndex = 0
                        maxEdges = nodeCount * nodeCount
                        firstIndex = New Integer(CInt(maxEdges)) {}
                        secondIndex = New Integer(CInt(maxEdges)) {}
                        weights = New Double(CInt(maxEdges)) {}
                        For _itemCount = 1 To CInt(nodeCount)
                            For targetColumn = 1 To nodeCount
                                If distances(_itemCount, targetColumn) > 0 Then
                                    firstIndex(edgeIndex) = _itemCount
                                    secondIndex(edgeIndex) = CInt(targetColumn)
                                    weights(edgeIndex) = distances(_itemCount, targetColumn)
                                    weights(edgeIndex) = Math.Round(weights(edgeIndex), 4)
                                    edgeCount = edgeCount + 1
                                    edgeIndex = edgeIndex + 1
                                End If
                            Next
                        Next
                    End If
                End If
            End If

            ' SourceMode 5 tree pages take their data from tables rebuilt by RebuildTreeTables.
            ' The edge query is cut at the midpoint of the two values in the first row of the
            ' range query; for example, 0.2 and 0.8 give 0.5, spliced in with Str.
            If DataTools.OutputType = 1 And DataTools.SourceMode = 5 Then
                rebuild = True
                ReportExporter.RebuildTreeTables(rebuild)
                query = StringTable.GetString(-1928087225)
                nodesTable = DataTools.QueryTable(query)
                labelCount = nodesTable.Rows.Count
                query = StringTable.GetString(-1928085875)
                rangeTable = DataTools.QueryTable(query)
                midpoint = CDbl((rangeTable.Rows(0)(0) + rangeTable.Rows(0)(1)) / 2)
                query = StringTable.GetString(-1928085928) & Str(midpoint) & StringTable.GetString(-1928085684)
                edgesTable = DataTools.QueryTable(query)
                pairCount = edgesTable.Rows.Count
            End If

            Select Case DataTools.OutputType
                Case 1
                    ' The tree page head uses the same folder fragment as the network map, adds
                    ' ReportTitle and wraps the TreeGraphScript resource in separators.
                    treeFolder = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable.GetString(-1927874420)
                    html = StringTable.GetString(-1927874398)
                    html &= StringTable.GetString(-1927874376)
                    html = html & StringTable.GetString(-1927874465) & treeFolder & StringTable.GetString(-1927874443)
                    html &= StringTable.GetString(-1927874553)
                    html &= StringTable.GetString(-1928085748)
                    html = html & StringTable.GetString(-1927874077) & DataTools.ReportTitle & StringTable.GetString(-1927874163)
                    html &= StringTable.GetString(-1927874203)
                    treeHeader = My.Resources.TreeGraphScript()
                    html = html & StringTable.GetString(-1927841309) & treeHeader & StringTable.GetString(-1927841309)
                    html &= StringTable.GetString(-1927874279)
                    html &= StringTable.GetString(-1927874249)
                    ' SelectionMode 0 and 8 read nodesTable and edgesTable with labelCount and
                    ' pairCount. Each node writes columns 0 and 2 upper-cased, with Chr(34) double
                    ' quotes around column 2, and the last node after the loop takes the closing
                    ' fragment.
                    If DataTools.SelectionMode = 0 Or DataTools.SelectionMode = 8 Then
                        For _itemCount = 0 To labelCount - 2
                            html = CStr(html & StringTable.GetString(-1927872829) & StringTable.GetString(-1927808203) & UCase(nodesTable.Rows(_itemCount)(0)) & Chr(34) & StringTable.GetString(-1927872802) & Chr(34) & UCase(nodesTable.Rows(_itemCount)(2)) & Chr(34) & StringTable.GetString(-1927872777) & StringTable.GetString(-1927841309))
                        Next
                        html = CStr(html & StringTable.GetString(-1927872829) & StringTable.GetString(-1927808203) & UCase(nodesTable.Rows(_itemCount)(0)) & Chr(34) & StringTable.GetString(-1927872802) & Chr(34) & UCase(nodesTable.Rows(_itemCount)(2)) & Chr(34) & StringTable.GetString(-1927846071) & StringTable.GetString(-1927841309))
                        html &= StringTable.GetString(-1927872776)
                        html &= StringTable.GetString(-1927872893)
                        ' Edge indexes in the table are 1-based, so 1 is subtracted to match the
                        ' 0-based node list in the page; column 4 is the weight. Example: a row
                        ' with 3 in column 1 and 7 in column 3 links node 2 to node 6. Str adds a
                        ' leading space to each number, and the last edge after the loop takes the
                        ' closing fragment.
                        For _itemCount = 0 To pairCount - 2
                            html = html & StringTable.GetString(-1927872865) & Str(UCase(edgesTable.Rows(_itemCount)(1) - 1)) & StringTable.GetString(-1927872844) & Str(UCase(edgesTable.Rows(_itemCount)(3) - 1)) & StringTable.GetString(-1927872955) & Str(UCase(edgesTable.Rows(_itemCount)(4))) & StringTable.GetString(-1927872939)
                        Next
                        html = html & StringTable.GetString(-1927872865) & Str(UCase(edgesTable.Rows(_itemCount)(1) - 1)) & StringTable.GetString(-1927872844) & Str(UCase(edgesTable.Rows(_itemCount)(3) - 1)) & StringTable.GetString(-1927872955) & Str(UCase(edgesTable.Rows(_itemCount)(4))) & StringTable.GetString(-1927913051)
                        html &= StringTable.GetString(-1927872936)
                    Else
                        ' Other selection modes list labels 1..matrixSize with their frequencies;
                        ' the loop stops at matrixSize - 1, and the line after it writes
                        ' labels(matrixSize) with the closing fragment. Links come from the arrays
                        ' filled from edgesTable, again shifted down by one, with the last of
                        ' edgeRows written after the loop.
                        For _itemCount = 1 To matrixSize - 1
                            html = html & StringTable.GetString(-1928087378) & UCase(labels(_itemCount)) & StringTable.GetString(-1928085725) & Trim(Str(frequencies(_itemCount))) & StringTable.GetString(-1928086330)
                        Next
                        html = html & StringTable.GetString(-1928087378) & UCase(labels(_itemCount)) & StringTable.GetString(-1928085725) & Trim(Str(frequencies(_itemCount))) & StringTable.GetString(-1928086326)
                        html &= StringTable.GetString(-1927872776)
                        html &= StringTable.GetString(-1927872893)
                        For _itemCount = 0 To edgeRows - 2
                            html = html & StringTable.GetString(-1927872865) & Str(UCase(CStr(firstIndex(_itemCount) - 1))) & StringTable.GetString(-1927872844) & Str(UCase(CStr(secondIndex(_itemCount) - 1))) & StringTable.GetString(-1927872955) & Str(UCase(CStr(values(_itemCount)))) & StringTable.GetString(-1927872939)
                        Next
                        html = html & StringTable.GetString(-1927872865) & Str(UCase(CStr(firstIndex(_itemCount) - 1))) & StringTable.GetString(-1927872844) & Str(UCase(CStr(secondIndex(_itemCount) - 1))) & StringTable.GetString(-1927872955) & Str(UCase(CStr(values(_itemCount)))) & StringTable.GetString(-1927913051)
                        html &= StringTable.GetString(-1927872936)
                    End If
                    treeFooter = My.Resources.TreeGraphFooter()
                    html = html & StringTable.GetString(-1927841309) & treeFooter
                Case 2
                    ' Case 2 builds its own map only for SelectionMode 0 and 8. For other modes
                    ' html keeps whatever the OutputType 2 branch above assembled, or Nothing if
                    ' none was built, in which case WriteLine writes just a line end.
                    If DataTools.SelectionMode = 0 Or DataTools.SelectionMode = 8 Then
                        ' The item count comes from a scalar query, and SourceMode 3 first
                        ' recreates a table for it. For SourceMode 5 the same query also supplies
                        ' the labels, whose rows fill names from index 1 with index 0 left empty.
                        If DataTools.SourceMode <> 5 Then
                            If DataTools.SourceMode = 3 Then
                                tableName = StringTable.GetString(-1928086307)
                                DataTools.DropTable(tableName)
                                query = StringTable.GetString(-1928086301)
                                DataTools.ExecuteSql(query)
                                query = StringTable.GetString(-1928086058)
                                DataTools.ExecuteSql(query)
                                query = StringTable.GetString(-1928086129)
                            Else
                                query = StringTable.GetString(-1928081944)
                            End If
                            DataTools.ScalarResult = 0
                            DataTools.GetScalar(query, DataTools.ScalarResult)
                            matrixSize = CInt(DataTools.ScalarResult)
                        Else
                            query = StringTable.GetString(-1928086204)
                            DataTools.ScalarResult = 0
                            DataTools.GetScalar(query, DataTools.ScalarResult)
                            matrixSize = CInt(DataTools.ScalarResult)
                            names = New String(matrixSize) {}
                            mapLabels = DataTools.QueryTable(query)
                            For _itemCount = 0 To mapLabels.Rows.Count - 1
                                names(_itemCount + 1) = CStr(mapLabels.Rows(_itemCount)(0))
                            Next
                        End If
                        ' A map needs at least 20 items. A smaller count shows a message and
                        ' leaves at once, before DropWorkTables.
                        If matrixSize < 20 Then
                            MsgBox(StringTable.GetString(-1928086153), MsgBoxStyle.OkOnly)
                            Exit Sub
                        End If
                        cooccurrence = New Double(matrixSize, matrixSize) {}
                        tempCount = matrixSize
                        ' cooccurrence is allocated here. distanceVector, pairCounts and
                        ' itemFrequencies go in unset, and the code below reads distanceVector and
                        ' pairCounts after this call, so BuildDistanceData is where they get their
                        ' contents.
                        BuildDistanceData(matrixSize, tempCount, cooccurrence, distanceVector, pairCounts, names, itemFrequencies)
                        mapMethod = 11
                        DataTools.Flags(15) = 2
                        DataTools.IsBusy = True
                        ' This uses the same clustering call, busy flags and ErrorCode 77 handling
                        ' as the OutputType 2 branch above. The table dropped afterwards is one
                        ' that DropWorkTables drops again when ProcessLevel is below 3.
                        Analysis.ClusterDistances(matrixSize, matrixSize, mapMethod, distanceVector)
                        If DataTools.ErrorCode = 77 Then
                            MsgBox(StringTable.GetString(-1928086613), MsgBoxStyle.OkOnly)
                            DataTools.ErrorCode = 0
                            DataTools.Flags(15) = 0
                            DataTools.IsBusy = False
                            Cursor.Current = Cursors.Default
                            GoTo DropWorkTables
                        End If
                        DataTools.Flags(15) = 0
                        DataTools.IsBusy = False
                        tableName = StringTable.GetString(-1928076810)
                        DataTools.DropTable(tableName)
                        ' Shifts pairCounts to 0-based the same way as the cluster matrix.
                        ' Ascending order reads each cell before it is overwritten, and row and
                        ' column matrixSize keep their old values.
                        For _itemCount = 1 To matrixSize
                            For pairColumn = 1 To matrixSize
                                pairCounts(_itemCount - 1, pairColumn - 1) = pairCounts(_itemCount, pairColumn)
                            Next
                        Next
                        ' The layout matches the earlier network map, with ReportTitle added to
                        ' the head. Nodes carry the partition row's column 1 value, and links
                        ' carry lower-triangle pair counts with 0-based indexes.
                        mapFolder = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable.GetString(-1927874420)
                        html = StringTable.GetString(-1927874398)
                        html &= StringTable.GetString(-1927874376)
                        html = html & StringTable.GetString(-1927874465) & mapFolder & StringTable.GetString(-1927874443)
                        html &= StringTable.GetString(-1927874553)
                        html &= StringTable.GetString(-1928086749)
                        html = html & StringTable.GetString(-1927874077) & DataTools.ReportTitle & StringTable.GetString(-1927874163)
                        html &= StringTable.GetString(-1927874203)
                        mapHeader = My.Resources.NetworkGraphScript()
                        html = html & StringTable.GetString(-1927841309) & mapHeader & StringTable.GetString(-1927841309)
                        html &= StringTable.GetString(-1928087351)
                        html &= StringTable.GetString(-1927874249)
                        query = StringTable.GetString(-1928087321)
                        mapPartition = DataTools.QueryTable(query)
                        For _itemCount = 0 To mapPartition.Rows.Count - 2
                            html = html & StringTable.GetString(-1928087378) & UCase(names(_itemCount)) & StringTable.GetString(-1928087366) & Trim(Str(mapPartition.Rows(_itemCount)(1))) & StringTable.GetString(-1927872939)
                        Next
                        html = html & StringTable.GetString(-1928087378) & UCase(names(_itemCount)) & StringTable.GetString(-1928087366) & Trim(Str(mapPartition.Rows(_itemCount)(1))) & StringTable.GetString(-1927913051)
                        html &= StringTable.GetString(-1927872776)
                        html &= StringTable.GetString(-1927872893)
                        mapLinks = 0
                        For _itemCount = 1 To mapPartition.Rows.Count - 1
                            For pairColumn = 0 To _itemCount - 1
                                If pairCounts(_itemCount, pairColumn) > 0 And _itemCount <> pairColumn Then
                                    html = html & StringTable.GetString(-1927872865) & Trim(Str(_itemCount)) & StringTable.GetString(-1927872844) & Trim(Str(pairColumn)) & StringTable.GetString(-1927872955) & Trim(CStr(pairCounts(_itemCount, pairColumn))) & StringTable.GetString(-1927872939)
                                End If
                            Next
                        Next
                        html &= StringTable.GetString(-1927872936)
                        mapFooter = My.Resources.NetworkGraphFooter()
                        html = html & StringTable.GetString(-1927841309) & mapFooter
                        tableName = StringTable.GetString(-1927809371)
                        DataTools.DropTable(tableName)
                    End If
                ' Case Else handles OutputType 3, 4, 5 and any other value. The edges become
                ' proximity records, are clustered by multidendrograms, and reach the page through
                ' CellGrid and DataTools.ExportBuffer. For SelectionMode 0 the edges are built
                ' here; for other modes the arrays, edgeCount, labels and frequencies come from
                ' the SelectionMode > 0 branch above.
                Case Else
                    If DataTools.SelectionMode = 0 Then
                        If DataTools.SourceMode = 3 Then
                            ' SourceMode 3 first exports the upper-cased item list under the same
                            ' label table name used by the positive selection modes.
                            query = StringTable.GetString(-1928086243)
                            itemsList = DataTools.QueryTable(query)
                            tableName = StringTable.GetString(-1927808295)
                            DataTools.DropTable(tableName)
                            query = StringTable.GetString(-1928073534)
                            DataTools.ExecuteSql(query)
                            itemsTable = New System.Data.DataTable()
                            itemsTable.Columns.Add(StringTable.GetString(-1927864142))
                            For _itemCount = 0 To itemsList.Rows.Count - 1
                                itemRow = itemsTable.NewRow()
                                itemRow(StringTable.GetString(-1927864142)) = UCase(itemsList.Rows(_itemCount)(0))
                                itemsTable.Rows.Add(itemRow)
                            Next
                            itemsTableName = StringTable.GetString(-1927808295)
                            DataTools.ExportTableToFile(itemsTable, itemsTableName)
                            query = StringTable.GetString(-1928092938)
                            termsTable = DataTools.QueryTable(query)
                            ' The arrays hold matrixSize squared plus one slots, so the links
                            ' query may return at most that many rows. Column 1 and column 3 are
                            ' the two ends and column 4 is the weight, rounded to 4 decimals;
                            ' edgeCount counts the rows.
                            matrixSize = termsTable.Rows.Count
                            edgeCount = matrixSize * matrixSize
                            firstIndex = New Integer(edgeCount) {}
                            secondIndex = New Integer(edgeCount) {}
                            weights = New Double(edgeCount) {}
                            tableName = StringTable.GetString(-1927825037)
                            DataTools.DropTable(tableName)
                            query = StringTable.GetString(-1928093012)
                            linksTable = DataTools.QueryTable(query)
                            edgeIndex = 0
                            linkTotal = 0
                            edgeCount = 0
                            For _itemCount = 0 To linksTable.Rows.Count - 1
                                firstIndex(_itemCount) = CInt(linksTable.Rows(_itemCount)(1))
                                secondIndex(_itemCount) = CInt(linksTable.Rows(_itemCount)(3))
                                weights(_itemCount) = CDbl(linksTable.Rows(_itemCount)(4))
                                weights(_itemCount) = Math.Round(weights(_itemCount), 4)
                                edgeCount = edgeCount + 1
                            Next
                        Else
                            query = StringTable.GetString(-1928081944)
                            DataTools.ScalarResult = 0
                            DataTools.GetScalar(query, DataTools.ScalarResult)
                            matrixSize = CInt(DataTools.ScalarResult)
                            cosineMatrix = New Double(matrixSize, matrixSize) {}
                            positiveCount = 0
                            If DataTools.SourceMode <> 4 Then
                                BuildDistanceData(matrixSize, tempCount, cosineMatrix, cosineVector, cosineCounts, names, cosineFrequencies)
                                similarityMatrix = New Double(matrixSize, matrixSize) {}
                                For rowIndex = 1 To matrixSize
                                    For colIndex = 1 To matrixSize
                                        If rowIndex = colIndex Then
                                            similarityMatrix(rowIndex, colIndex) = 0
                                        Else
                                            ' Similarity is count(i,j) / (sqrt(f_i) * sqrt(f_j)),
                                            ' with the diagonal set to 0. Example: a count of 6
                                            ' with frequencies 9 and 16 gives 6 / (3 * 4) = 0.5.
                                            ' Division on Double does not throw, and 0 over 0
                                            ' gives NaN, which fails the positive test below.
                                            similarityMatrix(rowIndex, colIndex) = cosineCounts(rowIndex, colIndex) / (Math.Sqrt(cosineFrequencies(rowIndex)) * Math.Sqrt(cosineFrequencies(colIndex)))
                                        End If
                                    Next
                                Next
                                ' positiveCount scans the same 0..matrixSize range as the edge
                                ' loop below, and row and column 0 stay 0. So it equals the number
                                ' of edges written and sizes the arrays with one spare slot.
                                For rowIndex = 0 To matrixSize
                                    For cellIndex = 0 To matrixSize
                                        If similarityMatrix(rowIndex, cellIndex) > 0 Then
                                            positiveCount = positiveCount + 1
                                        End If
                                    Next
                                Next
                            Else
                                ' SourceMode 4 reads (row, column, value) rows, and AndAlso stops
                                ' DBNull cells from reaching the comparison. positiveCount counts
                                ' accepted rows, so a repeated (row, column) pair counts twice but
                                ' fills one cell. The arrays then just keep unused slots, because
                                ' edgeCount below is counted from the matrix.
                                similarityMatrix = New Double(matrixSize, matrixSize) {}
                                query = StringTable.GetString(-1928092798)
                                proximityTable = DataTools.QueryTable(query)
                                For _itemCount = 0 To proximityTable.Rows.Count - 1
                                    If Not IsDBNull(proximityTable.Rows(_itemCount)(2)) AndAlso proximityTable.Rows(_itemCount)(2) > 0 Then
                                        similarityMatrix(CInt(proximityTable.Rows(_itemCount)(0)), CInt(proximityTable.Rows(_itemCount)(1))) = CDbl(proximityTable.Rows(_itemCount)(2))
                                        positiveCount = positiveCount + 1
                                    End If
                                Next
                            End If
                            firstIndex = New Integer(positiveCount) {}
                            secondIndex = New Integer(positiveCount) {}
                            weights = New Double(positiveCount) {}
                            ' Every positive cell becomes an edge, taken in row-major order and in
                            ' both directions, with its similarity as the weight.
                            For _itemCount = 0 To matrixSize
                                For targetIndex = 0 To matrixSize
                                    If similarityMatrix(_itemCount, targetIndex) > 0 Then
                                        firstIndex(edgeCount) = _itemCount
                                        secondIndex(edgeCount) = targetIndex
                                        weights(edgeCount) = similarityMatrix(_itemCount, targetIndex)
                                        edgeCount = edgeCount + 1
                                    End If
                                Next
                            Next
                        End If
                        ' labels and frequencies are 1-based, with index 0 left empty. The item
                        ' query depends on SourceMode, and 3 overrides the choice made just
                        ' before. Row k gives labels(k+1), upper-cased, and frequencies(k+1) from
                        ' column 1.
                        labels = New String(matrixSize) {}
                        frequencies = New Integer(matrixSize) {}
                        If DataTools.SourceMode = 4 Then
                            query = StringTable.GetString(-1928093492)
                        Else
                            query = StringTable.GetString(-1928093585)
                        End If
                        If DataTools.SourceMode = 3 Then
                            query = StringTable.GetString(-1928093311)
                        End If
                        itemsSource = DataTools.QueryTable(query)
                        For _itemCount = 0 To itemsSource.Rows.Count - 1
                            If DataTools.OutputType = 4 Then
                                labels(_itemCount + 1) = CStr(UCase(itemsSource.Rows(_itemCount)(0)))
                            Else
                                labels(_itemCount + 1) = CStr(UCase(itemsSource.Rows(_itemCount)(0)))
                            End If
                            frequencies(_itemCount + 1) = CInt(itemsSource.Rows(_itemCount)(1))
                        Next
                    End If
                    ' All selection modes share this path. labelTotal is reset to matrixSize and
                    ' adainit starts the multidendrograms runtime before any record is created.
                    labelTotal = matrixSize
                    ada_multidendrograms_pkg.adainit()
                    maxIndex = 0
                    ' proximities holds exactly edgeCount records; its upper bound is edgeCount -
                    ' 1, so 0 edges gives an empty array. maxIndex ends as the largest index found
                    ' at either end of any edge and is passed to hierarchical_clustering.
                    proximities = New multidendrograms.proximity_record(edgeCount - 1) {}
                    _itemCount = 0
                    While _itemCount < edgeCount
                        proximities(_itemCount) = New multidendrograms.proximity_record()
                        proximities(_itemCount).index1 = firstIndex(_itemCount)
                        proximities(_itemCount).index2 = secondIndex(_itemCount)
                        proximities(_itemCount).value = weights(_itemCount)
                        If proximities(_itemCount).index1 > maxIndex Then
                            maxIndex = proximities(_itemCount).index1
                        End If
                        If proximities(_itemCount).index2 > maxIndex Then
                            maxIndex = proximities(_itemCount).index2
                        End If
                        ' Interlocked.Increment adds 1 to _itemCount, and the Math.Max result is
                        ' not used, so the line acts as _itemCount += 1.
                        System.Math.Max(System.Threading.Interlocked.Increment(_itemCount), _itemCount - 1)
                    End While
                    ' The leaf arrays copy indexes 0..labelTotal, so index 0 is included and both
                    ' source arrays need labelTotal+1 entries.
                    leafCount = labelTotal
                    dendrogramLabels = New String(labelTotal) {}
                    leafFrequencies = New Integer(labelTotal) {}
                    _itemCount = 0
                    While _itemCount < labelTotal + 1
                        leafFrequencies(_itemCount) = frequencies(_itemCount)
                        dendrogramLabels(_itemCount) = labels(_itemCount)
                        System.Math.Max(System.Threading.Interlocked.Increment(_itemCount), _itemCount - 1)
                    End While
                    similarityType = 2
                    linkageType = 2
                    precision = 8
                    ratio = 0
                    Try
                        ' hierarchical_clustering is called with fixed arguments and returns
                        ' dendrogram node records. Each record's node_id and parent_id go into a
                        ' CellGrid built from the leaf count, labels and frequencies. ExportBuffer
                        ' is emptied just before grid.Save, and the page later appends it. The
                        ' file under WorkFolder is deleted both before and after Save.
                        dendrogram = multidendrograms_pkg.hierarchical_clustering(proximities, proximities.Length, maxIndex, similarityType, linkageType, precision, ratio)
                        grid = New CellGrid(leafCount, dendrogramLabels, leafFrequencies)
                        _itemCount = 0
                        While _itemCount < dendrogram.Length
                            grid.SetValue(dendrogram(_itemCount).node_id, dendrogram(_itemCount).parent_id)
                            System.Math.Max(System.Threading.Interlocked.Increment(_itemCount), _itemCount - 1)
                        End While
                        DataTools.ExportBuffer = String.Empty
                        gridFile = DataTools.WorkFolder & StringTable.GetString(-1927831969)
                        DataTools.DeleteFile(gridFile)
                        grid.Save(gridFile)
                        DataTools.DeleteFile(gridFile)
                    Catch clusteringError As hierarchical_clustering_error
                        Console.WriteLine(StringTable.GetString(-1927973614) & clusteringError.ToString())
                        MsgBox(clusteringError.Message, MsgBoxStyle.Critical)
                        ada_multidendrograms_pkg.adafinal()
                        ada_multidendrograms_pkg.adainit()
                        Cursor.Current = Cursors.Default
                        GoTo DropWorkTables
                    End Try
                    ' On success the same adafinal and adainit pair runs, leaving the runtime
                    ' initialized for the next call.
                    ada_multidendrograms_pkg.adafinal()
                    ada_multidendrograms_pkg.adainit()
                    ' Each of OutputType 3, 4 and 5 adds its own head fragments plus ReportTitle,
                    ' and type 4 adds more fragments than the other two.
                    dendrogramFolder = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable.GetString(-1927874420)
                    html = StringTable.GetString(-1927874398)
                    html &= StringTable.GetString(-1927874376)
                    html = html & StringTable.GetString(-1927874465) & dendrogramFolder & StringTable.GetString(-1927874443)
                    html &= StringTable.GetString(-1927874553)
                    If DataTools.OutputType = 3 Then
                        html &= StringTable.GetString(-1928093408)
                        html = html & StringTable.GetString(-1927874077) & DataTools.ReportTitle & StringTable.GetString(-1927874163)
                        html &= StringTable.GetString(-1928091964)
                        html &= StringTable.GetString(-1928091938)
                    End If
                    If DataTools.OutputType = 4 Then
                        html &= StringTable.GetString(-1928092034)
                        html = html & StringTable.GetString(-1927874077) & DataTools.ReportTitle & StringTable.GetString(-1927874163)
                        html &= StringTable.GetString(-1928092144)
                        html &= StringTable.GetString(-1928091673)
                        html &= StringTable.GetString(-1928091765)
                        html &= StringTable.GetString(-1928091826)
                        html &= StringTable.GetString(-1928091779)
                    End If
                    If DataTools.OutputType = 5 Then
                        html &= StringTable.GetString(-1928091867)
                        html = html & StringTable.GetString(-1927874077) & DataTools.ReportTitle & StringTable.GetString(-1927874163)
                        html &= StringTable.GetString(-1928091964)
                        html &= StringTable.GetString(-1928091938)
                        html &= StringTable.GetString(-1928092475)
                    End If
                    html &= StringTable.GetString(-1928092546)
                    ' The header and footer scripts are chosen per type. For any other OutputType
                    ' they stay Nothing, which joins as an empty string.
                    If DataTools.OutputType = 3 Then
                        headerScript = My.Resources.DendrogramScript()
                    End If
                    If DataTools.OutputType = 4 Then
                        headerScript = My.Resources.RadialTreeScript()
                    End If
                    If DataTools.OutputType = 5 Then
                        headerScript = My.Resources.ClusterTreeScript()
                    End If
                    html = html & StringTable.GetString(-1927841309) & headerScript & StringTable.GetString(-1927841309)
                    ' The text collected in ExportBuffer sits between the header and footer
                    ' scripts, and the buffer is emptied right after it is copied.
                    html &= DataTools.ExportBuffer
                    DataTools.ExportBuffer = String.Empty
                    If DataTools.OutputType = 3 Then
                        footerScript = My.Resources.DendrogramFooter()
                    End If
                    If DataTools.OutputType = 4 Then
                        footerScript = My.Resources.RadialTreeFooter()
                    End If
                    If DataTools.OutputType = 5 Then
                        footerScript = My.Resources.ClusterTreeFooter()
                    End If
                    html = html & StringTable.GetString(-1927841309) & footerScript
                    tableName = StringTable.GetString(-1927809371)
                    DataTools.DropTable(tableName)
            End Select

            ' Any existing file is deleted first, so the writer opened in append mode starts from
            ' an empty file. The page is written with a trailing line end and the writer is closed
            ' before Process.Start is handed the file name. Any exception shows its message, and
            ' execution still reaches DropWorkTables.
            Try
                outputFile = saveFile.FileName
                DataTools.DeleteFile(outputFile)
                Using writer As New System.IO.StreamWriter(saveFile.FileName, True)
                    writer.WriteLine(html)
                    writer.Close()
                    Cursor.Current = Cursors.Default
                    Process.Start(saveFile.FileName)
                End Using
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
' Reached both by falling through after the write and by the GoTo from the clustering error paths.
' Drops the tables recreated at the start and by the threshold step, plus two more when
' ProcessLevel is below 3.
DropWorkTables:
            tableName = StringTable.GetString(-1927824300)
            DataTools.DropTable(tableName)
            tableName = StringTable.GetString(-1927825037)
            DataTools.DropTable(tableName)
            tableName = StringTable.GetString(-1927825151)
            DataTools.DropTable(tableName)
            If DataTools.ProcessLevel < 3 Then
                tableName = StringTable.GetString(-1927810602)
                DataTools.DropTable(tableName)
                tableName = StringTable.GetString(-1928076810)
                DataTools.DropTable(tableName)
            End If
        End If
    End Sub
End Class
