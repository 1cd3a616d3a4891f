Imports System.Reflection

''' <summary>
''' The fractal window's drag previews, the Julia viewer during a drag, the parameter window's
''' family tabs, the animation of C and the logistic Lyapunov window, each from a started main
''' window.
''' </summary>
Public Class PreviewsAndTabsTests

    ''' <summary>
    ''' The buttons Mono's X11 driver takes as held (Control.MouseButtons), as a real press sets them.
    ''' </summary>
    Private Shared Sub HoldButtons(ByVal buttons As MouseButtons)
        GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUIX11").GetField("MouseState", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, buttons)
    End Sub

    ''' <summary>
    ''' Holds the left button pressed at (60, 70) on the picture while check runs, then releases it.
    ''' </summary>
    Private Shared Sub WhilePressed(ByVal picture As PictureBox, ByVal check As Action)
        HoldButtons(MouseButtons.Left)
        Try
            Raise(picture, "OnMouseDown", MouseButtons.Left, 60, 70)
            check()
        Finally
            HoldButtons(MouseButtons.None)
            Raise(picture, "OnMouseUp", MouseButtons.Left, 60, 70)
        End Try
    End Sub

    <Fact>
    Public Sub LeftDragDrawsTheZoomBoxOnTheOverlayBeforeRelease()
        Dim main As MainForm = StartMainWindow()
        Try
            Dim child As FractalForm = main.ActiveChild
            Raise(child.GetPictureBox(), "OnMouseDown", MouseButtons.Left, 40, 40)
            Raise(child.GetPictureBox(), "OnMouseMove", MouseButtons.Left, 120, 100)
            Assert.Same(child.OverlayBitmap, child.GetPictureBox().Image)
            ' The box's top edge runs along row 40 from column 40 to 120, in white and dashes.
            Dim edge As Integer = Enumerable.Range(40, 81).Count(Function(x) child.OverlayBitmap.GetPixel(x, 40) <> child.Canvas.GetPixel(x, 40))
            Assert.True(edge > 20, edge & " edge pixels drawn")
            Assert.Equal(child.Canvas.GetPixel(80, 70), child.OverlayBitmap.GetPixel(80, 70))
            Raise(child.GetPictureBox(), "OnMouseUp", MouseButtons.Left, 120, 100)
            Assert.Same(child.Canvas, child.GetPictureBox().Image)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub JuliaViewerStaysOnThePressedPointDuringADrag()
        Dim main As MainForm = StartMainWindow()
        Try
            main.menuItem343.PerformClick()
            Dim viewer As DLGVisorJulia = AppHost.Forms.OrbitForm
            Dim picture As PictureBox = main.ActiveChild.GetPictureBox()
            Dim shown = Function() As Bitmap
                            Dim waited As Integer = 0
                            Do While IsNothing(viewer.PBVisor.Image) And waited < 5000
                                Application.DoEvents()
                                Threading.Thread.Sleep(20)
                                waited += 20
                            Loop
                            Return CType(viewer.PBVisor.Image, Bitmap)
                        End Function
            ' With no button held the viewer draws the point under the pointer.
            Raise(picture, "OnMouseMove", MouseButtons.None, 60, 70)
            Dim hovered As Bitmap = CType(shown().Clone(), Bitmap)
            viewer.LoadData(GridState.Limpiar)
            WhilePressed(picture, Sub()
                                      Raise(picture, "OnMouseMove", MouseButtons.Left, 100, 30)
                                      Dim dragged As Bitmap = shown()
                                      Assert.NotNull(dragged)
                                      Assert.False(Differs(hovered, dragged))
                                  End Sub)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ShiftDragDrawsTheBlueAnchorMarker()
        Dim main As MainForm = StartMainWindow()
        Try
            Dim child As FractalForm = main.ActiveChild
            Dim picture As PictureBox = child.GetPictureBox()
            WhilePressed(picture, Sub()
                                      GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(picture, New Object() {New KeyEventArgs(Keys.ShiftKey)})
                                      Dim blue As Integer = (From x In Enumerable.Range(55, 10) From y In Enumerable.Range(65, 10)
                                                             Where child.OverlayBitmap.GetPixel(x, y).ToArgb() = Color.Blue.ToArgb()).Count()
                                      Assert.True(blue > 0, "no blue marker at the press point")
                                  End Sub)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub FamilyTabAppliesItsRecordAndRenders()
        Dim main As MainForm = StartMainWindow()
        Try
            Dim child As FractalForm = main.ActiveChild
            main.menuItem26.PerformClick()
            Dim editor As FractalForm2 = AppHost.Forms.ParametersForm
            Assert.Same(editor.TPMandelbrot, editor.TCFractales.SelectedTab)
            Dim before As Bitmap = CType(child.Canvas.Clone(), Bitmap)
            editor.TCFractales.SelectedTab = editor.TPPhoenix
            Assert.True(FlagsHelper.IsPhoenix(child.ActiveTool), child.ActiveTool.ToString())
            Assert.Same(editor.TPPhoenix, editor.TCFractales.SelectedTab)
            Assert.True(Differs(before, child.Canvas))
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AnimatingCChangesAMandelbrotWindowFrameByFrame()
        Dim main As MainForm = StartMainWindow()
        Try
            Dim child As FractalForm = main.ActiveChild
            main.GetThumbnailMenuItem().PerformClick()
            Application.DoEvents()
            Dim viewer As ImageViewerForm = AppHost.Forms.ImageViewerForm
            viewer.TabAreas.SelectedTab = viewer.TabConstantC
            Application.DoEvents()
            viewer.GetHScrollBar26().Value = viewer.GetHScrollBar26().Maximum \ 10
            viewer.GetHScrollBar28().Value = viewer.GetHScrollBar28().Maximum \ 10
            ' The distinct pictures the window shows as each frame is done (its last column sets the
            ' title to 100 %, so no frame is missed): the Mandelbrot, the Julia map that checking the
            ' Julia box draws, then two frames of the animation.
            Dim pictures As New List(Of Bitmap) From {CType(child.Canvas.Clone(), Bitmap)}
            Dim frameDone As EventHandler = Sub()
                                                If child.CurrentColumn = child.Canvas.Width AndAlso Differs(pictures.Last(), child.Canvas) Then pictures.Add(CType(child.Canvas.Clone(), Bitmap))
                                            End Sub
            AddHandler child.TextChanged, frameDone
            ImageViewerTests.ClickThrough(viewer.GetButton29(), Function() pictures.Count >= 4)
            RemoveHandler child.TextChanged, frameDone
            Assert.True(pictures.Count >= 4, pictures.Count & " pictures")
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub LogisticLyapunovWindowShowsMoreThanAGradient()
        Dim main As MainForm = StartMainWindow()
        Try
            main.menuItem73.PerformClick()
            Dim child As FractalForm = main.ActiveChild
            Assert.Equal(FractalKind.BIFLYAPUNOVL, child.ActiveTool)
            ' A gradient only rises (or only falls) along a row; Lyapunov structure does both.
            Dim row As Integer() = Enumerable.Range(0, child.Canvas.Width).Select(Function(x) CInt(child.Canvas.GetPixel(x, child.Canvas.Height \ 2).R)).ToArray()
            Dim rises As Boolean = Enumerable.Range(1, row.Length - 1).Any(Function(i) row(i) > row(i - 1))
            Dim falls As Boolean = Enumerable.Range(1, row.Length - 1).Any(Function(i) row(i) < row(i - 1))
            Assert.True(rises And falls)
        Finally
            main.Close()
        End Try
    End Sub

End Class
