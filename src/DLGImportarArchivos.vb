' Lets the user pick another installation's executable and lists the data files found under its
' folders, then copies the selected ones into this application's folders. ExaminarOrigen_IMP
' checks the chosen file and fills the list through vbtAct_importar_browseResultados_recursivos,
' InsertaDatosListView and exe_IMP_checkCarpetasUS, storing the source version info that Importar
' later reads. For sources older than version 4.6, Importar first converts some files in a
' temporary work folder and then copies the result, asking before it overwrites an existing file.
' The selection handlers keep the Import button, the select-all checkbox and the counter label in
' step with the list.
Imports System.Reflection
Imports System.IO
Imports System.Text
Imports System.Globalization
Public Class DLGImportarArchivos
    ''' <summary>
    ''' All user-visible texts are looked up here with LocalizationSettings._primaryCulture, from
    ''' the resources of the assembly that holds MainForm.
    ''' </summary>
    Private ME_Resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(StringDecoder.GetText(-671535717), GetType(MainForm).Assembly)

    ''' <summary>
    ''' Sorted folder paths found by the first folder scan in ExaminarOrigen_IMP; it is reset to
    ''' empty on each valid pick, so it stays empty when that scan is skipped or the folder is
    ''' absent.
    ''' </summary>
    Private str_MME_FFCarpetas() As String = New String() {}
    ''' <summary>
    ''' Sorted folder paths found by the second folder scan, which runs on every valid pick.
    ''' </summary>
    Private str_MME_ficheros() As String = New String() {}
    ''' <summary>
    ''' True only while exe_IMP_actionSeleccionaTodo is changing the selection, so that
    ''' EnableButtonsMenuImportar does not treat those changes as the user's and turn the checkbox
    ''' indeterminate.
    ''' </summary>
    Private MME_selecAllCarpetas_esUsuario As Boolean
    ''' <summary>
    ''' Version info of the chosen executable; Importar reads its major and minor parts to decide
    ''' which files need converting, so it must be set by a valid pick first.
    ''' </summary>
    Private MME_versionAPP As FileVersionInfo
    ''' <summary>
    ''' Set only at the end of Importar, so the closing handler can tell a finished import from a
    ''' dialog closed without importing.
    ''' </summary>
    Private MME_abortado As Boolean

    ''' <summary>
    ''' Picks one of two resource messages, depending on whether Importar has run to its end, and
    ''' builds a MessageDialog2 with it when the form closes.
    ''' </summary>
    Private Sub Import_OnClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Not MME_abortado Then
            Dim msgBox_IMPWdth As New MessageDialog2(MessageDialog2.MessageKind.INFORMACION, ME_Resources.GetString(StringDecoder.GetText(-671537816), LocalizationSettings._primaryCulture), LocalizedResources.GetIcon01().ToBitmap(), String.Empty, 5)
        Else
            Dim msgBox_IMPAbortado As New MessageDialog2(MessageDialog2.MessageKind.INFORMACION, ME_Resources.GetString(StringDecoder.GetText(-671537855), LocalizationSettings._primaryCulture), LocalizedResources.GetIcon01().ToBitmap(), String.Empty, 5)
        End If
    End Sub

    ''' <summary>
    ''' Closing here leaves MME_abortado False, so the closing handler uses its first message.
    ''' </summary>
    Private Sub CancelarImportacion(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNCancelar.Click
        Me.Close()
        '------------------------------
    End Sub

    ''' <summary>
    ''' Lets the user pick a single executable and validates it; only a valid pick that yields at
    ''' least one listed file leaves the form expanded with the Import button visible.
    ''' </summary>
    Private Sub ExaminarOrigen_IMP(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNExaminar.Click
        Me.OFDVersion.Filter = ME_Resources.GetString(StringDecoder.GetText(-671538014), LocalizationSettings._primaryCulture)
        Me.OFDVersion.Multiselect = False
        Me.OFDVersion.FileName = Nothing

        If (Me.OFDVersion.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            ' se califica extensión de archivo, no su mimetype
            Dim infoArchivo As FileInfo
            Dim directorioFF, directorio As DirectoryInfo
            Dim tamañoCliente As Size

            ' A file with any other extension is ignored without a message, because the error
            ' section below sits inside this If.
            If (UCase(New FileInfo(Me.OFDVersion.FileName).Extension) = StringDecoder.GetText(-671538044)) Then
                'archivo valido (validar que no es la misma aplicación)
                infoArchivo = New FileInfo(Me.OFDVersion.FileName)
                MME_versionAPP = FileVersionInfo.GetVersionInfo(infoArchivo.FullName)
                ' Case-insensitive path comparison, so this running executable cannot be chosen as
                ' its own source.
                If UCase(Me.OFDVersion.FileName) <> UCase(Application.ExecutablePath) Then
                    If MME_versionAPP.FileDescription = StringDecoder.GetText(-671538031) Then
                        If MME_versionAPP.CompanyName = StringDecoder.GetText(-671537937) Then
                            'archivo valido
                            ReDim str_MME_FFCarpetas(-1)
                            ReDim str_MME_ficheros(-1)
                            Me.CHKSeleccionarTodo.Checked = False
                            Me.LVDatosAplicacion.Items.Clear()
                            ' The base path keeps a trailing separator because
                            ' InsertaDatosListView and Importar join relative subfolders and file
                            ' names straight onto it.
                            Me.TXTRuta.Text = infoArchivo.DirectoryName & StringDecoder.GetText(-671537927)
                            Me.TXTRuta.SelectionStart = Me.TXTRuta.Text.Length

                            '-------------------------
                            If MME_versionAPP.ProductVersion <> StringDecoder.GetText(-671537983) And MME_versionAPP.ProductVersion <> StringDecoder.GetText(-671537969) Then
                                ' This scan is skipped when the product version equals either of
                                ' two fixed values; the scanned folder itself goes first in the
                                ' array, ahead of its subfolders.
                                directorio = New DirectoryInfo(Me.TXTRuta.Text & StringDecoder.GetText(-671537955))
                                If directorio.Exists Then
                                    str_MME_FFCarpetas = New String() {directorio.FullName}
                                    vbtAct_importar_browseResultados_recursivos(directorio, str_MME_FFCarpetas)
                                    Array.Sort(str_MME_FFCarpetas)
                                End If
                                ' When the folder is missing the array is empty here and no rows
                                ' are added.
                                InsertaDatosListView(str_MME_FFCarpetas)
                            End If

                            '-------------------------
                            directorioFF = New DirectoryInfo(Me.TXTRuta.Text & StringDecoder.GetText(-671538134))
                            ' Same scan for a second subfolder, which is not gated by the version.
                            If directorioFF.Exists Then
                                str_MME_ficheros = New String() {directorioFF.FullName}
                                vbtAct_importar_browseResultados_recursivos(directorioFF, str_MME_ficheros)
                                Array.Sort(str_MME_ficheros)
                            End If

                            InsertaDatosListView(str_MME_ficheros)

                            '-------------------------
                            If Me.LVDatosAplicacion.Items.Count > 0 Then
                                ' The list view's Visible state shows whether the extra height is
                                ' already applied, so the height is added once and not again on a
                                ' later valid pick.
                                If Not Me.LVDatosAplicacion.Visible Then
                                    tamañoCliente = Me.ClientSize
                                    Me.SetClientSizeCore(tamañoCliente.Width, tamañoCliente.Height + Me.PDatos.Height + Me.BTNImportar.Height)
                                    Me.PDatos.Visible = True
                                    Me.BTNImportar.Visible = True
                                    Me.TXTRuta.Font = New System.Drawing.Font(Me.TXTRuta.Font.FontFamily, Me.TXTRuta.Font.Size, FontStyle.Bold)
                                End If
                            ElseIf Me.LVDatosAplicacion.Items.Count = 0 Then
                                ' No hay archivos que importar
                                GoTo directorioConFicherosErroneos
                            End If
                            ' Shows only the first two pieces of the product version, split on a
                            ' fixed separator, through an invariant-culture format.
                            Me.LBLVersion.Text = ME_Resources.GetString(StringDecoder.GetText(-671538124), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671535689) & String.Format(CultureInfo.InvariantCulture, StringDecoder.GetText(-671538071), Split(MME_versionAPP.ProductVersion, StringDecoder.GetText(-671538056), -1, CompareMethod.Binary)(0), Split(MME_versionAPP.ProductVersion, StringDecoder.GetText(-671538056), -1, CompareMethod.Binary)(1))
                            ' Preselects only the rows whose destination file is still missing.
                            exe_IMP_checkCarpetasUS()
                            ' Returning here skips the error section below, which every failed
                            ' check falls into.
                            Exit Sub
                        End If
                    End If
                End If

' Reached when the description, company or path checks fail, or when the scans list no file.
directorioConFicherosErroneos:
                ' el directorio seleccionado no tiene los archivos apropiados
                ' borra la información si hubiera de una busqueda anterior
                If Me.LVDatosAplicacion.Visible Then
                    ' Removes the extra height only if it was applied, the inverse of the growth
                    ' above.
                    tamañoCliente = Me.ClientSize
                    Me.SetClientSizeCore(tamañoCliente.Width, tamañoCliente.Height - Me.PDatos.Height - Me.BTNImportar.Height)
                End If
                Me.PDatos.Visible = False
                Me.BTNImportar.Visible = False
                Me.TXTRuta.Font = New System.Drawing.Font(Me.TXTRuta.Font.FontFamily, Me.TXTRuta.Font.Size, FontStyle.Regular)
                Me.TXTRuta.Text = ME_Resources.GetString(StringDecoder.GetText(-671538112), LocalizationSettings._primaryCulture)
                ' Warns the user after the form has been collapsed and the path box reset to its
                ' placeholder text.
                MsgBox(ME_Resources.GetString(StringDecoder.GetText(-671537231), LocalizationSettings._primaryCulture), MsgBoxStyle.Exclamation, ME_Resources.GetString(StringDecoder.GetText(-671537113), LocalizationSettings._primaryCulture))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies every selected row from the source installation to the matching place under this
    ''' application's startup path, converting old-format files first, then removes the work folders
    ''' and closes the form.
    ''' </summary>
    Private Sub Importar(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNImportar.Click
        Me.Hide()
        'creación de variables

        Dim booleanElimUserTodos As Boolean
        ' Once set, every later existing destination is skipped without asking.
        booleanElimUserTodos = False

        Dim objForm_IMP As MessageDialog2
        Dim str_IMP_fileSource, str_IMP_fileDestination As String

        Dim str_IMP_archivosNoSobreescritos() As String
        ' Collects names of files that MainForm.CheckFile rejects, so they can be reported in one
        ' message at the end.
        ReDim str_IMP_archivosNoSobreescritos(-1)

        'ventana de actividad mientras se importan los archivos
        objForm_IMP = New MessageDialog2(MessageDialog2.MessageKind.ACTIVIDAD, ME_Resources.GetString(StringDecoder.GetText(-671537262), LocalizationSettings._primaryCulture), LocalizedResources.GetIcon01().ToBitmap(), String.Empty, 0)

        ' Any exception not handled inside the loop ends the whole import here, skipping the rest
        ' of the items and the removal of the work folders.
        Try
            'paso 0 - crea la carpeta de trabajo
            Dim DirClase_IMP As DirectoryInfo
            ' The work folder gathers converted files before they are copied; it is deleted
            ' recursively when the loop ends normally.
            DirClase_IMP = New DirectoryInfo(AppPaths.ResourceFontDirectory)
            If DirClase_IMP.Exists = False Then
                DirClase_IMP.Create()
            End If
            '------------------------

            '------------------------
            'PASO 1 :: COPIAR archivos
            Dim item As ListViewItem
            Dim bool_Continuar_IMP As Boolean
            bool_Continuar_IMP = True

            Dim archivoDestination_sobreeescrito_IMP, ArchivoOrigen_sobreeescrito_IMP As Boolean
            archivoDestination_sobreeescrito_IMP = False
            ArchivoOrigen_sobreeescrito_IMP = True

            ' Only selected rows are imported; the hidden form keeps its list, so the selection is
            ' still readable.
            For Each item In Me.LVDatosAplicacion.SelectedItems

                ' Keeps the activity window responsive between files.
                AppHost.Application.DoEvents()

                'RUTA DEL ARCHIVO QUE SE COPIARÁ
                str_IMP_fileSource = Me.TXTRuta.Text & item.Text & item.SubItems(1).Text

                ' The destination mirrors the row's relative subfolder and file name under the
                ' startup path.
                str_IMP_fileDestination = Application.StartupPath & StringDecoder.GetText(-671537927) & item.Text & item.SubItems(1).Text

                ' Only the first occurrence of one fixed folder prefix is swapped for another, so
                ' the destination can differ in folder name from the source.
                str_IMP_fileDestination = Replace(str_IMP_fileDestination, Application.StartupPath & StringDecoder.GetText(-671537161), Application.StartupPath & StringDecoder.GetText(-671537205), 1, 1)

                '--------------------------------------------
                If InStr(UCase(str_IMP_fileDestination), StringDecoder.GetText(-671537374)) <> 0 AndAlso (MME_versionAPP.ProductMajorPart < 4 Or MME_versionAPP.ProductMajorPart = 4 And MME_versionAPP.ProductMinorPart < 6) AndAlso Path.GetExtension(UCase(str_IMP_fileSource)) <> StringDecoder.GetText(-671537347) Then
                    ' This branch is entered when the destination path contains a fixed marker,
                    ' the source version is older than 4.6 (for example 4.5 or 3.9, but not 4.6),
                    ' and the source extension is not the one used for converted packages; the
                    ' item is skipped if its converted target already exists.
                    If (New FileInfo(Strings.Left(str_IMP_fileDestination, InStrRev(str_IMP_fileDestination, StringDecoder.GetText(-671538056))) & StringDecoder.GetText(-671537399))).Exists Then
                        Continue For
                    End If

                    '----------------------------
                    '       RUTA ORIGINAL
                    Dim str_CopiarArchivos_rutaOriginal As String
                    Dim str_CopiarArchivos_nombreCarpeta As String
                    ' Source folder, up to and including the last separator.
                    str_CopiarArchivos_rutaOriginal = Strings.Left(str_IMP_fileSource, InStrRev(str_IMP_fileSource, StringDecoder.GetText(-671537927)))

                    ' Takes the file name after the last separator and drops its extension, giving
                    ' the name shared by all files of this group.
                    str_CopiarArchivos_nombreCarpeta = Mid(str_IMP_fileSource, InStrRev(str_IMP_fileSource, StringDecoder.GetText(-671537927)) + 1)
                    str_CopiarArchivos_nombreCarpeta = Strings.Left(str_CopiarArchivos_nombreCarpeta, InStrRev(str_CopiarArchivos_nombreCarpeta, StringDecoder.GetText(-671538056)) - 1)

                    Dim array_CopiarArchivos_subDirectorios(-1) As String
                    '-------------------------------------------------------

                    Dim str_CopiarArchivos_fullFilename As String
                    Dim str_CopiarArchivos_filename As String

                    Dim str_CopiarArchivos_nuevo_fullFilename As String

                    ' Every file in the source folder whose name starts with the group name and
                    ' matches a fixed pattern is sorted into one of four kinds by its uppercase
                    ' extension.
                    For Each str_CopiarArchivos_filename In vbtAct_procesar_browseResultados_files01(New DirectoryInfo(str_CopiarArchivos_rutaOriginal), str_CopiarArchivos_nombreCarpeta & StringDecoder.GetText(-671537390))
                        Select Case UCase(Path.GetExtension(str_CopiarArchivos_filename))
                            Case StringDecoder.GetText(-671537379)
                                ' ReDim Preserve to the old length adds exactly one slot: a
                                ' 3-element array becomes 4 and the new path goes at index 3.
                                ReDim Preserve array_CopiarArchivos_subDirectorios(array_CopiarArchivos_subDirectorios.Length)
                                array_CopiarArchivos_subDirectorios(array_CopiarArchivos_subDirectorios.Length - 1) = str_CopiarArchivos_rutaOriginal & str_CopiarArchivos_filename

                            Case StringDecoder.GetText(-671537306)
                                ' Files of this kind are unpacked into a work subfolder named
                                ' after the group.
                                Dim objFF_IMP As New ImportSession(str_CopiarArchivos_rutaOriginal & str_CopiarArchivos_filename)
                                objFF_IMP.ExtractTo(DirClase_IMP.FullName & StringDecoder.GetText(-671537927) & str_CopiarArchivos_nombreCarpeta)

                                'copia de archivos contenidos en la carpeta
                                Dim str_MME_actFF_EI_filename_actual As String
                                Dim array_CopiarCarpeta_files() As String
                                ReDim array_CopiarCarpeta_files(-1)
                                For Each i As FileInfo In New DirectoryInfo(DirClase_IMP.FullName & StringDecoder.GetText(-671537927) & str_CopiarArchivos_nombreCarpeta).GetFiles()
                                    str_MME_actFF_EI_filename_actual = i.FullName
                                    ' Every unpacked file is passed to MainForm.CheckFile; its
                                    ' return value is not used here.
                                    AppHost.Forms.MainForm.CheckFile(str_MME_actFF_EI_filename_actual)

                                    ReDim Preserve array_CopiarCarpeta_files(array_CopiarCarpeta_files.Length)
                                    array_CopiarCarpeta_files(array_CopiarCarpeta_files.Length - 1) = str_MME_actFF_EI_filename_actual
                                Next

                                'escribiendo el archivo que enlaza a todos los archivos
                                objFF_IMP = New ImportSession(DirClase_IMP.FullName & StringDecoder.GetText(-671537927) & str_CopiarArchivos_nombreCarpeta & StringDecoder.GetText(-671537293))
                                ' Writes a link file in the work folder listing the unpacked
                                ' files; its path, not the unpacked files', is added to the group
                                ' list.
                                objFF_IMP.Save(array_CopiarCarpeta_files)

                                ReDim Preserve array_CopiarArchivos_subDirectorios(array_CopiarArchivos_subDirectorios.Length)
                                array_CopiarArchivos_subDirectorios(array_CopiarArchivos_subDirectorios.Length - 1) = objFF_IMP.GetFilePath()

                            Case StringDecoder.GetText(-671537281)
                                ' Rebuilds the matching source file's full path with one extension
                                ' swapped for another, and the new work-folder path with a
                                ' different extension.
                                str_CopiarArchivos_fullFilename = Strings.Left(str_IMP_fileSource, InStrRev(str_IMP_fileSource, StringDecoder.GetText(-671537927))) & Replace(UCase(str_CopiarArchivos_filename), StringDecoder.GetText(-671537281), StringDecoder.GetText(-671537306))
                                ' Both names are uppercased before the extension is swapped, so
                                ' the swap also works on names that were not uppercase.
                                str_CopiarArchivos_nuevo_fullFilename = DirClase_IMP.FullName & StringDecoder.GetText(-671537927) & Replace(UCase(Path.GetFileName(str_CopiarArchivos_filename)), StringDecoder.GetText(-671537281), StringDecoder.GetText(-671537293))
                                '------------------------
                                If New FileInfo(str_CopiarArchivos_nuevo_fullFilename).Exists AndAlso _
                                    New FileInfo(str_CopiarArchivos_fullFilename).Exists Then
                                    '------------------------
                                    '   Documento existente
                                    Dim fileXML As New FileInfo(str_CopiarArchivos_rutaOriginal & str_CopiarArchivos_filename)

                                    '   str_CopiarArchivos_EncryptedTextLines
                                    '       contenido del archivo
                                    Dim str_CopiarArchivos_EncryptedTextLines As String = Nothing
                                    Dim resultadoValores() As String

                                    ' Only the first line of the file is read; the rest is
                                    ' ignored.
                                    Using objReader As StreamReader = fileXML.OpenText()
                                        str_CopiarArchivos_EncryptedTextLines = objReader.ReadLine()
                                        objReader.Close()
                                    End Using

                                    If IsNothing(str_CopiarArchivos_EncryptedTextLines) = False Then
                                        ' Lines shorter than 28 characters cannot hold the
                                        ' trailing check value, so they leave the link unchanged.
                                        If str_CopiarArchivos_EncryptedTextLines.Length >= 28 Then
                                            ' The last 28 characters must equal
                                            ' StaticDefaults.Hash of the text before them, or the
                                            ' line is not rewritten.
                                            If StaticDefaults.Hash(Strings.Left(str_CopiarArchivos_EncryptedTextLines, str_CopiarArchivos_EncryptedTextLines.Length - 28)) = Strings.Right(str_CopiarArchivos_EncryptedTextLines, 28) Then

                                                ' The decrypted and cleaned text is split on a fixed
                                                ' separator; the sixth field holds the encoded path
                                                ' of the linked file.
                                                resultadoValores = Split(StaticDefaults.CleanText(CStr(StaticDefaults.Crypt(Strings.Left(str_CopiarArchivos_EncryptedTextLines, str_CopiarArchivos_EncryptedTextLines.Length - 28), False)), String.Empty, String.Empty), StringDecoder.GetText(-671537336), -1, CompareMethod.Binary)
                                                ' si es igual, buscar el link y reescribir
                                                If resultadoValores(5) = StaticDefaults.EncodePath(str_CopiarArchivos_fullFilename) Then
                                                    'reemplazar la ruta de destino donde se deposita el archivo
                                                    resultadoValores(5) = StaticDefaults.EncodePath(str_CopiarArchivos_nuevo_fullFilename)

                                                    ReDim Preserve array_CopiarArchivos_subDirectorios(array_CopiarArchivos_subDirectorios.Length)
                                                    array_CopiarArchivos_subDirectorios(array_CopiarArchivos_subDirectorios.Length - 1) = DirClase_IMP.FullName & StringDecoder.GetText(-671537927) & str_CopiarArchivos_nombreCarpeta & StringDecoder.GetText(-671537325)

                                                    Dim obj_valoresXML As Object

                                                    ' Re-encrypts the joined fields and writes them with
                                                    ' a fresh hash appended, the same layout the check
                                                    ' above reads.
                                                    obj_valoresXML = StaticDefaults.Crypt(StaticDefaults.PrepareText(Join(resultadoValores, StringDecoder.GetText(-671537336)), String.Empty, String.Empty), True)
                                                    Using File_actual As New StreamWriter(array_CopiarArchivos_subDirectorios(array_CopiarArchivos_subDirectorios.Length - 1))
                                                        File_actual.WriteLine(obj_valoresXML & StaticDefaults.Hash(CStr(obj_valoresXML)))
                                                        File_actual.Flush()
                                                        File_actual.Close()
                                                    End Using
                                                End If
                                            End If
                                        End If
                                    End If
                                Else
                                    'copiar el fichero
                                    Dim str_copiaDeArchivo As String
                                    ' When either file is missing, the file is copied as-is under
                                    ' the group name with a fixed suffix.
                                    str_copiaDeArchivo = DirClase_IMP.FullName & StringDecoder.GetText(-671537927) & str_CopiarArchivos_nombreCarpeta & StringDecoder.GetText(-671537325)
                                    FileCopy(str_CopiarArchivos_rutaOriginal & str_CopiarArchivos_filename, str_copiaDeArchivo)

                                    ReDim Preserve array_CopiarArchivos_subDirectorios(array_CopiarArchivos_subDirectorios.Length)
                                    array_CopiarArchivos_subDirectorios(array_CopiarArchivos_subDirectorios.Length - 1) = str_copiaDeArchivo
                                End If
                            Case StringDecoder.GetText(-671537313)
                                Dim str_copiaDeArchivo As String
                                ' The fourth kind is always copied unchanged under the group name
                                ' with its own fixed suffix.
                                str_copiaDeArchivo = DirClase_IMP.FullName & StringDecoder.GetText(-671537927) & str_CopiarArchivos_nombreCarpeta & StringDecoder.GetText(-671537496)
                                FileCopy(str_CopiarArchivos_rutaOriginal & str_CopiarArchivos_filename, str_copiaDeArchivo)

                                ReDim Preserve array_CopiarArchivos_subDirectorios(array_CopiarArchivos_subDirectorios.Length)
                                array_CopiarArchivos_subDirectorios(array_CopiarArchivos_subDirectorios.Length - 1) = str_copiaDeArchivo
                        End Select
                    Next

                    ' A main package listing every collected path becomes the new copy source, so
                    ' the code after this branch copies that package instead of the original file.
                    Dim objFF_iMP_principal As New ImportSession(DirClase_IMP.FullName & StringDecoder.GetText(-671537927) & str_CopiarArchivos_nombreCarpeta & StringDecoder.GetText(-671537347))
                    objFF_iMP_principal.Save(array_CopiarArchivos_subDirectorios)

                    str_IMP_fileSource = objFF_iMP_principal.GetFilePath()

                    ' The destination keeps its name but takes a new ending after the last
                    ' occurrence of the separator also used to split the version.
                    str_IMP_fileDestination = Strings.Left(str_IMP_fileDestination, InStrRev(str_IMP_fileDestination, StringDecoder.GetText(-671538056))) & StringDecoder.GetText(-671537399)

                ElseIf (UCase(str_IMP_fileDestination) = UCase(AppPaths._dataBackupDirectory) Or UCase(str_IMP_fileDestination) = UCase(AppPaths._dataTempDirectory)) Then
                    ' For the backup or temporary data file at major version 4 or lower, the file
                    ' is rewritten line by line into the work folder before copying; from major
                    ' version 5 up the original is copied as-is.
                    If MME_versionAPP.ProductMajorPart <= 4 Then
                        Dim str_IMP_rutaTemporal As String
                        ' The work copy is named after the last path segment of the matching data
                        ' file.
                        str_IMP_rutaTemporal = DirClase_IMP.FullName & StringDecoder.GetText(-671537927)
                        Select Case UCase(str_IMP_fileDestination)
                            Case UCase(AppPaths._dataBackupDirectory)
                                str_IMP_rutaTemporal = str_IMP_rutaTemporal & Mid(AppPaths._dataBackupDirectory, InStrRev(AppPaths._dataBackupDirectory, StringDecoder.GetText(-671537927)) + 1)
                            Case UCase(AppPaths._dataTempDirectory)
                                str_IMP_rutaTemporal = str_IMP_rutaTemporal & Mid(AppPaths._dataTempDirectory, InStrRev(AppPaths._dataTempDirectory, StringDecoder.GetText(-671537927)) + 1)
                        End Select


                        ' The write stream is opened with no sharing and disposed in Finally, so
                        ' it is released even if reading the source fails.
                        Dim fileStreamWriter_IMP As New FileStream(str_IMP_rutaTemporal, FileMode.Create, FileAccess.Write, FileShare.None)
                        Try
                            Dim strings_IMP_fichero_existente() As String = File.ReadAllLines(str_IMP_fileSource)

                            Dim str_reemplaza As String

                            Dim str_IMP_linea As String
                            Dim valorOriginal As String

                            Dim contador_Imp_lineas As Integer
                            For contador_Imp_lineas = 0 To strings_IMP_fichero_existente.Length - 1
                                AppHost.Application.DoEvents()
                                str_IMP_linea = strings_IMP_fichero_existente(contador_Imp_lineas)          'lee la linea

                                ' Lines too short for the 28-character check value, or whose check
                                ' value does not match, are dropped from the rewritten file.
                                If str_IMP_linea.Length >= 28 Then
                                    If StaticDefaults.Hash(Strings.Left(str_IMP_linea, str_IMP_linea.Length - 28)) = Strings.Right(str_IMP_linea, 28) Then
                                        str_IMP_linea = StaticDefaults.CleanText(CStr(StaticDefaults.Crypt(Strings.Left(str_IMP_linea, str_IMP_linea.Length - 28), False)), String.Empty, String.Empty)

                                        If MME_versionAPP.ProductMajorPart < 4 Or MME_versionAPP.ProductMajorPart = 4 And MME_versionAPP.ProductMinorPart < 6 Then
                                            ' For sources older than 4.6, the value starts 11
                                            ' characters after the last occurrence of a fixed
                                            ' marker and loses its final character.
                                            valorOriginal = Mid(str_IMP_linea, InStrRev(str_IMP_linea, StringDecoder.GetText(-671535990)) + 11)
                                            valorOriginal = Strings.Left(valorOriginal, valorOriginal.Length - 1)

                                            ' The value is decoded and encoded again as Base64
                                            ' through Cipher, and every occurrence of it in the
                                            ' line is replaced.
                                            str_IMP_linea = Replace(str_IMP_linea, valorOriginal, Cipher.Encode(Cipher.Decode(valorOriginal), True, Cipher.ImageEncoding.Base64))
                                        End If
                                        ' Each kept line is also passed through
                                        ' LocalizationSettings.ConvertLine before it is
                                        ' re-encrypted.
                                        str_IMP_linea = LocalizationSettings.ConvertLine(str_IMP_linea)

                                        '--------------
                                        '   Agrega la suma de comprobación para la detección de errores
                                        str_reemplaza = CStr(StaticDefaults.Crypt(StaticDefaults.PrepareText(str_IMP_linea, String.Empty, String.Empty), True))

                                        ' Same layout as read: encrypted text followed by its
                                        ' 28-character hash.
                                        str_reemplaza &= StaticDefaults.Hash(str_reemplaza)

                                        ' Escribe la linea al archivo plano
                                        Dim data() As Byte = New UTF8Encoding(True).GetBytes(str_reemplaza & StringDecoder.GetText(-671537336))
                                        ' GetBytes never emits a byte-order mark, so the file
                                        ' holds only the lines, each ending in a fixed separator.
                                        fileStreamWriter_IMP.Write(data, 0, data.Length)

                                        fileStreamWriter_IMP.Flush()
                                    End If
                                End If
                            Next
                            fileStreamWriter_IMP.Close()
                        Finally
                            fileStreamWriter_IMP.Dispose()
                        End Try

                        ' The copy below now takes the rewritten work file as its source.
                        str_IMP_fileSource = str_IMP_rutaTemporal
                    End If
                    '----
                ElseIf InStr(UCase(str_IMP_fileDestination), StringDecoder.GetText(-671537374)) = 0 Then
                    ' Files of one extension outside the marked paths must pass
                    ' MainForm.CheckFile; a rejected one is listed for the final message and not
                    ' copied.
                    If UCase(Path.GetExtension(str_IMP_fileDestination)) = StringDecoder.GetText(-671537306) Then
                        If AppHost.Forms.MainForm.CheckFile(str_IMP_fileSource) = False Then
                            ReDim Preserve str_IMP_archivosNoSobreescritos(str_IMP_archivosNoSobreescritos.Length)
                            str_IMP_archivosNoSobreescritos(str_IMP_archivosNoSobreescritos.Length - 1) = Path.GetFileNameWithoutExtension(str_IMP_fileDestination)
                            Continue For
                        End If
                    End If
                End If

                ' PREGUNTA DE SOBREESCRIBIR ARCHIVOS
                If (New FileInfo(str_IMP_fileDestination).Exists) Then
                    ' Asks only while neither the overwrite-all nor the skip-all flag is set; once
                    ' either is set, later files follow it silently.
                    If Not archivoDestination_sobreeescrito_IMP And Not booleanElimUserTodos Then
                        ' The shown path replaces the parent of the startup folder with a fixed
                        ' string, so only the part from the application folder on is visible.
                        Dim objForm_IMP_pregunta As New MessageDialog2(MessageDialog2.MessageKind.SI_NO_SITODO_NOTODO_CANCELAR, Replace(ME_Resources.GetString(StringDecoder.GetText(-671537484), LocalizationSettings._primaryCulture), StringDecoder.GetText(-671536593), Replace(str_IMP_fileDestination, Strings.Left(Application.StartupPath, InStrRev(Application.StartupPath, StringDecoder.GetText(-671537927)) - 1), StringDecoder.GetText(-671537511)), 1, -1, CompareMethod.Text), SystemIcons.Question.ToBitmap(), String.Empty, 0)
                        ' Retry sets the overwrite-all flag and Ignore the skip-all flag; Abort
                        ' leaves the loop, after which the work folders are still deleted.
                        Select Case objForm_IMP_pregunta.DialogResult
                            'Yes, No, Yes To All, No To All, Cancel
                            Case System.Windows.Forms.DialogResult.Yes
                                bool_Continuar_IMP = True
                            Case System.Windows.Forms.DialogResult.Retry
                                bool_Continuar_IMP = True
                                archivoDestination_sobreeescrito_IMP = True
                            Case System.Windows.Forms.DialogResult.No, System.Windows.Forms.DialogResult.Cancel
                                bool_Continuar_IMP = False
                            Case System.Windows.Forms.DialogResult.Ignore
                                bool_Continuar_IMP = False
                                booleanElimUserTodos = True
                            Case System.Windows.Forms.DialogResult.Abort
                                bool_Continuar_IMP = False
                                Exit For
                        End Select
                    Else
                        If archivoDestination_sobreeescrito_IMP Then
                            bool_Continuar_IMP = True
                        ElseIf booleanElimUserTodos Then
                            bool_Continuar_IMP = False
                        End If
                    End If

                    ' Reset for each file, so one refusal of the backup prompt below affects only
                    ' that file.
                    ArchivoOrigen_sobreeescrito_IMP = True
                    ' Before overwriting an existing non-empty backup file, the user sees the
                    ' entries it holds and can refuse.
                    If bool_Continuar_IMP AndAlso UCase(str_IMP_fileDestination) = UCase(AppPaths._dataBackupDirectory) Then
                        If (New FileInfo(AppPaths._dataBackupDirectory).Exists) Then
                            If System.IO.File.ReadAllLines(AppPaths._dataBackupDirectory).Length > 0 Then
                                Dim array_IMP_fullFilenames() As String
                                Dim integer_elementos As Integer

                                '---------------------------
                                ReDim array_IMP_fullFilenames(-1)
                                ' The shown entry is the text before a fixed marker in each line
                                ' that passes the hash check; lines that fail it are left out.
                                For Each str_IMP_linea As String In System.IO.File.ReadAllLines(AppPaths._dataBackupDirectory)
                                    If str_IMP_linea.Length >= 28 Then
                                        If StaticDefaults.Hash(Strings.Left(str_IMP_linea, str_IMP_linea.Length - 28)) = Strings.Right(str_IMP_linea, 28) Then
                                            str_IMP_linea = StaticDefaults.CleanText(CStr(StaticDefaults.Crypt(Strings.Left(str_IMP_linea, str_IMP_linea.Length - 28), False)), String.Empty, String.Empty)
                                            ReDim Preserve array_IMP_fullFilenames(array_IMP_fullFilenames.Length)
                                            array_IMP_fullFilenames(array_IMP_fullFilenames.Length - 1) = Strings.Left(str_IMP_linea, InStr(str_IMP_linea, StringDecoder.GetText(-671535671)) - 1)
                                        End If
                                    End If
                                Next

                                ' Sorted before truncation, so the first 32 entries in sorted
                                ' order are the ones shown.
                                Array.Sort(array_IMP_fullFilenames)
                                integer_elementos = array_IMP_fullFilenames.Length

                                '---------------------------
                                If integer_elementos > 32 Then
                                    ' With more than 32 entries the list is cut to indices 0 to 31
                                    ' and the last gets a fixed suffix; for 40 entries, 32 are
                                    ' shown and the count still reads 40.
                                    ReDim Preserve array_IMP_fullFilenames(31)
                                    array_IMP_fullFilenames(31) &= StringDecoder.GetText(-671537511)
                                End If


                                ' Three single Replace calls fill the same placeholder in turn, in
                                ' this order: file name, entry list, total count.
                                If MsgBox(Replace(Replace(Replace(ME_Resources.GetString(StringDecoder.GetText(-671537437), LocalizationSettings._primaryCulture), StringDecoder.GetText(-671536593), UCase(Mid(str_IMP_fileDestination, InStrRev(str_IMP_fileDestination, StringDecoder.GetText(-671537927)) + 1)), 1, 1), StringDecoder.GetText(-671536593), Join(array_IMP_fullFilenames, StringDecoder.GetText(-671536583)), 1, 1), StringDecoder.GetText(-671536593), CStr(integer_elementos), 1, 1), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, ME_Resources.GetString(StringDecoder.GetText(-671537113), LocalizationSettings._primaryCulture)) = MsgBoxResult.No Then
                                    ArchivoOrigen_sobreeescrito_IMP = False
                                End If
                            End If
                        End If
                    End If

                    ' Copies only when the overwrite answer and the backup answer both allow it.
                    If bool_Continuar_IMP And ArchivoOrigen_sobreeescrito_IMP Then
                        Try
                            ' A failed copy is reported and the loop moves on to the next item.
                            File.Copy(str_IMP_fileSource, str_IMP_fileDestination, True)
                        Catch ex As Exception When Err.Number <> 0
                            MsgBox(Err.Description, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, ME_Resources.GetString(StringDecoder.GetText(-671537113), LocalizationSettings._primaryCulture))
                        End Try
                    End If
                Else
                    Dim DirClase_IMP2 As DirectoryInfo
                    ' A new destination gets its parent folder created first, because File.Copy
                    ' does not create folders.
                    DirClase_IMP2 = New DirectoryInfo(Strings.Left(str_IMP_fileDestination, InStrRev(str_IMP_fileDestination, StringDecoder.GetText(-671537927), -1, CompareMethod.Binary)))
                    If DirClase_IMP2.Exists = False Then
                        DirClase_IMP2.Create()
                    End If
                    ' Unlike the overwrite case, an exception here has no local handler and goes
                    ' to the outer Catch.
                    File.Copy(str_IMP_fileSource, str_IMP_fileDestination, True)
                End If
            Next

            Dim DirClase_IMP3 As DirectoryInfo
            ' This folder is deleted recursively whenever the loop ends normally.
            DirClase_IMP3 = New DirectoryInfo(AppPaths.ResourcePresetDirectory)
            If DirClase_IMP3.Exists Then
                DirClase_IMP3.Delete(True)
            End If

            DirClase_IMP.Delete(True)
            '------------------------
            '------------------------
        Catch ex As Exception When Err.Number <> 0
            ' Err.Number is set for any exception raised in Visual Basic code, so this filter lets
            ' through whatever reaches it.
            MsgBox(Err.Description, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, ME_Resources.GetString(StringDecoder.GetText(-671537113), LocalizationSettings._primaryCulture))
        End Try

        ' Reported even after an exception, since this runs outside the Try.
        If str_IMP_archivosNoSobreescritos.Length > 0 Then
            MsgBox(Replace(ME_Resources.GetString(StringDecoder.GetText(-671537468), LocalizationSettings._primaryCulture), StringDecoder.GetText(-671536593), Join(str_IMP_archivosNoSobreescritos, StringDecoder.GetText(-671536583)), 1, -1, CompareMethod.Binary), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, ME_Resources.GetString(StringDecoder.GetText(-671537113), LocalizationSettings._primaryCulture))
        End If

        'el formulario termina
        objForm_IMP.Close()

        ' Marks that the import ran to its end, so closing shows the second message.
        MME_abortado = True
        '----------------
        Me.Close()
    End Sub

    ''' <summary>
    ''' Preselects exactly the rows whose destination file does not exist yet, building the same
    ''' destination path that Importar uses.
    ''' </summary>
    Private Sub exe_IMP_checkCarpetasUS()
        Dim item As ListViewItem
        Dim str_ImportarArchivos_PATH_FF As String

        For Each item In Me.LVDatosAplicacion.Items
            '   selecciona sólo los archivos que no existen
            str_ImportarArchivos_PATH_FF = Application.StartupPath & StringDecoder.GetText(-671537927) & item.Text & item.SubItems(1).Text
            ' Same single prefix swap as in Importar, so both methods check the same path.
            str_ImportarArchivos_PATH_FF = Replace(str_ImportarArchivos_PATH_FF, Application.StartupPath & StringDecoder.GetText(-671537161), Application.StartupPath & StringDecoder.GetText(-671537205), 1, 1)

            If InStr(UCase(str_ImportarArchivos_PATH_FF), StringDecoder.GetText(-671537374)) <> 0 Then
                ' Paths with the marker are checked under the converted extensions, with the same
                ' extension pairs used in Importar; the swaps ignore case.
                str_ImportarArchivos_PATH_FF = Replace(str_ImportarArchivos_PATH_FF, StringDecoder.GetText(-671537281), StringDecoder.GetText(-671537325), 1, -1, CompareMethod.Text)
                str_ImportarArchivos_PATH_FF = Replace(str_ImportarArchivos_PATH_FF, StringDecoder.GetText(-671537306), StringDecoder.GetText(-671537293), 1, -1, CompareMethod.Text)
                str_ImportarArchivos_PATH_FF = Replace(str_ImportarArchivos_PATH_FF, StringDecoder.GetText(-671537313), StringDecoder.GetText(-671537496), 1, -1, CompareMethod.Text)
            End If

            ' Each row is selected when its destination is missing and unselected when it exists.
            item.Selected = CBool(IIf(Not (New FileInfo(str_ImportarArchivos_PATH_FF).Exists), True, False))
        Next
    End Sub

    ''' <summary>
    ''' Selects or clears every row from the checkbox; the Indeterminate state is skipped because
    ''' EnableButtonsMenuImportar sets it itself, and acting on it would reselect every row.
    ''' </summary>
    Private Sub exe_IMP_actionSeleccionaTodo(ByVal sender As Object, ByVal e As EventArgs) Handles CHKSeleccionarTodo.CheckStateChanged
        'NOTA::esta variable permite indicar cuando la selección cambia,
        '       Estado TRUE --> Automáticamente
        '       Estado FALSE --> Manualmente
        MME_selecAllCarpetas_esUsuario = True
        If Not (Me.CHKSeleccionarTodo.CheckState = CheckState.Indeterminate) Then
            Dim index As Integer

            'Select all items
            For index = 0 To Me.LVDatosAplicacion.Items.Count - 1
                ' Each change raises SelectedIndexChanged, which the flag keeps from turning the
                ' checkbox indeterminate.
                Me.LVDatosAplicacion.Items.Item(index).Selected = Me.CHKSeleccionarTodo.Checked
            Next index
        End If
        ' Cleared afterwards so that later selection changes count as the user's.
        MME_selecAllCarpetas_esUsuario = False
    End Sub

    ''' <summary>
    ''' Adds one row per matching file in each listed folder; the String arrays passed in are
    ''' accepted through array covariance.
    ''' </summary>
    Private Sub InsertaDatosListView(ByVal strings() As Object)
        Dim infoCarpeta2 As DirectoryInfo
        Dim nombreCarpeta, nombreArchivo As String
        For Each nombreCarpeta In strings
            infoCarpeta2 = New DirectoryInfo(nombreCarpeta)
            ' Folders with no files at all are skipped; a folder with files but none matching the
            ' pattern adds no rows.
            If infoCarpeta2.GetFiles.Length > 0 Then
                Dim subDirectorio As String
                ' Removing the base path, ignoring case, leaves the folder relative to it plus a
                ' trailing separator, which becomes the row text and the image key.
                subDirectorio = Replace(nombreCarpeta, Me.TXTRuta.Text, String.Empty, 1, -1, CompareMethod.Text) & StringDecoder.GetText(-671537927)
                Me.LVDatosAplicacion.BeginUpdate()
                For Each nombreArchivo In vbtAct_procesar_browseResultados_files01(infoCarpeta2, StringDecoder.GetText(-671537443))
                    ' The row key is the current row count as text, so the next line can find the
                    ' row it just added by that key.
                    Me.LVDatosAplicacion.Items.Add(Me.LVDatosAplicacion.Items.Count.ToString(CultureInfo.InvariantCulture), subDirectorio, subDirectorio)
                    Me.LVDatosAplicacion.Items((Me.LVDatosAplicacion.Items.Count - 1).ToString(CultureInfo.InvariantCulture)).SubItems.Add(nombreArchivo)
                Next
                Me.LVDatosAplicacion.EndUpdate()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Appends every subfolder below dir in depth-first order, parents before children; strings is
    ''' ByRef because ReDim Preserve replaces the array.
    ''' </summary>
    Private Sub vbtAct_importar_browseResultados_recursivos(ByVal dir As DirectoryInfo, ByRef strings() As String)
        Dim subDir As DirectoryInfo
        For Each subDir In dir.GetDirectories()
            ' For a root with subfolder A containing B, plus subfolder C, a call that starts with
            ' {root} ends with root, A, B, C in that order.
            ReDim Preserve strings(strings.Length)
            strings(strings.Length - 1) = dir.FullName & StringDecoder.GetText(-671537927) & subDir.Name
            'llamada recursiva para examinar subDirectorios
            vbtAct_importar_browseResultados_recursivos(New DirectoryInfo(dir.FullName & StringDecoder.GetText(-671537927) & subDir.Name), strings)
        Next subDir
    End Sub

    ''' <summary>
    ''' Returns the sorted bare names, not paths, of the files in dir that match the pattern,
    ''' without searching subfolders.
    ''' </summary>
    Private Function vbtAct_procesar_browseResultados_files01(ByVal dir As DirectoryInfo, ByVal filter As String) As String()
        ' The function name is the result variable; starting at length zero returns an empty array
        ' when nothing matches.
        ReDim vbtAct_procesar_browseResultados_files01(-1)
        Dim infoArchivo As FileInfo
        For Each infoArchivo In dir.GetFiles(filter)
            ReDim Preserve vbtAct_procesar_browseResultados_files01(vbtAct_procesar_browseResultados_files01.Length)
            vbtAct_procesar_browseResultados_files01.SetValue(infoArchivo.Name, vbtAct_procesar_browseResultados_files01.Length - 1)
        Next infoArchivo
        ' The default string sort, so rows appear in name order.
        Array.Sort(vbtAct_procesar_browseResultados_files01)
    End Function

    ''' <summary>
    ''' Starts the form collapsed by taking off the panel and button heights, which
    ''' ExaminarOrigen_IMP adds back after a successful pick.
    ''' </summary>
    Private Sub resizeFormOnLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim tamañoCliente As Size
        tamañoCliente = Me.ClientSize
        Me.SetClientSizeCore(tamañoCliente.Width, tamañoCliente.Height - Me.PDatos.Height - Me.BTNImportar.Height)
        Me.TXTRuta.SelectionStart = Me.TXTRuta.Text.Length

        Dim ttIMP_ToolTips As New ToolTip()
        ' Delays are in milliseconds: 1 second before showing, 10 seconds on screen, no delay
        ' between controls.
        ttIMP_ToolTips.InitialDelay = 1000
        ttIMP_ToolTips.AutoPopDelay = 10000
        ttIMP_ToolTips.ReshowDelay = 0
        ttIMP_ToolTips.IsBalloon = True

        ttIMP_ToolTips.BackColor = Color.FromArgb(211, 235, 249)


        ttIMP_ToolTips.SetToolTip(Me.CHKSeleccionarTodo, Me.ME_Resources.GetString(StringDecoder.GetText(-671537625), LocalizationSettings._primaryCulture))

    End Sub

    ''' <summary>
    ''' Keeps the Import button, the select-all checkbox and the counter label in line with the
    ''' current selection.
    ''' </summary>
    Private Sub EnableButtonsMenuImportar(ByVal sender As Object, ByVal E As EventArgs) Handles LVDatosAplicacion.SelectedIndexChanged
        '------------------------
        'El boton de importar se activa siempre y cuando haya elementos seleccionados
        If Me.LVDatosAplicacion.SelectedIndices.Count > 0 Then
            Me.BTNImportar.Enabled = True
        Else
            Me.BTNImportar.Enabled = False
        End If

        ' Only a change made by the user while select-all is checked, leaving some rows
        ' unselected, turns the checkbox indeterminate.
        If Not (MME_selecAllCarpetas_esUsuario) And (Me.CHKSeleccionarTodo.Checked) Then
            If Me.LVDatosAplicacion.SelectedIndices.Count < Me.LVDatosAplicacion.Items.Count Then
                Me.CHKSeleccionarTodo.CheckState = CheckState.Indeterminate
            End If
        End If

        ' The same placeholder is filled twice, first occurrence each time: selected count first,
        ' then total, so 3 of 10 gives 3 then 10.
        Me.LBLNumeroDeArchivos.Text = Replace(Replace(ME_Resources.GetString(StringDecoder.GetText(-671537659), LocalizationSettings._primaryCulture), StringDecoder.GetText(-671536593), CStr(Me.LVDatosAplicacion.SelectedItems.Count), 1, 1), StringDecoder.GetText(-671536593), CStr(Me.LVDatosAplicacion.Items.Count), 1, 1)
    End Sub

End Class
