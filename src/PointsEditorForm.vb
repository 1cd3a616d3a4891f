Option Explicit On
Option Infer Off
''' <summary>
''' The dialog edits the startup line shared through AppHost.Forms.StartupOptions. It writes that
''' line to AppPaths.ExportDirectory on Save and from ToggleOptionText.
''' </summary>
Friend Class PointsEditorForm

#Region " Eventos "

    ''' <summary>
    ''' Thumbnails are copied first so the cloned items' image references find the same pictures in
    ''' this form's image list.
    ''' </summary>
    Private Sub Me_Load(ByVal Sender As Object, ByVal e As System.EventArgs) _
    Handles MyBase.Load

        ' Vaciamos la lista de puntos:
        PointsList.Items.Clear()

        ' Tomamos las miniaturas creadas por el motor de exploración:
        For Each STRNombreImagen As String In AppHost.Forms.MainViewer.ThumbnailImages.Images.Keys

            ThumbnailList.Images.Add(STRNombreImagen, _
            AppHost.Forms.MainViewer.ThumbnailImages.Images(STRNombreImagen))

        Next

        ' Suspendemos el repintado de la lista:
        PointsList.BeginUpdate()

        ' Llenamos la lista de puntos dibujables con los puntos dibujables del visor:
        For Each ELVINext As ListViewItem In AppHost.Forms.MainViewer.PointsView.Items

            ' Ojo al "Clone", para no contener dos listviewitem en la misma posición de memoria:
            PointsList.Items.Add(ELVINext.Clone)

        Next

        ' Reactivamos la interfáz de usuario:
        PointsList.EndUpdate()

        ' The language and point selection are restored only when the file exists. The
        ' import-wizard check is read from the in-memory line in either case.
        Try

            ' Tomamos el archivo de información:
            Dim FIAFichero As New IO.FileInfo(AppPaths.ExportDirectory)

            ' Preguntamos si existe el archivo a comprobar:
            If FIAFichero.Exists Then

                ' ¿Qué idioma hay instalado?:
                If InStr(UCase(AppHost.Forms.StartupOptions.StartupLine), "ES-ES", CompareMethod.Binary) _
                > InStr(UCase(AppHost.Forms.StartupOptions.StartupLine), "EN-UK", CompareMethod.Binary) Then

                    ' Estamos ante castellano:
                    LanguageBox.SelectedIndex = 1

                ElseIf InStr(UCase(AppHost.Forms.StartupOptions.StartupLine), "EN-UK", CompareMethod.Binary) _
                    > InStr(UCase(AppHost.Forms.StartupOptions.StartupLine), "ES-ES", CompareMethod.Binary) Then

                    ' Estamos ante inglés británico:
                    LanguageBox.SelectedIndex = 2

                Else

                    ' Estamos ante un estado indeterminado:
                    LanguageBox.SelectedIndex = 0

                End If

                ' Realizamos el último truqueo para mostrar los puntos: each piece is upper-cased,
                ' so it is compared with the upper-cased name. Pieces that match no item, such as
                ' option text or empty pieces between adjacent delimiters, select nothing.
                For Each STRCadenaBase As String In AppHost.Forms.StartupOptions.PointNames()

                    ' Recorremos los puntos registrados:
                    For Each ELVINext As ListViewItem In PointsList.Items

                        ' Si este punto coincide con el captado, lo seleccionamos y cortamos el ciclo:
                        If UCase(ELVINext.Text) = STRCadenaBase Then

                            ' Only the first item whose text matches is selected. Exit For leaves
                            ' just the inner loop, so a later item with the same name stays
                            ' unselected.
                            ELVINext.Selected = True
                            Exit For

                        End If

                    Next

                Next

            End If

            ' Comprobamos si necesitamos activar el asistente de importación de archivos lanzable:
            ImportWizardCheck.Checked = CBool(IIf(InStr(AppHost.Forms.StartupOptions.StartupLine, "ImportWizard", CompareMethod.Binary) > 0, True, False))

        Catch ex As Exception When Err.Number <> 0

            ' Indicamos el documento de error:
            MsgBox(Err.Description, MsgBoxStyle.Exclamation, _
            LocalizationSettings.Resources.GetString("MsgCajaTituloError", LocalizationSettings._primaryCulture))

        End Try

    End Sub

#End Region

#Region " Métodos privados "

    ''' <summary>
    ''' Cálculos estáticos de la cadena de ejecución
    ''' </summary>
    ''' <returns>Una cadena calculada</returns>
    Private Function CalculaCadenaArranque() As String

        ' Calculamos la cadena de producción previa:
        Dim STRCadena As String

        ' Ponemos las opciones de importación:
        STRCadena = IIf(AppHost.Forms.StartupOptions.AutoRenderCheck.Checked, _
        "ImportAutoRender", String.Empty) & _
        IIf(AppHost.Forms.StartupOptions.AutoSaveImageCheck.Checked, _
        "ImportSaveOutput", String.Empty) & _
        IIf(ImportWizardCheck.Checked, _
        "ImportWizard", String.Empty)

        ' Estudiamos el idioma:
        Select Case LanguageBox.SelectedIndex

            ' Only the choice made here names the language; System names none.
            Case 0  ' Sistema

                STRCadena &= String.Empty

            Case 1  ' Castellano

                STRCadena &= "ES-ES"

            Case 2  ' Inglés

                STRCadena &= "EN-UK"

        End Select

        ' Recorremos los elementos seleccionados para introducir los puntos que consideremos necesarios:
        For Each ELVISelect As ListViewItem In PointsList.SelectedItems

            ' Each name is wrapped in a double apostrophe on both sides. Load splits on the same
            ' delimiter to find the names again.
            STRCadena &= "''" & ELVISelect.Text & "''"

        Next

        ' Acabamos de montar la cadena dependiendo del final:
        If STRCadena.EndsWith("''", StringComparison.Ordinal) Then

            ' Suprimimos la última ocurrencia:
            STRCadena = Microsoft.VisualBasic.Left(STRCadena, STRCadena.Length - 2)

        End If

        ' Devolvemos la cadena calculada:
        Return STRCadena

    End Function

#End Region

#Region " Métodos Botones "

    Private Sub BTNGuardar_Click(ByVal DpsBotonPresionado As Object, ByVal DpsSwitchesSeleccion As System.EventArgs) _
    Handles SaveButton.Click

        ' Nombres de los puntos seleccionados:
        Dim ListaPuntos As String() = New String() {}

        ' También buscamos si existe algún punto que sea un horizonte de sucesos:
        Dim PuntosHorizonteSucesos As String() = New String() {}

        ' Tipo de generador del punto en curso:
        Dim TipoPunto As FractalKind

        For Each ELVISelect As ListViewItem In PointsList.SelectedItems

            ' Registramos el nombre del punto:
            ReDim Preserve ListaPuntos(ListaPuntos.Length)
            ' This relies on the rows of PointsData being in the same order as the list items,
            ' because the row is looked up by item index. Column 0 holds the point name.
            ListaPuntos(ListaPuntos.Length - 1) = AppHost.Forms.StartupOptions.PointsData(ELVISelect.Index)(0)

            ' Miramos si es un horizonte de sucesos:
            TipoPunto = AppHost.Forms.MainViewer.ParseFractalKind(AppHost.Forms.StartupOptions.PointsData(ELVISelect.Index)(7))

            ' Si lo es, ponemos el nombre:
            If TipoPunto = FractalKind.BUDDHABROT Or TipoPunto = FractalKind.ANTIBUDDHABROT Then

                ' Registramos el nombre del punto horizonte de sucesos:
                ReDim Preserve PuntosHorizonteSucesos(PuntosHorizonteSucesos.Length)
                ' Column 7 holds the generator kind. Only the Buddhabrot and Anti-Buddhabrot kinds
                ' trigger the second warning.
                PuntosHorizonteSucesos(PuntosHorizonteSucesos.Length - 1) = AppHost.Forms.StartupOptions.PointsData(ELVISelect.Index)(0)

            End If

        Next

        ' Si hay más de tres puntos, preguntamos si está seguro de dibujar todos los puntos:
        If PointsList.SelectedIndices.Count > 3 Then

            ' "{3}" in the resource text is replaced by the comma-joined names. Answering No
            ' returns before anything is written and leaves the dialog open.
            If MsgBox(Replace( _
            LocalizationSettings.Resources.GetString("MsgCuartoPuntoGuardado", LocalizationSettings._primaryCulture), _
            "{3}", Join(ListaPuntos, ", ")), _
            MsgBoxStyle.YesNo Or MsgBoxStyle.Information, LocalizationSettings.Resources.GetString("MsgCajaTituloError", _
            LocalizationSettings._primaryCulture)) = MsgBoxResult.No Then _
            Exit Sub

        End If

        ' Preguntamos si tenemos cualquier horizonte de sucesos seleccionado:
        If PuntosHorizonteSucesos.Length > 0 Then

            ' Preguntamos si de verdad desea dibujar alguno de los horizontes de sucesos que quiere dibujar:
            If MsgBox(Replace( _
            LocalizationSettings.Resources.GetString("MsgHorizonteSucesos", LocalizationSettings._primaryCulture), _
            "{3}", Join(PuntosHorizonteSucesos, ", ")), _
            MsgBoxStyle.YesNo Or MsgBoxStyle.Question, _
            LocalizationSettings.Resources.GetString("MsgCajaTituloError", _
            LocalizationSettings._primaryCulture)) = MsgBoxResult.No Then _
            Exit Sub

        End If

        ' StartupLine is assigned before the file is opened. If writing fails, the in-memory line
        ' has already changed while the file keeps its old content.
        Try

            ' Obtenemos la ruta estática de generación de la línea de arranque:
            AppHost.Forms.StartupOptions.StartupLine = CalculaCadenaArranque()

            ' Preparamos el stream de escritura para generar el archivo estático:
            Using SWScribe As New IO.StreamWriter(AppPaths.ExportDirectory)

                ' Creamos el archivo de datos desde el principio:
                SWScribe.WriteLine(AppHost.Forms.StartupOptions.StartupLine)
                SWScribe.Flush()
                SWScribe.Close()

            End Using

            ' Mostramos como final de proceso satisfactorio documentado al usuario:
            Dim MI As New MessageDialog2(MessageDialog2.MessageKind.INFORMACION, _
            LocalizationSettings.Resources.GetString("MsgHiEsPruebaCentral", LocalizationSettings._primaryCulture), _
            System.Drawing.SystemIcons.Information.ToBitmap, _
            String.Empty, 3)

        Catch ex As Exception When Err.Number <> 0
            MsgBox(Err.Description, MsgBoxStyle.Exclamation, LocalizationSettings.Resources.GetString("MsgCajaTituloError", LocalizationSettings._primaryCulture))
        End Try

        ' The dialog closes whether or not the save succeeded. The error box is the only sign of a
        ' failure.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Closing without saving leaves StartupLine and the file unchanged.
    ''' </summary>
    Private Sub BTNCancelar_Click(ByVal DpsBotonPresionado As Object, ByVal DpsSwitchesSeleccion As System.EventArgs) _
    Handles CancelButton.Click

        ' Cerramos el formulario:
        Me.Close()

    End Sub

    ''' <summary>
    ''' Reset changes only the controls and leaves the import-wizard check alone. Nothing is written
    ''' until Save.
    ''' </summary>
    Private Sub BTNResetear_Click(ByVal DpsBotonPresionado As Object, ByVal DpsSwitchesSeleccion As System.EventArgs) _
    Handles ResetButton.Click

        ' Establecemos el idioma en sistema:
        LanguageBox.SelectedIndex = 0

        ' Eliminamos la selección de elementos en la lista:
        PointsList.SelectedItems.Clear()

    End Sub

#End Region

#Region " Eventos "

    ''' <summary>
    ''' Si se presiona ESC, la ventana se cierra
    ''' </summary>
    ''' <param name="Sender">Es el control que recibe el evento</param>
    ''' <param name="EventArgs">Parámetros adicionales del evento</param>
    Private Sub Me_KeyDown(ByVal Sender As Object, ByVal EventArgs As System.Windows.Forms.KeyEventArgs) _
    Handles Me.KeyDown

        ' Si se presiona ESC cerramos el formulario:
        If EventArgs.KeyCode = Keys.Escape Then

            ' Cerramos el formulario:
            Me.Close()

        End If

    End Sub

#End Region

#Region " Métodos públicos "

    ''' <summary>
    ''' Inserta o suprime, según el caso, se determina como parámetro Valor
    ''' la cadena Cadena a la cadena de inicio de dibujado
    ''' </summary>
    ''' <param name="Valor">Es el valor para determinar si debe añadir o suprimir la cadena Cadena</param>
    ''' <param name="Cadena">Es la cadena a añadir o suprimir</param>
    Friend Sub ToggleOptionText(ByVal Valor As Boolean, ByVal Cadena As String)

        ' Generamos una pequeña variable de comprobación para comprobar si agregamos o quitamos:
        Dim AÑADE As Boolean = True

        ' Removal deletes every occurrence of Cadena, and adding prepends it without checking for
        ' an existing copy. Adding twice therefore gives two copies, and a single removal clears
        ' both. The file is overwritten on every call.
        Try

            ' Preguntamos si se aumenta o disminuye la cadena:
            If Valor = False Then

                ' Disminuimos la cadena:
                AppHost.Forms.StartupOptions.StartupLine = _
                Replace(AppHost.Forms.StartupOptions.StartupLine, Cadena, String.Empty)

            ElseIf Valor = AÑADE Then

                ' Añadimos la cadena:
                AppHost.Forms.StartupOptions.StartupLine = String.Concat(Cadena, AppHost.Forms.StartupOptions.StartupLine)

            End If

            ' Creamos el archivo para la regeneración de la línea de arranque:
            Using SWScribe As New IO.StreamWriter(AppPaths.ExportDirectory)

                ' Insertamos la línea:
                SWScribe.WriteLine(AppHost.Forms.StartupOptions.StartupLine)

                ' Vaciamos y cerramos el flujo de turno:
                SWScribe.Flush()
                SWScribe.Close()

            End Using

        Catch ex As Exception When Err.Number <> 0

            ' Indicamos el documento de error:
            MsgBox(Err.Description, MsgBoxStyle.Exclamation, _
            LocalizationSettings.Resources.GetString("MsgCajaTituloError", LocalizationSettings._primaryCulture))

        End Try

    End Sub

#End Region

End Class
