' Stand-in for SQL Server's client (System.Data.SqlClient) over SQLite: the parameters of a
' SqlCommand, handed on to SQLite when the command runs.
Namespace System.Data.SqlClient

    Public Class SqlParameter

        Public Sub New(ByVal parameterName As String, ByVal value As Object)
            Me.ParameterName = parameterName
            Me.Value = value
        End Sub

        Public Property ParameterName As String

        Public Property Value As Object

    End Class

    Public Class SqlParameterCollection

        Friend ReadOnly Items As New List(Of SqlParameter)

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As SqlParameter
            Dim p As New SqlParameter(parameterName, value)
            Items.Add(p)
            Return p
        End Function

        Default Public ReadOnly Property Item(ByVal index As Integer) As SqlParameter
            Get
                Return Items(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Public Sub Clear()
            Items.Clear()
        End Sub

    End Class

End Namespace
