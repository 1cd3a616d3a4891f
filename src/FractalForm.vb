' Hosts a fractal image in a docked picture box and holds the rendering parameters in fields that
' other code fills before the form loads. On load, the client area is sized from either the fixed
' user dimensions or from the escape radius and the screen DPI. The form then adopts the user's
' bitmap or creates a blank canvas, fills in any empty palettes and starts the first render.
' Dispose releases the pens and bitmaps that the form owns. The mask helpers convert a Boolean
' array to a digit string and back.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class FractalForm
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed objects are released only on the disposing path; each one is checked for Nothing
        ' because it may never have been created.
        If disposing Then
            If _gridPen IsNot Nothing Then
                _gridPen.Dispose()
            End If
            If _borderPen IsNot Nothing Then
                _borderPen.Dispose()
            End If
            If _selectionPen IsNot Nothing Then
                _selectionPen.Dispose()
            End If
            If _guidePen IsNot Nothing Then
                _guidePen.Dispose()
            End If
            If _handlePen IsNot Nothing Then
                _handlePen.Dispose()
            End If
            If _dashPen IsNot Nothing Then
                _dashPen.Dispose()
            End If
            ' Canvas is not released here; when a user image was supplied, Canvas is that same
            ' bitmap object.
            If OverlayBitmap IsNot Nothing Then
                OverlayBitmap.Dispose()
            End If
            If Snapshot IsNot Nothing Then
                Snapshot.Dispose()
            End If
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim componentResources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FractalForm))
        Me._pictureCanvas = New System.Windows.Forms.PictureBox()
        CType(Me._pictureCanvas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_pictureCanvas
        '
        Me._pictureCanvas.BackColor = System.Drawing.Color.Black
        Me._pictureCanvas.Dock = System.Windows.Forms.DockStyle.Fill
        Me._pictureCanvas.Location = New System.Drawing.Point(0, 0)
        Me._pictureCanvas.Name = "PBLienzo"
        Me._pictureCanvas.Size = New System.Drawing.Size(142, 142)
        Me._pictureCanvas.TabIndex = 0
        Me._pictureCanvas.TabStop = False
        '
        'FractalForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(142, 142)
        Me.Controls.Add(Me._pictureCanvas)
        Me.Icon = CType(componentResources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(20, 20)
        Me.Name = "FractalForm"
        Me.Text = "·· LienzoFF ··"
        Me.TopMost = True
        Me.TransparencyKey = System.Drawing.Color.White
        CType(Me._pictureCanvas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents _pictureCanvas As System.Windows.Forms.PictureBox

#Region "Declaraciones"
    Private Resources As System.Resources.ResourceManager = LocalizationSettings.Resources

    'Variables principales
    Friend FixedWidth, FixedHeight As Integer 'dimensiones de la imagen del usuario
    ''' <summary>
    ''' Shadows hides the Form's own BackgroundImage property, so this field is unrelated to the
    ''' form's painted background.
    ''' </summary>
    Friend Shadows BackgroundImage As Bitmap 'imagen proporcionada por el usuario
    Friend EscapeRadius As Integer
    Friend OffsetX, OffsetY, ImagMin, ImagMax As Double
    Friend MaxIterations As Integer
    Friend Exponent As Double
    Friend ActiveTool As FractalKind
    Friend UseInteriorColor As Boolean
    Friend InteriorColor As Color
    Friend RefreshWhileRendering, SaveSnapshots As Boolean

    Friend InitialValue, Relaxation As Complex
    Friend Momentum, Offset As Complex
    ''' <summary>
    ''' The default holds a single root at the origin, so the array is never empty before other code
    ''' replaces it.
    ''' </summary>
    Friend Roots() As RootLocator.Root = {New RootLocator.Root(New Complex(0, 0), 0)}
    Friend Mode As RepeatChoice, Quality As ColorizeMode
    Friend Samples As Byte
    Friend Caption As String, Mask() As Boolean
    Private _isInitialized As Boolean
    Friend CancelRequested As Boolean
    Friend CurrentColumn As Integer
    Friend IsSelected As Boolean
    Public BatchMode, CloseLocked As Boolean

    Friend MinReal, MaxReal, MinImaginary, MaxImaginary As Double
    Friend StartX, StartY, EndX As Double
    Friend EndY As Double
    Friend GripTop As New FractalRenderer(FractalRenderer.ZoomMode.Parameters, 30), GripRight As New FractalRenderer(FractalRenderer.ZoomMode.Parameters, 30), GripBottom As New FractalRenderer(FractalRenderer.ZoomMode.Parameters, 30), GripLeft As New FractalRenderer(FractalRenderer.ZoomMode.Parameters, 30), GripCenter As New FractalRenderer(FractalRenderer.ZoomMode.Parameters, 30), _
           GripNorth As New FractalRenderer(FractalRenderer.ZoomMode.Parameters, 30), GripSouth As New FractalRenderer(FractalRenderer.ZoomMode.Parameters, 30)
    Friend IsDirty As Boolean
    Friend IsMoving As Boolean

    Private RestoreMaximized As Boolean
    Friend Canvas, OverlayBitmap As Bitmap
    Friend DrawingSurface As Graphics
    Friend IsBusy As Boolean
    Friend CursorX, CursorY As Integer
    Friend DragEndX, DragEndY As Integer

    'Pens
    Private _gridPen As New Pen(Color.Black), _borderPen As New Pen(Color.Black), _selectionPen As New Pen(Color.Black), _guidePen As New Pen(Color.Black), _handlePen As New Pen(Color.Black), _dashPen As New Pen(Color.Black)

    'Rectangles
    Private _sourceRect, _targetRect As Rectangle
    ' The drag markers: 4 pixels a side, placed 2 pixels up and left of their point.
    Private _clipRect, _previewRect As New Rectangle(0, 0, 4, 4)

    'Points
    Private _anchorPoint, _startPoint, _endPoint, _cursorPoint As Point
#End Region

    Friend CanvasSize As Size
    Friend Palette As ColorPalettes.Palette
    Friend ColorMap As ColorPalettes.Palette

    Friend PaletteOffset As Integer
    Friend Mode2 As KindTextConverter.ItemKind
    Friend Preview As Complex
    Friend SelectionRadius As Double
    Friend FallbackColor As Color
    Friend BitmapFileName As String
    Friend Snapshot As Bitmap
    Friend Revision As Integer
    Friend Author As String

    Friend Cells()() As Integer
    Friend GreenHits()() As Integer
    Friend BlueHits()() As Integer
    Friend MaxCellHits, MaxGreenHits, MaxBlueHits As Integer
    Friend StatusParts As String()

    Friend CenterPoint As New Complex(0, 0)
    Friend Footer As Complex

    Friend Label As String

    Friend Function MaskToString(ByVal values As Boolean()) As String
        ' A Nothing argument falls back to the form's own Mask field.
        If IsNothing(values) Then
            values = Mask
        End If
        Dim result As String = Nothing
        ' The counter is a Byte, so the array may hold at most 256 entries. A longer array
        ' makes CByte throw OverflowException; an empty one writes nothing.
        If values.Length > 0 Then
            For index As Byte = 0 To CByte(values.Length - 1)
                ' CInt(True) is -1 in Visual Basic, so Math.Abs turns True into "1" and False into
                ' "0"; {True, False, True} becomes "101".
                result &= CStr(Math.Abs(CInt(values(index))))
            Next
        End If
        ' An empty array returns Nothing, not an empty string, because result is never assigned.
        Return result
    End Function

    Friend Function StringToMask(ByVal text As String) As Boolean()
        ' Starting from a zero-length array means empty or fully filtered text yields an empty
        ' array rather than Nothing.
        Dim result As Boolean() = New Boolean(-1) {}
        ' The Byte counter means the text may hold at most 256 characters, or CByte throws.
        If text.Length > 0 Then
            For index As Byte = 0 To CByte(text.Length - 1)
                ' Characters matching neither decoded text are skipped, so separators or stray
                ' characters do not create entries.
                If CStr(text(index)) = StringDecoder.GetText(-671533280) Or CStr(text(index)) = StringDecoder.GetText(-671544875) Then
                    ' The array grows by one slot for each accepted character, which keeps entries
                    ' in the order they appear in the text.
                    ReDim Preserve result(result.Length)
                    ' The character is parsed as a byte and then converted to Boolean, so any
                    ' nonzero digit becomes True.
                    result(result.Length - 1) = CBool(Byte.Parse(CStr(text(index)), System.Globalization.CultureInfo.InvariantCulture))
                End If
            Next
        End If
        Return result
    End Function

    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' The first two status parts start empty; the third joins a decoded prefix to Author.
        StatusParts = New String() {String.Empty, String.Empty, StringDecoder.GetText(-671539252) & Author}
        ' The keys are wired to the picture box because it fills the form and receives the input.
        AddHandler _pictureCanvas.KeyDown, AddressOf HandleKeyDown
        AddHandler _pictureCanvas.KeyUp, AddressOf HandleKeyUp
        _borderPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        _selectionPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        _guidePen.DashPattern = New Single() {7.0!, 7.0!}
        _handlePen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        _dashPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        ShowIcon = False
        FillFormulaParameters()
        Dim width As Integer = 0
        Dim height As Integer = 0
        ' The one-pixel bitmap exists only to read the DPI and is disposed once the size has been
        ' computed.
        Canvas = New Bitmap(1, 1, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
        ' Under Mono a new bitmap reports 0 DPI, which would size the window to nothing: it is
        ' given the usual screen resolution of 96 DPI instead.
        If Canvas.HorizontalResolution = 0 Then Canvas.SetResolution(96, 96)
        ' With And, both fixed dimensions must be zero before the escape-radius size is used; if
        ' only one is set, the fixed pair is used as given.
        If FixedWidth = 0 And FixedHeight = 0 Then
            ' At 96 DPI with EscapeRadius 2, the width is 96 × 4 × 0.3937… ≈ 151.2, and CInt gives
            ' 151 pixels.
            width = CInt(Canvas.HorizontalResolution * (EscapeRadius * 2) * 0.39370078740157477)
            height = CInt(Canvas.VerticalResolution * (EscapeRadius * 2) * 0.39370078740157477)
        Else
            width = FixedWidth
            height = FixedHeight
        End If
        ' The window is returned to the normal state first, so the computed client size applies to
        ' a sizable window.
        If WindowState = FormWindowState.Maximized Then
            WindowState = FormWindowState.Normal
        End If
        ResizeClientArea(width, height)
        _pictureCanvas.Size = ClientSize
        Canvas.Dispose()
        If Not IsNothing(BackgroundImage) Then
            ' The user's bitmap is used directly, keeping its own size and pixel format, rather
            ' than being copied into a new canvas.
            Canvas = BackgroundImage
        Else
            Canvas = New Bitmap(_pictureCanvas.ClientSize.Width, _pictureCanvas.ClientSize.Height, System.Drawing.Imaging.PixelFormat.Format32bppRgb)
        End If
        _pictureCanvas.Image = Canvas
        ' Palettes supplied before load are kept; only empty ones receive the standard primary or
        ' secondary set.
        If Palette.GetColorCount() = 0 Then
            ApplyPalette(ColorPalettes.Category.Standard, ColorPalettes.Option.Primary)
        End If
        If ColorMap.GetColorCount() = 0 Then
            ApplyPalette(ColorPalettes.Category.Standard, ColorPalettes.Option.Secondary)
        End If
        ' Rendering runs last, after the canvas, its size and both palettes are in place.
        Render(False, True, True, True)
    End Sub
End Class
