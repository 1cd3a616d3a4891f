''' <summary>
''' The fractal window, created as the New menu creates it (MainForm.NewFractal) at a small fixed
''' size, rendered by its Load and driven through its own mouse events.
''' </summary>
Public Class FractalFormTests

    ''' <summary>
    ''' FixedWidth and FixedHeight are set before NewFractal, so the window renders at 160 by 160
    ''' pixels. The main window is shown first, and every test then uses the window NewFractal
    ''' returns.
    ''' </summary>
    Private Shared Function Open(ByVal kind As FractalKind) As FractalForm
        Dim child As New FractalForm
        child.FixedWidth = 160
        child.FixedHeight = 160
        AppHost.Forms.MainForm.Show()
        Return AppHost.Forms.MainForm.NewFractal(kind, child)
    End Function

    ''' <summary>
    ''' A drag is only a mouse-down at the first point and a mouse-up at the second, both raised on
    ''' the picture box; no move events are sent between them.
    ''' </summary>
    Private Shared Sub Drag(ByVal child As FractalForm, ByVal button As MouseButtons, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
        Raise(child.GetPictureBox(), "OnMouseDown", button, x1, y1)
        Raise(child.GetPictureBox(), "OnMouseUp", button, x2, y2)
    End Sub

    ''' <summary>
    ''' Pixels are read column by column, with x outer and y inner. Two results are therefore equal
    ''' only when every pixel matches at the same position.
    ''' </summary>
    Private Shared Function Pixels(ByVal child As FractalForm) As Integer()
        Dim result As New List(Of Integer)
        For x As Integer = 0 To child.Canvas.Width - 1
            For y As Integer = 0 To child.Canvas.Height - 1
                result.Add(child.Canvas.GetPixel(x, y).ToArgb())
            Next
        Next
        Return result.ToArray()
    End Function

    <Theory>
    <InlineData(CInt(FractalKind.MANDELBROT2))>
    <InlineData(CInt(FractalKind.MANDELBROT))>
    <InlineData(CInt(FractalKind.MANDELBROTI))>
    <InlineData(CInt(FractalKind.JULIA2))>
    <InlineData(CInt(FractalKind.JULIAI))>
    <InlineData(CInt(FractalKind.PHOENIXM))>
    <InlineData(CInt(FractalKind.PHOENIXJI))>
    <InlineData(CInt(FractalKind.BURNINGSHIPM))>
    <InlineData(CInt(FractalKind.BURNINGSHIPJI))>
    <InlineData(CInt(FractalKind.NEWTON))>
    <InlineData(CInt(FractalKind.HALLEYI))>
    <InlineData(CInt(FractalKind.SECANTE))>
    <InlineData(CInt(FractalKind.HOUSEHOLDERI))>
    <InlineData(CInt(FractalKind.SCHRODER))>
    <InlineData(CInt(FractalKind.STEFFENSENI))>
    <InlineData(CInt(FractalKind.NOVAMN))>
    <InlineData(CInt(FractalKind.NOVAJHI))>
    <InlineData(CInt(FractalKind.NOVAMHO))>
    <InlineData(CInt(FractalKind.NOVAJSCI))>
    <InlineData(CInt(FractalKind.BIFMANDELBROT))>
    <InlineData(CInt(FractalKind.BIFLOGISTICA))>
    <InlineData(CInt(FractalKind.BIFLYAPUNOVL))>
    <InlineData(CInt(FractalKind.BIFLYAPUNOVM))>
    <InlineData(CInt(FractalKind.BUDDHABROT))>
    <InlineData(CInt(FractalKind.ANTIBUDDHABROT))>
    Public Sub EachFamilyRendersAPicture(ByVal number As Integer)
        Dim kind As FractalKind = CType(number, FractalKind)
        Dim child As FractalForm = Open(kind)
        ' CurrentColumn reads 0 once a render has run through, as the resume test below also
        ' relies on. The finished picture must then hold more than one colour.
        Assert.Equal(0, child.CurrentColumn)
        Assert.True(Pixels(child).Distinct().Count() > 1, kind.ToString() & " drew a uniform picture")
        child.Close()
    End Sub

    <Fact>
    Public Sub MandelbrotCardioidIsInteriorAndOutsideIsNot()
        Dim child As FractalForm = Open(FractalKind.MANDELBROT2)
        ' The view is -2..2 both ways on 160 pixels: column 72 is -0.19, row 80 is -0.01.
        Assert.Equal(Color.Black.ToArgb(), child.Canvas.GetPixel(72, 80).ToArgb())
        ' Pixel (158, 1) lies near the top-right corner, where the point's distance from the
        ' origin is well over 2. Its orbit leaves at once, so the pixel takes an outside colour
        ' rather than black.
        Assert.NotEqual(Color.Black.ToArgb(), child.Canvas.GetPixel(158, 1).ToArgb())
        child.Close()
    End Sub

    <Fact>
    Public Sub LeftDragZoomsIntoTheBox()
        Dim child As FractalForm = Open(FractalKind.MANDELBROT2)
        ' At 4 / 160 = 0.025 per pixel, pixel 40 maps to -2 + 1 = -1 and pixel 120 maps to -2 + 3
        ' = 1. The box is the middle half of each axis, so the view becomes -1..1 both ways.
        Drag(child, MouseButtons.Left, 40, 40, 120, 120)
        Assert.Equal(-1.0, child.MinReal, 9)
        Assert.Equal(1.0, child.MaxReal, 9)
        Assert.Equal(-1.0, child.MinImaginary, 9)
        Assert.Equal(1.0, child.MaxImaginary, 9)
        child.Close()
    End Sub

    <Fact>
    Public Sub RightDragZoomsOut()
        Dim child As FractalForm = Open(FractalKind.MANDELBROT2)
        ' The same box is dragged with the right button. The view widens from -2..2 to -3..3 on
        ' both axes while its centre stays at 0.
        Drag(child, MouseButtons.Right, 40, 40, 120, 120)
        Assert.Equal(-3.0, child.MinReal, 9)
        Assert.Equal(3.0, child.MaxReal, 9)
        Assert.Equal(-3.0, child.MinImaginary, 9)
        Assert.Equal(3.0, child.MaxImaginary, 9)
        child.Close()
    End Sub

    <Fact>
    Public Sub MiddleDragRecentresOnTheBox()
        Dim child As FractalForm = Open(FractalKind.MANDELBROT2)
        ' The box runs from the corner (0, 0) to the view centre (80, 80). Its centre sits at
        ' pixel 40, which is -1 across, and +1 up because rows grow downward while the imaginary
        ' part grows upward.
        Drag(child, MouseButtons.Middle, 0, 0, 80, 80)
        ' The box centre (-1, 1) becomes the view centre; the span stays 4.
        Assert.Equal(-3.0, child.MinReal, 9)
        Assert.Equal(1.0, child.MaxReal, 9)
        Assert.Equal(-1.0, child.MinImaginary, 9)
        Assert.Equal(3.0, child.MaxImaginary, 9)
        child.Close()
    End Sub

    <Fact>
    Public Sub ZoomBeyondThePrecisionLimitIsRefused()
        Dim child As FractalForm = Open(FractalKind.MANDELBROT2)
        ' Each pixel covers 1e-17, which is below the spacing of Double values near 1 (about
        ' 2.2e-16). The view is therefore already past what the zoom allows, and it must leave
        ' both minima at exactly 1.
        child.MinReal = 1 : child.MaxReal = 1 + 160 * 0.00000000000000001
        child.MinImaginary = 1 : child.MaxImaginary = 1 + 160 * 0.00000000000000001
        Drag(child, MouseButtons.Left, 40, 40, 120, 120)
        Assert.Equal(1.0, child.MinReal)
        Assert.Equal(1.0, child.MinImaginary)
        child.Close()
    End Sub

    <Fact>
    Public Sub CancelledRenderResumesToTheSamePicture()
        Dim child As FractalForm = Open(FractalKind.MANDELBROT2)
        Dim whole As Integer() = Pixels(child)
        ' The handler runs on every TextChanged raised during the render. It sets CancelRequested
        ' once CurrentColumn reaches 20, so the first render stops there.
        Dim stopAt As EventHandler = Sub(s, e) If child.CurrentColumn = 20 Then child.CancelRequested = True
        AddHandler child.TextChanged, stopAt
        child.Render(False, False, True, False)
        RemoveHandler child.TextChanged, stopAt
        Assert.Equal(20, child.CurrentColumn)
        ' The last argument is True here, so this render continues from column 20. The result must
        ' equal the uninterrupted picture pixel for pixel.
        child.Render(False, False, True, True)
        Assert.Equal(0, child.CurrentColumn)
        Assert.Equal(whole, Pixels(child))
        child.Close()
    End Sub

    <Fact>
    Public Sub RenderAddsARecordToTheFamilyHistory()
        Dim child As FractalForm = Open(FractalKind.JULIA2)
        ' Each render adds one record to GripTop.Items. The new record lands at index before, and
        ' its column 7 holds the kind's name.
        Dim before As Integer = child.GripTop.Items.Length
        child.Render(False, True, True, False)
        Assert.Equal(before + 1, child.GripTop.Items.Length)
        Assert.Equal(FractalKind.JULIA2.ToString(), child.GripTop.Items(before)(7))
        child.Close()
    End Sub

    <Fact>
    Public Sub SaveSnapshotsWritesTheFrameAsPng()
        Dim child As FractalForm = Open(FractalKind.MANDELBROT2)
        child.Author = "t" & Guid.NewGuid().ToString("N")
        ' Frames go into a folder under LibraryDataDirectory named after Author. The GUID in
        ' Author keeps that folder unique, so exactly one frame can be expected.
        Dim folder As New IO.DirectoryInfo(AppPaths.LibraryDataDirectory & StringDecoder.GetText(-671537927) & child.Author)
        ' Frame names start with the folder, the separator and Author again, as Render builds them.
        Dim prefix As String = folder.FullName & StringDecoder.GetText(-671537927) & child.Author
        child.SaveSnapshots = True
        child.Render(False, False, True, False)
        ' Files are matched on the name prefix inside the prefix's own directory, so only frames
        ' of this Author are counted.
        Dim frames As String() = IO.Directory.GetFiles(IO.Path.GetDirectoryName(prefix), IO.Path.GetFileName(prefix) & "*")
        Assert.Equal(1, frames.Length)
        Using frame As New Bitmap(frames(0))
            Assert.Equal(child.Canvas.Size, frame.Size)
        End Using
        ' The frame is deleted only after the Using block has disposed the Bitmap, which holds the
        ' file open while it exists.
        IO.File.Delete(frames(0))
        folder.Delete(True)
        child.Close()
    End Sub

    <Fact>
    Public Sub AntialiasingBlendsEdgeColours()
        Dim child As FractalForm = Open(FractalKind.MANDELBROT2)
        Dim plain As Integer = Pixels(child).Distinct().Count()
        ' Mode Yes with Quality Por_4 turns on the blended render. The in-between shades at edges
        ' must raise the number of distinct colours above the plain render's count.
        child.Mode = RepeatChoice.Yes
        child.Quality = ColorizeMode.Por_4
        child.Render(False, False, True, False)
        Assert.True(Pixels(child).Distinct().Count() > plain)
        child.Close()
    End Sub

    <Fact>
    Public Sub OrbitTrapColoursMissesWithTheOpaqueFallback()
        Dim child As FractalForm = Open(FractalKind.MANDELBROT2)
        ' Mode2 Circulo colours points by the circle trap. Points whose orbit misses the circle
        ' must take FallbackColor, and the comparison through ToArgb includes the alpha.
        child.Mode2 = KindTextConverter.ItemKind.Circulo
        child.FallbackColor = Color.Lime
        child.Render(False, False, True, False)
        ' 1.9+1.9i escapes at once without touching the circle of radius 0.5 round 0.
        Assert.Equal(Color.Lime.ToArgb(), child.Canvas.GetPixel(158, 1).ToArgb())
        child.Close()
    End Sub

    <Fact>
    Public Sub HitCountsWithNoHitsDrawBlack()
        Dim child As FractalForm = Open(FractalKind.BUDDHABROT)
        ' Every hit maximum and count array is zeroed, so RenderHitCounts meets the case of a zero
        ' maximum. The picture must then come out all black.
        child.MaxCellHits = 0 : child.MaxGreenHits = 0 : child.MaxBlueHits = 0
        For x As Integer = 0 To child.Canvas.Width - 1
            Array.Clear(child.Cells(x), 0, child.Cells(x).Length)
            Array.Clear(child.GreenHits(x), 0, child.GreenHits(x).Length)
            Array.Clear(child.BlueHits(x), 0, child.BlueHits(x).Length)
        Next
        child.RenderHitCounts()
        Assert.Equal({Color.Black.ToArgb()}, Pixels(child).Distinct().ToArray())
        child.Close()
    End Sub

End Class
