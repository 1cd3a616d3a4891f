Imports System.IO
Imports System.IO.Compression
Imports System.Drawing.Imaging

''' <summary>
''' Image to text and back, for images kept inside records. The image is stored as PNG, GZip
''' compressed on request, and written as hexadecimal digits (NORMAL) or as Base64. Decode reads
''' every form Encode writes.
''' </summary>
Friend NotInheritable Class Cipher
    Friend Enum ImageEncoding
        NORMAL
        Base64
    End Enum

    Friend Shared Function Encode(ByVal imagen As Image, ByVal comprimir As Boolean, ByVal codificacion As ImageEncoding) As String
        ' A window caught between two canvases (its picture box is emptied while a new canvas is
        ' made) has no image: the record's image field then stays empty, as when none is asked for.
        If IsNothing(imagen) Then Return String.Empty
        Dim datos() As Byte
        Using png As New MemoryStream()
            imagen.Save(png, ImageFormat.Png)
            datos = png.ToArray()
        End Using
        If comprimir Then
            Using destino As New MemoryStream()
                Using gz As New GZipStream(destino, CompressionMode.Compress)
                    gz.Write(datos, 0, datos.Length)
                End Using
                datos = destino.ToArray()
            End Using
        End If
        If codificacion = ImageEncoding.Base64 Then
            Return Convert.ToBase64String(datos)
        End If
        Return BitConverter.ToString(datos).Replace("-", String.Empty)
    End Function

    ''' <summary>
    ''' Text of hexadecimal digits only is NORMAL, any other is Base64 (PNG and GZip data in Base64
    ''' start with letters past F). GZip data, known by its first two bytes, is expanded.
    ''' </summary>
    Friend Shared Function Decode(ByVal texto As String) As Image
        Dim datos() As Byte
        If texto.Length Mod 2 = 0 AndAlso texto.All(AddressOf Uri.IsHexDigit) Then
            datos = New Byte(texto.Length \ 2 - 1) {}
            For i As Integer = 0 To datos.Length - 1
                datos(i) = Convert.ToByte(texto.Substring(2 * i, 2), 16)
            Next
        Else
            datos = Convert.FromBase64String(texto)
        End If
        If datos.Length > 1 AndAlso datos(0) = &H1F AndAlso datos(1) = &H8B Then
            Using gz As New GZipStream(New MemoryStream(datos), CompressionMode.Decompress), expandidos As New MemoryStream()
                gz.CopyTo(expandidos)
                datos = expandidos.ToArray()
            End Using
        End If
        Using origen As New MemoryStream(datos), leida As Image = Image.FromStream(origen)
            Return New Bitmap(leida)
        End Using
    End Function
End Class
