' Stand-in for SQL Server's client (System.Data.SqlClient) over SQLite: fills DataTables and
' DataSets from a SELECT run by SQLite; SQLite errors surface as SqlException.
Imports Mono.Data.Sqlite

Namespace System.Data.SqlClient

    Public Class SqlDataAdapter
        Implements IDisposable

        Public Sub New()
        End Sub

        Public Sub New(ByVal selectCommand As SqlCommand)
            Me.SelectCommand = selectCommand
        End Sub

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As SqlConnection)
            Me.SelectCommand = New SqlCommand(selectCommandText, selectConnection)
        End Sub

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnectionString As String)
            Me.SelectCommand = New SqlCommand(selectCommandText, New SqlConnection(selectConnectionString))
        End Sub

        Public Property SelectCommand As SqlCommand

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Return Run(Function(adapter) adapter.Fill(dataTable))
        End Function

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Return Run(Function(adapter) adapter.Fill(dataSet))
        End Function

        ' As with SQL Server, a closed connection is opened for the fill and closed after it; an
        ' open one is left open.
        Private Function Run(ByVal fill As Func(Of SqliteDataAdapter, Integer)) As Integer
            Dim connection As SqlConnection = SelectCommand.Connection
            Dim opened As Boolean = False
            If connection IsNot Nothing AndAlso connection.State <> ConnectionState.Open Then
                connection.Open()
                opened = True
            End If
            Try
                Using command As SqliteCommand = SelectCommand.Build(), adapter As New SqliteDataAdapter(command)
                    Return fill(adapter)
                End Using
            Catch ex As SqliteException
                Throw New SqlException(ex)
            Finally
                If opened Then connection.Close()
            End Try
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

End Namespace
