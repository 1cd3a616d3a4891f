Imports System.IO
Imports System.Globalization
Imports ExploradorFF

Public Class FormatsTests

    ''' <summary>
    ''' The record mixes CR LF line breaks, a decimal point and characters outside ASCII (ñ and the
    ''' euro sign). The round trip therefore checks that all of them come back unchanged.
    ''' </summary>
    Private Const Registro As String = "Url=uno" & vbCrLf & "1.5" & vbCrLf & "ñ €"

    ' Written as ParametersExportForm signs its text, read as ImportForm.ProcessImportedFile reads it.
    <Fact>
    Public Sub RecordIsEncodedSignedAndCheckedBack()
        Dim datos As String = CStr(StaticDefaults.Normalize(StaticDefaults.Normalize(Registro, String.Empty, String.Empty), True))
        ' The signature is appended directly after the body with no separator, so a reader splits
        ' it off by length. The last 28 characters are the code and everything before them is the
        ' body.
        datos = datos & StaticDefaults.Signature(datos)

        Assert.DoesNotContain(vbLf, datos)
        Dim cuerpo As String = Strings.Left(datos, datos.Length - 28)
        ' The code is recomputed from the body alone and must match the stored 28 characters.
        ' Decoding the body with Desencriptar_Archivo and then Desencriptar_Caracter must give
        ' back the exact original record.
        Assert.Equal(Strings.Right(datos, 28), StaticDefaults.Desencriptar_Caracter(cuerpo))
        Assert.Equal(Registro, StaticDefaults.Desencriptar_Caracter(StaticDefaults.Desencriptar_Archivo(cuerpo, False)))
    End Sub

    ' The check of DLGImportarArchivos and FRMHibernacion: a changed body or code no longer matches.
    <Fact>
    Public Sub WrongCheckCodeIsRefused()
        Dim cuerpo As String = CStr(StaticDefaults.Crypt(StaticDefaults.PrepareText(Registro, String.Empty, String.Empty), True))
        Dim linea As String = cuerpo & StaticDefaults.Hash(cuerpo)
        ' Replacing the first character changes the body. If the line already began with A, B is
        ' used instead, so the altered line always differs from the original.
        Dim alterada As String = "A" & Mid(linea, 2)
        If alterada = linea Then alterada = "B" & Mid(linea, 2)

        Assert.NotEqual(Strings.Right(alterada, 28), StaticDefaults.Hash(Strings.Left(alterada, alterada.Length - 28)))
        ' In this second case the body is intact, but the code was computed over the body plus a
        ' space, so recomputing over the body must not reproduce it.
        Dim otroCodigo As String = cuerpo & StaticDefaults.Hash(cuerpo & " ")
        Assert.NotEqual(Strings.Right(otroCodigo, 28), StaticDefaults.CalcularCodigoControlTexto(Strings.Left(otroCodigo, otroCodigo.Length - 28)))
    End Sub

    ' A package written in two steps keeps both files and unpacks them as they were.
    <Fact>
    Public Sub PackageIsWrittenAndUnpacked()
        ' A new folder under the temp path, named with a GUID, keeps test runs apart. The Finally
        ' block deletes it with everything inside.
        Dim carpeta As String = Path.Combine(Path.GetTempPath(), "ffformats" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(carpeta)
        Try
            Dim parametros As String = Path.Combine(carpeta, "123" & mEngine.Constantes.Extension)
            Dim preset As String = Path.Combine(carpeta, "gris." & Constantes.ArchivoArmaEXT)
            File.WriteAllText(parametros, "linea")
            File.WriteAllBytes(preset, New Byte() {0, 1, 255})
            Dim paquete As New ImportSession(Path.Combine(carpeta, "p" & mEngine.Constantes.Comprimido))
            paquete.AñadirEntradas(New String() {parametros})
            paquete.VolcarInformacion(New String() {preset})

            Dim destino As New DirectoryInfo(Path.Combine(carpeta, "fuera"))
            ' AñadirEntrada() gives the package path, and a second ImportSession opens that path
            ' to extract into the fuera folder.
            Call New ImportSession(paquete.AñadirEntrada()).ExtractTo(destino.FullName)

            ' Both extracted files match the Archivo_Imágenes pattern. Only the parameters file
            ' matches Archivo_Parámetros, and Single enforces that it is exactly one.
            Assert.Equal(2, destino.GetFiles(Archivo_Imágenes).Length)
            Assert.Equal("linea", File.ReadAllText(destino.GetFiles(Archivo_Parámetros).Single().FullName))
            ' The bytes 0, 1 and 255 check that the preset comes back byte for byte, including
            ' zero and high bytes.
            Assert.Equal(New Byte() {0, 1, 255}, File.ReadAllBytes(Path.Combine(destino.FullName, "gris." & Constantes.ArchivoArmaEXT)))
        Finally
            Directory.Delete(carpeta, True)
        End Try
    End Sub

    ' FractalForm.ExportParameters writes NORMAL; DLGImportarArchivos rewrites it as Base64.
    <Fact>
    Public Sub ImageIsEncodedAndDecodedInBothForms()
        Dim imagen As New Bitmap(5, 4)
        imagen.SetPixel(1, 2, Color.Red)

        Dim normal As String = Cipher.Encode(imagen, True, Cipher.ImageEncoding.NORMAL)
        ' The NORMAL text is decoded to an image and then re-encoded as Base64. The Base64 result
        ' therefore carries only what survived the first round trip.
        Dim base64 As String = Cipher.Encode(Cipher.Decode(normal), True, Cipher.ImageEncoding.Base64)

        Dim leida As Bitmap = CType(Cipher.Decode(base64), Bitmap)
        Assert.Equal(imagen.Size, leida.Size)
        Assert.Equal(Color.Red.ToArgb(), leida.GetPixel(1, 2).ToArgb())
    End Sub

    ' Edit boxes read the text back with _tertiaryCulture and the invariant culture.
    <Fact>
    Public Sub NumberTextReadsBack()
        ' With 17 digits, -1234567.125 must survive exactly and parse to the same value under both
        ' cultures. Separately, 100 * 37 / 400 is 9.25, which FormatDecimal with 2 places must
        ' write with a point.
        Dim texto As String = LocalizationSettings.FormatValue(-1234567.125, 17, True)
        Assert.Equal(-1234567.125, Double.Parse(texto, CultureInfo.InvariantCulture))
        Assert.Equal(-1234567.125, Double.Parse(texto, LocalizationSettings._tertiaryCulture))
        Assert.Equal("9.25", LocalizationSettings.FormatDecimal(100 * 37 / 400, 2, False))
    End Sub

    ' Each resource set is found under the name its ResourceManager asks for.
    <Fact>
    Public Sub ResourceSetsAreEmbeddedUnderTheirNames()
        Using dialogo As New OpenFileDialog()
            ' ResourceManager.GetString throws when it cannot find the resource set, so getting
            ' past these lines shows each set is embedded under the name asked for.
            ' OpenFileDialog.Filter also throws on text that is not a valid filter.
            dialogo.Filter = LocalizationSettings.Resources.GetString("Ventana_Dos_Importar_Mensaje_4", LocalizationSettings._primaryCulture)
            Dim propio As New System.Resources.ResourceManager(StringDecoder.GetText(-671535717), GetType(MainForm).Assembly)
            dialogo.Filter = propio.GetString(StringDecoder.GetText(-671538014))
        End Using
        Assert.NotNull(LocalizedResources.GetIcon01())
        Assert.NotNull(LocalizedResources.GetBitmap13())
        Assert.Equal("*", Global.ExploradorFF.My.Resources.Resources.simbolo_Asterisco)
    End Sub
End Class
