''' <summary>
''' The program's own My namespace under the names its code uses.
''' </summary>
Friend Module AppHost
    Friend Function Forms() As My.MyProject.MyForms
        Return My.Forms
    End Function

    Friend Function cig() As My.MyProject.MyForms
        Return My.Forms
    End Function

    Friend Function GetForms() As My.MyProject.MyForms
        Return My.Forms
    End Function

    Friend Function GetInstance() As My.MyProject.MyForms
        Return My.Forms
    End Function

    Friend Function Application() As Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase
        Return My.Application
    End Function

    Friend Function cie() As Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase
        Return My.Application
    End Function

    Friend Function GetApplication() As Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase
        Return My.Application
    End Function

    Friend Function GetComputer() As Microsoft.VisualBasic.Devices.Computer
        Return My.Computer
    End Function
End Module
