' Runs a live adjustment session for the main form's active fractal from one button handler, where
' each invocation either starts a run or asks the running one to stop. While running, the handler
' loops with DoEvents so the form stays responsive. On every pass it reads the scroll bars tied to
' each checked row of GetListView63 and nudges the matching ActiveFractal parameter within clamped
' ranges: view bounds, iterations, palette offset, exponent, roots, preview box, initial value,
' offset, momentum or relaxation. After each pass it turns all parameters into a text snapshot and
' re-renders only when that differs from the snapshot taken at the last render. The button caption
' is the state the two invocations share: the stop branch restores the idle caption, and the loop
' exits when it sees it.
Partial Friend NotInheritable Class ImageViewerForm
    Inherits Form

    ''' <summary>
    ''' Acts as a toggle. The start branch does not return until the caption check inside its loop
    ''' sees the idle caption again. On the UI thread, a second invocation during a run can only
    ''' arrive through the loop's DoEvents call. It then lands in the Else branch, because by then
    ''' the caption no longer matches the idle text.
    ''' </summary>
    Private Sub RunFractalLoop(ByVal sender As Object, ByVal e As EventArgs)
        ' Scroll-bar values are integers, and these divisors turn them into step sizes. For a
        ' value of 25, stepDivisor gives 0.25 (exponent, degrees of rotation), fineDivisor gives
        ' 0.000025 (preview radius and position) and coarseDivisor gives 0.00000025 (view centre,
        ' initial value, offset, momentum, relaxation).
        Dim stepDivisor As Integer = 100
        ' Declared As Object, so every division by this value is late-bound and resolved at run
        ' time; dividing an Integer by it with / still yields a Double.
        Dim fineDivisor As Object = 1000000
        Dim coarseDivisor As Object = 100000000
        ' Leaves before the toggle, so an invocation made while the view's canvas has no width or
        ' height neither starts nor stops a run. Or evaluates both sides.
        If AppHost.GetForms().GetMainForm().FractalView.Canvas.Width = 0 Or AppHost.GetForms().GetMainForm().FractalView.Canvas.Height = 0 Then Exit Sub
        ' The comparison ignores case through UCase. A match with the idle caption means no run is
        ' active, so this branch starts one. Any other caption means a run is in progress, and the
        ' Else branch asks it to stop.
        If UCase(GetButton62().Text) = UCase(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)) Then
            ' Moving the caption away from the idle text is what keeps the loop alive, because the
            ' check at the top of each pass exits as soon as the caption is the idle text again.
            GetButton62().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515358), LocalizationSettings._primaryCulture)
            ' Prepares the form for a run: clears the cancel flag, calls SwitchEditing(True),
            ' which the exit path undoes with SwitchEditing(False), resets the other tabs' images
            ' relative to GetTabPage61 and applies the Animating display state.
            CancelRequested = False
            SwitchEditing(True)
            ResetOtherTabImages(GetTabPage61())
            ApplyTabState(DisplayMode.Animating)
            ' Centre of the view when the run starts, computed as the maximum minus half the span.
            ' Zoom steps scale around this fixed point, not around the current centre. Example:
            ' MinReal -2 and MaxReal 1 give 1 - 3/2 = -0.5.
            Dim descaledcenterXcoord As Double = AppHost.GetForms().GetMainForm().ActiveFractal.MaxReal - (AppHost.GetForms().GetMainForm().ActiveFractal.MaxReal - AppHost.GetForms().GetMainForm().ActiveFractal.MinReal) / 2
            Dim descaledcenterYcoord As Double = AppHost.GetForms().GetMainForm().ActiveFractal.MaxImaginary - (AppHost.GetForms().GetMainForm().ActiveFractal.MaxImaginary - AppHost.GetForms().GetMainForm().ActiveFractal.MinImaginary) / 2
            Dim xoffset As Double = 0
            Dim yoffset As Double = 0
            Dim chosencornercoord1 As Double = 0
            Dim chosencornercoord2 As Double = 0
            Dim canvaswidth As Integer = AppHost.GetForms().GetMainForm().ActiveFractal.Canvas.Width
            Dim canvasheight As Integer = AppHost.GetForms().GetMainForm().ActiveFractal.Canvas.Height
            ' Width-to-height ratio of the fractal canvas, so that zoom steps shrink both axes by
            ' the same factor; for example, 800x600 gives 1.333.
            Dim chosenaspectratio As Double = canvaswidth / canvasheight
            Dim zoomX As Double = 0
            Dim zoomY As Double = 0
            Dim prograph2 As Integer = 0
            ' Becomes True once IsPrecisionLimit rejects a proposed zoom. Nothing in the loop sets
            ' it back, so zooming stays off for the rest of this run.
            Dim moving As Boolean = False
            Dim initialDeltaX As Double = 0
            Dim initialDeltaY As Double = 0
            ' Span of the view at the start. The pan branch rebuilds one edge from the other using
            ' these values, which keeps the span equal to this starting size.
            Dim chosenportionwidth As Double = AppHost.GetForms().GetMainForm().ActiveFractal.MaxReal - AppHost.GetForms().GetMainForm().ActiveFractal.MinReal
            Dim chosenportionheight As Double = AppHost.GetForms().GetMainForm().ActiveFractal.MaxImaginary - AppHost.GetForms().GetMainForm().ActiveFractal.MinImaginary
            Dim centerDeltaX As Double = 0
            Dim centerDeltaY As Double = 0
            Dim offsetDeltaX As Double = 0
            Dim offsetDeltaY As Double = 0
            Dim radiusDelta As Double = 0
            ' Smallest preview radius allowed when shrinking it.
            Dim coordincre As Double = 0.000001
            Dim radiusX As Double = 0
            Dim radiusY As Double = 0
            ' Read from the same Mode2 property as the test below, so at this point both image
            ' blocks either run together or are both skipped.
            Dim currSetting As KindTextConverter.ItemKind = AppHost.GetForms().GetMainForm().ActiveFractal.Mode2
            Dim zoomratio As Double = 1
            Dim previewDeltaX As Double = 0
            Dim previewDeltaY As Double = 0
            Dim previewLimitX As Double = 0
            Dim previewLimitY As Double = 0
            Dim previewAspectRatio As Double = 0
            Dim addXcoord As Double
            Dim rotationDegrees As Double
            Dim firstimage As Bitmap = Nothing
            Dim secondimage As Bitmap = Nothing
            Dim currentKind As FractalKind
            Dim zoomratiotext As String
            Dim currentStateText As String

            ' In image mode the source image is loaded only to read its width-to-height ratio and
            ' is disposed straight away; for example, 1024x512 gives 2. previewAspectRatio limits
            ' vertical preview travel and zoomratio shapes the preview radius. Outside image mode,
            ' zoomratio stays 1.
            If AppHost.GetForms().GetMainForm().ActiveFractal.Mode2 = KindTextConverter.ItemKind.Image Then
                firstimage = LoadSourceImage()
                previewAspectRatio = firstimage.Size.Width / firstimage.Size.Height
                If Not IsNothing(firstimage) Then firstimage.Dispose()
            End If
            If currSetting = KindTextConverter.ItemKind.Image Then
                secondimage = LoadSourceImage()
                zoomratio = secondimage.Size.Width / secondimage.Size.Height
                If Not IsNothing(secondimage) Then secondimage.Dispose()
            End If
            ' Snapshot of every parameter that affects the image. Doubles use the "R" round-trip
            ' format, so even a 1e-8 step changes the text. The interior colour appears only when
            ' UseInteriorColor is set, and the block of image-mode fields only when Mode2 is not
            ' None. The loop compares a fresh snapshot against this one to decide whether to
            ' render.
            zoomratiotext = " - " & AppHost.GetForms().GetMainForm().ActiveFractal.MinReal.ToString("R", LocalizationSettings._secondaryCulture) &
                " - " & AppHost.GetForms().GetMainForm().ActiveFractal.MaxReal.ToString("R", LocalizationSettings._secondaryCulture) &
                " - " & AppHost.GetForms().GetMainForm().ActiveFractal.MinImaginary.ToString("R", LocalizationSettings._secondaryCulture) &
                " - " & AppHost.GetForms().GetMainForm().ActiveFractal.MaxImaginary.ToString("R", LocalizationSettings._secondaryCulture) &
                " - " & AppHost.GetForms().GetMainForm().ActiveFractal.MaxIterations &
                " - " & UCase(AppHost.GetForms().GetMainForm().ActiveFractal.Palette.GetName()) &
                " - " & AppHost.GetForms().GetMainForm().ActiveFractal.PaletteOffset &
                IIf(AppHost.GetForms().GetMainForm().ActiveFractal.UseInteriorColor, " - " & ColorPalettes.FormatColor(AppHost.GetForms().GetMainForm().ActiveFractal.InteriorColor, False, True), String.Empty) &
                IIf(AppHost.GetForms().GetMainForm().ActiveFractal.Mode2 <> KindTextConverter.ItemKind.None, " - " & CByte(AppHost.GetForms().GetMainForm().ActiveFractal.Mode2) &
                    " - " & AppHost.GetForms().GetMainForm().ActiveFractal.SelectionRadius &
                    " - " & ColorPalettes.FormatColor(AppHost.GetForms().GetMainForm().ActiveFractal.FallbackColor, False, True) &
                    " - " & AppHost.GetForms().GetMainForm().ActiveFractal.BitmapFileName &
                    " - " & AppHost.GetForms().GetMainForm().ActiveFractal.ColorMap.GetName() &
                    " - " & RootLocator.FormatComplex(AppHost.GetForms().GetMainForm().ActiveFractal.Preview), String.Empty) &
                " - " & AppHost.GetForms().GetMainForm().ActiveFractal.ActiveTool.ToString() &
                " - " & AppHost.GetForms().GetMainForm().ActiveFractal.Exponent.ToString("R", LocalizationSettings._secondaryCulture) &
                " - " & RootLocator.FormatComplex(AppHost.GetForms().GetMainForm().ActiveFractal.Offset) &
                " - " & RootLocator.FormatComplex(AppHost.GetForms().GetMainForm().ActiveFractal.InitialValue) &
                " - " & RootLocator.FormatComplex(AppHost.GetForms().GetMainForm().ActiveFractal.Relaxation) &
                " - " & RootLocator.FormatComplex(AppHost.GetForms().GetMainForm().ActiveFractal.Momentum) &
                " - " & RootLocator.FormatRoots(AppHost.GetForms().GetMainForm().ActiveFractal.Roots) &
                " - " & String.Empty &
                " - " & String.Empty
            currentStateText = String.Empty
            ' Each pass applies one step for each checked row, then renders if anything changed.
            ' The shown code adds no delay between passes, so the step per pass sets the speed of
            ' the animation.
            Do
                ' Handles pending window messages, including a second press of the button. Without
                ' this call the caption could not change and the loop would not end.
                System.Windows.Forms.Application.DoEvents()

                ' The stop branch has restored the idle caption, so the run shuts down and the
                ' loop is left. Changes already applied to ActiveFractal stay in place.
                If UCase(GetButton62().Text) = UCase(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)) Then
                    ApplyTabState(DisplayMode.Animating)
                    SwitchEditing(False)
                    Exit Do
                End If
                ' Only checked rows act. A row's Text names the tab it belongs to, and column 1
                ' names the parameter, matched against the first word of that tab's label.
                For Each item As System.Windows.Forms.ListViewItem In GetListView63().CheckedItems
                    If item.Text = GetTabGeneral().Text Then
                        Dim subItemText As String = item.SubItems(1).Text
                        ' Strings.Left with a length of InStr(...) - 1 keeps the text before the
                        ' first space. Each label must contain a space: otherwise InStr returns 0,
                        ' and Left rejects the resulting length of -1.
                        If subItemText = Strings.Left(GetLabel74().Text, InStr(GetLabel74().Text, " ") - 1) Then
                            ' The palette offset cycles. A zero step, or a step of exactly one
                            ' palette length in either direction, leaves the colouring unchanged
                            ' and is skipped. A sum that reaches or passes the length wraps by
                            ' subtracting it: with length 256, offset 250 and step 10, the sum of
                            ' 260 becomes 260 - 256 = 4.
                            If GetHScrollBar73().Value <> 0 And Math.Abs(GetHScrollBar73().Value) <> AppHost.GetForms().GetMainForm().ActiveFractal.Palette.GetLength() Then
                                If AppHost.GetForms().GetMainForm().ActiveFractal.PaletteOffset + GetHScrollBar73().Value < AppHost.GetForms().GetMainForm().ActiveFractal.Palette.GetLength() Then
                                    AppHost.GetForms().GetMainForm().ActiveFractal.PaletteOffset += GetHScrollBar73().Value
                                Else
                                    AppHost.GetForms().GetMainForm().ActiveFractal.PaletteOffset = AppHost.GetForms().GetMainForm().ActiveFractal.PaletteOffset + GetHScrollBar73().Value - AppHost.GetForms().GetMainForm().ActiveFractal.Palette.GetLength()
                                End If
                            End If
                        ElseIf subItemText = Strings.Left(GetLabel16().Text, InStr(GetLabel16().Text, " ") - 1) Then
                            If GetHScrollBar13().Value <> 0 Then
                                ' Iterations move by the scroll value within 0 to _bestScore. The
                                ' CDbl conversions keep the sum from overflowing Integer. A count
                                ' below _bestScore whose sum would exceed it is set to _bestScore,
                                ' and a positive count whose sum would drop below zero is set to
                                ' 0. If the count is already 0 and the step is negative, the sum
                                ' stays negative, and the guard below leaves MaxIterations
                                ' unchanged.
                                If AppHost.GetForms().GetMainForm().ActiveFractal.MaxIterations < _bestScore And CDbl(AppHost.GetForms().GetMainForm().ActiveFractal.MaxIterations) + CDbl(GetHScrollBar13().Value) > _bestScore Then
                                    addXcoord = _bestScore
                                ElseIf AppHost.GetForms().GetMainForm().ActiveFractal.MaxIterations > 0 And AppHost.GetForms().GetMainForm().ActiveFractal.MaxIterations + GetHScrollBar13().Value < 0 Then
                                    addXcoord = 0
                                Else
                                    addXcoord = AppHost.GetForms().GetMainForm().ActiveFractal.MaxIterations + GetHScrollBar13().Value
                                End If
                                If addXcoord >= 0 Then AppHost.GetForms().GetMainForm().ActiveFractal.MaxIterations = CInt(addXcoord)
                            End If
                        ElseIf subItemText = Strings.Left(GetLabel14().Text, InStr(GetLabel14().Text, " ") - 1) Then
                            ' Zoom: a positive value p shrinks the view and a negative one
                            ' enlarges it. The new pixel box is w - p wide and h - p/aspect tall,
                            ' which keeps the aspect ratio. Each pass maps that box back to
                            ' complex bounds around the starting centre. The steps compound,
                            ' because zoomX and zoomY are recomputed from the current bounds on
                            ' every pass.
                            If GetHScrollBar12().Value <> 0 And Not moving Then
                                ' A p equal to the canvas width would give a box of zero width, so
                                ' it is held at w - 1 instead.
                                prograph2 = CInt(IIf(GetHScrollBar12().Value = canvaswidth, GetHScrollBar12().Value - 1, GetHScrollBar12().Value))
                                ' xoffset reduces to p/2 and yoffset to p/(2*aspect). So
                                ' chosencornercoord1 - xoffset equals w - p, and
                                ' chosencornercoord2 - yoffset equals h - p/aspect, which is the
                                ' new box size in pixels.
                                xoffset = canvaswidth / 2 - (canvaswidth - prograph2) / 2
                                yoffset = canvasheight / 2 - (canvasheight - prograph2 / chosenaspectratio) / 2
                                chosencornercoord1 = xoffset + canvaswidth - prograph2
                                chosencornercoord2 = yoffset + (canvasheight - prograph2 / chosenaspectratio)
                                ' Complex units per pixel for the current view. Example: w = 800,
                                ' h = 600 and p = 80 give a box of 720 x 540, so each span is
                                ' multiplied by 720/800 = 0.9 on every pass; p = -80 multiplies it
                                ' by 1.1 instead.
                                zoomX = (AppHost.GetForms().GetMainForm().ActiveFractal.MaxReal - AppHost.GetForms().GetMainForm().ActiveFractal.MinReal) / canvaswidth
                                zoomY = (AppHost.GetForms().GetMainForm().ActiveFractal.MaxImaginary - AppHost.GetForms().GetMainForm().ActiveFractal.MinImaginary) / canvasheight
                                ' Asks ActiveFractal whether the proposed bounds are too narrow,
                                ' passing imaginary min and max, then real min and max. The bounds
                                ' are written back only if it says no.
                                moving = AppHost.GetForms().GetMainForm().ActiveFractal.IsPrecisionLimit(descaledcenterYcoord - (chosencornercoord2 - yoffset) / 2 * zoomY, descaledcenterYcoord + (chosencornercoord2 - yoffset) / 2 * zoomY, descaledcenterXcoord - (chosencornercoord1 - xoffset) / 2 * zoomX, descaledcenterXcoord + (chosencornercoord1 - xoffset) / 2 * zoomX)
                                If Not moving Then
                                    AppHost.GetForms().GetMainForm().ActiveFractal.MinImaginary = descaledcenterYcoord - (chosencornercoord2 - yoffset) / 2 * zoomY
                                    AppHost.GetForms().GetMainForm().ActiveFractal.MaxImaginary = descaledcenterYcoord + (chosencornercoord2 - yoffset) / 2 * zoomY
                                    AppHost.GetForms().GetMainForm().ActiveFractal.MinReal = descaledcenterXcoord - (chosencornercoord1 - xoffset) / 2 * zoomX
                                    AppHost.GetForms().GetMainForm().ActiveFractal.MaxReal = descaledcenterXcoord + (chosencornercoord1 - xoffset) / 2 * zoomX
                                End If
                            End If
                            ' After the limit is hit, the fractal's Icon is set again on every
                            ' pass that reaches this row.
                            If moving Then AppHost.GetForms().GetMainForm().ActiveFractal.Icon = LocalizedResources.GetIcon03()
                        ElseIf subItemText = Strings.Left(GetLabel10().Text, InStr(GetLabel10().Text, " ") - 1) Then
                            If GetHScrollBar9().Value <> 0 Then
                                ' A nonzero exponent step first replaces MANDELBROT2 with
                                ' MANDELBROT and JULIA2 with JULIA; any other tool is left as it
                                ' is.
                                If AppHost.GetForms().GetMainForm().ActiveFractal.ActiveTool = FractalKind.MANDELBROT2 Then
                                    AppHost.GetForms().GetMainForm().ActiveFractal.ActiveTool = FractalKind.MANDELBROT
                                ElseIf AppHost.GetForms().GetMainForm().ActiveFractal.ActiveTool = FractalKind.JULIA2 Then
                                    AppHost.GetForms().GetMainForm().ActiveFractal.ActiveTool = FractalKind.JULIA
                                End If
                                ' The exponent moves by value/100 per pass and is clamped to plus
                                ' or minus _bestScore; for example, a value of 25 adds 0.25.
                                AppHost.GetForms().GetMainForm().ActiveFractal.Exponent = Math.Max(Math.Min(AppHost.GetForms().GetMainForm().ActiveFractal.Exponent + GetHScrollBar9().Value / stepDivisor, _bestScore), -_bestScore)
                            End If
                        ElseIf subItemText = Strings.Left(GetLabel54().Text, InStr(GetLabel54().Text, " ") - 1) Then
                            If GetHScrollBar53().Value <> 0 Then
                                ' The rotation is value/100 degrees, with the sign flipped, so 500
                                ' gives -5 degrees. Zero and exactly plus or minus 360 degrees are
                                ' skipped, because they leave the roots where they are. The roots
                                ' go through OffsetRoots with the current view centre. RotateRoots
                                ' receives the angle in radians, degrees times pi/180, so -5
                                ' becomes about -0.0873.
                                rotationDegrees = -GetHScrollBar53().Value / stepDivisor
                                If rotationDegrees <> 0 And Math.Abs(rotationDegrees) <> 360 Then
                                    RootLocator.RotateRoots(AppHost.GetForms().GetMainForm().ActiveFractal.Roots, RootLocator.OffsetRoots(AppHost.GetForms().GetMainForm().ActiveFractal.Roots, New Complex(AppHost.GetForms().GetMainForm().ActiveFractal.MaxReal - (AppHost.GetForms().GetMainForm().ActiveFractal.MaxReal - AppHost.GetForms().GetMainForm().ActiveFractal.MinReal) / 2, AppHost.GetForms().GetMainForm().ActiveFractal.MaxImaginary - (AppHost.GetForms().GetMainForm().ActiveFractal.MaxImaginary - AppHost.GetForms().GetMainForm().ActiveFractal.MinImaginary) / 2)), rotationDegrees * 0.017453292519943295)
                                End If
                            End If
                        End If
                    ElseIf item.Text = GetTabPage56().Text Then
                        Dim previewSubItemText As String = item.SubItems(1).Text
                        ' Preview radius. GetZoomScale and GetInverseZoomScale give the starting
                        ' half-extents for the current mode and zoomratio. The value/1e6 step is
                        ' applied to one axis, and the other axis is derived from it through the
                        ' ratio.
                        If previewSubItemText = Strings.Left(GetLabel59().Text, InStr(GetLabel59().Text, " ") - 1) Then
                            If GetHScrollBar60().Value <> 0 Then
                                radiusX = GetZoomScale(CByte(currSetting), zoomratio)
                                radiusY = GetInverseZoomScale(CByte(currSetting), zoomratio)
                                radiusDelta = GetHScrollBar60().Value / fineDivisor
                                ' A zoomratio of 1 or more means a wide or square source, so the
                                ' horizontal radius leads. It is clamped to the range coordincre
                                ' to _defaultSize and stored as SelectionRadius. radiusY then
                                ' follows as radiusX / zoomratio; for example, a ratio of 2 with
                                ' radiusX 0.5 gives 0.25.
                                If zoomratio >= 1 Then
                                    If radiusX + radiusDelta >= _defaultSize Then
                                        radiusX = _defaultSize
                                        AppHost.GetForms().GetMainForm().ActiveFractal.SelectionRadius = radiusX
                                    ElseIf radiusX + radiusDelta <= coordincre Then
                                        radiusX = coordincre
                                        AppHost.GetForms().GetMainForm().ActiveFractal.SelectionRadius = radiusX
                                    ElseIf radiusDelta <> 0 Then
                                        radiusX += radiusDelta
                                        AppHost.GetForms().GetMainForm().ActiveFractal.SelectionRadius = radiusX
                                    End If
                                    radiusY = radiusX / zoomratio
                                Else
                                    ' For a tall source the vertical radius leads instead. It is
                                    ' clamped the same way, and radiusX is then radiusY *
                                    ' zoomratio.
                                    If radiusY + radiusDelta >= _defaultSize Then
                                        radiusY = _defaultSize
                                        AppHost.GetForms().GetMainForm().ActiveFractal.SelectionRadius = radiusY
                                    ElseIf radiusY + radiusDelta <= coordincre Then
                                        radiusY = coordincre
                                        AppHost.GetForms().GetMainForm().ActiveFractal.SelectionRadius = radiusY
                                    ElseIf radiusDelta <> 0 Then
                                        radiusY += radiusDelta
                                        AppHost.GetForms().GetMainForm().ActiveFractal.SelectionRadius = radiusY
                                    End If
                                    radiusX = radiusY * zoomratio
                                End If
                                ' Keeps the whole preview box inside plus or minus _defaultSize
                                ' after a radius change. On any axis where the centre plus or
                                ' minus the radius would cross that limit, the centre is pulled
                                ' back in.
                                If AppHost.GetForms().GetMainForm().ActiveFractal.Preview.GetReal() < -_defaultSize + radiusX Then
                                    AppHost.GetForms().GetMainForm().ActiveFractal.Preview = New Complex(-_defaultSize + radiusX, AppHost.GetForms().GetMainForm().ActiveFractal.Preview.GetImaginary())
                                ElseIf AppHost.GetForms().GetMainForm().ActiveFractal.Preview.GetReal() > _defaultSize - radiusX Then
                                    AppHost.GetForms().GetMainForm().ActiveFractal.Preview = New Complex(_defaultSize - radiusX, AppHost.GetForms().GetMainForm().ActiveFractal.Preview.GetImaginary())
                                End If
                                If AppHost.GetForms().GetMainForm().ActiveFractal.Preview.GetImaginary() < -_defaultSize + radiusY Then
                                    AppHost.GetForms().GetMainForm().ActiveFractal.Preview = New Complex(AppHost.GetForms().GetMainForm().ActiveFractal.Preview.GetReal(), -_defaultSize + radiusY)
                                ElseIf AppHost.GetForms().GetMainForm().ActiveFractal.Preview.GetImaginary() > _defaultSize - radiusY Then
                                    AppHost.GetForms().GetMainForm().ActiveFractal.Preview = New Complex(AppHost.GetForms().GetMainForm().ActiveFractal.Preview.GetReal(), _defaultSize - radiusY)
                                End If
                            End If
                        ElseIf previewSubItemText = Strings.Left(GetLabel70().Text, InStr(GetLabel70().Text, " ") - 1) & " " & Strings.Left(GetLabel68().Text, InStr(GetLabel68().Text, " ") - 1) Then
                            ' Preview position. The row name for this case joins the first words
                            ' of both labels with a space. Each axis may travel up to _defaultSize
                            ' minus the radius. In image mode the vertical radius is
                            ' SelectionRadius divided by the image's aspect ratio, which matches
                            ' the way the radius branch derives radiusY.
                            If GetHScrollBar69().Value <> 0 Or GetHScrollBar71().Value <> 0 Then
                                previewLimitX = _defaultSize - AppHost.GetForms().GetMainForm().ActiveFractal.SelectionRadius
                                previewLimitY = _defaultSize - AppHost.GetForms().GetMainForm().ActiveFractal.SelectionRadius
                                If AppHost.GetForms().GetMainForm().ActiveFractal.Mode2 = KindTextConverter.ItemKind.Image Then
                                    previewLimitY = _defaultSize - AppHost.GetForms().GetMainForm().ActiveFractal.SelectionRadius / previewAspectRatio
                                End If
                                ' Each step is value/1e6. A move that would reach or pass a limit
                                ' snaps to that limit instead; for example, with a limit of 1.5, a
                                ' real part of 1.49999 and a step of 0.00002 give exactly 1.5.
                                previewDeltaX = GetHScrollBar69().Value / fineDivisor
                                previewDeltaY = GetHScrollBar71().Value / fineDivisor
                                If AppHost.GetForms().GetMainForm().ActiveFractal.Preview.GetReal() + previewDeltaX >= previewLimitX Then
                                    AppHost.GetForms().GetMainForm().ActiveFractal.Preview = New Complex(previewLimitX, AppHost.GetForms().GetMainForm().ActiveFractal.Preview.GetImaginary())
                                ElseIf AppHost.GetForms().GetMainForm().ActiveFractal.Preview.GetReal() + previewDeltaX <= -previewLimitX Then
                                    AppHost.GetForms().GetMainForm().ActiveFractal.Preview = New Complex(-previewLimitX, AppHost.GetForms().GetMainForm().ActiveFractal.Preview.GetImaginary())
                                ElseIf previewDeltaX <> 0 Then
                                    AppHost.GetForms().GetMainForm().ActiveFractal.Preview = New Complex(AppHost.GetForms().GetMainForm().ActiveFractal.Preview.GetReal() + previewDeltaX, AppHost.GetForms().GetMainForm().ActiveFractal.Preview.GetImaginary())
                                End If
                                If AppHost.GetForms().GetMainForm().ActiveFractal.Preview.GetImaginary() + previewDeltaY >= previewLimitY Then
                                    AppHost.GetForms().GetMainForm().ActiveFractal.Preview = New Complex(AppHost.GetForms().GetMainForm().ActiveFractal.Preview.GetReal(), previewLimitY)
                                ElseIf AppHost.GetForms().GetMainForm().ActiveFractal.Preview.GetImaginary() + previewDeltaY <= -previewLimitY Then
                                    AppHost.GetForms().GetMainForm().ActiveFractal.Preview = New Complex(AppHost.GetForms().GetMainForm().ActiveFractal.Preview.GetReal(), -previewLimitY)
                                ElseIf previewDeltaY <> 0 Then
                                    AppHost.GetForms().GetMainForm().ActiveFractal.Preview = New Complex(AppHost.GetForms().GetMainForm().ActiveFractal.Preview.GetReal(), AppHost.GetForms().GetMainForm().ActiveFractal.Preview.GetImaginary() + previewDeltaY)
                                End If
                            End If
                        End If
                    Else
                        Dim itemText As String = item.Text
                        If itemText = GetTabInitial().Text Then
                            If GetHScrollBar20().Value <> 0 Or GetHScrollBar22().Value <> 0 And item.Checked Then
                                Dim linkedItem As ListViewItem = Nothing
                                Dim foundItems() As ListViewItem = New ListViewItem() {}
                                ' Items.Find matches the item's Name key, not its Text. A linked
                                ' row is used only when exactly one item matches.
                                foundItems = GetListView63().Items.Find(GetTabConstantC().Text, False)
                                If foundItems.Length = 1 Then linkedItem = foundItems(0)
                                If Not IsNothing(linkedItem) AndAlso linkedItem.Checked AndAlso linkedItem.SubItems(2).Text <> Nothing Then
                                    ' Yes drops this initial-value row entirely, unchecking it and
                                    ' removing it from the list, then moves on to the next row. No
                                    ' unchecks the constant row and lets this row's step go ahead.
                                    Select Case MsgBox(LocalizationSettings.Resources.GetString("MoveAffectedX", LocalizationSettings._primaryCulture), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, LocalizationSettings.Resources.GetString("MessageBoxTitle", LocalizationSettings._primaryCulture))
                                        Case MsgBoxResult.Yes
                                            item.Checked = False
                                            GetListView63().Items.Remove(item)
                                            Continue For
                                        Case MsgBoxResult.No
                                            linkedItem.Checked = False
                                    End Select
                                End If
                                ' The initial value moves by value/1e8 per pass on each axis. Each
                                ' part snaps to plus or minus _bestScore when it would reach or
                                ' pass that bound.
                                initialDeltaX = GetHScrollBar20().Value / coarseDivisor
                                initialDeltaY = GetHScrollBar22().Value / coarseDivisor
                                If AppHost.GetForms().GetMainForm().ActiveFractal.InitialValue.GetReal() + initialDeltaX >= _bestScore Then
                                    AppHost.GetForms().GetMainForm().ActiveFractal.InitialValue = New Complex(_bestScore, AppHost.GetForms().GetMainForm().ActiveFractal.InitialValue.GetImaginary())
                                ElseIf AppHost.GetForms().GetMainForm().ActiveFractal.InitialValue.GetReal() + initialDeltaX <= -_bestScore Then
                                    AppHost.GetForms().GetMainForm().ActiveFractal.InitialValue = New Complex(-_bestScore, AppHost.GetForms().GetMainForm().ActiveFractal.InitialValue.GetImaginary())
                                ElseIf initialDeltaX <> 0 Then
                                    AppHost.GetForms().GetMainForm().ActiveFractal.InitialValue = New Complex(AppHost.GetForms().GetMainForm().ActiveFractal.InitialValue.GetReal() + initialDeltaX, AppHost.GetForms().GetMainForm().ActiveFractal.InitialValue.GetImaginary())
                                End If
                                If AppHost.GetForms().GetMainForm().ActiveFractal.InitialValue.GetImaginary() + initialDeltaY >= _bestScore Then
                                    AppHost.GetForms().GetMainForm().ActiveFractal.InitialValue = New Complex(AppHost.GetForms().GetMainForm().ActiveFractal.InitialValue.GetReal(), _bestScore)
                                ElseIf AppHost.GetForms().GetMainForm().ActiveFractal.InitialValue.GetImaginary() + initialDeltaY <= -_bestScore Then
                                    AppHost.GetForms().GetMainForm().ActiveFractal.InitialValue = New Complex(AppHost.GetForms().GetMainForm().ActiveFractal.InitialValue.GetReal(), -_bestScore)
                                ElseIf initialDeltaY <> 0 Then
                                    AppHost.GetForms().GetMainForm().ActiveFractal.InitialValue = New Complex(AppHost.GetForms().GetMainForm().ActiveFractal.InitialValue.GetReal(), AppHost.GetForms().GetMainForm().ActiveFractal.InitialValue.GetImaginary() + initialDeltaY)
                                End If
                            End If
                        ElseIf itemText = GetCentroTab().Text Then
                            If GetIncrementXBar().Value <> 0 Or GetIncrementYBar().Value <> 0 Then
                                centerDeltaX = GetIncrementXBar().Value / coarseDivisor
                                centerDeltaY = GetIncrementYBar().Value / coarseDivisor
                                ' Pan. The edge whose clamped new position lies farther from zero
                                ' is set first, within plus or minus _bestScore. The opposite edge
                                ' is then rebuilt from the starting span, so a pan pressed against
                                ' the bound stops instead of squeezing the view. When both
                                ' distances are equal, both edges shift by the delta. Example:
                                ' MinReal -2, MaxReal 0.5 and a delta of 0.1 give |-1.9| > |0.6|,
                                ' so MinReal becomes -1.9 and MaxReal becomes -1.9 + 2.5 = 0.6.
                                If Math.Abs(Math.Max(AppHost.GetForms().GetMainForm().ActiveFractal.MinReal + centerDeltaX, -_bestScore)) > Math.Abs(Math.Min(AppHost.GetForms().GetMainForm().ActiveFractal.MaxReal + centerDeltaX, _bestScore)) Then
                                    AppHost.GetForms().GetMainForm().ActiveFractal.MinReal = Math.Max(AppHost.GetForms().GetMainForm().ActiveFractal.MinReal + centerDeltaX, -_bestScore)
                                    AppHost.GetForms().GetMainForm().ActiveFractal.MaxReal = AppHost.GetForms().GetMainForm().ActiveFractal.MinReal + chosenportionwidth
                                ElseIf Math.Abs(Math.Max(AppHost.GetForms().GetMainForm().ActiveFractal.MinReal + centerDeltaX, -_bestScore)) < Math.Abs(Math.Min(AppHost.GetForms().GetMainForm().ActiveFractal.MaxReal + centerDeltaX, _bestScore)) Then
                                    AppHost.GetForms().GetMainForm().ActiveFractal.MaxReal = Math.Min(AppHost.GetForms().GetMainForm().ActiveFractal.MaxReal + centerDeltaX, _bestScore)
                                    AppHost.GetForms().GetMainForm().ActiveFractal.MinReal = AppHost.GetForms().GetMainForm().ActiveFractal.MaxReal - chosenportionwidth
                                Else
                                    AppHost.GetForms().GetMainForm().ActiveFractal.MinReal += centerDeltaX
                                    AppHost.GetForms().GetMainForm().ActiveFractal.MaxReal += centerDeltaX
                                End If
                                ' Applies the same rule to the imaginary axis, using
                                ' chosenportionheight.
                                If Math.Abs(Math.Max(AppHost.GetForms().GetMainForm().ActiveFractal.MinImaginary + centerDeltaY, -_bestScore)) > Math.Abs(Math.Min(AppHost.GetForms().GetMainForm().ActiveFractal.MaxImaginary + centerDeltaY, _bestScore)) Then
                                    AppHost.GetForms().GetMainForm().ActiveFractal.MinImaginary = Math.Max(AppHost.GetForms().GetMainForm().ActiveFractal.MinImaginary + centerDeltaY, -_bestScore)
                                    AppHost.GetForms().GetMainForm().ActiveFractal.MaxImaginary = AppHost.GetForms().GetMainForm().ActiveFractal.MinImaginary + chosenportionheight
                                ElseIf Math.Abs(Math.Max(AppHost.GetForms().GetMainForm().ActiveFractal.MinImaginary + centerDeltaY, -_bestScore)) < Math.Abs(Math.Min(AppHost.GetForms().GetMainForm().ActiveFractal.MaxImaginary + centerDeltaY, _bestScore)) Then
                                    AppHost.GetForms().GetMainForm().ActiveFractal.MaxImaginary = Math.Min(AppHost.GetForms().GetMainForm().ActiveFractal.MaxImaginary + centerDeltaY, _bestScore)
                                    AppHost.GetForms().GetMainForm().ActiveFractal.MinImaginary = AppHost.GetForms().GetMainForm().ActiveFractal.MaxImaginary - chosenportionheight
                                Else
                                    AppHost.GetForms().GetMainForm().ActiveFractal.MinImaginary += centerDeltaY
                                    AppHost.GetForms().GetMainForm().ActiveFractal.MaxImaginary += centerDeltaY
                                End If
                            End If
                        ElseIf itemText = GetTabConstantC().Text Then
                            ' Offset row. This mirrors the initial-value prompt: it looks up the
                            ' checked initial row, and Yes unchecks that row, while No unchecks
                            ' this one and skips its step.
                            If (GetHScrollBar26().Value <> 0 Or GetHScrollBar28().Value <> 0) And item.Checked Then
                                Dim linkedItem As ListViewItem = Nothing
                                Dim foundItems() As ListViewItem = New ListViewItem() {}
                                foundItems = GetListView63().Items.Find(GetTabInitial().Text, False)
                                If foundItems.Length = 1 Then linkedItem = foundItems(0)
                                If Not IsNothing(linkedItem) AndAlso linkedItem.Checked AndAlso linkedItem.SubItems(2).Text <> Nothing Then
                                    Select Case MsgBox(LocalizationSettings.Resources.GetString("MoveAffectedX", LocalizationSettings._primaryCulture), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, LocalizationSettings.Resources.GetString("MessageBoxTitle", LocalizationSettings._primaryCulture))
                                        Case MsgBoxResult.Yes
                                            linkedItem.Checked = False
                                        Case MsgBoxResult.No
                                            item.Checked = False
                                            Continue For
                                    End Select
                                End If
                                ' When FlagsHelper.IgnoresInitial is False for the active tool,
                                ' the initial-value row is taken out of the list. Select Case True
                                ' then checks the formula menu item for the first matching family,
                                ' among those that are Mandelbrot-type. Both operands of each And
                                ' are evaluated.
                                currentKind = AppHost.GetForms().GetMainForm().ActiveFractal.ActiveTool
                                If Not FlagsHelper.IgnoresInitial(currentKind) Then
                                    GetListView63().Items.Remove(linkedItem)
                                    Select Case True
                                        Case FlagsHelper.IsMandelbrotOrJulia(currentKind) And FlagsHelper.IsMandelbrotType(currentKind)
                                            AppHost.GetForms().GetMenuForm().GetFormulaMenuItem1().Checked = True
                                        Case FlagsHelper.IsPhoenix(currentKind) And FlagsHelper.IsMandelbrotType(currentKind)
                                            AppHost.GetForms().GetMenuForm().GetFormulaMenuItem2().Checked = True
                                        Case FlagsHelper.IsNova(currentKind) And FlagsHelper.IsMandelbrotType(currentKind)
                                            AppHost.GetForms().GetMenuForm().GetFormulaMenuItem3().Checked = True
                                        Case FlagsHelper.IsBurningShip(currentKind) And FlagsHelper.IsMandelbrotType(currentKind)
                                            AppHost.GetForms().GetMenuForm().GetFormulaMenuItem4().Checked = True
                                    End Select
                                End If
                                ' The offset moves by value/1e8 per pass, with each part snapping
                                ' to plus or minus _defaultSize rather than _bestScore.
                                offsetDeltaX = GetHScrollBar26().Value / coarseDivisor
                                offsetDeltaY = GetHScrollBar28().Value / coarseDivisor
                                If AppHost.GetForms().GetMainForm().ActiveFractal.Offset.GetReal() + offsetDeltaX >= _defaultSize Then
                                    AppHost.GetForms().GetMainForm().ActiveFractal.Offset = New Complex(_defaultSize, AppHost.GetForms().GetMainForm().ActiveFractal.Offset.GetImaginary())
                                ElseIf AppHost.GetForms().GetMainForm().ActiveFractal.Offset.GetReal() + offsetDeltaX <= -_defaultSize Then
                                    AppHost.GetForms().GetMainForm().ActiveFractal.Offset = New Complex(-_defaultSize, AppHost.GetForms().GetMainForm().ActiveFractal.Offset.GetImaginary())
                                ElseIf offsetDeltaX <> 0 Then
                                    AppHost.GetForms().GetMainForm().ActiveFractal.Offset = New Complex(AppHost.GetForms().GetMainForm().ActiveFractal.Offset.GetReal() + offsetDeltaX, AppHost.GetForms().GetMainForm().ActiveFractal.Offset.GetImaginary())
                                End If
                                If AppHost.GetForms().GetMainForm().ActiveFractal.Offset.GetImaginary() + offsetDeltaY >= _defaultSize Then
                                    AppHost.GetForms().GetMainForm().ActiveFractal.Offset = New Complex(AppHost.GetForms().GetMainForm().ActiveFractal.Offset.GetReal(), _defaultSize)
                                ElseIf AppHost.GetForms().GetMainForm().ActiveFractal.Offset.GetImaginary() + offsetDeltaY <= -_defaultSize Then
                                    AppHost.GetForms().GetMainForm().ActiveFractal.Offset = New Complex(AppHost.GetForms().GetMainForm().ActiveFractal.Offset.GetReal(), -_defaultSize)
                                ElseIf offsetDeltaY <> 0 Then
                                    AppHost.GetForms().GetMainForm().ActiveFractal.Offset = New Complex(AppHost.GetForms().GetMainForm().ActiveFractal.Offset.GetReal(), AppHost.GetForms().GetMainForm().ActiveFractal.Offset.GetImaginary() + offsetDeltaY)
                                End If
                            End If
                        ElseIf itemText = GetTabConstantD().Text Then
                            If GetHScrollBar35().Value <> 0 Or GetHScrollBar34().Value <> 0 Then
                                ' Momentum updates both parts in one expression: each part gets
                                ' value/1e8 and is held within plus or minus _bestScore by
                                ' Max(Min(...)). A zero step on one axis simply recomputes that
                                ' part, already within range, unchanged.
                                AppHost.GetForms().GetMainForm().ActiveFractal.Momentum = New Complex(Math.Max(Math.Min(AppHost.GetForms().GetMainForm().ActiveFractal.Momentum.GetReal() + GetHScrollBar35().Value / coarseDivisor, _bestScore), -_bestScore), Math.Max(Math.Min(AppHost.GetForms().GetMainForm().ActiveFractal.Momentum.GetImaginary() + GetHScrollBar34().Value / coarseDivisor, _bestScore), -_bestScore))
                            End If
                        ElseIf itemText = GetTabConstantR().Text Then
                            If GetHScrollBar41().Value <> 0 Or GetHScrollBar40().Value <> 0 Then
                                ' Relaxation takes the same clamped two-part step, using scroll
                                ' bars 41 and 40.
                                AppHost.GetForms().GetMainForm().ActiveFractal.Relaxation = New Complex(Math.Max(Math.Min(AppHost.GetForms().GetMainForm().ActiveFractal.Relaxation.GetReal() + GetHScrollBar41().Value / coarseDivisor, _bestScore), -_bestScore), Math.Max(Math.Min(AppHost.GetForms().GetMainForm().ActiveFractal.Relaxation.GetImaginary() + GetHScrollBar40().Value / coarseDivisor, _bestScore), -_bestScore))
                            End If
                        End If
                    End If
                Next
                ' Fresh snapshot in the same layout as the baseline. Any difference from the
                ' baseline means at least one parameter moved during this pass.
                currentStateText = " - " & AppHost.GetForms().GetMainForm().ActiveFractal.MinReal.ToString("R", LocalizationSettings._secondaryCulture) &
                    " - " & AppHost.GetForms().GetMainForm().ActiveFractal.MaxReal.ToString("R", LocalizationSettings._secondaryCulture) &
                    " - " & AppHost.GetForms().GetMainForm().ActiveFractal.MinImaginary.ToString("R", LocalizationSettings._secondaryCulture) &
                    " - " & AppHost.GetForms().GetMainForm().ActiveFractal.MaxImaginary.ToString("R", LocalizationSettings._secondaryCulture) &
                    " - " & AppHost.GetForms().GetMainForm().ActiveFractal.MaxIterations &
                    " - " & UCase(AppHost.GetForms().GetMainForm().ActiveFractal.Palette.GetName()) &
                    " - " & AppHost.GetForms().GetMainForm().ActiveFractal.PaletteOffset &
                    IIf(AppHost.GetForms().GetMainForm().ActiveFractal.UseInteriorColor, " - " & ColorPalettes.FormatColor(AppHost.GetForms().GetMainForm().ActiveFractal.InteriorColor, False, True), String.Empty) &
                    IIf(AppHost.GetForms().GetMainForm().ActiveFractal.Mode2 <> KindTextConverter.ItemKind.None, " - " & CByte(AppHost.GetForms().GetMainForm().ActiveFractal.Mode2) &
                        " - " & AppHost.GetForms().GetMainForm().ActiveFractal.SelectionRadius &
                        " - " & ColorPalettes.FormatColor(AppHost.GetForms().GetMainForm().ActiveFractal.FallbackColor, False, True) &
                        " - " & AppHost.GetForms().GetMainForm().ActiveFractal.BitmapFileName &
                        " - " & AppHost.GetForms().GetMainForm().ActiveFractal.ColorMap.GetName() &
                        " - " & RootLocator.FormatComplex(AppHost.GetForms().GetMainForm().ActiveFractal.Preview), String.Empty) &
                    " - " & AppHost.GetForms().GetMainForm().ActiveFractal.ActiveTool.ToString() &
                    " - " & AppHost.GetForms().GetMainForm().ActiveFractal.Exponent.ToString("R", LocalizationSettings._secondaryCulture) &
                    " - " & RootLocator.FormatComplex(AppHost.GetForms().GetMainForm().ActiveFractal.Offset) &
                    " - " & RootLocator.FormatComplex(AppHost.GetForms().GetMainForm().ActiveFractal.InitialValue) &
                    " - " & RootLocator.FormatComplex(AppHost.GetForms().GetMainForm().ActiveFractal.Relaxation) &
                    " - " & RootLocator.FormatComplex(AppHost.GetForms().GetMainForm().ActiveFractal.Momentum) &
                    " - " & RootLocator.FormatRoots(AppHost.GetForms().GetMainForm().ActiveFractal.Roots) &
                    " - " & String.Empty &
                    " - " & String.Empty

                ' Renders only when something changed, so a pass where every step was skipped or
                ' clamped to the same value does not redraw. The baseline is rebuilt after Render
                ' rather than copied from currentStateText, so it reflects the parameters as they
                ' stand after rendering.
                If zoomratiotext <> currentStateText Then
                    AppHost.GetForms().GetMainForm().ActiveFractal.Render(False, True, AppHost.GetForms().GetMainForm().GetRenderOption(), False)
                    zoomratiotext = " - " & AppHost.GetForms().GetMainForm().ActiveFractal.MinReal.ToString("R", LocalizationSettings._secondaryCulture) &
                        " - " & AppHost.GetForms().GetMainForm().ActiveFractal.MaxReal.ToString("R", LocalizationSettings._secondaryCulture) &
                        " - " & AppHost.GetForms().GetMainForm().ActiveFractal.MinImaginary.ToString("R", LocalizationSettings._secondaryCulture) &
                        " - " & AppHost.GetForms().GetMainForm().ActiveFractal.MaxImaginary.ToString("R", LocalizationSettings._secondaryCulture) &
                        " - " & AppHost.GetForms().GetMainForm().ActiveFractal.MaxIterations &
                        " - " & UCase(AppHost.GetForms().GetMainForm().ActiveFractal.Palette.GetName()) &
                        " - " & AppHost.GetForms().GetMainForm().ActiveFractal.PaletteOffset &
                        IIf(AppHost.GetForms().GetMainForm().ActiveFractal.UseInteriorColor, " - " & ColorPalettes.FormatColor(AppHost.GetForms().GetMainForm().ActiveFractal.InteriorColor, False, True), String.Empty) &
                        IIf(AppHost.GetForms().GetMainForm().ActiveFractal.Mode2 <> KindTextConverter.ItemKind.None, " - " & CByte(AppHost.GetForms().GetMainForm().ActiveFractal.Mode2) &
                            " - " & AppHost.GetForms().GetMainForm().ActiveFractal.SelectionRadius &
                            " - " & ColorPalettes.FormatColor(AppHost.GetForms().GetMainForm().ActiveFractal.FallbackColor, False, True) &
                            " - " & AppHost.GetForms().GetMainForm().ActiveFractal.BitmapFileName &
                            " - " & AppHost.GetForms().GetMainForm().ActiveFractal.ColorMap.GetName() &
                            " - " & RootLocator.FormatComplex(AppHost.GetForms().GetMainForm().ActiveFractal.Preview), String.Empty) &
                        " - " & AppHost.GetForms().GetMainForm().ActiveFractal.ActiveTool.ToString() &
                        " - " & AppHost.GetForms().GetMainForm().ActiveFractal.Exponent.ToString("R", LocalizationSettings._secondaryCulture) &
                        " - " & RootLocator.FormatComplex(AppHost.GetForms().GetMainForm().ActiveFractal.Offset) &
                        " - " & RootLocator.FormatComplex(AppHost.GetForms().GetMainForm().ActiveFractal.InitialValue) &
                        " - " & RootLocator.FormatComplex(AppHost.GetForms().GetMainForm().ActiveFractal.Relaxation) &
                        " - " & RootLocator.FormatComplex(AppHost.GetForms().GetMainForm().ActiveFractal.Momentum) &
                        " - " & RootLocator.FormatRoots(AppHost.GetForms().GetMainForm().ActiveFractal.Roots) &
                        " - " & String.Empty &
                        " - " & String.Empty
                End If
            Loop
        Else
            ' Stop request: sets CancelRequested and disables the list and the button, so nothing
            ' can be changed or pressed while the run winds down. Restoring the idle caption is
            ' what the running loop checks for on its next pass.
            CancelRequested = True
            GetListView63().Enabled = False
            GetButton62().Enabled = False
            GetButton62().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)
        End If
    End Sub
End Class
