''' <summary>
''' The main window's jobs, each run from its start (Show runs its Load) through its menus.
''' </summary>
Public Class MainFormTests

    ''' <summary>
    ''' Samples every third pixel along both axes and counts the distinct ARGB values seen, so the
    ''' result is a lower bound on the picture's colours. A 10 by 10 image, for example, is read
    ''' only at x and y in {0, 3, 6, 9}, which gives 16 samples and at most 16 colours. The tests
    ''' use it to tell a shaded render from a flat fill.
    ''' </summary>
    Private Shared Function CountColors(ByVal image As Bitmap) As Integer
        Dim colors As New HashSet(Of Integer)
        ' x is the outer loop and y the inner, the same order that Signature uses.
        For x As Integer = 0 To image.Width - 1 Step 3
            For y As Integer = 0 To image.Height - 1 Step 3
                colors.Add(image.GetPixel(x, y).ToArgb())
            Next
        Next
        Return colors.Count
    End Function

    ''' <summary>
    ''' Folds the same sampled grid into one number with a rolling hash: sum * 31 + ARGB, reduced
    ''' modulo 1000000007. Because the sum stays below that modulus in size, sum * 31 cannot
    ''' overflow a Long. Equal pictures give equal values, so a change in the value shows that the
    ''' picture changed.
    ''' </summary>
    Private Shared Function Signature(ByVal image As Bitmap) As Long
        Dim sum As Long = 0
        For x As Integer = 0 To image.Width - 1 Step 3
            For y As Integer = 0 To image.Height - 1 Step 3
                ' ToArgb is often negative, and VB's Mod keeps the sign of the dividend, so the
                ' sum can go negative. It stays deterministic, which is all the before-and-after
                ' comparisons need.
                sum = (sum * 31 + image.GetPixel(x, y).ToArgb()) Mod 1000000007
            Next
        Next
        Return sum
    End Function

    ''' <summary>
    ''' Runs a job while a timer answers its modal questions: the text box gets the answer and the
    ''' accept button (OK, Yes) is pressed.
    ''' </summary>
    Private Shared Sub Answering(ByVal answer As String, ByVal job As Action)
        ' The timer ticks on the UI thread, so its ticks run inside the message loop of whatever
        ' modal window the job opens; each tick answers the window and lets the job's call return.
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   ' ToArray takes a snapshot first, because pressing the accept
                                   ' button closes the form and changes OpenForms while it would
                                   ' still be enumerated.
                                   For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToArray()
                                       ' Only the form's direct child controls are searched, and
                                       ' each of those text boxes gets the answer; an answer of
                                       ' Nothing leaves them empty.
                                       For Each field As TextBox In box.Controls.OfType(Of TextBox)()
                                           field.Text = answer
                                       Next
                                       box.AcceptButton.PerformClick()
                                   Next
                               End Sub
        ' The timer is started before the job because the job blocks in the modal dialog until a
        ' tick answers it.
        timer.Start()
        Try
            job()
        Finally
            ' Stopping the timer in Finally keeps a failed job from leaving it running to answer
            ' dialogs in later tests.
            timer.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub StartShowsARenderedMandelbrot()
        Dim main As MainForm = StartMainWindow()
        Try
            ' Start leaves exactly one fractal window, and that window is the active one.
            Assert.Single(main.MdiChildren)
            Dim child As FractalForm = main.ActiveChild
            Assert.Same(child, main.MdiChildren(0))
            Assert.Equal(FractalKind.MANDELBROT2, child.ActiveTool)
            ' The centre of the default view lies in the main cardioid, drawn in the interior colour.
            Assert.Equal(Color.Black.ToArgb(), child.Canvas.GetPixel(child.Canvas.Width \ 2, child.Canvas.Height \ 2).ToArgb())
            ' Getting more than three sampled colours shows that the outside of the set is shaded,
            ' not just painted in the interior colour.
            Assert.True(CountColors(child.Canvas) > 3)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub NewMenuOpensARenderedWindowOfEachFamily()
        Dim main As MainForm = StartMainWindow()
        Try
            ' These are eight New items; each item's Tag holds the FractalKind it opens, and the
            ' assertions below compare against it.
            For Each item As ToolStripMenuItem In {main.menuItem33, main.menuItem5, main.menuItem9, main.menuItem13, main.menuItem20, main.menuItem573, main.menuItem73, main.menuItem612}
                Dim count As Integer = main.MdiChildren.Length
                item.PerformClick()
                ' DoEvents lets the new window's queued messages run before the window count and
                ' the active child are read.
                Application.DoEvents()
                Assert.Equal(count + 1, main.MdiChildren.Length)
                Assert.Equal(CType(item.Tag, FractalKind), main.ActiveChild.ActiveTool)
                ' Any second colour shows that the new window rendered something; the Tag text
                ' names the failing item in the message.
                Assert.True(CountColors(main.ActiveChild.Canvas) > 1, item.Tag.ToString())
            Next
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub WindowMenuSizesArrangesAndClosesWindows()
        Dim main As MainForm = StartMainWindow()
        Try
            ' The first item of the size submenu gives a 160 by 160 canvas.
            CType(main.menuItem543.DropDownItems(0), ToolStripMenuItem).PerformClick()
            Assert.Equal(New Size(160, 160), main.ActiveChild.Canvas.Size)
            main.menuItem413.PerformClick()
            ' menuItem413 keeps the width and sets a 16:9 height: 160 / 1.7777777777777777 = 90.0,
            ' and CInt gives 90.
            Assert.Equal(CInt(160 / 1.7777777777777777), main.ActiveChild.Canvas.Height)
            ' A second window is opened so that the arrange and minimize items act on more than
            ' one child.
            main.menuItem33.PerformClick()
            main.menuItem443.PerformClick()
            main.menuItem3.PerformClick()
            Assert.All(main.MdiChildren, Sub(child) Assert.Equal(FormWindowState.Normal, child.WindowState))
            ' menuItem39 minimizes every child and menuItem41 restores them, as the asserts after
            ' each click check.
            main.menuItem39.PerformClick()
            Assert.All(main.MdiChildren, Sub(child) Assert.Equal(FormWindowState.Minimized, child.WindowState))
            main.menuItem41.PerformClick()
            Assert.All(main.MdiChildren, Sub(child) Assert.Equal(FormWindowState.Normal, child.WindowState))
            main.menuItem27.PerformClick()
            ' DoEvents lets the closings run before the test checks that no child is left.
            Application.DoEvents()
            Assert.Empty(main.MdiChildren)
            ' With no fractal window, and a tool window shown and hidden again, the Window menu
            ' opens and minimizes the others, though no window is active.
            main.menuItem15.PerformClick()
            main.menuItem15.PerformClick()
            ' Opening the Window menu runs its opening code while no child is active; the test
            ' passes if that code and the minimize click throw nothing.
            main.GetMenuDropDown1().ShowDropDown()
            main.menuItem39.PerformClick()
            main.GetMenuDropDown1().HideDropDown()
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CalculationStopLeavesTheRenderUnfinishedAndResumeFinishesIt()
        Dim main As MainForm = StartMainWindow()
        Try
            Dim child As FractalForm = main.ActiveChild
            ' The stop item is clicked while the start item's render runs (its loop pumps messages).
            main.BeginInvoke(New Action(Sub() main.menuItem50.PerformClick()))
            main.menuItem51.PerformClick()
            ' A non-zero column shows that the render stopped partway across the canvas.
            Assert.NotEqual(0, child.CurrentColumn)
            main.menuItem68.PerformClick()
            ' Resume carries on from the stored column, and a finished render leaves the column at
            ' 0.
            Assert.Equal(0, child.CurrentColumn)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ColourMenusChangeTheFractalAndRenderIt()
        Dim main As MainForm = StartMainWindow()
        Try
            Dim child As FractalForm = main.ActiveChild
            Dim centre As New Point(child.Canvas.Width \ 2, child.Canvas.Height \ 2)
            ' The signature of the current picture, compared after the colour change.
            Dim before As Long = Signature(child.Canvas)
            ' The fourth item of the colour submenu must change the picture's sampled pixels.
            CType(main.menuDropDown20.DropDownItems(3), ToolStripMenuItem).PerformClick()
            Assert.NotEqual(before, Signature(child.Canvas))
            main.menuItem142.PerformClick()
            ' The centre lies in the main cardioid, so after menuItem142 it shows the interior
            ' colour, here red.
            Assert.Equal(Color.Red.ToArgb(), child.Canvas.GetPixel(centre.X, centre.Y).ToArgb())
            main.menuItem273.PerformClick()
            Assert.Equal(KindTextConverter.ItemKind.AUXR, child.Mode2)
            main.menuItem233.PerformClick()
            Assert.Equal(RepeatChoice.Yes, child.Mode)
            Assert.Equal(4, CInt(child.Quality))
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub RotationTurnsTheViewAboutItsCentre()
        Dim main As MainForm = StartMainWindow()
        Try
            Dim child As FractalForm = main.ActiveChild
            ' Clone copies the pixels, so the later comparison is not made between the canvas and
            ' itself.
            Dim before As Bitmap = CType(child.Canvas.Clone(), Bitmap)
            main.menuItem48.PerformClick()
            ' A quarter turn maps 1 to ±i: the real part is 0 and the imaginary part has size 1,
            ' to six places. Abs leaves the direction of the turn open.
            Dim turned As Complex = RootLocator.Transform(child.Roots, New Complex(1, 0))
            Assert.Equal(0, turned.Real(), 6)
            Assert.Equal(1, Math.Abs(turned.Imaginary()), 6)
            ' A pixel at the left edge, halfway down, must differ once the view has turned.
            Assert.NotEqual(before.GetPixel(1, before.Height \ 2).ToArgb(), child.Canvas.GetPixel(1, before.Height \ 2).ToArgb())
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub EditBackAndForwardStepThroughTheFamilyHistory()
        Dim main As MainForm = StartMainWindow()
        Try
            Dim child As FractalForm = main.ActiveChild
            ' Each render with a new iteration count adds an entry to the history that Back and
            ' Forward walk through.
            child.MaxIterations = 100 : child.Render(False, True, True, False)
            child.MaxIterations = 300 : child.Render(False, True, True, False)
            main.menuItem36.PerformClick()
            Assert.Equal(100, child.MaxIterations)
            main.menuItem37.PerformClick()
            Assert.Equal(300, child.MaxIterations)
            ' Showing the Edit menu runs its opening code, which disables Forward at the newest
            ' entry.
            main.menuDropDown13.ShowDropDown()
            Assert.False(main.menuItem37.Enabled)
            main.menuDropDown13.HideDropDown()
            ' Clicking the disabled item directly must not step past the newest entry, so the
            ' count stays 300.
            main.menuItem37.PerformClick()
            Assert.Equal(300, child.MaxIterations)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CopyPutsThePictureOnTheClipboard()
        Dim main As MainForm = StartMainWindow()
        Try
            ' Mono's clipboard tells that it holds a picture but does not give it back.
            Clipboard.SetText("texto")
            main.menuItem28.PerformClick()
            Assert.True(Clipboard.ContainsImage())
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AFileDroppedOnTheWindowReachesItsImporter()
        ' A file named on the command line is taken as dropped: a sample image lands in the examples folder.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "muestra" & StringDecoder.GetText(-671533365))
        ' An empty file is enough, since the test checks only that the file gets copied.
        IO.File.WriteAllText(file, String.Empty)
        ' Deleting any earlier copy first means the existence check below can only pass if this
        ' start copied the file.
        IO.File.Delete(IO.Path.Combine(AppPaths.ExampleDirectory, IO.Path.GetFileName(file)))
        ' The command line is set before the window starts, because its Load reads it.
        AppHost.Forms.MainForm._commandLine = file
        Dim main As MainForm = StartMainWindow()
        Try
            Assert.True(IO.File.Exists(IO.Path.Combine(AppPaths.ExampleDirectory, IO.Path.GetFileName(file))))
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub RecordAddsTheActiveFractalToThePointLibrary()
        Dim main As MainForm = StartMainWindow()
        Try
            ' The timer types the name into the Record prompt and accepts it.
            Answering("punto", Sub() main.menuItem11.PerformClick())
            Assert.Equal("punto", main.ChildTags.Last()(0))
            ' The load menu's items follow the order of ChildTags, so the new point is at the last
            ' index.
            Assert.Equal("punto", main.menuItem10.DropDownItems(main.ChildTags.Length - 1).Text)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub LoadOpensARecordedPoint()
        Dim main As MainForm = StartMainWindow()
        Try
            main.NewFractal(FractalKind.NEWTON)
            Answering("raices", Sub() main.menuItem11.PerformClick())
            main.menuItem10.DropDownItems(main.ChildTags.Length - 1).PerformClick()
            ' The three windows are the start window, the Newton window and the one loaded from
            ' the point.
            Assert.Equal(3, main.MdiChildren.Length)
            Assert.Equal(FractalKind.NEWTON, main.ActiveChild.ActiveTool)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub RenameChangesAPointsName()
        Dim main As MainForm = StartMainWindow()
        Try
            Answering("antes", Sub() main.menuItem11.PerformClick())
            Dim last As Integer = main.ChildTags.Length - 1
            ' Renaming asks for the new name through the same kind of prompt.
            Answering("despues", Sub() main.menuItem552.DropDownItems(last).PerformClick())
            Assert.Equal("despues", main.ChildTags(last)(0))
            ' The rename shows in the other point menus as well, at the same index.
            Assert.Equal("despues", main.menuItem25.DropDownItems(last).Text)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DeleteRemovesAPointOnceConfirmed()
        Dim main As MainForm = StartMainWindow()
        Try
            Answering("borrar", Sub() main.menuItem11.PerformClick())
            Dim count As Integer = main.ChildTags.Length
            ' A Nothing answer simply presses the confirmation's accept button (Yes).
            Answering(Nothing, Sub() main.menuItem25.DropDownItems(count - 1).PerformClick())
            Assert.Equal(count - 1, main.ChildTags.Length)
            ' The point is removed both from ChildTags and from the load menu.
            Assert.Equal(count - 1, main.menuItem10.DropDownItems.Count)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub RecoverReopensTheLastClosedWindow()
        Dim main As MainForm = StartMainWindow()
        Try
            main.NewFractal(FractalKind.HALLEY).Close()
            ' DoEvents lets the window finish closing before Recover is clicked.
            Application.DoEvents()
            main.menuItem42.PerformClick()
            Assert.Equal(FractalKind.HALLEY, main.ActiveChild.ActiveTool)
            ' The recovered window is added beside the start window.
            Assert.Equal(2, main.MdiChildren.Length)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ExitClosesTheMainWindow()
        Dim main As MainForm = StartMainWindow()
        ' No Finally is needed here, because Exit itself closes the window; a closed form that was
        ' shown modelessly is disposed.
        main.menuItem6.PerformClick()
        Assert.True(main.IsDisposed)
    End Sub
End Class
