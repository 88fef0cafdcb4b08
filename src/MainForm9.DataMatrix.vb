' Runs a fixed chain of stored commands through DataTools to rebuild working tables, reads a
' filtered table, then computes each result row's share of a scalar total and saves the result
' table under a stored name. Every command goes through the shared DataTools.CurrentCommand field,
' so each step must set it before its call.
Partial Friend NotInheritable Class MainForm9
    Inherits Form

    Private Sub PrepareData()
        Dim total, rowCount As Integer
        Dim tableName As String
        Dim sourceTable, resultTable As DataTable

        DataTools.CurrentCommand = StringTable.GetString(-1927831805)
        DataTools.CountResult = 0
        DataTools.GetCount(DataTools.CurrentCommand, DataTools.CountResult)
        DataTools.LanguageCodes(20) = ""

        DataTools.DropTable(StringTable.GetString(-1927885232))
        DataTools.CurrentCommand = StringTable.GetString(-1927885212)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927884902)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927884981)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.DropTable(StringTable.GetString(-1927885616))
        DataTools.CurrentCommand = StringTable.GetString(-1927885594)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.DropTable(StringTable.GetString(-1927885232))
        ' This name is the same one passed to SaveTable at the end.
        DataTools.DropTable(StringTable.GetString(-1927865448))
        DataTools.CurrentCommand = StringTable.GetString(-1927885738)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.BuildQuery(DataTools.FilterText, Nothing)
        sourceTable = DataTools.GetTable(DataTools.FilterText)

        ' Column 0 is skipped, and every other empty or null cell becomes 0.
        For _rowIndex = 0 To sourceTable.Rows.Count - 1
            For _columnIndex = 1 To sourceTable.Columns.Count - 1
                If Convert.ToString(sourceTable.Rows(_rowIndex)(_columnIndex)) = "" Then
                    sourceTable.Rows(_rowIndex)(_columnIndex) = 0
                End If
            Next
        Next

        DataTools.CurrentCommand = StringTable.GetString(-1927885355)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        DataTools.CurrentCommand = StringTable.GetString(-1927885318)
        ' The result is cleared first so a value from an earlier call is not reused.
        DataTools.ScalarResult = 0
        DataTools.GetScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        ' CInt rounds to nearest, with halves going to even: 200.5 becomes 200.
        total = CInt(DataTools.ScalarResult)

        DataTools.CurrentCommand = StringTable.GetString(-1927885383)
        resultTable = DataTools.GetTable(DataTools.CurrentCommand)
        rowCount = resultTable.Rows.Count
        For _rowIndex = 0 To rowCount - 1
            ' Column 3 gets column 2 as a fraction of the total, so 25 with a total of 200 gives
            ' 0.125.
            resultTable.Rows(_rowIndex)(3) = resultTable.Rows(_rowIndex)(2) / total
        Next

        DataTools.CurrentCommand = StringTable.GetString(-1927885454)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        tableName = StringTable.GetString(-1927865448)
        DataTools.SaveTable(resultTable, tableName)
    End Sub
End Class
