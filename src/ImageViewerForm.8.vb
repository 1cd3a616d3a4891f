' Manages this image viewer window's controls. When a tab is chosen, it sets the range of the
' scale trackbar and the scroll divisor, and rebuilds a checkable list of parameter rows that are
' split out of label texts. It also saves the held bitmap as JPEG or PNG, clears the preview after
' a confirmation dialog, checks all list rows at once, loads a source picture, and runs a panning
' loop that moves the previous document's center. State is shared between handlers: _increment,
' set in RefreshTabState, is the divisor that RunAnimation applies to the scrollbar values, and
' _checkedStates keeps the previous row layout from one rebuild to the next. _image is the bitmap
' that SaveImage writes and ClearPreview disposes, and Button72's caption is the running or idle
' flag of the animation loop.
Option Explicit On

Imports System.Drawing.Imaging
Imports System.IO

Partial Friend NotInheritable Class ImageViewerForm
    Inherits Form

#Region "Variables Propiedades [PRIVADOS]"

    'Indica que se ha pedido cancelar la animación.
    'Bitmap temporal donde se ha de dibujar la imagen que se quiere salvar al disco.
    'Divisor de los valores de las barras de desplazamiento.
    'Indicador del click en el checkbox del ListView.
    'Estado de las filas mostradas en el listView.
#End Region

#Region "Miembros [PRIVADOS]"

    ''' <summary>
    ''' Runs whenever the selected tab needs reflecting. TrackBar4 is enabled only on a tab that is
    ''' neither TabPage2 nor TabPage61 and whose ImageKey equals a decoded resource key, and Label5
    ''' follows that same enabled state.
    ''' </summary>
    Private Sub RefreshTabState(ByVal sender As Object, ByVal e As EventArgs)
        'Activamos la barra de escala según la pestaña seleccionada.
        TrackBar4.Enabled = IIf(Not TabAreas.SelectedTab.Name = TabPage2.Name _
                                And Not TabAreas.SelectedTab.Name = TabPage61.Name _
                                And TabAreas.SelectedTab.ImageKey = StringDecoder.GetText(-671515182), True, False)
        Label5.Enabled = TrackBar4.Enabled
        ' Button6 is usable only outside TabPage61 and only while the main form holds no previous
        ' document.
        Button6.Enabled = Not TabAreas.SelectedTab.Name = TabPage61.Name And IsNothing(AppHost.Forms.MainForm.PreviousDocument)

        'Nos fijamos si hay un documento previo.
        If IsNothing(AppHost.Forms.MainForm.PreviousDocument) Then

            ' Each tab pairs a divisor with a trackbar range whose maximum is the power of ten of
            ' that divisor: 100 is 10^2 with a maximum of 2, 1,000,000 is 10^6 with 6, and
            ' 100,000,000 is 10^8 with 8. RunAnimation divides the scrollbar values by this
            ' _increment.
            Select Case TabAreas.SelectedTab.Name
                Case TabGeneral.Name
                    _increment = 100
                    TrackBar4.Minimum = 0
                    TrackBar4.Maximum = 2
                    ' Minimum and Maximum are set before Value because a TrackBar rejects a Value
                    ' outside its current range. The saved level must therefore lie between 0 and
                    ' 2 here.
                    TrackBar4.Value = _savedFirst
                Case TabPage56.Name
                    _increment = 1000000
                    TrackBar4.Minimum = 0
                    TrackBar4.Maximum = 6
                    TrackBar4.Value = _mediumLevel
                Case Else
                    ' TabPage2 and TabPage61 leave the previous divisor and range untouched, so
                    ' _increment keeps whatever the last other tab set.
                    If Not TabAreas.SelectedTab.Name = TabPage2.Name And Not TabAreas.SelectedTab.Name = TabPage61.Name Then
                        _increment = 100000000
                        TrackBar4.Minimum = 0
                        TrackBar4.Maximum = 8
                        TrackBar4.Value = _decimalPlaces
                    End If
            End Select

            'Actualizamos el valor mostrado.
            UpdateValueDisplay2(Nothing, Nothing)

        End If

        'Si estamos en la pestaña del listView.
        If TabAreas.SelectedTab.Name = TabPage61.Name AndAlso _
           UCase(Button62.Text) = UCase(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)) Then

            ' This block runs only on the list tab, and only while Button62 shows the same idle
            ' resource caption that RunAnimation checks on Button72. _showTerms is held True for
            ' the whole rebuild and set back to False at the end.
            LocalizationSettings._showTerms = True

            ' The fractal kind of the active child decides which of the seven row groups appear.
            ' Index 0 is the general rows, then initial, center, constant C, Phoenix constant,
            ' root/Nova constant and the item rows.
            Dim kind As FractalKind = AppHost.Forms.MainForm.ActiveChild.Kind

            'Creamos un array que contenga el estado de las filas visibles.
            Dim visibleStates() As Boolean = New Boolean() {Not FlagsHelper.IsBifurcation(kind) And Not FlagsHelper.IsBuddhabrot(kind),
                                                            Not FlagsHelper.IsRootFinding(kind) And Not FlagsHelper.IsBifurcation(kind) And Not FlagsHelper.IsBuddhabrot(kind) And Not FlagsHelper.IgnoresInitial(kind),
                                                            Not FlagsHelper.IsBifurcation(kind) And Not FlagsHelper.IsBuddhabrot(kind),
                                                            Not FlagsHelper.IsRootFinding(kind) And Not FlagsHelper.IsBifurcation(kind) And Not FlagsHelper.IsBuddhabrot(kind),
                                                            FlagsHelper.IsPhoenix(kind),
                                                            FlagsHelper.IsRootFinding(kind) Or FlagsHelper.IsNova(kind),
                                                            AppHost.Forms.MainForm.ActiveChild.ItemKind <> KindTextConverter.ItemKind.None AndAlso (Not FlagsHelper.IsBifurcation(kind) And Not FlagsHelper.IsBuddhabrot(kind))}
            ' visibleStates repeats, element by element, the conditions of the seven If blocks
            ' below. Comparing it with _checkedStates, which was saved by the last rebuild, shows
            ' whether the row layout is about to change.
            Dim changed As Boolean = False

            'Comprobamos si el estado existente coincide con el actual.
            For index As Byte = 0 To CByte(_checkedStates.Length - 1)
                ' The loop stops at the first flag that differs. For example, if the previous kind
                ' showed the Phoenix row (index 4 True) and the new one does not, index 4 differs
                ' and changed becomes True.
                If _checkedStates(index) <> visibleStates(index) Then
                    changed = True
                    Exit For
                End If
            Next

            'Guardamos los índices marcados.
            Dim checkedIndices() As Integer
            ' ReDim to -1 leaves an empty array, so when the layout changed the restore loop near
            ' the end checks nothing.
            ReDim checkedIndices(-1)
            ' Checked positions are kept only when the layout is unchanged, because the same index
            ' would otherwise point at a different row after the rebuild.
            If Not changed Then
                For Each checkedIndex As Integer In ListView63.CheckedIndices
                    ' The array grows by one slot for each checked row. Checked rows 0 and 3 give
                    ' {0, 3}.
                    ReDim Preserve checkedIndices(checkedIndices.Length)
                    checkedIndices(checkedIndices.Length - 1) = checkedIndex
                Next
            End If

            'Creamos los arrays.
            _checkedStates = New Boolean() {False, _
                                            False, _
                                            False, _
                                            False, _
                                            False, _
                                            False, _
                                            False}

            'Añadimos al listView los ítems de las filas visibles.
            ListView63.Items.Clear()

            ' Five general rows, one per label. The Items.Add(key, text, imageIndex) overload uses
            ' the label text before the first decoded separator as the key, shows TabGeneral's
            ' caption in the first column and image 0. The name becomes subitem 1, and the trimmed
            ' text after the last separator becomes subitem 2, the value column. Each label must
            ' contain the separator, or Strings.Left gets a length of -1.
            If Not FlagsHelper.IsBifurcation(kind) And Not FlagsHelper.IsBuddhabrot(kind) Then

                _checkedStates(0) = True
                ListView63.Items.Add(Strings.Left(Label16.Text, InStr(Label16.Text, StringDecoder.GetText(-671546041)) - 1), TabGeneral.Text, 0).SubItems.Add(Strings.Left(Label16.Text, InStr(Label16.Text, StringDecoder.GetText(-671546041)) - 1))
                ListView63.Items(ListView63.Items.Count - 1).SubItems.Add(Trim(Mid(Label16.Text, InStrRev(Label16.Text, StringDecoder.GetText(-671546041)) + 1)))

                ListView63.Items.Add(Strings.Left(Label14.Text, InStr(Label14.Text, StringDecoder.GetText(-671546041)) - 1), TabGeneral.Text, 0).SubItems.Add(Strings.Left(Label14.Text, InStr(Label14.Text, StringDecoder.GetText(-671546041)) - 1))
                ListView63.Items(ListView63.Items.Count - 1).SubItems.Add(Trim(Mid(Label14.Text, InStrRev(Label14.Text, StringDecoder.GetText(-671546041)) + 1)))

                ListView63.Items.Add(Strings.Left(Label10.Text, InStr(Label10.Text, StringDecoder.GetText(-671546041)) - 1), TabGeneral.Text, 0).SubItems.Add(Strings.Left(Label10.Text, InStr(Label10.Text, StringDecoder.GetText(-671546041)) - 1))
                ListView63.Items(ListView63.Items.Count - 1).SubItems.Add(Trim(Mid(Label10.Text, InStrRev(Label10.Text, StringDecoder.GetText(-671546041)) + 1)))

                ListView63.Items.Add(Strings.Left(Label54.Text, InStr(Label54.Text, StringDecoder.GetText(-671546041)) - 1), TabGeneral.Text, 0).SubItems.Add(Strings.Left(Label54.Text, InStr(Label54.Text, StringDecoder.GetText(-671546041)) - 1))
                ListView63.Items(ListView63.Items.Count - 1).SubItems.Add(Trim(Mid(Label54.Text, InStrRev(Label54.Text, StringDecoder.GetText(-671546041)) + 1)))

                ListView63.Items.Add(Strings.Left(Label74.Text, InStr(Label74.Text, StringDecoder.GetText(-671546041)) - 1), TabGeneral.Text, 0).SubItems.Add(Strings.Left(Label74.Text, InStr(Label74.Text, StringDecoder.GetText(-671546041)) - 1))
                ListView63.Items(ListView63.Items.Count - 1).SubItems.Add(Trim(Mid(Label74.Text, InStrRev(Label74.Text, StringDecoder.GetText(-671546041)) + 1)))

            End If

            ' The initial row merges two labels into a single row. Their names are joined by one
            ' decoded string and their values by another, and the key and caption are both
            ' TabInitial's text.
            If Not FlagsHelper.IsRootFinding(kind) And Not FlagsHelper.IsBifurcation(kind) And Not FlagsHelper.IsBuddhabrot(kind) And Not FlagsHelper.IgnoresInitial(kind) Then

                _checkedStates(1) = True
                ListView63.Items.Add(TabInitial.Text, TabInitial.Text, 0).SubItems.Add(Strings.Left(Label21.Text, InStr(Label21.Text, StringDecoder.GetText(-671546041)) - 1) & _
                                                                                  StringDecoder.GetText(-671536583) & _
                                                                                  Strings.Left(Label19.Text, InStr(Label19.Text, StringDecoder.GetText(-671546041)) - 1))
                ' Trim is applied to the joined value as a whole. Spacing at the start of the
                ' first part and at the end of the second is removed, but spacing around the
                ' joiner is kept.
                ListView63.Items(ListView63.Items.Count - 1).SubItems.Add(Trim(Mid(Label21.Text, InStrRev(Label21.Text, StringDecoder.GetText(-671546041)) + 1) & _
                                                                           StringDecoder.GetText(-671536415) & _
                                                                           Mid(Label19.Text, InStrRev(Label19.Text, StringDecoder.GetText(-671546041)) + 1)))

            End If

            ' The center row is built the same way from the X and Y increment labels and shows for
            ' every kind that is neither bifurcation nor Buddhabrot.
            If Not FlagsHelper.IsBifurcation(kind) And Not FlagsHelper.IsBuddhabrot(kind) Then

                _checkedStates(2) = True
                ListView63.Items.Add(CentroTab.Text, CentroTab.Text, 0).SubItems.Add(Strings.Left(IncrementXLabel.Text, InStr(IncrementXLabel.Text, StringDecoder.GetText(-671546041)) - 1) & _
                                                                                StringDecoder.GetText(-671536583) & _
                                                                                Strings.Left(IncrementYLabel.Text, InStr(IncrementYLabel.Text, StringDecoder.GetText(-671546041)) - 1))
                ListView63.Items(ListView63.Items.Count - 1).SubItems.Add(Trim(Mid(IncrementXLabel.Text, InStrRev(IncrementXLabel.Text, StringDecoder.GetText(-671546041)) + 1) & _
                                                                           StringDecoder.GetText(-671536415) & _
                                                                           Mid(IncrementYLabel.Text, InStrRev(IncrementYLabel.Text, StringDecoder.GetText(-671546041)) + 1)))

            End If

            ' The constant C row is left out for root-finding kinds as well as for bifurcation and
            ' Buddhabrot.
            If Not FlagsHelper.IsRootFinding(kind) And Not FlagsHelper.IsBifurcation(kind) And Not FlagsHelper.IsBuddhabrot(kind) Then

                _checkedStates(3) = True
                ListView63.Items.Add(TabConstantC.Text, TabConstantC.Text, 0).SubItems.Add(Strings.Left(Label27.Text, InStr(Label27.Text, StringDecoder.GetText(-671546041)) - 1) & _
                                                                                      StringDecoder.GetText(-671536583) & _
                                                                                      Strings.Left(Label25.Text, InStr(Label25.Text, StringDecoder.GetText(-671546041)) - 1))
                ListView63.Items(ListView63.Items.Count - 1).SubItems.Add(Trim(Mid(Label27.Text, InStrRev(Label27.Text, StringDecoder.GetText(-671546041)) + 1) & _
                                                                           StringDecoder.GetText(-671536415) & _
                                                                           Mid(Label25.Text, InStrRev(Label25.Text, StringDecoder.GetText(-671546041)) + 1)))

            End If

            ' The D constant row exists only for Phoenix kinds.
            If FlagsHelper.IsPhoenix(kind) Then

                _checkedStates(4) = True
                ListView63.Items.Add(TabConstantD.Text, TabConstantD.Text, 0).SubItems.Add(Strings.Left(Label33.Text, InStr(Label33.Text, StringDecoder.GetText(-671546041)) - 1) & _
                                                                                      StringDecoder.GetText(-671536583) & _
                                                                                      Strings.Left(Label31.Text, InStr(Label31.Text, StringDecoder.GetText(-671546041)) - 1))
                ListView63.Items(ListView63.Items.Count - 1).SubItems.Add(Trim(Mid(Label33.Text, InStrRev(Label33.Text, StringDecoder.GetText(-671546041)) + 1) & _
                                                                           StringDecoder.GetText(-671536415) & _
                                                                           Mid(Label31.Text, InStrRev(Label31.Text, StringDecoder.GetText(-671546041)) + 1)))

            End If

            ' The R constant row appears for root-finding or Nova kinds.
            If FlagsHelper.IsRootFinding(kind) Or FlagsHelper.IsNova(kind) Then

                _checkedStates(5) = True
                ListView63.Items.Add(TabConstantR.Text, TabConstantR.Text, 0).SubItems.Add(Strings.Left(Label39.Text, InStr(Label39.Text, StringDecoder.GetText(-671546041)) - 1) & _
                                                                                      StringDecoder.GetText(-671536583) & _
                                                                                      Strings.Left(Label37.Text, InStr(Label37.Text, StringDecoder.GetText(-671546041)) - 1))
                ListView63.Items(ListView63.Items.Count - 1).SubItems.Add(Trim(Mid(Label39.Text, InStrRev(Label39.Text, StringDecoder.GetText(-671546041)) + 1) & _
                                                                           StringDecoder.GetText(-671536415) & _
                                                                           Mid(Label37.Text, InStrRev(Label37.Text, StringDecoder.GetText(-671546041)) + 1)))

            End If

            ' Two rows are added under TabPage56's caption: a single-label row from Label59 and a
            ' paired row from Label70 and Label68. They appear only when the active child's item
            ' kind is not None.
            If AppHost.Forms.MainForm.ActiveChild.ItemKind <> KindTextConverter.ItemKind.None AndAlso (Not FlagsHelper.IsBifurcation(kind) And Not FlagsHelper.IsBuddhabrot(kind)) Then

                _checkedStates(6) = True
                ListView63.Items.Add(TabPage56.Text, TabPage56.Text, 0).SubItems.Add(Strings.Left(Label59.Text, InStr(Label59.Text, StringDecoder.GetText(-671546041)) - 1))
                ListView63.Items(ListView63.Items.Count - 1).SubItems.Add(Trim(Mid(Label59.Text, InStrRev(Label59.Text, StringDecoder.GetText(-671546041)) + 1)))

                ListView63.Items.Add(TabPage56.Text, TabPage56.Text, 0).SubItems.Add(Strings.Left(Label70.Text, InStr(Label70.Text, StringDecoder.GetText(-671546041)) - 1) & _
                                                                                StringDecoder.GetText(-671536583) & _
                                                                                Strings.Left(Label68.Text, InStr(Label68.Text, StringDecoder.GetText(-671546041)) - 1))
                ListView63.Items(ListView63.Items.Count - 1).SubItems.Add(Trim(Mid(Label70.Text, InStrRev(Label70.Text, StringDecoder.GetText(-671546041)) + 1) & _
                                                                           StringDecoder.GetText(-671536415) & _
                                                                           Mid(Label68.Text, InStrRev(Label68.Text, StringDecoder.GetText(-671546041)) + 1)))

            End If

            'Limpiamos los ítems del listView que no tienen valor.
            Dim hasValues As Boolean = False
            ' A value column that equals any of these decoded placeholder texts is treated as
            ' having no value.
            Dim emptyValues() As String = New String() {StringDecoder.GetText(-671536415),
                                                        StringDecoder.GetText(-671514952),
                                                        StringDecoder.GetText(-671515005),
                                                        StringDecoder.GetText(-671514996),
                                                        StringDecoder.GetText(-671514983)}
            For Each item As ListViewItem In ListView63.Items
                For Each emptyValue As String In emptyValues

                    ' VB string comparison treats Nothing and an empty string as equal, so a
                    ' blanked value counts as empty in the check that follows.
                    If item.SubItems.Item(2).Text = emptyValue Then item.SubItems.Item(2).Text = Nothing

                Next
                ' hasValues becomes True as soon as one row keeps a real value, and it decides
                ' below whether the list can be used at all.
                If Not hasValues And item.SubItems.Item(2).Text <> String.Empty Then hasValues = True
            Next

            ' When the layout changed no checks are restored, so the select-all checkbox is
            ' cleared to match.
            If changed AndAlso CheckBox67.Checked Then
                CheckBox67.Checked = False
            End If

            ' Indices exist only when the layout matched, so each one refers to the same row as
            ' before the rebuild.
            For Each checkedIndex As Integer In checkedIndices
                ListView63.Items.Item(checkedIndex).Checked = True
            Next

            'Deshabilitamos el listView y el botón si los datos originales han sido cambiados.
            If Not AppHost.Forms.MainForm.ActiveChild.HasChanges Then
                ' When the active child has changes, these enabled states are skipped entirely and
                ' keep their earlier values.
                ListView63.Enabled = hasValues And IsNothing(AppHost.Forms.MainForm.PreviousDocument)
                CheckBox67.Enabled = hasValues And IsNothing(AppHost.Forms.MainForm.PreviousDocument)
                ' Button62 is offered only when the list is usable and at least one row is
                ' checked.
                Button62.Enabled = IIf(ListView63.Enabled AndAlso ListView63.CheckedIndices.Count > 0, True, False)
            End If

            ' Lowered again once the rebuild is complete.
            LocalizationSettings._showTerms = False

        End If

    End Sub

    ''' <summary>
    ''' Opens the save dialog for the bitmap held in _image, which ClearPreview disposes and sets to
    ''' Nothing. Saving therefore needs a bitmap to have been assigned first.
    ''' </summary>
    Private Sub SaveImage(ByVal sender As Object, ByVal e As EventArgs)

        'Preparamos los parámetros del SaveFileDialog.
        SaveFileDialog7.CheckPathExists = True
        ' AddExtension appends the extension of the chosen filter when the typed name has none, so
        ' the extension test below sees it.
        SaveFileDialog7.AddExtension = True
        SaveFileDialog7.FilterIndex = 1
        ' The filter string comes from resources and must follow the description|pattern form that
        ' SaveFileDialog requires.
        SaveFileDialog7.Filter = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671533417), LocalizationSettings._primaryCulture)
        ' The suggested name is the current tick count, turned into a string of digits.
        SaveFileDialog7.FileName = DateTime.Now.Ticks

        ' The extension is upper-cased before it is compared with the decoded JPEG extension. Any
        ' other extension, including none, is written as PNG.
        If SaveFileDialog7.ShowDialog() = DialogResult.OK Then

            'Salvamos en formato PNG o JPG dependiendo de la extensión.
            If UCase(Path.GetExtension(SaveFileDialog7.FileName)) = StringDecoder.GetText(-671533514) Then

                'Guardamos el bitmap en el archivo como JPEG.
                'Definimos la calidad de la imagen (100).
                Dim codecInfo As ImageCodecInfo = AppHost.Forms.ImageTools.GetEncoderInfo(ImageFormat.Jpeg)
                ' Encoder.Quality takes a Long, so the literal is 100L. The single parameter slot
                ' is filled before the save.
                Dim qualityParameter As New EncoderParameter(Encoder.Quality, 100L)
                Dim parameters As New EncoderParameters(1)
                parameters.Param(0) = qualityParameter
                ' The path written is exactly the one the dialog returned, including the extension
                ' AddExtension added.
                _image.Save(SaveFileDialog7.FileName, codecInfo, parameters)

            Else

                'Guardamos el bitmap en el archivo como PNG.
                _image.Save(SaveFileDialog7.FileName, ImageFormat.Png)

            End If

            'Definimos el último directorio usado como el guardado por defecto.
            SaveFileDialog7.InitialDirectory = Path.GetDirectoryName(SaveFileDialog7.FileName)

        End If

    End Sub

    ''' <summary>
    ''' Clears the preview. When sender's late-bound property, read through CallByName with a
    ''' decoded name, equals Button50's name, the user is asked to confirm with a framed copy of the
    ''' image. A Nothing sender or any other sender clears straight away.
    ''' </summary>
    Private Sub ClearPreview(ByVal sender As Object, ByVal e As EventArgs)

        If Not IsNothing(sender) AndAlso CallByName(sender, StringDecoder.GetText(-671514908), CallType.Get) = Button50.Name Then

            'Mandamos dibujar un rectángulo alrededor del bitmap.
            Dim previewWidth As Integer = PictureBox46.ClientSize.Width + 1
            ' The preview bitmap is one pixel wider and taller than the PictureBox client area, so
            ' that a one-pixel frame fits around the image.
            Dim canvas As Graphics
            Dim preview As Bitmap
            Dim outerRectangle As Rectangle
            Dim innerRectangle As Rectangle

            'Calculamos el ancho y el alto del rectángulo interior y exterior.
            preview = New Bitmap(previewWidth, PictureBox46.ClientSize.Height + 1)
            ' The Graphics object is disposed right after drawing, before the dialog opens.
            canvas = Graphics.FromImage(preview)
            ' For a 200x100 client area the bitmap is 201x101. The outer rectangle 0,0,200,100
            ' puts the frame on the last column and row, and the inner rectangle 1,1,199,99 puts
            ' the image inside it.
            outerRectangle = New Rectangle(New Point(0, 0), New Size(preview.Width - 1, preview.Height - 1))
            innerRectangle = New Rectangle(New Point(1, 1), New Size(preview.Width - 2, preview.Height - 2))

            'Dibujamos el rectángulo con la imagen en el interior.
            canvas.DrawRectangle(Pens.Black, outerRectangle)
            ' PictureBox46 must hold an image here, because DrawImage does not accept Nothing.
            canvas.DrawImage(PictureBox46.Image, innerRectangle)
            canvas.Dispose()
            ' The answer is read from DialogResult after the dialog is built, and both the dialog
            ' and the preview bitmap are disposed before the answer is acted on.
            Dim dialog As New MessageDialog2(MessageDialog2.MessageKind.SI_NO, LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671514895), LocalizationSettings._primaryCulture), preview, String.Empty, 0)
            Dim result As DialogResult = dialog.DialogResult
            dialog.Dispose()
            preview.Dispose()

            ' Only Yes falls through to the clearing code. Every other result, whether listed or
            ' not, returns early, so the explicit list and Case Else behave the same.
            Select Case result
                Case DialogResult.Yes
                Case DialogResult.Cancel, _
                     DialogResult.Abort, _
                     DialogResult.Retry, _
                     DialogResult.Ignore, _
                     DialogResult.No
                    Exit Sub
                Case Else
                    Exit Sub
            End Select

        End If

        'Limpiamos el bitmap y el picture, ya que no hay imagen.
        If Not IsNothing(_image) Then _image.Dispose() 'Dispose the bitmap you won't use anymore to avoid memory leak.
        ' _image is set to Nothing so that later code sees that no bitmap is held.
        _image = Nothing
        ' The caption ends with the same separator that RefreshTabState uses to split label texts
        ' into name and value.
        Label48.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515529), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671546041)
        PictureBox46.Image = Nothing
        ' Both buttons are disabled because there is no image left for them to act on.
        Button47.Enabled = False
        Button50.Enabled = False

    End Sub

    ''' <summary>
    ''' Checks or unchecks every row to match CheckBox67. _isInitialized is True only while the rows
    ''' are being changed in bulk here, and an indeterminate checkbox leaves the rows as they are.
    ''' </summary>
    Private Sub SelectAllItems(ByVal sender As Object, ByVal e As EventArgs)

        'Activamos el indicador del click.
        _isInitialized = True

        'Marcamos o desmarcamos todas las filas.
        If CheckBox67.CheckState <> CheckState.Indeterminate Then
            For index As Integer = 0 To ListView63.Items.Count - 1
                ListView63.Items.Item(index).Checked = CheckBox67.Checked
            Next
        End If

        'Desactivamos el indicador del click.
        _isInitialized = False

    End Sub

    ''' <summary>
    ''' Returns a bitmap that the caller must dispose. It is the named example picture when the
    ''' previous document names one that exists, and otherwise the bitmap built into the resources.
    ''' </summary>
    Private Function LoadSourceImage() As Bitmap

        ' The name is compared with a resource name. When they are equal, no file is looked up.
        If AppHost.Forms.MainForm.PreviousDocument.ImageName <> LocalizedResources.GetString06() Then

            'Recogemos el nombre del archivo y siempre y cuando exista lo retornamos.
            Dim fileName As String = AppHost.Forms.MainForm.PreviousDocument.ImageName

            'Miramos antes si la imagen solicitada existe.
            If New FileInfo(AppPaths.ExampleDirectory & StringDecoder.GetText(-671537927) & fileName).Exists Then Return New Bitmap(AppPaths.ExampleDirectory & StringDecoder.GetText(-671537927) & fileName)

            'Avisamos de que el archivo solicitado no existe y continuamos con la neutra.
            MsgBox(Replace(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671533139), LocalizationSettings._primaryCulture), StringDecoder.GetText(-671536593), fileName), MsgBoxStyle.Exclamation, LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671537113), LocalizationSettings._primaryCulture))
            ' A missing file is reported with its name put in place of a placeholder in the
            ' message, and the built-in bitmap is then used.
            Return LocalizedResources.GetBitmap30()

        End If

        'Si la imagen facilitada es la neutra entonces retornamos la neutra.
        Return LocalizedResources.GetBitmap30()

    End Function

    ''' <summary>
    ''' Button72's caption works as a toggle. With the idle caption, this starts a panning loop;
    ''' otherwise it asks the running loop to stop. Because the loop calls DoEvents, a second click
    ''' runs this same handler nested inside the loop and takes the Else branch. The caption it
    ''' restores is what the loop then sees and exits on.
    ''' </summary>
    Private Sub RunAnimation(ByVal sender As Object, ByVal e As EventArgs)

        'Salimos si el tamaño del objeto es nulo.
        If AppHost.Forms.MainForm.ActiveChild.ImageSize.Width = 0 Or _
           AppHost.Forms.MainForm.ActiveChild.ImageSize.Height = 0 Then Exit Sub

        ' Uses the same idle resource caption that RefreshTabState compares on Button62.
        If UCase(Button72.Text) = UCase(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)) Then
            'Cambiamos la interfaz.
            Button72.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515358), LocalizationSettings._primaryCulture)

            ' Cleared so that a stop request from an earlier run does not carry over into this
            ' one.
            CancelRequested = False
            'Habilitamos los controles.
            SwitchEditing(True)
            ResetOtherTabImages(TabPage56)
            'Reestablecemos el combo a neutro.
            ApplyTabState(DisplayMode.Neutral)

            ' reachedX and reachedY record whether an axis is pinned at its limit. redraw starts
            ' True so the first movement is drawn.
            Dim reachedX, reachedY, redraw As Boolean
            Dim stepX As Double = 0
            Dim stepY As Double = 0

            ' The center is kept within plus or minus the limit on each axis. With _defaultSize 2
            ' and BorderSize 0.5, the center stays within -1.5 to 1.5.
            Dim limitX As Double = _defaultSize - AppHost.Forms.MainForm.PreviousDocument.BorderSize
            Dim limitY As Double = _defaultSize - AppHost.Forms.MainForm.PreviousDocument.BorderSize

            ' For picture items the Y limit takes the source's aspect ratio into account.
            If AppHost.Forms.MainForm.PreviousDocument.ItemKind = KindTextConverter.ItemKind.Picture Then

                Dim source As Bitmap = LoadSourceImage()
                Dim ratio As Double
                ' Width over height as a Double. A 400x200 picture gives 2.
                ratio = source.Size.Width / source.Size.Height

                'Redefinimos el tope del eje Y de la animación.
                limitY = _defaultSize - AppHost.Forms.MainForm.PreviousDocument.BorderSize / ratio

                ' Only the size was needed, so the bitmap is released at once.
                If Not IsNothing(source) Then source.Dispose()

            End If

            ' Both axes start unpinned, so the first step on either axis is applied.
            reachedX = False
            reachedY = False
            redraw = True

            ' Repeats until the caption check below finds the idle caption. While both scrollbars
            ' are at zero it keeps polling without moving.
            Do

                'Pasamos el control de la aplicación.
                Application.DoEvents()

                'Si se ha cancelado la animación salimos del proceso.
                If UCase(Button72.Text) = UCase(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)) Then

                    ' Puts the neutral display back and turns editing off before leaving the loop.
                    ApplyTabState(DisplayMode.Neutral)
                    SwitchEditing(False)
                    Exit Do

                End If

                'Si ninguna de las dos barras tiene valor no hay desplazamiento.
                If HScrollBar69.Value = 0 And HScrollBar71.Value = 0 Then Continue Do

                'Guardo el valor del desplazamiento requerido en cada eje.
                stepX = HScrollBar69.Value / _increment
                ' Each scrollbar value is divided by the tab's divisor. A value of 250 gives 2.5
                ' with a divisor of 100, and 0.00025 with 1,000,000.
                stepY = HScrollBar71.Value / _increment

                ' A step that would reach or pass a limit pins the center exactly at that limit.
                ' With a limit of 1.5, a real part of 1.4 and a step of 0.2, the sum 1.6 is
                ' clamped to 1.5. Pinning does not itself set redraw.
                If AppHost.Forms.MainForm.PreviousDocument.Center.Real + stepX >= limitX Then
                    AppHost.Forms.MainForm.PreviousDocument.Center = New Complex(limitX, AppHost.Forms.MainForm.PreviousDocument.Center.Imaginary)
                    reachedX = True
                ElseIf AppHost.Forms.MainForm.PreviousDocument.Center.Real + stepX <= -limitX Then
                    AppHost.Forms.MainForm.PreviousDocument.Center = New Complex(-limitX, AppHost.Forms.MainForm.PreviousDocument.Center.Imaginary)
                    reachedX = True
                ElseIf stepX <> 0 Then
                    AppHost.Forms.MainForm.PreviousDocument.Center = New Complex(AppHost.Forms.MainForm.PreviousDocument.Center.Real + stepX, AppHost.Forms.MainForm.PreviousDocument.Center.Imaginary)
                    reachedX = False
                    ' Moving away from a limit clears the reached flag and turns drawing back on.
                    redraw = True
                End If

                If AppHost.Forms.MainForm.PreviousDocument.Center.Imaginary + stepY >= limitY Then
                    ' The imaginary axis follows the same clamping against limitY.
                    AppHost.Forms.MainForm.PreviousDocument.Center = New Complex(AppHost.Forms.MainForm.PreviousDocument.Center.Real, limitY)
                    reachedY = True
                ElseIf AppHost.Forms.MainForm.PreviousDocument.Center.Imaginary + stepY <= -limitY Then
                    AppHost.Forms.MainForm.PreviousDocument.Center = New Complex(AppHost.Forms.MainForm.PreviousDocument.Center.Real, -limitY)
                    reachedY = True
                ElseIf stepY <> 0 Then
                    AppHost.Forms.MainForm.PreviousDocument.Center = New Complex(AppHost.Forms.MainForm.PreviousDocument.Center.Real, AppHost.Forms.MainForm.PreviousDocument.Center.Imaginary + stepY)
                    reachedY = False
                    redraw = True
                End If

                'Redibujamos si se han efectuado cambios.
                If redraw Then

                    ' The previous document is redrawn at its new center on every pass while
                    ' redraw stays True.
                    AppHost.Forms.MainForm.PreviousDocument.Redraw(False, True, AppHost.Forms.MainForm.IsActiveDocumentUnchanged(), False)

                    'Verificamos si ha llegado al final alguno de los ejes para no continuar redibujando.
                    If (reachedX And reachedY) Or (reachedX And stepY = 0) Or (reachedY And stepX = 0) Then redraw = False

                End If

            Loop

        Else
            'Pedimos cancelar la animación.
            CancelRequested = True

            'Deshabilitamos los controles.
            HScrollBar69.Enabled = False
            ' Both scrollbars are disabled so that the values cannot change while the loop winds
            ' down.
            HScrollBar71.Enabled = False
            ' Button72 is disabled, and the idle caption is set on the next line. That caption is
            ' what the outer loop looks for before it exits.
            Button72.Enabled = False

            'Reestablecemos el texto del botón.
            Button72.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)

        End If

    End Sub

    ''' <summary>
    ''' Each time a resize ends, passes this form to the main form's ArrangeMdiChildren together
    ''' with the values 35 and 35.
    ''' </summary>
    Private Sub ShowOwnedForm(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ResizeEnd

        Dim owner As MainForm = AppHost.Forms.MainForm
        owner.ArrangeMdiChildren(New Form() {Me}, 35, 35)

    End Sub

#End Region

End Class
