Imports System.Reflection

''' <summary>
''' The tool windows of the View menu, each opened from its item on a started main window and
''' working on the active fractal window.
''' </summary>
Public Class ToolWindowsTests

    ''' <summary>
    ''' Raises a key press on a box, as typing does, so the window's own handler runs.
    ''' </summary>
    Private Shared Sub Press(ByVal box As Control, ByVal key As Char)
        ' OnKeyPress is protected, so reflection calls it; this raises KeyPress with the given
        ' character and the box's own handlers react as they would to typing.
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, New Object() {New KeyPressEventArgs(key)})
    End Sub

    <Fact>
    Public Sub ParameterEditorShowsTheFractalAndEnterRendersTheTypedValue()
        Dim main As MainForm = StartMainWindow()
        Try
            Dim child As FractalForm = main.ActiveChild
            ' The menu item toggles: this click shows the editor and checks the item, and the same
            ' click at the end of the test hides it and unchecks it.
            main.menuItem26.PerformClick()
            Dim editor As FractalForm2 = AppHost.Forms.ParametersForm
            Assert.True(editor.Visible And main.menuItem26.Checked)
            Assert.Equal(CStr(child.MaxIterations), editor.TXTIteraciones.Text)
            ' The canvas is cloned because it is redrawn in place; Differs needs a separate copy
            ' to compare against after the render.
            Dim before As Bitmap = CType(child.Canvas.Clone(), Bitmap)
            editor.TXTIteraciones.Text = "12"
            ' ChrW(13) is the carriage return that Enter produces, so the typed 12 is applied as
            ' if confirmed from the keyboard.
            Press(editor.TXTIteraciones, ChrW(13))
            Assert.Equal(12, child.MaxIterations)
            Assert.True(Differs(before, child.Canvas))
            ' Ticking the invert box switches the fractal kind itself, so ActiveTool is checked,
            ' not a separate flag.
            editor.CHKInvertirMandelbrot.Checked = True
            Assert.Equal(FractalKind.MANDELBROTI, child.ActiveTool)
            main.menuItem26.PerformClick()
            Assert.False(editor.Visible Or main.menuItem26.Checked)
        Finally
            ' Closing the main window in Finally resets the shared forms, so the next test can
            ' start it fresh.
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub LyapunovSequenceFollowsTheBoxesAndApplyRendersIt()
        Dim main As MainForm = StartMainWindow()
        Try
            ' Opening a Lyapunov window first makes the editor open on the bifurcation tab, as
            ' asserted next.
            Dim child As FractalForm = main.NewFractal(FractalKind.BIFLYAPUNOVL)
            main.menuItem26.PerformClick()
            Dim editor As FractalForm2 = AppHost.Forms.ParametersForm
            Assert.Same(editor.TPBifurcacion, editor.TCFractales.SelectedTab)
            ' The track bar shows the mask length minus one: a three-entry mask gives a Value of
            ' 2.
            Assert.Equal(child.Mask.Length - 1, editor.TBLongitudSecuenciaLyapunov.Value)
            Assert.Equal(child.Mask(1), editor.SecuenciaLyapunovCHK01.Checked)
            Dim before As Bitmap = CType(child.Canvas.Clone(), Bitmap)
            editor.TBLongitudSecuenciaLyapunov.Value = 2
            editor.SecuenciaLyapunovCHK00.Checked = True
            ' With length 2 the mask has three entries. The expected array reads child.Mask(1) at
            ' assertion time, so only the length, the ticked first entry and the False third entry
            ' are really tested.
            Assert.Equal(New Boolean() {True, child.Mask(1), False}, child.Mask)
            editor.BTNAplicarLyapunov.PerformClick()
            Assert.Equal(FractalKind.BIFLYAPUNOVL, child.ActiveTool)
            Assert.True(Differs(before, child.Canvas))
        Finally
            main.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Maps a value linearly from the range first to last onto 0 to count, rounding to the nearest
    ''' pixel. For example, -0.75 over -2 to 1 on 300 pixels gives 1.25 / 3 * 300 = 125. Values
    ''' outside the range give pixels outside the canvas.
    ''' </summary>
    Private Shared Function Pixel(ByVal value As Double, ByVal first As Double, ByVal last As Double, ByVal count As Integer) As Integer
        Return CInt((value - first) / (last - first) * count)
    End Function

    <Fact>
    Public Sub JuliaViewerDrawsThePointUnderTheCursorAndClears()
        Dim main As MainForm = StartMainWindow()
        Try
            main.menuItem343.PerformClick()
            Dim viewer As DLGVisorJulia = AppHost.Forms.OrbitForm
            Assert.True(viewer.Visible And main.menuItem343.Checked)
            ' The pointer moves over the fractal window, whose mouse-move handler refreshes the viewer.
            Raise(main.ActiveChild.GetPictureBox(), "OnMouseMove", MouseButtons.None, Pixel(-0.75, main.ActiveChild.MinReal, main.ActiveChild.MaxReal, main.ActiveChild.Canvas.Width), Pixel(0.1, main.ActiveChild.MaxImaginary, main.ActiveChild.MinImaginary, main.ActiveChild.Canvas.Height))
            Assert.NotEqual(Complex.Zero, main.ActiveChild.CursorPoint)
            ' The viewer's image may not be set at once, so the loop pumps messages every 20 ms
            ' until an image appears or 5000 ms pass.
            Dim waited As Integer = 0
            Do While IsNothing(viewer.PBVisor.Image) And waited < 5000
                Application.DoEvents()
                Threading.Thread.Sleep(20)
                waited += 20
            Loop
            Dim shown As Bitmap = CType(viewer.PBVisor.Image, Bitmap)
            ' A blank image would have the same colour at its corner and its centre, so a
            ' difference shows something was drawn.
            Assert.NotEqual(shown.GetPixel(0, 0), shown.GetPixel(shown.Width \ 2, shown.Height \ 2))
            viewer.LoadData(GridState.Closed)
            Assert.Null(viewer.PBVisor.Image)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub FormulaViewerShowsTheKindsImageAndClears()
        Dim main As MainForm = StartMainWindow()
        Try
            main.menuItem352.PerformClick()
            Dim viewer As DLGVisorFormulas = AppHost.Forms.AnalysisForm
            ' The viewer already holds an image right after opening; LIGERO keeps it and Closed
            ' clears it.
            Assert.NotNull(viewer.PBVisor.Image)
            viewer.LoadData(GridState.LIGERO)
            Assert.NotNull(viewer.PBVisor.Image)
            viewer.LoadData(GridState.Closed)
            Assert.Null(viewer.PBVisor.Image)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PropertiesShowTheBoundsAndClearWhenClosed()
        Dim main As MainForm = StartMainWindow()
        Try
            Dim child As FractalForm = main.ActiveChild
            main.menuItem23.PerformClick()
            Dim info As Propiedades = AppHost.Forms.InfoForm
            ' The expected text uses the same formatting call and digit counts as the window: 17
            ' for coordinates, 3 for the width-to-height ratio.
            Assert.Equal(LocalizationSettings.FormatValue(child.MinReal, 17, False), info.TXTXMin.Text)
            Assert.Equal(LocalizationSettings.FormatValue(child.Canvas.Width / child.Canvas.Height, 3, False), info.TXTRelacionAspecto.Text)
            info.LoadData(GridState.Closed)
            Assert.False(info.GBCoordenadasArea.Enabled)
            Assert.Equal(String.Empty, info.TXTXMin.Text)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub OptionsWriteToTheFractalAndTheColourRendersIt()
        Dim main As MainForm = StartMainWindow()
        Try
            Dim child As FractalForm = main.ActiveChild
            main.menuItem15.PerformClick()
            Dim options As SettingsForm = AppHost.Forms.StatisticsForm
            Assert.Equal(child.SaveSnapshots, options.CHKGuardar.Checked)
            ' Setting the opposite of the current value shows the box writes through to the
            ' fractal, whatever the starting state.
            options.CHKRefresco.Checked = Not child.RefreshWhileRendering
            Assert.Equal(options.CHKRefresco.Checked, child.RefreshWhileRendering)
            options.ApplyLastIterationColor(Color.Red)
            ' The test expects the centre pixel to take the last-iteration colour right after the
            ' call, with no further render step.
            Assert.Equal(Color.Red.ToArgb(), child.Canvas.GetPixel(child.Canvas.Width \ 2, child.Canvas.Height \ 2).ToArgb())
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AntialiasGridIsAppliedAndRendered()
        Dim main As MainForm = StartMainWindow()
        Try
            Dim child As FractalForm = main.ActiveChild
            main.menuItem47.PerformClick()
            Dim grid As GridSettingsForm = AppHost.Forms.ToolsForm
            grid.CBRejillas.SelectedItem = "Multiplicar por 8"
            ' Quality follows the selection at once, while Samples is checked only after the apply
            ' button.
            Assert.Equal(8, CInt(child.Quality))
            grid.BTNAplicarAntialias.PerformClick()
            Assert.Equal(8, CInt(child.Samples))
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SizeWindowResizesTheFractalWithinItsTable()
        Dim main As MainForm = StartMainWindow()
        Try
            Dim child As FractalForm = main.ActiveChild
            main.nonaryMenuItem.PerformClick()
            Dim sizer As FRMTamaño = AppHost.Forms.ZoomForm
            sizer.RB133.Checked = True
            ' Whole-number scroll values can only approach 4/3, so the ratio is compared to two
            ' decimals, e.g. 400 / 300.
            Assert.Equal(CDbl(sizer.HSBAncho.Value) / sizer.HSBAlto.Value, 4 / 3, 2)
            sizer.BTNAplicar.PerformClick()
            Assert.Equal(New Size(sizer.HSBAncho.Value, sizer.HSBAlto.Value), child.ClientSize)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ACalculatingFractalDisablesTheEditingWindows()
        Dim main As MainForm = StartMainWindow()
        Try
            ' All three editing windows are opened first, so each exists when the layout is
            ' applied.
            main.menuItem26.PerformClick()
            main.menuItem15.PerformClick()
            main.menuItem47.PerformClick()
            ' Each call to ApplyLayoutMode reads CloseLocked again: locked disables the three
            ' groups, and unlocked with a second call enables them again.
            main.ActiveChild.CloseLocked = True
            main.ApplyLayoutMode(LoadLevel.COMPLETO)
            Assert.False(AppHost.Forms.ParametersForm.TCFractales.Enabled)
            Assert.False(AppHost.Forms.StatisticsForm.GBOpcionesConCalculo.Enabled)
            Assert.False(AppHost.Forms.ToolsForm.GBAntiAlias.Enabled)
            main.ActiveChild.CloseLocked = False
            main.ApplyLayoutMode(LoadLevel.COMPLETO)
            Assert.True(AppHost.Forms.ParametersForm.TCFractales.Enabled)
            Assert.True(AppHost.Forms.StatisticsForm.GBOpcionesConCalculo.Enabled)
            Assert.True(AppHost.Forms.ToolsForm.GBAntiAlias.Enabled)
        Finally
            main.Close()
        End Try
    End Sub
End Class
