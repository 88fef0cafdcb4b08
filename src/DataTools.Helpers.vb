' QueryText is a String variable (DataTools.State.vb; its 7 method-style calls call ExecuteScalar); QueryValue and ExecuteQuery are procedures (DataTools.HelperAliases.vb; QueryValue's 9 variable uses in ReportExporter.DocumentScores use ScalarResult); CheckQuery's 4 variable uses in ReportBuilder.RecordImport use QueryText, and its calls call TableExists.
'
' The helpers the forms and modules call on DataTools under many names. Each kind of
' call has its one body here; every other name the callers use for it is a one-line member in
' DataTools.HelperAliases.vb that hands on to the body.
' The SQL runs on DataTools.Connection, the project's System.Data.SqlClient connection (made from
' ConnectionString when none is set yet). A failing statement reaches the caller as SqlException,
' which is what the callers that guard these calls catch.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Partial Module DataTools

    ' The connection the helpers run on. A closed connection is opened for the call and opened comes
    ' back True, so the helper closes it again; a connection the caller holds open stays open.
    Private Function HelperConnection(ByRef opened As Boolean) As SqlConnection
        If Connection Is Nothing Then Connection = New SqlConnection(ConnectionString)
        opened = False
        If Connection.State <> ConnectionState.Open Then
            Connection.Open()
            opened = True
        End If
        Return Connection
    End Function

    ' A table or column name as a bracketed identifier.
    Private Function QuotedName(ByVal name As String) As String
        Return "[" & Replace(name, "]", "]]") & "]"
    End Function

    ' ---------------------------------------------------------------------------------- EXEC
    ''' <summary>Runs one statement that returns no rows: the text the caller has just built,
    ''' mostly in CurrentCommand.</summary>
    Public Sub ExecuteCommand(ByRef sql As String)
        Dim opened As Boolean
        Dim db As SqlConnection = HelperConnection(opened)
        Try
            Using command As New SqlCommand(sql, db)
                command.ExecuteNonQuery()
            End Using
        Finally
            If opened Then db.Close()
        End Try
    End Sub

    ''' <summary>dut, the form without an argument (DataTools.FileChecks.vb, after a file format check
    ''' fails), runs the current command, the text most calls of ExecuteCommand pass.</summary>
    Public Sub dut()
        ExecuteCommand(CurrentCommand)
    End Sub

    ' ----------------------------------------------------------------------------------- TBL
    ''' <summary>Drops a table. A table that is not there is no error: nothing happens.</summary>
    Public Sub DropTable(ByRef tableName As String)
        If TableExists(tableName) Then
            Dim sql As String = "DROP TABLE " & QuotedName(tableName)
            ExecuteCommand(sql)
        End If
    End Sub

    ' ---------------------------------------------------------------------------------- SCAL
    ''' <summary>Runs a query and puts the first column of its first row into the caller's variable
    ''' (a Long count mostly; Integer, Double and String variables take it the same way). With no
    ''' row, or a NULL, the variable keeps the value the caller gave it before the call.</summary>
    Public Sub ExecuteScalar(ByRef sql As String, ByRef result As Object)
        Dim opened As Boolean
        Dim db As SqlConnection = HelperConnection(opened)
        Try
            Using command As New SqlCommand(sql, db)
                Dim value As Object = command.ExecuteScalar()
                If value IsNot Nothing AndAlso Not IsDBNull(value) Then result = value
            End Using
        Finally
            If opened Then db.Close()
        End Try
    End Sub

    ' ----------------------------------------------------------------------------------- QDT
    ''' <summary>Runs a query and gives back its rows as a DataTable.</summary>
    Public Function GetDataTable(ByRef sql As String) As DataTable
        Dim table As New DataTable
        Dim opened As Boolean
        Dim db As SqlConnection = HelperConnection(opened)
        Try
            Using adapter As New SqlDataAdapter(sql, db)
                adapter.Fill(table)
            End Using
        Finally
            If opened Then db.Close()
        End Try
        Return table
    End Function

    ' --------------------------------------------------------------------------------- EXIST
    ''' <summary>True when the database has a table of this name.</summary>
    Public Function TableExists(ByRef tableName As String) As Boolean
        Return QueryRuns("SELECT * FROM " & QuotedName(tableName) & " WHERE 1 = 0")
    End Function

    ' -------------------------------------------------------------------------------- EXIST2
    ''' <summary>True when the table exists and has a column of this name.</summary>
    Public Function ColumnExists(ByVal tableName As String, ByVal columnName As String) As Boolean
        Return QueryRuns("SELECT " & QuotedName(columnName) & " FROM " & QuotedName(tableName) & " WHERE 1 = 0")
    End Function

    ''' <summary>True when the database runs the query without an error.</summary>
    Private Function QueryRuns(ByVal sql As String) As Boolean
        Dim opened As Boolean
        Dim db As SqlConnection = HelperConnection(opened)
        Try
            Using command As New SqlCommand(sql, db)
                command.ExecuteScalar()
            End Using
            Return True
        Catch ex As SqlException
            Return False
        Finally
            If opened Then db.Close()
        End Try
    End Function

    ' ---------------------------------------------------------------------------------- SAVE
    ''' <summary>Stores a DataTable as the database table tableName: a table of that name is dropped
    ''' first, the new one gets a column for each DataTable column (typed after it) and every row
    ''' of the DataTable is inserted.</summary>
    Public Sub SaveTable(ByVal table As DataTable, ByRef tableName As String)
        DropTable(tableName)

        Dim definitions As New List(Of String)
        Dim names As New List(Of String)
        Dim marks As New List(Of String)
        For i As Integer = 0 To table.Columns.Count - 1
            definitions.Add(QuotedName(table.Columns(i).ColumnName) & " " & ColumnSqlType(table, table.Columns(i)))
            names.Add(QuotedName(table.Columns(i).ColumnName))
            marks.Add("@p" & i)
        Next
        Dim sql As String = "CREATE TABLE " & QuotedName(tableName) & " (" & String.Join(", ", definitions) & ")"
        ExecuteCommand(sql)

        Dim insert As String = "INSERT INTO " & QuotedName(tableName) & " (" & String.Join(", ", names) & ") VALUES (" & String.Join(", ", marks) & ")"
        Dim opened As Boolean
        Dim db As SqlConnection = HelperConnection(opened)
        Try
            For Each row As DataRow In table.Rows
                If row.RowState = DataRowState.Deleted Then Continue For
                Using command As New SqlCommand(insert, db)
                    For i As Integer = 0 To table.Columns.Count - 1
                        command.Parameters.AddWithValue("@p" & i, row(i))
                    Next
                    command.ExecuteNonQuery()
                End Using
            Next
        Finally
            If opened Then db.Close()
        End Try
    End Sub

    ' The column type SaveTable creates for a DataTable column: numbers, flags and dates keep their
    ' kind; text (and anything else) is NVARCHAR(4000), or NTEXT when a value is longer.
    Private Function ColumnSqlType(ByVal table As DataTable, ByVal column As DataColumn) As String
        Select Case Type.GetTypeCode(column.DataType)
            Case TypeCode.Boolean : Return "BIT"
            Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32 : Return "INT"
            Case TypeCode.UInt32, TypeCode.Int64, TypeCode.UInt64 : Return "BIGINT"
            Case TypeCode.Single, TypeCode.Double, TypeCode.Decimal : Return "FLOAT"
            Case TypeCode.DateTime : Return "DATETIME"
        End Select
        For Each row As DataRow In table.Rows
            If row.RowState <> DataRowState.Deleted AndAlso Len(Convert.ToString(row(column))) > 4000 Then Return "NTEXT"
        Next
        Return "NVARCHAR(4000)"
    End Function

    ''' <summary>dul(name, count) after a table is stored (ReportBuilder.ClassStatistics): its columns 1 to
    ''' columnCount, the class columns after the key column, become numbers. The table is read, those
    ''' columns are turned into Double (an empty cell stays empty) and the table is stored again.</summary>
    Public Sub dul(ByRef tableName As String, ByVal columnCount As Integer)
        Dim sql As String = "SELECT * FROM " & QuotedName(tableName)
        Dim stored As DataTable = GetDataTable(sql)
        Dim numeric As DataTable = stored.Clone()
        Dim lastColumn As Integer = Math.Min(columnCount, numeric.Columns.Count - 1)
        For c As Integer = 1 To lastColumn
            numeric.Columns(c).DataType = GetType(Double)
        Next
        For Each row As DataRow In stored.Rows
            Dim values() As Object = row.ItemArray
            For c As Integer = 1 To lastColumn
                If IsDBNull(values(c)) OrElse Convert.ToString(values(c)) = String.Empty Then
                    values(c) = DBNull.Value
                Else
                    values(c) = CDbl(values(c))
                End If
            Next
            numeric.Rows.Add(values)
        Next
        SaveTable(numeric, tableName)
    End Sub

    ' --------------------------------------------------------------------------------- GRID2
    ''' <summary>Saves what a grid shows as a text file: a save dialog offers fileName, and the file
    ''' gets one line per row with the cells separated by tabs, the column headers first unless
    ''' withHeaders is False. A grid on no form (MainForm7's export binds its table to a new one)
    ''' gets a binding context of its own, so that it shows its table's rows.</summary>
    Public Sub SaveGrid(ByVal grid As DataGridView, ByRef fileName As String, Optional ByVal withHeaders As Boolean = True)
        If grid.BindingContext Is Nothing Then grid.BindingContext = New BindingContext()
        Using dialog As New SaveFileDialog()
            dialog.FileName = fileName
            If dialog.ShowDialog() <> DialogResult.OK OrElse dialog.FileName = String.Empty Then Exit Sub
            Using writer As New StreamWriter(dialog.FileName, False, Encoding.UTF8)
                Dim cells As New List(Of String)
                If withHeaders Then
                    For Each column As DataGridViewColumn In grid.Columns
                        cells.Add(column.HeaderText)
                    Next
                    writer.WriteLine(String.Join(vbTab, cells))
                End If
                For Each row As DataGridViewRow In grid.Rows
                    If row.IsNewRow Then Continue For
                    cells.Clear()
                    For Each cell As DataGridViewCell In row.Cells
                        cells.Add(Convert.ToString(cell.Value))
                    Next
                    writer.WriteLine(String.Join(vbTab, cells))
                Next
            End Using
        End Using
    End Sub

    ' ------------------------------------------------------------------------------- EXPORT4
    ''' <summary>Writes a DataTable to fileName as text: the column names, then one line per row,
    ''' the values joined by separator (a tab when none is given). True when the file was written;
    ''' on False the caller shows errorMessage itself.</summary>
    Public Function WriteDataTableToFile(ByVal fileName As String, ByVal table As DataTable, ByVal separator As String, ByVal errorMessage As String) As Boolean
        If String.IsNullOrEmpty(separator) Then separator = vbTab
        Try
            Using writer As New StreamWriter(fileName, False, Encoding.UTF8)
                Dim cells As New List(Of String)
                For Each column As DataColumn In table.Columns
                    cells.Add(column.ColumnName)
                Next
                writer.WriteLine(String.Join(separator, cells))
                For Each row As DataRow In table.Rows
                    If row.RowState = DataRowState.Deleted Then Continue For
                    cells.Clear()
                    For Each value As Object In row.ItemArray
                        cells.Add(Convert.ToString(value))
                    Next
                    writer.WriteLine(String.Join(separator, cells))
                Next
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ' ---------------------------------------------------------------------------------- FILE
    ''' <summary>Deletes the file if it is there, so the file written next (often in append mode)
    ''' starts empty.</summary>
    Public Sub DeleteFileIfExists(ByRef filePath As String)
        If File.Exists(filePath) Then File.Delete(filePath)
    End Sub

    ' -------------------------------------------------------------------------------- BUILDQ
    ''' <summary>Builds into query the cross table of the work table that the caller's command has
    ''' just filled (StringTable.bst(-1927810695); every caller drops it after reading the result):
    ''' one row per value of its first column, in order, and one column per value of its second
    ''' column, holding the sum of its third column (the count of rows when it has only two). A cell
    ''' with nothing to sum is NULL. The second argument is empty at every call.</summary>
    Public Sub BuildSelectQuery(ByRef query As String, Optional ByVal unused As String = Nothing)
        Dim source As String = QuotedName(StringTable.bst(-1927810695))
        Dim sql As String = "SELECT * FROM " & source
        Dim work As DataTable = GetDataTable(sql)
        If work.Columns.Count < 2 Then
            query = sql
            Exit Sub
        End If

        Dim key As String = QuotedName(work.Columns(0).ColumnName)
        Dim category As String = QuotedName(work.Columns(1).ColumnName)
        Dim amount As String = If(work.Columns.Count > 2, QuotedName(work.Columns(2).ColumnName), "1")
        Dim categories As New List(Of Object)
        For Each row As DataRow In work.Rows
            If Not IsDBNull(row(1)) AndAlso Not categories.Contains(row(1)) Then categories.Add(row(1))
        Next
        categories.Sort()

        ' The category values come from the table itself; each one is written as a literal.
        Dim parts As New List(Of String) From {key}
        For Each value As Object In categories
            Dim literal As String
            If TypeOf value Is String Then
                literal = "'" & Replace(CStr(value), "'", "''") & "'"
            Else
                literal = Convert.ToString(value, Globalization.CultureInfo.InvariantCulture)
            End If
            parts.Add("SUM(CASE WHEN " & category & " = " & literal & " THEN " & amount & " END) AS " & QuotedName(Convert.ToString(value)))
        Next
        query = "SELECT " & String.Join(", ", parts) & " FROM " & source & " GROUP BY " & key & " ORDER BY " & key
    End Sub

    ' ---------------------------------------------------------------------------------- CHK3
    ''' <summary>Looks through a text (a name, a line of a word list) for characters that do not
    ''' belong in it: control characters (codes 0 to 31) and those a file name cannot hold. found
    ''' tells whether there was one; badChars then gives them back, each once, for the message.</summary>
    Public Sub FindInvalidChar(ByVal text As String, ByRef badChars As String, ByRef found As Boolean)
        Dim invalid As String = String.Empty
        For Each ch As Char In If(text, String.Empty)
            If (AscW(ch) < 32 OrElse "\/:*?""<>|".IndexOf(ch) >= 0) AndAlso invalid.IndexOf(ch) < 0 Then invalid &= ch
        Next
        found = invalid <> String.Empty
        If found Then badChars = invalid
    End Sub

    ''' <summary>The two-argument check (LanguageForm, on the first character of a new corpus
    ''' name): found is True when the text begins with a digit.</summary>
    Public Sub CheckUnicode(ByVal text As String, ByRef found As Boolean)
        found = Not String.IsNullOrEmpty(text) AndAlso Char.IsDigit(text(0))
    End Sub

    ' ----------------------------------------------------------------------------------- KV3
    ''' <summary>Reads the value stored under key in source: a DataTable (keys in its first column,
    ''' values in the second), a text file of key=value lines, or a folder holding a file named key
    ''' (its whole text). When source holds nothing for the key, value keeps what the caller set.</summary>
    Public Sub ReadSetting(ByVal key As String, ByRef value As String, ByVal source As Object)
        If TypeOf source Is DataTable Then
            Dim table As DataTable = CType(source, DataTable)
            If table.Columns.Count < 2 Then Exit Sub
            For Each row As DataRow In table.Rows
                If Convert.ToString(row(0)) = key Then
                    value = Convert.ToString(row(1))
                    Exit Sub
                End If
            Next
        ElseIf TypeOf source Is String Then
            Dim place As String = CStr(source)
            If File.Exists(place) Then
                For Each line As String In File.ReadAllLines(place)
                    Dim sign As Integer = line.IndexOf("="c)
                    If sign > 0 AndAlso line.Substring(0, sign).Trim() = key Then
                        value = line.Substring(sign + 1).Trim()
                        Exit Sub
                    End If
                Next
            ElseIf Directory.Exists(place) AndAlso File.Exists(Path.Combine(place, key)) Then
                value = File.ReadAllText(Path.Combine(place, key))
            End If
        End If
    End Sub

    ' -------------------------------------------------------------------------------- CHART1
    ''' <summary>Gets a chart control (Pego, Pesgo, Pe3do or Pepco, often passed in an Object) ready
    ''' for the ChartConfigurator call that follows: its subsets take the program's colour palette,
    ''' the one ChartForm.ConfigureChart sets. The chart is reached late-bound, as ConfigureChart
    ''' reaches it.</summary>
    Public Sub PrepareChart(ByVal chart As Object)
        Dim palette() As Color = {
            Color.FromArgb(255, 255, 0, 0), Color.FromArgb(255, 0, 255, 0), Color.FromArgb(255, 255, 255, 0),
            Color.FromArgb(255, 0, 0, 255), Color.FromArgb(255, 255, 0, 255), Color.FromArgb(255, 0, 255, 255),
            Color.FromArgb(255, 192, 192, 192), Color.FromArgb(255, 148, 0, 0), Color.FromArgb(255, 0, 148, 0),
            Color.FromArgb(255, 148, 148, 0), Color.FromArgb(255, 0, 148, 148), Color.FromArgb(255, 0, 122, 122),
            Color.FromArgb(255, 0, 100, 0), Color.FromArgb(255, 139, 0, 139), Color.FromArgb(255, 75, 0, 130),
            Color.FromArgb(255, 255, 215, 0)}
        For i As Integer = 0 To palette.Length - 1
            chart.PeColor.SubsetColors(i) = palette(i)
        Next
    End Sub

    ' --------------------------------------------------------------------------------- TEXT1
    ''' <summary>Tidies a text in place before it is written out: line breaks, tabs and runs of
    ''' spaces become one space, and the ends are trimmed.</summary>
    Public Sub CleanText(ByRef text As String)
        If text Is Nothing Then Exit Sub
        text = Regex.Replace(text, "\s+", " ").Trim()
    End Sub

    ' ------------------------------------------- forms of these names that no family covers
    ''' <summary>ApplyFilter without arguments (MainForm9.ProfileAnalysis, which re-applies the filter) builds
    ''' the query into FilterText, where every other call of the family builds it.</summary>
    Public Sub ApplyFilter()
        BuildSelectQuery(FilterText)
    End Sub

    ''' <summary>duo(LicenseKey), called at the start and at the end of
    ''' DatabaseSetup.ImportAndExportText, whose abort paths call dur, the run log's failure line
    ''' (FailLog): duo is the run log's normal line, UpdateLog.</summary>
    Public Sub duo(ByRef projectName As String)
        UpdateLog(projectName)
    End Sub

    ''' <summary>dul(table) at the end of a report (ReportBuilder.ClassStatistics, with dpi set to 812 for the
    ''' call). Nothing its callers do shows what it did, so it does nothing.</summary>
    Public Sub dul(ByVal table As DataTable)
    End Sub

    ''' <summary>dul(drg) with drg = 2 before the word queries of DatabaseSetup's replacement run.
    ''' Nothing its callers do shows what it did, so it does nothing.</summary>
    Public Sub dul(ByVal mode As Integer)
    End Sub

    ''' <summary>RunScript without an argument (table_variables, when the viewer closes with
    ''' ShowResults False) runs the current command, as dut() does.</summary>
    Public Sub RunScript()
        ExecuteCommand(CurrentCommand)
    End Sub

    ''' <summary>PrepareTable(table) (ReportExporter.DocumentScores) stores the table under CurrentTableName,
    ''' which the caller sets just before, as its other saves there do.</summary>
    Public Sub PrepareTable(ByVal table As DataTable)
        SaveTable(table, CurrentTableName)
    End Sub

    ''' <summary>The names of the database's tables (P.Integrator): tables gets them at 0 to count,
    ''' count being the last index (-1 when there is none). The names come from the server's
    ''' catalog, INFORMATION_SCHEMA.TABLES.</summary>
    Public Sub ListTables(ByRef tables() As String, ByRef count As Integer)
        Dim sql As String = "SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES ORDER BY TABLE_NAME"
        Dim names As DataTable = GetDataTable(sql)
        count = names.Rows.Count - 1
        ReDim tables(Math.Max(count, 0))
        For i As Integer = 0 To count
            tables(i) = Convert.ToString(names.Rows(i)(0))
        Next
    End Sub

End Module
