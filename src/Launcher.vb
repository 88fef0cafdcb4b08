Option Strict Off
Option Explicit On
Friend NotInheritable Class Launcher

    <STAThread()>
    Shared Sub Main(ByVal args As String())
        Run(args)
    End Sub

    ' Runs the main window first, as the same instance that My.Forms hands out.
    Private Shared Sub Run(ByVal args As String())
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Application.Run(My.Forms.MainForm8)
    End Sub

End Class
