Imports System.IO
Imports System.Collections.ObjectModel
Imports Microsoft.VisualBasic.ApplicationServices

''' <summary>
''' Parameter packages (export, import, damaged ones, a second start's command line), the point
''' library and startup line across a restart of the main window, and imported sample images.
''' </summary>
Public Class PackagesAndStartTests

    ''' <summary>
    ''' Runs a job while a timer answers its modal windows: a file dialog or a question box gets
    ''' the answer and is accepted, any other modal window (a message) is closed. Returns how many
    ''' messages closed.
    ''' </summary>
    Private Shared Function Answering(ByVal answer As String, ByVal job As Action) As Integer
        ' Unlike the main-window version, this one searches every nested control, answers only the
        ' first field, and counts the forms it just closes.
        Dim messages As Integer = 0
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToArray()
                                       ' Only an editable combo box takes typed text; a file
                                       ' dialog's name box may be a combo box of this kind.
                                       Dim fields As Control() = Descendants(box).Where(Function(c) TypeOf c Is TextBox OrElse (TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown)).ToArray()
                                       ' A form with no field or no accept button is treated as a
                                       ' message and closed, and each one adds to the count.
                                       If fields.Length > 0 AndAlso Not IsNothing(box.AcceptButton) Then
                                           fields(0).Text = answer
                                           box.AcceptButton.PerformClick()
                                       Else
                                           messages += 1
                                           box.Close()
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            job()
        Finally
            ' Stopping the timer in Finally keeps a failed job from leaving it to answer dialogs
            ' in later tests.
            timer.Stop()
        End Try
        Return messages
    End Function

    Private Shared Function Descendants(ByVal parent As Control) As IEnumerable(Of Control)
        ' Walks the tree depth first, yielding each control before its own subtree.
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) (New Control() {c}).Concat(Descendants(c)))
    End Function

    Private Shared Function NewFolder() As String
        ' Each call makes a new, empty folder under a random name in the temp directory and
        ' returns its full path.
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    End Function

    <Fact>
    Public Sub FullExportOfABuiltInPaletteImportsBack()
        Dim main As MainForm = StartMainWindow()
        Try
            Dim exported As FractalForm = main.NewFractal(FractalKind.JULIA2)
            exported.MaxIterations = 123
            Dim package As String = Path.Combine(NewFolder(), "full.ff5")
            Dim export As ParametersExportForm = AppHost.Forms.ParametersExportForm
            export.Show()
            ' The full export is chosen, which writes the package through the save dialog.
            export.RBCompleto.Checked = True
            ' The dialog opens in the package's folder, not in one it may not find.
            export.SavePresetDialog.InitialDirectory = Path.GetDirectoryName(package)
            ' A return of 0 means that no message appeared during the export.
            Assert.Equal(0, Answering(package, Sub() export.BTNExportar.PerformClick()))
            export.Close()
            Assert.True(File.Exists(package))
            ' Exporting a built-in palette must not leave a resource icon folder behind.
            Assert.False(Directory.Exists(AppPaths.ResourceIconDirectory))
            Dim import As ImportForm = AppHost.Forms.ImportForm
            ' Importing goes through the same answering timer, and again no message may appear.
            Assert.Equal(0, Answering(package, Sub() import.OnImportRequested(New String() {package}, Nothing)))
            ' The import opens a new window rather than reusing the exported one.
            Assert.NotSame(exported, main.ActiveChild)
            Assert.Equal(FractalKind.JULIA2, main.ActiveChild.ActiveTool)
            Assert.Equal(123, main.ActiveChild.MaxIterations)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DamagedPackageIsRefusedWithTheMessage()
        Dim main As MainForm = StartMainWindow()
        Try
            Dim damaged As String = Path.Combine(NewFolder(), "damaged.ff5")
            File.WriteAllText(damaged, "not a package")
            Dim windows As Integer = main.MdiChildren.Length
            ' A plain text file is refused with exactly one message, and no window is opened for
            ' it.
            Assert.Equal(1, Answering(damaged, Sub() AppHost.Forms.ImportForm.OnImportRequested(New String() {damaged}, Nothing)))
            Assert.Equal(windows, main.MdiChildren.Length)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PackageNamedByASecondStartOpensItsWindow()
        Dim main As MainForm = StartMainWindow()
        Try
            ' The package as the full export packs it: the signed parameter text in its parameters file.
            main.NewFractal(FractalKind.PHOENIXM).MaxIterations = 77
            Dim export As ParametersExportForm = AppHost.Forms.ParametersExportForm
            export.Show()
            ' The simple export puts the parameter text on the clipboard, and the next steps read
            ' it from there.
            export.RBSencillo.Checked = True
            Answering(Nothing, Sub() export.BTNExportar.PerformClick())
            export.Close()
            Dim folder As String = NewFolder()
            ' The text is written as the parameters file that the package will carry.
            File.WriteAllText(Path.Combine(folder, "1" & mEngine.Constantes.Extension), Clipboard.GetText() & vbCrLf)
            Dim package As String = Path.Combine(NewFolder(), "second start" & mEngine.Constantes.Comprimido)
            ' The parameters file is packed into a compressed package.
            Call New ImportSession(package).AñadirEntradas(Directory.GetFiles(folder))
            Dim windows As Integer = main.MdiChildren.Length
            Dim arguments As New ReadOnlyCollection(Of String)(New String() {package})
            ' This calls the handler the way a second start naming the package would.
            Call New Global.ExploradorFF.My.MyApplication().OnNextInstance(Nothing, New StartupNextInstanceEventArgs(arguments, False))
            Assert.Equal(windows + 1, main.MdiChildren.Length)
            Assert.Equal(FractalKind.PHOENIXM, main.ActiveChild.ActiveTool)
            Assert.Equal(77, main.ActiveChild.MaxIterations)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub StartupLineOpensTwoRecordedPointsAfterARestart()
        Dim options As StartupOptions = AppHost.Forms.StartupOptions
        ' The current startup line is saved first, so the Finally block can restore it.
        Dim line As String = options.StartupLine
        Dim names As String() = {"al arrancar", "y otro"}
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim main As MainForm = StartMainWindow()
        Try
            ' The points are recorded where the decimal separator is a comma, the first with a trap.
            main.NewFractal(FractalKind.HALLEY)
            ' The first point carries a trap with radius 0.37, which the restart must read back.
            main.ActiveChild.Mode2 = KindTextConverter.ItemKind.Cruz : main.ActiveChild.SelectionRadius = 0.37
            ' With de-DE as the culture, the decimal separator is a comma while the points are
            ' recorded.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            Answering(names(0), Sub() main.menuItem11.PerformClick())
            main.NewFractal(FractalKind.PHOENIXM)
            Answering(names(1), Sub() main.menuItem11.PerformClick())
            Dim editor As PointsEditorForm = AppHost.Forms.PointsEditorForm
            editor.Show()
            For Each item As ListViewItem In editor.PointsList.Items
                ' Exactly the two new points are selected before saving.
                item.Selected = names.Contains(item.Text)
            Next
            ' Saving records the selected points as the startup line.
            Answering(Nothing, Sub() editor.SaveButton.PerformClick())
            ' Reopened, the editor shows both saved points selected.
            editor = AppHost.Forms.PointsEditorForm
            editor.Show()
            ' The names are compared in order, so the selection must keep the points' order.
            Assert.Equal(names, editor.PointsList.SelectedItems.Cast(Of ListViewItem)().Select(Function(item) item.Text).ToArray())
            editor.Close()
            main.Close()
            ' The restart reads the startup line and opens the recorded points.
            main = StartMainWindow()
            Assert.Equal(3, main.MdiChildren.Length)
            ' 0.37 must come back exactly, even though the point was written under a comma
            ' culture.
            Assert.Contains(main.MdiChildren.OfType(Of FractalForm)(), Function(child) child.ActiveTool = FractalKind.HALLEY AndAlso child.SelectionRadius = 0.37)
            Assert.Contains(main.MdiChildren.OfType(Of FractalForm)(), Function(child) child.ActiveTool = FractalKind.PHOENIXM)
            Assert.Equal(names(1), main.menuItem10.DropDownItems(main.ChildTags.Length - 1).Text)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
            ' The Finally block restores the culture and the startup line, writes the line back,
            ' drops the test's points and rebuilds the point menus, so later tests start from the
            ' same state.
            options.StartupLine = line
            File.WriteAllText(AppPaths.ExportDirectory, line & vbCrLf)
            main.ChildTags = main.ChildTags.Where(Function(point) Not names.Contains(point(0))).ToArray()
            main.RefreshPointMenus()
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ImportedSampleImageIsListedAtOnce()
        Dim main As MainForm = StartMainWindow()
        ' An empty file is enough, since only its name and its copy are checked.
        Dim sample As String = Path.Combine(NewFolder(), "listed" & StringDecoder.GetText(-671533365))
        File.WriteAllText(sample, String.Empty)
        ' The open dialog starts in the sample's folder, so the typed name alone finds the file.
        AppHost.Forms.ImageLibraryForm.OpenDataDialog.InitialDirectory = Path.GetDirectoryName(sample)
        Try
            Answering(sample, Sub() main.menuItem32.PerformClick())
            ' The sample must appear in the menu at once, without a restart.
            Assert.Contains(main.menuItem03.DropDownItems.Cast(Of ToolStripItem)(), Function(item) item.Text = Path.GetFileName(sample))
        Finally
            ' The copy in the examples folder is deleted, so later runs do not find it there.
            File.Delete(Path.Combine(AppPaths.ExampleDirectory, Path.GetFileName(sample)))
            main.Close()
        End Try
    End Sub
End Class
