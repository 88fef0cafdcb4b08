' A plain stand-in for Gigasoft ProEssentials, a renderer that is not rebuilt: the event data types
' the program's chart handlers take, with the values those handlers read.
Namespace Gigasoft.ProEssentials.EventArg

    Public Class CustomMenuEventArgs
        Inherits System.EventArgs
        Public Property MenuIndex As Integer
        Public Property SubmenuIndex As Integer
    End Class

    Public Class DataHotSpotEventArgs
        Inherits System.EventArgs
        Public Property PointIndex As Integer
    End Class

    Public Class GraphAnnotHotSpotEventArgs
        Inherits System.EventArgs
        Public Property AnnotationIndex As Integer
        Public Property DoubleClick As Boolean
    End Class

    Public Class PointHotSpotEventArgs
        Inherits System.EventArgs
        Public Property PointIndex As Integer
    End Class

    Public Class TitleHotSpotEventArgs
        Inherits System.EventArgs
    End Class

End Namespace
