' Stand-in for SQL Server's client (System.Data.SqlClient) over SQLite: a command runs its text
' on the SQLite connection of its SqlConnection; SQLite errors surface as SqlException.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace System.Data.SqlClient

    Public Class SqlCommand
        Implements IDisposable

        Private ReadOnly _parameters As New SqlParameterCollection()

        Public Sub New()
            Me.New(String.Empty, Nothing)
        End Sub

        Public Sub New(ByVal cmdText As String)
            Me.New(cmdText, Nothing)
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As SqlConnection)
            Me.CommandText = cmdText
            Me.Connection = connection
        End Sub

        Public Property CommandText As String

        Public Property Connection As SqlConnection

        ' Kept for the callers; SQLite runs a statement without a time limit.
        Public Property CommandTimeout As Integer = 30

        Public ReadOnly Property Parameters As SqlParameterCollection
            Get
                Return _parameters
            End Get
        End Property

        Public Function ExecuteNonQuery() As Integer
            Using command As SqliteCommand = Build()
                Try
                    Return command.ExecuteNonQuery()
                Catch ex As SqliteException
                    Throw New SqlException(ex)
                End Try
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Using command As SqliteCommand = Build()
                Try
                    Return command.ExecuteScalar()
                Catch ex As SqliteException
                    Throw New SqlException(ex)
                End Try
            End Using
        End Function

        Public Function ExecuteReader() As SqlDataReader
            Dim command As SqliteCommand = Build()
            Try
                Return New SqlDataReader(command, command.ExecuteReader())
            Catch ex As SqliteException
                command.Dispose()
                Throw New SqlException(ex)
            End Try
        End Function

        ' Nothing is held between executions: each one builds its SQLite command and releases it.
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        ' The SQLite command for this text, connection and parameters. SqlClient puts "@" before a
        ' parameter name given without it; an empty name binds to the next "?" by position.
        Friend Function Build() As SqliteCommand
            Dim command As New SqliteCommand(ToSqlite(CommandText), If(Connection Is Nothing, Nothing, Connection.Inner))
            For Each p As SqlParameter In _parameters.Items
                Dim name As String = If(p.ParameterName, String.Empty)
                If name <> String.Empty AndAlso Not name.StartsWith("@") Then name = "@" & name
                command.Parameters.Add(New SqliteParameter(name, If(p.Value, DBNull.Value)))
            Next
            Return command
        End Function

        ' SQL Server statements that SQLite does not know, in SQLite's words. Only what the
        ' program's plain SQL needs: TRUNCATE TABLE t (SimilarityAnalyzer) empties t, which SQLite
        ' writes DELETE FROM t; the server's table catalog INFORMATION_SCHEMA.TABLES (the list of
        ' tables, DataTools.ListTables) is SQLite's sqlite_master.
        Friend Shared Function ToSqlite(ByVal sql As String) As String
            If sql Is Nothing Then Return String.Empty
            sql = Regex.Replace(sql, "\bINFORMATION_SCHEMA\.TABLES\b", "(SELECT name AS TABLE_NAME, 'BASE TABLE' AS TABLE_TYPE FROM sqlite_master WHERE type = 'table')", RegexOptions.IgnoreCase)
            Return Regex.Replace(sql, "^\s*TRUNCATE\s+TABLE\b", "DELETE FROM", RegexOptions.IgnoreCase)
        End Function

    End Class

End Namespace
