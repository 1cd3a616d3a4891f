' Mirrors the parameters of the main window's active fractal child in a tabbed tool window and
' writes the user's edits back into that child. ActualizarInterfaz copies the child's state into
' the controls. After that each edit flows the other way: ObtenerTipoFractal turns the selected
' tab and its boxes into a FractalKind, ValidarTecla filters keystrokes, ValidarTexto normalises
' text and stores it, and most handlers end with a call to Render. The shared flag
' LocalizationSettings._showTerms must be True whenever code changes controls, because nearly
' every handler checks it and skips its writes and redraws while it is set. The Lyapunov tab keeps
' sixteen check boxes in step with the child's Mask array, and the slider sets how many entries
' are used.
Imports System.Globalization


Partial Class FractalForm2
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds the sixteen sequence boxes in index order once
    ''' TBLongitudSecuenciaLyapunov_ValueChanged has filled it, and is empty until then.
    ''' GuardarSecuencia and CargarSecuencia index it directly, so they rely on that handler having
    ''' run at least once.
    ''' </summary>
    Dim SecuenciaLyapunovCHK() As CheckBox = {}

    ''' <summary>
    ''' Leaves the flag False on return, so once the form is built its controls act on the active
    ''' window from the first user change.
    ''' </summary>
    Public Sub New()
        ' Setting the length bar's Value in InitializeComponent raises its ValueChanged, which
        ' must not resize the active window's sequence.
        LocalizationSettings._showTerms = True
        InitializeComponent()
        LocalizationSettings._showTerms = False
    End Sub

    ''' <summary>
    ''' Returns True only when the text parses as a Double under InvariantCulture, and False when
    ''' that parse throws, so the result depends on the text alone and not on the user's culture.
    ''' Callers use it as a second gate after the culture-aware IsNumeric, so text reaches their
    ''' numeric branches only when both accept it.
    ''' </summary>
    Private Function EsNumeroInvariante(ByVal texto As String) As Boolean
        Try
            Double.Parse(texto, CultureInfo.InvariantCulture)
            EsNumeroInvariante = True
        Catch When Err.Number <> 0
            EsNumeroInvariante = False
        End Try
    End Function


    Private Sub FractalForm2_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Only the icon is set when the form loads. The controls stay as InitializeComponent left
        ' them until ActualizarInterfaz is called.
        Me.Icon = LocalizedResources.GetIcon04()
    End Sub

    ''' <summary>
    ''' Derives the fractal kind from the controls: the selected tab picks the family, then that
    ''' tab's invert box, Julia box, method radios or combo pick the variant. Inversion is tested
    ''' first in every family that has it, and only the Mandelbrot tab also reads the active child,
    ''' through its Exponent. If no branch matches, the function ends without a Return and yields
    ''' the default value of FractalKind, as Visual Basic does for a function whose result was never
    ''' set.
    ''' </summary>
    Friend Function ObtenerTipoFractal() As FractalKind
        Select Case Me.TCFractales.SelectedTab.Name
            Case Me.TPMandelbrot.Name 'Mandelbrot & Julia
                ' Inverted kinds have no exponent-2 form, so Exponent is read only when the invert
                ' box is clear. For example, Exponent 2 with Julia checked gives JULIA2, while
                ' Exponent 3 gives JULIA.
                If Me.CHKInvertirMandelbrot.Checked And Not Me.CHKJuliaSet.Checked Then
                    Return FractalKind.MANDELBROTI
                ElseIf Me.CHKInvertirMandelbrot.Checked And Me.CHKJuliaSet.Checked Then
                    Return FractalKind.JULIAI
                ElseIf AppHost.Forms.MainForm.ActiveChild.Exponent = 2 And Not Me.CHKJuliaSet.Checked Then
                    Return FractalKind.MANDELBROT2
                ElseIf AppHost.Forms.MainForm.ActiveChild.Exponent = 2 And Me.CHKJuliaSet.Checked Then
                    Return FractalKind.JULIA2
                ElseIf Not AppHost.Forms.MainForm.ActiveChild.Exponent = 2 And Not Me.CHKJuliaSet.Checked Then
                    Return FractalKind.MANDELBROT
                ElseIf Not AppHost.Forms.MainForm.ActiveChild.Exponent = 2 And Me.CHKJuliaSet.Checked Then
                    Return FractalKind.JULIA
                End If
            Case Me.TPPhoenix.Name 'Phoenix M & J
                ' Same order as the Mandelbrot tab without the exponent test: invert first, then
                ' the Julia box alone picks M or J. These four branches cover every combination of
                ' the two boxes.
                If Me.CHKInvertirPhoenix.Checked And Not Me.CHKJuliaPhoenix.Checked Then
                    Return FractalKind.PHOENIXMI
                ElseIf Me.CHKInvertirPhoenix.Checked And Me.CHKJuliaPhoenix.Checked Then
                    Return FractalKind.PHOENIXJI
                ElseIf Not Me.CHKJuliaPhoenix.Checked Then
                    Return FractalKind.PHOENIXM
                ElseIf Me.CHKJuliaPhoenix.Checked Then
                    Return FractalKind.PHOENIXJ
                End If
            Case Me.TPIRF.Name 'IRF
                ' isFalse is True when none of the six method radios is checked, which is the
                ' state the clearing mode of ActualizarInterfaz leaves. In that case the first
                ' branch returns NEWTON whatever the invert box says.
                Dim isFalse As Boolean = IIf(Not Me.RBIRFNewton.Checked And Not Me.RBIRFHalley.Checked And Not Me.RBIRFSecante.Checked And Not Me.RBIRFHouseholder.Checked And Not Me.RBIRFSchroder.Checked And Not Me.RBIRFSteffensen.Checked, True, False)
                If (Me.RBIRFNewton.Checked And Not Me.CHKInvertirIRF.Checked) Or isFalse Then
                    Return FractalKind.NEWTON
                ElseIf (Me.RBIRFNewton.Checked And Me.CHKInvertirIRF.Checked) Or isFalse Then
                    Return FractalKind.NEWTONI
                ElseIf Me.RBIRFHalley.Checked And Not Me.CHKInvertirIRF.Checked Then
                    Return FractalKind.HALLEY
                ElseIf Me.RBIRFHalley.Checked And Me.CHKInvertirIRF.Checked Then
                    Return FractalKind.HALLEYI
                ElseIf Me.RBIRFSecante.Checked And Not Me.CHKInvertirIRF.Checked Then
                    Return FractalKind.SECANTE
                ElseIf Me.RBIRFSecante.Checked And Me.CHKInvertirIRF.Checked Then
                    Return FractalKind.SECANTEI
                ElseIf Me.RBIRFHouseholder.Checked And Not Me.CHKInvertirIRF.Checked Then
                    Return FractalKind.HOUSEHOLDER
                ElseIf Me.RBIRFHouseholder.Checked And Me.CHKInvertirIRF.Checked Then
                    Return FractalKind.HOUSEHOLDERI
                ElseIf Me.RBIRFSchroder.Checked And Not Me.CHKInvertirIRF.Checked Then
                    Return FractalKind.SCHRODER
                ElseIf Me.RBIRFSchroder.Checked And Me.CHKInvertirIRF.Checked Then
                    Return FractalKind.SCHRODERI
                ElseIf Me.RBIRFSteffensen.Checked And Not Me.CHKInvertirIRF.Checked Then
                    Return FractalKind.STEFFENSEN
                ElseIf Me.RBIRFSteffensen.Checked And Me.CHKInvertirIRF.Checked Then
                    Return FractalKind.STEFFENSENI
                End If
            Case Me.TPNova.Name 'Nova
                ' Each of the four combo items is compared through its GetText key, in the same
                ' pairing ActualizarInterfaz uses to select them: GetText(-671519752) for Newton
                ' kinds, GetText(-671519801) for Halley, GetText(-671519790) for Householder and
                ' GetText(-671519964) for Schroder. An empty selection is grouped with the
                ' GetText(-671519752) item. The eight inverted branches come first.
                If Me.CHKInvertirNova.Checked And Not Me.CHKJuliaNova.Checked And (Me.CBMetodoIRF.SelectedItem = StringDecoder.GetText(-671519752) Or Me.CBMetodoIRF.SelectedItem = String.Empty) Then
                    Return FractalKind.NOVAMNI
                ElseIf Me.CHKInvertirNova.Checked And Not Me.CHKJuliaNova.Checked And Me.CBMetodoIRF.SelectedItem = StringDecoder.GetText(-671519801) Then
                    Return FractalKind.NOVAMHI
                ElseIf Me.CHKInvertirNova.Checked And Not Me.CHKJuliaNova.Checked And Me.CBMetodoIRF.SelectedItem = StringDecoder.GetText(-671519790) Then
                    Return FractalKind.NOVAMHOI
                ElseIf Me.CHKInvertirNova.Checked And Not Me.CHKJuliaNova.Checked And Me.CBMetodoIRF.SelectedItem = StringDecoder.GetText(-671519964) Then
                    Return FractalKind.NOVAMSCI
                ElseIf Me.CHKInvertirNova.Checked And Me.CHKJuliaNova.Checked And (Me.CBMetodoIRF.SelectedItem = StringDecoder.GetText(-671519752) Or Me.CBMetodoIRF.SelectedItem = String.Empty) Then
                    Return FractalKind.NOVAJNI
                ElseIf Me.CHKInvertirNova.Checked And Me.CHKJuliaNova.Checked And Me.CBMetodoIRF.SelectedItem = StringDecoder.GetText(-671519801) Then
                    Return FractalKind.NOVAJHI
                ElseIf Me.CHKInvertirNova.Checked And Me.CHKJuliaNova.Checked And Me.CBMetodoIRF.SelectedItem = StringDecoder.GetText(-671519790) Then
                    Return FractalKind.NOVAJHOI
                ElseIf Me.CHKInvertirNova.Checked And Me.CHKJuliaNova.Checked And Me.CBMetodoIRF.SelectedItem = StringDecoder.GetText(-671519964) Then
                    Return FractalKind.NOVAJSCI
                ElseIf Not Me.CHKJuliaNova.Checked And (Me.CBMetodoIRF.SelectedItem = StringDecoder.GetText(-671519752) Or Me.CBMetodoIRF.SelectedItem = String.Empty) Then
                    Return FractalKind.NOVAMN
                ElseIf Not Me.CHKJuliaNova.Checked And Me.CBMetodoIRF.SelectedItem = StringDecoder.GetText(-671519801) Then
                    Return FractalKind.NOVAMH
                ElseIf Not Me.CHKJuliaNova.Checked And Me.CBMetodoIRF.SelectedItem = StringDecoder.GetText(-671519790) Then
                    Return FractalKind.NOVAMHO
                ElseIf Not Me.CHKJuliaNova.Checked And Me.CBMetodoIRF.SelectedItem = StringDecoder.GetText(-671519964) Then
                    Return FractalKind.NOVAMSC
                ElseIf Me.CHKJuliaNova.Checked And (Me.CBMetodoIRF.SelectedItem = StringDecoder.GetText(-671519752) Or Me.CBMetodoIRF.SelectedItem = String.Empty) Then
                    Return FractalKind.NOVAJN
                ElseIf Me.CHKJuliaNova.Checked And Me.CBMetodoIRF.SelectedItem = StringDecoder.GetText(-671519801) Then
                    Return FractalKind.NOVAJH
                ElseIf Me.CHKJuliaNova.Checked And Me.CBMetodoIRF.SelectedItem = StringDecoder.GetText(-671519790) Then
                    Return FractalKind.NOVAJHO
                ElseIf Me.CHKJuliaNova.Checked And Me.CBMetodoIRF.SelectedItem = StringDecoder.GetText(-671519964) Then
                    Return FractalKind.NOVAJSC
                End If
            Case Me.TPBurningShip.Name 'Burning Ship M & J
                ' Burning Ship follows the Phoenix pattern: invert first, then the Julia box
                ' chooses M or J.
                If Me.CHKInvertirBShip.Checked And Not Me.CHKJuliaBShip.Checked Then
                    Return FractalKind.BURNINGSHIPMI
                ElseIf Me.CHKInvertirBShip.Checked And Me.CHKJuliaBShip.Checked Then
                    Return FractalKind.BURNINGSHIPJI
                ElseIf Not Me.CHKJuliaBShip.Checked Then
                    Return FractalKind.BURNINGSHIPM
                ElseIf Me.CHKJuliaBShip.Checked Then
                    Return FractalKind.BURNINGSHIPJ
                End If
            Case Me.TPBifurcacion.Name 'Bifurcaciones
                ' No bifurcation radio checked counts as Mandelbrot, but only while Lyapunov is
                ' clear. With Lyapunov checked and neither radio checked, none of the four
                ' branches matches and the function ends with its default result.
                Dim sinSeleccion As Boolean = IIf(Not Me.RBBIFMandelbrot.Checked And Not Me.RBBIFLogistica.Checked, True, False)
                If (Me.RBBIFMandelbrot.Checked Or sinSeleccion) And Not Me.CHKLyapunov.Checked Then
                    Return FractalKind.BIFMANDELBROT
                ElseIf Me.RBBIFLogistica.Checked And Not Me.CHKLyapunov.Checked Then
                    Return FractalKind.BIFLOGISTICA
                ElseIf Me.CHKLyapunov.Checked And Me.RBBIFLogistica.Checked Then
                    Return FractalKind.BIFLYAPUNOVL
                ElseIf Me.CHKLyapunov.Checked And Me.RBBIFMandelbrot.Checked Then
                    Return FractalKind.BIFLYAPUNOVM
                End If
            Case Me.TPBuddhabrot.Name 'Buddhabrot
                ' Buddhabrot has only the invert box, so every other state gives BUDDHABROT.
                If Me.CHKInvertirBuddhabrot.Checked = True Then
                    Return FractalKind.ANTIBUDDHABROT
                Else
                    Return FractalKind.BUDDHABROT
                End If
        End Select
    End Function

    ''' <summary>
    ''' Shared by the four Julia check boxes. Checking one saves MinReal..MaxImaginary into StartX..EndY, and
    ''' unchecking copies them back, so leaving Julia mode restores the ranges held when it was
    ''' entered.
    ''' </summary>
    Private Sub CambiarModoJulia(ByVal sender As Object, ByVal e As EventArgs)
        ' With the flag clear this is a user toggle: the ranges are saved or restored, the kind is
        ' recomputed from the new box state, and the image is redrawn.
        If LocalizationSettings._showTerms = False Then
            If sender.Checked Then
                ' Saved before Render is called, so StartX..EndY hold the view from just before
                ' the switch.
                AppHost.Forms.MainForm.ActiveChild.StartX = AppHost.Forms.MainForm.ActiveChild.MinReal
                AppHost.Forms.MainForm.ActiveChild.StartY = AppHost.Forms.MainForm.ActiveChild.MaxReal
                AppHost.Forms.MainForm.ActiveChild.EndX = AppHost.Forms.MainForm.ActiveChild.MinImaginary
                AppHost.Forms.MainForm.ActiveChild.EndY = AppHost.Forms.MainForm.ActiveChild.MaxImaginary
            ElseIf Not sender.Checked Then
                ' Restoring reads only what the last check stored. If no Julia box was checked for
                ' this window, StartX..EndY hold whatever the active child already had.
                AppHost.Forms.MainForm.ActiveChild.MinReal = AppHost.Forms.MainForm.ActiveChild.StartX
                AppHost.Forms.MainForm.ActiveChild.MaxReal = AppHost.Forms.MainForm.ActiveChild.StartY
                AppHost.Forms.MainForm.ActiveChild.MinImaginary = AppHost.Forms.MainForm.ActiveChild.EndX
                AppHost.Forms.MainForm.ActiveChild.MaxImaginary = AppHost.Forms.MainForm.ActiveChild.EndY
            End If
            ' Recomputed after the box changed, so ObtenerTipoFractal sees the new Julia state and
            ' Render draws the new variant.
            AppHost.Forms.MainForm.ActiveChild.ActiveTool = Me.ObtenerTipoFractal()
            AppHost.Forms.MainForm.ActiveChild.Render(True, True, True, False)
        ElseIf LocalizationSettings._showTerms = True Then
            ' While the flag is set, a check still records the current ranges but nothing is
            ' rendered, and an uncheck returns at once without restoring. So when
            ' ActualizarInterfaz shows a Julia kind, a later uncheck by the user restores the
            ' ranges the window had when it was loaded.
            If sender.Checked Then
                AppHost.Forms.MainForm.ActiveChild.StartX = AppHost.Forms.MainForm.ActiveChild.MinReal
                AppHost.Forms.MainForm.ActiveChild.StartY = AppHost.Forms.MainForm.ActiveChild.MaxReal
                AppHost.Forms.MainForm.ActiveChild.EndX = AppHost.Forms.MainForm.ActiveChild.MinImaginary
                AppHost.Forms.MainForm.ActiveChild.EndY = AppHost.Forms.MainForm.ActiveChild.MaxImaginary
                Return
            Else
                Return
            End If

        End If
    End Sub

    ''' <summary>
    ''' Shared by the six invert boxes. Unlike the Julia handler it saves no ranges; it only
    ''' recomputes the kind, which the invert box changes, and redraws. While the flag is set it
    ''' does nothing, so ActualizarInterfaz can set these boxes freely.
    ''' </summary>
    Private Sub CambiarInversion(ByVal sender As Object, ByVal e As EventArgs)
        If LocalizationSettings._showTerms = False Then
            AppHost.Forms.MainForm.ActiveChild.ActiveTool = Me.ObtenerTipoFractal()
            AppHost.Forms.MainForm.ActiveChild.Render(True, True, True, False)
        End If
    End Sub

    ''' <summary>
    ''' Pushes the active child's state into the form, or disables or blanks the form, depending on
    ''' modo. The flag is set for the whole method, so every Checked, SelectedTab, SelectedIndex and
    ''' Value change below raises its handler without writing back to the child or redrawing. The
    ''' flag is cleared again at the end.
    ''' </summary>
    Friend Sub ActualizarInterfaz(ByVal modo As GridState)
        LocalizationSettings._showTerms = True
        Select Case modo
            Case GridState.PROGRAMA_INICIADO
                ' At program start the two panels are only disabled; no text is cleared and no
                ' active child is read.
                Me.GBConfiguracion.Enabled = False
                Me.TCFractales.Enabled = False
            Case GridState.LIBRE, GridState.MUESTRA_VISTA_PREVIA
                ' The center is the midpoint of the range MinReal..MaxReal. For MinReal = -2 and MaxReal = 1, it
                ' is 1 - (1 - (-2)) / 2 = 1 - 1.5 = -0.5.
                Dim centroX As Double = AppHost.Forms.MainForm.ActiveChild.MaxReal - ((AppHost.Forms.MainForm.ActiveChild.MaxReal - AppHost.Forms.MainForm.ActiveChild.MinReal) / 2)
                ' This is the same midpoint for MinImaginary..MaxImaginary; for MinImaginary = -1.5 and MaxImaginary = 1.5 the center
                ' is 0.
                Dim centroY As Double = AppHost.Forms.MainForm.ActiveChild.MaxImaginary - ((AppHost.Forms.MainForm.ActiveChild.MaxImaginary - AppHost.Forms.MainForm.ActiveChild.MinImaginary) / 2)
                ' Only the center is shown, not the width of the range. ValidarTexto's Centro case
                ' keeps the width when the user later types a new center.
                Me.TXTCoordenadaCentralX.Text = LocalizationSettings.FormatValue(centroX, 17, True)
                Me.TXTCoordenadaCentralY.Text = LocalizationSettings.FormatValue(centroY, 17, True)
                ' Iterations use CStr rather than FormatValue, so the count appears as a plain
                ' integer in the current culture.
                Me.TXTIteraciones.Text = CStr(AppHost.Forms.MainForm.ActiveChild.MaxIterations)
                Me.TXTExponenteDeZ.Text = LocalizationSettings.FormatValue(AppHost.Forms.MainForm.ActiveChild.Exponent, 17, True)
                ' Select Case True runs the first Case whose predicate is True. If a kind ever
                ' satisfied two FlagsHelper tests, the earlier family here would win and its tab
                ' would be shown.
                Dim tipo As FractalKind = AppHost.Forms.MainForm.ActiveChild.ActiveTool 'Modo del fractal
                Select Case True
                    Case FlagsHelper.IsMandelbrotOrJulia(tipo) 'Mandelbrot & Julia
                        ' In Mandelbrot mode the C boxes are disabled and the Z boxes enabled; in
                        ' Julia mode it is the reverse.
                        If FlagsHelper.IsMandelbrotType(tipo) Then
                            Me.CHKJuliaSet.Checked = False
                            Me.TXTCRealMandelbrot.Enabled = False
                            Me.TXTCImaginariaMandelbrot.Enabled = False
                            Me.TXTZRealMandelbrot.Enabled = True
                            Me.TXTZImaginariaMandelbrot.Enabled = True
                        Else
                            ' Checking CHKJuliaSet here runs CambiarModoJulia's loading branch,
                            ' which copies the current MinReal..MaxImaginary into StartX..EndY
                            ' without rendering.
                            Me.CHKJuliaSet.Checked = True
                            Me.TXTCRealMandelbrot.Enabled = True
                            Me.TXTCImaginariaMandelbrot.Enabled = True
                            Me.TXTZRealMandelbrot.Enabled = False
                            Me.TXTZImaginariaMandelbrot.Enabled = False
                        End If
                        Me.CHKInvertirMandelbrot.Checked = FlagsHelper.IsInverted(tipo)
                        ' Both the C and Z boxes are filled from Offset and InitialValue whichever
                        ' pair is enabled, so toggling the Julia box later shows current values on
                        ' both sides.
                        Me.TXTCRealMandelbrot.Text = LocalizationSettings.FormatValue(AppHost.Forms.MainForm.ActiveChild.Offset.Real(), 17, True)
                        Me.TXTCImaginariaMandelbrot.Text = LocalizationSettings.FormatValue(AppHost.Forms.MainForm.ActiveChild.Offset.Imaginary(), 17, True)
                        Me.TXTZRealMandelbrot.Text = LocalizationSettings.FormatValue(AppHost.Forms.MainForm.ActiveChild.InitialValue.Real(), 17, True)
                        Me.TXTZImaginariaMandelbrot.Text = LocalizationSettings.FormatValue(AppHost.Forms.MainForm.ActiveChild.InitialValue.Imaginary(), 17, True)
                        ' The tab is selected last, and the SelectedIndexChanged this may raise is
                        ' muted by the flag, so no record is reopened while loading.
                        Me.TCFractales.SelectedTab = Me.TPMandelbrot
                    Case FlagsHelper.IsPhoenix(tipo) 'Phoenix M & J
                        If FlagsHelper.IsMandelbrotType(tipo) Then
                            Me.CHKJuliaPhoenix.Checked = False
                            Me.TXTCRealPhoenix.Enabled = False
                            Me.TXTCImaginariaPhoenix.Enabled = False
                            Me.TXTZRealPhoenix.Enabled = True
                            Me.TXTZImaginariaPhoenix.Enabled = True
                        Else
                            Me.CHKJuliaPhoenix.Checked = True
                            Me.TXTCRealPhoenix.Enabled = True
                            Me.TXTCImaginariaPhoenix.Enabled = True
                            Me.TXTZRealPhoenix.Enabled = False
                            Me.TXTZImaginariaPhoenix.Enabled = False
                        End If
                        Me.CHKInvertirPhoenix.Checked = FlagsHelper.IsInverted(tipo)
                        Me.TXTCRealPhoenix.Text = LocalizationSettings.FormatValue(AppHost.Forms.MainForm.ActiveChild.Offset.Real(), 17, True)
                        Me.TXTCImaginariaPhoenix.Text = LocalizationSettings.FormatValue(AppHost.Forms.MainForm.ActiveChild.Offset.Imaginary(), 17, True)
                        Me.TXTZImaginariaPhoenix.Text = LocalizationSettings.FormatValue(AppHost.Forms.MainForm.ActiveChild.InitialValue.Imaginary(), 17, True)
                        Me.TXTZRealPhoenix.Text = LocalizationSettings.FormatValue(AppHost.Forms.MainForm.ActiveChild.InitialValue.Real(), 17, True)
                        ' The D boxes show Momentum, the value that ValidarTexto's Distorsion case
                        ' writes.
                        Me.TXTDImaginariaPhoenix.Text = LocalizationSettings.FormatValue(AppHost.Forms.MainForm.ActiveChild.Momentum.Imaginary(), 17, True)
                        Me.TXTDRealPhoenix.Text = LocalizationSettings.FormatValue(AppHost.Forms.MainForm.ActiveChild.Momentum.Real(), 17, True)
                        Me.TCFractales.SelectedTab = Me.TPPhoenix
                    Case FlagsHelper.IsRootFinding(tipo) 'IRF
                        ' The IRF tab shows Relaxation and one method radio. Each radio is
                        ' assigned its own predicate's result, so if none matches, all six end
                        ' unchecked and ObtenerTipoFractal later falls back to NEWTON.
                        Me.TXTRImaginariaIRF.Text = LocalizationSettings.FormatValue(AppHost.Forms.MainForm.ActiveChild.Relaxation.Imaginary(), 17, True)
                        Me.TXTRRealIRF.Text = LocalizationSettings.FormatValue(AppHost.Forms.MainForm.ActiveChild.Relaxation.Real(), 17, True)
                        Me.RBIRFNewton.Checked = FlagsHelper.IsNewtonMethod(tipo)
                        Me.RBIRFHalley.Checked = FlagsHelper.IsHalleyMethod(tipo)
                        Me.RBIRFSecante.Checked = FlagsHelper.IsSecantMethod(tipo)
                        Me.RBIRFHouseholder.Checked = FlagsHelper.IsHouseholderMethod(tipo)
                        Me.RBIRFSchroder.Checked = FlagsHelper.IsSchroderMethod(tipo)
                        Me.RBIRFSteffensen.Checked = FlagsHelper.IsSteffensenMethod(tipo)
                        Me.CHKInvertirIRF.Checked = FlagsHelper.IsInverted(tipo)
                        Me.TCFractales.SelectedTab = Me.TPIRF
                    Case FlagsHelper.IsNova(tipo) 'Nova
                        If FlagsHelper.IsMandelbrotType(tipo) Then
                            Me.CHKJuliaNova.Checked = False
                            Me.TXTCRealNova.Enabled = False
                            Me.TXTCImaginariaNova.Enabled = False
                            Me.TXTZRealNova.Enabled = True
                            Me.TXTZImaginariaNova.Enabled = True
                        Else
                            Me.CHKJuliaNova.Checked = True
                            Me.TXTCRealNova.Enabled = True
                            Me.TXTCImaginariaNova.Enabled = True
                            Me.TXTZRealNova.Enabled = False
                            Me.TXTZImaginariaNova.Enabled = False
                        End If
                        Me.CHKInvertirNova.Checked = FlagsHelper.IsInverted(tipo)
                        Me.TXTCRealNova.Text = LocalizationSettings.FormatValue(AppHost.Forms.MainForm.ActiveChild.Offset.Real(), 17, True)
                        Me.TXTCImaginariaNova.Text = LocalizationSettings.FormatValue(AppHost.Forms.MainForm.ActiveChild.Offset.Imaginary(), 17, True)
                        Me.TXTZImaginariaNova.Text = LocalizationSettings.FormatValue(AppHost.Forms.MainForm.ActiveChild.InitialValue.Imaginary(), 17, True)
                        Me.TXTZRealNova.Text = LocalizationSettings.FormatValue(AppHost.Forms.MainForm.ActiveChild.InitialValue.Real(), 17, True)
                        Me.TXTRImaginariaNova.Text = LocalizationSettings.FormatValue(AppHost.Forms.MainForm.ActiveChild.Relaxation.Imaginary(), 17, True)
                        Me.TXTRRealNova.Text = LocalizationSettings.FormatValue(AppHost.Forms.MainForm.ActiveChild.Relaxation.Real(), 17, True)
                        ' There is no Case Else, so a Nova kind that matches none of the four
                        ' method tests leaves the combo on whatever item it showed before.
                        Select Case True
                            Case FlagsHelper.IsNewtonMethod(tipo)
                                Me.CBMetodoIRF.SelectedItem = StringDecoder.GetText(-671519752)
                            Case FlagsHelper.IsHalleyMethod(tipo)
                                Me.CBMetodoIRF.SelectedItem = StringDecoder.GetText(-671519801)
                            Case FlagsHelper.IsHouseholderMethod(tipo)
                                Me.CBMetodoIRF.SelectedItem = StringDecoder.GetText(-671519790)
                            Case FlagsHelper.IsSchroderMethod(tipo)
                                Me.CBMetodoIRF.SelectedItem = StringDecoder.GetText(-671519964)
                        End Select
                        Me.TCFractales.SelectedTab = Me.TPNova
                    Case FlagsHelper.IsBurningShip(tipo) 'Burning Ship M & J
                        If FlagsHelper.IsMandelbrotType(tipo) Then
                            Me.CHKJuliaBShip.Checked = False
                            Me.TXTCRealBShip.Enabled = False
                            Me.TXTCImaginariaBShip.Enabled = False
                            Me.TXTZRealBShip.Enabled = True
                            Me.TXTZImaginariaBShip.Enabled = True
                        Else
                            Me.CHKJuliaBShip.Checked = True
                            Me.TXTCRealBShip.Enabled = True
                            Me.TXTCImaginariaBShip.Enabled = True
                            Me.TXTZRealBShip.Enabled = False
                            Me.TXTZImaginariaBShip.Enabled = False
                        End If
                        Me.CHKInvertirBShip.Checked = FlagsHelper.IsInverted(tipo)
                        Me.TXTCRealBShip.Text = LocalizationSettings.FormatValue(AppHost.Forms.MainForm.ActiveChild.Offset.Real(), 17, True)
                        Me.TXTCImaginariaBShip.Text = LocalizationSettings.FormatValue(AppHost.Forms.MainForm.ActiveChild.Offset.Imaginary(), 17, True)
                        Me.TXTZImaginariaBShip.Text = LocalizationSettings.FormatValue(AppHost.Forms.MainForm.ActiveChild.InitialValue.Imaginary(), 17, True)
                        Me.TXTZRealBShip.Text = LocalizationSettings.FormatValue(AppHost.Forms.MainForm.ActiveChild.InitialValue.Real(), 17, True)
                        Me.TCFractales.SelectedTab = Me.TPBurningShip
                    Case FlagsHelper.IsBifurcation(tipo) 'Bifurcaciones y Lyapunov
                        ' The three controls come from four kinds; for example, BIFLYAPUNOVL
                        ' checks Logistica and Lyapunov and clears Mandelbrot. The handlers these
                        ' assignments raise are kept by the flag from applying their presets.
                        Me.RBBIFMandelbrot.Checked = IIf(tipo = FractalKind.BIFMANDELBROT Or tipo = FractalKind.BIFLYAPUNOVM, True, False)
                        Me.RBBIFLogistica.Checked = IIf(tipo = FractalKind.BIFLOGISTICA Or tipo = FractalKind.BIFLYAPUNOVL, True, False)
                        Me.CHKLyapunov.Checked = IIf(tipo = FractalKind.BIFLYAPUNOVM Or tipo = FractalKind.BIFLYAPUNOVL, True, False)
                        If Me.CHKLyapunov.Checked Then
                            ' Keeps the rule Mask.Length = slider Value + 1, so 16 entries put the
                            ' slider at its Maximum of 15. Setting Value here does not resize Mask,
                            ' because ValueChanged resizes only while the loading flag is False.
                            Me.TBLongitudSecuenciaLyapunov.Value = AppHost.Forms.MainForm.ActiveChild.Mask.Length - 1
                            ' Called directly because setting Value to the number it already holds
                            ' raises no ValueChanged, yet the box array and enabled states must
                            ' match the slider before CargarSecuencia runs. Mask.Length - 1 must
                            ' fall within the slider's Minimum..Maximum, or the Value setter above
                            ' throws ArgumentOutOfRangeException.
                            Me.TBLongitudSecuenciaLyapunov_ValueChanged(Me.TBLongitudSecuenciaLyapunov, EventArgs.Empty)
                            ' Loads Mask into the boxes. Their CheckedChanged handlers are muted
                            ' by the flag, so Mask is not rewritten while it is being read.
                            Me.CargarSecuencia(False)
                            Me.PLyapunov.Enabled = True
                        Else
                            Me.PLyapunov.Enabled = False
                            ' Without Lyapunov the panel is disabled, the slider goes to its
                            ' Maximum and all boxes are cleared. Mask itself is left untouched
                            ' because the flag blocks the ReDim in ValueChanged.
                            Me.TBLongitudSecuenciaLyapunov.Value = Me.TBLongitudSecuenciaLyapunov.Maximum
                            Me.CargarSecuencia(True)
                        End If
                        If Me.CHKLyapunov.Checked Then
                            ' Shows InitialValue.Real(), the same value the TXTZReal fields show; without
                            ' Lyapunov the field is left blank.
                            Me.TXTXInicial.Text = LocalizationSettings.FormatValue(AppHost.Forms.MainForm.ActiveChild.InitialValue.Real(), 17, True)
                        Else
                            Me.TXTXInicial.Text = String.Empty
                        End If
                        ' Set last like the other tabs, so the tab switch happens after every
                        ' field of the family is filled.
                        Me.TCFractales.SelectedTab = Me.TPBifurcacion
                    Case FlagsHelper.IsBuddhabrot(tipo) 'Buddhabrot
                        Me.CHKInvertirBuddhabrot.Checked = FlagsHelper.IsInverted(tipo)
                        Me.TCFractales.SelectedTab = Me.TPBuddhabrot
                End Select
                Me.LBLIteraciones.Enabled = True
                ' Exponent controls are enabled on every tab except Bifurcation and Buddhabrot. On
                ' the Bifurcation tab the radio and Lyapunov handlers set Exponent themselves.
                Me.LBLExponente.Enabled = IIf(Not Me.TCFractales.SelectedTab Is Me.TPBifurcacion And Not Me.TCFractales.SelectedTab Is Me.TPBuddhabrot, True, False)
                Me.TXTIteraciones.Enabled = True
                Me.TXTExponenteDeZ.Enabled = IIf(Not Me.TCFractales.SelectedTab Is Me.TPBifurcacion And Not Me.TCFractales.SelectedTab Is Me.TPBuddhabrot, True, False)
                Dim obj As Object
                ' Puts the caret at the start of each text box with no selection. The type test
                ' compares names with TextBox, so only controls whose runtime type is named
                ' exactly TextBox are touched. obj is late-bound, so Select(0, 0) is resolved at
                ' run time.
                For Each obj In Me.TCFractales.SelectedTab.Controls
                    If obj.GetType().Name = GetType(TextBox).Name Then
                        obj.Select(0, 0)
                    End If
                Next
                For Each obj In Me.GBConfiguracion.Controls
                    If obj.GetType().Name = GetType(TextBox).Name Then
                        obj.Select(0, 0)
                    End If
                Next
                ' Both panels are enabled only when IsActiveDocumentUnchanged returns False.
                ' Otherwise the values are shown but cannot be edited.
                Me.GBConfiguracion.Enabled = Not AppHost.Forms.MainForm.IsActiveDocumentUnchanged()
                Me.TCFractales.Enabled = Not AppHost.Forms.MainForm.IsActiveDocumentUnchanged()
            ' Blanks every control. Because the flag is set, the many CheckedChanged and
            ' SelectedIndexChanged events this raises neither render nor change the active child.
            Case GridState.OPERANDO_LIMPIAR_FORMULARIOS
                Me.TCFractales.Enabled = False
                Me.GBConfiguracion.Enabled = False
                ' Unchecking these boxes raises their handlers, which do nothing while the loading
                ' flag is set. Neither the image nor StartX..EndY changes.
                Me.CHKJuliaSet.Checked = False
                Me.CHKJuliaPhoenix.Checked = False
                Me.CHKJuliaNova.Checked = False
                Me.CHKJuliaBShip.Checked = False
                Me.CHKInvertirMandelbrot.Checked = False
                Me.CHKInvertirPhoenix.Checked = False
                Me.CHKInvertirNova.Checked = False
                Me.CHKInvertirBShip.Checked = False
                Me.CHKInvertirIRF.Checked = False
                Me.CHKInvertirBuddhabrot.Checked = False
                Me.RBIRFNewton.Checked = False
                Me.RBIRFHalley.Checked = False
                Me.RBIRFSecante.Checked = False
                Me.RBIRFHouseholder.Checked = False
                Me.RBIRFSchroder.Checked = False
                Me.RBIRFSteffensen.Checked = False
                Me.RBBIFMandelbrot.Checked = False
                Me.RBBIFLogistica.Checked = False
                Me.CHKLyapunov.Checked = False
                Me.TXTCRealMandelbrot.Clear()
                Me.TXTCImaginariaMandelbrot.Clear()
                Me.TXTCRealPhoenix.Clear()
                Me.TXTCImaginariaPhoenix.Clear()
                Me.TXTCRealNova.Clear()
                Me.TXTCImaginariaNova.Clear()
                Me.TXTCRealBShip.Clear()
                Me.TXTCImaginariaBShip.Clear()
                Me.TXTZRealMandelbrot.Clear()
                Me.TXTZImaginariaMandelbrot.Clear()
                Me.TXTZRealPhoenix.Clear()
                Me.TXTZImaginariaPhoenix.Clear()
                Me.TXTZRealNova.Clear()
                Me.TXTZImaginariaNova.Clear()
                Me.TXTZRealBShip.Clear()
                Me.TXTZImaginariaBShip.Clear()
                Me.TXTRRealNova.Clear()
                Me.TXTRImaginariaNova.Clear()
                Me.TXTRRealIRF.Clear()
                Me.TXTRImaginariaIRF.Clear()
                Me.TXTDRealPhoenix.Clear()
                Me.TXTDImaginariaPhoenix.Clear()
                Me.TXTIteraciones.Clear()
                Me.TXTExponenteDeZ.Clear()
                Me.TXTCoordenadaCentralX.Clear()
                Me.TXTCoordenadaCentralY.Clear()
                Me.TXTXInicial.Clear()
                ' SelectedIndex -1 removes the selection rather than picking a default item.
                Me.CBMetodoIRF.SelectedIndex = -1
                ' Clears the sequence boxes before the slider returns to 15. Neither step writes
                ' to Mask while the flag is set.
                Me.CargarSecuencia(True)
                Me.TBLongitudSecuenciaLyapunov.Value = Me.TBLongitudSecuenciaLyapunov.Maximum
        End Select
        ' Cleared only after every control has been set, so the handlers raised above stayed
        ' muted. Later changes by the user act on the active child again.
        LocalizationSettings._showTerms = False
    End Sub

    ''' <summary>
    ''' The main window's name for ActualizarInterfaz.
    ''' </summary>
    Friend Sub LoadData(ByVal modo As GridState)
        ActualizarInterfaz(modo)
    End Sub

    ''' <summary>
    ''' The Julia boxes of the Mandelbrot, Phoenix, Nova and Burning Ship tabs, under the names
    ''' the animations window checks them by.
    ''' </summary>
    Friend ReadOnly Property GetFormulaMenuItem1 As CheckBox
        Get
            Return CHKJuliaSet
        End Get
    End Property

    Friend ReadOnly Property GetFormulaMenuItem2 As CheckBox
        Get
            Return CHKJuliaPhoenix
        End Get
    End Property

    Friend ReadOnly Property GetFormulaMenuItem3 As CheckBox
        Get
            Return CHKJuliaNova
        End Get
    End Property

    Friend ReadOnly Property GetFormulaMenuItem4 As CheckBox
        Get
            Return CHKJuliaBShip
        End Get
    End Property

    ''' <summary>
    ''' Enter commits the count through the LostFocus logic, recomputes the kind and redraws with
    ''' False as the first Render argument, as Z edits do; the caret then goes to the end of the
    ''' text. Other keys pass only if they are digits or control characters such as Backspace, so no
    ''' minus sign or separator can be typed. Pasted text still reaches the LostFocus checks.
    ''' </summary>
    Private Sub TXTIteraciones_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXTIteraciones.KeyPress
        ' Asc gives the character code, and the Enter key's character code equals the value of
        ' Keys.Enter, so this test detects Enter.
        If Asc(e.KeyChar) = Keys.Enter Then
            Me.TXTIteraciones_LostFocus(sender, e)
            AppHost.Forms.MainForm.ActiveChild.ActiveTool = Me.ObtenerTipoFractal()
            AppHost.Forms.MainForm.ActiveChild.Render(False, True, True, False)
            Me.TXTIteraciones.Select(Me.TXTIteraciones.Text.Length, 0)
        Else
            If Char.IsDigit(e.KeyChar) Then
                e.Handled = False
            ElseIf Char.IsControl(e.KeyChar) Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Non-numeric text becomes the GetText(-671533280) text and sets MaxIterations to 0. Text that fails the
    ''' invariant parse or exceeds Integer.MaxValue is clamped, so "3000000000" shows 2147483647 and
    ''' MaxIterations gets Integer.MaxValue.
    ''' </summary>
    Private Sub TXTIteraciones_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TXTIteraciones.LostFocus
        ' The comparisons with Integer.MaxValue and 0 convert the text to a number, because Visual
        ' Basic converts the string operand for a mixed comparison.
        If IsNumeric(Me.TXTIteraciones.Text) Then
            If Me.EsNumeroInvariante(Me.TXTIteraciones.Text) AndAlso Me.TXTIteraciones.Text <= Integer.MaxValue Then
                ' Zero or negative counts are replaced before MaxIterations is assigned, so MaxIterations gets the
                ' replacement text, not the typed value.
                If Me.TXTIteraciones.Text <= 0 Then Me.TXTIteraciones.Text = StringDecoder.GetText(-671533280)
                AppHost.Forms.MainForm.ActiveChild.MaxIterations = Me.TXTIteraciones.Text
            Else
                Me.TXTIteraciones.Text = Integer.MaxValue.ToString(CultureInfo.CurrentCulture)
                AppHost.Forms.MainForm.ActiveChild.MaxIterations = Integer.MaxValue
            End If
        Else
            Me.TXTIteraciones.Text = StringDecoder.GetText(-671533280)
            AppHost.Forms.MainForm.ActiveChild.MaxIterations = 0
        End If
    End Sub

    ''' <summary>
    ''' The window takes the tab's family, then each tab passes its own stored CurrentIndex to
    ''' ImportService.AbrirFichero with ImportKind.TODAS, which applies that family's record. The
    ''' handler is skipped while ActualizarInterfaz switches tabs.
    ''' </summary>
    Private Sub TCFractales_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TCFractales.SelectedIndexChanged
        ' Skipped while loading, so only a user's tab click sets the kind and reopens a record.
        ' Each tab is paired with one Grip member of the active child, and changing that pairing
        ' changes which stored index a tab reopens.
        If LocalizationSettings._showTerms = False Then
            ' The kind is set before AbrirFichero is called, so the active child already carries
            ' the new family when the record is applied.
            AppHost.Forms.MainForm.ActiveChild.ActiveTool = Me.ObtenerTipoFractal()
            Select Case Me.TCFractales.SelectedTab.Name
                Case Me.TPMandelbrot.Name
                    AppHost.Forms.ImportService.AbrirFichero(AppHost.Forms.MainForm.ActiveChild.GripTop.CurrentIndex, ImportService.ImportKind.TODAS)
                Case Me.TPPhoenix.Name
                    AppHost.Forms.ImportService.AbrirFichero(AppHost.Forms.MainForm.ActiveChild.GripBottom.CurrentIndex, ImportService.ImportKind.TODAS)
                Case Me.TPIRF.Name
                    AppHost.Forms.ImportService.AbrirFichero(AppHost.Forms.MainForm.ActiveChild.GripCenter.CurrentIndex, ImportService.ImportKind.TODAS)
                Case Me.TPNova.Name
                    AppHost.Forms.ImportService.AbrirFichero(AppHost.Forms.MainForm.ActiveChild.GripRight.CurrentIndex, ImportService.ImportKind.TODAS)
                Case Me.TPBurningShip.Name
                    AppHost.Forms.ImportService.AbrirFichero(AppHost.Forms.MainForm.ActiveChild.GripLeft.CurrentIndex, ImportService.ImportKind.TODAS)
                Case Me.TPBifurcacion.Name
                    AppHost.Forms.ImportService.AbrirFichero(AppHost.Forms.MainForm.ActiveChild.GripNorth.CurrentIndex, ImportService.ImportKind.TODAS)
                Case Me.TPBuddhabrot.Name
                    AppHost.Forms.ImportService.AbrirFichero(AppHost.Forms.MainForm.ActiveChild.GripSouth.CurrentIndex, ImportService.ImportKind.TODAS)

            End Select
        End If
    End Sub

    Private Sub FractalForm2_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' When the user closes the form, the main window's menu item 26 is unchecked to match, and
        ' the close is cancelled so the same instance and its controls stay alive. Closes for
        ' other reasons, such as the application exiting, go ahead.
        If e.CloseReason = CloseReason.UserClosing Then 'Si lo cierra el usuario, solo se esconde el formulario
            AppHost.Forms.MainForm.GetMenuItem26().Checked = False
            Me.Visible = False
            e.Cancel = True
        End If
    End Sub

    Private Sub TXTExponenteDeZ_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXTExponenteDeZ.KeyPress
        ' Keystrokes use the shared filter with Exponente as target, so Enter goes through
        ' ValidarTexto's Exponente case and then recomputes the kind. Leaving the box runs
        ' TXTExponenteDeZ_LostFocus instead, which clamps the low end at Integer.MinValue + 1
        ' rather than Integer.MinValue.
        Me.ValidarTecla(sender, e, EditAction.ParteReal, EditTarget.Exponente)
    End Sub

    ''' <summary>
    ''' Applies the same normalisation as ValidarTexto, clamps the low end to Integer.MinValue + 1,
    ''' and always ends by parsing into Exponent. Every branch must leave text that _tertiaryCulture can
    ''' parse, or the final Double.Parse throws.
    ''' </summary>
    Private Sub TXTExponenteDeZ_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TXTExponenteDeZ.LostFocus
        If Me.TXTExponenteDeZ.Text <> String.Empty Then
            ' Text that is only the GetText(-671543668) character or only the separator has no
            ' digits and becomes the GetText(-671533280) text.
            If Me.TXTExponenteDeZ.Text = StringDecoder.GetText(-671543668) Or Me.TXTExponenteDeZ.Text = LocalizationSettings._separatorChar Then
                Me.TXTExponenteDeZ.Text = StringDecoder.GetText(-671533280)
            ElseIf InStr(Me.TXTExponenteDeZ.Text, LocalizationSettings._separatorChar) = 1 Then
                Me.TXTExponenteDeZ.Text = Replace(Me.TXTExponenteDeZ.Text, LocalizationSettings._separatorChar, StringDecoder.GetText(-671533280) + LocalizationSettings._separatorChar)
            ElseIf InStr(Me.TXTExponenteDeZ.Text, LocalizationSettings._separatorChar) = Len(Me.TXTExponenteDeZ.Text) Then
                Me.TXTExponenteDeZ.Text = Strings.Left(Me.TXTExponenteDeZ.Text, Len(Me.TXTExponenteDeZ.Text) - 1)
            ElseIf Me.TXTExponenteDeZ.SelectionStart = 1 And InStr(Me.TXTExponenteDeZ.Text, StringDecoder.GetText(-671543668)) = 1 And InStr(Me.TXTExponenteDeZ.Text, LocalizationSettings._separatorChar) = 2 Then
                Me.TXTExponenteDeZ.Text = Replace(Me.TXTExponenteDeZ.Text, StringDecoder.GetText(-671543668) + LocalizationSettings._separatorChar, StringDecoder.GetText(-671519997) + LocalizationSettings._separatorChar)
            End If
            If IsNumeric(Me.TXTExponenteDeZ.Text) Then
                ' A zero value, like text that fails either numeric test, becomes the
                ' GetText(-671533280) text.
                If Me.EsNumeroInvariante(Me.TXTExponenteDeZ.Text) AndAlso Double.Parse(Me.TXTExponenteDeZ.Text, LocalizationSettings._tertiaryCulture) <> 0 Then
                    ' These comparisons convert the text to a number. Values above
                    ' Integer.MaxValue become Integer.MaxValue and values below Integer.MinValue +
                    ' 1 become Integer.MinValue + 1; for example, -3000000000 becomes -2147483647.
                    If Me.TXTExponenteDeZ.Text > Integer.MaxValue Then
                        Me.TXTExponenteDeZ.Text = CStr(Integer.MaxValue)
                    ElseIf Me.TXTExponenteDeZ.Text < Integer.MinValue + 1 Then
                        Me.TXTExponenteDeZ.Text = CStr(Integer.MinValue + 1)
                    Else
                        ' In-range values are rewritten through FormatValue, so this box uses the
                        ' same layout as every other numeric box in the form.
                        Me.TXTExponenteDeZ.Text = LocalizationSettings.FormatValue(Double.Parse(Me.TXTExponenteDeZ.Text, LocalizationSettings._tertiaryCulture), 17, True)
                    End If
                Else
                    Me.TXTExponenteDeZ.Text = StringDecoder.GetText(-671533280)
                End If
            Else
                Me.TXTExponenteDeZ.Text = StringDecoder.GetText(-671533280)
            End If
        Else
            Me.TXTExponenteDeZ.Text = StringDecoder.GetText(-671533280)
        End If
        ' Runs on every path, so leaving the box always writes Exponent, even when the text did not
        ' change.
        AppHost.Forms.MainForm.ActiveChild.Exponent = Double.Parse(Me.TXTExponenteDeZ.Text, LocalizationSettings._tertiaryCulture)
    End Sub

    ''' <summary>
    ''' Each KeyPress and LostFocus pair below passes the same EditAction and EditTarget to
    ''' ValidarTecla and ValidarTexto. Those two arguments alone decide which part of which child
    ''' value the box writes.
    ''' </summary>
    Private Sub TXTCRealMandelbrot_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXTCRealMandelbrot.KeyPress
        ValidarTecla(sender, e, EditAction.ParteReal, EditTarget.ConstanteC)
    End Sub

    Private Sub TXTCRealMandelbrot_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TXTCRealMandelbrot.LostFocus
        ValidarTexto(sender, EditAction.ParteReal, EditTarget.ConstanteC)
    End Sub

    Private Sub TXTCImaginariaMandelbrot_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXTCImaginariaMandelbrot.KeyPress
        ValidarTecla(sender, e, EditAction.ParteImaginaria, EditTarget.ConstanteC)
    End Sub

    Private Sub TXTCImaginariaMandelbrot_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TXTCImaginariaMandelbrot.LostFocus
        ValidarTexto(sender, EditAction.ParteImaginaria, EditTarget.ConstanteC)
    End Sub

    ''' <summary>
    ''' The C boxes of the Mandelbrot, Nova, Phoenix and Burning Ship tabs all write the same
    ''' Offset, so a value typed on one tab is what the others show after the next
    ''' ActualizarInterfaz.
    ''' </summary>
    Private Sub TXTCRealNova_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXTCRealNova.KeyPress
        ValidarTecla(sender, e, EditAction.ParteReal, EditTarget.ConstanteC)
    End Sub

    Private Sub TXTCRealNova_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TXTCRealNova.LostFocus
        ValidarTexto(sender, EditAction.ParteReal, EditTarget.ConstanteC)
    End Sub

    Private Sub TXTCImaginariaNova_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXTCImaginariaNova.KeyPress
        ValidarTecla(sender, e, EditAction.ParteImaginaria, EditTarget.ConstanteC)
    End Sub

    Private Sub TXTCImaginariaNova_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TXTCImaginariaNova.LostFocus
        ValidarTexto(sender, EditAction.ParteImaginaria, EditTarget.ConstanteC)
    End Sub

    Private Sub TXTCRealPhoenix_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXTCRealPhoenix.KeyPress
        ValidarTecla(sender, e, EditAction.ParteReal, EditTarget.ConstanteC)
    End Sub

    Private Sub TXTCRealPhoenix_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TXTCRealPhoenix.LostFocus
        ValidarTexto(sender, EditAction.ParteReal, EditTarget.ConstanteC)
    End Sub

    Private Sub TXTCImaginariaPhoenix_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXTCImaginariaPhoenix.KeyPress
        ValidarTecla(sender, e, EditAction.ParteImaginaria, EditTarget.ConstanteC)
    End Sub

    Private Sub TXTCImaginariaPhoenix_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TXTCImaginariaPhoenix.LostFocus
        ValidarTexto(sender, EditAction.ParteImaginaria, EditTarget.ConstanteC)
    End Sub

    ''' <summary>
    ''' The center boxes use the Centro target, which moves MinReal..MaxReal or
    ''' MinImaginary..MaxImaginary around the typed value. Enter then renders with True as the first
    ''' argument, as C edits do.
    ''' </summary>
    Private Sub TXTCoordenadaCentralX_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXTCoordenadaCentralX.KeyPress
        ValidarTecla(sender, e, EditAction.ParteReal, EditTarget.Centro)
    End Sub

    Private Sub TXTCoordenadaCentralX_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TXTCoordenadaCentralX.LostFocus
        ValidarTexto(sender, EditAction.ParteReal, EditTarget.Centro)
    End Sub

    Private Sub TXTCoordenadaCentralY_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXTCoordenadaCentralY.KeyPress
        ValidarTecla(sender, e, EditAction.ParteImaginaria, EditTarget.Centro)
    End Sub

    Private Sub TXTCoordenadaCentralY_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TXTCoordenadaCentralY.LostFocus
        ValidarTexto(sender, EditAction.ParteImaginaria, EditTarget.Centro)
    End Sub

    Private Sub TXTCRealBShip_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXTCRealBShip.KeyPress
        ValidarTecla(sender, e, EditAction.ParteReal, EditTarget.ConstanteC)
    End Sub

    Private Sub TXTCRealBShip_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TXTCRealBShip.LostFocus
        ValidarTexto(sender, EditAction.ParteReal, EditTarget.ConstanteC)
    End Sub

    Private Sub TXTCImaginariaBShip_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXTCImaginariaBShip.KeyPress
        ValidarTecla(sender, e, EditAction.ParteImaginaria, EditTarget.ConstanteC)
    End Sub

    Private Sub TXTCImaginariaBShip_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TXTCImaginariaBShip.LostFocus
        ValidarTexto(sender, EditAction.ParteImaginaria, EditTarget.ConstanteC)
    End Sub

    ''' <summary>
    ''' All four Julia boxes go through CambiarModoJulia, so saving and restoring the view ranges
    ''' works the same from any tab.
    ''' </summary>
    Private Sub CHKJuliaSet_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CHKJuliaSet.CheckedChanged
        Me.CambiarModoJulia(sender, e)
    End Sub

    Private Sub CHKJuliaNova_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CHKJuliaNova.CheckedChanged
        Me.CambiarModoJulia(sender, e)
    End Sub

    Private Sub CHKJuliaPhoenix_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CHKJuliaPhoenix.CheckedChanged
        Me.CambiarModoJulia(sender, e)
    End Sub

    Private Sub CHKJuliaBShip_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CHKJuliaBShip.CheckedChanged
        Me.CambiarModoJulia(sender, e)
    End Sub

    ''' <summary>
    ''' The Nova and IRF relaxation boxes both write the child's single Relaxation value.
    ''' </summary>
    Private Sub TXTRRealNova_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXTRRealNova.KeyPress
        ValidarTecla(sender, e, EditAction.ParteReal, EditTarget.Relajacion)
    End Sub

    Private Sub TXTRRealNova_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TXTRRealNova.LostFocus
        ValidarTexto(sender, EditAction.ParteReal, EditTarget.Relajacion)
    End Sub

    Private Sub TXTRImaginariaNova_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXTRImaginariaNova.KeyPress
        ValidarTecla(sender, e, EditAction.ParteImaginaria, EditTarget.Relajacion)
    End Sub

    Private Sub TXTRImaginariaNova_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TXTRImaginariaNova.LostFocus
        ValidarTexto(sender, EditAction.ParteImaginaria, EditTarget.Relajacion)
    End Sub

    Private Sub TXTRRealIRF_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXTRRealIRF.KeyPress
        ValidarTecla(sender, e, EditAction.ParteReal, EditTarget.Relajacion)
    End Sub

    Private Sub TXTRRealIRF_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TXTRRealIRF.LostFocus
        ValidarTexto(sender, EditAction.ParteReal, EditTarget.Relajacion)
    End Sub

    Private Sub TXTRImaginariaIRF_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXTRImaginariaIRF.KeyPress
        ValidarTecla(sender, e, EditAction.ParteImaginaria, EditTarget.Relajacion)
    End Sub

    Private Sub TXTRImaginariaIRF_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TXTRImaginariaIRF.LostFocus
        ValidarTexto(sender, EditAction.ParteImaginaria, EditTarget.Relajacion)
    End Sub

    ''' <summary>
    ''' Every Z box, on any tab, writes the child's single InitialValue.
    ''' </summary>
    Private Sub TXTZRealMandelbrot_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXTZRealMandelbrot.KeyPress
        ValidarTecla(sender, e, EditAction.ParteReal, EditTarget.ZInicial)
    End Sub

    Private Sub TXTZRealMandelbrot_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TXTZRealMandelbrot.LostFocus
        ValidarTexto(sender, EditAction.ParteReal, EditTarget.ZInicial)
    End Sub

    Private Sub TXTZImaginariaMandelbrot_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXTZImaginariaMandelbrot.KeyPress
        ValidarTecla(sender, e, EditAction.ParteImaginaria, EditTarget.ZInicial)
    End Sub

    Private Sub TXTZImaginariaMandelbrot_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TXTZImaginariaMandelbrot.LostFocus
        ValidarTexto(sender, EditAction.ParteImaginaria, EditTarget.ZInicial)
    End Sub

    Private Sub TXTZRealPhoenix_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXTZRealPhoenix.KeyPress
        ValidarTecla(sender, e, EditAction.ParteReal, EditTarget.ZInicial)
    End Sub

    Private Sub TXTZRealPhoenix_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TXTZRealPhoenix.LostFocus
        ValidarTexto(sender, EditAction.ParteReal, EditTarget.ZInicial)
    End Sub

    Private Sub TXTZImaginariaPhoenix_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXTZImaginariaPhoenix.KeyPress
        ValidarTecla(sender, e, EditAction.ParteImaginaria, EditTarget.ZInicial)
    End Sub

    Private Sub TXTZImaginariaPhoenix_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TXTZImaginariaPhoenix.LostFocus
        ValidarTexto(sender, EditAction.ParteImaginaria, EditTarget.ZInicial)
    End Sub

    Private Sub TXTZRealNova_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXTZRealNova.KeyPress
        ValidarTecla(sender, e, EditAction.ParteReal, EditTarget.ZInicial)
    End Sub

    Private Sub TXTZRealNova_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TXTZRealNova.LostFocus
        ValidarTexto(sender, EditAction.ParteReal, EditTarget.ZInicial)
    End Sub

    Private Sub TXTZImaginariaNova_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXTZImaginariaNova.KeyPress
        ValidarTecla(sender, e, EditAction.ParteImaginaria, EditTarget.ZInicial)
    End Sub

    Private Sub TXTZImaginariaNova_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TXTZImaginariaNova.LostFocus
        ValidarTexto(sender, EditAction.ParteImaginaria, EditTarget.ZInicial)
    End Sub

    Private Sub TXTZRealBShip_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXTZRealBShip.KeyPress
        ValidarTecla(sender, e, EditAction.ParteReal, EditTarget.ZInicial)
    End Sub

    Private Sub TXTZRealBShip_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TXTZRealBShip.LostFocus
        ValidarTexto(sender, EditAction.ParteReal, EditTarget.ZInicial)
    End Sub

    Private Sub TXTZImaginariaBShip_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXTZImaginariaBShip.KeyPress
        ValidarTecla(sender, e, EditAction.ParteImaginaria, EditTarget.ZInicial)
    End Sub

    Private Sub TXTZImaginariaBShip_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TXTZImaginariaBShip.LostFocus
        ValidarTexto(sender, EditAction.ParteImaginaria, EditTarget.ZInicial)
    End Sub

    ''' <summary>
    ''' TXTXInicial writes InitialValue's real part, the same number the Z boxes edit. Leaving it
    ''' blank still stores the GetText(-671533280) value, even when Lyapunov is off and
    ''' ActualizarInterfaz left the box empty.
    ''' </summary>
    Private Sub TXTXInicial_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXTXInicial.KeyPress
        ValidarTecla(sender, e, EditAction.ParteReal, EditTarget.ZInicial)
    End Sub

    Private Sub TXTXInicial_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TXTXInicial.LostFocus
        ValidarTexto(sender, EditAction.ParteReal, EditTarget.ZInicial)
    End Sub

    ''' <summary>
    ''' The Phoenix D boxes use the Distorsion target, which writes Momentum.
    ''' </summary>
    Private Sub TXTDRealPhoenix_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXTDRealPhoenix.KeyPress
        ValidarTecla(sender, e, EditAction.ParteReal, EditTarget.Distorsion)
    End Sub

    Private Sub TXTDRealPhoenix_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TXTDRealPhoenix.LostFocus
        ValidarTexto(sender, EditAction.ParteReal, EditTarget.Distorsion)
    End Sub

    Private Sub TXTDImaginariaPhoenix_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXTDImaginariaPhoenix.KeyPress
        ValidarTecla(sender, e, EditAction.ParteImaginaria, EditTarget.Distorsion)
    End Sub

    Private Sub TXTDImaginariaPhoenix_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TXTDImaginariaPhoenix.LostFocus
        ValidarTexto(sender, EditAction.ParteImaginaria, EditTarget.Distorsion)
    End Sub

    ''' <summary>
    ''' Each radio reacts only when it becomes checked. The radio being unchecked raises
    ''' CheckedChanged too, and acting on both would render twice.
    ''' </summary>
    Private Sub RBIRFNewton_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RBIRFNewton.CheckedChanged
        If LocalizationSettings._showTerms = False And Me.RBIRFNewton.Checked = True Then
            AppHost.Forms.MainForm.ActiveChild.ActiveTool = Me.ObtenerTipoFractal()
            AppHost.Forms.MainForm.ActiveChild.Render(True, True, True, False)
        End If
    End Sub

    Private Sub RBIRFHalley_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RBIRFHalley.CheckedChanged
        If LocalizationSettings._showTerms = False And Me.RBIRFHalley.Checked = True Then
            AppHost.Forms.MainForm.ActiveChild.ActiveTool = Me.ObtenerTipoFractal()
            AppHost.Forms.MainForm.ActiveChild.Render(True, True, True, False)
        End If
    End Sub

    Private Sub RBIRFSecante_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RBIRFSecante.CheckedChanged
        If LocalizationSettings._showTerms = False And Me.RBIRFSecante.Checked = True Then
            AppHost.Forms.MainForm.ActiveChild.ActiveTool = Me.ObtenerTipoFractal()
            AppHost.Forms.MainForm.ActiveChild.Render(True, True, True, False)
        End If
    End Sub

    Private Sub RBIRFHouseholder_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RBIRFHouseholder.CheckedChanged
        If LocalizationSettings._showTerms = False And Me.RBIRFHouseholder.Checked = True Then
            AppHost.Forms.MainForm.ActiveChild.ActiveTool = Me.ObtenerTipoFractal()
            AppHost.Forms.MainForm.ActiveChild.Render(True, True, True, False)
        End If
    End Sub

    Private Sub RBIRFSchroder_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RBIRFSchroder.CheckedChanged
        If LocalizationSettings._showTerms = False And Me.RBIRFSchroder.Checked = True Then
            AppHost.Forms.MainForm.ActiveChild.ActiveTool = Me.ObtenerTipoFractal()
            AppHost.Forms.MainForm.ActiveChild.Render(True, True, True, False)
        End If
    End Sub

    ''' <summary>
    ''' Like the other five, this leaves the invert box unchanged, so ObtenerTipoFractal returns the
    ''' inverted or plain form of the new method.
    ''' </summary>
    Private Sub RBIRFSteffensen_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RBIRFSteffensen.CheckedChanged
        If LocalizationSettings._showTerms = False And Me.RBIRFSteffensen.Checked = True Then
            AppHost.Forms.MainForm.ActiveChild.ActiveTool = Me.ObtenerTipoFractal()
            AppHost.Forms.MainForm.ActiveChild.Render(True, True, True, False)
        End If
    End Sub

    Private Sub CHKInvertirMandelbrot_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CHKInvertirMandelbrot.CheckedChanged
        CambiarInversion(sender, e)
    End Sub

    Private Sub CHKInvertirPhoenix_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CHKInvertirPhoenix.CheckedChanged
        CambiarInversion(sender, e)
    End Sub

    Private Sub CHKInvertirNova_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CHKInvertirNova.CheckedChanged
        CambiarInversion(sender, e)
    End Sub

    Private Sub CHKInvertirBShip_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CHKInvertirBShip.CheckedChanged
        CambiarInversion(sender, e)
    End Sub

    Private Sub CHKInvertirIRF_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CHKInvertirIRF.CheckedChanged
        CambiarInversion(sender, e)
    End Sub

    Private Sub CHKInvertirBuddhabrot_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CHKInvertirBuddhabrot.CheckedChanged
        CambiarInversion(sender, e)
    End Sub

    ''' <summary>
    ''' Changing the Nova method recomputes the kind and redraws. The SelectedIndex -1 assignment
    ''' made while clearing raises this too, but the flag mutes it.
    ''' </summary>
    Private Sub CBMetodoIRF_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CBMetodoIRF.SelectedIndexChanged
        If LocalizationSettings._showTerms = False Then
            AppHost.Forms.MainForm.ActiveChild.ActiveTool = Me.ObtenerTipoFractal()
            AppHost.Forms.MainForm.ActiveChild.Render(True, True, True, False)
        End If
    End Sub

    ''' <summary>
    ''' Acts only on the button that becomes checked, because the one being unchecked raises
    ''' CheckedChanged too. It sets Exponent to 2 and loads fixed OffsetX..MaxIterations presets, MaxIterations = 40 with
    ''' Lyapunov and 5000 without, overwriting the current values.
    ''' </summary>
    Private Sub RBBIFMandelbrot_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RBBIFMandelbrot.CheckedChanged
        If LocalizationSettings._showTerms = False Then
            If Me.RBBIFMandelbrot.Checked Then
                AppHost.Forms.MainForm.ActiveChild.ActiveTool = Me.ObtenerTipoFractal()
                ' Exponent is set after the kind is computed, and the bifurcation branch of
                ' ObtenerTipoFractal does not read Exponent, so the order does not change the
                ' kind.
                AppHost.Forms.MainForm.ActiveChild.Exponent = 2
                If Me.CHKLyapunov.Checked Then
                    AppHost.Forms.MainForm.ActiveChild.OffsetX = -1
                    AppHost.Forms.MainForm.ActiveChild.OffsetY = 3
                    AppHost.Forms.MainForm.ActiveChild.ImagMin = -1
                    AppHost.Forms.MainForm.ActiveChild.ImagMax = 2
                    AppHost.Forms.MainForm.ActiveChild.MaxIterations = 40
                Else
                    AppHost.Forms.MainForm.ActiveChild.OffsetX = -2
                    AppHost.Forms.MainForm.ActiveChild.OffsetY = 2
                    AppHost.Forms.MainForm.ActiveChild.ImagMin = -2
                    AppHost.Forms.MainForm.ActiveChild.ImagMax = 2
                    AppHost.Forms.MainForm.ActiveChild.MaxIterations = 5000
                End If
                AppHost.Forms.MainForm.ActiveChild.Render(True, True, True, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works like the Mandelbrot button, but sets Exponent to 1 and uses its own presets.
    ''' </summary>
    Private Sub RBBIFLogistica_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RBBIFLogistica.CheckedChanged
        If LocalizationSettings._showTerms = False Then
            If Me.RBBIFLogistica.Checked Then
                AppHost.Forms.MainForm.ActiveChild.ActiveTool = Me.ObtenerTipoFractal()
                AppHost.Forms.MainForm.ActiveChild.Exponent = 1
                ' The same preset blocks appear in CHKLyapunov_CheckedChanged. A change here must
                ' be copied there so that both paths give the same view.
                If Me.CHKLyapunov.Checked Then
                    AppHost.Forms.MainForm.ActiveChild.OffsetX = 2
                    AppHost.Forms.MainForm.ActiveChild.OffsetY = 4
                    AppHost.Forms.MainForm.ActiveChild.ImagMin = 2
                    AppHost.Forms.MainForm.ActiveChild.ImagMax = 4
                    AppHost.Forms.MainForm.ActiveChild.MaxIterations = 40
                Else
                    AppHost.Forms.MainForm.ActiveChild.OffsetX = -2
                    AppHost.Forms.MainForm.ActiveChild.OffsetY = 4
                    AppHost.Forms.MainForm.ActiveChild.ImagMin = -2
                    AppHost.Forms.MainForm.ActiveChild.ImagMax = 2
                    AppHost.Forms.MainForm.ActiveChild.MaxIterations = 5000
                End If
                AppHost.Forms.MainForm.ActiveChild.Render(True, True, True, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Toggling Lyapunov reapplies the preset of whichever radio is checked, switching between the
    ''' 40-iteration and 5000-iteration presets; with neither radio checked nothing changes. It
    ''' neither enables PLyapunov nor loads Mask into the boxes; in this form only
    ''' ActualizarInterfaz does that.
    ''' </summary>
    Private Sub CHKLyapunov_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CHKLyapunov.CheckedChanged
        If LocalizationSettings._showTerms = False Then
            If Me.RBBIFLogistica.Checked Then
                AppHost.Forms.MainForm.ActiveChild.ActiveTool = Me.ObtenerTipoFractal()
                AppHost.Forms.MainForm.ActiveChild.Exponent = 1
                If Me.CHKLyapunov.Checked Then
                    AppHost.Forms.MainForm.ActiveChild.OffsetX = 2
                    AppHost.Forms.MainForm.ActiveChild.OffsetY = 4
                    AppHost.Forms.MainForm.ActiveChild.ImagMin = 2
                    AppHost.Forms.MainForm.ActiveChild.ImagMax = 4
                    AppHost.Forms.MainForm.ActiveChild.MaxIterations = 40
                Else
                    AppHost.Forms.MainForm.ActiveChild.OffsetX = -2
                    AppHost.Forms.MainForm.ActiveChild.OffsetY = 4
                    AppHost.Forms.MainForm.ActiveChild.ImagMin = -2
                    AppHost.Forms.MainForm.ActiveChild.ImagMax = 2
                    AppHost.Forms.MainForm.ActiveChild.MaxIterations = 5000
                End If
                AppHost.Forms.MainForm.ActiveChild.Render(True, True, True, False)
            ElseIf Me.RBBIFMandelbrot.Checked Then
                AppHost.Forms.MainForm.ActiveChild.ActiveTool = Me.ObtenerTipoFractal()
                AppHost.Forms.MainForm.ActiveChild.Exponent = 2
                If Me.CHKLyapunov.Checked Then
                    AppHost.Forms.MainForm.ActiveChild.OffsetX = -1
                    AppHost.Forms.MainForm.ActiveChild.OffsetY = 3
                    AppHost.Forms.MainForm.ActiveChild.ImagMin = -1
                    AppHost.Forms.MainForm.ActiveChild.ImagMax = 2
                    AppHost.Forms.MainForm.ActiveChild.MaxIterations = 40
                Else
                    AppHost.Forms.MainForm.ActiveChild.OffsetX = -2
                    AppHost.Forms.MainForm.ActiveChild.OffsetY = 2
                    AppHost.Forms.MainForm.ActiveChild.ImagMin = -2
                    AppHost.Forms.MainForm.ActiveChild.ImagMax = 2
                    AppHost.Forms.MainForm.ActiveChild.MaxIterations = 5000
                End If
                AppHost.Forms.MainForm.ActiveChild.Render(True, True, True, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the array of the sixteen boxes on every call, then enables boxes 0..Value and
    ''' disables the rest. For Value 4, boxes 0 to 4 are enabled and 5 to 15 disabled. The Byte loop
    ''' index covers the slider's Minimum..Maximum and indexes the array directly, so the slider
    ''' range must stay within 0..15.
    ''' </summary>
    Private Sub TBLongitudSecuenciaLyapunov_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TBLongitudSecuenciaLyapunov.ValueChanged
        Dim indice As Byte
        Me.SecuenciaLyapunovCHK = New CheckBox() {Me.SecuenciaLyapunovCHK00, Me.SecuenciaLyapunovCHK01, Me.SecuenciaLyapunovCHK02, Me.SecuenciaLyapunovCHK03, Me.SecuenciaLyapunovCHK04, Me.SecuenciaLyapunovCHK05, Me.SecuenciaLyapunovCHK06, Me.SecuenciaLyapunovCHK07, Me.SecuenciaLyapunovCHK08, Me.SecuenciaLyapunovCHK09, Me.SecuenciaLyapunovCHK10, Me.SecuenciaLyapunovCHK11, Me.SecuenciaLyapunovCHK12, Me.SecuenciaLyapunovCHK13, Me.SecuenciaLyapunovCHK14, Me.SecuenciaLyapunovCHK15}
        For indice = Me.TBLongitudSecuenciaLyapunov.Minimum To Me.TBLongitudSecuenciaLyapunov.Maximum
            If indice <= Me.TBLongitudSecuenciaLyapunov.Value Then
                Me.SecuenciaLyapunovCHK(indice).Enabled = True
            Else
                Me.SecuenciaLyapunovCHK(indice).Enabled = False
            End If
        Next
        If LocalizationSettings._showTerms = False Then
            ' ReDim Preserve keeps the entries that still fit and drops the rest, so Mask ends with
            ' Value + 1 entries. For example, Value 4 gives indexes 0..4, which GuardarSecuencia
            ' then overwrites from the boxes.
            ReDim Preserve AppHost.Forms.MainForm.ActiveChild.Mask(Me.TBLongitudSecuenciaLyapunov.Value)
            ' Writes the current box states into the resized Mask, so entries added by a longer
            ' sequence take the boxes' states rather than the default False.
            Me.GuardarSecuencia()
        End If
    End Sub

    ''' <summary>
    ''' Precondition: Mask must have an upper bound of at least the slider Value, or the write throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Private Sub GuardarSecuencia()
        Dim indice As Byte
        For indice = 0 To Me.TBLongitudSecuenciaLyapunov.Value
            ' Reads each box's Checked state whether or not it is enabled; boxes above Value are
            ' not read.
            AppHost.Forms.MainForm.ActiveChild.Mask(indice) = Me.SecuenciaLyapunovCHK(indice).Checked
        Next
    End Sub

    ''' <summary>
    ''' limpiar True unchecks every box. Otherwise boxes 0..Mask.Length-1 take Mask's values and the
    ''' rest are unchecked, so Mask may hold at most 16 entries.
    ''' </summary>
    Private Sub CargarSecuencia(ByVal limpiar As Boolean)
        Dim indice As Byte
        If limpiar Then
            ' Clears all sixteen boxes. With the flag clear, each change would run
            ' GuardarSecuencia, and in this form the only callers run it under the flag.
            For indice = 0 To Me.SecuenciaLyapunovCHK.Length - 1
                Me.SecuenciaLyapunovCHK(indice).Checked = False
            Next
        Else
            Dim posicion As Byte
            For posicion = 0 To AppHost.Forms.MainForm.ActiveChild.Mask.Length - 1
                Me.SecuenciaLyapunovCHK(posicion).Checked = AppHost.Forms.MainForm.ActiveChild.Mask(posicion)
            Next
            ' Clears the boxes from Mask.Length up to 15. With 16 entries the start is past the
            ' end, so the loop body does not run.
            For posicion = AppHost.Forms.MainForm.ActiveChild.Mask.Length To Me.SecuenciaLyapunovCHK.Length - 1
                Me.SecuenciaLyapunovCHK(posicion).Checked = False
            Next
        End If
    End Sub

    ''' <summary>
    ''' Each box change rewrites the whole sequence into Mask but does not redraw; BTNAplicarLyapunov
    ''' does that.
    ''' </summary>
    Private Sub SecuenciaLyapunovCHK00_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SecuenciaLyapunovCHK00.CheckedChanged
        ' Muted under the flag so that CargarSecuencia's writes to Checked do not feed Mask back
        ' while it is being loaded. The fifteen handlers below do the same for their own boxes.
        If LocalizationSettings._showTerms = False Then
            Me.GuardarSecuencia()
        End If
    End Sub

    Private Sub SecuenciaLyapunovCHK01_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SecuenciaLyapunovCHK01.CheckedChanged
        If LocalizationSettings._showTerms = False Then
            Me.GuardarSecuencia()
        End If
    End Sub

    Private Sub SecuenciaLyapunovCHK02_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SecuenciaLyapunovCHK02.CheckedChanged
        If LocalizationSettings._showTerms = False Then
            Me.GuardarSecuencia()
        End If
    End Sub

    Private Sub SecuenciaLyapunovCHK03_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SecuenciaLyapunovCHK03.CheckedChanged
        If LocalizationSettings._showTerms = False Then
            Me.GuardarSecuencia()
        End If
    End Sub

    Private Sub SecuenciaLyapunovCHK04_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SecuenciaLyapunovCHK04.CheckedChanged
        If LocalizationSettings._showTerms = False Then
            Me.GuardarSecuencia()
        End If
    End Sub

    Private Sub SecuenciaLyapunovCHK05_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SecuenciaLyapunovCHK05.CheckedChanged
        If LocalizationSettings._showTerms = False Then
            Me.GuardarSecuencia()
        End If
    End Sub

    Private Sub SecuenciaLyapunovCHK06_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SecuenciaLyapunovCHK06.CheckedChanged
        If LocalizationSettings._showTerms = False Then Me.GuardarSecuencia()
    End Sub

    Private Sub SecuenciaLyapunovCHK07_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SecuenciaLyapunovCHK07.CheckedChanged
        If LocalizationSettings._showTerms = False Then
            Me.GuardarSecuencia()
        End If
    End Sub

    Private Sub SecuenciaLyapunovCHK08_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SecuenciaLyapunovCHK08.CheckedChanged
        If LocalizationSettings._showTerms = False Then
            Me.GuardarSecuencia()
        End If
    End Sub

    Private Sub SecuenciaLyapunovCHK09_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SecuenciaLyapunovCHK09.CheckedChanged
        If LocalizationSettings._showTerms = False Then
            Me.GuardarSecuencia()
        End If
    End Sub

    Private Sub SecuenciaLyapunovCHK10_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SecuenciaLyapunovCHK10.CheckedChanged
        If LocalizationSettings._showTerms = False Then
            Me.GuardarSecuencia()
        End If
    End Sub

    Private Sub SecuenciaLyapunovCHK11_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SecuenciaLyapunovCHK11.CheckedChanged
        If LocalizationSettings._showTerms = False Then
            Me.GuardarSecuencia()
        End If
    End Sub

    Private Sub SecuenciaLyapunovCHK12_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SecuenciaLyapunovCHK12.CheckedChanged
        If LocalizationSettings._showTerms = False Then
            Me.GuardarSecuencia()
        End If
    End Sub

    Private Sub SecuenciaLyapunovCHK13_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SecuenciaLyapunovCHK13.CheckedChanged
        If LocalizationSettings._showTerms = False Then
            Me.GuardarSecuencia()
        End If
    End Sub

    Private Sub SecuenciaLyapunovCHK14_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SecuenciaLyapunovCHK14.CheckedChanged
        If LocalizationSettings._showTerms = False Then
            Me.GuardarSecuencia()
        End If
    End Sub

    Private Sub SecuenciaLyapunovCHK15_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SecuenciaLyapunovCHK15.CheckedChanged
        If LocalizationSettings._showTerms = False Then
            Me.GuardarSecuencia()
        End If
    End Sub

    ''' <summary>
    ''' After sequence edits, this is what redraws the image; it passes False as the first Render
    ''' argument.
    ''' </summary>
    Private Sub BTNAplicarLyapunov_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTNAplicarLyapunov.Click
        AppHost.Forms.MainForm.ActiveChild.ActiveTool = Me.ObtenerTipoFractal()
        ' The kind is recomputed first so the redraw uses the current radio and Lyapunov state.
        AppHost.Forms.MainForm.ActiveChild.Render(False, True, True, False)
    End Sub

    Private Sub ValidarTecla(ByVal sender As Object, ByVal e As KeyPressEventArgs, ByVal accion As EditAction, ByVal destino As EditTarget)
        ' longitud adds the typed character to the whole current text and ignores any selection it
        ' would replace, so it is one more than the current length; for an empty box it is 1.
        Dim longitud As Integer = Len(sender.Text + e.KeyChar) 'Longitud del texto del control después de concatenarle el char
        ' The same 17 is passed to every LocalizationSettings.FormatValue call in this form, so change them
        ' together.
        Dim maxDecimales As Integer = 17
        ' Enter commits the text and redraws, then returns before Handled is set, so none of the
        ' tests below run.
        If Asc(e.KeyChar) = Keys.Enter Then
            ValidarTexto(sender, accion, destino)
            ' ObtenerTipoFractal picks MANDELBROT2 or JULIA2 only when Exponent is 2, so the kind is
            ' recomputed after a new exponent is stored.
            If destino = EditTarget.Exponente Then
                AppHost.Forms.MainForm.ActiveChild.ActiveTool = Me.ObtenerTipoFractal()
            End If
            ' The first Render argument is True only for center and C edits. Z, relaxation,
            ' distortion and exponent edits pass False.
            AppHost.Forms.MainForm.ActiveChild.Render(IIf(destino = EditTarget.Centro Or destino = EditTarget.ConstanteC, True, False), True, True, False) 'Genera la imagen
            sender.Select(0, 0)
            Return
        End If
        ' The characters given by GetText(-671536415) and GetText(-671538056) are rewritten to
        ' _separatorChar before any test, so either key types the culture's separator.
        If e.KeyChar = StringDecoder.GetText(-671536415) Or e.KeyChar = StringDecoder.GetText(-671538056) Then
            e.KeyChar = LocalizationSettings._separatorChar
        End If

        ' Only digits, the separator, the GetText(-671543668) character and control characters
        ' such as Backspace get past here; any other key is swallowed.
        If Char.IsDigit(e.KeyChar) = True Or e.KeyChar = LocalizationSettings._separatorChar Or e.KeyChar = StringDecoder.GetText(-671543668) Or Char.IsControl(e.KeyChar) = True Then
            e.Handled = False
        Else
            e.Handled = True
            Return
        End If


        If e.KeyChar = LocalizationSettings._separatorChar Then

            ' The separator is refused as the first character of an empty box, since longitud 1
            ' means there is no text yet.
            If longitud = 1 And e.KeyChar = LocalizationSettings._separatorChar Then
                e.Handled = True
                Return
            ElseIf InStr(sender.Text, StringDecoder.GetText(-671543668)) = 1 And longitud = 2 Then
                e.Handled = True
                Return
            ElseIf Not sender.SelectedText = String.Empty Then
                If e.KeyChar = LocalizationSettings._separatorChar Then
                    e.Handled = True
                    Return
                End If
            ElseIf Not InStr(sender.Text, LocalizationSettings._separatorChar) = 0 Then
                e.Handled = True
                Return
            ElseIf InStr(sender.Text, StringDecoder.GetText(-671543668)) = 1 And sender.SelectionStart = 0 Then
                e.Handled = True
                Return
            ElseIf sender.SelectionStart < Len(sender.Text) - maxDecimales Then
                e.Handled = True
                Return
            End If
            e.Handled = False
            Return
        ElseIf e.KeyChar = StringDecoder.GetText(-671543668) Then
            If sender.SelectedText = sender.Text Then
                e.Handled = False
                Return
            ElseIf sender.SelectionStart = 0 And InStr(sender.Text, StringDecoder.GetText(-671543668)) = 0 Then
                e.Handled = False
                Return
            ElseIf longitud > 1 Then
                e.Handled = True
                Return
            End If
        ElseIf Char.IsNumber(e.KeyChar) Then
            If sender.SelectedText = sender.Text Then
                e.Handled = False
                Return
            ElseIf InStr(sender.Text, LocalizationSettings._separatorChar) > 0 And sender.SelectionStart >= InStr(sender.Text, LocalizationSettings._separatorChar) Then
                If Len(Mid(sender.Text, InStr(sender.Text, LocalizationSettings._separatorChar) + 1)) = maxDecimales And sender.SelectedText = String.Empty Then
                    e.Handled = True
                    Return
                Else
                    e.Handled = False
                    Return
                End If

            ElseIf sender.SelectionStart < InStr(sender.Text, StringDecoder.GetText(-671543668)) Then
                e.Handled = True
                Return
            End If
            e.Handled = False
        Else
            ' Only control characters reach here, and they keep Handled False from above, so
            ' Backspace and similar keys work normally.
            Return
        End If
    End Sub


    ''' <summary>
    ''' Normalises the text, rewrites it through LocalizationSettings.FormatValue and stores the value into
    ''' the active child. Empty, zero and non-numeric text all become the GetText(-671533280) text.
    ''' The text must pass IsNumeric, then the InvariantCulture parse, and is finally read with
    ''' _tertiaryCulture.
    ''' </summary>
    Private Sub ValidarTexto(ByVal sender As Object, ByVal accion As EditAction, ByVal destino As EditTarget)
        If sender.Text <> String.Empty Then
            ' Same normalisation steps as TXTExponenteDeZ_LostFocus, except that the rewrite of a
            ' leading GetText(-671543668) character before the separator does not check the caret
            ' position.
            If sender.Text = StringDecoder.GetText(-671543668) Or sender.Text = LocalizationSettings._separatorChar Then
                sender.Text = StringDecoder.GetText(-671533280)
            ElseIf InStr(sender.Text, LocalizationSettings._separatorChar) = 1 Then
                sender.Text = Replace(sender.Text, LocalizationSettings._separatorChar, StringDecoder.GetText(-671533280) + LocalizationSettings._separatorChar)
            ElseIf InStr(sender.Text, LocalizationSettings._separatorChar) = Len(sender.Text) Then
                sender.Text = Strings.Left(sender.Text, Len(sender.Text) - 1)
            ElseIf InStr(sender.Text, StringDecoder.GetText(-671543668)) = 1 And InStr(sender.Text, LocalizationSettings._separatorChar) = 2 Then
                sender.Text = Replace(sender.Text, StringDecoder.GetText(-671543668) + LocalizationSettings._separatorChar, StringDecoder.GetText(-671519997) + LocalizationSettings._separatorChar)
            End If
            If IsNumeric(sender.Text) Then
                If Me.EsNumeroInvariante(sender.Text) AndAlso Double.Parse(sender.Text, LocalizationSettings._tertiaryCulture) <> 0 Then
                    ' The text is compared as a number. Above Integer.MaxValue it becomes
                    ' Integer.MaxValue, and below Integer.MinValue it becomes Integer.MinValue +
                    ' 1, so -3000000000 turns into -2147483647. Assigning an Integer to Text
                    ' converts it with the current culture.
                    If Not sender.Text > Integer.MaxValue Then
                        If Not sender.Text < Integer.MinValue Then
                            ' Accepted values are rewritten by FormatValue, and that text must be
                            ' parseable by _tertiaryCulture, because the store below reads it back
                            ' that way.
                            sender.Text = LocalizationSettings.FormatValue(Double.Parse(sender.Text, LocalizationSettings._tertiaryCulture), 17, True)
                        Else
                            sender.Text = Integer.MinValue + 1
                        End If
                    Else
                        sender.Text = Integer.MaxValue
                    End If
                Else
                    sender.Text = StringDecoder.GetText(-671533280)
                End If
            Else
                sender.Text = StringDecoder.GetText(-671533280)
            End If
        Else
            sender.Text = StringDecoder.GetText(-671533280)
        End If
        ' accion picks the part and destino picks the value. Each complex part is written by
        ' building a new Complex from the typed part and the current other part, so editing one
        ' box keeps the other part. Exponente is handled only under ParteReal.
        Select Case accion
            Case EditAction.ParteReal
                Select Case destino
                    Case EditTarget.ConstanteC
                        AppHost.Forms.MainForm.ActiveChild.Offset = New Complex(Double.Parse(sender.Text, LocalizationSettings._tertiaryCulture), AppHost.Forms.MainForm.ActiveChild.Offset.Imaginary())
                    Case EditTarget.Relajacion
                        AppHost.Forms.MainForm.ActiveChild.Relaxation = New Complex(Double.Parse(sender.Text, LocalizationSettings._tertiaryCulture), AppHost.Forms.MainForm.ActiveChild.Relaxation.Imaginary())
                    Case EditTarget.Distorsion
                        AppHost.Forms.MainForm.ActiveChild.Momentum = New Complex(Double.Parse(sender.Text, LocalizationSettings._tertiaryCulture), AppHost.Forms.MainForm.ActiveChild.Momentum.Imaginary())
                    Case EditTarget.ZInicial
                        AppHost.Forms.MainForm.ActiveChild.InitialValue = New Complex(Double.Parse(sender.Text, LocalizationSettings._tertiaryCulture), AppHost.Forms.MainForm.ActiveChild.InitialValue.Imaginary())
                    Case EditTarget.Centro
                        ' Moving the center keeps the width. For MinReal = -2, MaxReal = 1 and a new
                        ' center of 0, dimension is 3 and the range becomes -1.5..1.5.
                        Dim dimension As Double = AppHost.Forms.MainForm.ActiveChild.MaxReal - AppHost.Forms.MainForm.ActiveChild.MinReal
                        ' The typed value is parsed again for each bound. Both bounds move by the
                        ' same half-width, so the width is kept up to floating-point rounding.
                        AppHost.Forms.MainForm.ActiveChild.MinReal = Double.Parse(sender.Text, LocalizationSettings._tertiaryCulture) - (dimension / 2)
                        AppHost.Forms.MainForm.ActiveChild.MaxReal = Double.Parse(sender.Text, LocalizationSettings._tertiaryCulture) + (dimension / 2)
                    ' Only the exponent box reaches this Case on Enter; TXTExponenteDeZ_LostFocus
                    ' writes Exponent again when the box later loses focus.
                    Case EditTarget.Exponente
                        AppHost.Forms.MainForm.ActiveChild.Exponent = Double.Parse(sender.Text, LocalizationSettings._tertiaryCulture)
                End Select
            Case EditAction.ParteImaginaria
                Select Case destino
                    Case EditTarget.ConstanteC
                        AppHost.Forms.MainForm.ActiveChild.Offset = New Complex(AppHost.Forms.MainForm.ActiveChild.Offset.Real(), Double.Parse(sender.Text, LocalizationSettings._tertiaryCulture))
                    Case EditTarget.Relajacion
                        AppHost.Forms.MainForm.ActiveChild.Relaxation = New Complex(AppHost.Forms.MainForm.ActiveChild.Relaxation.Real(), Double.Parse(sender.Text, LocalizationSettings._tertiaryCulture))
                    Case EditTarget.Distorsion
                        AppHost.Forms.MainForm.ActiveChild.Momentum = New Complex(AppHost.Forms.MainForm.ActiveChild.Momentum.Real(), Double.Parse(sender.Text, LocalizationSettings._tertiaryCulture))
                    Case EditTarget.ZInicial
                        AppHost.Forms.MainForm.ActiveChild.InitialValue = New Complex(AppHost.Forms.MainForm.ActiveChild.InitialValue.Real(), Double.Parse(sender.Text, LocalizationSettings._tertiaryCulture))
                    Case EditTarget.Centro
                        ' Same as for X: the height MaxImaginary - MinImaginary is kept while the midpoint moves to
                        ' the typed value.
                        Dim dimension As Double = AppHost.Forms.MainForm.ActiveChild.MaxImaginary - AppHost.Forms.MainForm.ActiveChild.MinImaginary
                        AppHost.Forms.MainForm.ActiveChild.MinImaginary = Double.Parse(sender.Text, LocalizationSettings._tertiaryCulture) - (dimension / 2)
                        AppHost.Forms.MainForm.ActiveChild.MaxImaginary = Double.Parse(sender.Text, LocalizationSettings._tertiaryCulture) + (dimension / 2)
                End Select
        End Select
        ' Runs after the store, so the box shows the rewritten text with the caret at its start.
        sender.Select(0, 0) 'Quita la selección de texto
    End Sub

    Private Sub FractalForm2_ResizeEnd(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.ResizeEnd
        ' ResizeEnd is raised once, when the user finishes a resize, so the arrangement runs once
        ' per drag rather than for every intermediate size.
        AppHost.Forms.MainForm.ArrangeMdiChildren(New Form() {Me}, 35, 35)
    End Sub
End Class
