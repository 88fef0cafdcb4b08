' Stand-in for SQL Server's client (System.Data.SqlClient) over SQLite: SQL Server can't be had
' here, so these types hand the work on to SQLite through Mono.Data.Sqlite.
'
' Which database file is used:
'   The connection strings the program builds are made of hidden parts and say nothing usable, so
'   the file comes from a setting on this machine, the environment variable APP_SQLITE_DB (a full
'   path to a SQLite file). When it is not set, the file is
'   <local application data folder>/App/App.sqlite (on Linux ~/.local/share/App/App.sqlite).
'   Every connection string maps to that one file, so the import, the opened project and the
'   analyses all see the same tables. The folder is created when a connection opens.
Imports System.IO
Imports Mono.Data.Sqlite

Namespace System.Data.SqlClient

    Public Class SqlConnection
        Implements IDisposable

        Friend Const FileSetting As String = "APP_SQLITE_DB"

        Private _inner As SqliteConnection

        Public Sub New()
            Me.New(String.Empty)
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Property ConnectionString As String

        Public ReadOnly Property State As ConnectionState
            Get
                If _inner Is Nothing Then Return ConnectionState.Closed
                Return _inner.State
            End Get
        End Property

        ' The open SQLite connection the commands run on (Nothing before the first Open).
        Friend ReadOnly Property Inner As SqliteConnection
            Get
                Return _inner
            End Get
        End Property

        Public Sub Open()
            ' As with SQL Server, opening a connection that is already open throws.
            If State = ConnectionState.Open Then Throw New InvalidOperationException("The connection was not closed. The connection's current state is open.")
            Dim file As String = DatabaseFile(ConnectionString)
            Directory.CreateDirectory(Path.GetDirectoryName(file))
            If _inner IsNot Nothing Then _inner.Dispose()
            Dim builder As New SqliteConnectionStringBuilder()
            builder.DataSource = file
            builder.Version = 3
            ' Each statement of the program runs on its own (no transactions), so the file is not
            ' flushed to disk after every one.
            builder.SyncMode = SynchronizationModes.Off
            _inner = New SqliteConnection(builder.ConnectionString)
            Try
                _inner.Open()
            Catch ex As SqliteException
                Throw New SqlException(ex)
            End Try
        End Sub

        Public Sub Close()
            If _inner IsNot Nothing Then _inner.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If _inner IsNot Nothing Then _inner.Dispose()
            _inner = Nothing
        End Sub

        ' The SQLite file for a connection string (see the top of this file).
        Friend Shared Function DatabaseFile(ByVal connectionString As String) As String
            Dim file As String = Environment.GetEnvironmentVariable(FileSetting)
            If String.IsNullOrEmpty(file) Then
                file = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "App", "App.sqlite")
            End If
            Return Path.GetFullPath(file)
        End Function

    End Class

End Namespace
