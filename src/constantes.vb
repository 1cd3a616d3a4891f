Imports System.Globalization
Imports System.Resources
Imports System.Reflection
Imports System.Text
Imports System.IO
Imports System.IO.Compression
Imports System.Security.Cryptography


Friend Module LocalizationSettings
    Friend _showDetails As Boolean
    Friend _showTerms As Boolean
    ''' <summary>
    ''' The decimal separator typed in the edit boxes: the one _tertiaryCulture (en-US) reads.
    ''' </summary>
    Friend _separatorChar As Char = "."c
    Friend _baseText As String
    Friend _alternateText As String
    Friend _primaryCulture As New CultureInfo("en-US")
    ''' <summary>
    ''' Each variable receives its own new CultureInfo instance.
    ''' </summary>
    Friend _secondaryCulture, _tertiaryCulture As New CultureInfo("en-US")
    ''' <summary>
    ''' A missing resource set fails only when a resource is first read.
    ''' </summary>
    Friend Resources As New ResourceManager("_convertidor", GetType(MainForm).Assembly)

    ''' <summary>
    ''' Writes a number with at most the given count of decimals, in _tertiaryCulture so that the
    ''' same culture reads it back. Plain text (True, for edit boxes) has only digits, the decimal
    ''' separator and the sign; otherwise thousands are grouped for display. FormatDecimal,
    ''' Redondear, FormatNumber, MiGuayNuevoFormatoDeStrinPadre and FormatoNumero are other names
    ''' for it.
    ''' </summary>
    Friend Function FormatValue(ByVal valor As Double, ByVal decimales As Integer, ByVal plano As Boolean) As String
        Dim formato As String = IIf(plano, "0", "#,##0") & IIf(decimales > 0, "." & New String("#"c, decimales), String.Empty)
        Return valor.ToString(formato, _tertiaryCulture)
    End Function

    Friend Function FormatDecimal(ByVal valor As Double, ByVal decimales As Integer, ByVal plano As Boolean) As String
        Return FormatValue(valor, decimales, plano)
    End Function

    Friend Function Redondear(ByVal valor As Double, ByVal decimales As Integer, ByVal plano As Boolean) As String
        Return FormatValue(valor, decimales, plano)
    End Function

    Friend Function FormatNumber(ByVal valor As Double, ByVal decimales As Integer, ByVal plano As Boolean) As String
        Return FormatValue(valor, decimales, plano)
    End Function

    Friend Function MiGuayNuevoFormatoDeStrinPadre(ByVal valor As Double, ByVal decimales As Integer, ByVal plano As Boolean) As String
        Return FormatValue(valor, decimales, plano)
    End Function

    Friend Function FormatoNumero(ByVal valor As Double, ByVal decimales As Integer, ByVal plano As Boolean) As String
        Return FormatValue(valor, decimales, plano)
    End Function

    ''' <summary>
    ''' Text form: the numbers of a stored text, written with _secondaryCulture, get the decimal
    ''' separator of _tertiaryCulture, which reads them back. ConvertLine is another name for it.
    ''' </summary>
    Friend Function FormatoNumero(ByVal texto As String) As String
        Return Replace(texto, _secondaryCulture.NumberFormat.NumberDecimalSeparator, _tertiaryCulture.NumberFormat.NumberDecimalSeparator)
    End Function

    ''' <summary>
    ''' Migrates one record of an older data file (see FormatoNumero).
    ''' </summary>
    Friend Function ConvertLine(ByVal linea As String) As String
        Return FormatoNumero(linea)
    End Function

    ''' <summary>
    ''' A record that starts with "Url" in any case gets that prefix written as "Url".
    ''' </summary>
    Friend Function NormalizeUrlRecord(ByVal registro As String) As String
        Return "Url" & Mid(registro, 4)
    End Function

    ''' <summary>
    ''' Returns a copy of the image turned by the given degrees about its centre: the same turn as
    ''' the corners of the outline drawn over it (a positive angle turns the picture
    ''' counterclockwise on screen). The uncovered corners are transparent.
    ''' </summary>
    Friend Function RotateImage(ByVal imagen As Image, ByVal grados As Single) As Bitmap
        Return RotateImage(imagen, grados, New Point(imagen.Width \ 2, imagen.Height \ 2))
    End Function

    ''' <summary>
    ''' As above, about the given point.
    ''' </summary>
    Friend Function RotateImage(ByVal imagen As Image, ByVal grados As Single, ByVal centro As Point) As Bitmap
        Dim resultado As New Bitmap(imagen.Width, imagen.Height)
        Using g As Graphics = Graphics.FromImage(resultado)
            g.TranslateTransform(centro.X, centro.Y)
            g.RotateTransform(-grados)
            g.TranslateTransform(-centro.X, -centro.Y)
            g.DrawImage(imagen, 0, 0, imagen.Width, imagen.Height)
        End Using
        Return resultado
    End Function
End Module

''' <summary>
''' The codecs of the program's own data files. A record is written as
''' Crypt(PrepareText(text, "", ""), True) followed, with no separator, by the 28-character Hash of
''' that; the reader checks the Hash, then applies CleanText(Crypt(..., False), "", "").
''' </summary>
Friend Module StaticDefaults
    ''' <summary>
    ''' Each byte of the compressed text is one character (code 0 to 255) of this encoding.
    ''' </summary>
    Private ReadOnly _bytesComoTexto As Encoding = Encoding.GetEncoding(28591)

    ''' <summary>
    ''' Reversible text encoding: Base64 of the UTF-8 bytes (codificar = True), or back. The
    ''' encoded text is one line of Base64 characters. Normalize(text, Boolean), CodificarTexto and
    ''' Desencriptar_Archivo are other names for it.
    ''' </summary>
    Friend Function Crypt(ByVal texto As String, ByVal codificar As Boolean) As Object
        If codificar Then
            Return Convert.ToBase64String(Encoding.UTF8.GetBytes(texto))
        Else
            Return Encoding.UTF8.GetString(Convert.FromBase64String(texto))
        End If
    End Function

    Friend Function Normalize(ByVal texto As String, ByVal codificar As Boolean) As Object
        Return Crypt(texto, codificar)
    End Function

    Friend Function CodificarTexto(ByVal texto As String, ByVal codificar As Boolean) As Object
        Return Crypt(texto, codificar)
    End Function

    Friend Function Desencriptar_Archivo(ByVal texto As String, ByVal codificar As Boolean) As Object
        Return Crypt(texto, codificar)
    End Function

    ''' <summary>
    ''' Check code: the SHA-1 of the UTF-8 text in Base64, always 28 characters. Signature,
    ''' CalcularCodigoControlTexto and Desencriptar_Caracter(String) are other names for it.
    ''' </summary>
    Friend Function Hash(ByVal texto As String) As String
        Using sha As SHA1 = SHA1.Create()
            Return Convert.ToBase64String(sha.ComputeHash(Encoding.UTF8.GetBytes(texto)))
        End Using
    End Function

    Friend Function Signature(ByVal texto As String) As String
        Return Hash(texto)
    End Function

    Friend Function CalcularCodigoControlTexto(ByVal texto As String) As String
        Return Hash(texto)
    End Function

    ''' <summary>
    ''' Given a String, as in the check of ImportForm.ProcessImportedFile, it is Hash. Given an
    ''' Object, the value Desencriptar_Archivo returns, it is CleanText.
    ''' </summary>
    Friend Function Desencriptar_Caracter(ByVal texto As String) As String
        Return Hash(texto)
    End Function

    Friend Function Desencriptar_Caracter(ByVal texto As Object) As String
        Return CleanText(CStr(texto), String.Empty, String.Empty)
    End Function

    ''' <summary>
    ''' Compresses the UTF-8 text with GZip; each byte becomes one character. Every caller passes
    ''' two empty strings after the text, and they change nothing. Normalize(text, "", "") and
    ''' VolcarInformacionComprimido are other names for it.
    ''' </summary>
    Friend Function PrepareText(ByVal texto As String, ByVal a As String, ByVal b As String) As String
        Using destino As New MemoryStream()
            Using gz As New GZipStream(destino, CompressionMode.Compress)
                Dim datos() As Byte = Encoding.UTF8.GetBytes(texto)
                gz.Write(datos, 0, datos.Length)
            End Using
            Return _bytesComoTexto.GetString(destino.ToArray())
        End Using
    End Function

    Friend Function Normalize(ByVal texto As String, ByVal a As String, ByVal b As String) As String
        Return PrepareText(texto, a, b)
    End Function

    Friend Function VolcarInformacionComprimido(ByVal texto As String, ByVal a As String, ByVal b As String) As String
        Return PrepareText(texto, a, b)
    End Function

    ''' <summary>
    ''' The inverse of PrepareText. DescomprimirInformacion and Desencriptar_Caracter(Object) are
    ''' other names for it.
    ''' </summary>
    Friend Function CleanText(ByVal texto As String, ByVal a As String, ByVal b As String) As String
        Using lector As New StreamReader(New GZipStream(New MemoryStream(_bytesComoTexto.GetBytes(texto)), CompressionMode.Decompress), Encoding.UTF8)
            Return lector.ReadToEnd()
        End Using
    End Function

    Friend Function DescomprimirInformacion(ByVal texto As String, ByVal a As String, ByVal b As String) As String
        Return CleanText(texto, a, b)
    End Function

    ''' <summary>
    ''' A path as a record stores it: upper-cased, since Windows paths ignore case, and encoded
    ''' with Crypt, so it holds no separator. ObtenerCadenaSeguraArchivo is another name for it.
    ''' </summary>
    Friend Function EncodePath(ByVal ruta As String) As String
        Return CStr(Crypt(UCase(ruta), True))
    End Function

    Friend Function ObtenerCadenaSeguraArchivo(ByVal ruta As String) As String
        Return EncodePath(ruta)
    End Function
End Module
