Imports System
Imports System.IO
Imports System.IO.Path

Module LogState

    Public LogFileName As String
    Private PathLog As String

    ''' <summary>
    ''' Shared by the whole program; nothing in this module opens or closes it.
    ''' </summary>
    Public LogWriter As StreamWriter

End Module
