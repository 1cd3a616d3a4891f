' Runs the form's interactive parameter animations, where each handler's button toggles between an
' idle caption and a running caption. On start, a handler switches the button to the running
' caption, locks the editor and loops, calling Application.DoEvents and then, while its scroll bar
' is off zero, stepping one fractal value and re-rendering. A second click on the same button is
' handled inside that DoEvents call: it sets CancelRequested, disables the controls and restores
' the idle caption. The loop sees the idle caption on its next pass, calls ApplyTabState and
' SwitchEditing(False), and exits. Several values are clamped to ±_bestScore, and boolean flags
' stop re-rendering once a value stays pinned at a limit.
Partial Friend NotInheritable Class ImageViewerForm
    Inherits System.Windows.Forms.Form

    'Habilita el botón si hay al menos una animación
    Private Sub HandleItemChecked(ByVal e As Object, ByVal s As ItemCheckedEventArgs)
        ' The whole handler is skipped while LocalizationSettings._showTerms is True, so neither
        ' the button nor the check box reacts to checks in that state.
        If LocalizationSettings._showTerms = False Then
            ' The button is only driven from the check count when no fractal is loaded and the
            ' list view is enabled; in every other case its Enabled state is left as it was.
            If IsNothing(AppHost.GetInstance().GetExplorer().Fractal) = True Then
                If GetListView63().Enabled = True Then
                    ' With three items checked the count is 3, so the button is enabled;
                    ' unchecking the last item drops the count to 0 and disables it again.
                    Me.GetButton62().Enabled = IIf(GetListView63().CheckedIndices.Count > 0, True, False)
                End If
            End If
            ' While _isInitialized is False and the "all" check box is ticked, unchecking any
            ' single item turns the box to Indeterminate. For example, with 4 items of which 3
            ' remain checked, 3 < 4 gives Indeterminate. The box is never set back to Checked
            ' here.
            If _isInitialized = False And GetCheckBox67().Checked = True Then
                If GetListView63().CheckedIndices.Count < GetListView63().Items.Count Then
                    GetCheckBox67().CheckState = CheckState.Indeterminate
                End If
            End If
        End If
    End Sub

#Region " Animación "

#Region " Animaciones de 1 parámetro "

#Region " Animación Rotar "

    ''' <summary>
    ''' Rotates the fractal's roots about the centre of the current view, by an angle read from
    ''' HScrollBar53 on every pass, until the same button is clicked again.
    ''' </summary>
    Private Sub OnRotateClick(ByVal e As Object, ByVal s As EventArgs)
        ' A zero-width or zero-height canvas means there is nothing to draw, so the click is
        ' ignored entirely. This guard comes before any caption change, so the button stays idle.
        If AppHost.GetInstance().GetExplorer().Viewer.Canvas.Width = 0 Or AppHost.GetInstance().GetExplorer().Viewer.Canvas.Height = 0 Then Exit Sub

        ' An idle caption means this click starts the animation; any other caption means the
        ' animation is already running and this click is the stop request handled in the Else
        ' branch. The comparison uses UCase, so caption case does not matter.
        If UCase(Me.GetButton55().Text) = UCase(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)) Then
            ' The caption is switched before the loop starts, because the loop uses the caption
            ' itself as its only stop signal.
            Me.GetButton55().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515358), LocalizationSettings._primaryCulture)
            CancelRequested = False
            SwitchEditing(True)
            ' The order here matters: editing is locked first, then the other tabs' images are
            ' reset, and then the tab state for rotation is applied. The same ApplyTabState call
            ' is repeated when the loop exits.
            ResetOtherTabImages(GetTabGeneral())
            ApplyTabState(DisplayMode.Rotation)

            Do
                ' DoEvents keeps the form responsive and is the only point where the stop click
                ' can run. Without it, the loop would never see the caption change and would never
                ' end.
                Application.DoEvents()
                ' The caption test comes right after DoEvents, so a stop processed during that
                ' call ends the loop before another render is started.
                If UCase(Me.GetButton55().Text) = UCase(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)) Then
                    ApplyTabState(DisplayMode.Rotation)
                    SwitchEditing(False)
                    Exit Do
                End If
                ' A scroll bar at zero means no motion. The loop then keeps spinning on DoEvents
                ' without rendering, waiting for the user to move the bar or press stop.
                If Me.GetHScrollBar53().Value <> 0 Then
                    ' The bar value is negated and divided by _increment to give degrees. With a
                    ' value of 5 and an _increment of 10, for example, the angle is -0.5°.
                    Dim angulo As Double = ((Me.GetHScrollBar53().Value * -1) / _increment)
                    ' An angle of 0 or exactly ±360 would leave the roots where they are, so the
                    ' rotation is skipped. A render still follows below.
                    If (angulo <> 0) And (Math.Abs(angulo) <> 360) Then
                        ' The pivot is the midpoint of the view: MaxReal minus half the width, and
                        ' MaxImaginary minus half the height. For a view from -2 to 2 on both
                        ' axes, that gives (0, 0). The roots located from that point are then
                        ' rotated by the angle, converted to radians with π/180.
                        RootLocator.Rotate(AppHost.GetInstance().GetExplorer().Fractal.Roots, RootLocator.Locate(AppHost.GetInstance().GetExplorer().Fractal.Roots, New Complex(AppHost.GetInstance().GetExplorer().Fractal.MaxReal - (AppHost.GetInstance().GetExplorer().Fractal.MaxReal - AppHost.GetInstance().GetExplorer().Fractal.MinReal) / 2, AppHost.GetInstance().GetExplorer().Fractal.MaxImaginary - (AppHost.GetInstance().GetExplorer().Fractal.MaxImaginary - AppHost.GetInstance().GetExplorer().Fractal.MinImaginary) / 2)), angulo * (Math.PI / 180))
                    End If
                    AppHost.GetInstance().GetExplorer().Fractal.Render(False, True, AppHost.GetInstance().GetExplorer().UseSmoothing(), False)
                End If
            Loop
        Else
            ' This is the stop path for a click during a running animation. The controls are
            ' disabled and the idle caption is restored here, and the running loop exits when it
            ' next sees that caption.
            CancelRequested = True
            Me.GetHScrollBar53().Enabled = False
            Me.GetButton55().Enabled = False
            Me.GetButton55().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)
        End If
    End Sub
#End Region
#Region "Animación cambiar color"

    ''' <summary>
    ''' Cycles the palette by adding HScrollBar73's value to PaletteOffset on every pass, wrapping
    ''' the offset around the palette's colour count, and re-renders after each step.
    ''' </summary>
    Private Sub OnZoomClick(ByVal e As Object, ByVal s As EventArgs)
        If AppHost.GetInstance().GetExplorer().Viewer.Canvas.Width = 0 Or AppHost.GetInstance().GetExplorer().Viewer.Canvas.Height = 0 Then Exit Sub

        If UCase(Me.GetButton75().Text) = UCase(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)) Then
            Me.GetButton75().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515358), LocalizationSettings._primaryCulture)
            CancelRequested = False
            SwitchEditing(True)
            ResetOtherTabImages(GetTabGeneral())
            ApplyTabState(DisplayMode.ColorCycle)

            Do
                Application.DoEvents()
                If UCase(Me.GetButton75().Text) = UCase(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)) Then
                    ApplyTabState(DisplayMode.ColorCycle)
                    SwitchEditing(False)
                    Exit Do
                End If
                ' A step of zero, or a step whose magnitude equals the colour count, would bring
                ' the palette back to the same place, so it is skipped with no render.
                If Me.GetHScrollBar73().Value <> 0 And Math.Abs(Me.GetHScrollBar73().Value) <> AppHost.GetInstance().GetExplorer().Fractal.Palette.GetColorCount() Then
                    ' This handles overflow past the top of the palette. With 256 colours, an
                    ' offset of 250 and a step of 10, the sum 260 exceeds 256, so the offset
                    ' becomes 260 - 256 = 4.
                    If (AppHost.GetInstance().GetExplorer().Fractal.PaletteOffset + Me.GetHScrollBar73().Value) > AppHost.GetInstance().GetExplorer().Fractal.Palette.GetColorCount() Then
                        AppHost.GetInstance().GetExplorer().Fractal.PaletteOffset = AppHost.GetInstance().GetExplorer().Fractal.PaletteOffset + Me.GetHScrollBar73().Value - AppHost.GetInstance().GetExplorer().Fractal.Palette.GetColorCount()
                    ElseIf (AppHost.GetInstance().GetExplorer().Fractal.PaletteOffset + Me.GetHScrollBar73().Value) < -AppHost.GetInstance().GetExplorer().Fractal.Palette.GetColorCount() Then
                        AppHost.GetInstance().GetExplorer().Fractal.PaletteOffset = AppHost.GetInstance().GetExplorer().Fractal.Palette.GetColorCount() + AppHost.GetInstance().GetExplorer().Fractal.Palette.GetColorCount() + AppHost.GetInstance().GetExplorer().Fractal.PaletteOffset + Me.GetHScrollBar73().Value
                    Else
                        ' Sums that stay within ±colour count are added directly, so the offset
                        ' may be negative here.
                        AppHost.GetInstance().GetExplorer().Fractal.PaletteOffset += Me.GetHScrollBar73().Value
                    End If

                    AppHost.GetInstance().GetExplorer().Fractal.Render(False, True, AppHost.GetInstance().GetExplorer().UseSmoothing(), False)
                End If
            Loop
        Else
            CancelRequested = True
            Me.GetHScrollBar73().Enabled = False
            Me.GetButton75().Enabled = False
            Me.GetButton75().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)
        End If
    End Sub
#End Region
#Region " Animación cambiar Exponente "

    ''' <summary>
    ''' Animates the iteration exponent by HScrollBar9's value divided by _increment on each pass.
    ''' The exponent is clamped to ±_bestScore, and renders stop once it stays at a limit.
    ''' </summary>
    Private Sub OnSpinClick(ByVal e As Object, ByVal s As EventArgs)

        If AppHost.GetInstance().GetExplorer().Viewer.Canvas.Width = 0 Or AppHost.GetInstance().GetExplorer().Viewer.Canvas.Height = 0 Then Exit Sub

        If UCase(Me.GetButton11().Text) = UCase(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)) Then
            Me.GetButton11().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515358), LocalizationSettings._primaryCulture)
            CancelRequested = False
            SwitchEditing(True)
            ResetOtherTabImages(GetTabGeneral())
            ApplyTabState(DisplayMode.Exponent)

            ' Before the loop starts, the MANDELBROT2 and JULIA2 kinds are switched to MANDELBROT
            ' and JULIA respectively. Other kinds are left unchanged, so the exponent animation
            ' always runs on a base kind.
            If AppHost.GetInstance().GetExplorer().Fractal.ActiveTool = FractalKind.MANDELBROT2 Then
                AppHost.GetInstance().GetExplorer().Fractal.ActiveTool = FractalKind.MANDELBROT
            ElseIf AppHost.GetInstance().GetExplorer().Fractal.ActiveTool = FractalKind.JULIA2 Then
                AppHost.GetInstance().GetExplorer().Fractal.ActiveTool = FractalKind.JULIA
            End If
            ' bandera2 marks that the exponent sits at a limit, and bandera allows rendering.
            ' bandera starts True, so the first step always renders.
            Dim bandera2 As Boolean = False
            Dim bandera As Boolean = True
            Do
                Application.DoEvents()
                If UCase(Me.GetButton11().Text) = UCase(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)) Then
                    ApplyTabState(DisplayMode.Exponent)
                    SwitchEditing(False)
                    Exit Do
                End If
                If Me.GetHScrollBar9().Value <> 0 Then
                    ' The new exponent is the old one plus the step, clamped to the range
                    ' ±_bestScore. With an exponent of 2, a bar value of 5 and an _increment of
                    ' 10, for example, the result is 2.5 if _bestScore is above that.
                    AppHost.GetInstance().GetExplorer().Fractal.Exponent = Math.Max(Math.Min(CDbl(AppHost.GetInstance().GetExplorer().Fractal.Exponent) + CDbl(Me.GetHScrollBar9().Value) / _increment, _bestScore), -_bestScore)
                    If AppHost.GetInstance().GetExplorer().Fractal.Exponent = _bestScore Or AppHost.GetInstance().GetExplorer().Fractal.Exponent = -_bestScore Then
                        bandera2 = True
                    Else
                        bandera2 = False
                        bandera = True
                    End If
                    ' At a limit, one more frame is rendered and then bandera is cleared, so
                    ' repeated passes at the same clamped value do no further work. Moving the
                    ' exponent back inside the range sets bandera again.
                    If bandera = True Then
                        AppHost.GetInstance().GetExplorer().Fractal.Render(False, True, AppHost.GetInstance().GetExplorer().UseSmoothing(), False)
                        If bandera2 = True Then bandera = False
                    End If
                End If
            Loop
        Else
            CancelRequested = True
            Me.GetHScrollBar9().Enabled = False
            Me.GetButton11().Enabled = False
            Me.GetButton11().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)
        End If
    End Sub
#End Region
#End Region
#Region " Animaciones de 2 parámetros "

#Region " Animación mover vista "

    ''' <summary>
    ''' Pans the view by the X and Y bars divided by _increment on each pass. The window's width and
    ''' height are kept fixed, and each edge is clamped to ±_bestScore.
    ''' </summary>
    Private Sub OnPanClick(ByVal e As Object, ByVal s As EventArgs)
        If AppHost.GetInstance().GetExplorer().Viewer.Canvas.Width = 0 Or AppHost.GetInstance().GetExplorer().Viewer.Canvas.Height = 0 Then Exit Sub

        If UCase(Me.GetIncrementButton().Text) = UCase(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)) Then
            Me.GetIncrementButton().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515358), LocalizationSettings._primaryCulture)
            CancelRequested = False
            SwitchEditing(True)
            ' Unlike the one-parameter animations, this one resets the images of the tabs other
            ' than the centre tab.
            ResetOtherTabImages(GetCentroTab())
            ApplyTabState(DisplayMode.Pan)

            ' bandera and bandera2 mark the real and imaginary axes as pinned at a limit. bandera3
            ' allows rendering and starts True, so the first step always renders.
            Dim bandera As Boolean = False
            Dim bandera2 As Boolean = False
            Dim bandera3 As Boolean = True
            Dim ancho, alto As Double
            Dim xx, yy As Double
            xx = 0
            yy = 0
            ' The width and height are captured once, before the loop, so every later move
            ' rebuilds the opposite edge from them and the window size cannot drift.
            ancho = AppHost.GetInstance().GetExplorer().Fractal.MaxReal - AppHost.GetInstance().GetExplorer().Fractal.MinReal
            alto = AppHost.GetInstance().GetExplorer().Fractal.MaxImaginary - AppHost.GetInstance().GetExplorer().Fractal.MinImaginary
            Do
                Application.DoEvents()
                If UCase(Me.GetIncrementButton().Text) = UCase(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)) Then
                    ApplyTabState(DisplayMode.Pan)
                    SwitchEditing(False)
                    Exit Do
                End If
                If Me.GetIncrementXBar().Value <> 0 Or Me.GetIncrementYBar().Value <> 0 Then

                    xx = Me.GetIncrementXBar().Value / _increment
                    yy = Me.GetIncrementYBar().Value / _increment

                    ' The two candidate edges are both clamped first and then compared by
                    ' magnitude; whichever is farther from zero is kept, and the other edge is
                    ' rebuilt from the fixed width. With a width of 4, edges from -1.5 to 2.5, a
                    ' step of 1 and a _bestScore of 3, for example, the clamped edges are -0.5 and
                    ' 3. Since |3| is larger, MaxReal is set to 3 and MinReal to -1.
                    If Math.Abs(Math.Max(AppHost.GetInstance().GetExplorer().Fractal.MinReal + xx, -_bestScore)) > Math.Abs(Math.Min(AppHost.GetInstance().GetExplorer().Fractal.MaxReal + xx, _bestScore)) Then
                        AppHost.GetInstance().GetExplorer().Fractal.MinReal = Math.Max(AppHost.GetInstance().GetExplorer().Fractal.MinReal + xx, -_bestScore)
                        AppHost.GetInstance().GetExplorer().Fractal.MaxReal = AppHost.GetInstance().GetExplorer().Fractal.MinReal + ancho
                    ElseIf Math.Abs(Math.Max(AppHost.GetInstance().GetExplorer().Fractal.MinReal + xx, -_bestScore)) < Math.Abs(Math.Min(AppHost.GetInstance().GetExplorer().Fractal.MaxReal + xx, _bestScore)) Then
                        AppHost.GetInstance().GetExplorer().Fractal.MaxReal = Math.Min(AppHost.GetInstance().GetExplorer().Fractal.MaxReal + xx, _bestScore)
                        AppHost.GetInstance().GetExplorer().Fractal.MinReal = AppHost.GetInstance().GetExplorer().Fractal.MaxReal - ancho
                    Else
                        ' This branch is reached only when both clamped edges have equal
                        ' magnitude, as in a symmetric window. Both edges are then shifted by the
                        ' raw step with no clamp.
                        AppHost.GetInstance().GetExplorer().Fractal.MinReal += xx
                        AppHost.GetInstance().GetExplorer().Fractal.MaxReal += xx
                    End If

                    ' The imaginary axis follows exactly the same clamp-and-rebuild rule, using
                    ' the height captured before the loop.
                    If Math.Abs(Math.Max(AppHost.GetInstance().GetExplorer().Fractal.MinImaginary + yy, -_bestScore)) > Math.Abs(Math.Min(AppHost.GetInstance().GetExplorer().Fractal.MaxImaginary + yy, _bestScore)) Then
                        AppHost.GetInstance().GetExplorer().Fractal.MinImaginary = Math.Max(AppHost.GetInstance().GetExplorer().Fractal.MinImaginary + yy, -_bestScore)
                        AppHost.GetInstance().GetExplorer().Fractal.MaxImaginary = AppHost.GetInstance().GetExplorer().Fractal.MinImaginary + alto
                    ElseIf Math.Abs(Math.Max(AppHost.GetInstance().GetExplorer().Fractal.MinImaginary + yy, -_bestScore)) < Math.Abs(Math.Min(AppHost.GetInstance().GetExplorer().Fractal.MaxImaginary + yy, _bestScore)) Then
                        AppHost.GetInstance().GetExplorer().Fractal.MaxImaginary = Math.Min(AppHost.GetInstance().GetExplorer().Fractal.MaxImaginary + yy, _bestScore)
                        AppHost.GetInstance().GetExplorer().Fractal.MinImaginary = AppHost.GetInstance().GetExplorer().Fractal.MaxImaginary - alto
                    Else
                        AppHost.GetInstance().GetExplorer().Fractal.MinImaginary += yy
                        AppHost.GetInstance().GetExplorer().Fractal.MaxImaginary += yy
                    End If
                    ' An edge sitting on ±_bestScore marks the real axis as pinned. If the edge is
                    ' off the limit and the step is nonzero, the axis is unpinned and rendering is
                    ' re-enabled. With a zero step and no limit, the flag keeps its old value.
                    If AppHost.GetInstance().GetExplorer().Fractal.MaxReal = _bestScore Then
                        bandera = True
                    ElseIf AppHost.GetInstance().GetExplorer().Fractal.MinReal = -_bestScore Then
                        bandera = True
                    ElseIf xx <> 0 Then
                        bandera = False
                        bandera3 = True
                    End If

                    If AppHost.GetInstance().GetExplorer().Fractal.MaxImaginary = _bestScore Then
                        bandera2 = True
                    ElseIf AppHost.GetInstance().GetExplorer().Fractal.MinImaginary = -_bestScore Then
                        bandera2 = True
                    ElseIf yy <> 0 Then
                        bandera2 = False
                        bandera3 = True
                    End If
                    If bandera3 = True Then
                        AppHost.GetInstance().GetExplorer().Fractal.Render(False, True, AppHost.GetInstance().GetExplorer().UseSmoothing(), False)
                        ' Rendering pauses in three cases: both axes are pinned, the real axis is
                        ' pinned with no Y motion, or the imaginary axis is pinned with no X
                        ' motion. Any step that moves an axis off its limit turns rendering back
                        ' on.
                        If (bandera = True And bandera2 = True) Or (bandera = True And yy = 0) Or (bandera2 = True And xx = 0) Then bandera3 = False
                    End If
                End If
            Loop
        Else
            CancelRequested = True
            Me.GetIncrementXBar().Enabled = False
            Me.GetIncrementYBar().Enabled = False
            Me.GetIncrementButton().Enabled = False
            Me.GetIncrementButton().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)
        End If
    End Sub
#End Region
#Region " Animación cambiar desplazamiento "

    ''' <summary>
    ''' Animates the complex Offset by the two bars divided by _increment on each pass. Each
    ''' component is clamped to ±EscapeRadius rather than ±_bestScore.
    ''' </summary>
    Private Sub OnParameterAnimateClick(ByVal e As Object, ByVal s As EventArgs)
        If AppHost.GetInstance().GetExplorer().Viewer.Canvas.Width = 0 Or AppHost.GetInstance().GetExplorer().Viewer.Canvas.Height = 0 Then Exit Sub

        If UCase(Me.GetButton29().Text) = UCase(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)) Then
            Me.GetButton29().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515358), LocalizationSettings._primaryCulture)
            CancelRequested = False
            SwitchEditing(True)
            ResetOtherTabImages(GetTabConstantC())
            ApplyTabState(DisplayMode.Offset)

            Dim tipo As FractalKind = AppHost.GetInstance().GetExplorer().Fractal.ActiveTool
            ' Select Case True takes the first case whose condition is True. For a Mandelbrot-type
            ' fractal, the main-menu item matching its family is therefore checked, and other
            ' kinds leave the menu alone.
            Select Case True
                Case FlagsHelper.IsMandelbrotOrJulia(tipo) And FlagsHelper.IsMandelbrotType(tipo)
                    AppHost.GetInstance().GetMainMenu().GetFirstKindItem().Checked = True
                Case FlagsHelper.IsPhoenix(tipo) And FlagsHelper.IsMandelbrotType(tipo)
                    AppHost.GetInstance().GetMainMenu().GetSecondKindItem().Checked = True
                Case FlagsHelper.IsNova(tipo) And FlagsHelper.IsMandelbrotType(tipo)
                    AppHost.GetInstance().GetMainMenu().GetFourthKindItem().Checked = True
                Case FlagsHelper.IsBurningShip(tipo) And FlagsHelper.IsMandelbrotType(tipo)
                    AppHost.GetInstance().GetMainMenu().GetThirdKindItem().Checked = True
            End Select

            Dim xx, yy As Double
            xx = 0
            yy = 0
            ' The limit is read once, before the loop, and stored as an Integer. A fractional
            ' EscapeRadius is therefore rounded, and later changes to the radius do not affect
            ' this run.
            Dim limite As Integer = AppHost.GetInstance().GetExplorer().Fractal.EscapeRadius
            Dim bandera As Boolean = False
            Dim bandera2 As Boolean = False
            Dim bandera3 As Boolean = True
            Do
                Application.DoEvents()
                If UCase(Me.GetButton29().Text) = UCase(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)) Then
                    ApplyTabState(DisplayMode.Offset)
                    SwitchEditing(False)
                    Exit Do
                End If
                If Me.GetHScrollBar26().Value <> 0 Or Me.GetHScrollBar28().Value <> 0 Then

                    xx = Me.GetHScrollBar26().Value / _increment
                    yy = Me.GetHScrollBar28().Value / _increment

                    ' Each component is clamped on its own. With an Offset of (1.8, 0), steps of
                    ' (0.5, 0.1) and a limit of 2, for example, the new Offset is (2, 0.1).
                    AppHost.GetInstance().GetExplorer().Fractal.Offset = New Complex(Math.Max(Math.Min(AppHost.GetInstance().GetExplorer().Fractal.Offset.GetReal() + xx, limite), -limite), Math.Max(Math.Min(AppHost.GetInstance().GetExplorer().Fractal.Offset.GetImaginary() + yy, limite), -limite))

                    ' These flags follow the same pin-and-resume rule as the pan animation, but
                    ' test against ±limite. A real component of exactly ±limite pins the real
                    ' axis.
                    If AppHost.GetInstance().GetExplorer().Fractal.Offset.GetReal() = limite Then
                        bandera = True
                    ElseIf AppHost.GetInstance().GetExplorer().Fractal.Offset.GetReal() = -limite Then
                        bandera = True
                    ElseIf xx <> 0 Then
                        bandera = False
                        bandera3 = True
                    End If

                    If AppHost.GetInstance().GetExplorer().Fractal.Offset.GetImaginary() = limite Then
                        bandera2 = True
                    ElseIf AppHost.GetInstance().GetExplorer().Fractal.Offset.GetImaginary() = -limite Then
                        bandera2 = True
                    ElseIf yy <> 0 Then
                        bandera2 = False
                        bandera3 = True
                    End If
                    If bandera3 = True Then
                        AppHost.GetInstance().GetExplorer().Fractal.Render(False, True, AppHost.GetInstance().GetExplorer().UseSmoothing(), False)
                        ' Rendering pauses here under the same three conditions as the pan
                        ' animation.
                        If (bandera = True And bandera2 = True) Or (bandera = True And yy = 0) Or (bandera2 = True And xx = 0) Then bandera3 = False
                    End If
                End If
            Loop
        Else
            CancelRequested = True
            Me.GetHScrollBar26().Enabled = False
            Me.GetHScrollBar28().Enabled = False
            Me.GetButton29().Enabled = False
            Me.GetButton29().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)
        End If
    End Sub
#End Region
#Region " Animación cambiar momento "

    ''' <summary>
    ''' Animates the complex Momentum by HScrollBar35 for the real part and HScrollBar34 for the
    ''' imaginary part, each value divided by _increment. Each component is clamped to ±_bestScore.
    ''' </summary>
    Private Sub OnShiftClick(ByVal e As Object, ByVal s As EventArgs)
        If AppHost.GetInstance().GetExplorer().Viewer.Canvas.Width = 0 Or AppHost.GetInstance().GetExplorer().Viewer.Canvas.Height = 0 Then Exit Sub

        If UCase(Me.GetButton32().Text) = UCase(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)) Then
            Me.GetButton32().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515358), LocalizationSettings._primaryCulture)
            CancelRequested = False
            SwitchEditing(True)
            ResetOtherTabImages(GetTabConstantD())
            ApplyTabState(DisplayMode.Momentum)

            Dim bandera As Boolean = False
            Dim bandera2 As Boolean = False
            Dim bandera3 As Boolean = True
            Dim xx, yy As Double
            xx = 0
            yy = 0
            Do
                Application.DoEvents()
                If UCase(Me.GetButton32().Text) = UCase(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)) Then
                    ApplyTabState(DisplayMode.Momentum)
                    SwitchEditing(False)
                    Exit Do
                End If
                If Me.GetHScrollBar35().Value <> 0 Or Me.GetHScrollBar34().Value <> 0 Then

                    xx = Me.GetHScrollBar35().Value / _increment
                    yy = Me.GetHScrollBar34().Value / _increment

                    ' Each component is clamped on its own, so the real part can sit at a limit
                    ' while the imaginary part keeps moving.
                    AppHost.GetInstance().GetExplorer().Fractal.Momentum = New Complex(Math.Max(Math.Min(AppHost.GetInstance().GetExplorer().Fractal.Momentum.GetReal() + xx, _bestScore), -_bestScore), Math.Max(Math.Min(AppHost.GetInstance().GetExplorer().Fractal.Momentum.GetImaginary() + yy, _bestScore), -_bestScore))

                    ' A component at exactly ±_bestScore pins its axis, while a nonzero step away
                    ' from the limit unpins the axis and re-enables rendering.
                    If AppHost.GetInstance().GetExplorer().Fractal.Momentum.GetReal() = _bestScore Then
                        bandera = True
                    ElseIf AppHost.GetInstance().GetExplorer().Fractal.Momentum.GetReal() = -_bestScore Then
                        bandera = True
                    ElseIf xx <> 0 Then
                        bandera = False
                        bandera3 = True
                    End If

                    If AppHost.GetInstance().GetExplorer().Fractal.Momentum.GetImaginary() = _bestScore Then
                        bandera2 = True
                    ElseIf AppHost.GetInstance().GetExplorer().Fractal.Momentum.GetImaginary() = -_bestScore Then
                        bandera2 = True
                    ElseIf yy <> 0 Then
                        bandera2 = False
                        bandera3 = True
                    End If
                    If bandera3 = True Then
                        AppHost.GetInstance().GetExplorer().Fractal.Render(False, True, AppHost.GetInstance().GetExplorer().UseSmoothing(), False)
                        ' Rendering pauses once both axes are pinned, or when one axis is pinned
                        ' and the other has no step.
                        If (bandera = True And bandera2 = True) Or (bandera = True And yy = 0) Or (bandera2 = True And xx = 0) Then bandera3 = False
                    End If
                End If
            Loop
        Else
            CancelRequested = True
            Me.GetHScrollBar35().Enabled = False
            Me.GetHScrollBar34().Enabled = False
            Me.GetButton32().Enabled = False
            Me.GetButton32().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)
        End If
    End Sub
#End Region
#Region " Animación cambiar relajación "

    ''' <summary>
    ''' Animates the complex Relaxation by HScrollBar41 for the real part and HScrollBar40 for the
    ''' imaginary part, each value divided by _increment. Both components are clamped to
    ''' ±_bestScore.
    ''' </summary>
    Private Sub OnDriftClick(ByVal e As Object, ByVal s As EventArgs)
        If AppHost.GetInstance().GetExplorer().Viewer.Canvas.Width = 0 Or AppHost.GetInstance().GetExplorer().Viewer.Canvas.Height = 0 Then Exit Sub

        If UCase(Me.GetButton38().Text) = UCase(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)) Then
            Me.GetButton38().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515358), LocalizationSettings._primaryCulture)
            CancelRequested = False
            SwitchEditing(True)
            ResetOtherTabImages(GetTabConstantR())
            ApplyTabState(DisplayMode.Relaxation)

            Dim bandera As Boolean = False
            Dim bandera2 As Boolean = False
            Dim bandera3 As Boolean = True
            Dim xx, yy As Double
            xx = 0
            yy = 0
            Do
                Application.DoEvents()
                If UCase(Me.GetButton38().Text) = UCase(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)) Then
                    ApplyTabState(DisplayMode.Relaxation)
                    SwitchEditing(False)
                    Exit Do
                End If
                If Me.GetHScrollBar41().Value <> 0 Or Me.GetHScrollBar40().Value <> 0 Then

                    xx = Me.GetHScrollBar41().Value / _increment
                    yy = Me.GetHScrollBar40().Value / _increment

                    ' With a Relaxation of (1, 0), steps of (0.2, -0.3) and a larger _bestScore,
                    ' for example, the new value is (1.2, -0.3).
                    AppHost.GetInstance().GetExplorer().Fractal.Relaxation = New Complex(Math.Max(Math.Min(AppHost.GetInstance().GetExplorer().Fractal.Relaxation.GetReal() + xx, _bestScore), -_bestScore), Math.Max(Math.Min(AppHost.GetInstance().GetExplorer().Fractal.Relaxation.GetImaginary() + yy, _bestScore), -_bestScore))

                    ' These pin flags and the render pause below follow the same rules as the
                    ' Momentum animation.
                    If AppHost.GetInstance().GetExplorer().Fractal.Relaxation.GetReal() = _bestScore Then
                        bandera = True
                    ElseIf AppHost.GetInstance().GetExplorer().Fractal.Relaxation.GetReal() = -_bestScore Then
                        bandera = True
                    ElseIf xx <> 0 Then
                        bandera = False
                        bandera3 = True
                    End If

                    If AppHost.GetInstance().GetExplorer().Fractal.Relaxation.GetImaginary() = _bestScore Then
                        bandera2 = True
                    ElseIf AppHost.GetInstance().GetExplorer().Fractal.Relaxation.GetImaginary() = -_bestScore Then
                        bandera2 = True
                    ElseIf yy <> 0 Then
                        bandera2 = False
                        bandera3 = True
                    End If
                    If bandera3 = True Then
                        AppHost.GetInstance().GetExplorer().Fractal.Render(False, True, AppHost.GetInstance().GetExplorer().UseSmoothing(), False)
                        If (bandera = True And bandera2 = True) Or (bandera = True And yy = 0) Or (bandera2 = True And xx = 0) Then bandera3 = False
                    End If
                End If
            Loop
        Else
            CancelRequested = True
            Me.GetHScrollBar41().Enabled = False
            Me.GetHScrollBar40().Enabled = False
            Me.GetButton38().Enabled = False
            Me.GetButton38().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)
        End If
    End Sub
#End Region
#Region " Animación mover Punto inicial "
    ''' <summary>
    ''' Animates the complex InitialValue by HScrollBar20 for the real part and HScrollBar22 for the
    ''' imaginary part, each value divided by _increment. Both components are clamped to
    ''' ±_bestScore.
    ''' </summary>
    Private Sub OnSecondShiftClick(ByVal e As Object, ByVal s As EventArgs)
        If AppHost.GetInstance().GetExplorer().Viewer.Canvas.Width = 0 Or AppHost.GetInstance().GetExplorer().Viewer.Canvas.Height = 0 Then Exit Sub

        If UCase(Me.GetButton23().Text) = UCase(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)) Then
            Me.GetButton23().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515358), LocalizationSettings._primaryCulture)
            CancelRequested = False
            SwitchEditing(True)
            ResetOtherTabImages(GetTabInitial())
            ApplyTabState(DisplayMode.InitialValue)

            Dim bandera As Boolean = False
            Dim bandera2 As Boolean = False
            Dim bandera3 As Boolean = True
            Dim xx, yy As Double
            xx = 0
            yy = 0
            Do
                Application.DoEvents()
                If UCase(Me.GetButton23().Text) = UCase(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)) Then
                    ApplyTabState(DisplayMode.InitialValue)
                    SwitchEditing(False)
                    Exit Do
                End If
                If Me.GetHScrollBar20().Value <> 0 Or Me.GetHScrollBar22().Value <> 0 Then

                    xx = Me.GetHScrollBar20().Value / _increment
                    yy = Me.GetHScrollBar22().Value / _increment

                    ' The new value is rebuilt as a new Complex from the clamped real and
                    ' imaginary parts, rather than by changing the existing value's parts.
                    AppHost.GetInstance().GetExplorer().Fractal.InitialValue = New Complex(Math.Max(Math.Min(AppHost.GetInstance().GetExplorer().Fractal.InitialValue.GetReal() + xx, _bestScore), -_bestScore), Math.Max(Math.Min(AppHost.GetInstance().GetExplorer().Fractal.InitialValue.GetImaginary() + yy, _bestScore), -_bestScore))

                    ' A component at exactly ±_bestScore pins its axis, and a nonzero step off the
                    ' limit unpins it and resumes rendering.
                    If AppHost.GetInstance().GetExplorer().Fractal.InitialValue.GetReal() = _bestScore Then
                        bandera = True
                    ElseIf AppHost.GetInstance().GetExplorer().Fractal.InitialValue.GetReal() = -_bestScore Then
                        bandera = True
                    ElseIf xx <> 0 Then
                        bandera = False
                        bandera3 = True
                    End If

                    If AppHost.GetInstance().GetExplorer().Fractal.InitialValue.GetImaginary() = _bestScore Then
                        bandera2 = True
                    ElseIf AppHost.GetInstance().GetExplorer().Fractal.InitialValue.GetImaginary() = -_bestScore Then
                        bandera2 = True
                    ElseIf yy <> 0 Then
                        bandera2 = False
                        bandera3 = True
                    End If
                    If bandera3 = True Then
                        AppHost.GetInstance().GetExplorer().Fractal.Render(False, True, AppHost.GetInstance().GetExplorer().UseSmoothing(), False)
                        ' Rendering stops under the same conditions as the other two-parameter
                        ' animations, so a value held at a limit is not redrawn on every pass.
                        If (bandera = True And bandera2 = True) Or (bandera = True And yy = 0) Or (bandera2 = True And xx = 0) Then bandera3 = False
                    End If
                End If
            Loop
        Else
            CancelRequested = True
            Me.GetHScrollBar20().Enabled = False
            Me.GetHScrollBar22().Enabled = False
            Me.GetButton23().Enabled = False
            Me.GetButton23().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)
        End If
    End Sub

#End Region
#End Region
#Region "Animación cambiar iteraciones"


    ''' <summary>
    ''' Animates MaxIterations by HScrollBar13's raw value on each pass. Unlike the other
    ''' animations, the value is not divided by _increment. The result is kept in the range 0 to
    ''' Integer.MaxValue.
    ''' </summary>
    Private Sub OnIterationsClick(ByVal e As Object, ByVal s As EventArgs)
        If AppHost.GetInstance().GetExplorer().Viewer.Canvas.Width = 0 Or AppHost.GetInstance().GetExplorer().Viewer.Canvas.Height = 0 Then Exit Sub

        If UCase(Me.GetButton17().Text) = UCase(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)) Then
            Me.GetButton17().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515358), LocalizationSettings._primaryCulture)
            CancelRequested = False
            SwitchEditing(True)
            ResetOtherTabImages(GetTabGeneral())
            ApplyTabState(DisplayMode.Iterations)

            ' bandera marks the lower limit (0) and bandera2 the upper limit (Integer.MaxValue),
            ' and bandera3 allows rendering.
            Dim bandera2 As Boolean = False
            Dim bandera As Boolean = False
            Dim bandera3 As Boolean = True
            Do
                Application.DoEvents()
                If UCase(Me.GetButton17().Text) = UCase(LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)) Then
                    ApplyTabState(DisplayMode.Iterations)
                    SwitchEditing(False)
                    Exit Do
                End If
                If Me.GetHScrollBar13().Value <> 0 Then

                    ' The sum is formed and clamped in Double, so CInt below cannot overflow. With
                    ' MaxIterations at 100 and a bar value of -150, for example, the sum is -50,
                    ' which is clamped to 0.
                    Dim iteraciones As Double = Math.Max(Math.Min(CDbl(AppHost.GetInstance().GetExplorer().Fractal.MaxIterations) + CDbl(Me.GetHScrollBar13().Value), Integer.MaxValue), 0)
                    AppHost.GetInstance().GetExplorer().Fractal.MaxIterations = CInt(iteraciones)

                    ' At 0 or Integer.MaxValue the matching flag is set. The next render is the
                    ' last one until a step leaves the limit, because only the Else branch clears
                    ' both flags and re-enables rendering.
                    If iteraciones = 0 Then
                        bandera = True
                    ElseIf iteraciones = Integer.MaxValue Then
                        bandera2 = True
                    Else
                        bandera = False
                        bandera2 = False
                        bandera3 = True
                    End If
                    If bandera3 = True Then
                        AppHost.GetInstance().GetExplorer().Fractal.Render(False, True, AppHost.GetInstance().GetExplorer().UseSmoothing(), False)
                        ' Once either limit flag is set, rendering stops. A value held at 0 or at
                        ' the maximum is therefore drawn once and not again.
                        If bandera2 = True Or bandera = True Then bandera3 = False
                    End If
                End If
            Loop
        Else
            ' This is the stop path for the iterations animation. It disables HScrollBar13 and
            ' Button17 and restores the idle caption, which the running loop sees on its next
            ' pass.
            CancelRequested = True
            Me.GetHScrollBar13().Enabled = False
            Me.GetButton17().Enabled = False
            Me.GetButton17().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515613), LocalizationSettings._primaryCulture)
        End If
    End Sub
#End Region

#End Region

End Class
