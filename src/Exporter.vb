''' <summary>
''' Writes the lexical table that ReportBuilder.Build computes: one row per document (labels from
''' column 0 of documents), one column per variable (names(1..variableCount)), the values of
''' matrix(document, variable). The table replaces the one named tableName.
''' </summary>
Friend Module Exporter

    Public Sub WriteLexicalTable(ByVal documentCount As Integer, ByVal documents As DataTable, ByVal recordCount As Integer, ByRef matrix(,) As Single, ByRef names() As String, ByVal variableCount As Short, ByRef columnSums() As Single, ByVal tableName As String)
        Dim lexical As New DataTable()
        lexical.Columns.Add(documents.Columns(0).ColumnName, GetType(String))
        For k As Integer = 1 To variableCount
            lexical.Columns.Add(names(k), GetType(Double))
        Next
        Dim rowCount As Integer = Math.Min(Math.Min(documentCount, documents.Rows.Count), matrix.GetUpperBound(0))
        For i As Integer = 1 To rowCount
            Dim row As DataRow = lexical.NewRow()
            row(0) = CStr(documents.Rows(i - 1)(0) & "")
            For k As Integer = 1 To variableCount
                row(k) = CDbl(matrix(i, k))
            Next
            lexical.Rows.Add(row)
        Next
        DataTools.SaveTable(lexical, tableName)
    End Sub

End Module
