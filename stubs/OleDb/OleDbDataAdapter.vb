' Stands in for System.Data.OleDb's OleDbDataAdapter with the Microsoft ACE provider (Windows only),
' for the one use the program makes of it: New("SELECT * FROM [sheet$]", connection) and
' Fill(table), reading one sheet of a workbook through ExcelDataReader. As with the provider's
' IMEX=1, every column is read as text; with HDR=YES the first row names the columns (an empty or
' repeated name becomes F<column number>), with HDR=NO the columns are F1, F2, ... Rows with no
' value are left out.
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports ExcelDataReader

Namespace System.Data.OleDb

    Public Class OleDbDataAdapter

        Private ReadOnly selectText As String
        Private ReadOnly connection As OleDbConnection

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            selectText = selectCommandText
            connection = selectConnection
        End Sub

        ''' <summary>Adds the sheet's rows to table (its columns first, where missing); returns the row count.</summary>
        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Dim m As Match = Regex.Match(selectText, "^\s*SELECT\s+\*\s+FROM\s+\[(.+)\]\s*$", RegexOptions.IgnoreCase)
            If Not m.Success Then Throw New NotSupportedException(selectText)
            Dim sheet As String = m.Groups(1).Value
            If sheet.Length > 1 AndAlso sheet.StartsWith("'") AndAlso sheet.EndsWith("'") Then
                sheet = sheet.Substring(1, sheet.Length - 2).Replace("''", "'")
            End If
            If sheet.EndsWith("$") Then sheet = sheet.Substring(0, sheet.Length - 1)

            Dim rows As New List(Of Object())
            Dim found As Boolean = False
            Using stream As FileStream = File.Open(connection.WorkbookPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using reader As IExcelDataReader = ExcelReaderFactory.CreateReader(stream)
                    Do
                        If String.Equals(reader.Name, sheet, StringComparison.OrdinalIgnoreCase) Then
                            found = True
                            While reader.Read()
                                Dim values(reader.FieldCount - 1) As Object
                                For i As Integer = 0 To reader.FieldCount - 1
                                    values(i) = reader.GetValue(i)
                                Next
                                rows.Add(values)
                            End While
                            Exit Do
                        End If
                    Loop While reader.NextResult()
                End Using
            End Using
            If Not found Then Throw New InvalidOperationException("The sheet '" & sheet & "' does not exist in " & connection.WorkbookPath & ".")

            Dim width As Integer = 0
            For Each values As Object() In rows
                width = Math.Max(width, values.Length)
            Next
            Dim names As New List(Of String)
            For i As Integer = 0 To width - 1
                Dim name As String = String.Empty
                If connection.FirstRowHasNames AndAlso rows.Count > 0 AndAlso i < rows(0).Length Then name = TextOf(rows(0)(i)).Trim()
                If name = String.Empty OrElse names.Contains(name, StringComparer.OrdinalIgnoreCase) Then name = "F" & (i + 1).ToString(CultureInfo.InvariantCulture)
                names.Add(name)
                If Not dataTable.Columns.Contains(name) Then dataTable.Columns.Add(name, GetType(String))
            Next
            If connection.FirstRowHasNames AndAlso rows.Count > 0 Then rows.RemoveAt(0)

            Dim added As Integer = 0
            For Each values As Object() In rows
                Dim row As DataRow = dataTable.NewRow()
                Dim empty As Boolean = True
                For i As Integer = 0 To values.Length - 1
                    Dim text As String = TextOf(values(i))
                    If text <> String.Empty Then
                        row(names(i)) = text
                        empty = False
                    End If
                Next
                If Not empty Then
                    dataTable.Rows.Add(row)
                    added += 1
                End If
            Next
            Return added
        End Function

        Private Shared Function TextOf(ByVal value As Object) As String
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return String.Empty
            Return Convert.ToString(value, CultureInfo.InvariantCulture)
        End Function

    End Class

End Namespace
