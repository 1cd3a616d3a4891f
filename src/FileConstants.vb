''' <summary>
''' Constants of the parameter records and of the files exported and imported with them.
''' </summary>
Friend Module Constantes
    ''' <summary>
    ''' Separates the fields of a parameter record.
    ''' </summary>
    Friend Const TipoEnter As String = vbCrLf
    ''' <summary>
    ''' A preset name holding this character names no file (no Windows file name can hold it), so
    ''' no file is packed for it: the built-in palettes' names hold it.
    ''' </summary>
    Friend Const TipoArchivoArma As Char = "*"c
    ''' <summary>
    ''' Extension of a preset file, without the dot.
    ''' </summary>
    Friend Const ArchivoArmaEXT As String = "pal"
    ''' <summary>
    ''' Takes the place of a character removed from a file name, and is the value of an export
    ''' that failed.
    ''' </summary>
    Friend Const Carac_Nulo As String = ""
    Friend ReadOnly Comprimido As String = mEngine.Constantes.Comprimido

    ''' <summary>
    ''' Format of the whole numbers of a parameter record.
    ''' </summary>
    Friend Const NumeroEntero As String = "G17"

    ''' <summary>
    ''' GetFiles patterns for an unpacked package: its parameters file, every file it carries, and
    ''' the start of a pattern that an extension completes.
    ''' </summary>
    Friend Const Archivo_Parámetros As String = "*" & mEngine.Constantes.Extension
    Friend Const Archivo_Imágenes As String = "*.*"
    Friend Const Archivo_Importar As String = "*."
End Module

Namespace mEngine
    ''' <summary>
    ''' Path separator and the extensions of the files in an export package.
    ''' </summary>
    Friend Module Constantes
        Friend ReadOnly Barra As String = IO.Path.DirectorySeparatorChar
        ''' <summary>
        ''' The parameters file.
        ''' </summary>
        Friend Const Extension As String = ".ffp"
        Friend Const JPG As String = ".jpg"
        Friend Const TXT As String = ".txt"
        ''' <summary>
        ''' A package (ImportSession): the ending the main window takes as a package when a file is
        ''' dropped on it or named on the command line.
        ''' </summary>
        Friend ReadOnly Comprimido As String = StringDecoder.GetText(-671545314)
    End Module
End Namespace

''' <summary>
''' Keys of the export dialog's texts in LocalizationSettings.Resources.
''' </summary>
Friend NotInheritable Class CCaptions
    Friend Const DatosPersonajeTitulo As String = "DatosPersonajeTitulo"
    Friend Const DatosArmasTitulo As String = "DatosArmasTitulo"
    Friend Const FiltroArchivosProyecto As String = "FiltroArchivosProyecto"
    Friend Const InformacionGrabada As String = "InformacionGrabada"
    Friend Const TituloExportarParametros As String = "TituloExportarParametros"
    Friend Const Parametros2Archivo As String = "Parametros2Archivo"
    Friend Const Parametros2Portapapeles As String = "Parametros2Portapapeles"
End Class
