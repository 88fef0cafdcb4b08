' Prepares tables for a frequency drawing by running a fixed sequence of SQL commands and table
' drops, all fetched from StringTable and run through DataTools. DataTools keeps the command in
' shared state (CurrentCommand), set just before each ExecuteSql or ExecuteSelect, so statement
' order is execution order. MergeRowsByKey joins consecutive rows that share a key into one
' separated string, exports the keyed table to a file, then runs per-row commands built around
' values passed through ApplyStringFunction. BuildNumberedTable builds a pair matrix through
' ReportExporter and exports a two-column table that numbers each listed row from 1.
Imports Microsoft.VisualBasic.CompilerServices

Partial Module ReportBuilder
    '********************************************************************************
    ' PREPARA I DATI PER DRAW FREQUENCY
    '********************************************************************************
    Public Sub MergeRowsByKey()
        Dim item As Object
        ' Shows the wait cursor while the long series of database operations runs.
        Cursor.Current = Cursors.WaitCursor
        Dim rowIndex As Long
        Dim currentKey, groupValue, id As Object
        Dim fileName As String
        Dim targetTable, keyTable, sourceTable As System.Data.DataTable
        Dim i, j As Integer
        ' These two tables are dropped both before and after the following batch, so they exist
        ' only while the batch runs.
        Dim tabella As String = StringTable.GetString(-1927370615)
        Call DataTools.DropTable(tabella)
        tabella = StringTable.GetString(-1927370597)
        Call DataTools.DropTable(tabella)
        ' Each command depends on running in this order, because later statements can use objects
        ' that earlier ones create.
        DataTools.CurrentCommand = StringTable.GetString(-1927370570)
        Call DataTools.ExecuteSql(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927370646)
        Call DataTools.ExecuteSql(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927370705)
        Call DataTools.ExecuteSql(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927370395)
        Call DataTools.ExecuteSql(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927369069)
        Call DataTools.ExecuteSql(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927368766)
        Call DataTools.ExecuteSql(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927368873)
        Call DataTools.ExecuteSql(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927369478)
        Call DataTools.ExecuteSql(DataTools.CurrentCommand)
        tabella = StringTable.GetString(-1927370615)
        Call DataTools.DropTable(tabella)
        tabella = StringTable.GetString(-1927370597)
        Call DataTools.DropTable(tabella)
        tabella = StringTable.GetString(-1927369610)
        Call DataTools.DropTable(tabella)
        DataTools.CurrentCommand = StringTable.GetString(-1927369725)
        Call DataTools.ExecuteSql(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927369392)
        Call DataTools.ExecuteSql(DataTools.CurrentCommand)
        ' keyTable receives the merged strings by position, so its row order must match the order
        ' in which distinct keys appear in sourceTable.
        DataTools.CurrentCommand = StringTable.GetString(-1927369458)
        keyTable = DataTools.ExecuteSelect(DataTools.CurrentCommand)
        currentKey = String.Empty
        groupValue = String.Empty
        DataTools.CurrentCommand = StringTable.GetString(-1927376225)
        sourceTable = DataTools.ExecuteSelect(DataTools.CurrentCommand)
        ' The first group is seeded from row 0, so sourceTable needs at least one row. Because
        ' only adjacent rows with equal keys are merged, it must be ordered by column 0.
        currentKey = sourceTable.Rows(0)(0)
        groupValue = sourceTable.Rows(0)(1)
        rowIndex = 0
        For i = 1 To sourceTable.Rows.Count - 1
            ' With Object operands this comparison and the concatenation below are late-bound.
            If sourceTable.Rows(i)(0) = currentKey Then
                ' For example, rows (A,x), (A,y), (B,z) give row 0 the value x, separator, y. Row
                ' 1 is never written, because a key with a single row leaves its keyTable value as
                ' selected.
                groupValue = groupValue + StringTable.GetString(-1928044358) + sourceTable.Rows(i)(1)
                keyTable.Rows(CInt(rowIndex))(StringTable.GetString(-1927916559)) = groupValue
            Else
                currentKey = sourceTable.Rows(i)(0)
                groupValue = sourceTable.Rows(i)(1)
                ' rowIndex advances once per change of key, keeping it aligned with keyTable's
                ' rows.
                rowIndex = rowIndex + 1
            End If
        Next
        DataTools.CurrentCommand = StringTable.GetString(-1927376357)
        Call DataTools.ExecuteSql(DataTools.CurrentCommand)
        fileName = StringTable.GetString(-1927809320)
        ' The merged keyTable is written out before the tables it came from are dropped.
        Call DataTools.ExportObjectToFile(keyTable, fileName)
        tabella = StringTable.GetString(-1927369610)
        Call DataTools.DropTable(tabella)
        tabella = StringTable.GetString(-1927809394)
        Call DataTools.DropTable(tabella)
        DataTools.CurrentCommand = StringTable.GetString(-1927375936)
        Call DataTools.ExecuteSql(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927376112)
        Call DataTools.ExecuteSql(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927376817)
        Call DataTools.ExecuteSql(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927838440)
        targetTable = DataTools.ExecuteSelect(DataTools.CurrentCommand)
        ' With no rows the per-item commands are skipped entirely.
        If targetTable.Rows.Count >= 1 Then
            For j = 0 To targetTable.Rows.Count - 1
                item = targetTable.Rows(j)(0)
                ' The first four commands splice the item after passing it through
                ' ApplyStringFunction. The next two splice it unchanged with +, which concatenates
                ' when item is a string.
                DataTools.CurrentCommand = CStr(StringTable.GetString(-1927376841) & ApplyStringFunction(item) & StringTable.GetString(-1927837004))
                Call DataTools.ExecuteSql(DataTools.CurrentCommand)
                DataTools.CurrentCommand = CStr(StringTable.GetString(-1927376399) & ApplyStringFunction(item) & StringTable.GetString(-1927837004))
                Call DataTools.ExecuteSql(DataTools.CurrentCommand)
                DataTools.CurrentCommand = CStr(StringTable.GetString(-1927376455) & ApplyStringFunction(item) & StringTable.GetString(-1927837004))
                Call DataTools.ExecuteSql(DataTools.CurrentCommand)
                DataTools.CurrentCommand = CStr(StringTable.GetString(-1927376635) & ApplyStringFunction(item) & StringTable.GetString(-1927375155))
                Call DataTools.ExecuteSql(DataTools.CurrentCommand)
                DataTools.CurrentCommand = CStr(StringTable.GetString(-1927375221) + item + StringTable.GetString(-1927861904))
                Call DataTools.ExecuteSql(DataTools.CurrentCommand)
                DataTools.CurrentCommand = CStr(StringTable.GetString(-1927375176) + item + StringTable.GetString(-1927861904))
                Call DataTools.ExecuteSql(DataTools.CurrentCommand)
                ' Column 1 of the same row feeds the last two commands of each pass.
                id = targetTable.Rows(j)(1)
                DataTools.CurrentCommand = CStr(StringTable.GetString(-1927375256) & ApplyStringFunction(id) & StringTable.GetString(-1927843274))
                Call DataTools.ExecuteSql(DataTools.CurrentCommand)
                DataTools.CurrentCommand = CStr(StringTable.GetString(-1927375299) & ApplyStringFunction(id) & StringTable.GetString(-1927843274))
                Call DataTools.ExecuteSql(DataTools.CurrentCommand)
            Next
        End If
        ' Runs once after the loop, using whatever value item holds at that point.
        DataTools.CurrentCommand = CStr(StringTable.GetString(-1927374970) & ApplyStringFunction(item) & StringTable.GetString(-1927837004))
        Call DataTools.ExecuteSql(DataTools.CurrentCommand)
    End Sub

    Public Sub BuildNumberedTable()
        Dim Labels(,) As Long
        Dim Freqs As Long
        ' Resets the shared document counter before building.
        DataTools.NumDoc = 1
        Dim colCount As Integer
        Dim numbered As System.Data.DataTable
        Dim pairKind, pairName, fileName As String
        Dim listTable As System.Data.DataTable
        Dim secondLanguage, firstLanguage As String
        Dim checkTable As System.Data.DataTable
        Dim i As Integer
        Dim sr As System.Data.DataRow
        Dim tabella As String = StringTable.GetString(-1927809415)
        Call DataTools.DropTable(tabella)
        tabella = StringTable.GetString(-1927809437)
        Call DataTools.DropTable(tabella)
        tabella = StringTable.GetString(-1927809477)
        Call DataTools.DropTable(tabella)
        tabella = StringTable.GetString(-1927809072)
        Call DataTools.DropTable(tabella)
        ' This condition and the next are exact opposites, so each run either drops the four extra
        ' tables or checks the column count, never both.
        If DataTools.LanguageCodes(1) = StringTable.GetString(-1927871167) Then
            tabella = StringTable.GetString(-1927809348)
            Call DataTools.DropTable(tabella)
            tabella = StringTable.GetString(-1928116571)
            Call DataTools.DropTable(tabella)
            tabella = StringTable.GetString(-1927809371)
            Call DataTools.DropTable(tabella)
            tabella = StringTable.GetString(-1927869368)
            Call DataTools.DropTable(tabella)
        End If
        If DataTools.LanguageCodes(1) <> StringTable.GetString(-1927871167) Then
            DataTools.CurrentCommand = StringTable.GetString(-1927875342)
            checkTable = DataTools.ExecuteSelect(DataTools.CurrentCommand)
            colCount = checkTable.Columns.Count
            ' When the query returns fewer than six columns, the two commands below are run first.
            If colCount < 6 Then
                DataTools.CurrentCommand = StringTable.GetString(-1927375020)
                Call DataTools.ExecuteSql(DataTools.CurrentCommand)
                DataTools.CurrentCommand = StringTable.GetString(-1927375089)
                Call DataTools.ExecuteSql(DataTools.CurrentCommand)
            End If
        End If
        secondLanguage = DataTools.LanguageCodes(2)
        firstLanguage = DataTools.LanguageCodes(3)
        pairKind = StringTable.GetString(-1927869278)
        tabella = StringTable.GetString(-1927809053)
        Call DataTools.DropTable(tabella)
        pairName = StringTable.GetString(-1927984834)
        ' The language codes are passed in the order index 2, then index 3. Labels and Freqs are
        ' passed without being assigned here.
        Call ReportExporter.BuildPairMatrix(secondLanguage, firstLanguage, pairKind, Labels, Freqs, pairName)
        tabella = StringTable.GetString(-1927375046)
        Call DataTools.DropTable(tabella)
        DataTools.CurrentCommand = StringTable.GetString(-1927375650)
        Call DataTools.ExecuteSql(DataTools.CurrentCommand)
        numbered = New System.Data.DataTable
        numbered.Columns.Add(StringTable.GetString(-1927820605))
        numbered.Columns.Add(StringTable.GetString(-1927935771))
        ' Repeats the earlier query, now after the pair matrix and the commands above have run.
        DataTools.CurrentCommand = StringTable.GetString(-1927875342)
        listTable = DataTools.ExecuteSelect(DataTools.CurrentCommand)
        For i = 0 To listTable.Rows.Count - 1
            sr = numbered.NewRow()
            sr(StringTable.GetString(-1927820605)) = listTable.Rows(i)(0)
            ' Str gives a positive number a leading space, which Trim removes. For i = 0, Str(1)
            ' is " 1", stored as "1".
            sr(StringTable.GetString(-1927935771)) = Trim(Str(i + 1))
            numbered.Rows.Add(sr)
        Next
        fileName = StringTable.GetString(-1927809477)
        ' The export name is the same string as a table dropped at the start of this method.
        Call DataTools.ExportObjectToFile(numbered, fileName)
    End Sub

    ''' <summary>
    ''' Calls a member of Microsoft.VisualBasic.Strings whose name comes from StringTable, through
    ''' late binding.
    ''' </summary>
    Private Function ApplyStringFunction(ByRef value As Object) As Object
        Dim args As Object() = {value}
        ' copyBack asks LateGet to write any change the callee makes to its ByRef argument back
        ' into args.
        Dim copyBack As Boolean() = {True}
        Dim result As Object = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), args, Nothing, Nothing, copyBack)
        If copyBack(0) Then
            ' Copies that written-back value to the caller's variable, so a ByRef parameter
            ' behaves as with a direct call.
            value = args(0)
        End If
        Return result
    End Function

End Module
