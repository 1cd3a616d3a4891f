Imports System.IO
Imports System.Globalization

''' <summary>
''' Turns parameter records back into fractal windows: the records of the point library
''' (MainForm.ChildTags), the family histories, an imported parameter text (MainForm._currentFileName)
''' and the hibernated renders (MainForm._filters). A record has the 16 fields that
''' FractalForm.ExportParameters writes: 0 name, 1-4 bounds, 5 iterations, 6 palette and trap, 7 kind
''' and mask, 8 exponent, 9 Offset, 10 InitialValue, 11 Relaxation, 12 Momentum, 13 Roots, 14 Caption,
''' 15 image. Also reached as AppHost.Forms.ImportService.
''' </summary>
Friend NotInheritable Class ImportService

    ''' <summary>
    ''' Where the record comes from: Normal and None a point of the library, TODAS the active
    ''' family's history (applied to the active window), Sin_Pendientes the imported text,
    ''' ABRFICHAHIBERNADA a hibernated render.
    ''' </summary>
    Friend Enum ImportKind
        Normal
        TODAS
        None
        Sin_Pendientes
        ABRFICHAHIBERNADA
    End Enum

#Region " Lista de archivos "

    ''' <summary>
    ''' The files an imported package carries are kept where the records that name them find
    ''' them: preset (palette) files in the preset folder, the others (the trap's sample bitmap) in
    ''' the example folder. The parameters file itself is read by the caller and not kept.
    ''' </summary>
    Friend Shared Sub DUWF_Agregar_Archivos_A_La_Lista(ByVal Archivos As String(), ByVal Nombre As String)
        For Each Archivo As String In Archivos
            Dim Carpeta As String = AppPaths.ExampleDirectory
            If UCase(Path.GetExtension(Archivo)) = UCase(mEngine.Constantes.Extension) Then Continue For
            If UCase(Path.GetExtension(Archivo)) = UCase("." & Constantes.ArchivoArmaEXT) Then Carpeta = AppPaths.PresetDirectory
            Directory.CreateDirectory(Carpeta)
            File.Copy(Archivo, Path.Combine(Carpeta, Path.GetFileName(Archivo)), True)
        Next
    End Sub

    ''' <summary>
    ''' Opens entry Indice of the list Tipo names as a fractal window.
    ''' </summary>
    Friend Shared Sub DUWF_Agregar_Archivos_A_La_Lista(ByVal Indice As Integer, ByVal Tipo As ImportKind)
        AbrirFichero(Indice, Tipo)
    End Sub

    ''' <summary>
    ''' The preview image of an imported package becomes the thumbnail of the library under the
    ''' package's name. The image is copied, because the unpacked file is deleted afterwards.
    ''' </summary>
    Friend Shared Sub AgregarArchivoIcono(ByVal Archivos As String(), ByVal Nombre As String)
        Using Imagen As Image = Image.FromFile(Archivos(0))
            AppHost.Forms.ImageLibraryForm.ItemImages.Images.RemoveByKey(Nombre)
            AppHost.Forms.ImageLibraryForm.ItemImages.Images.Add(Nombre, New Bitmap(Imagen))
        End Using
    End Sub

    ''' <summary>
    ''' Adds the active window's record to the point library under Nombre, with its image when
    ''' ConImagen is set.
    ''' </summary>
    Friend Shared Sub AddPoint(ByVal Nombre As String, ByVal ConImagen As Boolean, ByVal Sin_Uso As Object)
        Dim Registro As New FractalRenderer(FractalRenderer.ZoomMode.Images, 1)
        AppHost.Forms.MainForm.ActiveChild.ExportParameters(Registro, ConImagen)
        Registro.Items(0)(0) = Nombre
        ReDim Preserve AppHost.Forms.MainForm.ChildTags(AppHost.Forms.MainForm.ChildTags.Length)
        AppHost.Forms.MainForm.ChildTags(AppHost.Forms.MainForm.ChildTags.Length - 1) = Registro.Items(0)
    End Sub

#End Region

#Region " Abrir "

    ''' <summary>
    ''' Opens entry Indice as a fractal window; with TODAS the record of the active family's
    ''' history at Indice is applied to the active window instead. Returns the window.
    ''' </summary>
    Friend Shared Function AbrirFichero(ByVal Indice As Integer, ByVal Tipo As ImportKind) As FractalForm
        Dim Principal As MainForm = AppHost.Forms.MainForm
        Select Case Tipo
            Case ImportKind.Sin_Pendientes
                Return AbrirRegistro(TextoARegistro(Principal._currentFileName), Nothing)
            Case ImportKind.ABRFICHAHIBERNADA
                Return AbrirHibernado(Principal._filters(Indice))
            Case ImportKind.TODAS
                Dim Hijo As FractalForm = Principal.ActiveChild
                Dim Historia As FractalRenderer = Nothing
                Select Case True
                    Case FlagsHelper.IsMandelbrotOrJulia(Hijo.ActiveTool) : Historia = Hijo.GripTop
                    Case FlagsHelper.IsPhoenix(Hijo.ActiveTool) : Historia = Hijo.GripBottom
                    Case FlagsHelper.IsRootFinding(Hijo.ActiveTool) : Historia = Hijo.GripCenter
                    Case FlagsHelper.IsNova(Hijo.ActiveTool) : Historia = Hijo.GripRight
                    Case FlagsHelper.IsBurningShip(Hijo.ActiveTool) : Historia = Hijo.GripLeft
                    Case FlagsHelper.IsBifurcation(Hijo.ActiveTool) : Historia = Hijo.GripNorth
                    Case FlagsHelper.IsBuddhabrot(Hijo.ActiveTool) : Historia = Hijo.GripSouth
                End Select
                Return AbrirRegistro(Historia.Items(Indice), Hijo, False)
            Case Else
                Return AbrirRegistro(Principal.ChildTags(Indice), Nothing)
        End Select
    End Function

    ''' <summary>
    ''' The kind named by a record's field 7, without the mask that may follow it.
    ''' </summary>
    Friend Shared Function ParseKind(ByVal Texto As String) As FractalKind
        Return CType([Enum].Parse(GetType(FractalKind), Split(Texto, StringDecoder.GetText(-671535737))(0), True), FractalKind)
    End Function

    ''' <summary>
    ''' Sets up a window of the record's kind (a new one when Hijo is Nothing), writes the record
    ''' into it and renders it; a step through the history renders without adding a record.
    ''' </summary>
    Friend Shared Function AbrirRegistro(ByVal Registro As String(), ByVal Hijo As FractalForm, Optional ByVal Registrar As Boolean = True) As FractalForm
        Dim Tipo As FractalKind = ParseKind(Registro(7))
        Hijo = AppHost.Forms.MainForm.NewFractal(Tipo, Hijo)
        AplicarRegistro(Hijo, Registro)
        Hijo.Render(False, Registrar, True, False)
        Return Hijo
    End Function

    ''' <summary>
    ''' Writes the fields of a record into a window. A number or colour that does not read back
    ''' keeps the window's value.
    ''' </summary>
    Friend Shared Sub AplicarRegistro(ByVal Hijo As FractalForm, ByVal Registro As String())
        Dim SepA As String = StringDecoder.GetText(-671535737)
        Dim SepB As String = StringDecoder.GetText(-671533931)
        Dim SepC As String = StringDecoder.GetText(-671533921)
        With Hijo
            .MinReal = Numero(Registro(1), .MinReal)
            .MaxReal = Numero(Registro(2), .MaxReal)
            .MinImaginary = Numero(Registro(3), .MinImaginary)
            .MaxImaginary = Numero(Registro(4), .MaxImaginary)
            .MaxIterations = CInt(Numero(Registro(5), .MaxIterations))

            ' Palette name, offset [SepB interior colour] [SepC trap, radius, colour, bitmap, map, centre].
            Dim Paleta As String() = Split(Registro(6), SepA)
            .Palette = PaletaPorNombre(Hijo, Paleta(0))
            Dim Desplazamiento As String = If(Paleta.Length > 1, Paleta(1), String.Empty)
            If InStr(Desplazamiento, SepC) > 0 Then
                .Mode2 = CType(CInt(Numero(Mid(Desplazamiento, InStr(Desplazamiento, SepC) + SepC.Length), 0)), KindTextConverter.ItemKind)
                Desplazamiento = Strings.Left(Desplazamiento, InStr(Desplazamiento, SepC) - 1)
                .SelectionRadius = Numero(Paleta(2), .SelectionRadius)
                .FallbackColor = Tono(Paleta(3), .FallbackColor)
                .BitmapFileName = Paleta(4)
                .ColorMap = PaletaPorNombre(Hijo, Paleta(5))
                .Preview = Complejo(Paleta(6), .Preview)
            Else
                .Mode2 = KindTextConverter.ItemKind.Ninguno
            End If
            .UseInteriorColor = InStr(Desplazamiento, SepB) > 0
            If .UseInteriorColor Then
                .InteriorColor = Tono(Mid(Desplazamiento, InStr(Desplazamiento, SepB) + SepB.Length), .InteriorColor)
                Desplazamiento = Strings.Left(Desplazamiento, InStr(Desplazamiento, SepB) - 1)
            End If
            .PaletteOffset = CInt(Numero(Desplazamiento, .PaletteOffset))

            Dim Tipo As String() = Split(Registro(7), SepA)
            If Tipo.Length > 1 Then .Mask = .StringToMask(Tipo(1))
            .Exponent = Numero(Registro(8), .Exponent)
            .Offset = Complejo(Registro(9), .Offset)
            .InitialValue = Complejo(Registro(10), .InitialValue)
            .Relaxation = Complejo(Registro(11), .Relaxation)
            .Momentum = Complejo(Registro(12), .Momentum)
            Dim Raices As String() = Split(Registro(13), StringDecoder.GetText(-671536415))
            If Raices.Length >= 3 AndAlso Raices.Length Mod 3 = 0 Then
                Dim Cadena(Raices.Length \ 3 - 1) As RootLocator.Root
                For i As Integer = 0 To Cadena.Length - 1
                    Cadena(i) = New RootLocator.Root(New Complex(Numero(Raices(3 * i), 0), Numero(Raices(3 * i + 1), 0)), Numero(Raices(3 * i + 2), 0))
                Next
                .Roots = Cadena
            End If
            .Caption = Registro(14)
        End With
    End Sub

    ''' <summary>
    ''' The palette a record names: the kind's own, random, grey, ember or full; the kind's own for
    ''' any other name.
    ''' </summary>
    Private Shared Function PaletaPorNombre(ByVal Hijo As FractalForm, ByVal Nombre As String) As ColorPalettes.Palette
        Dim Categoria As ColorPalettes.Category = ColorPalettes.Category.ByFractal
        Select Case UCase(Nombre)
            Case UCase(LocalizedResources.GetString03()) : Categoria = ColorPalettes.Category.Random
            Case UCase(LocalizedResources.GetString02()) : Categoria = ColorPalettes.Category.Grayscale
            Case UCase(LocalizedResources.GetString04()) : Categoria = ColorPalettes.Category.Ember
            Case UCase(LocalizedResources.GetString05()) : Categoria = ColorPalettes.Category.Full
        End Select
        Dim Anterior As ColorPalettes.Palette = Hijo.Palette
        Hijo.ApplyPalette(Categoria, ColorPalettes.Option.Primary)
        PaletaPorNombre = Hijo.Palette
        Hijo.Palette = Anterior
    End Function

    Private Shared Function Numero(ByVal Texto As String, ByVal Anterior As Double) As Double
        Dim Valor As Double
        If Double.TryParse(Texto, NumberStyles.Float, LocalizationSettings._secondaryCulture, Valor) Then Return Valor
        Return Anterior
    End Function

    Private Shared Function Tono(ByVal Texto As String, ByVal Anterior As Color) As Color
        Try
            Return ColorPalettes.ParseColor(Texto)
        Catch ex As FormatException
            Return Anterior
        End Try
    End Function

    Private Shared Function Complejo(ByVal Texto As String, ByVal Anterior As Complex) As Complex
        Dim Partes As String() = Split(Texto, StringDecoder.GetText(-671536415))
        If Partes.Length <> 2 Then Return Anterior
        Return New Complex(Numero(Partes(0), Anterior.Real()), Numero(Partes(1), Anterior.Imaginary()))
    End Function

    ''' <summary>
    ''' The exported parameter text (ParametersExportForm) back into a record. Its lines are the
    ''' record's fields, with the palette's and the kind's parts on lines of their own and the
    ''' interior colour and the trap marked by "+GroupName=" and "DCC=".
    ''' </summary>
    Friend Shared Function TextoARegistro(ByVal Texto As String) As String()
        Dim SepA As String = StringDecoder.GetText(-671535737)
        Dim L As String() = Split(Texto, Constantes.TipoEnter)
        Dim R(15) As String
        For i As Integer = 0 To 5
            R(i) = L(i)
        Next
        Dim Desplazamiento As String = L(7)
        Dim Trampa As String = String.Empty
        Dim n As Integer = 8
        If InStr(Desplazamiento, "DCC=") > 0 Then
            Trampa = StringDecoder.GetText(-671533921) & Mid(Desplazamiento, InStr(Desplazamiento, "DCC=") + 4) &
                     SepA & L(8) & SepA & L(9) & SepA & L(10) & SepA & L(11) & SepA & L(12)
            Desplazamiento = Strings.Left(Desplazamiento, InStr(Desplazamiento, "DCC=") - 1)
            n = 13
        End If
        Desplazamiento = Replace(Desplazamiento, "+GroupName=", StringDecoder.GetText(-671533931))
        R(6) = L(6) & SepA & Desplazamiento & Trampa
        R(7) = L(n)
        If FlagsHelper.UsesMask(ParseKind(L(n))) Then
            n += 1
            R(7) &= SepA & L(n)
        End If
        For i As Integer = 8 To 15
            R(i) = L(n + i - 7)
        Next
        Return R
    End Function

    ''' <summary>
    ''' Resumes a hibernated render: _filters holds the package name, then its fields (0 Author,
    ''' 1 image path and size, 2 the record with the column reached). The package is unpacked, the
    ''' window set up from the record, its image put back and the render resumed at that column.
    ''' </summary>
    Private Shared Function AbrirHibernado(ByVal Entrada As String) As FractalForm
        Dim SepCarpeta As String = StringDecoder.GetText(-671537927)
        Dim Paquete As String = Strings.Left(Entrada, InStr(Entrada, SepCarpeta) - 1)
        Dim Campos As String() = Split(Mid(Entrada, InStr(Entrada, SepCarpeta) + SepCarpeta.Length), StringDecoder.GetText(-671537336))
        Dim Registro As String() = Split(Campos(2), StringDecoder.GetText(-671535671))
        Dim Hijo As FractalForm = AppHost.Forms.MainForm.NewFractal(ParseKind(Registro(7)))
        AplicarRegistro(Hijo, Registro)
        Dim Carpeta As New DirectoryInfo(AppPaths.ResourceReportDirectory & SepCarpeta & Hijo.Author)
        Dim Sesion As New ImportSession(AppPaths.ReportDirectory & SepCarpeta & Paquete)
        Sesion.VolcarInformacion(Carpeta.FullName)
        Dim Marca As String = StringDecoder.GetText(-671533886)
        Dim Columna As String = Mid(Registro(16), InStr(Registro(16), Marca) + Marca.Length)
        Using Imagen As New Bitmap(Carpeta.FullName & SepCarpeta & Campos(0) & StringDecoder.GetText(-671537379))
            Using Lienzo As Graphics = Graphics.FromImage(Hijo.Canvas)
                Lienzo.DrawImageUnscaled(Imagen, 0, 0)
            End Using
        End Using
        Carpeta.Delete(True)
        Hijo.CurrentColumn = CInt(Val(Columna)) + 1
        Hijo.Render(False, True, True, True)
        Return Hijo
    End Function

#End Region

End Class
