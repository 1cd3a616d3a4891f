Namespace My
    Partial Friend Module MyProject
        ''' <summary>
        ''' The tool windows of the View menu under the names the main window and the tool windows
        ''' reach them by.
        ''' </summary>
        Partial Friend NotInheritable Class MyForms
            Friend ReadOnly Property InfoForm As Propiedades
                Get
                    Return Propiedades
                End Get
            End Property

            Friend ReadOnly Property ParametersForm As FractalForm2
                Get
                    Return FractalForm2
                End Get
            End Property

            Friend ReadOnly Property OrbitForm As DLGVisorJulia
                Get
                    Return DLGVisorJulia
                End Get
            End Property

            Friend ReadOnly Property AnalysisForm As DLGVisorFormulas
                Get
                    Return DLGVisorFormulas
                End Get
            End Property

            Friend ReadOnly Property StatisticsForm As SettingsForm
                Get
                    Return SettingsForm
                End Get
            End Property

            ''' <summary>
            ''' The options window also holds the last-iteration colour panel.
            ''' </summary>
            Friend ReadOnly Property ColorForm As SettingsForm
                Get
                    Return SettingsForm
                End Get
            End Property

            Friend ReadOnly Property CoordinatesForm As GridSettingsForm
                Get
                    Return GridSettingsForm
                End Get
            End Property

            ''' <summary>
            ''' The antialias window: its grid combo and its apply step.
            ''' </summary>
            Friend ReadOnly Property ToolsForm As GridSettingsForm
                Get
                    Return GridSettingsForm
                End Get
            End Property

            Friend ReadOnly Property ZoomForm As FRMTamaño
                Get
                    Return FRMTamaño
                End Get
            End Property
        End Class
    End Module
End Namespace
