Namespace My
    Partial Friend Module MyProject
        ''' <summary>
        ''' The parameter-file dialogs and the point library under the names the program reaches
        ''' them by.
        ''' </summary>
        Partial Friend NotInheritable Class MyForms
            Private _startupOptions As StartupOptions
            Private _importService As ImportService

            ''' <summary>
            ''' The startup line the points editor edits.
            ''' </summary>
            Friend ReadOnly Property StartupOptions As StartupOptions
                Get
                    If IsNothing(_startupOptions) Then _startupOptions = New StartupOptions
                    Return _startupOptions
                End Get
            End Property

            ''' <summary>
            ''' The point library: its thumbnails and its list of points.
            ''' </summary>
            Friend ReadOnly Property MainViewer As ImageLibraryForm
                Get
                    Return ImageLibraryForm
                End Get
            End Property

            Friend ReadOnly Property BookmarksForm As ImageLibraryForm
                Get
                    Return ImageLibraryForm
                End Get
            End Property

            ''' <summary>
            ''' The library's file dialogs: palettes (gallery) and images (data).
            ''' </summary>
            Friend ReadOnly Property GalleryForm As ImageLibraryForm
                Get
                    Return ImageLibraryForm
                End Get
            End Property

            Friend ReadOnly Property DataForm As ImageLibraryForm
                Get
                    Return ImageLibraryForm
                End Get
            End Property

            ''' <summary>
            ''' The import dialog opens the parameter packages.
            ''' </summary>
            Friend ReadOnly Property PresetsForm As ImportForm
                Get
                    Return ImportForm
                End Get
            End Property

            ''' <summary>
            ''' The export dialog saves the parameter packages.
            ''' </summary>
            Friend ReadOnly Property PresetManagerForm As ParametersExportForm
                Get
                    Return ParametersExportForm
                End Get
            End Property

            ''' <summary>
            ''' The one place that turns parameter records back into fractal windows.
            ''' </summary>
            Friend ReadOnly Property ImportService As ImportService
                Get
                    If IsNothing(_importService) Then _importService = New ImportService
                    Return _importService
                End Get
            End Property

        End Class
    End Module
End Namespace
