''' <summary>
''' The animations window's jobs, each from the main window's start and the View item that opens
''' the window.
''' </summary>
Public Class ImageViewerTests

    Private Shared Function OpenAnimations() As ImageViewerForm
        Dim main As MainForm = AppHost.Forms.MainForm
        main.Show()
        Application.DoEvents()
        main.GetThumbnailMenuItem().PerformClick()
        Application.DoEvents()
        Return AppHost.Forms.ImageViewerForm
    End Function

    ''' <summary>
    ''' Clicks the button and, when stopWhen is given, clicks it again as a user stops the run once
    ''' stopWhen holds (or after half a minute); the first click returns once its loop has ended.
    ''' The modal windows met on the way are closed with the given answer, or else accepted.
    ''' </summary>
    Friend Shared Sub ClickThrough(ByVal button As Button, ByVal stopWhen As Func(Of Boolean), Optional ByVal answer As DialogResult = DialogResult.None)
        Dim timer As New Timer With {.Interval = 100}
        Dim elapsed As Integer = 0
        AddHandler timer.Tick, Sub()
                                   elapsed += timer.Interval
                                   For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                       If dialog.Modal And answer <> DialogResult.None Then dialog.DialogResult = answer : Return
                                       If dialog.Modal Then dialog.AcceptButton.PerformClick() : Return
                                   Next
                                   If stopWhen IsNot Nothing AndAlso button.CanSelect AndAlso (stopWhen() Or elapsed > 30000) Then stopWhen = Nothing : button.PerformClick()
                               End Sub
        timer.Start()
        button.PerformClick()
        timer.Dispose()
    End Sub

    Private Shared Function State(ByVal fractal As FractalForm) As String
        Dim values As New List(Of Object) From {fractal.Exponent, fractal.MaxIterations, fractal.MinReal, fractal.MaxReal, fractal.MinImaginary,
                                                fractal.PaletteOffset, fractal.SelectionRadius, fractal.Roots.Length}
        For Each value As Complex In New Complex() {fractal.InitialValue, fractal.Offset, fractal.Momentum, fractal.Relaxation, fractal.Preview}
            values.Add(value.Real())
            values.Add(value.Imaginary())
        Next
        Return String.Join("|", values)
    End Function

    <Fact>
    Public Sub EachAnimationChangesTheFractalUntilItsButtonStopsIt()
        Dim viewer As ImageViewerForm = OpenAnimations()
        Dim main As MainForm = AppHost.Forms.MainForm
        Try
            ' A Julia window, whose constant C is not taken from the view on each render; Z0, D, R and
            ' the trap take a Mandelbrot, Phoenix, Nova and trapped Julia window.
            main.menuItem33.PerformClick()
            Application.DoEvents()
            Dim idle As String = viewer.GetButton11().Text
            ' Tab, bars set to a rate, start/stop button: exponent, zoom, iterations, rotation,
            ' palette, pan, Z0, C, D, R, trap size, trap centre.
            Dim jobs As Object()() = {
                New Object() {viewer.TabGeneral, New HScrollBar() {viewer.GetHScrollBar9()}, viewer.GetButton11()},
                New Object() {viewer.TabGeneral, New HScrollBar() {viewer.GetHScrollBar12()}, viewer.GetButton15()},
                New Object() {viewer.TabGeneral, New HScrollBar() {viewer.GetHScrollBar13()}, viewer.GetButton17()},
                New Object() {viewer.TabGeneral, New HScrollBar() {viewer.GetHScrollBar53()}, viewer.GetButton55()},
                New Object() {viewer.TabGeneral, New HScrollBar() {viewer.GetHScrollBar73()}, viewer.GetButton75()},
                New Object() {viewer.CentroTab, New HScrollBar() {viewer.GetIncrementXBar(), viewer.GetIncrementYBar()}, viewer.GetIncrementButton()},
                New Object() {viewer.TabInitial, New HScrollBar() {viewer.GetHScrollBar20(), viewer.GetHScrollBar22()}, viewer.GetButton23(), New ToolStripMenuItem() {main.menuItem71}},
                New Object() {viewer.TabConstantC, New HScrollBar() {viewer.GetHScrollBar26(), viewer.GetHScrollBar28()}, viewer.GetButton29(), New ToolStripMenuItem() {main.menuItem33}},
                New Object() {viewer.TabConstantD, New HScrollBar() {viewer.GetHScrollBar35(), viewer.GetHScrollBar34()}, viewer.GetButton32(), New ToolStripMenuItem() {main.menuItem7}},
                New Object() {viewer.TabConstantR, New HScrollBar() {viewer.GetHScrollBar41(), viewer.GetHScrollBar40()}, viewer.GetButton38(), New ToolStripMenuItem() {main.menuItem222}},
                New Object() {viewer.TabPage56, New HScrollBar() {viewer.GetHScrollBar60()}, viewer.GetButton58(), New ToolStripMenuItem() {main.menuItem33, main.menuItem273}},
                New Object() {viewer.TabPage56, New HScrollBar() {viewer.GetHScrollBar69(), viewer.GetHScrollBar71()}, viewer.GetButton72()}}
            For Each job As Object() In jobs
                Dim button As Button = job(2)
                ' The groups follow the kind: a window of a kind that has the parameter comes first.
                If job.Length > 3 Then
                    For Each item As ToolStripMenuItem In job(3)
                        item.PerformClick()
                        Application.DoEvents()
                    Next
                End If
                viewer.TabAreas.SelectedTab = job(0)
                Application.DoEvents()
                For Each bar As HScrollBar In job(1)
                    bar.Value = bar.Maximum \ 10
                Next
                Dim before As String = State(main.ActiveChild)
                ClickThrough(button, Function() State(main.ActiveChild) <> before)
                Assert.True(before <> State(main.ActiveChild), "job " & Array.IndexOf(jobs, job))
                Assert.Equal(idle, button.Text)
                Assert.Null(main.EditingView)
                For Each bar As HScrollBar In job(1)
                    bar.Value = 0
                Next
            Next
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub StepTrackbarScalesTheBarsAndResetZeroesThem()
        Dim viewer As ImageViewerForm = OpenAnimations()
        Try
            viewer.TabAreas.SelectedTab = viewer.TabConstantC
            Application.DoEvents()
            Dim stepText As String = viewer.Label5.Text
            viewer.TrackBar4.Value = 5
            Assert.NotEqual(stepText, viewer.Label5.Text)
            ' The C tab's bars step by 10 ^ (8 - 5) and reach ±10 ^ 8.
            Assert.Equal(1000, viewer.GetHScrollBar26().LargeChange)
            Assert.Equal(-100000000, viewer.GetHScrollBar26().Minimum)
            viewer.GetHScrollBar26().Value = 3000
            Assert.True(viewer.GetButton29().Enabled)
            viewer.Button6.PerformClick()
            Assert.Equal(0, viewer.GetHScrollBar26().Value)
            Assert.False(viewer.GetButton29().Enabled)
        Finally
            AppHost.Forms.MainForm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub JuliaMapIsRenderedAndSavedAsAnImage()
        Dim viewer As ImageViewerForm = OpenAnimations()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(folder)
        Try
            viewer.TabAreas.SelectedTab = viewer.TabPage2
            Application.DoEvents()
            viewer.GetHScrollBar43().Value = 2
            viewer.SaveFileDialog7.InitialDirectory = folder
            ' The finished map asks to be saved, and the file dialog saves it under its own name.
            ClickThrough(viewer.GetButton45(), Nothing)
            Dim saved As String = IO.Directory.GetFiles(folder).Single()
            Using image As New Bitmap(saved)
                Assert.Equal(2 * AppHost.Forms.MainForm.ActiveChild.Canvas.Width, image.Width)
            End Using
            Assert.NotNull(viewer.PictureBox46.Image)
        Finally
            AppHost.Forms.MainForm.Close()
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub StoppedJuliaMapCanBeDiscarded()
        Dim viewer As ImageViewerForm = OpenAnimations()
        Try
            viewer.TabAreas.SelectedTab = viewer.TabPage2
            Application.DoEvents()
            viewer.GetHScrollBar43().Value = 20
            ' Stopped after its first tile, the map is offered with a discard choice (Abort), which
            ' clears it.
            ClickThrough(viewer.GetButton45(), Function() viewer.PictureBox46.Image IsNot Nothing, DialogResult.Abort)
            Assert.Null(viewer.PictureBox46.Image)
            Assert.False(viewer.Button47.Enabled)
            Assert.Equal(viewer.GetButton11().Text, viewer.GetButton45().Text)
        Finally
            AppHost.Forms.MainForm.Close()
        End Try
    End Sub

End Class
