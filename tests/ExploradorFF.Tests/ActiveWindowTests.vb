Imports System.Reflection

''' <summary>
''' The fractal window the menus and tool windows work on is the one active as the user sees it.
''' </summary>
Public Class ActiveWindowTests

    ''' <summary>
    ''' A press of the left button on the window's picture, as the window hears of it from its child
    ''' control (WM_PARENTNOTIFY with WM_LBUTTONDOWN).
    ''' </summary>
    Private Shared Sub ClickOn(ByVal window As Form)
        GetType(Form).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(window, New Object() {Message.Create(window.Handle, &H210, New IntPtr(&H201), IntPtr.Zero)})
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs a job while a timer closes its modal windows with the given answer.
    ''' </summary>
    Private Shared Sub Answering(ByVal answer As DialogResult, ByVal job As Action)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToArray()
                                       box.DialogResult = answer
                                   Next
                               End Sub
        timer.Start()
        Try
            job()
        Finally
            timer.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub SizeMenuResizesTheWindowTheUserClickedOrPicked()
        Dim main As MainForm = StartMainWindow()
        Try
            Dim first As FractalForm = main.ActiveChild
            main.menuItem33.PerformClick()
            Dim second As FractalForm = main.ActiveChild
            main.menuItem33.PerformClick()
            Application.DoEvents()
            ClickOn(first)
            CType(main.menuItem543.DropDownItems(1), ToolStripMenuItem).PerformClick()
            Assert.Equal(New Size(320, 320), first.Canvas.Size)
            ' The Window menu lists the windows after its own items; the second one is picked.
            main.menuDropDown1.ShowDropDown()
            main.menuDropDown1.DropDownItems.Cast(Of ToolStripItem)().First(Function(item) item.Text.EndsWith(second.Text)).PerformClick()
            main.menuDropDown1.HideDropDown()
            CType(main.menuItem543.DropDownItems(0), ToolStripMenuItem).PerformClick()
            Assert.Equal(New Size(160, 160), second.Canvas.Size)
            Assert.Equal(New Size(320, 320), first.Canvas.Size)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub MenusWorkOnTheWindowLeftWhenTheActiveOneCloses()
        Dim main As MainForm = StartMainWindow()
        Try
            Dim first As FractalForm = main.ActiveChild
            main.menuItem33.PerformClick()
            Application.DoEvents()
            main.ActiveChild.Close()
            Application.DoEvents()
            main.menuDropDown48.ShowDropDown()
            Assert.True(main.menuItem51.Enabled)
            main.menuDropDown48.HideDropDown()
            CType(main.menuItem543.DropDownItems(0), ToolStripMenuItem).PerformClick()
            Assert.Equal(New Size(160, 160), first.Canvas.Size)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub WindowMenuOpensWhenNoWindowIsLeft()
        Dim main As MainForm = StartMainWindow()
        Try
            main.menuItem27.PerformClick()
            Application.DoEvents()
            main.menuDropDown1.ShowDropDown()
            Assert.True(main.menuDropDown1.DropDown.Visible)
            main.menuDropDown1.HideDropDown()
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub FinishedJuliaMapLeavesItsTabReadyForAnother()
        Dim main As MainForm = StartMainWindow()
        Try
            main.GetThumbnailMenuItem().PerformClick()
            Dim viewer As ImageViewerForm = AppHost.Forms.ImageViewerForm
            viewer.TabAreas.SelectedTab = viewer.TabPage2
            Application.DoEvents()
            viewer.GetHScrollBar43().Value = 2
            ' The finished map asks to be saved; the answer is no.
            Answering(DialogResult.Cancel, Sub() viewer.GetButton45().PerformClick())
            Assert.True(viewer.GetButton45().Enabled)
            Assert.True(viewer.GetHScrollBar43().Enabled)
            ' The other tabs are usable again and the title names no closed window.
            Assert.True(viewer.GetHScrollBar26().Enabled)
            Assert.Equal(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515261), LocalizationSettings._primaryCulture), viewer.Text)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ClosingTheMainWindowDuringARenderHibernatesItAndEnds()
        Dim main As MainForm = StartMainWindow()
        Dim child As FractalForm = main.ActiveChild
        Dim folder As String = AppPaths.ResourceReportDirectory & StringDecoder.GetText(-671537927) & child.Author
        Dim package As String = AppPaths.ReportDirectory & StringDecoder.GetText(-671537927) & child.Author & StringDecoder.GetText(-671537347)
        ' File > Exit is chosen once the render has drawn some columns.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   If child.CurrentColumn > 3 Then timer.Stop() : main.menuItem6.PerformClick()
                               End Sub
        timer.Start()
        Try
            main.menuItem51.PerformClick()
            For waited As Integer = 0 To 100
                If main.IsDisposed Then Exit For
                Threading.Thread.Sleep(50)
                Application.DoEvents()
            Next
            Assert.True(main.IsDisposed)
            Assert.True(IO.File.Exists(package))
        Finally
            timer.Dispose()
            If IO.File.Exists(package) Then IO.File.Delete(package)
            If IO.Directory.Exists(folder) Then IO.Directory.Delete(folder, True)
        End Try
    End Sub

End Class
