Option Strict On
Option Explicit On

Namespace My.Resources
    ''' <summary>
    ''' The texts of My/Resources.resx.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("ExploradorFF.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property simbolo_Asterisco() As String
            Get
                Return ResourceManager.GetString("simbolo_Asterisco")
            End Get
        End Property

        Friend ReadOnly Property strCroppage() As String
            Get
                Return ResourceManager.GetString("strCroppage")
            End Get
        End Property

        Friend ReadOnly Property strCroppageScaric() As String
            Get
                Return ResourceManager.GetString("strCroppageScaric")
            End Get
        End Property

        Friend ReadOnly Property stricorafffsu() As String
            Get
                Return ResourceManager.GetString("stricorafffsu")
            End Get
        End Property
    End Module
End Namespace
