' The renamed My namespace. Every container name that the code uses (fbc, Forms, Instance, Dialogs,
' Current, ...) hands out the one shared set of form instances, My.Forms, where each form is made
' anew when it is Nothing or disposed. The aliases below point each other name at that instance.
Friend Module FormHost

    Public ReadOnly Property fbc As My.MyProject.MyForms
        Get
            Return My.Forms
        End Get
    End Property

    Public ReadOnly Property Forms As My.MyProject.MyForms
        Get
            Return My.Forms
        End Get
    End Property

    Public ReadOnly Property Instance As My.MyProject.MyForms
        Get
            Return My.Forms
        End Get
    End Property

    Public ReadOnly Property Dialogs As My.MyProject.MyForms
        Get
            Return My.Forms
        End Get
    End Property

    Public ReadOnly Property Current As My.MyProject.MyForms
        Get
            Return My.Forms
        End Get
    End Property

    Public ReadOnly Property Astuce As My.MyProject.MyForms
        Get
            Return My.Forms
        End Get
    End Property

    Public ReadOnly Property MainWindow As My.MyProject.MyForms
        Get
            Return My.Forms
        End Get
    End Property

    Public ReadOnly Property MainForm As My.MyProject.MyForms
        Get
            Return My.Forms
        End Get
    End Property

    Public Function GetForms() As My.MyProject.MyForms
        Return My.Forms
    End Function

    Public Function GetInstance() As My.MyProject.MyForms
        Return My.Forms
    End Function

    Public Function GetMainForm() As My.MyProject.MyForms
        Return My.Forms
    End Function

    Public Function [Default]() As My.MyProject.MyForms
        Return My.Forms
    End Function

    Public ReadOnly Property eav As Microsoft.VisualBasic.Devices.Computer
        Get
            Return My.Computer
        End Get
    End Property

    Public Function GetComputer() As Microsoft.VisualBasic.Devices.Computer
        Return My.Computer
    End Function

End Module
