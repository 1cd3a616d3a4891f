' Runs three long, cancellable jobs on PreviousDocument, and keeps the slider labels of the same
' form up to date. The jobs are a tiled export, which renders a Value×Value grid of tiles into one
' large bitmap and a scaled preview; a zoom animation, which changes SelectionRadius while a
' slider is held; and a fit animation, which shrinks the view bounds around a fixed centre. Each
' job is started and stopped by one button whose caption is compared, ignoring case, with a
' localized start text: a match starts the job, and any other caption asks it to stop. While a job
' runs, its loop checks that caption again and ends once it matches the start text.
' CancelRequested, SwitchEditing and ApplyTabState are set when a job starts and restored on its
' exit path. The label handlers show a slider value with a prefix chosen by its sign, then enable
' the matching apply button.
Imports System.Globalization

Partial Friend NotInheritable Class ImageViewerForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The start branch renders the whole grid before returning. The stop branch only sets
    ''' CancelRequested and writes the start text back into the caption. The grid loop checks that
    ''' caption before each row and before each tile.
    ''' </summary>
    Private Sub OnExportClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' If the active child's canvas has no width or height, the method returns at once and no
        ' control is disabled.
        If AppHost.Forms.MainForm.ActiveChild.Canvas.Width = 0 _
        Or AppHost.Forms.MainForm.ActiveChild.Canvas.Height = 0 Then
            Exit Sub
        End If
        ' These controls are disabled on both the start and the stop click, and this method never
        ' enables them again.
        GetLabel44.Enabled = False
        GetLabel51.Enabled = False
        GetHScrollBar43.Enabled = False
        GetButton45.Enabled = False
        GetCheckBox49.Enabled = False
        If UCase(GetButton45.Text) = UCase(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)) Then
            GetGroupBox42.Enabled = False
            ' The preview is cleared before any setting is read or any buffer is made.
            Me.ClearPreview(Nothing, Nothing)

            Dim kind As FractalKind
            Dim previewSize As Byte
            Dim bigGraphics, previewGraphics As Graphics
            Dim savedOption As Boolean
            Dim stepX, stepY As Double
            Dim cellSize As Byte
            Dim preview As Bitmap
            Dim palette1, palette2 As ColorPalettes.Palette
            Dim current As Complex
            Dim bigPos, previewPos As Point
            Dim start As Complex
            Dim savedColorize As ColorizeMode
            Dim savedRepeat As RepeatChoice
            ' These settings are read from ActiveChild before the setup calls below and written onto
            ' PreviousDocument just before the first tile is rendered.
            savedRepeat = AppHost.Forms.MainForm.ActiveChild.Mode
            savedColorize = AppHost.Forms.MainForm.ActiveChild.Quality
            savedOption = AppHost.Forms.MainForm.ActiveChild.SaveSnapshots
            ' palette1 keeps the active child's Palette only when its name equals one of the two
            ' localized names, and is Nothing otherwise. palette2 below applies the same test to
            ' ColorMap.
            palette1 = If((AppHost.Forms.MainForm.ActiveChild.Palette.GetName() = LocalizedResources.GetString03()) _
            Or (AppHost.Forms.MainForm.ActiveChild.Palette.GetName() = LocalizedResources.GetString02()), AppHost.Forms.MainForm.ActiveChild.Palette, Nothing)
            palette2 = If((AppHost.Forms.MainForm.ActiveChild.ColorMap.GetName() = LocalizedResources.GetString03()) _
            Or (AppHost.Forms.MainForm.ActiveChild.ColorMap.GetName() = LocalizedResources.GetString02()), AppHost.Forms.MainForm.ActiveChild.ColorMap, Nothing)
            ' The caption now differs from the start text. The loop checks below keep running
            ' until something writes the start text back.
            GetButton45.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515358), LocalizationSettings._primaryCulture)
            AppHost.Forms.ImportService.AddPoint(StringDecoder.GetText(-671544892), True, Nothing)
            AppHost.Forms.ImportService.AbrirFichero(AppHost.Forms.MainForm.ChildTags.Length - 1, ImportService.ImportKind.None)
            ' Drops the last entry of ChildTags after its last index has been passed to AbrirFichero.
            ReDim Preserve AppHost.Forms.MainForm.ChildTags(AppHost.Forms.MainForm.ChildTags.Length - 2)
            ' CancelRequested starts False. After the loop it is read into stopped, which decides
            ' whether the framed dialog or the save prompt follows.
            Me.CancelRequested = False
            Me.SwitchEditing(True)
            Me.ResetOtherTabImages(Me.GetTabPage2)
            Me.ApplyTabState(DisplayMode.Export)

            bigGraphics = Nothing
            ' Rounds the preview side to a whole multiple of the tile count, so every preview cell
            ' has the same size in whole pixels. With Maximum 100 and Value 3, CInt(33.33) is 33
            ' and the side is 99. CInt rounds to the nearest value, so the result can be above
            ' Maximum.
            previewSize = CInt(GetHScrollBar43.Maximum / GetHScrollBar43.Value) * GetHScrollBar43.Value
            preview = New Bitmap(previewSize, previewSize, Imaging.PixelFormat.Format24bppRgb)
            previewGraphics = Graphics.FromImage(preview)
            Me.GetPictureBox46.SizeMode = PictureBoxSizeMode.StretchImage
            ' stepX is the real width covered by one tile: the full real range divided by the
            ' number of tiles per side. stepY does the same for the imaginary range.
            stepX = (AppHost.Forms.MainForm.PreviousDocument.MaxReal - AppHost.Forms.MainForm.PreviousDocument.MinReal) _
            / GetHScrollBar43.Value
            stepY = (AppHost.Forms.MainForm.PreviousDocument.MaxImaginary - AppHost.Forms.MainForm.PreviousDocument.MinImaginary) _
            / GetHScrollBar43.Value
            ' Tiles are sampled at their centres, starting top-left. MinReal/MaxReal are the left/right
            ' bounds and MaxImaginary/MinImaginary the top/bottom bounds. With MinReal = -2, MaxReal = 2 and Value 4, stepX
            ' is 1 and the first centre x is -1.5.
            start = New Complex(AppHost.Forms.MainForm.PreviousDocument.MinReal + stepX / 2, AppHost.Forms.MainForm.PreviousDocument.MaxImaginary - stepY / 2)
            current = start
            bigPos = New Point(0, 0)
            previewPos = New Point(0, 0)
            ' With a 99-pixel preview and Value 3, each cell is 33 pixels. The division is exact
            ' because previewSize is a multiple of Value.
            cellSize = CInt(preview.Width / GetHScrollBar43.Value)
            Try
                ' The full image is Value times the picture box size in each direction. Value 3
                ' and a 400×300 box give 1200×900.
                _image = New Bitmap(GetHScrollBar43.Value * AppHost.Forms.MainForm.PreviousDocument.GetPictureBox.Width, GetHScrollBar43.Value * AppHost.Forms.MainForm.PreviousDocument.GetPictureBox.Height, Imaging.PixelFormat.Format24bppRgb)
                bigGraphics = Graphics.FromImage(_image)
                bigGraphics.Clear(Color.Black)
            Catch When Err.Number <> 0
                ' When the bitmap cannot be created, a message is shown and control jumps to
                ' FinishExport, skipping every tile. bigGraphics then stays Nothing, so the
                ' cleanup tests it before Dispose.
                MsgBox(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515620), LocalizationSettings._primaryCulture), MsgBoxStyle.Exclamation, LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671537113), LocalizationSettings._primaryCulture))
                GoTo FinishExport
            End Try
            ' Cells that are never rendered keep the picture box's back colour. In _image they
            ' stay black from the Clear above.
            previewGraphics.Clear(GetPictureBox46.BackColor)

            GetButton47.Enabled = True

            ' The tile step and start point were already taken from the bounds above. Copying
            ' OffsetX..ImagMax here only changes the bounds stored on PreviousDocument.
            If GetCheckBox49.Checked Then
                AppHost.Forms.MainForm.PreviousDocument.MinReal = AppHost.Forms.MainForm.PreviousDocument.OffsetX
                AppHost.Forms.MainForm.PreviousDocument.MaxReal = AppHost.Forms.MainForm.PreviousDocument.OffsetY
                AppHost.Forms.MainForm.PreviousDocument.MinImaginary = AppHost.Forms.MainForm.PreviousDocument.ImagMin
                AppHost.Forms.MainForm.PreviousDocument.MaxImaginary = AppHost.Forms.MainForm.PreviousDocument.ImagMax
            End If

            ' The palette and colour map of PreviousDocument are replaced only when the saved
            ' object's GetName returns something.
            If Not IsNothing(palette1.GetName()) Then
                AppHost.Forms.MainForm.PreviousDocument.Palette = palette1
            End If
            If Not IsNothing(palette2.GetName()) Then
                AppHost.Forms.MainForm.PreviousDocument.ColorMap = palette2
            End If

            ' kind is read once and used only by the Select below.
            kind = AppHost.Forms.MainForm.PreviousDocument.ActiveTool

            Dim row, column As Byte

            Dim frameGraphics As Graphics
            Dim framed As Bitmap
            Dim outerRect, innerRect As System.Drawing.Rectangle
            Dim child As System.Windows.Forms.Form

            ' Select Case True runs only the first case whose condition holds. Each case pairs a
            ' family test with IsMandelbrotType, so at most one Julia checkbox on FractalForm2 is
            ' ticked. None is ticked when no case matches. The And operator evaluates both tests
            ' in every case.
            Select Case True
                Case FlagsHelper.IsMandelbrotOrJulia(kind) And FlagsHelper.IsMandelbrotType(kind)
                    AppHost.Forms.FractalForm2.CHKJuliaSet.Checked = True
                Case FlagsHelper.IsPhoenix(kind) And FlagsHelper.IsMandelbrotType(kind)
                    AppHost.Forms.FractalForm2.CHKJuliaPhoenix.Checked = True
                Case FlagsHelper.IsNova(kind) And FlagsHelper.IsMandelbrotType(kind)
                    AppHost.Forms.FractalForm2.CHKJuliaNova.Checked = True
                Case FlagsHelper.IsBurningShip(kind) And FlagsHelper.IsMandelbrotType(kind)
                    AppHost.Forms.FractalForm2.CHKJuliaBShip.Checked = True
            End Select

            AppHost.Forms.MainForm.PreviousDocument.Mode = savedRepeat
            AppHost.Forms.MainForm.PreviousDocument.Quality = savedColorize
            AppHost.Forms.MainForm.PreviousDocument.SaveSnapshots = savedOption

            ' row and column are Byte counters from 1 to Value. Before each row and before each
            ' tile, the caption is checked again, so a stop leaves the remaining tiles unrendered.
            For row = 1 To GetHScrollBar43.Value
                If UCase(GetButton45.Text) = UCase(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)) Then
                    Exit For
                End If
                For column = 1 To GetHScrollBar43.Value
                    If UCase(GetButton45.Text) = UCase(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)) Then
                        Exit For
                    End If

                    ' Each tile is rendered with an Offset taken from RootLocator.Transform of the
                    ' document's Roots and the current tile centre. So the Render below draws a
                    ' different image for each grid cell.
                    AppHost.Forms.MainForm.PreviousDocument.Offset = RootLocator.Transform(AppHost.Forms.MainForm.PreviousDocument.Roots, current)
                    ' The next lines read the result of Render from PreviousDocument.Canvas.
                    AppHost.Forms.MainForm.PreviousDocument.Render(False, True, AppHost.Forms.MainForm.IsActiveDocumentUnchanged(), False)

                    ' _image was sized from GetPictureBox, but positions advance by Canvas's size. The two must
                    ' agree for the tiles to fill _image without gaps or overlap.
                    bigGraphics.DrawImage(AppHost.Forms.MainForm.PreviousDocument.Canvas, bigPos)
                    ' The Bitmap(Image, Size) constructor resamples Canvas to a cellSize square.
                    ' Using disposes that copy after every tile, so one per tile does not pile up.
                    Using scaled As New Bitmap(AppHost.Forms.MainForm.PreviousDocument.Canvas, New Size(cellSize, cellSize))
                        previewGraphics.DrawImage(scaled, previewPos)
                    End Using

                    ' The same preview bitmap is assigned again after every tile, and the Refresh
                    ' below repaints it with the new cell.
                    GetPictureBox46.Image = preview
                    bigPos.X = bigPos.X + AppHost.Forms.MainForm.PreviousDocument.Canvas.Width
                    previewPos.X = previewPos.X + cellSize
                    ' The next centre lies one tile to the right. The imaginary part stays the
                    ' same for the whole row.
                    current = New Complex(current.Real() + stepX, current.Imaginary())

                    ' Tiles done is (row - 1) × Value + column, written as row × Value - (Value -
                    ' column). With Value 4, row 2 and column 3 that is 7 of 16, and CInt(43.75)
                    ' shows 44.
                    GetLabel48.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515529), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671535314) & CInt(100 * (row * GetHScrollBar43.Value - (GetHScrollBar43.Value - column)) / GetHScrollBar43.Value ^ 2) & StringDecoder.GetText(-671546033)
                    ' Refresh repaints the form at once, so the label and preview update while
                    ' this loop still holds the UI thread.
                    Me.Refresh()
                Next column
                ' At the end of a row, both x positions go back to 0 and both y positions move
                ' down one tile.
                bigPos.X = 0
                previewPos.X = 0
                bigPos.Y = bigPos.Y + AppHost.Forms.MainForm.PreviousDocument.Canvas.Height
                previewPos.Y = previewPos.Y + cellSize
                ' current returns to the start's real part and moves down by stepY, because rows
                ' run from MaxImaginary at the top downward.
                current = New Complex(start.Real(), current.Imaginary() - stepY)
            Next row

' FinishExport is reached when every tile is done, after a stop, or through the GoTo on a failed
' allocation.
FinishExport:
            previewGraphics.Dispose()
            If Not IsNothing(bigGraphics) Then
                bigGraphics.Dispose()
            End If
            ' The label shows the grid-size text, a separator and the current tile count.
            GetLabel44.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515570), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671535314) & GetHScrollBar43.Value.ToString(CultureInfo.CurrentCulture)
            ' Writing back the start text makes the next click start a new export instead of a
            ' stop.
            GetButton45.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)
            ' A finished map leaves the tabs as a stopped one does; stopped keeps which prompt follows.
            Dim stopped As Boolean = Me.CancelRequested
            Me.CancelRequested = True
            Me.ApplyTabState(DisplayMode.Export)
            GetButton6.Enabled = True
            ' The copy window closes and the first fractal window is activated, for a stopped map
            ' and for a finished one.
            Me.SwitchEditing(False)
            AppHost.Forms.MainForm.ActiveChild.Close()
            For Each child In AppHost.Forms.MainForm.MdiChildren
                ' Windows are matched by type name. The first MDI child of the same type as
                ' FractalForm is activated. If there is none, no window is activated.
                If child.GetType.Name = AppHost.Forms.FractalForm.GetType.Name Then
                    child.Activate()
                    Exit For
                End If
            Next child
            ' stopped is True only after the stop branch ran. In that case the preview is
            ' framed and offered through the dialog. Otherwise a save prompt appears if _image is
            ' set.
            If stopped Then
                ' The framed bitmap is one pixel larger than the picture box client area each way.
                ' With a 200×200 client area it is 201×201. The outer rectangle, with size 200,
                ' puts its border on pixels 0 and 200. The image is drawn at (1,1) with size 199,
                ' filling pixels 1 to 199.
                framed = New Bitmap(Me.GetPictureBox46.ClientSize.Width + 1, Me.GetPictureBox46.ClientSize.Height + 1)
                frameGraphics = Graphics.FromImage(framed)

                outerRect = New Rectangle(New Point(0, 0) _
                , New Size(framed.Width - 1, framed.Height - 1))

                innerRect = New Rectangle(New Point(1, 1) _
                , New Size(framed.Width - 2, framed.Height - 2))

                frameGraphics.DrawRectangle(Pens.Black, outerRect)
                ' The preview image is stretched into innerRect, inside the black border.
                frameGraphics.DrawImage(Me.GetPictureBox46.Image, innerRect)
                frameGraphics.Dispose()

                ' The choice is read from the new dialog's DialogResult right after construction.
                ' This method makes no ShowDialog call.
                Dim dialog As MessageDialog2 = New MessageDialog2(MessageDialog2.MessageKind.SI_NO_DESCARTAR, LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671514705), LocalizationSettings._primaryCulture), framed, String.Empty, 0)
                ' Yes saves the image and Abort clears the preview. No, Cancel, Ignore and Retry
                ' leave everything as it is.
                Select Case dialog.DialogResult
                    Case System.Windows.Forms.DialogResult.Yes
                        Me.SaveImage(Nothing, Nothing)
                    Case System.Windows.Forms.DialogResult.Cancel, System.Windows.Forms.DialogResult.No
                        'nada
                    Case System.Windows.Forms.DialogResult.Ignore, System.Windows.Forms.DialogResult.Retry
                        'dejarlo abierto
                    Case System.Windows.Forms.DialogResult.Abort
                        Me.ClearPreview(Nothing, Nothing)
                End Select

            Else
                ' The save prompt appears only when _image is set. OK saves, passing on this
                ' handler's sender and e, and Cancel leaves the form open.
                If Not IsNothing(_image) _
                Then
                    Select Case MsgBox(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671514746), LocalizationSettings._primaryCulture), MsgBoxStyle.Information Or MsgBoxStyle.OkCancel, LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671537113), LocalizationSettings._primaryCulture))
                        Case MsgBoxResult.Ok
                            Me.SaveImage(sender, e)
                        Case MsgBoxResult.Cancel
                            'Return to Form
                    End Select
                End If
            End If
        Else
            ' The stop branch ends a running export at the next caption check. GetButton45 was
            ' already disabled above.
            Me.CancelRequested = True
            GetButton45.Enabled = False
            GetButton45.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)
        End If
    End Sub

    ''' <summary>
    ''' For image items, SelectionRadius is the half-extent of the longer axis. A portrait image (ratio below 1)
    ''' scales the x extent down by ratio. Other kinds use SelectionRadius for both axes.
    ''' </summary>
    Private Function GetZoomScale(ByVal kind As Byte, ByVal ratio As Double) As Double
        Select Case kind
            Case KindTextConverter.ItemKind.Image
                If ratio >= 1 Then
                    Return AppHost.Forms.MainForm.PreviousDocument.SelectionRadius
                Else
                    ' With ratio 0.5 and SelectionRadius 1, the x extent is 0.5 and the y extent
                    ' is 1.
                    Return AppHost.Forms.MainForm.PreviousDocument.SelectionRadius * ratio
                End If
            Case Else
                Return AppHost.Forms.MainForm.PreviousDocument.SelectionRadius
        End Select
    End Function

    ''' <summary>
    ''' Companion of GetZoomScale for the y axis. With ratio 2 and SelectionRadius 1, x is 1 and y is 0.5.
    ''' </summary>
    Private Function GetInverseZoomScale(ByVal kind As Byte, ByVal ratio As Double) As Double
        Select Case kind
            Case KindTextConverter.ItemKind.Image
                If ratio >= 1 Then
                    Return AppHost.Forms.MainForm.PreviousDocument.SelectionRadius / ratio
                Else
                    ' For a portrait image, y is the longer axis, so it takes SelectionRadius
                    ' unchanged.
                    Return AppHost.Forms.MainForm.PreviousDocument.SelectionRadius
                End If
            Case Else
                ' For other kinds, the y extent delegates to GetZoomScale, so both axes equal
                ' SelectionRadius.
                Return GetZoomScale(kind, ratio)
        End Select
    End Function

    ''' <summary>
    ''' The zoom loop runs on the UI thread. Application.DoEvents lets the stop click and slider
    ''' moves be handled between passes.
    ''' </summary>
    Private Sub OnZoomAnimateClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim reachedMin, reachedMax, needsRedraw As Boolean
        Dim delta As Double
        Dim minZoom As Double
        Dim maxZoom As Integer
        Dim zoomX As Double
        Dim zoomY As Double
        Dim ratio As Double
        Dim kind As KindTextConverter.ItemKind

        If AppHost.Forms.MainForm.ActiveChild.Canvas.Width = 0 _
        Or AppHost.Forms.MainForm.ActiveChild.Canvas.Height = 0 Then
            Exit Sub
        End If
        If UCase(GetButton58.Text) = UCase(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)) Then
            GetButton58.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515358), LocalizationSettings._primaryCulture)
            Me.CancelRequested = False
            Me.SwitchEditing(True)
            Me.ResetOtherTabImages(Me.GetTabPage56)
            Me.ApplyTabState(DisplayMode.ZoomAnimation)
            delta = 0
            ' SelectionRadius, the extent along the longer axis, is kept between 0.000001 and 2.
            maxZoom = 2
            minZoom = 0.000001
            reachedMax = False
            reachedMin = False
            needsRedraw = True
            zoomX = 0
            zoomY = 0

            Dim source As System.Drawing.Bitmap
            ' Only image items load their source, and only to get its aspect ratio. An 800×400
            ' image gives ratio 2. The bitmap is disposed at once. If LoadSourceImage returns
            ' Nothing, ratio stays 1.
            kind = AppHost.Forms.MainForm.PreviousDocument.Mode2
            ratio = 1
            Select Case kind
                Case KindTextConverter.ItemKind.Image
                    source = Me.LoadSourceImage
                    If Not IsNothing(source) Then
                        ratio = source.Size.Width / source.Size.Height
                        source.Dispose()
                    End If
            End Select

            ' The only way out of the loop is the caption check. That path restores the tab state
            ' and editing before leaving.
            Do While True
                Application.DoEvents()
                If UCase(GetButton58.Text) = UCase(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)) Then
                    Me.ApplyTabState(DisplayMode.ZoomAnimation)
                    Me.SwitchEditing(False)
                    Exit Do
                End If
                ' While the slider is at 0, nothing changes and the loop only pumps messages.
                If GetHScrollBar60.Value <> 0 Then
                    zoomX = Me.GetZoomScale(kind, ratio)
                    zoomY = Me.GetInverseZoomScale(kind, ratio)
                    ' Each pass adds slider ÷ _increment to the radius. A positive value grows it
                    ' and a negative value shrinks it. With _increment 100, a slider at 5 adds
                    ' 0.05 per pass.
                    delta = GetHScrollBar60.Value / Me._increment
                    ' For landscape or square images the x extent is driven; for portrait images
                    ' the y extent is. The other axis is then derived through ratio.
                    If ratio >= 1 Then
                        ' With zoomX at 1.98 and delta 0.05, the sum 2.03 is clamped to 2 and
                        ' reachedMax is set. The clamp branches leave needsRedraw as it was, so
                        ' exactly one more Render happens at the limit.
                        If zoomX + delta >= maxZoom Then
                            zoomX = maxZoom
                            AppHost.Forms.MainForm.PreviousDocument.SelectionRadius = zoomX
                            reachedMax = True
                        ElseIf zoomX + delta <= minZoom Then
                            zoomX = minZoom
                            AppHost.Forms.MainForm.PreviousDocument.SelectionRadius = zoomX
                            reachedMin = True
                        ElseIf delta <> 0 Then
                            zoomX = zoomX + delta
                            AppHost.Forms.MainForm.PreviousDocument.SelectionRadius = zoomX
                            reachedMax = False
                            reachedMin = False
                            needsRedraw = True
                        End If
                        ' The y extent follows the x extent. With zoomX 1 and ratio 2 it is 0.5.
                        zoomY = zoomX / ratio
                    Else
                        If zoomY + delta >= maxZoom Then
                            zoomY = maxZoom
                            AppHost.Forms.MainForm.PreviousDocument.SelectionRadius = zoomY
                            reachedMax = True
                        ElseIf zoomY + delta <= minZoom Then
                            zoomY = minZoom
                            AppHost.Forms.MainForm.PreviousDocument.SelectionRadius = zoomY
                            reachedMin = True
                        ElseIf delta <> 0 Then
                            zoomY = zoomY + delta
                            AppHost.Forms.MainForm.PreviousDocument.SelectionRadius = zoomY
                            reachedMax = False
                            reachedMin = False
                            needsRedraw = True
                        End If
                        ' For portrait images, x follows y. With zoomY 1 and ratio 0.5, zoomX is
                        ' 0.5.
                        zoomX = zoomY * ratio
                    End If
                    ' Keeps the view centre within ±(_defaultSize - zoom) on each axis, so the
                    ' zoomed window stays inside ±_defaultSize. With _defaultSize 2 and zoomX 0.5,
                    ' Preview.Real() is held to [-1.5, 1.5].
                    If AppHost.Forms.MainForm.PreviousDocument.Preview.Real() < -_defaultSize _
                    + zoomX Then
                        AppHost.Forms.MainForm.PreviousDocument.Preview = _
                            New Complex(-_defaultSize _
                            + zoomX, AppHost.Forms.MainForm.PreviousDocument.Preview.Imaginary())
                    ElseIf AppHost.Forms.MainForm.PreviousDocument.Preview.Real() > _defaultSize _
                    - zoomX Then
                        AppHost.Forms.MainForm.PreviousDocument.Preview = _
                            New Complex(_defaultSize _
                            - zoomX, AppHost.Forms.MainForm.PreviousDocument.Preview.Imaginary())
                    End If
                    If AppHost.Forms.MainForm.PreviousDocument.Preview.Imaginary() < -_defaultSize _
                    + zoomY Then
                        AppHost.Forms.MainForm.PreviousDocument.Preview = _
                                    New Complex(AppHost.Forms.MainForm.PreviousDocument.Preview.Real(), _
                                    -_defaultSize + zoomY)
                    ElseIf AppHost.Forms.MainForm.PreviousDocument.Preview.Imaginary() > _defaultSize _
                    - zoomY Then
                        AppHost.Forms.MainForm.PreviousDocument.Preview = _
                                    New Complex(AppHost.Forms.MainForm.PreviousDocument.Preview.Real(), _
                                    _defaultSize - zoomY)
                    End If
                    ' Render runs while needsRedraw is True. After a render at a limit it turns
                    ' False, and it returns only when a step lands strictly between the limits.
                    If needsRedraw Then
                        AppHost.Forms.MainForm.PreviousDocument.Render(False, True, AppHost.Forms.MainForm.IsActiveDocumentUnchanged(), False)
                        If reachedMax Or reachedMin Then
                            needsRedraw = False
                        End If
                    End If
                End If
            Loop
        Else
            ' The stop branch disables the slider and button and writes the start text back. The
            ' running loop sees that caption on its next pass and exits.
            Me.CancelRequested = True
            GetHScrollBar60.Enabled = False
            GetButton58.Enabled = False
            GetButton58.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)
        End If
    End Sub

    ''' <summary>
    ''' Each pass narrows the view bounds around their fixed centre by the slider value in pixels,
    ''' keeping the canvas aspect. It stops on a stop click or when IsPrecisionLimit reports True.
    ''' </summary>
    Private Sub OnFitAnimateClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim imageHeight As Integer
        Dim imageWidth As Integer
        Dim scaleX As Double
        Dim scaleY As Double
        Dim aspect As Double
        Dim centerX As Double
        Dim leftEdge As Double
        Dim rightEdge As Double
        Dim centerY As Double
        Dim topEdge As Double
        Dim bottomEdge As Double

        If AppHost.Forms.MainForm.ActiveChild.Canvas.Width = 0 _
        Or AppHost.Forms.MainForm.ActiveChild.Canvas.Height = 0 Then
            Exit Sub
        End If
        If UCase(GetButton15.Text) = UCase(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)) Then
            GetButton15.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515358), LocalizationSettings._primaryCulture)
            Me.CancelRequested = False
            Me.SwitchEditing(True)
            Me.ResetOtherTabImages(Me.GetTabGeneral)
            Me.ApplyTabState(DisplayMode.FitAnimation)
            ' The centre is the midpoint of the current bounds. MinReal -2 and MaxReal 2 give
            ' centerX 0.
            centerX = (AppHost.Forms.MainForm.PreviousDocument.MaxReal - ((AppHost.Forms.MainForm.PreviousDocument.MaxReal - AppHost.Forms.MainForm.PreviousDocument.MinReal) / 2))
            centerY = (AppHost.Forms.MainForm.PreviousDocument.MaxImaginary - ((AppHost.Forms.MainForm.PreviousDocument.MaxImaginary - AppHost.Forms.MainForm.PreviousDocument.MinImaginary) / 2))
            leftEdge = 0
            topEdge = 0
            rightEdge = 0
            bottomEdge = 0
            imageWidth = AppHost.Forms.MainForm.PreviousDocument.Canvas.Width
            imageHeight = AppHost.Forms.MainForm.PreviousDocument.Canvas.Height
            ' aspect converts a horizontal shrink in pixels into a vertical one, so the shrunk
            ' window keeps the canvas shape.
            aspect = imageWidth / imageHeight
            scaleX = 0
            scaleY = 0

            Dim shrink As Integer = 0

            Do While True
                ' shrink follows the slider. When the slider equals the canvas width, one less is
                ' used, so the window stays at least one pixel wide.
                shrink = IIf(GetHScrollBar12.Value = imageWidth, GetHScrollBar12.Value - 1, GetHScrollBar12.Value)
                ' For a 400×300 canvas with shrink 40, the window is left 20, right 380, top 15
                ' and bottom 285. That is 360×270, still 4:3.
                leftEdge = ((imageWidth / 2) - ((imageWidth - shrink) / 2))
                topEdge = (imageHeight / 2 - (imageHeight - (shrink / aspect)) / 2)
                rightEdge = leftEdge + imageWidth - shrink
                bottomEdge = topEdge + (imageHeight - (shrink / aspect))
                ' Scales are recomputed from the current bounds on every pass. So each pass
                ' multiplies both ranges by (imageWidth - shrink) / imageWidth, which is 0.9 in
                ' the example, giving a steady geometric zoom.
                scaleX = (AppHost.Forms.MainForm.PreviousDocument.MaxReal - AppHost.Forms.MainForm.PreviousDocument.MinReal) / imageWidth
                scaleY = (AppHost.Forms.MainForm.PreviousDocument.MaxImaginary - AppHost.Forms.MainForm.PreviousDocument.MinImaginary) / imageHeight
                Application.DoEvents()
                ' IsPrecisionLimit is also called while the slider is 0. A True result ends the animation in
                ' the same way as a stop click.
                Dim finished As Boolean = AppHost.Forms.MainForm.PreviousDocument.IsPrecisionLimit((centerY - (((bottomEdge - topEdge) / 2) * scaleY)), (centerY + (((bottomEdge - topEdge) / 2) * scaleY)), centerX - (((rightEdge - leftEdge) / 2) * scaleX), centerX + (((rightEdge - leftEdge) / 2) * scaleX))
                If (finished Or UCase(GetButton15.Text) = UCase(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture))) Then

                    ' Only the precision-limit exit sets the icon, the cancel flag, the disabled
                    ' controls and the start caption here. A stop click's branch has already done
                    ' the same.
                    If finished Then
                        AppHost.Forms.MainForm.PreviousDocument.Icon = LocalizedResources.GetIcon03
                        Me.CancelRequested = True
                        GetHScrollBar12.Enabled = False
                        GetButton15.Enabled = False
                        GetButton15.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)
                    End If

                    Me.ApplyTabState(DisplayMode.FitAnimation)
                    Me.SwitchEditing(False)
                    Exit Do
                ElseIf Not GetHScrollBar12.Value = 0 Then

                    ' The new bounds are applied and rendered only while the slider is not 0. At 0
                    ' the loop keeps checking without changing the view.
                    AppHost.Forms.MainForm.PreviousDocument.MinImaginary = centerY - (((bottomEdge - topEdge) / 2) * scaleY)
                    AppHost.Forms.MainForm.PreviousDocument.MaxImaginary = centerY + (((bottomEdge - topEdge) / 2) * scaleY)
                    AppHost.Forms.MainForm.PreviousDocument.MinReal = centerX - (((rightEdge - leftEdge) / 2) * scaleX)
                    AppHost.Forms.MainForm.PreviousDocument.MaxReal = centerX + (((rightEdge - leftEdge) / 2) * scaleX)

                    AppHost.Forms.MainForm.PreviousDocument.Render(False, True, AppHost.Forms.MainForm.IsActiveDocumentUnchanged(), False)
                End If
            Loop
        Else
            Me.CancelRequested = True
            GetHScrollBar12.Enabled = False
            GetButton15.Enabled = False
            GetButton15.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)
        End If
    End Sub

    Private Sub UpdateHorizontalLabel(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The label shows Value ÷ _increment after one of two prefixes picked by sign, and the
        ' magnitude goes through Math.Abs. With _increment 10, a value of 30 shows 3. A value of
        ' 35 gives CInt(3.5) = 4, which differs from 3.5, so FormatValue is used with
        ' GetTrackBar4.Maximum. Values outside Minimum..Maximum leave the text unchanged.
        If GetHScrollBar9.Value >= 0 _
        And GetHScrollBar9.Value <= GetHScrollBar9.Maximum Then
            GetLabel10.Text = StringDecoder.GetText(-671514655) & IIf(CInt(GetHScrollBar9.Value / Me._increment) - GetHScrollBar9.Value / Me._increment = 0, CInt(GetHScrollBar9.Value / Me._increment), LocalizationSettings.FormatValue(GetHScrollBar9.Value / Me._increment, Me.GetTrackBar4.Maximum, False))
        ElseIf GetHScrollBar9.Value < 0 _
        And GetHScrollBar9.Value >= GetHScrollBar9.Minimum Then
            GetLabel10.Text = StringDecoder.GetText(-671514639) & IIf(CInt(GetHScrollBar9.Value / Me._increment) - GetHScrollBar9.Value / Me._increment = 0, CInt(Math.Abs(GetHScrollBar9.Value / Me._increment)), LocalizationSettings.FormatValue(Math.Abs(GetHScrollBar9.Value / Me._increment), Me.GetTrackBar4.Maximum, False))
        End If
        ' The apply button is enabled even when neither branch changed the text.
        GetButton11.Enabled = True
    End Sub

    Private Sub UpdateXOffsetLabel(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Same whole-or-formatted rule as the horizontal label. Here a localized title comes
        ' first, and the separator picked by sign carries the sign.
        If GetHScrollBar69.Value >= 0 _
        And GetHScrollBar69.Value <= GetHScrollBar69.Maximum Then
            GetLabel70.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515516), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671514687) & IIf(CInt(GetHScrollBar69.Value / Me._increment) - GetHScrollBar69.Value / Me._increment = 0, CInt(GetHScrollBar69.Value / Me._increment), LocalizationSettings.FormatValue(GetHScrollBar69.Value / Me._increment, Me.GetTrackBar4.Maximum, False))
        ElseIf GetHScrollBar69.Value < 0 _
        And GetHScrollBar69.Value >= GetHScrollBar69.Minimum Then
            GetLabel70.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515516), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671514677) & IIf(CInt(GetHScrollBar69.Value / Me._increment) - GetHScrollBar69.Value / Me._increment = 0, CInt(Math.Abs(GetHScrollBar69.Value / Me._increment)), LocalizationSettings.FormatValue(Math.Abs(GetHScrollBar69.Value / Me._increment), Me.GetTrackBar4.Maximum, False))
        End If
        GetButton72.Enabled = True
    End Sub

    Private Sub UpdateYOffsetLabel(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Follows the X offset label, with its own title resource. Both handlers enable the same
        ' apply button.
        If GetHScrollBar71.Value >= 0 _
        And GetHScrollBar71.Value <= GetHScrollBar71.Maximum Then
            GetLabel68.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515417), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671514687) & IIf(CInt(GetHScrollBar71.Value / Me._increment) - GetHScrollBar71.Value / Me._increment = 0, CInt(GetHScrollBar71.Value / Me._increment), LocalizationSettings.FormatValue(GetHScrollBar71.Value / Me._increment, Me.GetTrackBar4.Maximum, False))
        ElseIf GetHScrollBar71.Value < 0 _
        And GetHScrollBar71.Value >= GetHScrollBar71.Minimum Then
            GetLabel68.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515417), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671514677) & IIf(CInt(GetHScrollBar71.Value / Me._increment) - GetHScrollBar71.Value / Me._increment = 0, CInt(Math.Abs(GetHScrollBar71.Value / Me._increment)), LocalizationSettings.FormatValue(Math.Abs(GetHScrollBar71.Value / Me._increment), Me.GetTrackBar4.Maximum, False))
        End If
        GetButton72.Enabled = True
    End Sub

    Private Sub UpdateZoomLabel(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If GetHScrollBar53.Value >= 0 _
        And GetHScrollBar53.Value <= GetHScrollBar53.Maximum Then
            ' Same formatting as the offset labels, with a fixed suffix appended in both sign
            ' branches.
            GetLabel54.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515303), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671514687) & IIf(CInt(GetHScrollBar53.Value / Me._increment) - GetHScrollBar53.Value / Me._increment = 0, CInt(GetHScrollBar53.Value / Me._increment), LocalizationSettings.FormatValue(GetHScrollBar53.Value / Me._increment, Me.GetTrackBar4.Maximum, False)) & StringDecoder.GetText(-671543675)
        ElseIf GetHScrollBar53.Value < 0 _
        And GetHScrollBar53.Value >= GetHScrollBar53.Minimum Then
            GetLabel54.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515303), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671514677) & IIf(CInt(GetHScrollBar53.Value / Me._increment) - GetHScrollBar53.Value / Me._increment = 0, CInt(Math.Abs(GetHScrollBar53.Value / Me._increment)), LocalizationSettings.FormatValue(Math.Abs(GetHScrollBar53.Value / Me._increment), Me.GetTrackBar4.Maximum, False)) & StringDecoder.GetText(-671543675)
        End If
        GetButton55.Enabled = True
    End Sub

    Private Sub UpdateAngleLabel(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Angle values are shown as raw integers, not divided by _increment. The sign is shown
        ' only through the separator, and Math.Abs supplies the magnitude.
        If GetHScrollBar13.Value >= 0 Then
            GetLabel16.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515278), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671514687) & GetHScrollBar13.Value.ToString(CultureInfo.CurrentCulture)
        ElseIf GetHScrollBar13.Value < 0 Then
            GetLabel16.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515278), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671514677) & Math.Abs(GetHScrollBar13.Value).ToString(CultureInfo.CurrentCulture)
        End If
        GetButton17.Enabled = True
    End Sub


    Private Sub UpdateSkewLabel(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Skew follows the angle label: a raw integer, with the sign carried by the separator.
        If GetHScrollBar73.Value >= 0 Then
            GetLabel74.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515150), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671514687) & GetHScrollBar73.Value.ToString(CultureInfo.CurrentCulture)
        ElseIf GetHScrollBar73.Value < 0 Then
            GetLabel74.Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515150), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671514677) & Math.Abs(GetHScrollBar73.Value).ToString(CultureInfo.CurrentCulture)
        End If
        GetButton75.Enabled = True
    End Sub

End Class
