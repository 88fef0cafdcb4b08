' Exports a network of nodes and edges as one HTML page. Commands run through DataTools prepare
' working tables, the node and edge rows are read back, and their values are spliced between fixed
' text fragments from StringTable and two resources. The Boolean e picks the path: when True,
' existing tables are reused, and networks of more than 500 rows are first merged into groups.
' When False, the table is rebuilt from its numbered field columns, and each field's values are
' saved through SaveTable before those columns are dropped. DataTools.CurrentCommand and
' DataTools.ScalarResult are shared state, set before each call and passed to it. The finished
' page is written to a file the user picks, then opened.
Imports Microsoft.VisualBasic.CompilerServices

Partial Module ReportExporter

    ''' <summary>
    ''' Every step runs in a fixed order against shared DataTools state, because each command works
    ''' on tables that earlier commands created or dropped. The edge and node reads near the end
    ''' depend on whichever branch ran above.
    ''' </summary>
    Public Sub ExportReport(ByRef e As Boolean)
        Dim edgeCount, i As Integer
        Dim footerText, logoData As String
        Dim savedSetting, nodeCount As Integer
        Dim dataFolder, lastColumn As String
        Dim columnCount As Short
        Dim defaultFileName As String
        Dim lastColumnIndex As Integer = 0
        Dim html As String
        Dim saveDialog As SaveFileDialog
        Dim nodesTable, edgesTable, columnsTable As DataTable
        Dim rowCount As Integer = 0
        ' The current DataTools.dpi is kept in savedSetting before being zeroed, because the
        ' rebuild branch inserts that saved value into the command it builds.
        savedSetting = DataTools.dpi
        DataTools.dpi = 0
        Dim reduced As Boolean = False
        Dim firstTable, valueTable As DataTable
        Dim fieldList, lastField, valueFileName As String
        Dim startIndex As Short
        Dim expandedTable, sourceTable As DataTable
        Dim fieldName As String
        Dim valuesTable As DataTable
        Dim j As Integer
        Dim newRow As DataRow
        Dim dropField, keyField As String
        Dim groupTable As DataTable
        Dim groupCount As Integer
        Dim groupFileName As String
        Dim groupIndex As Integer
        Dim membersTable As DataTable
        Dim k As Integer
        Dim groupRow As DataRow
        Dim fileName As String

        ' With e set, the working table is recreated by one fixed command rather than assembled
        ' from field columns, and only its column layout and row count are read back.
        If e Then
            DataTools.DropTable(StringTable.bst(-1927306749))
            DataTools.CurrentCommand = StringTable.bst(-1927306728)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.bst(-1927306280)
            firstTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            ' The last three columns are not numbered fields, so with 7 columns the highest field
            ' index is 4.
            lastColumnIndex = firstTable.Columns.Count - 3
            DataTools.CurrentCommand = StringTable.bst(-1927865562)
            ' ScalarResult is zeroed before the call so it starts from zero, and zeroed after
            ' copying so the next reader does not see this count.
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            rowCount = CInt(DataTools.ScalarResult)
            DataTools.ScalarResult = 0
        Else
            DataTools.CurrentCommand = StringTable.bst(-1927306280)
            sourceTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            lastColumnIndex = sourceTable.Columns.Count - 3

            ' Build the list of fields
            fieldList = String.Empty
            ' The list covers indices lastColumnIndex-1 down to 0, each followed by a separator,
            ' and the highest index is kept apart in lastField. With lastColumnIndex 3 the list
            ' holds fields 2, 1 and 0, and lastField names field 3.
            startIndex = CShort(lastColumnIndex - 1)
            For i = startIndex To 0 Step -1
                fieldList = fieldList & StringTable.bst(-1927834497) & Trim(Str(i)) & StringTable.bst(-1927843413)
            Next
            lastField = StringTable.bst(-1927834497) & Trim(Str(lastColumnIndex))

            DataTools.DropTable(StringTable.bst(-1927306749))
            ' The command joins the field list, the last field and the saved dpi value between
            ' fixed fragments, so the order of these pieces must match the fragments around them.
            DataTools.CurrentCommand = StringTable.bst(-1928314439) & fieldList & StringTable.bst(-1927306356) & lastField & StringTable.bst(-1927871041) & savedSetting & StringTable.bst(-1927306423)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            DataTools.CurrentCommand = StringTable.bst(-1927306400)
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            rowCount = CInt(DataTools.ScalarResult)
            DataTools.ScalarResult = 0

            DataTools.CurrentCommand = StringTable.bst(-1927306486)
            expandedTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            ' lastColumnIndex is recomputed from a fresh read, because the commands above changed
            ' the table it is taken from.
            lastColumnIndex = expandedTable.Columns.Count - 3

            DataTools.DropTable(StringTable.bst(-1927307068))
            DataTools.CurrentCommand = StringTable.bst(-1927307052)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            ' Collect the values of each field
            valueTable = New DataTable()
            valueTable.Columns.Add(StringTable.bst(-1927935771))
            valueTable.Columns.Add(StringTable.bst(-1927307102))
            valueTable.Columns.Add(StringTable.bst(-1927307087))
            For i = lastColumnIndex To 0 Step -1
                fieldName = StringTable.bst(-1927834497) & Trim(Str(i))
                ' The field name is inserted three times into the same command, and that command
                ' runs once per field, from the highest index down to 0.
                DataTools.CurrentCommand = StringTable.bst(-1928314439) & fieldName & StringTable.bst(-1927307200) & fieldName & StringTable.bst(-1927307153) & fieldName & StringTable.bst(-1927846139)
                valuesTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                For j = 0 To valuesTable.Rows.Count - 1
                    newRow = valueTable.NewRow()
                    newRow(StringTable.bst(-1927935771)) = fieldName
                    newRow(StringTable.bst(-1927307102)) = valuesTable.Rows(j)(0)
                    ' j restarts at 0 for every field, so positions are only unique together with
                    ' the field name.
                    newRow(StringTable.bst(-1927307087)) = j
                    valueTable.Rows.Add(newRow)
                Next
            Next
            valueFileName = StringTable.bst(-1927307068)
            DataTools.SaveTable(valueTable, valueFileName)

            ' The field columns are dropped only after valueTable has been saved by SaveTable. Reversing
            ' these two steps would lose the per-field values.
            For i = lastColumnIndex To 0 Step -1
                ' Each field column is named from the same prefix plus its index, so this loop
                ' reaches the same columns the collection loop read.
                dropField = StringTable.bst(-1927834497) & Trim(Str(i))
                DataTools.CurrentCommand = StringTable.bst(-1927307144) & dropField & StringTable.bst(-1927307239) & dropField & ""
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
            Next
        End If

        ' Merge the nodes into groups when the network is too large
        If e And rowCount > 500 Then
            keyField = StringTable.bst(-1927834497) & Trim(Str(lastColumnIndex))
            DataTools.CurrentCommand = StringTable.bst(-1928314439) & keyField & StringTable.bst(-1927306920) & keyField & StringTable.bst(-1927892378) & Trim(Str(lastColumnIndex)) & ""
            groupCount = 0
            ' groupCount is filled by this scalar query built from the highest field column.
            DataTools.ExecuteScalar(DataTools.CurrentCommand, groupCount)

            DataTools.DropTable(StringTable.bst(-1927307003))
            DataTools.CurrentCommand = StringTable.bst(-1927306991)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            groupTable = New DataTable()
            groupTable.Columns.Add(StringTable.bst(-1927305527))
            ' The loop runs from 0 to groupCount inclusive, so a groupCount of 3 issues four
            ' member queries, for groups 0 through 3.
            For i = 0 To groupCount
                groupIndex = i
                ' Each query selects the members of one group index, and every member's first
                ' column becomes one row of groupTable.
                DataTools.CurrentCommand = StringTable.bst(-1927304207) & Trim(Str(lastColumnIndex)) & StringTable.bst(-1927305586) & Trim(Str(lastColumnIndex)) & StringTable.bst(-1927305694) & Trim(Str(lastColumnIndex)) & StringTable.bst(-1927871041) & groupIndex & StringTable.bst(-1927305256) & Trim(Str(lastColumnIndex)) & StringTable.bst(-1927305343)
                membersTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                For k = 0 To membersTable.Rows.Count - 1
                    groupRow = groupTable.NewRow()
                    groupRow(StringTable.bst(-1927305527)) = membersTable.Rows(k)(0)
                    groupTable.Rows.Add(groupRow)
                Next
            Next
            groupFileName = StringTable.bst(-1927307003)
            ' The group list is saved before the following commands run, and is dropped again once
            ' the table rebuild below has finished.
            DataTools.SaveTable(groupTable, groupFileName)

            DataTools.DropTable(StringTable.bst(-1927808317))
            DataTools.CurrentCommand = StringTable.bst(-1927305308)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.bst(-1927305430) & Trim(Str(lastColumnIndex)) & StringTable.bst(-1927306000)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.bst(-1927306145) & Trim(Str(lastColumnIndex - 1)) & StringTable.bst(-1927306000)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            ' These drop-and-recreate pairs rebuild the working table in stages, so the order of
            ' the pairs matters.
            DataTools.DropTable(StringTable.bst(-1927306749))
            DataTools.CurrentCommand = StringTable.bst(-1927306203)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.DropTable(StringTable.bst(-1927808317))
            DataTools.CurrentCommand = StringTable.bst(-1927305746)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.DropTable(StringTable.bst(-1927306749))
            DataTools.CurrentCommand = StringTable.bst(-1927306203)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.DropTable(StringTable.bst(-1927808317))
            DataTools.DropTable(StringTable.bst(-1927307003))

            DataTools.CurrentCommand = StringTable.bst(-1927306400)
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            ' After grouping, rowCount is the new scalar count plus one, and lastColumnIndex is
            ' set to 1 for the grouped layout.
            rowCount = CInt(DataTools.ScalarResult + 1)
            DataTools.ScalarResult = 0
            lastColumnIndex = 1
            ' reduced marks that grouping happened, and it changes which column is used as the
            ' node column below.
            reduced = True
        End If

        DataTools.CurrentCommand = StringTable.bst(-1927305948)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        nodesTable = New DataTable()
        edgesTable = New DataTable()

        DataTools.CurrentCommand = StringTable.bst(-1927306486)
        columnsTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        columnCount = CShort(columnsTable.Columns.Count)

        lastColumn = String.Empty
        ' The node column sits one position further left after grouping. With 9 columns, a grouped
        ' table uses index 4 and any other table uses index 5.
        If e And reduced Then
            lastColumn = StringTable.bst(-1927834497) & Trim(Str(columnCount - 5))
        Else
            lastColumn = StringTable.bst(-1927834497) & Trim(Str(columnCount - 4))
        End If

        ' Nodes
        DataTools.CurrentCommand = StringTable.bst(-1927304267) & lastColumn & StringTable.bst(-1927304374)
        nodesTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        ' nodeCount is both inserted into a later command and used to bound the node loop.
        nodeCount = nodesTable.Rows.Count

        ' These commands build the tables the edge query reads, so they must run before edgesTable
        ' is filled.
        DataTools.DropTable(StringTable.bst(-1927304442))
        DataTools.CurrentCommand = StringTable.bst(-1927304438)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.DropTable(StringTable.bst(-1927305188))
        DataTools.CurrentCommand = StringTable.bst(-1927305184)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927304877)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927303463)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927303589)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.bst(-1927303642) & nodeCount & StringTable.bst(-1927847559)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        ' Edges
        DataTools.CurrentCommand = StringTable.bst(-1927303217)
        edgesTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        edgeCount = edgesTable.Rows.Count

        ' Build the page
        dataFolder = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable.bst(-1927874420)
        html = StringTable.bst(-1927874398)
        html &= StringTable.bst(-1927874376)
        html = html & StringTable.bst(-1927874465) & dataFolder & StringTable.bst(-1927874443)
        html &= StringTable.bst(-1927874553)
        html &= StringTable.bst(-1928085748)
        html = html & StringTable.bst(-1927874077) & DataTools.dsy & StringTable.bst(-1927874163)
        html &= StringTable.bst(-1927874145)
        html &= StringTable.bst(-1927874203)
        logoData = My.Resources.ebv()
        ' The logo resource is placed between two copies of the same fragment.
        html = html & StringTable.bst(-1927841309) & logoData & StringTable.bst(-1927841309)
        html &= StringTable.bst(-1927874279)
        html &= StringTable.bst(-1927874249)

        ' Every node except the last is written with one closing fragment, and the last node
        ' follows with a different one. With e set, columns 0, 2 and 3 are written; otherwise only
        ' columns 0 and 3. Each value first passes through a late-bound member of the Strings
        ' module, whose name comes from the string table.
        For i = 0 To nodeCount - 2
            If e Then
                html = html & StringTable.bst(-1927872829) & StringTable.bst(-1927808203) & _
                    NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {nodesTable.Rows(i)(0)}, Nothing, Nothing, Nothing) & _
                    Chr(34) & StringTable.bst(-1927303185) & Chr(34) & _
                    NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {nodesTable.Rows(i)(2)}, Nothing, Nothing, Nothing) & _
                    Chr(34) & StringTable.bst(-1927303169) & Chr(34) & _
                    NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {nodesTable.Rows(i)(3)}, Nothing, Nothing, Nothing) & _
                    Chr(34) & StringTable.bst(-1927872777) & StringTable.bst(-1927841309)
            Else
                html = html & StringTable.bst(-1927872829) & StringTable.bst(-1927808203) & _
                    NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {nodesTable.Rows(i)(0)}, Nothing, Nothing, Nothing) & _
                    Chr(34) & StringTable.bst(-1927872802) & Chr(34) & _
                    NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {nodesTable.Rows(i)(3)}, Nothing, Nothing, Nothing) & _
                    Chr(34) & StringTable.bst(-1927872777) & StringTable.bst(-1927841309)
            End If
        Next

        ' Last node
        If e Then
            ' On leaving the loop, i equals nodeCount - 1. For nodeCount 4 the loop writes rows 0
            ' to 2, and this statement writes row 3.
            html = html & StringTable.bst(-1927872829) & StringTable.bst(-1927808203) & _
                NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {nodesTable.Rows(i)(0)}, Nothing, Nothing, Nothing) & _
                Chr(34) & StringTable.bst(-1927303185) & Chr(34) & _
                NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {nodesTable.Rows(i)(2)}, Nothing, Nothing, Nothing) & _
                Chr(34) & StringTable.bst(-1927303169) & Chr(34) & _
                NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {nodesTable.Rows(i)(3)}, Nothing, Nothing, Nothing) & _
                Chr(34) & StringTable.bst(-1927846071) & StringTable.bst(-1927841309)
        Else
            html = html & StringTable.bst(-1927872829) & StringTable.bst(-1927808203) & _
                NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {nodesTable.Rows(i)(0)}, Nothing, Nothing, Nothing) & _
                Chr(34) & StringTable.bst(-1927872802) & Chr(34) & _
                NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {nodesTable.Rows(i)(3)}, Nothing, Nothing, Nothing) & _
                Chr(34) & StringTable.bst(-1927846071) & StringTable.bst(-1927841309)
        End If

        html &= StringTable.bst(-1927872776)
        html &= StringTable.bst(-1927872893)

        ' Edges follow the node pattern: all but the last use one ending fragment. Columns 1 and 3
        ' are each reduced by one and column 4 is written as it is. Str adds a leading space to
        ' non-negative numbers.
        For i = 0 To edgeCount - 2
            html = html & StringTable.bst(-1927872865) & _
                Str(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {edgesTable.Rows(i)(1) - 1}, Nothing, Nothing, Nothing)) & _
                StringTable.bst(-1927872844) & _
                Str(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {edgesTable.Rows(i)(3) - 1}, Nothing, Nothing, Nothing)) & _
                StringTable.bst(-1927872955) & _
                Str(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {edgesTable.Rows(i)(4)}, Nothing, Nothing, Nothing)) & _
                StringTable.bst(-1927872939)
        Next

        ' Last edge
        If edgeCount > 0 Then
            html = html & StringTable.bst(-1927872865) & _
                Str(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {edgesTable.Rows(i)(1) - 1}, Nothing, Nothing, Nothing)) & _
                StringTable.bst(-1927872844) & _
                Str(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {edgesTable.Rows(i)(3) - 1}, Nothing, Nothing, Nothing)) & _
                StringTable.bst(-1927872955) & _
                Str(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.bst(-1927843999), New Object() {edgesTable.Rows(i)(4)}, Nothing, Nothing, Nothing)) & _
                StringTable.bst(-1927913051)
        End If

        html &= StringTable.bst(-1927872936)
        ' The footer resource closes the page after the edge list.
        footerText = My.Resources.fbu()
        html = html & StringTable.bst(-1927841309) & footerText

        ' Save the file
        saveDialog = New SaveFileDialog()
        defaultFileName = StringTable.bst(-1927303282)
        saveDialog.FileName = defaultFileName
        saveDialog.Filter = StringTable.bst(-1927873016)
        saveDialog.Title = StringTable.bst(-1927872988)
        saveDialog.InitialDirectory = DataTools.InitialDirectory

        ' A cancelled dialog or an empty file name only resets the cursor, and the three working
        ' tables dropped below are left in place.
        If Not saveDialog.ShowDialog() = DialogResult.OK Or saveDialog.FileName = String.Empty Then
            Cursor.Current = Cursors.Default
        Else
            Try
                fileName = saveDialog.FileName
                ' The existing file is deleted first because the writer opens in append mode, and
                ' without this the new page would be added after the old content.
                DataTools.DeleteFileIfExists(fileName)
                Using writer As New IO.StreamWriter(saveDialog.FileName, True)
                    writer.WriteLine(html)
                    writer.Close()
                    Cursor.Current = Cursors.Default
                    ' Process.Start opens the saved page with the handler the system associates
                    ' with its file type.
                    Process.Start(saveDialog.FileName)
                End Using
            Catch ex As Exception
                ' Any failure while deleting, writing or opening is reported by its message only,
                ' and the method goes on to the cleanup below.
                MessageBox.Show(ex.Message)
            End Try

            ' These working tables are dropped after any save attempt, whether or not the write
            ' succeeded.
            DataTools.DropTable(StringTable.bst(-1927304442))
            DataTools.DropTable(StringTable.bst(-1927305188))
            DataTools.DropTable(StringTable.bst(-1927306749))
        End If
    End Sub

End Module
