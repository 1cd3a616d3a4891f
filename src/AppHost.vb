''' <summary>
''' The program's own My namespace under the names its code uses. A class rather than a module,
''' so that its Application does not hide System.Windows.Forms.Application from unqualified code.
''' </summary>
Friend NotInheritable Class AppHost
    Friend Shared Function Forms() As My.MyProject.MyForms
        Return My.Forms
    End Function

    Friend Shared Function GetForms() As My.MyProject.MyForms
        Return My.Forms
    End Function

    Friend Shared Function GetInstance() As My.MyProject.MyForms
        Return My.Forms
    End Function

    Friend Shared Function Application() As Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase
        Return My.Application
    End Function

    Friend Shared Function GetApplication() As Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase
        Return My.Application
    End Function

    Friend Shared Function GetComputer() As Microsoft.VisualBasic.Devices.Computer
        Return My.Computer
    End Function
End Class
