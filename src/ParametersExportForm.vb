' Exports the settings of MainForm.ActiveChild as a text block that ends with the value of
' StaticDefaults.Signature. The text goes either to the clipboard or into a package file the user
' picks. RefreshPreview runs each time the form is shown and fills the thumbnail and the caption
' of the full-export option. The export button builds the text and, for a file export, bundles it
' with any referenced preset or example files; SaveExportPackage then rebuilds the same text and
' writes a second package beside the first, named after the signature. Both steps use the scratch
' folder AppPaths.ResourceIconDirectory, creating it when missing and deleting it with its
' contents when they finish or fail.
Imports System.IO
Imports System.Drawing.Imaging

Friend NotInheritable Class ParametersExportForm
    Public Sub New()

        ' Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    ''' <summary>
    ''' The save dialog of the parameter packages (PresetManagerForm.SavePresetDialog).
    ''' </summary>
    Friend ReadOnly Property SavePresetDialog As SaveFileDialog
        Get
            ' Cerrar resets Filter, FilterIndex, CheckPathExists, AddExtension and FileName on
            ' this dialog before every file export. Of the settings it touches, only
            ' InitialDirectory carries over, and callers of this property find the folder of the
            ' last chosen file there.
            Return SFDExportarParametros
        End Get
    End Property

    ''' <summary>
    ''' VisibleChanged also fires when the form is hidden, so the check limits the refresh to the
    ''' moment it is shown; the preview and caption then follow whichever child is active at that
    ''' time.
    ''' </summary>
    Private Sub AlMostrar(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible Then RefreshPreview()
    End Sub
#Region " Iniciar "
    ''' <summary>
    ''' Fills the preview box and the full-export caption from the active child. TXTDatos is cleared
    ''' so no text from an earlier export stays visible.
    ''' </summary>
    Friend Sub RefreshPreview()
        Me.TXTDatos.Clear()
        Me.PBVistaPrevia.Image = MainForm.ActiveChild.PreviewBitmap
        Me.PBVistaPrevia.Refresh()

        ' InStr returns 0 when TipoArchivoArma does not occur in the palette name. That is the
        ' same test the export uses to bundle the palette's preset file, and ProyectoTieneArmas is
        ' True in that case.
        Dim ProyectoTieneArmas As Boolean = (InStr(MainForm.ActiveChild.Palette.GetName(), CStr(Constantes.TipoArchivoArma)) = 0)
        ' True only when Mode2 is Personalizada and the bitmap name lacks TipoArchivoArma, which
        ' is the case in which the export bundles the file from AppPaths.ExampleDirectory.
        Dim ClaseTieneArmas As Boolean = (MainForm.ActiveChild.Mode2 = KindTextConverter.ItemKind.Personalizada) AndAlso
                                         Not (InStr(MainForm.ActiveChild.BitmapFileName, CStr(Constantes.TipoArchivoArma)) <> 0)
        Dim TieneArchivos As Boolean = ProyectoTieneArmas Or ClaseTieneArmas
        ' Matches the export's color map rule: any Mode2 other than Personalizada and Ninguna,
        ' with a color map name that lacks TipoArchivoArma.
        Dim ClaseTieneShields As Boolean = (MainForm.ActiveChild.Mode2 <> KindTextConverter.ItemKind.Personalizada) AndAlso
                                           (MainForm.ActiveChild.Mode2 <> KindTextConverter.ItemKind.Ninguna) AndAlso
                                           (InStr(MainForm.ActiveChild.ColorMap.GetName(), CStr(Constantes.TipoArchivoArma)) = 0)

        ' The caption gets "+" and the DatosArmasTitulo text whenever at least one file would be
        ' bundled. For example, a palette name without TipoArchivoArma is enough on its own to add
        ' the suffix, while a name containing it together with Mode2 Ninguna leaves only
        ' DatosPersonajeTitulo.
        Me.RBCompleto.Text = LocalizationSettings.Resources.GetString(CCaptions.DatosPersonajeTitulo, LocalizationSettings._primaryCulture) &
            IIf(
             TieneArchivos Or
             ClaseTieneShields _
             , "+" &
             LocalizationSettings.Resources.GetString(CCaptions.DatosArmasTitulo, LocalizationSettings._primaryCulture) _
             , String.Empty
            )
    End Sub
#End Region

#Region " Grabar Cambios "
    ''' <summary>
    ''' Builds the export text, then sends it to the clipboard or into a package file, depending on
    ''' which radio button is checked. If neither is checked, the text is only shown in TXTDatos.
    ''' </summary>
    Private Sub Cerrar(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNExportar.Click

        ' S holds the render mode name, followed on its own line by the mask text, but only when
        ' FlagsHelper.UsesMask reports that the mode needs one.
        Dim S As String = MainForm.ActiveChild.RenderMode.ToString

        If FlagsHelper.UsesMask(MainForm.ActiveChild.RenderMode) Then
            S = S & Constantes.TipoEnter & MainForm.ActiveChild.MaskToString(Nothing)
        End If

        ' IIf returns Object, which is why these pieces are typed Object and converted with CStr
        ' when joined. The text starts with TipoEnter and then holds one value per line: the four
        ' bounds formatted with NumeroEntero in the secondary culture, MaxIterations, the
        ' upper-cased palette name and PaletteOffset. The offset line gets +GroupName= and the
        ' group color only when UseGroupColor is set.
        Dim DatosProyecto As Object = Constantes.TipoEnter &
                                      MainForm.ActiveChild.MinReal.ToString(NumeroEntero, LocalizationSettings._secondaryCulture) &
                                      Constantes.TipoEnter &
                                      MainForm.ActiveChild.MaxReal.ToString(NumeroEntero, LocalizationSettings._secondaryCulture) &
                                      Constantes.TipoEnter &
                                      MainForm.ActiveChild.MinImaginary.ToString(NumeroEntero, LocalizationSettings._secondaryCulture) &
                                      Constantes.TipoEnter &
                                      MainForm.ActiveChild.MaxImaginary.ToString(NumeroEntero, LocalizationSettings._secondaryCulture) &
                                      Constantes.TipoEnter &
                                      MainForm.ActiveChild.MaxIterations &
                                      Constantes.TipoEnter &
                                      UCase(MainForm.ActiveChild.Palette.GetName()) &
                                      Constantes.TipoEnter &
                                      MainForm.ActiveChild.PaletteOffset &
                                      IIf(MainForm.ActiveChild.UseGroupColor,
                                       "+GroupName=" & ColorPalettes.FormatColor(MainForm.ActiveChild.GroupColor, False, True) _
                                       , String.Empty)

        ' Ninguna means no child-specific block is added. Any other Mode2 adds six lines, the
        ' first being DCC= followed by the mode.
        Dim Personaje As Boolean = Not (MainForm.ActiveChild.Mode2 = KindTextConverter.ItemKind.Ninguna)

        ' IIf evaluates both of its value arguments, so every property and call in the first
        ' branch runs even when Personaje is False; that result is then discarded in favour of
        ' String.Empty.
        Dim DatosPersonaje As Object = IIf(Personaje,
                                       "DCC=" & MainForm.ActiveChild.Mode2 & Constantes.TipoEnter &
                                       MainForm.ActiveChild.SelectionRadius.ToString(NumeroEntero, LocalizationSettings._secondaryCulture) &
                                       Constantes.TipoEnter &
                                       ColorPalettes.FormatColor(MainForm.ActiveChild.FallbackColor, False, True) &
                                       Constantes.TipoEnter &
                                       MainForm.ActiveChild.BitmapFileName &
                                       Constantes.TipoEnter &
                                       MainForm.ActiveChild.ColorMap.GetName() &
                                       Constantes.TipoEnter &
                                       RootLocator.ColorText(MainForm.ActiveChild.Preview),
                                       String.Empty)

        ' The field order here is the layout of the exported text: the child block if any, then
        ' render mode and mask, exponent, four RootLocator color values, the root count and two
        ' empty lines. StaticDefaults.Normalize is applied twice, first with two empty strings and
        ' then with True, before the signature is computed.
        Dim Datos As String = CStr(StaticDefaults.Normalize(StaticDefaults.Normalize(CStr(DatosProyecto & DatosPersonaje &
                                          Constantes.TipoEnter & S &
                                          Constantes.TipoEnter & MainForm.ActiveChild.Exponent.ToString(NumeroEntero, LocalizationSettings._secondaryCulture) &
                                          Constantes.TipoEnter & RootLocator.ColorText(MainForm.ActiveChild.Offset) &
                                          Constantes.TipoEnter & RootLocator.ColorText(MainForm.ActiveChild.InitialValue) &
                                          Constantes.TipoEnter & RootLocator.ColorText(MainForm.ActiveChild.Relaxation) &
                                          Constantes.TipoEnter & RootLocator.ColorText(MainForm.ActiveChild.Momentum) &
                                          Constantes.TipoEnter & RootLocator.IntegerText(MainForm.ActiveChild.Roots) &
                                          Constantes.TipoEnter & String.Empty &
                                          Constantes.TipoEnter & String.Empty), String.Empty, String.Empty), True))
        ' The signature is computed over the normalized text alone and appended directly, with no
        ' TipoEnter before it.
        Datos = Datos & StaticDefaults.Signature(Datos)
        Me.TXTDatos.Text = Datos

        ' In clipboard mode, TXTDatos is cleared only after the message box. A clipboard failure
        ' jumps to the Catch, which shows Err.Description and leaves the text in TXTDatos.
        If Me.RBSencillo.Checked Then
            Try
                My.Computer.Clipboard.SetText(Me.TXTDatos.Text)
                MsgBox(LocalizationSettings.Resources.GetString(CCaptions.InformacionGrabada, LocalizationSettings._primaryCulture), MsgBoxStyle.Information, LocalizationSettings.Resources.GetString(CCaptions.TituloExportarParametros, LocalizationSettings._primaryCulture))
                Me.TXTDatos.Clear()
            Catch When Err.Number <> 0
                MsgBox(Err.Description, MsgBoxStyle.Exclamation, LocalizationSettings.Resources.GetString(CCaptions.TituloExportarParametros, LocalizationSettings._primaryCulture))
            End Try
        ElseIf Me.RBCompleto.Checked Then
            ' The dialog is reconfigured on every export, and FileName is reset so that no earlier
            ' name is proposed.
            Me.SFDExportarParametros.CheckPathExists = True
            Me.SFDExportarParametros.AddExtension = True
            Me.SFDExportarParametros.FilterIndex = 1


            Me.SFDExportarParametros.Filter = LocalizationSettings.Resources.GetString(CCaptions.FiltroArchivosProyecto, LocalizationSettings._primaryCulture)
            Me.SFDExportarParametros.FileName = Nothing

            ' Cancelling skips the whole package step, but TXTDatos is still cleared further down.
            If Me.SFDExportarParametros.ShowDialog = DialogResult.OK Then
                Dim Exportar As New FileInfo(Me.SFDExportarParametros.FileName)
                Try
                    If Exportar.Exists Then Exportar.Delete()
                    Dim Comprimir As New ImportSession(Exportar.FullName)
                    ' Archivos starts empty, with upper bound -1. Each ReDim Preserve
                    ' Archivos(Archivos.Length) grows it by one: with Length 0 the new bound is 0,
                    ' and the new item goes to index Length - 1 = 0.
                    Dim Archivos(-1) As String

                    ' Files are bundled under the same three conditions RefreshPreview uses for
                    ' the caption: the palette preset, the example bitmap for Personalizada, and
                    ' the color map preset.
                    If (InStr(MainForm.ActiveChild.Palette.GetName(), CStr(Constantes.TipoArchivoArma)) = 0) Then
                        ReDim Preserve Archivos(Archivos.Length)
                        Archivos(Archivos.Length - 1) = AppPaths.PresetDirectory & mEngine.Constantes.Barra & MainForm.ActiveChild.Palette.GetName() & "." & Constantes.ArchivoArmaEXT
                    End If

                    If MainForm.ActiveChild.Mode2 = KindTextConverter.ItemKind.Personalizada Then
                        If Not (InStr(MainForm.ActiveChild.BitmapFileName, CStr(Constantes.TipoArchivoArma)) <> 0) = True Then
                            ReDim Preserve Archivos(Archivos.Length)
                            Archivos(Archivos.Length - 1) = AppPaths.ExampleDirectory & mEngine.Constantes.Barra & MainForm.ActiveChild.BitmapFileName
                        End If
                    End If

                    If (MainForm.ActiveChild.Mode2 <> KindTextConverter.ItemKind.Personalizada) Then
                        If (MainForm.ActiveChild.Mode2 <> KindTextConverter.ItemKind.Ninguna) Then
                            If (InStr(MainForm.ActiveChild.ColorMap.GetName(), CStr(Constantes.TipoArchivoArma)) = 0) Then
                                ' Palette and color map presets share a folder and extension, so a
                                ' color map named like the palette yields an identical path. The
                                ' search keeps that path from being listed twice.
                                Dim ArchivoB As String = AppPaths.PresetDirectory & mEngine.Constantes.Barra & MainForm.ActiveChild.ColorMap.GetName() & "." & Constantes.ArchivoArmaEXT
                                Dim EncontradoA As Boolean = False

                                Dim DI As Int32
                                For DI = 0 To Archivos.Length - 1
                                    If Archivos(DI) = ArchivoB Then
                                        EncontradoA = True
                                        Exit For
                                    End If
                                Next DI
                                If Not EncontradoA Then
                                    ReDim Preserve Archivos(Archivos.Length)
                                    Archivos(Archivos.Length - 1) = ArchivoB
                                End If
                            End If
                        End If
                    End If

                    ' Scratch folder for the text entry. It is removed again once the entries are
                    ' added, and SaveExportPackage creates it anew.
                    Dim DIE As New DirectoryInfo(AppPaths.ResourceIconDirectory)
                    If Not DIE.Exists Then
                        DIE.Create()
                    End If

                    ' The current tick count names the text file, so the entry name is made only
                    ' of digits plus Extension.
                    Dim TicksSec As Long = DateTime.Now.Ticks
                    ' WriteLine adds a line break after the text, so the file ends with a line
                    ' break that TXTDatos does not have.
                    Using FSW As New StreamWriter(DIE.FullName & mEngine.Constantes.Barra & TicksSec & mEngine.Constantes.Extension)
                        FSW.WriteLine(Me.TXTDatos.Text)
                        FSW.Flush()
                        FSW.Close()
                    End Using

                    ' The text file is listed last, after any preset or example files.
                    ReDim Preserve Archivos(Archivos.Length)
                    Archivos(Archivos.Length - 1) = (DIE.FullName & mEngine.Constantes.Barra & TicksSec & mEngine.Constantes.Extension)

                    Comprimir.AñadirEntradas(Archivos)
                    ' The scratch folder and the text file in it are deleted once AñadirEntradas
                    ' returns. SaveExportPackage, called next, handles its own errors and its
                    ' return value is not used here, but anything it throws before its own Try
                    ' block reaches the Catch below.
                    DIE.Delete(True)
                    ' The list package beside it: preview and a link to this export.
                    SaveExportPackage(Exportar.DirectoryName, Exportar.FullName)
                Catch When Err.Number <> 0
                    ' Reached for errors anywhere from deleting the old file to writing the
                    ' package, and for errors that SaveExportPackage raises before its Try block.
                    MsgBox(Err.Description, MsgBoxStyle.Exclamation, LocalizationSettings.Resources.GetString(CCaptions.TituloExportarParametros, LocalizationSettings._primaryCulture))
                    ' Removes the partly written package and the scratch folder so a failed export
                    ' leaves no file behind.
                    Exportar.Delete()
                    If Directory.Exists(AppPaths.ResourceIconDirectory) Then Directory.Delete(AppPaths.ResourceIconDirectory, True)
                End Try
                ' Runs after both success and failure, so the next export opens in the folder of
                ' the file just chosen.
                Me.SFDExportarParametros.InitialDirectory = Path.GetDirectoryName(Me.SFDExportarParametros.FileName)
            End If

            ' Also runs when the dialog was cancelled.
            Me.TXTDatos.Clear()

        End If
    End Sub
    ''' <summary>
    ''' Replaces "+" and each character Windows forbids in file names with Constantes.Carac_Nulo,
    ''' one Replace per character. SaveExportPackage passes the normalized signature through here
    ''' before using it as a file name.
    ''' </summary>
    Private Function LimpiarLetra(ByVal Cadena As String) As String
        Dim ProhibidosWin As Char() = New Char() {"+"c, "\"c, "/"c, ":"c, "*"c, "?"c, """"c, "<"c, ">"c, "|"c}
        For Each C As Char In ProhibidosWin
            Cadena = Replace(Cadena, C, Constantes.Carac_Nulo)
        Next C

        Return Cadena
    End Function


    ''' <summary>
    ''' Proyecto is the folder that receives the list package, and ImagenA is the path written into
    ''' its TXT entry; Cerrar passes the folder and full path of the package it just saved. The
    ''' function returns whatever Comprimir2.AñadirEntrada() returns, or Constantes.Carac_Nulo when
    ''' the Try block fails.
    ''' </summary>
    Friend Function SaveExportPackage(ByVal Proyecto As String, ByVal ImagenA As String) As String

        ' The text is built exactly as in Cerrar, including the IIf behaviour, so both packages
        ' carry the same parameters. Any change to the layout has to be made in both places to
        ' keep them in step.
        Dim S As String = MainForm.ActiveChild.RenderMode.ToString
        If FlagsHelper.UsesMask(MainForm.ActiveChild.RenderMode) Then
            S = S & Constantes.TipoEnter & MainForm.ActiveChild.MaskToString(Nothing)
        End If

        Dim DatosProyecto As Object = Constantes.TipoEnter &
                                      MainForm.ActiveChild.MinReal.ToString(NumeroEntero, LocalizationSettings._secondaryCulture) &
                                      Constantes.TipoEnter &
                                      MainForm.ActiveChild.MaxReal.ToString(NumeroEntero, LocalizationSettings._secondaryCulture) &
                                      Constantes.TipoEnter &
                                      MainForm.ActiveChild.MinImaginary.ToString(NumeroEntero, LocalizationSettings._secondaryCulture) &
                                      Constantes.TipoEnter &
                                      MainForm.ActiveChild.MaxImaginary.ToString(NumeroEntero, LocalizationSettings._secondaryCulture) &
                                      Constantes.TipoEnter &
                                      MainForm.ActiveChild.MaxIterations &
                                      Constantes.TipoEnter &
                                      UCase(MainForm.ActiveChild.Palette.GetName()) &
                                      Constantes.TipoEnter &
                                      MainForm.ActiveChild.PaletteOffset &
                                      IIf(MainForm.ActiveChild.UseGroupColor,
                                       "+GroupName=" & ColorPalettes.FormatColor(MainForm.ActiveChild.GroupColor, False, True) _
                                       , String.Empty)

        Dim Personaje As Boolean = Not (MainForm.ActiveChild.Mode2 = KindTextConverter.ItemKind.Ninguna)

        Dim DatosPersonaje As Object = IIf(Personaje,
                                       "DCC=" & MainForm.ActiveChild.Mode2 & Constantes.TipoEnter &
                                       MainForm.ActiveChild.SelectionRadius.ToString(NumeroEntero, LocalizationSettings._secondaryCulture) &
                                       Constantes.TipoEnter &
                                       ColorPalettes.FormatColor(MainForm.ActiveChild.FallbackColor, False, True) &
                                       Constantes.TipoEnter &
                                       MainForm.ActiveChild.BitmapFileName &
                                       Constantes.TipoEnter &
                                       MainForm.ActiveChild.ColorMap.GetName() &
                                       Constantes.TipoEnter &
                                       RootLocator.ColorText(MainForm.ActiveChild.Preview),
                                       String.Empty)

        Dim Texto As String = CStr(StaticDefaults.Normalize(StaticDefaults.Normalize(CStr(DatosProyecto & DatosPersonaje &
                                                Constantes.TipoEnter & S &
                                                Constantes.TipoEnter & MainForm.ActiveChild.Exponent.ToString(NumeroEntero, LocalizationSettings._secondaryCulture) &
                                                Constantes.TipoEnter & RootLocator.ColorText(MainForm.ActiveChild.Offset) &
                                                Constantes.TipoEnter & RootLocator.ColorText(MainForm.ActiveChild.InitialValue) &
                                                Constantes.TipoEnter & RootLocator.ColorText(MainForm.ActiveChild.Relaxation) &
                                                Constantes.TipoEnter & RootLocator.ColorText(MainForm.ActiveChild.Momentum) &
                                                Constantes.TipoEnter & RootLocator.IntegerText(MainForm.ActiveChild.Roots) &
                                                Constantes.TipoEnter & String.Empty &
                                                Constantes.TipoEnter & String.Empty), String.Empty, String.Empty), True))

        ' The signature is held apart before it is appended because it also becomes the base name
        ' of every file written below.
        Dim Letra As String = StaticDefaults.Signature(Texto)
        Texto = Texto & Letra


        ' The name is normalized and stripped of file-name characters, while Texto keeps the
        ' signature in its unaltered form.
        Letra = LimpiarLetra(CStr(StaticDefaults.Normalize(Letra, True)))


        ' ArchivosE lists the files for the inner package, and ArchivosC lists the entries of the
        ' outer package placed in Proyecto.
        Dim ArchivosE(-1) As String
        Dim ArchivosC(-1) As String

        ' Uses the same three bundling conditions and the same duplicate check as Cerrar and
        ' RefreshPreview.
        If (InStr(MainForm.ActiveChild.Palette.GetName(), CStr(Constantes.TipoArchivoArma)) = 0) Then
            ReDim Preserve ArchivosE(ArchivosE.Length)
            ArchivosE(ArchivosE.Length - 1) = AppPaths.PresetDirectory & mEngine.Constantes.Barra & MainForm.ActiveChild.Palette.GetName() & "." & Constantes.ArchivoArmaEXT
        End If

        If MainForm.ActiveChild.Mode2 = KindTextConverter.ItemKind.Personalizada Then
            If Not (InStr(MainForm.ActiveChild.BitmapFileName, CStr(Constantes.TipoArchivoArma)) <> 0) = True Then
                ReDim Preserve ArchivosE(ArchivosE.Length)
                ArchivosE(ArchivosE.Length - 1) = AppPaths.ExampleDirectory & mEngine.Constantes.Barra & MainForm.ActiveChild.BitmapFileName
            End If
        End If

        If MainForm.ActiveChild.Mode2 <> KindTextConverter.ItemKind.Personalizada Then
            If MainForm.ActiveChild.Mode2 <> KindTextConverter.ItemKind.Ninguna Then
                If (InStr(MainForm.ActiveChild.ColorMap.GetName(), CStr(Constantes.TipoArchivoArma)) = 0) Then
                    Dim ArchivoB As String = AppPaths.PresetDirectory & mEngine.Constantes.Barra & MainForm.ActiveChild.ColorMap.GetName() & "." & Constantes.ArchivoArmaEXT
                    Dim EncontradoA As Boolean = False

                    Dim DI As Int32
                    For DI = 0 To ArchivosE.Length - 1
                        If ArchivosE(DI) = ArchivoB Then
                            EncontradoA = True
                            Exit For
                        End If
                    Next DI

                    If Not EncontradoA Then
                        ReDim Preserve ArchivosE(ArchivosE.Length)
                        ArchivosE(ArchivosE.Length - 1) = ArchivoB
                    End If
                End If
            End If
        End If

        'GRABAR PARAMETROS EN LISTA
        Try
            ' Cerrar deletes this folder before calling here, so it is normally created again at
            ' this point.
            Dim DIE As New DirectoryInfo(AppPaths.ResourceIconDirectory)
            Dim A As String

            If Not DIE.Exists Then
                DIE.Create()
            End If

            ' The text file is named after the cleaned signature, not the tick count that Cerrar
            ' uses.
            A = DIE.FullName & mEngine.Constantes.Barra & Letra & mEngine.Constantes.Extension

            Using FSW As New StreamWriter(A)
                FSW.WriteLine(Texto)
                FSW.Flush()
                FSW.Close()
            End Using

            ReDim Preserve ArchivosE(ArchivosE.Length)
            ArchivosE(ArchivosE.Length - 1) = A

            'GRABAR ARCHIVO CON NOMBRES NUEVOS
            Dim Exportar As New FileInfo(DIE.FullName & mEngine.Constantes.Barra & Letra & Constantes.Comprimido)
            ' The inner package lives in the scratch folder and holds the text file plus the
            ' bundled files; any leftover file with the same name is deleted first.
            If Exportar.Exists Then Exportar.Delete()
            Dim Comprimir As New ImportSession(Exportar.FullName)
            Comprimir.AñadirEntradas(ArchivosE)
            ' ArchivosC takes the result of AñadirEntrada as its first item, then the JPEG path,
            ' then the TXT path, in that order.
            ReDim Preserve ArchivosC(ArchivosC.Length)
            ArchivosC(ArchivosC.Length - 1) = Comprimir.AñadirEntrada()

            'IMAGEN VISTA PREVIA
            Dim Bitmap As New Bitmap(MainForm.ActiveChild.PreviewBitmap, New Size(60, 60))
            ' The thumbnail is scaled to 60 by 60 pixels whatever the preview's aspect ratio, then
            ' saved as JPEG at quality 100 through the codec returned by
            ' ImageForm.ObtenerDescriptorCodec.
            Dim DIJ As ImageCodecInfo = ImageForm.ObtenerDescriptorCodec(ImageFormat.Jpeg)
            Dim Par As New EncoderParameter(Encoder.Quality, 100L)
            Dim EncoderP As New EncoderParameters(1)
            EncoderP.Param(0) = Par

            Bitmap.Save(DIE.FullName & mEngine.Constantes.Barra & Letra & mEngine.Constantes.JPG, DIJ, EncoderP)
            ReDim Preserve ArchivosC(ArchivosC.Length)
            ArchivosC(ArchivosC.Length - 1) = DIE.FullName & mEngine.Constantes.Barra & Letra & mEngine.Constantes.JPG

            'TXT LINK
            Dim Desc As String = DIE.FullName & mEngine.Constantes.Barra & Letra & mEngine.Constantes.TXT
            ' The TXT entry holds ImagenA, the path of the package written by Cerrar, followed by
            ' a line break.
            Using FSW As New StreamWriter(Desc)
                FSW.WriteLine(ImagenA)
                FSW.Flush()
                FSW.Close()
            End Using

            ReDim Preserve ArchivosC(ArchivosC.Length)
            ArchivosC(ArchivosC.Length - 1) = Desc
            'GRABAR ARCHIVO CON NOMBRES NUEVOS
            Exportar = New FileInfo(Proyecto & mEngine.Constantes.Barra & Letra & mEngine.Constantes.Comprimido)
            ' An existing list package in Proyecto with this signature name is replaced.
            If Exportar.Exists Then Exportar.Delete()
            Dim Comprimir2 As New ImportSession(Exportar.FullName)
            Comprimir2.AñadirEntradas(ArchivosC)
            ' The scratch folder is removed only after the outer package has received its entries,
            ' since the inner package, thumbnail and TXT file are all stored in it.
            DIE.Delete(True)

            ' Assigning to the function name sets the return value without leaving the block.
            SaveExportPackage = Comprimir2.AñadirEntrada()
        Catch When Err.Number <> 0
            MsgBox(Err.Description, MsgBoxStyle.Exclamation, LocalizationSettings.Resources.GetString(CCaptions.TituloExportarParametros, LocalizationSettings._primaryCulture))
            ' Every failure in this block ends here, leaving no scratch folder. Callers get
            ' Carac_Nulo instead of a package value.
            If Directory.Exists(AppPaths.ResourceIconDirectory) Then Directory.Delete(AppPaths.ResourceIconDirectory, True)
            SaveExportPackage = Constantes.Carac_Nulo
        End Try
    End Function

    ''' <summary>
    ''' Escape closes the form; this handler is attached to the form's own KeyDown event.
    ''' </summary>
    Private Sub ImportarP(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown

        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Only RBSencillo's CheckedChanged is handled, and the caption is chosen from RBCompleto's
    ''' state: file wording when RBCompleto is checked, clipboard wording otherwise.
    ''' </summary>
    Private Sub RBCambio(ByVal sender As Object, ByVal e As EventArgs) Handles RBSencillo.CheckedChanged

        If Me.RBCompleto.Checked = True Then
            Me.BTNExportar.Text = LocalizationSettings.Resources.GetString(CCaptions.Parametros2Archivo, LocalizationSettings._primaryCulture)
        Else
            Me.BTNExportar.Text = LocalizationSettings.Resources.GetString(CCaptions.Parametros2Portapapeles, LocalizationSettings._primaryCulture)
        End If

    End Sub

    ''' <summary>
    ''' After a resize ends, MainForm.ArrangeMdiChildren is called with this form alone and the
    ''' values 35 and 35.
    ''' </summary>
    Private Sub CambioTamaño() Handles MyBase.ResizeEnd
        MainForm.ArrangeMdiChildren(New Form() {Me}, 35, 35)
    End Sub
#End Region

End Class
