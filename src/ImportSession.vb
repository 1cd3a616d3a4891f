Imports System.IO
Imports System.IO.Compression

''' <summary>
''' A package: several files kept in one GZip-compressed file, each as its file name and its
''' bytes. Adding files keeps the entries already in the package; unpacking writes every entry
''' into a folder.
''' </summary>
Friend Class ImportSession
    Private ReadOnly _ruta As String

    Friend Sub New(ByVal ruta As String)
        _ruta = ruta
    End Sub

    ''' <summary>
    ''' The package file. AñadirEntrada is another name for it.
    ''' </summary>
    Friend Function GetFilePath() As String
        Return _ruta
    End Function

    Friend Function AñadirEntrada() As String
        Return GetFilePath()
    End Function

    ''' <summary>
    ''' Adds the files to the package, creating it when missing. AñadirEntradas and Save are other
    ''' names for it.
    ''' </summary>
    Friend Sub VolcarInformacion(ByVal archivos() As String)
        Dim entradas As List(Of KeyValuePair(Of String, Byte())) = If(File.Exists(_ruta), LeerEntradas(), New List(Of KeyValuePair(Of String, Byte())))
        For Each archivo As String In archivos
            entradas.Add(New KeyValuePair(Of String, Byte())(Path.GetFileName(archivo), File.ReadAllBytes(archivo)))
        Next
        Using escritor As New BinaryWriter(New GZipStream(New FileStream(_ruta, FileMode.Create), CompressionMode.Compress))
            escritor.Write(entradas.Count)
            For Each entrada As KeyValuePair(Of String, Byte()) In entradas
                escritor.Write(entrada.Key)
                escritor.Write(entrada.Value.Length)
                escritor.Write(entrada.Value)
            Next
        End Using
    End Sub

    Friend Sub AñadirEntradas(ByVal archivos() As String)
        VolcarInformacion(archivos)
    End Sub

    Friend Sub Save(ByVal archivos() As String)
        VolcarInformacion(archivos)
    End Sub

    ''' <summary>
    ''' Writes every entry into the folder, creating it when missing. A damaged package (not one
    ''' this class wrote) writes nothing. ExtractTo is another name for it.
    ''' </summary>
    Friend Sub VolcarInformacion(ByVal carpeta As String)
        Directory.CreateDirectory(carpeta)
        Dim entradas As List(Of KeyValuePair(Of String, Byte()))
        Try
            entradas = LeerEntradas()
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is InvalidDataException
            Exit Sub
        End Try
        For Each entrada As KeyValuePair(Of String, Byte()) In entradas
            File.WriteAllBytes(Path.Combine(carpeta, entrada.Key), entrada.Value)
        Next
    End Sub

    Friend Sub ExtractTo(ByVal carpeta As String)
        VolcarInformacion(carpeta)
    End Sub

    Private Function LeerEntradas() As List(Of KeyValuePair(Of String, Byte()))
        Dim entradas As New List(Of KeyValuePair(Of String, Byte()))
        Using lector As New BinaryReader(New GZipStream(File.OpenRead(_ruta), CompressionMode.Decompress))
            For i As Integer = 1 To lector.ReadInt32()
                Dim nombre As String = lector.ReadString()
                entradas.Add(New KeyValuePair(Of String, Byte())(nombre, lector.ReadBytes(lector.ReadInt32())))
            Next
        End Using
        Return entradas
    End Function
End Class
