' Stands in for System.Data.OleDb's OleDbConnection and OleDbSchemaGuid with the Microsoft ACE
' provider (Windows only), for the uses the program makes of them: listing a workbook's sheets
' (New(connection string), Open, GetOleDbSchemaTable(OleDbSchemaGuid.Tables, restrictions), Close)
' and reading one sheet (OleDbDataAdapter.vb). The workbook (.xls, .xlsx, .xlsb) is read by
' ExcelDataReader. A type declared in source wins over the framework's type of the same name.
Imports System.Data.Common
Imports System.IO
Imports ExcelDataReader

Namespace System.Data.OleDb

    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
    End Class

    Public Class OleDbConnection
        Implements IDisposable

        Private ReadOnly dataSource As String
        Private ReadOnly headerRow As Boolean = True
        Private sheetNames As List(Of String)

        Public Sub New(ByVal connectionString As String)
            Dim parts As New DbConnectionStringBuilder()
            parts.ConnectionString = connectionString
            Dim value As Object = Nothing
            If parts.TryGetValue("Data Source", value) Then dataSource = CStr(value)
            ' Extended Properties "...;HDR=NO;..." reads the first row as data (the provider's default is YES).
            If parts.TryGetValue("Extended Properties", value) Then
                headerRow = Not CStr(value).ToUpperInvariant().Replace(" ", "").Contains("HDR=NO")
            End If
        End Sub

        ' The workbook file and whether its first row names the columns, for OleDbDataAdapter.
        Friend ReadOnly Property WorkbookPath As String
            Get
                Return dataSource
            End Get
        End Property

        Friend ReadOnly Property FirstRowHasNames As Boolean
            Get
                Return headerRow
            End Get
        End Property

        ''' <summary>Reads the names of the workbook's sheets; a missing or unreadable file throws.</summary>
        Public Sub Open()
            Dim names As New List(Of String)
            Using stream As FileStream = File.Open(dataSource, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using reader As IExcelDataReader = ExcelReaderFactory.CreateReader(stream)
                    Do
                        names.Add(reader.Name)
                    Loop While reader.NextResult()
                End Using
            End Using
            sheetNames = names
        End Sub

        Public Sub Close()
            sheetNames = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

        ''' <summary>
        ''' The Tables schema: TABLE_CATALOG, TABLE_SCHEMA, TABLE_NAME, TABLE_TYPE, one row per
        ''' sheet, named as the provider names them ("Sheet1$", quoted when the name holds other
        ''' characters than letters, digits and underscores) and sorted by name. A restriction that
        ''' is not Nothing keeps only the rows whose column of the same position equals it.
        ''' </summary>
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
            If sheetNames Is Nothing Then Throw New InvalidOperationException("The connection is not open.")
            If schema <> OleDbSchemaGuid.Tables Then Throw New NotSupportedException(schema.ToString())
            Dim table As New DataTable("Tables")
            For Each column As String In {"TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "TABLE_TYPE"}
                table.Columns.Add(column, GetType(String))
            Next
            Dim names As New List(Of String)
            For Each sheet As String In sheetNames
                Dim name As String = sheet & "$"
                For Each c As Char In sheet
                    If Not (Char.IsLetterOrDigit(c) OrElse c = "_"c) Then
                        name = "'" & sheet.Replace("'", "''") & "$'"
                        Exit For
                    End If
                Next
                names.Add(name)
            Next
            names.Sort(StringComparer.OrdinalIgnoreCase)
            For Each name As String In names
                Dim row As Object() = {DBNull.Value, DBNull.Value, name, "TABLE"}
                Dim kept As Boolean = True
                If restrictions IsNot Nothing Then
                    For i As Integer = 0 To Math.Min(restrictions.Length, row.Length) - 1
                        If restrictions(i) IsNot Nothing AndAlso Not restrictions(i).Equals(row(i)) Then kept = False
                    Next
                End If
                If kept Then table.Rows.Add(row)
            Next
            Return table
        End Function

    End Class

End Namespace
