' Stand-in for SQL Server's client (System.Data.SqlClient) over SQLite: the error the program
' catches. Every SQLite error from the stand-in reaches the caller as a SqlException carrying
' SQLite's message (and the SQLite error as InnerException).
Namespace System.Data.SqlClient

    <Serializable>
    Public NotInheritable Class SqlException
        Inherits System.Data.Common.DbException

        Friend Sub New(ByVal inner As Exception)
            MyBase.New(inner.Message, inner)
        End Sub

    End Class

End Namespace
