' Stand-in for SQL Server's client (System.Data.SqlClient) over SQLite: reads the rows of a
' SqlCommand.ExecuteReader from SQLite; SQLite errors surface as SqlException.
Imports Mono.Data.Sqlite

Namespace System.Data.SqlClient

    Public Class SqlDataReader
        Implements IDisposable

        Private ReadOnly _command As SqliteCommand
        Private ReadOnly _reader As SqliteDataReader

        Friend Sub New(ByVal command As SqliteCommand, ByVal reader As SqliteDataReader)
            _command = command
            _reader = reader
        End Sub

        Public Function Read() As Boolean
            Try
                Return _reader.Read()
            Catch ex As SqliteException
                Throw New SqlException(ex)
            End Try
        End Function

        Public ReadOnly Property HasRows As Boolean
            Get
                Return _reader.HasRows
            End Get
        End Property

        Public ReadOnly Property FieldCount As Integer
            Get
                Return _reader.FieldCount
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal i As Integer) As Object
            Get
                Return _reader.GetValue(i)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return _reader.GetValue(_reader.GetOrdinal(name))
            End Get
        End Property

        Public Function GetName(ByVal i As Integer) As String
            Return _reader.GetName(i)
        End Function

        Public Function GetValue(ByVal i As Integer) As Object
            Return _reader.GetValue(i)
        End Function

        Public Function IsDBNull(ByVal i As Integer) As Boolean
            Return _reader.IsDBNull(i)
        End Function

        Public Sub Close()
            _reader.Close()
            _command.Dispose()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

    End Class

End Namespace
