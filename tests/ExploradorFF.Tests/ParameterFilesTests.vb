Imports System.IO

''' <summary>
''' The parameter files: export of the active fractal to a signed text, import of that text and of a
''' package holding it into a new fractal window, and the refusal of a corrupted signature.
''' </summary>
Public Class ParameterFilesTests

    ''' <summary>
    ''' Runs the action while closing every message box it shows; returns how many it showed.
    ''' </summary>
    Private Shared Function ClosingMessages(ByVal action As Action) As Integer
        Dim count As Integer = 0
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToArray()
                                       count += 1
                                       box.Close()
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
        End Try
        Return count
    End Function

    ''' <summary>
    ''' A zoomed Julia window with a trap exported through the dialog's simple (clipboard) export.
    ''' </summary>
    Private Shared Function ExportZoomedJulia(ByVal main As MainForm) As String
        Dim child As FractalForm = main.NewFractal(FractalKind.JULIA2)
        child.MinReal = -0.7512 : child.MaxReal = 0.4137 : child.MinImaginary = -0.3101 : child.MaxImaginary = 0.8548
        child.MaxIterations = 321
        child.Mode2 = KindTextConverter.ItemKind.Cruz : child.SelectionRadius = 0.37
        Dim export As ParametersExportForm = AppHost.Forms.ParametersExportForm
        export.Show()
        export.RBSencillo.Checked = True
        ClosingMessages(Sub() export.BTNExportar.PerformClick())
        export.Close()
        Return Clipboard.GetText()
    End Function

    Private Shared Sub AssertSameFractal(ByVal expected As FractalForm, ByVal actual As FractalForm)
        Assert.NotSame(expected, actual)
        Assert.Equal(expected.ActiveTool, actual.ActiveTool)
        ' The view is square, as the new window is, so the window keeps it as it is.
        Assert.Equal(expected.MinReal, actual.MinReal, 9)
        Assert.Equal(expected.MaxReal, actual.MaxReal, 9)
        Assert.Equal(expected.MinImaginary, actual.MinImaginary, 9)
        Assert.Equal(expected.MaxImaginary, actual.MaxImaginary, 9)
        Assert.Equal(expected.MaxIterations, actual.MaxIterations)
        Assert.Equal(expected.Exponent, actual.Exponent)
        Assert.Equal(expected.SelectionRadius, actual.SelectionRadius)
    End Sub

    <Fact>
    Public Sub ExportedTextAndPackageImportIntoWindowsWithTheSameFractal()
        Dim main As MainForm = StartMainWindow()
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Try
            ' Written and read where the decimal separator is a comma.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            Dim text As String = ExportZoomedJulia(main)
            Dim exported As FractalForm = main.ActiveChild
            Dim import As ImportForm = AppHost.Forms.ImportForm
            import.Show()
            import.TXTDatos.Text = text
            Assert.Equal(0, ClosingMessages(Sub() import.BTNImportar.PerformClick()))
            AssertSameFractal(exported, main.ActiveChild)

            ' The full export's package: the signed text in its parameters file.
            Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
            Directory.CreateDirectory(folder)
            File.WriteAllText(Path.Combine(folder, "1" & mEngine.Constantes.Extension), text & vbCrLf)
            Dim package As String = Path.Combine(folder, "p" & mEngine.Constantes.Comprimido)
            Call New ImportSession(package).AñadirEntradas(Directory.GetFiles(folder))
            import.OnImportRequested(New String() {package}, Nothing)
            AssertSameFractal(exported, main.ActiveChild)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CorruptedSignatureOrShortTextIsRefusedWithAMessage()
        Dim main As MainForm = StartMainWindow()
        Try
            Dim text As String = ExportZoomedJulia(main)
            Dim windows As Integer = main.MdiChildren.Length
            Dim import As ImportForm = AppHost.Forms.ImportForm
            Dim corrupted As String = text.Substring(0, 5) & If(text(5) = "A"c, "B", "A") & text.Substring(6)
            Dim accepted As Boolean = True
            Assert.Equal(1, ClosingMessages(Sub() accepted = import.ProcessImportedFile(corrupted, Nothing)))
            Assert.False(accepted)
            Assert.Equal(1, ClosingMessages(Sub() accepted = import.ProcessImportedFile(Strings.Right(text, 27), "x.ff5")))
            Assert.False(accepted)
            Assert.Equal(windows, main.MdiChildren.Length)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ImportFromAnotherInstallationCopiesTheChosenFiles()
        ' Its listing never passes under the stand-in (the chosen file's extension is compared with a
        ' hidden string), so the list is filled as the listing fills it: folder, then file name.
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Path.Combine(folder, "data"))
        File.WriteAllText(Path.Combine(folder, "data", "a.txt"), "x")
        ' The destination folder is made first: the dialog cuts its path at a hidden separator.
        Dim target As String = Directory.CreateDirectory(Application.StartupPath & StringDecoder.GetText(-671537927) & "data").FullName
        Dim dialog As DLGImportarArchivos = AppHost.Forms.DLGImportarArchivos
        dialog.Show()
        dialog.PDatos.Visible = True : dialog.BTNImportar.Visible = True
        dialog.TXTRuta.Text = folder & Path.DirectorySeparatorChar
        dialog.LVDatosAplicacion.Items.Add("data" & Path.DirectorySeparatorChar).SubItems.Add("a.txt")
        dialog.LVDatosAplicacion.Items(0).Selected = True
        ClosingMessages(Sub() dialog.BTNImportar.PerformClick())
        Assert.Equal("x", File.ReadAllText(Path.Combine(target, "a.txt")))
        Directory.Delete(target, True)
    End Sub

    <Fact>
    Public Sub UnfinishedRenderIsHibernatedOnClosingAndResumes()
        Dim main As MainForm = StartMainWindow()
        Dim child As FractalForm = main.NewFractal(FractalKind.JULIA2)
        child.MaxIterations = 77
        child.Mode2 = KindTextConverter.ItemKind.Cruz : child.SelectionRadius = 0.37
        child.BatchMode = True
        child.CurrentColumn = 12
        Dim author As String = child.Author
        Dim sep As String = StringDecoder.GetText(-671537927)
        Dim package As String = AppPaths.ReportDirectory & sep & author & StringDecoder.GetText(-671537347)
        File.Delete(package)
        ' Written where the decimal separator is a comma.
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        ClosingMessages(Sub() main.Close())
        Threading.Thread.CurrentThread.CurrentCulture = culture
        ' The package holds the image and the record that ends in its control code.
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Call New ImportSession(package).ExtractTo(folder)
        Dim files As String() = Directory.GetFiles(folder)
        Using image As New Bitmap(files.Single(Function(f) f.EndsWith(StringDecoder.GetText(-671537379)))) : End Using
        Dim line As String = File.ReadAllLines(files.Single(Function(f) f.EndsWith(StringDecoder.GetText(-671537325))))(0)
        Dim text As String = Strings.Left(line, line.Length - 28)
        Assert.Equal(StaticDefaults.CalcularCodigoControlTexto(text), Strings.Right(line, 28))
        ' Its listing finds no package under the stand-in (the file pattern is a hidden string), so the
        ' entry is given as the listing gives it: package name, then the record.
        main = StartMainWindow()
        Try
            main._filters = {author & StringDecoder.GetText(-671537347) & sep & StaticDefaults.DescomprimirInformacion(CStr(StaticDefaults.CodificarTexto(text, False)), String.Empty, String.Empty)}
            Dim resumed As FractalForm = ImportService.AbrirFichero(0, ImportService.ImportKind.ABRFICHAHIBERNADA)
            Assert.Equal(77, resumed.MaxIterations)
            Assert.Equal(0.37, resumed.SelectionRadius)
            Assert.Equal(FractalKind.JULIA2, resumed.ActiveTool)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub StartupLineIsSavedAndReadBack()
        Dim main As MainForm = StartMainWindow()
        Try
            Dim editor As PointsEditorForm = AppHost.Forms.PointsEditorForm
            editor.Show()
            editor.LanguageBox.SelectedIndex = 2
            editor.ImportWizardCheck.Checked = True
            ClosingMessages(Sub() editor.SaveButton.PerformClick())
            Assert.Contains("EN-UK", File.ReadAllText(AppPaths.ExportDirectory))
            editor = AppHost.Forms.PointsEditorForm
            editor.Show()
            Assert.Equal(2, editor.LanguageBox.SelectedIndex)
            Assert.True(editor.ImportWizardCheck.Checked)
            ' Spanish, then System: the line saved last names no language.
            For Each choice As Integer In {1, 0}
                editor.LanguageBox.SelectedIndex = choice
                ClosingMessages(Sub() editor.SaveButton.PerformClick())
                editor = AppHost.Forms.PointsEditorForm
                editor.Show()
            Next
            Assert.Equal(0, editor.LanguageBox.SelectedIndex)
            editor.Close()
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AboutShowsTheProgramsTitleAndVersion()
        Dim main As MainForm = StartMainWindow()
        Try
            Assert.Equal(1, ClosingMessages(Sub() main.menuItem58.PerformClick()))
            Assert.Equal("ExploradorFF", AppHost.Forms.AboutForm.Text)
            Assert.Equal(GetType(MainForm).Assembly.GetName().Version.ToString(), AppHost.Forms.AboutForm.LBLMasDatos.Text)
        Finally
            main.Close()
        End Try
    End Sub

End Class
