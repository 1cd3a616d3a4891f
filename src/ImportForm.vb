' Imports parameter packages and checks parameter text before handing it to the main window.
' ImportFile extracts a package into a throw-away folder, reads the first line of its parameter
' file and passes the image files and one icon to ImportService before deleting the folder.
' ProcessImportedFile checks that text against its last 28 characters and stores the decoded value
' in MainForm._currentFileName only for the length of the ImportService call. OnImportRequested
' connects them for three sources: an array of paths passed as sender, text typed into TXTDatos,
' or files chosen in the open dialog. After each import, it may call MainForm.Entrada.
Partial Class ImportForm

    Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    ''' <summary>
    ''' The open dialog of the parameter packages (PresetsForm.OpenPresetDialog).
    ''' </summary>
    Friend ReadOnly Property OpenPresetDialog As OpenFileDialog
        Get
            Return OFDImportarParametros
        End Get
    End Property

    ''' <summary>
    ''' Returns the first line of the package's parameter file, or an empty string when there is
    ''' none.
    ''' </summary>
    Friend Function ImportFile(ByVal String_Parametros As String) As String

        Dim Parametros As String = String.Empty
        Dim SP As New ImportSession(String_Parametros)

        ' The folder is named after the current tick count, so each call extracts into a folder of
        ' its own under the resource icon directory.
        Dim DI As New System.IO.DirectoryInfo(AppPaths.ResourceIconDirectory & "\" & Now.Ticks)
        Try
            SP.ExtractTo(DI.FullName)

            Dim FI As System.IO.FileInfo() = New System.IO.FileInfo() {}

            'Buscar el archivo de parámetros
            FI = DI.GetFiles(Archivo_Parámetros)

            ' Only the first matching file is read, and only its first line.
            If FI.Length > 0 Then
                Using SR As New System.IO.StreamReader(FI(0).FullName)
                    Parametros = SR.ReadLine
                End Using
            End If

            'Buscar archivos de imagen
            FI = DI.GetFiles(Archivo_Imágenes)

            If FI.Length > 0 Then

                Dim _Lista_Archivos_Temporales As String() = {}

                For Each Elemento As System.IO.FileInfo In FI

                    ' The array grows by one per file: with three images its length goes 0, 1, 2,
                    ' 3, and each path fills the new last slot.
                    ReDim Preserve _Lista_Archivos_Temporales(_Lista_Archivos_Temporales.Length)
                    _Lista_Archivos_Temporales(_Lista_Archivos_Temporales.Length - 1) = Elemento.FullName

                Next

                ' The second argument is the package's file name: "C:\dir\pack.ff5" gives
                ' "pack.ff5". With no backslash, InStrRev returns 0 and the whole string is used.
                ImportService.DUWF_Agregar_Archivos_A_La_Lista(_Lista_Archivos_Temporales, Mid(String_Parametros, InStrRev(String_Parametros, "\") + 1))

            End If

            ' Extensions are tried in this order, and only the first one with a match is passed
            ' on, as a single file.
            Dim EXTS As String() = {"PNG", "JPG", "GIF"}

            For Each Ext As String In EXTS

                FI = DI.GetFiles(Archivo_Importar & Ext)

                If FI.Length > 0 Then

                    ImportService.AgregarArchivoIcono(New String() {FI(0).FullName}, Mid(String_Parametros, InStrRev(String_Parametros, "\") + 1))

                    Exit For

                End If

            Next

        Finally
            ' Runs even when extraction or reading throws. The Exists check covers a folder that
            ' was never created, and Delete(True) removes it with its contents.
            If System.IO.Directory.Exists(DI.FullName) Then DI.Delete(True)
        End Try

        Return Parametros

    End Function

    Friend Function ProcessImportedFile(ByVal Contenido As String, ByVal Ruta_Archivo As String) As Boolean

        ' Text shorter than 28 characters is rejected. Otherwise, for 40 characters,
        ' Desencriptar_Caracter of the first 12 must equal the last 28.
        If Contenido.Length >= 28 Then
            If StaticDefaults.Desencriptar_Caracter(Strings.Left(Contenido, Contenido.Length - 28)) = Strings.Right(Contenido, 28) Then

                ' Only the part before the 28-character tail is decoded, first by
                ' Desencriptar_Archivo, then by Desencriptar_Caracter.
                MainForm._currentFileName = StaticDefaults.Desencriptar_Caracter(StaticDefaults.Desencriptar_Archivo(Strings.Left(Contenido, Contenido.Length - 28), False))

                ' InStr returning 1 with CompareMethod.Text means the value starts with "Url" in
                ' any letter case.
                If InStr(MainForm._currentFileName, "Url", CompareMethod.Text) = 1 Then
                    MainForm._currentFileName = LocalizationSettings.NormalizeUrlRecord(MainForm._currentFileName)
                End If

            Else
                MainForm._currentFileName = ""
            End If
        Else
            MainForm._currentFileName = ""
        End If

        If MainForm._currentFileName <> "" Then

            ' _currentFileName holds the decoded value during this call and is reset to Nothing
            ' right after it, on both the accept and the reject path.
            ImportService.DUWF_Agregar_Archivos_A_La_Lista(0, ImportService.ImportKind.Sin_Pendientes)
            MainForm._currentFileName = Nothing
            Return True

        Else

            ' A Nothing path means the text came from the box, so the message without a file name
            ' is shown.
            If Ruta_Archivo = Nothing Then

                MsgBox(LocalizationSettings.Resources.GetString("Ventana_Dos_Importar_Mensaje_1", LocalizationSettings._primaryCulture), MsgBoxStyle.Exclamation, LocalizationSettings.Resources.GetString("Ventana_Dos_Importar_Mensaje_2", LocalizationSettings._primaryCulture))

            Else

                ' XXX is replaced by the file name in capitals: "C:\dir\pack.ff5" gives
                ' "PACK.FF5".
                MsgBox(Replace(LocalizationSettings.Resources.GetString("Ventana_Dos_Importar_Mensaje_3", LocalizationSettings._primaryCulture), "XXX", UCase(Mid(Ruta_Archivo, InStrRev(Ruta_Archivo, "\") + 1))), MsgBoxStyle.Exclamation, LocalizationSettings.Resources.GetString("Ventana_Dos_Importar_Mensaje_2", LocalizationSettings._primaryCulture))

            End If

            MainForm._currentFileName = Nothing
            Return False

        End If

    End Function

    Friend Sub OnImportRequested(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNImportar.Click

        ' The data group is disabled while importing and re-enabled in Finally, even if an import
        ' throws.
        GBDatos.Enabled = False
        Try
            TXTDatos.Text = Trim(TXTDatos.Text)
            TXTDatos.Text = Replace(TXTDatos.Text, Chr(34), String.Empty)

            ' A String() passed as sender is a list of package paths to import. A normal event
            ' sender (the button or the text box) takes the other branch.
            If sender.GetType().Name = GetType(String()).Name Then

                For Each Sp As String In sender

                    ' Each file's parameter line goes into the box and is cleared on success, so
                    ' after the loop the box holds the text of the last file, if that one failed.
                    TXTDatos.Text = ImportFile(Sp)

                    If ProcessImportedFile(TXTDatos.Text, Sp) = True Then
                        TXTDatos.Clear()
                        TXTDatos.Focus()
                    Else
                        TXTDatos.Focus()
                    End If

                Next

            Else

                ' An empty box opens the file dialog; otherwise the typed text is checked
                ' directly.
                If TXTDatos.Text = Nothing Then
                    OFDImportarParametros.Filter = LocalizationSettings.Resources.GetString("Ventana_Dos_Importar_Mensaje_4", LocalizationSettings._primaryCulture)
                    OFDImportarParametros.Multiselect = True
                    OFDImportarParametros.FileName = Nothing
                    Dim Importado As Boolean = False

                    ' Only the extension of FileName is checked, case-insensitively. Other
                    ' selected files are imported without their own extension check.
                    If OFDImportarParametros.ShowDialog() = Windows.Forms.DialogResult.OK AndAlso UCase(New System.IO.FileInfo(OFDImportarParametros.FileName).Extension) = ".FF5" Then

                        For Each Sp As String In OFDImportarParametros.FileNames

                            TXTDatos.Text = ImportFile(Sp)

                            If ProcessImportedFile(TXTDatos.Text, Sp) = True Then
                                TXTDatos.Clear()
                                TXTDatos.Focus()
                            Else
                                TXTDatos.Focus()
                            End If

                        Next

                        ' The folder of the chosen file becomes the dialog's starting folder next
                        ' time.
                        OFDImportarParametros.InitialDirectory = System.IO.Path.GetDirectoryName(OFDImportarParametros.FileName)
                        Importado = True

                    End If

                    ' Entrada is skipped after a single selected file whose text stayed in the
                    ' box. For example, one failed file leaves text and skips it, while several
                    ' files always call it when registering is checked.
                    If Importado And CHKRegistrar.CheckState = CheckState.Checked And Not (OFDImportarParametros.FileNames.Length = 1 And Not TXTDatos.Text = Nothing) Then
                        MainForm.Entrada(Nothing, Nothing)
                    End If

                Else

                    If ProcessImportedFile(TXTDatos.Text, Nothing) = True Then
                        TXTDatos.Clear()
                    End If
                    ' Entrada runs only when the typed text was accepted and the box cleared.
                    If CHKRegistrar.CheckState = CheckState.Checked And TXTDatos.Text = Nothing Then
                        MainForm.Entrada(Nothing, Nothing)
                    End If

                End If

            End If

        Finally
            GBDatos.Enabled = True
        End Try
        TXTDatos.Focus()

    End Sub

    Private Sub BTNLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNLimpiar.Click

        TXTDatos.Clear()
        TXTDatos.Focus()

    End Sub

    Private Sub TXTDatos_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXTDatos.TextChanged

        ' Whitespace alone enables the clear button, but the import button still shows the
        ' file-import label because its test uses the trimmed text.
        BTNLimpiar.Enabled = IIf(TXTDatos.Text <> String.Empty, True, False)
        BTNImportar.Text = IIf(Trim(TXTDatos.Text) <> String.Empty, LocalizationSettings.Resources.GetString("Importar_Parametros_Corte", LocalizationSettings._primaryCulture), LocalizationSettings.Resources.GetString("Importar_Archivos_FF5", LocalizationSettings._primaryCulture))

    End Sub

    Private Sub Ventana_Dos_Importar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXTDatos.KeyPress

        If Asc(e.KeyChar) = Keys.Enter Then

            ' Marking the key as handled keeps Enter from reaching the text box; the text box is
            ' passed on as sender, so the import takes the non-array branch.
            e.Handled = True
            OnImportRequested(sender, e)

        End If

    End Sub

    Private Sub Ventana_Dos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Escape closes this window only while the active child is not maximized.
        If e.KeyCode = Keys.Escape AndAlso MainForm.ActiveChild.WindowState <> FormWindowState.Maximized Then
            Me.Close()
        End If

    End Sub

    Private Sub Ventana_Dos_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd

        MainForm.ArrangeMdiChildren(New Form() {Me}, 35, 35)

    End Sub

End Class
