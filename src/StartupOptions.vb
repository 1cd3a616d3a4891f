''' <summary>
''' The startup line: the language token, the import options (ImportAutoRender, ImportSaveOutput,
''' ImportWizard) and the names of the points drawn at start, kept as one line in the file at
''' AppPaths.ExportDirectory. PointsEditorForm edits it.
''' </summary>
Friend NotInheritable Class StartupOptions
    ''' <summary>
    ''' The line as last read from the file or written by the editor.
    ''' </summary>
    Friend StartupLine As String = String.Empty

    ''' <summary>
    ''' The tokens of the line that are not point names.
    ''' </summary>
    Friend IgnoredTokens As String() = New String() {"ES-ES", "EN-UK", "ImportAutoRender", "ImportSaveOutput", "ImportWizard"}

    ''' <summary>
    ''' The import options as the line holds them.
    ''' </summary>
    Friend AutoRenderCheck As New CheckBox
    Friend AutoSaveImageCheck As New CheckBox

    Friend Sub New()
        If IO.File.Exists(AppPaths.ExportDirectory) Then
            StartupLine = IO.File.ReadAllLines(AppPaths.ExportDirectory).FirstOrDefault()
            If IsNothing(StartupLine) Then StartupLine = String.Empty
        End If
        AutoRenderCheck.Checked = InStr(StartupLine, "ImportAutoRender", CompareMethod.Binary) > 0
        AutoSaveImageCheck.Checked = InStr(StartupLine, "ImportSaveOutput", CompareMethod.Binary) > 0
    End Sub

    ''' <summary>
    ''' The pieces of the line that may name points, upper-cased and trimmed: the tokens taken out,
    ''' the rest split on ''. The editor selects and the start opens the points they name.
    ''' </summary>
    Friend Function PointNames() As String()
        Dim line As String = UCase(StartupLine)
        For Each token As String In IgnoredTokens
            line = Replace(line, UCase(token), String.Empty)
        Next
        Return Split(line, "''").Select(Function(piece) Trim(piece)).ToArray()
    End Function

    ''' <summary>
    ''' The recorded points (the main window's point records; column 0 the name, 7 the kind).
    ''' </summary>
    Friend ReadOnly Property PointsData As String()()
        Get
            Return AppHost.Forms.MainForm.ChildTags
        End Get
    End Property
End Class
