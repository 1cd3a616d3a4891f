Partial Friend NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    Dim _windowState As FormWindowState = FormWindowState.Normal
    Friend ActiveChild As FractalForm = AppHost.cig().cpj()

    ''' <summary>
    ''' These start as empty arrays, not Nothing, so Length and For Each work before anything is
    ''' loaded.
    ''' </summary>
    Friend ChildTags As String()() = New String(-1)() {}
    Friend _filters As String() = New String(-1) {}
    Friend _history As String() = New String(-1) {}
    Friend _extensions As String() = New String(-1) {}
    Friend History As New FractalRenderer(CType(1, FractalRenderer.ZoomMode), 30)
    Dim _isReady As Boolean = True
    ''' <summary>
    ''' Command() returns the raw argument text after the program name.
    ''' </summary>
    Friend _commandLine As String = Command()
    ''' <summary>
    ''' Each ratio table holds 13 sizes that grow in fixed steps and end at a 2048-wide entry (2184
    ''' for 3:2), so one index can pick a comparable size across ratios.
    ''' </summary>
    Friend SquareSizes As Size() = New Size() {New Size(160, 160), New Size(320, 320), New Size(480, 480), New Size(640, 640), New Size(800, 800), New Size(960, 960), New Size(1120, 1120), New Size(1280, 1280), New Size(1440, 1440), New Size(1600, 1600), New Size(1760, 1760), New Size(1920, 1920), New Size(2048, 2048)}
    Friend Sizes4x3 As Size() = New Size() {New Size(160, 120), New Size(320, 240), New Size(480, 360), New Size(640, 480), New Size(800, 600), New Size(960, 720), New Size(1120, 840), New Size(1280, 960), New Size(1440, 1080), New Size(1600, 1200), New Size(1760, 1320), New Size(1920, 1440), New Size(2048, 1536)}
    ''' <summary>
    ''' Widths step by 168 rather than 160 so every height is a whole number, e.g. 168 × 2 / 3 =
    ''' 112.
    ''' </summary>
    Friend Sizes3x2 As Size() = New Size() {New Size(168, 112), New Size(336, 224), New Size(504, 336), New Size(672, 448), New Size(840, 560), New Size(1008, 672), New Size(1176, 784), New Size(1344, 896), New Size(1512, 1008), New Size(1680, 1120), New Size(1848, 1232), New Size(2016, 1344), New Size(2184, 1456)}
    Friend Sizes16x10 As Size() = New Size() {New Size(160, 100), New Size(320, 200), New Size(480, 300), New Size(640, 400), New Size(800, 500), New Size(960, 600), New Size(1120, 700), New Size(1280, 800), New Size(1440, 900), New Size(1600, 1000), New Size(1760, 1100), New Size(1920, 1200), New Size(2048, 1300)}
    Friend Sizes16x9 As Size() = New Size() {New Size(160, 90), New Size(320, 180), New Size(480, 270), New Size(640, 360), New Size(800, 450), New Size(960, 540), New Size(1120, 630), New Size(1280, 720), New Size(1440, 810), New Size(1600, 900), New Size(1760, 990), New Size(1920, 1080), New Size(2048, 1152)}
    Friend _resourceNames() As String = {StringDecoder.GetText(-671536400), StringDecoder.GetText(-671536389), StringDecoder.GetText(-671536443), StringDecoder.GetText(-671536407), StringDecoder.GetText(-671536489), StringDecoder.GetText(-671536499)}

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The designer container may be Nothing, and it is disposed only on an explicit Dispose.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
