Namespace My
    Partial Friend Module MyProject
        Partial Friend NotInheritable Class MyForms
            ''' <summary>
            ''' The image codec lookup, reached as AppHost.Forms.ImageTools.
            ''' </summary>
            Friend ReadOnly Property ImageTools As Global.ExploradorFF.ImageTools
                Get
                    Return New Global.ExploradorFF.ImageTools()
                End Get
            End Property
        End Class
    End Module
End Namespace
