' RebuildTreeTables prepares a set of working database tables for a multi-level hierarchy, loads
' node labels and parent indexes into a CellGrid, fills the grid with node and link pairs read
' back from the database, and saves it to a file in the work folder. With direct True it starts
' from tables built by commands alone; otherwise it also builds a per-level value table and
' exports it. Direct runs with more than 500 nodes take an extra pass that exports a one-column
' table and resets the level count to 1. Every query goes through the shared
' DataTools.CurrentCommand and ScalarResult fields. CurrentStep and ErrorCode are set only around
' grid construction and reset to 0 afterwards.
Imports Microsoft.VisualBasic.CompilerServices

Friend Partial Module ReportExporter

    ''' <summary>
    ''' direct is passed ByRef but is only read here; it chooses which branch prepares the tables
    ''' and whether the over-500 pass can run.
    ''' </summary>
    Public Sub RebuildTreeTables(ByRef direct As Boolean)
        Dim savedStep As Integer
        Dim labels() As String
        Dim maxNode, itemCount As Integer
        Dim columnList, lastColumn As String
        Dim extraCount As Integer
        Dim nodes(), links() As Integer
        Dim columnCount As Integer = 0
        Dim parents() As Integer
        Dim fileName As String
        Dim treeRows, linkTable As DataTable
        Dim nodeCount As Integer = 0
        ' The step value on entry is kept in savedStep, which the non-direct branch embeds in its
        ' summing command after CurrentStep has been zeroed.
        savedStep = DataTools.CurrentStep
        DataTools.CurrentStep = 0
        Dim grid As CellGrid
        Dim sourceTable, levelTable As DataTable
        Dim unusedCounter As Integer
        Dim sumList, lastSumColumn, sumColumn, exportName As String
        Dim unusedFlag As Integer
        Dim lastIndex As Short
        Dim columnTable, firstTable As DataTable
        Dim columnName As String
        Dim valueTable As DataTable
        Dim levelRow As DataRow
        Dim dropColumn As String
        Dim currentColumn, previousColumn As String
        Dim stateTable As DataTable
        Dim rowCount, fontSize As Integer
        Dim stateName As String
        Dim position As Integer
        Dim stateRows As DataTable
        Dim stateRow As DataRow
        Dim tableName As String

        If direct = True Then
            tableName = StringTable.GetString(-1927306749)
            DataTools.DropTable(tableName)
            DataTools.CurrentCommand = StringTable.GetString(-1927306728)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1927306280)
            sourceTable = DataTools.GetTable(DataTools.CurrentCommand)
            ' columnCount leaves out three columns of the result, so a table with 8 columns gives
            ' level indexes 0 to 5.
            columnCount = sourceTable.Columns.Count - 3
            DataTools.CurrentCommand = StringTable.GetString(-1927865562)
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            nodeCount = CInt(DataTools.ScalarResult)
            DataTools.ScalarResult = 0
        Else
            DataTools.CurrentCommand = StringTable.GetString(-1927306280)
            firstTable = DataTools.GetTable(DataTools.CurrentCommand)
            columnCount = firstTable.Columns.Count - 3
            sumList = String.Empty
            ' sumList is built from the highest index down to 0; Trim(Str(j)) strips the leading
            ' space Str gives non-negative numbers, so with columnCount 3 the pieces use 2, 1 and
            ' 0.
            lastIndex = CShort(columnCount - 1)
            For j As Integer = lastIndex To 0 Step -1
                sumList = sumList & StringTable.GetString(-1927834497) & Trim(Str(j)) & StringTable.GetString(-1927843413)
            Next
            ' sumColumn uses index columnCount, one past the highest index summed into sumList.
            sumColumn = StringTable.GetString(-1927834497) & Trim(Str(columnCount))
            tableName = StringTable.GetString(-1927306749)
            DataTools.DropTable(tableName)
            DataTools.CurrentCommand = StringTable.GetString(-1928314439) & sumList & StringTable.GetString(-1927306356) & sumColumn & StringTable.GetString(-1927871041) & savedStep & StringTable.GetString(-1927306423)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1927306400)
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            nodeCount = CInt(DataTools.ScalarResult)
            DataTools.ScalarResult = 0
            DataTools.CurrentCommand = StringTable.GetString(-1927306486)
            columnTable = DataTools.GetTable(DataTools.CurrentCommand)
            ' columnCount is recomputed from the freshly built table and may differ from the first
            ' count.
            columnCount = columnTable.Columns.Count - 3
            tableName = StringTable.GetString(-1927307068)
            DataTools.DropTable(tableName)
            DataTools.CurrentCommand = StringTable.GetString(-1927307052)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            levelTable = New DataTable
            levelTable.Columns.Add(StringTable.GetString(-1927935771))
            levelTable.Columns.Add(StringTable.GetString(-1927307102))
            levelTable.Columns.Add(StringTable.GetString(-1927307087))
            ' Levels are walked from columnCount down to 0; each value row of a level becomes a
            ' levelTable row holding the column name, the value and its zero-based position within
            ' that level's result, so a level returning three rows gets positions 0, 1 and 2.
            For k As Integer = columnCount To 0 Step -1
                columnName = StringTable.GetString(-1927834497) & Trim(Str(k))
                DataTools.CurrentCommand = StringTable.GetString(-1928314439) & columnName & StringTable.GetString(-1927307200) & columnName & StringTable.GetString(-1927307153) & columnName & StringTable.GetString(-1927846139)
                valueTable = DataTools.GetTable(DataTools.CurrentCommand)
                For n As Integer = 0 To valueTable.Rows.Count - 1
                    levelRow = levelTable.NewRow()
                    levelRow(StringTable.GetString(-1927935771)) = columnName
                    levelRow(StringTable.GetString(-1927307102)) = valueTable.Rows(n)(0)
                    levelRow(StringTable.GetString(-1927307087)) = n
                    levelTable.Rows.Add(levelRow)
                Next
            Next
            exportName = StringTable.GetString(-1927307068)
            ' The level table is exported under the same name that was dropped and recreated just
            ' before it was filled.
            DataTools.ExportTableToFile(levelTable, exportName)
            unusedCounter = 0
            ' One command runs per level, again from the highest index down to 0.
            For p As Integer = columnCount To 0 Step -1
                dropColumn = StringTable.GetString(-1927834497) & Trim(Str(p))
                DataTools.CurrentCommand = StringTable.GetString(-1927307144) & dropColumn & StringTable.GetString(-1927307239) & dropColumn & StringTable.GetString(-1927306872) & dropColumn & StringTable.GetString(-1927837004)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
            Next
            unusedFlag = 0
            ' The top level column gets its own command; columnCount is then lowered by one, so
            ' every later loop stops one level short of it.
            lastSumColumn = StringTable.GetString(-1927834497) & Trim(Str(columnCount))
            DataTools.CurrentCommand = StringTable.GetString(-1927306838) & lastSumColumn & ""
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            columnCount = columnCount - 1
        End If

        ' Both operands are Boolean and And evaluates both; in the non-direct branch direct is
        ' False, so this pass never runs there.
        If direct And nodeCount > 500 Then
            currentColumn = StringTable.GetString(-1927834497) & Trim(Str(columnCount))
            previousColumn = StringTable.GetString(-1927834497) & Trim(Str(columnCount - 1))
            DataTools.CurrentCommand = StringTable.GetString(-1928314439) & previousColumn & StringTable.GetString(-1927306920) & previousColumn & StringTable.GetString(-1927307153) & previousColumn & ""
            rowCount = 0
            ' rowCount starts at 0 and is handed to ReadRowCount together with the query on the
            ' second-highest level.
            DataTools.ReadRowCount(DataTools.CurrentCommand, rowCount)
            tableName = StringTable.GetString(-1927307003)
            DataTools.DropTable(tableName)
            DataTools.CurrentCommand = StringTable.GetString(-1927306991)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            stateTable = New DataTable
            stateTable.Columns.Add(StringTable.GetString(-1927305527))
            fontSize = 0
            ' The size embedded in each query depends on rowCount: up to 20 gives 10, 21 to 30
            ' gives 9, 31 to 40 gives 8, 41 to 50 gives 7 and above 50 gives 3, so 35 rows give 8.
            If rowCount <= 20 Then
                fontSize = 10
            ElseIf rowCount > 20 And rowCount <= 30 Then
                fontSize = 9
            ElseIf rowCount > 30 And rowCount <= 40 Then
                fontSize = 8
            ElseIf rowCount > 40 And rowCount <= 50 Then
                fontSize = 7
            ElseIf rowCount > 50 Then
                fontSize = 3
            End If
            ' The loop is inclusive and runs rowCount + 1 times; the first column of every row
            ' each query returns is appended to stateTable.
            For x As Integer = 0 To rowCount
                position = x
                DataTools.CurrentCommand = StringTable.GetString(-1927832554) & fontSize & StringTable.GetString(-1927305507) & Trim(Str(columnCount - 1)) & StringTable.GetString(-1927305586) & Trim(Str(columnCount - 1)) & StringTable.GetString(-1927305694) & Trim(Str(columnCount - 1)) & StringTable.GetString(-1927871041) & position & StringTable.GetString(-1927305256) & Trim(Str(columnCount - 1)) & StringTable.GetString(-1927305343)
                stateRows = DataTools.GetTable(DataTools.CurrentCommand)
                For a As Integer = 0 To stateRows.Rows.Count - 1
                    stateRow = stateTable.NewRow()
                    stateRow(StringTable.GetString(-1927305527)) = stateRows.Rows(a)(0)
                    stateTable.Rows.Add(stateRow)
                Next
            Next
            stateName = StringTable.GetString(-1927307003)
            DataTools.ExportTableToFile(stateTable, stateName)
            ' Each DropTable clears a table name before the command that follows it runs, and some
            ' names are cleared and rebuilt twice in this sequence.
            tableName = StringTable.GetString(-1927808317)
            DataTools.DropTable(tableName)
            DataTools.CurrentCommand = StringTable.GetString(-1927305308)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1927305430) & Trim(Str(columnCount)) & StringTable.GetString(-1927306000)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1927306145) & Trim(Str(columnCount - 1)) & StringTable.GetString(-1927306000)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            tableName = StringTable.GetString(-1927306749)
            DataTools.DropTable(tableName)
            DataTools.CurrentCommand = StringTable.GetString(-1927306203)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            tableName = StringTable.GetString(-1927808317)
            DataTools.DropTable(tableName)
            DataTools.CurrentCommand = StringTable.GetString(-1927305746)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            tableName = StringTable.GetString(-1927306749)
            DataTools.DropTable(tableName)
            DataTools.CurrentCommand = StringTable.GetString(-1927306203)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            tableName = StringTable.GetString(-1927808317)
            DataTools.DropTable(tableName)
            tableName = StringTable.GetString(-1927307003)
            DataTools.DropTable(tableName)
            DataTools.CurrentCommand = StringTable.GetString(-1927306400)
            DataTools.ScalarResult = 0
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            ' After the extra pass nodeCount is the scalar result plus one, and columnCount
            ' becomes 1, so the level loop below runs for a single level.
            nodeCount = CInt(DataTools.ScalarResult + 1)
            DataTools.ScalarResult = 0
            columnCount = 1
        End If

        ' On every path the node count is read again and nodeCount, the scalar plus one, is
        ' embedded in a command; a scalar of 40 gives 41.
        DataTools.CurrentCommand = StringTable.GetString(-1927305948)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927306400)
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        nodeCount = CInt(DataTools.ScalarResult + 1)
        DataTools.CurrentCommand = StringTable.GetString(-1927304476) & nodeCount & StringTable.GetString(-1927846139)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        Dim previousName, levelName As String
        ' For each level c, the maximum of level c - 1 plus one is passed into the command for
        ' level c; levels go upward, so each command runs after the previous level's command. If
        ' level 0 has a maximum of 12, level 1 receives 13.
        For c As Integer = 1 To columnCount
            previousName = StringTable.GetString(-1927834497) & Trim(Str(c - 1))
            levelName = StringTable.GetString(-1927834497) & Trim(Str(c))
            DataTools.CurrentCommand = StringTable.GetString(-1927304548) & previousName & StringTable.GetString(-1927304514)
            DataTools.ScalarResult = 0
            DataTools.ReadMaxValue(DataTools.CurrentCommand, DataTools.ScalarResult)
            DataTools.ScalarResult = DataTools.ScalarResult + 1
            DataTools.CurrentCommand = StringTable.GetString(-1927304604) & levelName & StringTable.GetString(-1927306619) & levelName & StringTable.GetString(-1928017795) & DataTools.ScalarResult & StringTable.GetString(-1927846139)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.ScalarResult = 0
        Next

        lastColumn = StringTable.GetString(-1927834497) & Trim(Str(columnCount))
        DataTools.CurrentCommand = StringTable.GetString(-1927304548) & lastColumn & StringTable.GetString(-1927304514)
        maxNode = 0
        ' maxNode is the maximum of the last level, and it sizes nodes and links with indexes 0 to
        ' maxNode.
        DataTools.ReadMaxValue(DataTools.CurrentCommand, maxNode)
        itemCount = nodeCount
        ' New String(itemCount) gives itemCount + 1 slots; query row i is written to slot i + 1,
        ' so slot 0 is left unset.
        labels = New String(itemCount) {}
        parents = New Integer(itemCount) {}
        DataTools.CurrentCommand = StringTable.GetString(-1927304698)
        treeRows = DataTools.GetTable(DataTools.CurrentCommand)
        For i As Integer = 0 To treeRows.Rows.Count - 1
            ' The function is resolved by name at run time on the Strings module, and its result
            ' is converted with CStr here and CInt on the next line.
            labels(i + 1) = CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {treeRows.Rows(i)(0)}, Nothing, Nothing, Nothing))
            parents(i + 1) = CInt(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {treeRows.Rows(i)(1)}, Nothing, Nothing, Nothing))
        Next

        ' For the duration of the CellGrid constructor, ErrorCode holds extraCount + 1 and
        ' CurrentStep is 515; with maxNode 60 and itemCount 41 that makes ErrorCode 20. CShort
        ' requires that value to fit in a Short.
        extraCount = maxNode - itemCount
        nodes = New Integer(maxNode) {}
        links = New Integer(maxNode) {}
        DataTools.CurrentStep = 515
        DataTools.ErrorCode = CShort(extraCount + 1)
        grid = New CellGrid(itemCount, labels, parents)
        DataTools.CurrentStep = 0
        DataTools.ErrorCode = 0

        columnList = String.Empty
        ' The list names levels 0 to columnCount, each followed by a fragment; Left then removes
        ' the final two characters of the built list.
        For g As Integer = 0 To columnCount
            columnList = columnList & StringTable.GetString(-1927834497) & Trim(Str(g)) & StringTable.GetString(-1927847568)
        Next
        columnList = Left(columnList, Len(columnList) - 2)
        DataTools.CurrentCommand = StringTable.GetString(-1927306685) & columnList & StringTable.GetString(-1927304243)
        linkTable = DataTools.GetTable(DataTools.CurrentCommand)
        ' Each cell value v is stored at nodes(v - 1), and except in the last column, the next
        ' cell of the same row goes to links(v - 1). A row of 3, 8, 15 sets nodes(2)=3,
        ' links(2)=8, nodes(7)=8, links(7)=15 and nodes(14)=15. The arithmetic on the Object cells
        ' is late-bound.
        For r As Integer = 0 To linkTable.Rows.Count - 1
            For col As Integer = 0 To linkTable.Columns.Count - 1
                nodes(linkTable.Rows(r)(col) - 1) = linkTable.Rows(r)(col)
                If col <= linkTable.Columns.Count - 2 Then
                    links(linkTable.Rows(r)(col) - 1) = linkTable.Rows(r)(col + 1)
                End If
            Next
        Next

        ' The final slot, index maxNode, holds maxNode + 1 in nodes.
        nodes(maxNode) = maxNode + 1
        For m As Integer = 0 To links.Length - 1
            ' A zero link means no child was written for this slot.
            If links(m) = 0 Then
                ' Empty links point to maxNode + 1, so with maxNode 60 every unwritten link
                ' becomes 61.
                links(m) = maxNode + 1
            End If
        Next
        ' This runs after the loop, so the final slot is the only link left at 0.
        links(maxNode) = 0

        ' Pairs go to the grid in index order; if SetValue throws, the remaining pairs are
        ' skipped, the message is shown, and saving still goes ahead.
        Try
            For q As Integer = 0 To maxNode
                grid.SetValue(nodes(q), links(q))
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        DataTools.ExportBuffer = String.Empty
        ' The grid file goes into DataTools.WorkFolder; CheckFile is called on that path both
        ' before and after Save.
        fileName = DataTools.WorkFolder & StringTable.GetString(-1927831969)
        DataTools.CheckFile(fileName)
        grid.Save(fileName)
        DataTools.CheckFile(fileName)
        ' The connection is closed before the last DropTable, which clears the name used by the
        ' direct branch and the extra pass.
        DataTools.CloseConnection()
        tableName = StringTable.GetString(-1927306749)
        DataTools.DropTable(tableName)
    End Sub

End Module
