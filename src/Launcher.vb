Option Strict Off
Option Explicit On
Friend NotInheritable Class Launcher

    Private Shared Sub Run(ByVal args As String())
    End Sub

End Class
