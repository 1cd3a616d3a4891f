''' <summary>
''' The names other windows use for this window's members. Each one reads and writes the member it
''' stands for.
''' </summary>
Partial Friend NotInheritable Class FractalForm
    Inherits Form

    ''' <summary>
    ''' Returns the same _pictureCanvas control as GetPreviewBox, so anything a caller does to the
    ''' preview box happens to the main picture box too.
    ''' </summary>
    Friend Function GetPictureBox() As PictureBox
        Return _pictureCanvas
    End Function

    Friend Function GetPreviewBox() As PictureBox
        Return _pictureCanvas
    End Function

    ''' <summary>
    ''' Passes the four flags to Render unchanged, as RenderImage does, so the two calls behave the
    ''' same. All four are Booleans, so callers that swap two of them still compile but render with
    ''' the wrong options.
    ''' </summary>
    Friend Sub Redraw(ByVal rescale As Boolean, ByVal addToHistory As Boolean, ByVal setLoadLevel As Boolean, ByVal continuing As Boolean)
        Render(rescale, addToHistory, setLoadLevel, continuing)
    End Sub

    Friend Sub RenderImage(ByVal rescale As Boolean, ByVal addToHistory As Boolean, ByVal setLoadLevel As Boolean, ByVal continuing As Boolean)
        Render(rescale, addToHistory, setLoadLevel, continuing)
    End Sub

#Region "View bounds"
    ''' <summary>
    ''' X is the real axis: XMin and XMax stand for MinReal and MaxReal. Y is the imaginary axis:
    ''' YMin and YMax stand for MinImaginary and MaxImaginary.
    ''' </summary>
    Friend Property XMin As Double
        Get
            Return MinReal
        End Get
        Set(ByVal value As Double)
            ' Writes the value straight through with no check of its own, so a caller can set XMin
            ' above XMax.
            MinReal = value
        End Set
    End Property

    Friend Property XMax As Double
        Get
            Return MaxReal
        End Get
        Set(ByVal value As Double)
            MaxReal = value
        End Set
    End Property

    Friend Property YMin As Double
        Get
            Return MinImaginary
        End Get
        Set(ByVal value As Double)
            MinImaginary = value
        End Set
    End Property

    Friend Property YMax As Double
        Get
            Return MaxImaginary
        End Get
        Set(ByVal value As Double)
            MaxImaginary = value
        End Set
    End Property

#End Region

#Region "Formula"
    ''' <summary>
    ''' Reads and writes EscapeRadius, an Integer, so it takes only whole values.
    ''' </summary>
    Friend Property ScaleFactor As Integer
        Get
            Return EscapeRadius
        End Get
        Set(ByVal value As Integer)
            EscapeRadius = value
        End Set
    End Property

    ''' <summary>
    ''' Kind, Fractal and RenderMode are three names for ActiveTool. Setting any one of them changes
    ''' what the other two read and what the FlagsHelper tests report for this window.
    ''' </summary>
    Friend Property Kind As FractalKind
        Get
            Return ActiveTool
        End Get
        Set(ByVal value As FractalKind)
            ActiveTool = value
        End Set
    End Property

    Friend Property Fractal As FractalKind
        Get
            Return ActiveTool
        End Get
        Set(ByVal value As FractalKind)
            ActiveTool = value
        End Set
    End Property

    Friend Property RenderMode As FractalKind
        Get
            Return ActiveTool
        End Get
        Set(ByVal value As FractalKind)
            ActiveTool = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes Momentum, a Complex that this property carries unchanged.
    ''' </summary>
    Friend Property PhoenixParam As Complex
        Get
            Return Momentum
        End Get
        Set(ByVal value As Complex)
            Momentum = value
        End Set
    End Property

#End Region

#Region "Options"
    ''' <summary>
    ''' Reads and writes SaveSnapshots.
    ''' </summary>
    Friend Property AutoSave As Boolean
        Get
            Return SaveSnapshots
        End Get
        Set(ByVal value As Boolean)
            SaveSnapshots = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes RefreshWhileRendering.
    ''' </summary>
    Friend Property AutoRefresh As Boolean
        Get
            Return RefreshWhileRendering
        End Get
        Set(ByVal value As Boolean)
            RefreshWhileRendering = value
        End Set
    End Property

    ''' <summary>
    ''' AntiAlias and AntialiasRepeat both stand for Mode, a RepeatChoice. Mode is a different field
    ''' from Mode2, which the item-kind properties use.
    ''' </summary>
    Friend Property AntiAlias As RepeatChoice
        Get
            Return Mode
        End Get
        Set(ByVal value As RepeatChoice)
            Mode = value
        End Set
    End Property

    Friend Property AntialiasRepeat As RepeatChoice
        Get
            Return Mode
        End Get
        Set(ByVal value As RepeatChoice)
            Mode = value
        End Set
    End Property

    ''' <summary>
    ''' Quality holds a ColorizeMode, whose value is the number of samples per side of a pixel:
    ''' Grid4x4 (4) gives 4 × 4 = 16 samples per pixel.
    ''' </summary>
    Friend Property GridMode As ColorizeMode
        Get
            Return Quality
        End Get
        Set(ByVal value As ColorizeMode)
            Quality = value
        End Set
    End Property

    ''' <summary>
    ''' ColorLastIteration, UseInnerColor and UseGroupColor all switch the single flag
    ''' UseInteriorColor on or off. The colour itself is kept apart in InteriorColor.
    ''' </summary>
    Friend Property ColorLastIteration As Boolean
        Get
            Return UseInteriorColor
        End Get
        Set(ByVal value As Boolean)
            UseInteriorColor = value
        End Set
    End Property

    Friend Property UseInnerColor As Boolean
        Get
            Return UseInteriorColor
        End Get
        Set(ByVal value As Boolean)
            UseInteriorColor = value
        End Set
    End Property

    Friend Property UseGroupColor As Boolean
        Get
            Return UseInteriorColor
        End Get
        Set(ByVal value As Boolean)
            UseInteriorColor = value
        End Set
    End Property

    ''' <summary>
    ''' LastIterationColor, InnerColor and GroupColor all read and write the single colour
    ''' InteriorColor.
    ''' </summary>
    Friend Property LastIterationColor As Color
        Get
            Return InteriorColor
        End Get
        Set(ByVal value As Color)
            InteriorColor = value
        End Set
    End Property

    Friend Property InnerColor As Color
        Get
            Return InteriorColor
        End Get
        Set(ByVal value As Color)
            InteriorColor = value
        End Set
    End Property

    Friend Property GroupColor As Color
        Get
            Return InteriorColor
        End Get
        Set(ByVal value As Color)
            InteriorColor = value
        End Set
    End Property

    ''' <summary>
    ''' Stands for BatchMode, so reading IsEditing tells whether batch mode is set.
    ''' </summary>
    Friend Property IsEditing As Boolean
        Get
            Return BatchMode
        End Get
        Set(ByVal value As Boolean)
            BatchMode = value
        End Set
    End Property

    ''' <summary>
    ''' IsCalculating is the only one of these names that can write CloseLocked. HasChanges and mWG
    ''' read the same flag back, so setting IsCalculating changes what both of them return.
    ''' </summary>
    Friend Property IsCalculating As Boolean
        Get
            Return CloseLocked
        End Get
        Set(ByVal value As Boolean)
            CloseLocked = value
        End Set
    End Property

    Friend ReadOnly Property HasChanges As Boolean
        Get
            Return CloseLocked
        End Get
    End Property

    Friend ReadOnly Property mWG As Boolean
        Get
            Return CloseLocked
        End Get
    End Property
#End Region

#Region "Colouring"
    ''' <summary>
    ''' ColorPalette stands for Palette and PositionPalette stands for ColorMap. These are two
    ''' separate palettes, so setting one leaves the other as it was.
    ''' </summary>
    Friend Property ColorPalette As ColorPalettes.Palette
        Get
            Return Palette
        End Get
        Set(ByVal value As ColorPalettes.Palette)
            Palette = value
        End Set
    End Property

    Friend Property PositionPalette As ColorPalettes.Palette
        Get
            Return ColorMap
        End Get
        Set(ByVal value As ColorPalettes.Palette)
            ColorMap = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes PaletteOffset, an Integer.
    ''' </summary>
    Friend Property ColorOffset As Integer
        Get
            Return PaletteOffset
        End Get
        Set(ByVal value As Integer)
            PaletteOffset = value
        End Set
    End Property

    ''' <summary>
    ''' IntersectionMode, ItemKind and Category are three names for Mode2. Mode2 is not Mode, the
    ''' field behind AntiAlias.
    ''' </summary>
    Friend Property IntersectionMode As KindTextConverter.ItemKind
        Get
            Return Mode2
        End Get
        Set(ByVal value As KindTextConverter.ItemKind)
            Mode2 = value
        End Set
    End Property

    Friend Property ItemKind As KindTextConverter.ItemKind
        Get
            Return Mode2
        End Get
        Set(ByVal value As KindTextConverter.ItemKind)
            Mode2 = value
        End Set
    End Property

    Friend Property Category As KindTextConverter.ItemKind
        Get
            Return Mode2
        End Get
        Set(ByVal value As KindTextConverter.ItemKind)
            Mode2 = value
        End Set
    End Property

    ''' <summary>
    ''' BoxCenter and Center both stand for Preview, a Complex.
    ''' </summary>
    Friend Property BoxCenter As Complex
        Get
            Return Preview
        End Get
        Set(ByVal value As Complex)
            Preview = value
        End Set
    End Property

    Friend Property Center As Complex
        Get
            Return Preview
        End Get
        Set(ByVal value As Complex)
            Preview = value
        End Set
    End Property

    ''' <summary>
    ''' BoxSize and BorderSize both stand for SelectionRadius.
    ''' </summary>
    Friend Property BoxSize As Double
        Get
            Return SelectionRadius
        End Get
        Set(ByVal value As Double)
            SelectionRadius = value
        End Set
    End Property

    Friend Property BorderSize As Double
        Get
            Return SelectionRadius
        End Get
        Set(ByVal value As Double)
            SelectionRadius = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes FallbackColor.
    ''' </summary>
    Friend Property NoHitColor As Color
        Get
            Return FallbackColor
        End Get
        Set(ByVal value As Color)
            FallbackColor = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes BitmapFileName.
    ''' </summary>
    Friend Property ImageName As String
        Get
            Return BitmapFileName
        End Get
        Set(ByVal value As String)
            BitmapFileName = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes Snapshot.
    ''' </summary>
    Friend Property PatternImage As Bitmap
        Get
            Return Snapshot
        End Get
        Set(ByVal value As Bitmap)
            Snapshot = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes MaxCellHits, an Integer.
    ''' </summary>
    Friend Property MaxRedHits As Integer
        Get
            Return MaxCellHits
        End Get
        Set(ByVal value As Integer)
            MaxCellHits = value
        End Set
    End Property
#End Region

#Region "Picture, history and identity"
    ''' <summary>
    ''' RenderedImage, PreviewBitmap and SourceImage are three read-only names for Canvas. None of
    ''' them has a setter, so the canvas cannot be replaced through them.
    ''' </summary>
    Friend ReadOnly Property RenderedImage As Bitmap
        Get
            Return Canvas
        End Get
    End Property

    Friend ReadOnly Property PreviewBitmap As Bitmap
        Get
            Return Canvas
        End Get
    End Property

    Friend ReadOnly Property SourceImage As Bitmap
        Get
            Return Canvas
        End Get
    End Property

    ''' <summary>
    ''' Reads Canvas.Size, so Canvas must be set when this is read. ImageSize and WVG give the same
    ''' size.
    ''' </summary>
    Friend ReadOnly Property ImageSize As Size
        Get
            Return Canvas.Size
        End Get
    End Property

    Friend ReadOnly Property WVG As Size
        Get
            Return Canvas.Size
        End Get
    End Property

    ''' <summary>
    ''' OverlayImage stands for OverlayBitmap and OverlayGraphics stands for DrawingSurface. The two
    ''' are set separately.
    ''' </summary>
    Friend Property OverlayImage As Bitmap
        Get
            Return OverlayBitmap
        End Get
        Set(ByVal value As Bitmap)
            OverlayBitmap = value
        End Set
    End Property

    Friend Property OverlayGraphics As Graphics
        Get
            Return DrawingSurface
        End Get
        Set(ByVal value As Graphics)
            DrawingSurface = value
        End Set
    End Property

    ''' <summary>
    ''' Title and Identifier both stand for Author, so a new title also replaces the identifier.
    ''' </summary>
    Friend Property Title As String
        Get
            Return Author
        End Get
        Set(ByVal value As String)
            Author = value
        End Set
    End Property

    Friend Property Identifier As String
        Get
            Return Author
        End Get
        Set(ByVal value As String)
            Author = value
        End Set
    End Property

    ''' <summary>
    ''' Comment stands for Caption, which is a separate field from Author.
    ''' </summary>
    Friend Property Comment As String
        Get
            Return Caption
        End Get
        Set(ByVal value As String)
            Caption = value
        End Set
    End Property

    ''' <summary>
    ''' A read-only name for StatusParts. There is no setter, so the array cannot be swapped for
    ''' another one through this name.
    ''' </summary>
    Friend ReadOnly Property FractalType As String()
        Get
            Return StatusParts
        End Get
    End Property

    ''' <summary>
    ''' CursorPoint and Pointer both stand for CenterPoint.
    ''' </summary>
    Friend Property CursorPoint As Complex
        Get
            Return CenterPoint
        End Get
        Set(ByVal value As Complex)
            CenterPoint = value
        End Set
    End Property

    Friend Property Pointer As Complex
        Get
            Return CenterPoint
        End Get
        Set(ByVal value As Complex)
            CenterPoint = value
        End Set
    End Property

    ''' <summary>
    ''' PressPoint stands for Footer, which is separate from CenterPoint, the field behind
    ''' CursorPoint.
    ''' </summary>
    Friend Property PressPoint As Complex
        Get
            Return Footer
        End Get
        Set(ByVal value As Complex)
            Footer = value
        End Set
    End Property
#End Region

End Class
