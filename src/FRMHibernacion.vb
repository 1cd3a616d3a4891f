' Saves the progress of unfinished fractal renders to disk and lists the saved ones so they can be
' resumed or discarded. SubRecuperarHibernaciones walks the main window's fractal child windows.
' For each one partway through a render, it packs the canvas PNG, an encoded descriptor line and
' optional hit-count and palette bundles into one file under AppPaths.ReportDirectory.
' SubdescongelarCalculosExploradorFF reverses this when the form loads: it unpacks each file into
' a scratch folder, checks and decodes the descriptor, adds a thumbnail row to the list and
' appends a matching entry to MainForm._filters. Rows and _filters entries are appended together,
' so the code treats a row's list index as the index of its _filters entry.
Imports System.IO

Public Class FRMHibernacion
    ''' <summary>
    ''' True only while the select-all checkbox is changing the list selection itself, so
    ''' LVCalculosHibernados_SelectedIndexChanged does not turn the checkbox Indeterminate in
    ''' response to those programmatic changes.
    ''' </summary>
    Dim shpSender As Boolean

    ''' <summary>
    ''' Checked selects every row and Unchecked clears the selection. Indeterminate, which the list
    ''' handler sets when the user deselects some rows, leaves the selection alone. Setting
    ''' Indeterminate from the list handler re-enters here, and only the flag is toggled.
    ''' </summary>
    Private Sub CHKSeleccionarTodosLosCalculos_CheckStateChanged(sender As Object, e As EventArgs) Handles CHKSeleccionarTodosLosCalculos.CheckStateChanged
        shpSender = True
        If CHKSeleccionarTodosLosCalculos.CheckState <> CheckState.Indeterminate Then
            For intIndexSeleccion = 0 To LVCalculosHibernados.Items.Count - 1
                LVCalculosHibernados.Items(intIndexSeleccion).Selected = CHKSeleccionarTodosLosCalculos.Checked
            Next
        End If
        shpSender = False
    End Sub

    Private Sub LVCalculosHibernados_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LVCalculosHibernados.SelectedIndexChanged
        ' The Enabled test ignores selection changes made while the continue or discard actions
        ' have the list disabled, so their bulk deselection leaves the buttons and checkbox as
        ' those actions set them.
        If LVCalculosHibernados.Enabled Then
            If LVCalculosHibernados.SelectedIndices.Count > 0 Then
                BTNContinuarCalculos.Enabled = True
                BTNDescartarCalculos.Enabled = True
            Else
                BTNContinuarCalculos.Enabled = False
                BTNDescartarCalculos.Enabled = False
            End If
            ' Example: with 5 rows all selected through the checkbox, a user click that leaves 4
            ' selected gives 4 < 5 and marks the checkbox Indeterminate. The same drop while
            ' shpSender is True is ignored.
            If Not shpSender And CHKSeleccionarTodosLosCalculos.Checked AndAlso LVCalculosHibernados.SelectedIndices.Count < LVCalculosHibernados.Items.Count Then
                CHKSeleccionarTodosLosCalculos.CheckState = CheckState.Indeterminate
            End If
        End If
    End Sub

    Private Sub FRMHibernacion_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' A user close only hides the window and unchecks the main menu item tied to it, so the
        ' form and its list survive for reuse. Any other close reason, such as application
        ' shutdown, is allowed to proceed.
        If e.CloseReason = CloseReason.UserClosing Then
            AppHost.Forms.MainForm.GetMenuItem69().Checked = False
            Me.Visible = False
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Saves every fractal child window that is in batch mode or close-locked and has passed its
    ''' first column. Per window, strVolcadoImagen collects in order the canvas PNG, the hit-count
    ''' bundle (Buddhabrot tools only), the palette bundle (when a palette name matches) and the
    ''' encoded descriptor, and the whole list is then packed into one file in
    ''' AppPaths.ReportDirectory. An exception for one window shows a message box and the loop moves
    ''' on.
    ''' </summary>
    Friend Sub SubRecuperarHibernaciones()
        ' The activity dialog stays up for the whole save and is closed only after the loop; the
        ' DoEvents calls keep it and the main window repainting meanwhile.
        Dim dialogoActividad As New MessageDialog2(MessageDialog2.MessageKind.ACTIVIDAD, LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671545933), LocalizationSettings._primaryCulture), LocalizedResources.GetIcon01().ToBitmap(), String.Empty, 0)
        Dim frm As Form
        For Each frm In AppHost.Forms.MainForm.MdiChildren
            AppHost.Application.DoEvents()
            ' Comparing type names picks the fractal windows out of all MDI children.
            If frm.GetType.Name = AppHost.Forms.FractalForm.GetType.Name Then
                With CType(frm, FractalForm)
                    ' CurrentColumn > 0 skips windows that have not completed any work yet.
                    If (.BatchMode Or .CloseLocked) And .CurrentColumn > 0 Then
                        Try
                            Dim strVolcadoImagen(-1) As String
                            ' Each window gets its own working folder under
                            ' AppPaths.ResourceReportDirectory named by its Author value, which
                            ' also prefixes every file written for it.
                            Dim dirHibernacion As New DirectoryInfo(AppPaths.ResourceReportDirectory & StringDecoder.GetText(-671537927) & .Author)
                            If Not dirHibernacion.Exists Then
                                dirHibernacion.Create()
                            End If
                            Dim obj As FractalKind = .ActiveTool
                            If FlagsHelper.IsBuddhabrot(obj) Then
                                ' Buddhabrot renders draw their hit counts onto the canvas first
                                ' so the saved PNG matches the counts accumulated so far.
                                .RenderHitCounts()
                            End If
                            ' strVolcadoImagen starts empty and grows by one slot per ReDim
                            ' Preserve; each slot holds a path that will be packed into the final
                            ' file.
                            ReDim Preserve strVolcadoImagen(strVolcadoImagen.Length)
                            strVolcadoImagen(strVolcadoImagen.Length - 1) = dirHibernacion.FullName & StringDecoder.GetText(-671537927) & .Author & StringDecoder.GetText(-671537379)
                            .Canvas.Save(strVolcadoImagen(strVolcadoImagen.Length - 1), System.Drawing.Imaging.ImageFormat.Png)
                            Dim strtextoarchivo As String = .Author
                            ' The descriptor starts with Author, then the PNG path passed through
                            ' StaticDefaults.ObtenerCadenaSeguraArchivo and the canvas size.
                            ' SubdescongelarCalculosExploradorFF rebuilds the expected path with
                            ' the same function and rejects the entry if they differ, so both
                            ' sides must keep transforming it the same way.
                            strtextoarchivo = strtextoarchivo & StringDecoder.GetText(-671537336) & StaticDefaults.ObtenerCadenaSeguraArchivo(dirHibernacion.FullName & StringDecoder.GetText(-671537927) & .Author & StringDecoder.GetText(-671537379)) & StringDecoder.GetText(-671545967) & .Canvas.Width & StringDecoder.GetText(-671533245) & .Canvas.Height
                            Dim strNombreTipoVolumen As String = .ActiveTool.ToString
                            ' Tools that use a mask carry the mask text after the tool name; the
                            ' reader cuts it off again to recover the plain tool name.
                            If FlagsHelper.UsesMask(.ActiveTool) Then
                                strNombreTipoVolumen = strNombreTipoVolumen & StringDecoder.GetText(-671535737) & .MaskToString(Nothing)
                            End If
                            ' This block builds the parameter field. Numbers are formatted with
                            ' LocalizationSettings._secondaryCulture and a fixed format, so the
                            ' text does not depend on the primary UI culture. Split on its inner
                            ' separator, piece 5 is MaxIterations and piece 7 the tool name with
                            ' any mask; the reader indexes those positions directly, so adding or
                            ' reordering pieces before them breaks restoring. The field ends with
                            ' a marker and CurrentColumn - 1, which the reader uses as the
                            ' completed count.
                            strtextoarchivo = strtextoarchivo & StringDecoder.GetText(-671537336) & String.Empty &
                                StringDecoder.GetText(-671535671) & .MinReal.ToString(StringDecoder.GetText(-671535699), LocalizationSettings._secondaryCulture) &
                                StringDecoder.GetText(-671535671) & .MaxReal.ToString(StringDecoder.GetText(-671535699), LocalizationSettings._secondaryCulture) &
                                StringDecoder.GetText(-671535671) & .MinImaginary.ToString(StringDecoder.GetText(-671535699), LocalizationSettings._secondaryCulture) &
                                StringDecoder.GetText(-671535671) & .MaxImaginary.ToString(StringDecoder.GetText(-671535699), LocalizationSettings._secondaryCulture) &
                                StringDecoder.GetText(-671535671) & .MaxIterations &
                                StringDecoder.GetText(-671535671) & UCase(.Palette.GetName()) &
                                StringDecoder.GetText(-671535737) & .PaletteOffset &
                                IIf(.UseInteriorColor, StringDecoder.GetText(-671533931) & ColorPalettes.FormatColor(.InteriorColor, False, True), String.Empty) &
                                IIf(Not .Mode2 = KindTextConverter.ItemKind.None,
                                    StringDecoder.GetText(-671533921) & CByte(.Mode2) &
                                    StringDecoder.GetText(-671535737) & .SelectionRadius.ToString(NumeroEntero, LocalizationSettings._secondaryCulture) &
                                    StringDecoder.GetText(-671535737) & ColorPalettes.FormatColor(.FallbackColor, False, True) &
                                    StringDecoder.GetText(-671535737) & .BitmapFileName &
                                    StringDecoder.GetText(-671535737) & .ColorMap.GetName() &
                                    StringDecoder.GetText(-671535737) & RootLocator.ComplexToString(.Preview), String.Empty) &
                                StringDecoder.GetText(-671535671) & strNombreTipoVolumen &
                                StringDecoder.GetText(-671535671) & .Exponent.ToString(StringDecoder.GetText(-671535699), LocalizationSettings._secondaryCulture) &
                                StringDecoder.GetText(-671535671) & RootLocator.ComplexToString(.Offset) &
                                StringDecoder.GetText(-671535671) & RootLocator.ComplexToString(.InitialValue) &
                                StringDecoder.GetText(-671535671) & RootLocator.ComplexToString(.Relaxation) &
                                StringDecoder.GetText(-671535671) & RootLocator.ComplexToString(.Momentum) &
                                StringDecoder.GetText(-671535671) & RootLocator.RootsToString(.Roots) &
                                StringDecoder.GetText(-671535671) & String.Empty &
                                StringDecoder.GetText(-671535671) & String.Empty &
                                StringDecoder.GetText(-671535671) & StringDecoder.GetText(-671533886) & (.CurrentColumn - 1)
                            ' Render mode, sample count, SaveSnapshots and RefreshWhileRendering
                            ' follow, each after its own marker.
                            strtextoarchivo += StringDecoder.GetText(-671545883) & CByte(.Mode) & StringDecoder.GetText(-671545866) & .Samples & StringDecoder.GetText(-671545914) & .SaveSnapshots & StringDecoder.GetText(-671545898) & .RefreshWhileRendering
                            If FlagsHelper.IsBuddhabrot(obj) Then
                                ' Ticks give the temporary hit-count folder a name distinct from
                                ' earlier saves.
                                Dim dirImpactos As New DirectoryInfo(dirHibernacion.FullName & StringDecoder.GetText(-671537927) & Date.Now.Ticks)
                                If Not dirImpactos.Exists Then
                                    dirImpactos.Create()
                                End If
                                ' Each of the three hit arrays becomes a text grid covering the
                                ' full canvas. Width - 1 and Height - 1 are passed because
                                ' SubGuardarImagenHibernada treats its limits as inclusive.
                                SubGuardarImagenHibernada(.Cells, .Canvas.Width - 1, .Canvas.Height - 1, dirImpactos.FullName & StringDecoder.GetText(-671537927) & .Author & StringDecoder.GetText(-671534058))
                                SubGuardarImagenHibernada(.GreenHits, .Canvas.Width - 1, .Canvas.Height - 1, dirImpactos.FullName & StringDecoder.GetText(-671537927) & .Author & StringDecoder.GetText(-671533982))
                                SubGuardarImagenHibernada(.BlueHits, .Canvas.Width - 1, .Canvas.Height - 1, dirImpactos.FullName & StringDecoder.GetText(-671537927) & .Author & StringDecoder.GetText(-671533970))
                                ReDim Preserve strVolcadoImagen(strVolcadoImagen.Length)
                                strVolcadoImagen(strVolcadoImagen.Length - 1) = dirHibernacion.FullName & StringDecoder.GetText(-671537927) & .Author & StringDecoder.GetText(-671537496)
                                Dim archivoImpactos As New FileInfo(strVolcadoImagen(strVolcadoImagen.Length - 1))
                                ' Any bundle left at this path is deleted before a new
                                ' ImportSession writes the three grids into it.
                                If archivoImpactos.Exists Then
                                    archivoImpactos.Delete()
                                End If
                                Dim sesionImpactos As New ImportSession(archivoImpactos.FullName)
                                Dim archivosImpactos As String() = {dirImpactos.FullName & StringDecoder.GetText(-671537927) & .Author & StringDecoder.GetText(-671534058),
                                                                    dirImpactos.FullName & StringDecoder.GetText(-671537927) & .Author & StringDecoder.GetText(-671533982),
                                                                    dirImpactos.FullName & StringDecoder.GetText(-671537927) & .Author & StringDecoder.GetText(-671533970)}
                                sesionImpactos.VolcarInformacion(archivosImpactos)
                                ' The hit bundle path goes in the same ObtenerCadenaSeguraArchivo
                                ' form the reader compares against, followed by the three maximum
                                ' hit values.
                                strtextoarchivo += StringDecoder.GetText(-671537336) & StaticDefaults.ObtenerCadenaSeguraArchivo(dirHibernacion.FullName & StringDecoder.GetText(-671537927) & .Author & StringDecoder.GetText(-671537496)) & StringDecoder.GetText(-671535671) & .MaxRedHits & StringDecoder.GetText(-671535671) & .MaxGreenHits & StringDecoder.GetText(-671535671) & .MaxBlueHits
                            Else
                                ' Only the separator is written, so the reader finds an empty hit
                                ' field and the palette field keeps its position.
                                strtextoarchivo += StringDecoder.GetText(-671537336)
                            End If
                            ' Only a palette or colour map whose name equals one of these two
                            ' localized strings is written to disk; any other is identified by
                            ' name alone in the parameter field.
                            If .Palette.GetName() = LocalizedResources.GetString03() Or .ColorMap.GetName() = LocalizedResources.GetString03() Or .Palette.GetName() = LocalizedResources.GetString02() Or .ColorMap.GetName() = LocalizedResources.GetString02() Then
                                Dim dirPaletas As New DirectoryInfo(dirHibernacion.FullName & StringDecoder.GetText(-671537927) & Date.Now.Ticks)
                                If Not dirPaletas.Exists Then
                                    dirPaletas.Create()
                                End If
                                ' archivosPaletas ends up with one or two files, depending on
                                ' which of the palette and colour map matched.
                                Dim archivosPaletas(-1) As String
                                If .Palette.GetName() = LocalizedResources.GetString03() Or .Palette.GetName() = LocalizedResources.GetString02() Then
                                    ColorPalettes.SavePalette(.Palette, dirPaletas.FullName & StringDecoder.GetText(-671537927) & .Author & StringDecoder.GetText(-671533958))
                                    ReDim Preserve archivosPaletas(archivosPaletas.Length)
                                    archivosPaletas(archivosPaletas.Length - 1) = dirPaletas.FullName & StringDecoder.GetText(-671537927) & .Author & StringDecoder.GetText(-671533958)
                                End If
                                If .ColorMap.GetName() = LocalizedResources.GetString03() Or .ColorMap.GetName() = LocalizedResources.GetString02() Then
                                    ColorPalettes.SavePalette(.ColorMap, dirPaletas.FullName & StringDecoder.GetText(-671537927) & .Author & StringDecoder.GetText(-671534010))
                                    ReDim Preserve archivosPaletas(archivosPaletas.Length)
                                    archivosPaletas(archivosPaletas.Length - 1) = dirPaletas.FullName & StringDecoder.GetText(-671537927) & .Author & StringDecoder.GetText(-671534010)
                                End If
                                ReDim Preserve strVolcadoImagen(strVolcadoImagen.Length)
                                strVolcadoImagen(strVolcadoImagen.Length - 1) = dirHibernacion.FullName & StringDecoder.GetText(-671537927) & .Author & StringDecoder.GetText(-671537293)
                                Dim archivoPaletas As New FileInfo(strVolcadoImagen(strVolcadoImagen.Length - 1))
                                If archivoPaletas.Exists Then
                                    archivoPaletas.Delete()
                                End If
                                Dim sesionPaletas As New ImportSession(archivoPaletas.FullName)
                                sesionPaletas.VolcarInformacion(archivosPaletas)
                                strtextoarchivo = strtextoarchivo & StringDecoder.GetText(-671537336) & StaticDefaults.ObtenerCadenaSeguraArchivo(dirHibernacion.FullName & StringDecoder.GetText(-671537927) & .Author & StringDecoder.GetText(-671537293))
                            Else
                                ' An empty palette field still needs its separator so the field
                                ' count stays the same.
                                strtextoarchivo += StringDecoder.GetText(-671537336)
                            End If
                            ' The descriptor is compressed, then encoded, and a check code is
                            ' appended after it. The reader takes the last 28 characters as that
                            ' code and recomputes it over the rest, so CalcularCodigoControlTexto
                            ' has to produce exactly 28 characters.
                            strtextoarchivo = CStr(StaticDefaults.CodificarTexto(StaticDefaults.VolcarInformacionComprimido(strtextoarchivo, String.Empty, String.Empty), True))
                            ReDim Preserve strVolcadoImagen(strVolcadoImagen.Length)
                            strVolcadoImagen(strVolcadoImagen.Length - 1) = dirHibernacion.FullName & StringDecoder.GetText(-671537927) & .Author & StringDecoder.GetText(-671537325)
                            Using File As New StreamWriter(strVolcadoImagen(strVolcadoImagen.Length - 1))
                                File.WriteLine(strtextoarchivo & StaticDefaults.CalcularCodigoControlTexto(strtextoarchivo))
                                File.Flush()
                                File.Close()
                            End Using
                            ' The default bundle name is Author plus a fixed suffix. If this
                            ' render was restored earlier, _filters holds an entry made of the
                            ' bundle file name, a separator, then Author and the other fields. The
                            ' name before the first separator is reused, so the restored bundle is
                            ' replaced rather than duplicated.
                            Dim obj2calculadora As String = .Author & StringDecoder.GetText(-671537347)
                            For Each strIndexFichero As String In AppHost.Forms.MainForm._filters
                                If InStr(strIndexFichero, StringDecoder.GetText(-671537927) & .Author & StringDecoder.GetText(-671537336)) > 0 Then
                                    obj2calculadora = Strings.Left(strIndexFichero, InStr(strIndexFichero, StringDecoder.GetText(-671537927)) - 1)
                                    Exit For
                                End If
                            Next
                            ' Any existing bundle is deleted, then every path gathered in
                            ' strVolcadoImagen is packed into the new one.
                            With New FileInfo(AppPaths.ReportDirectory & StringDecoder.GetText(-671537927) & obj2calculadora)
                                If .Exists Then
                                    .Delete()
                                End If
                                With New ImportSession(.FullName)
                                    .VolcarInformacion(strVolcadoImagen)
                                End With
                            End With
                            AppHost.Application.DoEvents()
                        Catch ex As Exception When Err.Number <> 0
                            MsgBox(Err.Description, MsgBoxStyle.Exclamation, LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671537113), LocalizationSettings._primaryCulture))
                        End Try
                    End If
                End With
            End If
        Next
        AppHost.Application.DoEvents()
        dialogoActividad.Close()
    End Sub

    ''' <summary>
    ''' Writes a jagged array indexed as arr(column)(row) as text, one line per row, with a
    ''' separator after each value and the line trimmed. Both limits are inclusive: a 3 by 2 canvas
    ''' passed as 2 and 1 yields 2 lines of 3 values. DoEvents once per row keeps the UI responsive
    ''' on large canvases.
    ''' </summary>
    Private Sub SubGuardarImagenHibernada(ByVal arr()() As Integer, ByVal intUltimaColumna As Integer, ByVal intUltimaFila As Integer, ByVal strRutaNombreFicheroImagen As String)
        Dim strLinea As String = Nothing
        Using File As New StreamWriter(strRutaNombreFicheroImagen)
            For intFila = 0 To intUltimaFila
                AppHost.Application.DoEvents()
                strLinea = String.Empty
                For intColumna = 0 To intUltimaColumna
                    strLinea = strLinea & CStr(arr(intColumna)(intFila)) & StringDecoder.GetText(-671535689)
                Next
                File.WriteLine(Trim(strLinea))
            Next
            File.Flush()
            File.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Lists every saved render found in AppPaths.ReportDirectory. Each file is unpacked into a
    ''' folder under AppPaths.ResourceReportDirectory named after the file, and its descriptor is
    ''' checked and decoded. Only entries whose stored paths point into that folder are added to the
    ''' list and to MainForm._filters. Afterwards the whole ResourceReportDirectory is deleted,
    ''' including the working folders SubRecuperarHibernaciones left there.
    ''' </summary>
    Friend Sub SubdescongelarCalculosExploradorFF()
        Dim objInfoColumna As IO.DirectoryInfo = New IO.DirectoryInfo(AppPaths.ReportDirectory)
        Dim arrobjfiltroobjci() As FileInfo = objInfoColumna.GetFiles(StringDecoder.GetText(-671546072))
        LVCalculosHibernados.BeginUpdate()
        For Each objci As FileInfo In arrobjfiltroobjci
            AppHost.Application.DoEvents()
            ' The folder name is the bundle file name up to the last occurrence of the given
            ' marker.
            Dim infoSQLite As DirectoryInfo = New DirectoryInfo(AppPaths.ResourceReportDirectory & StringDecoder.GetText(-671537927) & Strings.Left(objci.Name, InStrRev(objci.Name, StringDecoder.GetText(-671538056)) - 1))
            Try
                Dim ArchivoSQLite As ImportSession = New ImportSession(objci.FullName)
                ArchivoSQLite.VolcarInformacion(infoSQLite.FullName)
                ' Only the first file matching the descriptor pattern is read, and only its first
                ' line.
                Dim objficherosimagenhibernada As FileInfo() = infoSQLite.GetFiles(StringDecoder.GetText(-671546057))
                If objficherosimagenhibernada.Length > 0 Then
                    Dim strrecuperarinformacion As String = Nothing
                    Using objstreamlector As StreamReader = objficherosimagenhibernada(0).OpenText
                        strrecuperarinformacion = objstreamlector.ReadLine
                        objstreamlector.Close()
                    End Using
                    If Not IsNothing(strrecuperarinformacion) Then
                        ' Lines shorter than 28 characters cannot hold the check code and are
                        ' skipped without a message, as are lines whose code does not match.
                        If strrecuperarinformacion.Length >= 28 Then
                            If StaticDefaults.CalcularCodigoControlTexto(Strings.Left(strrecuperarinformacion, strrecuperarinformacion.Length - 28)) = Strings.Right(strrecuperarinformacion, 28) Then
                                ' Decoding runs the writer's steps backwards: strip the code,
                                ' decode with CodificarTexto(..., False), decompress, then split
                                ' into fields. Field 0 is the Author value, field 1 starts with
                                ' the PNG path and field 2 holds the parameters.
                                Dim arrstrRecuperarinformacion() As String = Split(StaticDefaults.DescomprimirInformacion(CStr(StaticDefaults.CodificarTexto(Strings.Left(strrecuperarinformacion, strrecuperarinformacion.Length - 28), False)), String.Empty, String.Empty), StringDecoder.GetText(-671537336))

                                ' strporcentaje is the tail of field 2 starting one character
                                ' before the progress marker; the completed count for the
                                ' percentage below is read from it.
                                Dim strporcentaje As String = Mid(arrstrRecuperarinformacion(2), InStr(arrstrRecuperarinformacion(2), StringDecoder.GetText(-671533886)) - 1)
                                ' When field 2 begins with this marker (compared without case),
                                ' everything except the progress tail is passed through
                                ' LocalizationSettings.FormatoNumero, and the tail is put back
                                ' unchanged.
                                If InStr(arrstrRecuperarinformacion(2), StringDecoder.GetText(-671535619), CompareMethod.Text) = 1 Then
                                    arrstrRecuperarinformacion(2) = LocalizationSettings.FormatoNumero(Replace(arrstrRecuperarinformacion(2), strporcentaje, String.Empty)) & strporcentaje
                                End If
                                Dim strNombreParte As String = Nothing
                                ' In field 4 the hit bundle path is the text before the first
                                ' parameter separator, with the maximum hit values after it.
                                If Not arrstrRecuperarinformacion(4) = String.Empty Then
                                    strNombreParte = Strings.Left(arrstrRecuperarinformacion(4), InStr(arrstrRecuperarinformacion(4), StringDecoder.GetText(-671535671)) - 1)
                                End If
                                ' These three flags check that the PNG path, the hit bundle path
                                ' and the palette bundle path all equal paths rebuilt from this
                                ' folder and field 0. An empty field 4 or field 5 passes its
                                ' check. A row is added only if all three hold.
                                Dim boneParte As Boolean = IIf(Strings.Left(arrstrRecuperarinformacion(1), InStr(arrstrRecuperarinformacion(1), StringDecoder.GetText(-671535671)) - 1) = StaticDefaults.ObtenerCadenaSeguraArchivo(infoSQLite.FullName & StringDecoder.GetText(-671537927) & arrstrRecuperarinformacion(0) & StringDecoder.GetText(-671537379)), True, False)
                                Dim bimagenmultiplanar As Boolean
                                If Not arrstrRecuperarinformacion(4) = String.Empty AndAlso Not strNombreParte = StaticDefaults.ObtenerCadenaSeguraArchivo(infoSQLite.FullName & StringDecoder.GetText(-671537927) & arrstrRecuperarinformacion(0) & StringDecoder.GetText(-671537496)) Then
                                    bimagenmultiplanar = False
                                Else
                                    bimagenmultiplanar = True
                                End If
                                Dim banteriorsombra As Boolean
                                If Not arrstrRecuperarinformacion(5) = String.Empty AndAlso Not arrstrRecuperarinformacion(5) = StaticDefaults.ObtenerCadenaSeguraArchivo(infoSQLite.FullName & StringDecoder.GetText(-671537927) & arrstrRecuperarinformacion(0) & StringDecoder.GetText(-671537293)) Then
                                    banteriorsombra = False
                                Else
                                    banteriorsombra = True
                                End If
                                ' The percentage counts rows added so far against files found: 3
                                ' rows out of 12 files shows 25. Rejected files are never counted,
                                ' so the bar can stop short of 100.
                                If Not AppHost.Forms.ProgressForm.Disposing AndAlso AppHost.Forms.ProgressForm.Visible Then
                                    AppHost.Forms.ProgressForm.ProgressText = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671546110), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671535314) & arrstrRecuperarinformacion(0)
                                    AppHost.Forms.ProgressForm.ProgressPercent = CInt((100 * LVCalculosHibernados.Items.Count) / arrobjfiltroobjci.Length)
                                End If
                                If boneParte And bimagenmultiplanar And banteriorsombra Then
                                    ' The _filters entry is appended in the same step as the list
                                    ' row, which keeps a row's index equal to its entry's index.
                                    ' SubborrarFicheroDescargado and the name lookup in
                                    ' SubRecuperarHibernaciones depend on this. The entry is the
                                    ' bundle file name, a separator, then the fields joined back
                                    ' together.
                                    ReDim Preserve AppHost.Forms.MainForm._filters(AppHost.Forms.MainForm._filters.Length)
                                    AppHost.Forms.MainForm._filters(AppHost.Forms.MainForm._filters.Length - 1) = objci.Name & StringDecoder.GetText(-671537927) & Join(arrstrRecuperarinformacion, StringDecoder.GetText(-671537336))
                                    Dim vectoraaaa As String
                                    ' Piece 7 of the parameter field is the tool name, cut before
                                    ' any mask text.
                                    vectoraaaa = Split(arrstrRecuperarinformacion(2), StringDecoder.GetText(-671535671))(7)
                                    If InStr(vectoraaaa, StringDecoder.GetText(-671535737)) Then
                                        vectoraaaa = Split(vectoraaaa, StringDecoder.GetText(-671535737))(0)
                                    End If
                                    ' strValor is field 1 from 12 characters past the marker's
                                    ' position; the text before the size separator is the width
                                    ' used below.
                                    Dim strValor As String = Mid(arrstrRecuperarinformacion(1), InStr(arrstrRecuperarinformacion(1), StringDecoder.GetText(-671533847)) + 12)
                                    Dim strporcientoOperacion As String = Nothing
                                    ' For the two tool names tested here, progress is measured
                                    ' against MaxIterations (piece 5); for every other tool it is
                                    ' measured against the width. Example: a completed count of
                                    ' 350 on a width of 700 gives 100 * 350 / 700 = 50, formatted
                                    ' with two decimals plus a suffix.
                                    If vectoraaaa = StringDecoder.GetText(-671546015) Or vectoraaaa = StringDecoder.GetText(-671546000) Then
                                        strporcientoOperacion = LocalizationSettings.FormatoNumero(100 * CDbl(Mid(strporcentaje, InStr(strporcentaje, StringDecoder.GetText(-671546041)) + 1)) / CInt(Split(arrstrRecuperarinformacion(2), StringDecoder.GetText(-671535671))(5)), 2, False) & StringDecoder.GetText(-671546033)
                                    Else
                                        strporcientoOperacion = LocalizationSettings.FormatoNumero(100 * CDbl(Mid(strporcentaje, InStr(strporcentaje, StringDecoder.GetText(-671546041)) + 1)) / CInt(Strings.Left(strValor, InStr(strValor, StringDecoder.GetText(-671533245)) - 1)), 2, False) & StringDecoder.GetText(-671546033)
                                    End If
                                    Dim bmpcaixa As Bitmap = Nothing

                                    ' The source bitmap is disposed as soon as the 24 by 24 copy
                                    ' exists, which releases its file so the folder can be deleted
                                    ' at the end.
                                    Using bmpOrigen As Bitmap = New Bitmap(infoSQLite.FullName & StringDecoder.GetText(-671537927) & arrstrRecuperarinformacion(0) & StringDecoder.GetText(-671537379))
                                        bmpcaixa = New Bitmap(bmpOrigen, 24, 24)
                                    End Using
                                    ' Thumbnail and row share the upper-cased bundle file name as
                                    ' key; the discard code finds both by that key.
                                    ILMiniaturasHibernaciones.Images.Add(UCase(objci.Name), bmpcaixa)
                                    LVCalculosHibernados.Items.Add(UCase(objci.Name), arrstrRecuperarinformacion(0), UCase(objci.Name))
                                    LVCalculosHibernados.Items(LVCalculosHibernados.Items.Count - 1).SubItems.Add(strporcientoOperacion)
                                    LVCalculosHibernados.Items(LVCalculosHibernados.Items.Count - 1).SubItems.Add(AppHost.Forms.FractalForm.GetFractalName(AppHost.Forms.ImportService.ParseKind(vectoraaaa), False))
                                    ' The subitems are, in order, the progress text, the tool's
                                    ' display name and the size text.
                                    LVCalculosHibernados.Items(LVCalculosHibernados.Items.Count - 1).SubItems.Add(strValor & StringDecoder.GetText(-671533235))
                                End If
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception When Err.Number <> 0
                MsgBox(Err.Description, MsgBoxStyle.Exclamation, LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671537113), LocalizationSettings._primaryCulture))
            End Try
        Next
        LVCalculosHibernados.EndUpdate()
        If LVCalculosHibernados.Items.Count > 0 Then
            CHKSeleccionarTodosLosCalculos.Enabled = True
        End If
        ' The recursive delete removes every unpacked folder; only thumbnails and parsed text stay
        ' in memory.
        Dim objDirectorioSQLite As New IO.DirectoryInfo(AppPaths.ResourceReportDirectory)
        If objDirectorioSQLite.Exists Then objDirectorioSQLite.Delete(True)
    End Sub

    Private Sub LVCalculosHibernados_DoubleClick(sender As Object, e As EventArgs) Handles LVCalculosHibernados.DoubleClick
        ' Double click and Enter resume renders exactly as the continue button does.
        BTNContinuarCalculos_Click(sender, e)
    End Sub

    Private Sub LVCalculosHibernados_KeyDown(sender As Object, e As KeyEventArgs) Handles LVCalculosHibernados.KeyDown
        If e.KeyCode = Keys.Enter Then
            BTNContinuarCalculos_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Opens each selected render through ImportService.AbrirFichero with its list index. The list
    ''' stays disabled until all are opened, so the selection handler ignores the deselection that
    ''' follows. With nothing selected afterwards, both buttons stay off until the user picks rows
    ''' again.
    ''' </summary>
    Private Sub BTNContinuarCalculos_Click(sender As Object, e As EventArgs) Handles BTNContinuarCalculos.Click
        LVCalculosHibernados.Enabled = False
        BTNContinuarCalculos.Enabled = False
        BTNDescartarCalculos.Enabled = False
        CHKSeleccionarTodosLosCalculos.Enabled = False
        For Each intIndexAbrir As Integer In LVCalculosHibernados.SelectedIndices
            AppHost.Forms.ImportService.AbrirFichero(intIndexAbrir, ImportService.ImportKind.ABRFICHAHIBERNADA)
        Next
        For intIndexAbrir = 0 To LVCalculosHibernados.Items.Count - 1
            LVCalculosHibernados.Items(intIndexAbrir).Selected = False
        Next
        LVCalculosHibernados.Enabled = True
        CHKSeleccionarTodosLosCalculos.Enabled = True
        CHKSeleccionarTodosLosCalculos.Checked = False
    End Sub


    ''' <summary>
    ''' Asks about each selected render in turn and deletes those confirmed. Keys, not indices, are
    ''' collected first because removing rows shifts indices; each pass handles the front key and
    ''' then drops it from the queue.
    ''' </summary>
    Private Sub BTNDescartarCalculos_Click(sender As Object, e As EventArgs) Handles BTNDescartarCalculos.Click
        Dim indexCalcular As String()
        Dim todos As Boolean = False
        indexCalcular = {}
        LVCalculosHibernados.Enabled = False
        BTNContinuarCalculos.Enabled = False
        BTNDescartarCalculos.Enabled = False
        CHKSeleccionarTodosLosCalculos.Enabled = False
        For Each intIndexAbrir As Integer In LVCalculosHibernados.SelectedIndices
            ReDim Preserve indexCalcular(indexCalcular.Length)
            indexCalcular(indexCalcular.Length - 1) = LVCalculosHibernados.Items(intIndexAbrir).Name
        Next
        LVCalculosHibernados.BeginUpdate()
        Dim bmpIcono As Bitmap
        Dim grfIcono As Graphics
        Dim rectpeq As Rectangle
        Dim rectgr As Rectangle
        Dim resultado As DialogResult
        Do While indexCalcular.Length > 0
            If Not todos Then
                ' The 54 by 54 dialog icon gets the render's thumbnail at (21, 21), sized 24 by
                ' 24, then the question icon at (1, 1), sized 32 by 32, drawn over it where they
                ' overlap.
                bmpIcono = New Bitmap(54, 54)
                grfIcono = Graphics.FromImage(bmpIcono)
                rectpeq = New Rectangle(New Point(bmpIcono.Width / 2 - 6, bmpIcono.Height / 2 - 6), New Size(24, 24))
                rectgr = New Rectangle(New Point(bmpIcono.Width / 2 - 26, bmpIcono.Height / 2 - 26), New Size(32, 32))
                grfIcono.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
                grfIcono.DrawImage(ILMiniaturasHibernaciones.Images(indexCalcular(0)), rectpeq)
                grfIcono.DrawImage(SystemIcons.Question.ToBitmap, rectgr)
                resultado = DialogResult.None
                ' With a single key left the dialog offers only yes and no; otherwise it offers a
                ' larger set of choices. The message shows the key without its fixed suffix, plus
                ' each column heading with this row's value.
                Dim cartel As New MessageDialog2(CType(IIf(indexCalcular.Length = 1, MessageDialog2.MessageKind.SI_NO_GRANDE, MessageDialog2.MessageKind.SI_NO_SITODO_CANCELAR), MessageDialog2.MessageKind),
                    Replace(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671546025), LocalizationSettings._primaryCulture), StringDecoder.GetText(-671536593), UCase(Replace(UCase(indexCalcular(0)), StringDecoder.GetText(-671537347), String.Empty))) &
                    StringDecoder.GetText(-671536902) & LVCalculosHibernados.Columns(1).Text & StringDecoder.GetText(-671535314) & LVCalculosHibernados.Items(LVCalculosHibernados.Items.IndexOfKey(indexCalcular(0))).SubItems(1).Text &
                    StringDecoder.GetText(-671536583) & LCase(LVCalculosHibernados.Columns(2).Text) & StringDecoder.GetText(-671535314) & LVCalculosHibernados.Items(LVCalculosHibernados.Items.IndexOfKey(indexCalcular(0))).SubItems(2).Text &
                    StringDecoder.GetText(-671536583) & LCase(LVCalculosHibernados.Columns(3).Text) & StringDecoder.GetText(-671535314) & LVCalculosHibernados.Items(LVCalculosHibernados.Items.IndexOfKey(indexCalcular(0))).SubItems(3).Text &
                    StringDecoder.GetText(-671538056), bmpIcono, String.Empty, 0)
                resultado = cartel.DialogResult
                grfIcono.Dispose()
                bmpIcono.Dispose()
                Select Case resultado
                    Case DialogResult.Yes
                        SubborrarFicheroDescargado(LVCalculosHibernados.Items.IndexOfKey(indexCalcular(0)))
                    Case DialogResult.Retry
                        SubborrarFicheroDescargado(LVCalculosHibernados.Items.IndexOfKey(indexCalcular(0)))
                        todos = True
                    Case DialogResult.Cancel, DialogResult.No
                    Case DialogResult.Abort
                        Exit Do
                    Case DialogResult.Ignore
                End Select
            Else
                SubborrarFicheroDescargado(LVCalculosHibernados.Items.IndexOfKey(indexCalcular(0)))
            End If
            ' Example: [A, B, C] becomes [B, C, C] after the copy and [B, C] after the ReDim. With
            ' one key left the copy moves nothing and ReDim to -1 empties the array, which ends
            ' the loop.
            Array.Copy(indexCalcular, 1, indexCalcular, 0, indexCalcular.Length - 1)
            ReDim Preserve indexCalcular(indexCalcular.Length - 2)
        Loop
        ' Rows are deselected while the list is still disabled, so the selection handler leaves
        ' the buttons off.
        For LVCalculosHibernados_Index = 0 To LVCalculosHibernados.Items.Count - 1
            LVCalculosHibernados.Items(LVCalculosHibernados_Index).Selected = False
        Next
        LVCalculosHibernados.EndUpdate()
        LVCalculosHibernados.Enabled = True
        ' The select-all checkbox is usable only while rows remain.
        CHKSeleccionarTodosLosCalculos.Enabled = IIf(LVCalculosHibernados.Items.Count > 0, True, False)
        CHKSeleccionarTodosLosCalculos.Checked = False
    End Sub

    ''' <summary>
    ''' Removes the row at lvindex together with the bundle file named by its key, the _filters
    ''' entry at the same index and its thumbnail. Remaining rows get their ImageKey set again so
    ''' they stay bound to their thumbnails after the image list shrinks. Any failure shows a
    ''' message box.
    ''' </summary>
    Private Sub SubborrarFicheroDescargado(ByVal lvindex As Integer)
        Try
            File.Delete(AppPaths.ReportDirectory & StringDecoder.GetText(-671537927) & LVCalculosHibernados.Items(lvindex).Name)
            Array.Clear(AppHost.Forms.MainForm._filters, lvindex, 1)
            ILMiniaturasHibernaciones.Images.RemoveByKey(LVCalculosHibernados.Items(lvindex).Name)
            LVCalculosHibernados.Items.Remove(LVCalculosHibernados.Items(lvindex))
            Dim ListaCalculos As ListViewItem
            For Each ListaCalculos In LVCalculosHibernados.Items
                ListaCalculos.ImageKey = ListaCalculos.Name
            Next
            ' Example: _filters [A, B, C] with lvindex 1 is cleared to [A, Nothing, C], shifted to
            ' [A, C, C] and shrunk to [A, C]. For the last index no shift is needed, and the ReDim
            ' alone drops the entry.
            If lvindex < AppHost.Forms.MainForm._filters.Length - 1 Then
                Array.Copy(AppHost.Forms.MainForm._filters, lvindex + 1, AppHost.Forms.MainForm._filters, lvindex, AppHost.Forms.MainForm._filters.Length - 1 - lvindex)
            End If
            ReDim Preserve AppHost.Forms.MainForm._filters(AppHost.Forms.MainForm._filters.Length - 2)
        Catch ex As Exception When Err.Number <> 0
            MsgBox(Err.Description, MsgBoxStyle.Exclamation, LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671537113), LocalizationSettings._primaryCulture))
        End Try
    End Sub

    Private Sub FRMHibernacion_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Escape goes through FormClosing, which hides the form instead of destroying it.
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub FRMHibernacion_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The balloon tooltip on the select-all checkbox appears after one second and stays for
        ' ten.
        Dim toolt As New ToolTip
        toolt.InitialDelay = 1000
        toolt.AutoPopDelay = 10000
        toolt.ReshowDelay = 0
        toolt.IsBalloon = True
        toolt.BackColor = Color.FromArgb(211, 235, 249)
        toolt.SetToolTip(CHKSeleccionarTodosLosCalculos, LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671537625), LocalizationSettings._primaryCulture))
        ' The hibernated renders are listed when the window first opens.
        If IO.Directory.Exists(AppPaths.ReportDirectory) Then SubdescongelarCalculosExploradorFF()
    End Sub

    Private Sub FRMHibernacion_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        AppHost.Forms.MainForm.ArrangeMdiChildren({Me}, 35, 35)
    End Sub
End Class
