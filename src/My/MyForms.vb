Namespace My
    Partial Friend Module MyProject
        ''' <summary>
        ''' The names under which the program's code reaches its forms.
        ''' </summary>
        Partial Friend NotInheritable Class MyForms
            ''' <summary>
            ''' GetMainForm, GetExplorer, GetMainMenu, GetOptionsForm and GetStatusForm all return
            ''' the MainForm property. Code that reaches the main window under any of these five
            ''' names therefore works on whatever single object that property gives back, not on a
            ''' separate window per name.
            ''' </summary>
            Friend ReadOnly Property GetMainForm As MainForm
                Get
                    Return MainForm
                End Get
            End Property

            Friend ReadOnly Property GetExplorer As MainForm
                Get
                    Return MainForm
                End Get
            End Property

            ''' <summary>
            ''' This returns the same FractalForm2 property that ParametersForm returns, so both
            ''' names lead to one parameters window.
            ''' </summary>
            Friend ReadOnly Property GetMenuForm As FractalForm2
                Get
                    Return FractalForm2
                End Get
            End Property

            Friend ReadOnly Property GetMainMenu As MainForm
                Get
                    Return MainForm
                End Get
            End Property

            Friend ReadOnly Property GetOptionsForm As MainForm
                Get
                    Return MainForm
                End Get
            End Property

            Friend ReadOnly Property GetStatusForm As MainForm
                Get
                    Return MainForm
                End Get
            End Property

            ''' <summary>
            ''' The splash screen shows the progress of the start: the first fractal's render
            ''' (ProgressValue) and the recovery of hibernated renders (ProgressText/Percent).
            ''' </summary>
            Friend ReadOnly Property GetPreviewForm As SplashForm
                Get
                    Return SplashForm
                End Get
            End Property

            ''' <summary>
            ''' Despite the similar name, PreviewForm returns Propiedades, which is the window
            ''' InfoForm also returns. GetPreviewForm, by contrast, returns SplashForm.
            ''' </summary>
            Friend ReadOnly Property PreviewForm As Propiedades
                Get
                    Return Propiedades
                End Get
            End Property

            ''' <summary>
            ''' ProgressForm and GetPreviewForm are two names for the SplashForm property, so values
            ''' set through either name reach the same splash window.
            ''' </summary>
            Friend ReadOnly Property ProgressForm As SplashForm
                Get
                    Return SplashForm
                End Get
            End Property

            ''' <summary>
            ''' This returns DLGVisorJulia, the same window OrbitForm returns.
            ''' </summary>
            Friend ReadOnly Property OverviewForm As DLGVisorJulia
                Get
                    Return DLGVisorJulia
                End Get
            End Property
        End Class
    End Module
End Namespace
