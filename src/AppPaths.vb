''' <summary>
''' Rutas de carpetas de la aplicación.
''' </summary>
Friend Module AppPaths
    ''' <summary>
    ''' Each path is a parent path plus a fragment from StringDecoder.GetText, so the folders form a
    ''' tree under the startup folder. Module fields are initialized in declaration order, so a
    ''' parent must stay declared above every child that reads it; otherwise the child would see
    ''' Nothing and get only its own fragment.
    ''' </summary>
    Private _rootDirectory As String = Application.StartupPath & StringDecoder.GetText(-671538134)
    Friend ExportDirectory As String = _rootDirectory & StringDecoder.GetText(-671524608)
    Private _dataDirectory As String = _rootDirectory & StringDecoder.GetText(-671524591)
    Friend _dataBackupDirectory As String = _dataDirectory & StringDecoder.GetText(-671524577)
    Friend _dataTempDirectory As String = _dataDirectory & StringDecoder.GetText(-671524491)
    Friend ImageDirectory As String = _rootDirectory & StringDecoder.GetText(-671524536)
    Friend ReportDirectory As String = _rootDirectory & StringDecoder.GetText(-671524513)
    ''' <summary>
    ''' PresetDirectory and ResourcePresetDirectory pass the same GetText argument, and so do the
    ''' two report paths; each pair differs only in its parent folder.
    ''' </summary>
    Friend PresetDirectory As String = _rootDirectory & StringDecoder.GetText(-671524686)
    Friend ExampleDirectory As String = _rootDirectory & StringDecoder.GetText(-671524733)
    Friend _resourceDirectory As String = _rootDirectory & StringDecoder.GetText(-671524717)
    Friend ResourceIconDirectory As String = _resourceDirectory & StringDecoder.GetText(-671524637)
    Friend ResourceReportDirectory As String = _resourceDirectory & StringDecoder.GetText(-671524513)
    Friend ResourcePresetDirectory As String = _resourceDirectory & StringDecoder.GetText(-671524686)
    Friend ResourceFontDirectory As String = _resourceDirectory & StringDecoder.GetText(-671524617)
    Friend _resourceTemplateDirectory As String = _resourceDirectory & StringDecoder.GetText(-671524656)
    Friend TemplateImageDirectory As String = _resourceTemplateDirectory & StringDecoder.GetText(-671524830)
    Friend TemplateTextDirectory As String = _resourceTemplateDirectory & StringDecoder.GetText(-671524816)
    ''' <summary>
    ''' The library tree hangs directly off the startup folder, not off _rootDirectory, so it sits
    ''' beside the root tree rather than inside it.
    ''' </summary>
    Private _libraryDirectory As String = Application.StartupPath & StringDecoder.GetText(-671537955)
    Friend LibraryDataDirectory As String = _libraryDirectory & StringDecoder.GetText(-671524862)
    Friend LibraryPresetDirectory As String = _libraryDirectory & StringDecoder.GetText(-671524846)

    ''' <summary>
    ''' Points each open and save dialog at its library folder. Touching My.Forms creates a form's
    ''' default instance if it doesn't exist yet, so calling this also builds those forms.
    ''' </summary>
    Friend Sub ApplyInitialDirectories()
        My.Forms.PresetsForm.OpenPresetDialog.InitialDirectory = LibraryPresetDirectory
        My.Forms.PresetManagerForm.SavePresetDialog.InitialDirectory = LibraryPresetDirectory
        My.Forms.GalleryForm.OpenGalleryDialog.InitialDirectory = _libraryDirectory
        My.Forms.GalleryForm.SaveGalleryDialog.InitialDirectory = _libraryDirectory
        My.Forms.GalleryForm.OpenDataDialog.InitialDirectory = LibraryDataDirectory
        My.Forms.DataForm.OpenDataDialog.InitialDirectory = LibraryDataDirectory
    End Sub
End Module
