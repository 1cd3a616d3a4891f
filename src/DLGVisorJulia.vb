' Draws a small square preview of an iteration in which the main window's cursor point is the
' fixed constant and each pixel of a 4-by-4 complex window, centred on the origin, supplies the
' start value. OnRenderEvent (also reached through LoadData) with Crear copies the active child's
' settings into this form's fields. Graficar starts Temporizador, whose Tick handler picks a Calc
' routine by fractal kind and intersection mode, fills the bitmap PBVis and hands it to PBVisor.
' The Calc routines read only the shared fields, and their intersection variants call CompCajaF
' and InclColB to colour orbits that touch the box. Every sample calls DoEvents, so the Detener
' flag keeps a Tick from starting a second render inside the first, and the handler loops back to
' redraw when the cursor moved during the calculation.
Imports System.Windows.Forms

Public Class DLGVisorJulia

    'Variables generales
    Dim RCons As Double = 2
    ''' <summary>
    ''' Relaxation factor copied on Crear. Every Nova step is multiplied by it before Centro is
    ''' added.
    ''' </summary>
    Dim Desp As New Complex(0, 0)
    ''' <summary>
    ''' Constant of the iteration. The Tick handler sets it just before each render, from the live
    ''' cursor point or from the press point. It is added on each step, except in the ship routines,
    ''' which subtract it.
    ''' </summary>
    Dim Centro As New Complex(0, 0)
    ''' <summary>
    ''' Multiplier for the previous orbit value in the Phoenix routines, copied from the child's
    ''' PhoenixParam on Crear.
    ''' </summary>
    Dim CentroF As New Complex(0, 0)
    ''' <summary>
    ''' Passed with each pixel's complex coordinate to RootLocator.Evaluate to obtain the orbit's
    ''' start value. It is replaced from the child's Roots on Crear.
    ''' </summary>
    Dim An() As RootLocator.Root = {New RootLocator.Root(Complex.Zero, 0)}
    ''' <summary>
    ''' Iteration cap. Crear clamps MaxIterations to 256, so a child set to 1000 iterations is
    ''' previewed with 256. A count that ends equal to HNI marks a point that neither escaped nor
    ''' converged; such points get ColorV.
    ''' </summary>
    Dim HNI As Integer = 256
    ''' <summary>
    ''' Render target for all Calc routines, which size their grid from its Width and Height. It
    ''' starts at 128 by 128 and is only recreated, larger, in the Shown handler.
    ''' </summary>
    Dim PBVis As New Bitmap(128, 128)
    ''' <summary>
    ''' Colour given to every sample whose iteration count reaches HNI.
    ''' </summary>
    Dim ColorV As Color = Nothing
    ''' <summary>
    ''' Palette for escape-count and convergence-count colouring. It also supplies the no-hit colour
    ''' when ColSinInt is not fully opaque.
    ''' </summary>
    Dim PalColM As ColorPalettes.Palette = Nothing
    ''' <summary>
    ''' Palette indexed by the position CompCajaF returns, for every intersection mode except
    ''' Imagen.
    ''' </summary>
    Dim PalPos As ColorPalettes.Palette = Nothing
    ''' <summary>
    ''' Intersection mode. Ninguno selects the plain routines; any other value selects the ...C
    ''' routines and the shape test in CompCajaF.
    ''' </summary>
    Dim EstCol As KindTextConverter.ItemKind = Nothing
    ''' <summary>
    ''' Half-size of the intersection box in complex units. It is also the divisor that maps a
    ''' distance inside the box to a palette index.
    ''' </summary>
    Dim Escala As Double
    ''' <summary>
    ''' Colour for orbits that end without touching the box. It is used as it stands only when its
    ''' alpha is 255.
    ''' </summary>
    Dim ColSinInt As Color = Nothing
    ''' <summary>
    ''' Picture used as the box in Imagen mode. Its aspect ratio shapes the box, and its pixel alpha
    ''' decides what counts as a hit.
    ''' </summary>
    Dim PBImg As Bitmap
    ''' <summary>
    ''' Centre of the intersection box. Every shape in CompCajaF measures distance from this point.
    ''' </summary>
    Dim CenQuadJ As New Complex(0, 0)
    ''' <summary>
    ''' Passed unchanged as the last argument of every ColorPalettes.GetWrappedColor call in this
    ''' form; copied from ColorOffset on Crear.
    ''' </summary>
    Dim W0 As Integer
    ''' <summary>
    ''' True while a render is in progress. Only the Tick handler sets and clears it, so a Tick
    ''' delivered through DoEvents does not start a nested render.
    ''' </summary>
    Dim Detener As Boolean
    ''' <summary>
    ''' Title of the child whose settings were last taken. A Crear from a child with another title
    ''' clears the old preview first.
    ''' </summary>
    Dim nMas As String

    Sub New()

        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Clears the check mark of MenuItem343 on the main window whenever this form closes, whatever
    ''' the close reason.
    ''' </summary>
    Private Sub DLGVisorJulia_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'Cerrar
        My.Forms.MainForm.MenuItem343.Checked = False

    End Sub

    ''' <summary>
    ''' Runs before the first paint. It sizes the client area to the 128-by-128 bitmap and attaches
    ''' to PBVisor a balloon tooltip whose text is read from the localized resources for the primary
    ''' culture.
    ''' </summary>
    Private Sub DLGVisorJulia_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Poner el tamano de la ventana
        SetClientSizeCore(PBVis.Width, PBVis.Height)

        'Crear las burbujas de ayuda
        Dim TTOpcion As New System.Windows.Forms.ToolTip
        ' Delays in milliseconds: one second before the balloon appears, ten seconds before it
        ' hides, and no wait when moving straight to another tooltip region.
        TTOpcion.InitialDelay = 1000
        TTOpcion.AutoPopDelay = 10000
        TTOpcion.ReshowDelay = 0
        TTOpcion.IsBalloon = True
        ' Light blue background for the balloon; the text itself comes from the resource key
        ' below.
        TTOpcion.BackColor = Color.FromArgb(211, 235, 249)
        TTOpcion.SetToolTip(PBVisor, LocalizationSettings.Resources.GetString("infoconjvisor", LocalizationSettings._primaryCulture))

    End Sub

    ''' <summary>
    ''' The form may be shown wider than the bitmap. In that case the client area is made square at
    ''' that width and PBVis is replaced by a bitmap of the same size, so the Calc routines, which
    ''' size their grid from PBVis, render at the new resolution. A form 128 pixels wide or narrower
    ''' keeps the original bitmap.
    ''' </summary>
    Private Sub DLGVisorJulia_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        'Ajustar el tamano 
        If ClientSize.Width > PBVis.Width Then

            ' Height is set from Width so that the square 4-by-4 complex window maps to square
            ' pixels.
            SetClientSizeCore(ClientSize.Width, ClientSize.Width)
            ' The previous bitmap is dropped here; any later render draws into this one.
            PBVis = New Bitmap(ClientSize.Width, ClientSize.Width)

        End If

    End Sub

    ''' <summary>
    ''' After the user finishes resizing, the form is passed alone to the main window's
    ''' ArrangeMdiChildren with 35, 35. PBVis keeps its size, so the pixel grid of the next render
    ''' is unchanged.
    ''' </summary>
    Private Sub DLGVisorJulia_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd

        'Recolocar la ventana en el formulario principal
        My.Forms.MainForm.ArrangeMdiChildren(New Form() {Me}, 35, 35)

    End Sub

    ''' <summary>
    ''' Single entry point for messages from the main window. Crear only refreshes the cached
    ''' settings and draws nothing. Graficar arms the timer so the drawing happens on a later Tick.
    ''' Limpiar, Detener and Cerrar blank the preview. The Crear and Graficar branches dereference
    ''' My.Forms.MainForm.ActiveChild, so a child must be active when they arrive.
    ''' </summary>
    Friend Sub OnRenderEvent(ByVal Mens As GridState)

        'Recibe la orden de crear un nuevo conjunto J 
        Select Case Mens
            ' Takes a snapshot of the child's parameters into fields. Later renders use only these
            ' copies, apart from the fractal kind and the cursor and press points, which the Tick
            ' handler reads live. A change made in the child therefore shows here only after the
            ' next Crear.
            Case GridState.Crear

                ' The title acts as the identity of the source child. Switching children blanks
                ' the preview so that an image drawn with the old settings is not left on screen.
                If nMas <> My.Forms.MainForm.ActiveChild.Title Then

                    nMas = My.Forms.MainForm.ActiveChild.Title
                    PBVisor.Image = Nothing

                End If

                ' Select Case True runs the first Case whose expression is True. Mandelbrot-type
                ' children get Icon06 and all others get Icon05.
                Select Case True
                    Case FlagsHelper.IsMandelbrotType(My.Forms.MainForm.ActiveChild.Fractal)
                        Icon = LocalizedResources.GetIcon06()
                    Case Else
                        Icon = LocalizedResources.GetIcon05()
                End Select

                ' Both palettes are taken as the child holds them. PalColM.Num and PalPos.Num size
                ' every modulo and index computation below.
                PalColM = My.Forms.MainForm.ActiveChild.ColorPalette
                PalPos = My.Forms.MainForm.ActiveChild.PositionPalette

                ' When UseInnerColor is off, the inner colour is the palette entry at
                ' MaxIterations Mod Num, using the unclamped count. For example, 300 iterations
                ' with a 100-colour palette picks entry 0, even though HNI becomes 256.
                If My.Forms.MainForm.ActiveChild.UseInnerColor Then

                    ColorV = My.Forms.MainForm.ActiveChild.InnerColor

                Else

                    ColorV = PalColM.getColor()(My.Forms.MainForm.ActiveChild.MaxIterations Mod PalColM.Num)

                End If

                ' Worked example of the clamp: MaxIterations 1000 gives HNI 256, and MaxIterations
                ' 100 gives HNI 100. IIf evaluates both branches, but each is a plain read, so
                ' nothing else changes.
                HNI = CInt(IIf(My.Forms.MainForm.ActiveChild.MaxIterations > 256, 256, My.Forms.MainForm.ActiveChild.MaxIterations))
                RCons = My.Forms.MainForm.ActiveChild.Exponent

                ' The remaining settings are taken field by field; the Calc routines read them and
                ' nothing else from the child.
                An = My.Forms.MainForm.ActiveChild.Roots
                Desp = My.Forms.MainForm.ActiveChild.Relaxation
                CentroF = My.Forms.MainForm.ActiveChild.PhoenixParam
                EstCol = My.Forms.MainForm.ActiveChild.IntersectionMode
                Escala = My.Forms.MainForm.ActiveChild.BoxSize
                ColSinInt = My.Forms.MainForm.ActiveChild.NoHitColor
                PBImg = My.Forms.MainForm.ActiveChild.PatternImage
                CenQuadJ = My.Forms.MainForm.ActiveChild.BoxCenter
                W0 = My.Forms.MainForm.ActiveChild.ColorOffset

            ' The timer starts only when a cursor point exists and the user is not holding a mouse
            ' button together with Shift or Ctrl. With a button down and Shift held, the condition
            ' is false and the preview is blanked instead. With no button down, the modifier keys
            ' do not matter.
            Case GridState.Graficar

                'Verificar que el SHIFT no esta presionado 
                If My.Forms.MainForm.ActiveChild.CursorPoint <> Complex.Zero And _
                    Not (Not (MouseButtons = MouseButtons.None) And _
                    (My.Computer.Keyboard.ShiftKeyDown Or My.Computer.Keyboard.CtrlKeyDown)) Then

                    'Arrancar el temporizador para la grafica
                    Temporizador.Start()

                Else

                    ' Blanked so that no preview for a point that is no longer valid stays
                    ' visible.
                    PBVisor.Image = Nothing

                End If

            ' Three messages share one response: blank the preview and restore Icon05, the icon
            ' used for non-Mandelbrot children.
            Case GridState.Limpiar, GridState.Detener, GridState.Cerrar

                PBVisor.Image = Nothing
                Icon = LocalizedResources.GetIcon05()

        End Select

    End Sub

    ''' <summary>
    ''' The main window restarts the viewer's timer when another window becomes active.
    ''' </summary>
    Friend ReadOnly Property RestoreTimer As Timer
        Get
            ' Returns the same Timer instance whose Tick runs VGJulAlarmNOW, so starting it from
            ' outside triggers one render pass.
            Return Temporizador
        End Get
    End Property

    ''' <summary>
    ''' The main window's name for OnRenderEvent.
    ''' </summary>
    Friend Sub LoadData(ByVal Mens As GridState)
        ' Forwards the message unchanged, so both names lead to the same switch.
        OnRenderEvent(Mens)
    End Sub

    ''' <summary>
    ''' Performs one render per Tick and then stops the timer, so each Graficar yields one pass plus
    ''' any redraws through the tgl loop. The Calc routines call DoEvents per sample, which can
    ''' deliver another Tick mid-render; Detener makes that nested Tick skip the work and only stop
    ''' the timer. The constant is the live cursor point once the mouse button is released,
    ''' otherwise the point where it was pressed.
    ''' </summary>
    Private Sub VGJulAlarmNOW(ByVal sender As Object, ByVal e As System.EventArgs) Handles Temporizador.Tick

        If Detener = False Then

            ' Set before any work, so that a Tick arriving through DoEvents during the render
            ' already sees it.
            Detener = True

' Loop target. Control comes back here when the cursor moved during the last render, so the
' preview is recomputed for the newer point without waiting for another Graficar.
tgl:
            'Cambiar el centro del visor ********************************************************************************

            If My.Forms.MainForm.ActiveChild.CursorPoint = Complex.Zero Then

                ' A cursor point equal to Complex.Zero is treated as no point at all, so the
                ' preview is blanked rather than drawn.
                PBVisor.Image = Nothing

            Else

                'Verificar que se ha soltado el BM1
                If MouseButtons = MouseButtons.None Then

                    ' Button released: follow the live cursor point.
                    Centro = My.Forms.MainForm.ActiveChild.CursorPoint

                Else

                    ' Button still held: stay on the press point, so a drag does not trigger a
                    ' redraw at every position.
                    Centro = My.Forms.MainForm.ActiveChild.PressPoint

                End If

                ' Each supported kind has a plain routine for Ninguno and an intersection routine
                ' otherwise. MANDELBROT2 shares CalcMandelbrotC with MANDELBROT, so in
                ' intersection mode it is drawn with Complex.Pow and RCons rather than with
                ' SquareParts.
                Select Case My.Forms.MainForm.ActiveChild.Fractal

                    Case FractalKind.MANDELBROT2
                        If Me.EstCol = KindTextConverter.ItemKind.Ninguno Then
                            CalcMandelbrot2()
                        Else
                            CalcMandelbrotC()
                        End If

                    Case FractalKind.MANDELBROT
                        If Me.EstCol = KindTextConverter.ItemKind.Ninguno Then
                            CalcMandelbrot()
                        Else
                            CalcMandelbrotC()
                        End If

                    ' The ...I routines differ from their plain partners only in passing the start
                    ' value through Complex.Invert.
                    Case FractalKind.MANDELBROTI
                        If Me.EstCol = KindTextConverter.ItemKind.Ninguno Then
                            CalcMandelbrotI()
                        Else
                            CalcMandelbrotIC()
                        End If

                    Case FractalKind.PHOENIXM
                        If Me.EstCol = KindTextConverter.ItemKind.Ninguno Then
                            CalcPhoenixM()
                        Else
                            CalcPhoenixCM()
                        End If

                    Case FractalKind.PHOENIXMI
                        If Me.EstCol = KindTextConverter.ItemKind.Ninguno Then
                            CalcPhoenixMI()
                        Else
                            CalcPhoenixCMI()
                        End If

                    Case FractalKind.BURNINGSHIPM
                        If Me.EstCol = KindTextConverter.ItemKind.Ninguno Then
                            CalcShipM()
                        Else
                            CalcShipCM()
                        End If

                    Case FractalKind.BURNINGSHIPMI
                        If Me.EstCol = KindTextConverter.ItemKind.Ninguno Then
                            CalcShipMI()
                        Else
                            CalcShipCMI()
                        End If

                    ' The Nova kinds pair Newton, Halley, the HO step and the Schroder step, each
                    ' with a plain and an inverted start.
                    Case FractalKind.NOVAMN
                        If Me.EstCol = KindTextConverter.ItemKind.Ninguno Then
                            CalcNmN()
                        Else
                            CalcNmCN()
                        End If

                    Case FractalKind.NOVAMNI
                        If Me.EstCol = KindTextConverter.ItemKind.Ninguno Then
                            CalcNmNI()
                        Else
                            CalcNmCNI()
                        End If

                    Case FractalKind.NOVAMH
                        If Me.EstCol = KindTextConverter.ItemKind.Ninguno Then
                            CalcNm()
                        Else
                            CalcNmC()
                        End If

                    Case FractalKind.NOVAMHI
                        If Me.EstCol = KindTextConverter.ItemKind.Ninguno Then
                            CalcNmI()
                        Else
                            CalcNmCI()
                        End If

                    Case FractalKind.NOVAMHO
                        If Me.EstCol = KindTextConverter.ItemKind.Ninguno Then
                            CalcNmO()
                        Else
                            CalcNmCO()
                        End If

                    Case FractalKind.NOVAMHOI
                        If Me.EstCol = KindTextConverter.ItemKind.Ninguno Then
                            CalcNmOI()
                        Else
                            CalcNmCOI()
                        End If

                    Case FractalKind.NOVAMSC
                        If Me.EstCol = KindTextConverter.ItemKind.Ninguno Then
                            CalcNmSC()
                        Else
                            CalcNmCSC()
                        End If

                    Case FractalKind.NOVAMSCI
                        If Me.EstCol = KindTextConverter.ItemKind.Ninguno Then
                            CalcNmSCI()
                        Else
                            CalcNmCSCI()
                        End If

                    ' Kinds without a routine get a black preview instead of a stale image.
                    Case Else

                        'Borrar el PBV
                        Dim G As Graphics = Graphics.FromImage(PBVis)
                        ' The Graphics object is disposed right after clearing, so the bitmap is
                        ' free for the PBVisor assignment that follows.
                        G.Clear(Color.Black)
                        G.Dispose()

                End Select

                'Trasladar la nueva imagen al PB
                PBVisor.Image = PBVis

                'Verificar si el centro ha cambiado durante el calculo
                If Centro <> My.Forms.MainForm.ActiveChild.CursorPoint And Centro <> My.Forms.MainForm.ActiveChild.PressPoint Then

                    'Verificar que el SHIFT no esta presionado
                    If Not (Not (MouseButtons = MouseButtons.None) And _
                        (My.Computer.Keyboard.ShiftKeyDown Or My.Computer.Keyboard.CtrlKeyDown)) Then

                        'Volver a redibujar con el nuevo centro 
                        GoTo tgl

                    End If

                    'Reiniciar la imagen
                    PBVisor.Image = Nothing

                End If

            End If

            ' Cleared only after the tgl loop has finished, so later Ticks may render again.
            Detener = False

        End If

        ' Stopped on every path, including a skipped re-entrant Tick. The next render needs a
        ' fresh Start from Graficar or from RestoreTimer.
        Temporizador.Stop()

    End Sub

    ''' <summary>
    ''' Tests whether an orbit point lies in the intersection box centred at CenQuadJ with half-size
    ''' Escala. In the shape modes, X carries a PalPos index running from 0 on the shape's centre
    ''' line to PalPos.Num - 1 at its edge. In Imagen mode, X and Y are pixel coordinates in PBImg.
    ''' A miss returns X = -1, which every ...C routine reads as "keep iterating".
    ''' </summary>
    Private Function CompCajaF(ByVal PF As Complex) As Point

        'Esta funcion calcula si el punto PF cae en la caja de interseccion.
        'En caso de caer devuelve la posicion que le corresponde en la paleta de posicion
        '(o el pixel de la imagen). Si no cae devuelve X = -1

        Select Case EstCol
            ' The box is a band around the horizontal line Imag = CenQuadJ.Imag. Example: Escala
            ' 0.5, Num 256, distance 0.25 gives 0.25 × 255 / 0.5 = 127.5, and CInt rounds half to
            ' even, giving 128.
            Case KindTextConverter.ItemKind.Horizontal

                If Math.Abs(PF.Imag - CenQuadJ.Imag) <= Escala Then
                    Return New Point(CInt(Math.Abs(PF.Imag - CenQuadJ.Imag) * (PalPos.Num - 1) / Escala))
                Else
                    Return New Point(-1, 0)
                End If

            ' The box is a band around the vertical line Real = CenQuadJ.Real, indexed by the
            ' horizontal distance in the same way.
            Case KindTextConverter.ItemKind.Vertical

                If Math.Abs(PF.Real - CenQuadJ.Real) <= Escala Then
                    Return New Point(CInt(Math.Abs(PF.Real - CenQuadJ.Real) * (PalPos.Num - 1) / Escala))
                Else
                    Return New Point(-1, 0)
                End If

            ' A hit inside either band counts. The index uses the smaller of the two distances,
            ' which is no larger than the distance that caused the hit, so it stays within 0 to
            ' Num - 1.
            Case KindTextConverter.ItemKind.Cruz

                If Math.Abs(PF.Real - CenQuadJ.Real) <= Escala Or Math.Abs(PF.Imag - CenQuadJ.Imag) <= Escala Then
                    Return New Point(CInt(Math.Min(Math.Abs(PF.Real - CenQuadJ.Real), Math.Abs(PF.Imag - CenQuadJ.Imag)) * (PalPos.Num - 1) / Escala))
                Else
                    Return New Point(-1, 0)
                End If

            ' The box is a band around the line where the real and imaginary offsets are equal,
            ' measured as |Δre − Δim|. Example: offset (0.3, 0.1) gives 0.2; this is √2 times the
            ' perpendicular distance to that line.
            Case KindTextConverter.ItemKind.Diagonal

                If Math.Abs((PF - CenQuadJ).Real - (PF - CenQuadJ).Imag) <= Escala Then
                    Return New Point(CInt(Math.Abs((PF - CenQuadJ).Real - (PF - CenQuadJ).Imag) * (PalPos.Num - 1) / Escala))
                Else
                    Return New Point(-1, 0)
                End If

            ' Same as the diagonal case, but for the line where the offsets are opposite. Offset
            ' (0.3, -0.1) gives |0.2| = 0.2.
            Case KindTextConverter.ItemKind.Antidiagonal

                If Math.Abs((PF - CenQuadJ).Real + (PF - CenQuadJ).Imag) <= Escala Then
                    Return New Point(CInt(Math.Abs((PF - CenQuadJ).Real + (PF - CenQuadJ).Imag) * (PalPos.Num - 1) / Escala))
                Else
                    Return New Point(-1, 0)
                End If

            ' Covers both diagonals at once by comparing absolute offsets. Offset (-0.3, 0.1)
            ' gives ||0.3| − |0.1|| = 0.2.
            Case KindTextConverter.ItemKind.DobleDiagonal

                If Math.Abs(Math.Abs((PF - CenQuadJ).Real) - Math.Abs((PF - CenQuadJ).Imag)) <= Escala Then
                    Return New Point(CInt(Math.Abs(Math.Abs((PF - CenQuadJ).Real) - Math.Abs((PF - CenQuadJ).Imag)) * (PalPos.Num - 1) / Escala))
                Else
                    Return New Point(-1, 0)
                End If

            ' Square box measured by the larger offset. Offset (0.2, -0.4) with Escala 0.5 gives
            ' 0.4 × (Num − 1) / 0.5, which is 204 for 256 colours.
            Case KindTextConverter.ItemKind.Cuadrado

                If Math.Max(Math.Abs(PF.Real - CenQuadJ.Real), Math.Abs(PF.Imag - CenQuadJ.Imag)) <= Escala Then
                    Return New Point(CInt(Math.Max(Math.Abs(PF.Real - CenQuadJ.Real), Math.Abs(PF.Imag - CenQuadJ.Imag)) * (PalPos.Num - 1) / Escala))
                Else
                    Return New Point(-1, 0)
                End If

            ' Disc of radius Escala, indexed by the distance to the centre.
            Case KindTextConverter.ItemKind.Circulo

                'Si la caja es el radio
                If (PF - CenQuadJ).Modulus <= Escala Then
                    Return New Point(CInt((PF - CenQuadJ).Modulus * (PalPos.Num - 1) / Escala))
                Else
                    Return New Point(-1, 0)
                End If

            ' Square frame between Escala/2 and Escala, with the index measured from the inner
            ' edge over the frame width. Example: Escala 1, larger offset 0.75, Num 256 gives
            ' (0.75 − 0.5) × 255 / 0.5 = 127.5, which CInt rounds to 128.
            Case KindTextConverter.ItemKind.MarcoCuadrado

                Dim CajaC As Double = Escala / 2

                If Math.Max(Math.Abs(PF.Real - CenQuadJ.Real), Math.Abs(PF.Imag - CenQuadJ.Imag)) <= Escala And _
                    Math.Max(Math.Abs(PF.Real - CenQuadJ.Real), Math.Abs(PF.Imag - CenQuadJ.Imag)) >= Escala - CajaC Then

                    Return New Point(CInt((Math.Max(Math.Abs(PF.Real - CenQuadJ.Real), Math.Abs(PF.Imag - CenQuadJ.Imag)) - CajaC) * (PalPos.Num - 1) / CajaC))

                Else
                    Return New Point(-1, 0)
                End If

            ' Circular ring between radius Escala/2 and Escala, indexed from the inner radius the
            ' same way.
            Case KindTextConverter.ItemKind.MarcoCirculo

                Dim CajaC As Double = Escala / 2

                If (PF - CenQuadJ).Modulus <= Escala And (PF - CenQuadJ).Modulus >= Escala - CajaC Then
                    Return New Point(CInt(((PF - CenQuadJ).Modulus - CajaC) * (PalPos.Num - 1) / CajaC))
                Else
                    Return New Point(-1, 0)
                End If

            ' The picture's longer side gets half-size Escala and the shorter side is scaled to
            ' keep the aspect ratio. Example: 200 by 100 pixels with Escala 1 gives CajaReF = 1
            ' and CajaImF = 0.5.
            Case KindTextConverter.ItemKind.Imagen

                'Calcular la caja de la imagen en complejos
                Dim CajaReF As Double
                Dim CajaImF As Double

                CajaReF = CDbl(IIf(PBImg.Width >= PBImg.Height, Escala, PBImg.Width * Escala / PBImg.Height))
                CajaImF = CDbl(IIf(PBImg.Width >= PBImg.Height, PBImg.Height * Escala / PBImg.Width, Escala))

                ' First a rectangle test in complex units; only points inside it are mapped to
                ' pixels.
                If Math.Abs(PF.Real - CenQuadJ.Real) <= CajaReF And Math.Abs(PF.Imag - CenQuadJ.Imag) <= CajaImF Then

                    'Calcular las proporciones de la imagen en relacion a la caja
                    Dim PropW As Double = (PBImg.Width - 1) / (CajaReF * 2)
                    ' Pixels per complex unit. In the 200-by-100 example, PropW = 199 / 2 = 99.5
                    ' and PropH = 99 / 1 = 99.
                    Dim PropH As Double = (PBImg.Height - 1) / (CajaImF * 2)

                    'Calcular el punto
                    Dim NPunto As New Point()

                    ' Measured from the box's left and top edges as if the box were centred on the
                    ' origin. X grows with Real, and Y grows as Imag falls, matching bitmap rows.
                    ' For PF = 0 in the example, X = CInt(99.5) = 100 and Y = CInt(49.5) = 50.
                    NPunto.X = CInt((CajaReF + PF.Real) * PropW)
                    NPunto.Y = CInt((CajaImF - PF.Imag) * PropH)

                    'Trasladar las coordenadas usando como origen el centro de la imagen
                    NPunto.X = CInt(NPunto.X - CenQuadJ.Real * PropW)
                    ' Shifting by CenQuadJ times the scale moves the measurement to the real box
                    ' centre. A point equal to CenQuadJ then lands on the image centre whatever
                    ' CenQuadJ is.
                    NPunto.Y = CInt(NPunto.Y + CenQuadJ.Imag * PropH)

                    'Si ha caido en una parte visible de la imagen, entonces devolver las coordenadas
                    If InclColB(NPunto, 0).A > 128 Then
                        Return New Point(NPunto.X, NPunto.Y)
                    Else
                        ' A miss in Imagen mode also sets Y to -1; the callers test only X.
                        Return New Point(-1, -1)
                    End If

                Else

                    Return New Point(-1, -1)

                End If

        End Select

        ' Reached for modes not listed above, including Ninguno. Nothing gives Point(0, 0), which
        ' callers treat as a hit at index 0. The dispatcher uses the intersection routines only
        ' when EstCol is not Ninguno.
        Return Nothing

    End Function

    ''' <summary>
    ''' Turns a CompCajaF result into a colour. X = -1 selects the no-hit colour: ColSinInt, or the
    ''' iteration palette at i. Otherwise the colour is the PalPos entry at X, or in Imagen mode the
    ''' PBImg pixel at (X, Y). The Calc routines pass the loop's NIter as i; CompCajaF passes 0 when
    ''' it only needs the alpha.
    ''' </summary>
    Private Function InclColB(ByVal P As Point, ByVal i As Integer) As Color

        'Esta funcion devuelve el color que le corresponde al punto P
        'si P.X es -1, entonces se devuelve el color sin interseccion

        If P.X = -1 Then 'Si usa color sin interseccion

            ' Only a fully opaque ColSinInt is used as is; the copy is rebuilt opaque from its R,
            ' G and B. Any lower alpha switches to the iteration palette at i Mod Num. For
            ' example, i = 300 with 256 colours picks entry 44.
            If ColSinInt.A = 255 Then

                Return Color.FromArgb(ColSinInt.R, ColSinInt.G, ColSinInt.B)

            Else

                ' The same wrapped palette lookup the plain routines use for escape counts, so a
                ' miss looks like ordinary escape-time colouring.
                Return ColorPalettes.GetWrappedColor(PalColM.getColor(), i Mod PalColM.Num, W0)

            End If

        Else

            If EstCol <> KindTextConverter.ItemKind.Imagen Then 'Si es distinto de la imagen entonces usar PalPos

                ' X comes from CompCajaF, where it is a rounded value between 0 and Num - 1, so it
                ' is a valid index. Only R, G and B are copied.
                Return Color.FromArgb(PalPos.getColor()(P.X).R, PalPos.getColor()(P.X).G, PalPos.getColor()(P.X).B)

            Else 'Si es la imagen

                If EstCol = KindTextConverter.ItemKind.Imagen Then

                    ' The pixel's alpha is kept, because CompCajaF compares it with 128. The Calc
                    ' routines use only R, G and B of the result.
                    Dim k As Color = PBImg.GetPixel(P.X, P.Y)

                    Return Color.FromArgb(k.A, PBImg.GetPixel(P.X, P.Y).R, PBImg.GetPixel(P.X, P.Y).G, PBImg.GetPixel(P.X, P.Y).B)

                End If

            End If

        End If

    End Function

#Region "Graficacion por interseccion de conjuntos"

    ''' <summary>
    ''' Draws the degree-2 case without Complex.Pow. Each of the Width × Height pixels gets MUltP²
    ''' samples, one at each sub-grid point. Each sample runs the orbit until |z| exceeds 2 or HNI
    ''' steps pass, and is coloured with ColorV or by its escape count. The samples are averaged in
    ''' linear light, and the result is written with SetPixel column by column.
    ''' </summary>
    Private Sub CalcMandelbrot2()

        'Calcular MANDELBROT de grado 2 **************************************************************

        Dim NIter As Integer = 0
        ' Pixel pitch: 4 units over Width - 1 steps, so the first and last columns sit exactly at
        ' -2 and +2. For 128 pixels, Jw = 4 / 127 ≈ 0.0315.
        Dim Jw As Double = 4 / (PBVis.Width - 1)
        ' Vertical pitch, computed the same way from the bitmap height.
        Dim Jh As Double = 4 / (PBVis.Height - 1)
        ' Top-left corner. ProfF walks down each column with Imag decreasing by Jh, and after each
        ' column it returns to Imag 2 while Real advances by Jw.
        Dim ProfF As New Complex(-2, 2)
        Dim Cuad As New Complex(0, 0)
        Dim PforF As New Complex(ProfF.Real, ProfF.Imag)
        ' Samples per axis. At 1, each pixel gets a single sample at its grid point, and DifJB and
        ' DifJH equal Jw and Jh. At 2, four samples half a pixel apart would be averaged.
        Dim MUltP As Integer = 1
        Dim Prof As New Complex(0, 0)
        Dim DifJB As Double = Jw / MUltP
        Dim DifJH As Double = Jh / MUltP
        ' Per-pixel sums of linearised red, green and blue; they are reset before each pixel's
        ' samples.
        Dim Acumchj As Double = 0
        Dim Acumchk As Double = 0
        Dim Acumchl As Double = 0
        Dim ColorTPixel As Color = Nothing

        ' H runs over x and W over y, matching SetPixel(H, W), so the image fills column by column
        ' from the left.
        For H As Integer = 0 To PBVis.Width - 1

            For W As Integer = 0 To PBVis.Height - 1

                'Profundidad de cada punto
                Prof = ProfF
                ' Sums restart for every pixel, so no colour carries over between pixels.
                Acumchj = 0
                Acumchk = 0
                Acumchl = 0

                ' U steps the sample across and V steps it down inside one pixel.
                For U As Integer = 0 To MUltP - 1

                    For V As Integer = 0 To MUltP - 1

                        ' Lets the form process input and timer messages once per sample. This
                        ' keeps the window responsive, lets the cursor move mid-render, and is why
                        ' Detener exists.
                        My.Application.DoEvents()
                        ' The start value comes from the pixel's coordinate through
                        ' RootLocator.Evaluate; Centro stays fixed for the whole image.
                        PforF = RootLocator.Evaluate(An, Prof)
                        ' The counter restarts per sample, since the colour depends only on this
                        ' orbit.
                        NIter = 0
                        ' Escape test: the loop leaves as soon as |z| exceeds 2. A start with |z|
                        ' = 2 still runs one step; for example, z = 2 with Centro = 0 goes to 4
                        ' and stops with NIter = 1.
                        Do While NIter < HNI AndAlso PforF.Modulus <= 2
                            ' RCons is not used here: the real part comes from the two parts
                            ' returned by SquareParts(PforF).
                            Cuad = RootLocator.SquareParts(PforF)
                            ' The imaginary part is 2·Imag·Real, and Centro is added to each part
                            ' separately.
                            PforF = New Complex(Cuad.Real - Cuad.Imag + Centro.Real, 2 * PforF.Imag * PforF.Real + Centro.Imag)
                            NIter += 1
                        Loop

                        'Sumar los colores
                        If NIter = HNI Then
                            ' A sample that reached HNI is taken as not escaped and gets ColorV.
                            ' Each 0 to 255 channel is divided by 255 and raised to 2.2; for
                            ' example, 128 becomes 0.502^2.2 ≈ 0.220.
                            Acumchj += (ColorV.R / 255) ^ 2.2
                            Acumchk += (ColorV.G / 255) ^ 2.2
                            Acumchl += (ColorV.B / 255) ^ 2.2
                        Else
                            ' An escaped sample takes the palette entry at NIter Mod Num, so
                            ' counts above the palette size wrap around. For example, NIter 70
                            ' with 64 colours gives entry 6.
                            ColorTPixel = ColorPalettes.GetWrappedColor(PalColM.getColor(), NIter Mod PalColM.Num, W0)
                            Acumchj += (ColorTPixel.R / 255) ^ 2.2
                            Acumchk += (ColorTPixel.G / 255) ^ 2.2
                            Acumchl += (ColorTPixel.B / 255) ^ 2.2
                        End If

                        'Modificar Prof
                        Prof = New Complex(Prof.Real, Prof.Imag - DifJH)

                    Next

                    'Cambiar la parte real
                    Prof = New Complex(Prof.Real + DifJB, ProfF.Imag)

                Next

                'promediar
                Acumchj /= MUltP ^ 2
                ' Divides by the number of samples, MUltP², which is 1 here, so the sum passes
                ' through unchanged.
                Acumchk /= MUltP ^ 2
                Acumchl /= MUltP ^ 2

                ' Converts back to gamma-encoded 0 to 255. The 128 example returns as
                ' 0.220^(1/2.2) × 255 ≈ 128, so with one sample a palette colour comes through
                ' apart from rounding.
                Acumchj = Acumchj ^ (1 / 2.2) * 255
                Acumchk = Acumchk ^ (1 / 2.2) * 255
                Acumchl = Acumchl ^ (1 / 2.2) * 255

                ' Writes one finished pixel. CInt rounds each channel, and the averaged values
                ' stay between 0 and 255.
                PBVis.SetPixel(H, W, Color.FromArgb(CInt(Acumchj), CInt(Acumchk), CInt(Acumchl)))

                ' Moves down one row. Prof restarts from ProfF for every pixel, so the sub-sample
                ' offsets do not leak into the next pixel.
                ProfF = New Complex(ProfF.Real, ProfF.Imag - Jh)

            Next

            ' Next column: Real advances by Jw and Imag returns to the top at 2.
            ProfF = New Complex(ProfF.Real + Jw, 2)

        Next

    End Sub

    ''' <summary>
    ''' Uses the same grid, sampling and gamma-correct colouring as CalcMandelbrot2, but each step
    ''' is Complex.Pow(z, RCons) + Centro, so the exponent follows the child's setting. A sample is
    ''' coloured ColorV when its orbit stays within modulus 2 for HNI steps, and otherwise by its
    ''' escape count through PalColM.
    ''' </summary>
    Private Sub CalcMandelbrot()

        'Calcular MANDELBROT**************************************************************************

        Dim NIter As Integer = 0
        ' With a 256-pixel bitmap, Jw = 4 / 255 ≈ 0.0157, so both edge columns still land on -2
        ' and +2.
        Dim Jw As Double = 4 / (PBVis.Width - 1)
        Dim Jh As Double = 4 / (PBVis.Height - 1)
        ' Starts in the top-left corner, Real -2 and Imag 2, as in every Calc routine.
        Dim ProfF As New Complex(-2, 2)
        Dim PforF As New Complex(ProfF.Real, ProfF.Imag)
        Dim MUltP As Integer = 1
        Dim Prof As New Complex(0, 0)
        Dim DifJB As Double = Jw / MUltP
        Dim DifJH As Double = Jh / MUltP
        Dim Acumchj As Double = 0
        Dim Acumchk As Double = 0
        Dim Acumchl As Double = 0
        Dim ColorTPixel As Color = Nothing

        ' Column-major fill: one complete column of Height pixels per H.
        For H As Integer = 0 To PBVis.Width - 1

            For W As Integer = 0 To PBVis.Height - 1

                'Profundidad de cada punto
                Prof = ProfF
                Acumchj = 0
                Acumchk = 0
                Acumchl = 0

                For U As Integer = 0 To MUltP - 1

                    For V As Integer = 0 To MUltP - 1

                        ' Yields to the message loop per sample; the Tick handler relies on this
                        ' to notice cursor movement.
                        My.Application.DoEvents()
                        ' Each sample's orbit starts from the value that RootLocator.Evaluate
                        ' returns for the sample's coordinate.
                        PforF = RootLocator.Evaluate(An, Prof)
                        NIter = 0
                        ' At most HNI steps, and fewer once the modulus passes 2.
                        Do While NIter < HNI AndAlso PforF.Modulus <= 2
                            ' Worked orbit with RCons 2 and Centro (-1, 0): 0 → -1 → 0 → -1 …
                            ' never exceeds 2, so the sample reaches HNI and gets ColorV.
                            PforF = Complex.Pow(PforF, RCons) + Centro
                            NIter += 1
                        Loop

                        'Sumar los colores
                        If NIter = HNI Then
                            ' Non-escaped samples add the linearised inner colour.
                            Acumchj += (ColorV.R / 255) ^ 2.2
                            Acumchk += (ColorV.G / 255) ^ 2.2
                            Acumchl += (ColorV.B / 255) ^ 2.2
                        Else
                            ' Escaped samples add the wrapped palette colour for their count.
                            ColorTPixel = ColorPalettes.GetWrappedColor(PalColM.getColor(), NIter Mod PalColM.Num, W0)
                            Acumchj += (ColorTPixel.R / 255) ^ 2.2
                            Acumchk += (ColorTPixel.G / 255) ^ 2.2
                            Acumchl += (ColorTPixel.B / 255) ^ 2.2
                        End If

                        'Modificar Prof
                        Prof = New Complex(Prof.Real, Prof.Imag - DifJH)

                    Next

                    'Cambiar la parte real
                    Prof = New Complex(Prof.Real + DifJB, ProfF.Imag)

                Next

                'promediar 
                Acumchj /= MUltP ^ 2
                ' Averaging over MUltP² samples, one here.
                Acumchk /= MUltP ^ 2
                Acumchl /= MUltP ^ 2

                ' Re-encoding with exponent 1/2.2 undoes the linearisation applied above.
                Acumchj = Acumchj ^ (1 / 2.2) * 255
                Acumchk = Acumchk ^ (1 / 2.2) * 255
                Acumchl = Acumchl ^ (1 / 2.2) * 255

                ' The pixel at column H, row W receives the averaged colour.
                PBVis.SetPixel(H, W, Color.FromArgb(CInt(Acumchj), CInt(Acumchk), CInt(Acumchl)))

                ' One row down in the complex plane.
                ProfF = New Complex(ProfF.Real, ProfF.Imag - Jh)

            Next

            ' Back to the top row, one column to the right.
            ProfF = New Complex(ProfF.Real + Jw, 2)

        Next

    End Sub

    ''' <summary>
    ''' Same as CalcMandelbrot except that each start value is passed through Complex.Invert before
    ''' iterating. The grid, escape test and colouring are unchanged.
    ''' </summary>
    Private Sub CalcMandelbrotI()

        'Calcular MANDELBROT invertido ***************************************************************

        Dim NIter As Integer = 0
        ' Pitch over Width - 1 steps, as in the other routines.
        Dim Jw As Double = 4 / (PBVis.Width - 1)
        Dim Jh As Double = 4 / (PBVis.Height - 1)
        Dim ProfF As New Complex(-2, 2)
        Dim PforF As New Complex(ProfF.Real, ProfF.Imag)
        Dim MUltP As Integer = 1
        Dim Prof As New Complex(0, 0)
        Dim DifJB As Double = Jw / MUltP
        Dim DifJH As Double = Jh / MUltP
        Dim Acumchj As Double = 0
        Dim Acumchk As Double = 0
        Dim Acumchl As Double = 0
        Dim ColorTPixel As Color = Nothing

        ' Columns from left to right.
        For H As Integer = 0 To PBVis.Width - 1

            For W As Integer = 0 To PBVis.Height - 1

                'Profundidad de cada punto
                Prof = ProfF
                Acumchj = 0
                Acumchk = 0
                Acumchl = 0

                For U As Integer = 0 To MUltP - 1

                    For V As Integer = 0 To MUltP - 1

                        ' Message processing per sample, as in every Calc routine.
                        My.Application.DoEvents()
                        ' The only difference from CalcMandelbrot: Complex.Invert is applied to
                        ' the evaluated start.
                        PforF = Complex.Invert(RootLocator.Evaluate(An, Prof))
                        NIter = 0
                        ' The escape radius of 2 applies to the inverted value.
                        Do While NIter < HNI AndAlso PforF.Modulus <= 2
                            ' Same power step as the plain routine, with the cursor constant
                            ' added.
                            PforF = Complex.Pow(PforF, RCons) + Centro
                            NIter += 1
                        Loop

                        'Sumar los colores
                        If NIter = HNI Then
                            ' HNI steps without escape select ColorV.
                            Acumchj += (ColorV.R / 255) ^ 2.2
                            Acumchk += (ColorV.G / 255) ^ 2.2
                            Acumchl += (ColorV.B / 255) ^ 2.2
                        Else
                            ' Escape counts wrap through PalColM.
                            ColorTPixel = ColorPalettes.GetWrappedColor(PalColM.getColor(), NIter Mod PalColM.Num, W0)
                            Acumchj += (ColorTPixel.R / 255) ^ 2.2
                            Acumchk += (ColorTPixel.G / 255) ^ 2.2
                            Acumchl += (ColorTPixel.B / 255) ^ 2.2
                        End If

                        'Modificar Prof
                        Prof = New Complex(Prof.Real, Prof.Imag - DifJH)

                    Next

                    'Cambiar la parte real
                    Prof = New Complex(Prof.Real + DifJB, ProfF.Imag)

                Next

                'promediar
                Acumchj /= MUltP ^ 2
                Acumchk /= MUltP ^ 2
                Acumchl /= MUltP ^ 2

                ' Returns the averaged linear sums to the 0 to 255 range.
                Acumchj = Acumchj ^ (1 / 2.2) * 255
                Acumchk = Acumchk ^ (1 / 2.2) * 255
                Acumchl = Acumchl ^ (1 / 2.2) * 255

                ' Pixel written column by column.
                PBVis.SetPixel(H, W, Color.FromArgb(CInt(Acumchj), CInt(Acumchk), CInt(Acumchl)))

                ProfF = New Complex(ProfF.Real, ProfF.Imag - Jh)

            Next

            ' Advance to the next column.
            ProfF = New Complex(ProfF.Real + Jw, 2)

        Next

    End Sub

    ''' <summary>
    ''' Intersection version of CalcMandelbrot. The orbit also stops on the first step that lands in
    ''' the box. A hit is coloured from PalPos, or from PBImg in Imagen mode, through InclColB. An
    ''' escape without a hit gets the no-hit colour, and an orbit that lasts HNI steps gets ColorV.
    ''' </summary>
    Private Sub CalcMandelbrotC()

        'Calcular MANDELBROT color por interseccion **************************************************

        Dim NIter As Integer = 0
        ' Same pitch as the plain routines, so the plain and intersection previews line up pixel
        ' for pixel.
        Dim Jw As Double = 4 / (PBVis.Width - 1)
        Dim Jh As Double = 4 / (PBVis.Height - 1)
        Dim ProfF As New Complex(-2, 2)
        Dim PforF As New Complex(ProfF.Real, ProfF.Imag)
        Dim MUltP As Integer = 1
        Dim Prof As New Complex(0, 0)
        Dim DifJB As Double = Jw / MUltP
        Dim DifJH As Double = Jh / MUltP
        Dim Acumchj As Double = 0
        Dim Acumchk As Double = 0
        Dim Acumchl As Double = 0
        ' Result of the last box test; X = -1 means no hit yet.
        Dim Com As New Point(-1, 0) 'coordenada del punto de interseccion
        ' Initial value only; it is overwritten by InclColB before use.
        Dim ColorTPixel As Color = Color.Black

        For H As Integer = 0 To PBVis.Width - 1

            For W As Integer = 0 To PBVis.Height - 1

                'Profundidad de cada punto
                Prof = ProfF
                Acumchj = 0
                Acumchk = 0
                Acumchl = 0

                For U As Integer = 0 To MUltP - 1

                    For V As Integer = 0 To MUltP - 1

                        ' Per-sample DoEvents, as elsewhere.
                        My.Application.DoEvents()
                        ' Start value from RootLocator.Evaluate.
                        PforF = RootLocator.Evaluate(An, Prof)
                        NIter = 0
                        ' Reset per sample, so a hit from the previous pixel does not end this
                        ' orbit at once.
                        Com.X = -1
                        ' Three exits: HNI steps, modulus above 2, or a hit reported by CompCajaF.
                        Do While NIter < HNI AndAlso (PforF.Modulus <= 2 AndAlso Com.X = -1)
                            ' Power step with the cursor constant.
                            PforF = Complex.Pow(PforF, RCons) + Centro
                            ' The test follows each step, so the start value itself is never
                            ' tested against the box.
                            Com = CompCajaF(PforF)
                            NIter += 1
                        Loop

                        'Sumar los colores
                        If NIter = HNI Then
                            ' A hit on the very last allowed step still leaves NIter equal to HNI,
                            ' so the inner colour is used here.
                            Acumchj += (ColorV.R / 255) ^ 2.2
                            Acumchk += (ColorV.G / 255) ^ 2.2
                            Acumchl += (ColorV.B / 255) ^ 2.2
                        Else
                            ' Com decides the colour. X = -1 after an escape gives the no-hit
                            ' colour, indexed by NIter; otherwise the box position is used.
                            ColorTPixel = InclColB(Com, NIter)
                            Acumchj += (ColorTPixel.R / 255) ^ 2.2
                            Acumchk += (ColorTPixel.G / 255) ^ 2.2
                            Acumchl += (ColorTPixel.B / 255) ^ 2.2
                        End If

                        'Modificar Prof
                        Prof = New Complex(Prof.Real, Prof.Imag - DifJH)

                    Next

                    'Cambiar la parte real
                    Prof = New Complex(Prof.Real + DifJB, ProfF.Imag)

                Next

                'promediar
                Acumchj /= MUltP ^ 2
                ' Single-sample average.
                Acumchk /= MUltP ^ 2
                Acumchl /= MUltP ^ 2

                ' Back to gamma-encoded channels.
                Acumchj = Acumchj ^ (1 / 2.2) * 255
                Acumchk = Acumchk ^ (1 / 2.2) * 255
                Acumchl = Acumchl ^ (1 / 2.2) * 255

                ' Writes the pixel.
                PBVis.SetPixel(H, W, Color.FromArgb(CInt(Acumchj), CInt(Acumchk), CInt(Acumchl)))

                ' Next row.
                ProfF = New Complex(ProfF.Real, ProfF.Imag - Jh)

            Next

            ' Next column.
            ProfF = New Complex(ProfF.Real + Jw, 2)

        Next

    End Sub

    ''' <summary>
    ''' Intersection version of CalcMandelbrotI: inverted start, power step, and a loop that ends on
    ''' escape, hit or HNI.
    ''' </summary>
    Private Sub CalcMandelbrotIC()

        'Calcular MANDELBROT invertido color por interseccion ****************************************

        Dim NIter As Integer = 0
        ' Grid pitch from the current bitmap size.
        Dim Jw As Double = 4 / (PBVis.Width - 1)
        Dim Jh As Double = 4 / (PBVis.Height - 1)
        Dim ProfF As New Complex(-2, 2)
        Dim PforF As New Complex(ProfF.Real, ProfF.Imag)
        Dim MUltP As Integer = 1
        Dim Prof As New Complex(0, 0)
        Dim DifJB As Double = Jw / MUltP
        Dim DifJH As Double = Jh / MUltP
        Dim Acumchj As Double = 0
        Dim Acumchk As Double = 0
        Dim Acumchl As Double = 0
        ' Starts as a miss.
        Dim Com As New Point(-1, 0) 'coordenada del punto de interseccion
        Dim ColorTPixel As Color = Color.Black

        For H As Integer = 0 To PBVis.Width - 1

            For W As Integer = 0 To PBVis.Height - 1

                'Profundidad de cada punto
                Prof = ProfF
                Acumchj = 0
                Acumchk = 0
                Acumchl = 0

                For U As Integer = 0 To MUltP - 1

                    For V As Integer = 0 To MUltP - 1

                        ' Keeps the form responsive during the render.
                        My.Application.DoEvents()
                        ' Inverted start value, as in CalcMandelbrotI.
                        PforF = Complex.Invert(RootLocator.Evaluate(An, Prof))
                        NIter = 0
                        ' Cleared per sample so the new orbit starts with no hit.
                        Com.X = -1
                        ' The loop continues only while the orbit is inside radius 2 and outside
                        ' the box.
                        Do While NIter < HNI AndAlso (PforF.Modulus <= 2 AndAlso Com.X = -1)
                            ' Power step followed by the box test.
                            PforF = Complex.Pow(PforF, RCons) + Centro
                            ' CompCajaF reads EstCol, Escala, CenQuadJ and the palette sizes from
                            ' the fields set by Crear.
                            Com = CompCajaF(PforF)
                            NIter += 1
                        Loop

                        'Sumar los colores
                        If NIter = HNI Then
                            ' Cap reached: ColorV.
                            Acumchj += (ColorV.R / 255) ^ 2.2
                            Acumchk += (ColorV.G / 255) ^ 2.2
                            Acumchl += (ColorV.B / 255) ^ 2.2
                        Else
                            ' A hit or a miss is resolved to a colour by InclColB.
                            ColorTPixel = InclColB(Com, NIter)
                            Acumchj += (ColorTPixel.R / 255) ^ 2.2
                            Acumchk += (ColorTPixel.G / 255) ^ 2.2
                            Acumchl += (ColorTPixel.B / 255) ^ 2.2
                        End If

                        'Modificar Prof
                        Prof = New Complex(Prof.Real, Prof.Imag - DifJH)

                    Next

                    'Cambiar la parte real
                    Prof = New Complex(Prof.Real + DifJB, ProfF.Imag)

                Next

                'promediar
                Acumchj /= MUltP ^ 2
                Acumchk /= MUltP ^ 2
                Acumchl /= MUltP ^ 2

                ' Inverse gamma.
                Acumchj = Acumchj ^ (1 / 2.2) * 255
                Acumchk = Acumchk ^ (1 / 2.2) * 255
                Acumchl = Acumchl ^ (1 / 2.2) * 255

                ' Pixel output.
                PBVis.SetPixel(H, W, Color.FromArgb(CInt(Acumchj), CInt(Acumchk), CInt(Acumchl)))

                ProfF = New Complex(ProfF.Real, ProfF.Imag - Jh)

            Next

            ' Column advance.
            ProfF = New Complex(ProfF.Real + Jw, 2)

        Next

    End Sub

    ''' <summary>
    ''' Phoenix iteration: each step adds CentroF times the previous orbit value to z^RCons +
    ''' Centro. Ant starts at zero for every sample, so the first step equals the plain power step.
    ''' Escape, colouring and averaging are the same as in CalcMandelbrot.
    ''' </summary>
    Private Sub CalcPhoenixM()

        'Calcular PHOENIX **************************************************************************

        Dim NIter As Integer = 0
        ' Pitch over Width - 1 steps.
        Dim Jw As Double = 4 / (PBVis.Width - 1)
        Dim Jh As Double = 4 / (PBVis.Height - 1)
        Dim ProfF As New Complex(-2, 2)
        Dim PforF As New Complex(ProfF.Real, ProfF.Imag)
        ' Holds the next value while Ant and PforF shift.
        Dim Sig As New Complex(0, 0)
        ' Previous orbit value, fed back through CentroF.
        Dim Ant As New Complex(0, 0)
        Dim MUltP As Integer = 1
        Dim Prof As New Complex(0, 0)
        Dim DifJB As Double = Jw / MUltP
        Dim DifJH As Double = Jh / MUltP
        Dim Acumchj As Double = 0
        Dim Acumchk As Double = 0
        Dim Acumchl As Double = 0
        Dim ColorTPixel As Color = Nothing

        ' Columns left to right.
        For H As Integer = 0 To PBVis.Width - 1

            For W As Integer = 0 To PBVis.Height - 1

                'Profundidad de cada punto
                Prof = ProfF
                Acumchj = 0
                Acumchk = 0
                Acumchl = 0

                For U As Integer = 0 To MUltP - 1

                    For V As Integer = 0 To MUltP - 1

                        ' Message processing per sample.
                        My.Application.DoEvents()
                        ' Counter restarted for the new orbit.
                        NIter = 0
                        ' Start value for this sample.
                        PforF = RootLocator.Evaluate(An, Prof)
                        ' Cleared per sample, so a previous orbit does not feed into this one.
                        Ant = Complex.Zero
                        ' Same escape test as the other escape-time routines.
                        Do While NIter < HNI AndAlso PforF.Modulus <= 2
                            ' Worked first step with RCons 2, z = 0.5, Centro 0.1 and Ant 0: 0.25
                            ' + 0.1 = 0.35. On the next step, 0.5 × CentroF is added as well.
                            Sig = Complex.Pow(PforF, RCons) + Centro + Ant * CentroF
                            ' Ant must take the old PforF before it is overwritten; reversing
                            ' these two lines would feed back the new value instead.
                            Ant = PforF
                            PforF = Sig
                            NIter += 1
                        Loop

                        'Sumar los colores
                        If NIter = HNI Then
                            ' Samples that last HNI steps get the inner colour.
                            Acumchj += (ColorV.R / 255) ^ 2.2
                            Acumchk += (ColorV.G / 255) ^ 2.2
                            Acumchl += (ColorV.B / 255) ^ 2.2
                        Else
                            ' Escape counts wrap through PalColM.
                            ColorTPixel = ColorPalettes.GetWrappedColor(PalColM.getColor(), NIter Mod PalColM.Num, W0)
                            Acumchj += (ColorTPixel.R / 255) ^ 2.2
                            Acumchk += (ColorTPixel.G / 255) ^ 2.2
                            Acumchl += (ColorTPixel.B / 255) ^ 2.2
                        End If

                        'Modificar Prof
                        Prof = New Complex(Prof.Real, Prof.Imag - DifJH)

                    Next

                    'Cambiar la parte real
                    Prof = New Complex(Prof.Real + DifJB, ProfF.Imag)

                Next

                'promediar
                Acumchj /= MUltP ^ 2
                Acumchk /= MUltP ^ 2
                Acumchl /= MUltP ^ 2

                ' Inverse gamma.
                Acumchj = Acumchj ^ (1 / 2.2) * 255
                Acumchk = Acumchk ^ (1 / 2.2) * 255
                Acumchl = Acumchl ^ (1 / 2.2) * 255

                ' Writes the pixel.
                PBVis.SetPixel(H, W, Color.FromArgb(CInt(Acumchj), CInt(Acumchk), CInt(Acumchl)))

                ' Next row.
                ProfF = New Complex(ProfF.Real, ProfF.Imag - Jh)

            Next

            ' Next column.
            ProfF = New Complex(ProfF.Real + Jw, 2)

        Next

    End Sub

    ''' <summary>
    ''' Phoenix iteration with the start passed through Complex.Invert. The feedback term, escape
    ''' test and colouring match CalcPhoenixM.
    ''' </summary>
    Private Sub CalcPhoenixMI()

        'Calcular PHOENIX invertido ****************************************************************

        Dim NIter As Integer = 0
        ' Same pitch computation as every Calc routine.
        Dim Jw As Double = 4 / (PBVis.Width - 1)
        Dim Jh As Double = 4 / (PBVis.Height - 1)
        Dim ProfF As New Complex(-2, 2)
        Dim PforF As New Complex(ProfF.Real, ProfF.Imag)
        Dim Sig As New Complex(0, 0)
        Dim Ant As New Complex(0, 0)
        Dim MUltP As Integer = 1
        Dim Prof As New Complex(0, 0)
        Dim DifJB As Double = Jw / MUltP
        Dim DifJH As Double = Jh / MUltP
        Dim Acumchj As Double = 0
        Dim Acumchk As Double = 0
        Dim Acumchl As Double = 0
        Dim ColorTPixel As Color = Nothing

        For H As Integer = 0 To PBVis.Width - 1

            For W As Integer = 0 To PBVis.Height - 1

                'Profundidad de cada punto
                Prof = ProfF
                Acumchj = 0
                Acumchk = 0
                Acumchl = 0

                For U As Integer = 0 To MUltP - 1

                    For V As Integer = 0 To MUltP - 1

                        ' Yields to the message loop per sample.
                        My.Application.DoEvents()
                        NIter = 0
                        ' Inverted start value.
                        PforF = Complex.Invert(RootLocator.Evaluate(An, Prof))
                        ' The feedback starts at zero for every sample.
                        Ant = Complex.Zero
                        Do While NIter < HNI AndAlso PforF.Modulus <= 2
                            ' Phoenix step with the Crear-supplied multiplier CentroF.
                            Sig = Complex.Pow(PforF, RCons) + Centro + Ant * CentroF
                            ' The previous value is saved before z advances.
                            Ant = PforF
                            PforF = Sig
                            NIter += 1
                        Loop

                        'Sumar los colores
                        If NIter = HNI Then
                            ' Inner colour for orbits that reach HNI.
                            Acumchj += (ColorV.R / 255) ^ 2.2
                            Acumchk += (ColorV.G / 255) ^ 2.2
                            Acumchl += (ColorV.B / 255) ^ 2.2
                        Else
                            ' Palette colour for escaped orbits.
                            ColorTPixel = ColorPalettes.GetWrappedColor(PalColM.getColor(), NIter Mod PalColM.Num, W0)
                            Acumchj += (ColorTPixel.R / 255) ^ 2.2
                            Acumchk += (ColorTPixel.G / 255) ^ 2.2
                            Acumchl += (ColorTPixel.B / 255) ^ 2.2
                        End If

                        'Modificar Prof
                        Prof = New Complex(Prof.Real, Prof.Imag - DifJH)

                    Next

                    'Cambiar la parte real
                    Prof = New Complex(Prof.Real + DifJB, ProfF.Imag)

                Next

                'promediar
                Acumchj /= MUltP ^ 2
                Acumchk /= MUltP ^ 2
                Acumchl /= MUltP ^ 2

                ' Re-encoding with exponent 1/2.2.
                Acumchj = Acumchj ^ (1 / 2.2) * 255
                Acumchk = Acumchk ^ (1 / 2.2) * 255
                Acumchl = Acumchl ^ (1 / 2.2) * 255

                ' Pixel written.
                PBVis.SetPixel(H, W, Color.FromArgb(CInt(Acumchj), CInt(Acumchk), CInt(Acumchl)))

                ProfF = New Complex(ProfF.Real, ProfF.Imag - Jh)

            Next

            ' Column advance.
            ProfF = New Complex(ProfF.Real + Jw, 2)

        Next

    End Sub

    ''' <summary>
    ''' Phoenix iteration with box intersection. The orbit ends on escape, on HNI steps, or on the
    ''' first step that lands in the box. The resulting Com and NIter go through InclColB, as in
    ''' CalcMandelbrotC.
    ''' </summary>
    Private Sub CalcPhoenixCM()

        'Calcular PHOENIX color por interseccion ***************************************************

        Dim NIter As Integer = 0
        ' Pitch from the current bitmap.
        Dim Jw As Double = 4 / (PBVis.Width - 1)
        Dim Jh As Double = 4 / (PBVis.Height - 1)
        Dim ProfF As New Complex(-2, 2)
        Dim PforF As New Complex(ProfF.Real, ProfF.Imag)
        Dim Sig As New Complex(0, 0)
        Dim Ant As New Complex(0, 0)
        Dim MUltP As Integer = 1
        Dim Prof As New Complex(0, 0)
        Dim DifJB As Double = Jw / MUltP
        Dim DifJH As Double = Jh / MUltP
        Dim Acumchj As Double = 0
        Dim Acumchk As Double = 0
        Dim Acumchl As Double = 0
        ' Starts as a miss.
        Dim Com As New Point(-1, 0) 'coordenada del punto de interseccion
        Dim ColorTPixel As Color = Color.Black

        For H As Integer = 0 To PBVis.Width - 1

            For W As Integer = 0 To PBVis.Height - 1

                'Profundidad de cada punto
                Prof = ProfF
                Acumchj = 0
                Acumchk = 0
                Acumchl = 0

                For U As Integer = 0 To MUltP - 1

                    For V As Integer = 0 To MUltP - 1

                        ' Per-sample message processing.
                        My.Application.DoEvents()
                        NIter = 0
                        PforF = RootLocator.Evaluate(An, Prof)
                        ' The feedback resets per sample.
                        Ant = Complex.Zero
                        ' Hit state resets per sample.
                        Com.X = -1
                        ' Loops while inside radius 2 and outside the box.
                        Do While NIter < HNI AndAlso (PforF.Modulus <= 2 AndAlso Com.X = -1)
                            ' Phoenix step using Ant before it is replaced.
                            Sig = Complex.Pow(PforF, RCons) + Centro + Ant * CentroF
                            Ant = PforF
                            PforF = Sig
                            ' The box test is applied to the new value after the shift.
                            Com = CompCajaF(PforF)
                            NIter += 1
                        Loop

                        'Sumar los colores
                        If NIter = HNI Then
                            ' Reaching HNI selects ColorV even if the last step hit.
                            Acumchj += (ColorV.R / 255) ^ 2.2
                            Acumchk += (ColorV.G / 255) ^ 2.2
                            Acumchl += (ColorV.B / 255) ^ 2.2
                        Else
                            ' Hit or miss colour, with NIter used for a miss.
                            ColorTPixel = InclColB(Com, NIter)
                            Acumchj += (ColorTPixel.R / 255) ^ 2.2
                            Acumchk += (ColorTPixel.G / 255) ^ 2.2
                            Acumchl += (ColorTPixel.B / 255) ^ 2.2
                        End If

                        'Modificar Prof
                        Prof = New Complex(Prof.Real, Prof.Imag - DifJH)

                    Next

                    'Cambiar la parte real
                    Prof = New Complex(Prof.Real + DifJB, ProfF.Imag)

                Next

                'promediar
                Acumchj /= MUltP ^ 2
                Acumchk /= MUltP ^ 2
                Acumchl /= MUltP ^ 2

                ' Inverse gamma.
                Acumchj = Acumchj ^ (1 / 2.2) * 255
                Acumchk = Acumchk ^ (1 / 2.2) * 255
                Acumchl = Acumchl ^ (1 / 2.2) * 255

                ' Pixel written.
                PBVis.SetPixel(H, W, Color.FromArgb(CInt(Acumchj), CInt(Acumchk), CInt(Acumchl)))

                ProfF = New Complex(ProfF.Real, ProfF.Imag - Jh)

            Next

            ' Column advance.
            ProfF = New Complex(ProfF.Real + Jw, 2)

        Next

    End Sub

    ''' <summary>
    ''' Phoenix iteration with inverted start and box intersection; it combines CalcPhoenixMI's
    ''' start with CalcPhoenixCM's exits and colouring.
    ''' </summary>
    Private Sub CalcPhoenixCMI()

        'Calcular PHOENIX invertido color por interseccion *****************************************

        Dim NIter As Integer = 0
        ' Pitch over Width - 1 steps.
        Dim Jw As Double = 4 / (PBVis.Width - 1)
        Dim Jh As Double = 4 / (PBVis.Height - 1)
        Dim ProfF As New Complex(-2, 2)
        Dim PforF As New Complex(ProfF.Real, ProfF.Imag)
        Dim Sig As New Complex(0, 0)
        Dim Ant As New Complex(0, 0)
        Dim MUltP As Integer = 1
        Dim Prof As New Complex(0, 0)
        Dim DifJB As Double = Jw / MUltP
        Dim DifJH As Double = Jh / MUltP
        Dim Acumchj As Double = 0
        Dim Acumchk As Double = 0
        Dim Acumchl As Double = 0
        Dim Com As New Point(-1, 0) 'coordenada del punto de interseccion
        Dim ColorTPixel As Color = Color.Black

        For H As Integer = 0 To PBVis.Width - 1

            For W As Integer = 0 To PBVis.Height - 1

                'Profundidad de cada punto
                Prof = ProfF
                Acumchj = 0
                Acumchk = 0
                Acumchl = 0

                For U As Integer = 0 To MUltP - 1

                    For V As Integer = 0 To MUltP - 1

                        ' Keeps the UI responsive.
                        My.Application.DoEvents()
                        NIter = 0
                        ' Inverted start value.
                        PforF = Complex.Invert(RootLocator.Evaluate(An, Prof))
                        Ant = Complex.Zero
                        ' Each sample starts with no hit.
                        Com.X = -1
                        ' Exits on escape, hit or HNI steps.
                        Do While NIter < HNI AndAlso (PforF.Modulus <= 2 AndAlso Com.X = -1)
                            ' The feedback term uses the previous orbit value.
                            Sig = Complex.Pow(PforF, RCons) + Centro + Ant * CentroF
                            Ant = PforF
                            PforF = Sig
                            ' Box test on the freshly computed value.
                            Com = CompCajaF(PforF)
                            NIter += 1
                        Loop

                        'Sumar los colores
                        If NIter = HNI Then
                            ' The cap gives the inner colour.
                            Acumchj += (ColorV.R / 255) ^ 2.2
                            Acumchk += (ColorV.G / 255) ^ 2.2
                            Acumchl += (ColorV.B / 255) ^ 2.2
                        Else
                            ' InclColB resolves the final Com.
                            ColorTPixel = InclColB(Com, NIter)
                            Acumchj += (ColorTPixel.R / 255) ^ 2.2
                            Acumchk += (ColorTPixel.G / 255) ^ 2.2
                            Acumchl += (ColorTPixel.B / 255) ^ 2.2
                        End If

                        'Modificar Prof
                        Prof = New Complex(Prof.Real, Prof.Imag - DifJH)

                    Next

                    'Cambiar la parte real
                    Prof = New Complex(Prof.Real + DifJB, ProfF.Imag)

                Next

                'promediar
                Acumchj /= MUltP ^ 2
                Acumchk /= MUltP ^ 2
                Acumchl /= MUltP ^ 2

                ' Inverse gamma.
                Acumchj = Acumchj ^ (1 / 2.2) * 255
                Acumchk = Acumchk ^ (1 / 2.2) * 255
                Acumchl = Acumchl ^ (1 / 2.2) * 255

                ' Pixel written.
                PBVis.SetPixel(H, W, Color.FromArgb(CInt(Acumchj), CInt(Acumchk), CInt(Acumchl)))

                ProfF = New Complex(ProfF.Real, ProfF.Imag - Jh)

            Next

            ' Column advance.
            ProfF = New Complex(ProfF.Real + Jw, 2)

        Next

    End Sub

    ''' <summary>
    ''' Burning-ship style step: both parts of z are made non-negative, z is raised to RCons, and
    ''' the cursor constant is subtracted. The escape test, colouring and sampling are the same as
    ''' in CalcMandelbrot.
    ''' </summary>
    Private Sub CalcShipM()

        'Calcular SHIP**************************************************************************

        Dim NIter As Integer = 0
        ' Pitch over Width - 1 steps.
        Dim Jw As Double = 4 / (PBVis.Width - 1)
        Dim Jh As Double = 4 / (PBVis.Height - 1)
        Dim ProfF As New Complex(-2, 2)
        Dim PforF As New Complex(ProfF.Real, ProfF.Imag)
        Dim MUltP As Integer = 1
        Dim Prof As New Complex(0, 0)
        Dim DifJB As Double = Jw / MUltP
        Dim DifJH As Double = Jh / MUltP
        Dim Acumchj As Double = 0
        Dim Acumchk As Double = 0
        Dim Acumchl As Double = 0
        Dim ColorTPixel As Color = Nothing

        ' Columns left to right.
        For H As Integer = 0 To PBVis.Width - 1

            For W As Integer = 0 To PBVis.Height - 1

                'Profundidad de cada punto
                Prof = ProfF
                Acumchj = 0
                Acumchk = 0
                Acumchl = 0

                For U As Integer = 0 To MUltP - 1

                    For V As Integer = 0 To MUltP - 1

                        ' Per-sample DoEvents.
                        My.Application.DoEvents()
                        ' Start value for this sample.
                        PforF = RootLocator.Evaluate(An, Prof)
                        NIter = 0
                        ' Escape at modulus above 2, or the HNI cap.
                        Do While NIter < HNI AndAlso PforF.Modulus <= 2
                            ' Folds z into the first quadrant; for example, (-0.5, 0.3) becomes
                            ' (0.5, 0.3) before the power.
                            PforF = New Complex(Math.Abs(PforF.Real), Math.Abs(PforF.Imag))
                            ' The constant is subtracted here, unlike the plus in the Mandelbrot
                            ' and Phoenix routines, so cursor point c behaves like -c would there.
                            PforF = Complex.Pow(PforF, RCons) - Centro
                            NIter += 1
                        Loop

                        'Sumar los colores
                        If NIter = HNI Then
                            ' Inner colour at the cap.
                            Acumchj += (ColorV.R / 255) ^ 2.2
                            Acumchk += (ColorV.G / 255) ^ 2.2
                            Acumchl += (ColorV.B / 255) ^ 2.2
                        Else
                            ' Wrapped palette colour for escapes.
                            ColorTPixel = ColorPalettes.GetWrappedColor(PalColM.getColor(), NIter Mod PalColM.Num, W0)
                            Acumchj += (ColorTPixel.R / 255) ^ 2.2
                            Acumchk += (ColorTPixel.G / 255) ^ 2.2
                            Acumchl += (ColorTPixel.B / 255) ^ 2.2
                        End If

                        'Modificar Prof
                        Prof = New Complex(Prof.Real, Prof.Imag - DifJH)

                    Next

                    'Cambiar la parte real
                    Prof = New Complex(Prof.Real + DifJB, ProfF.Imag)

                Next

                'promediar
                Acumchj /= MUltP ^ 2
                Acumchk /= MUltP ^ 2
                Acumchl /= MUltP ^ 2

                ' Inverse gamma.
                Acumchj = Acumchj ^ (1 / 2.2) * 255
                Acumchk = Acumchk ^ (1 / 2.2) * 255
                Acumchl = Acumchl ^ (1 / 2.2) * 255

                ' Pixel written.
                PBVis.SetPixel(H, W, Color.FromArgb(CInt(Acumchj), CInt(Acumchk), CInt(Acumchl)))

                ProfF = New Complex(ProfF.Real, ProfF.Imag - Jh)

            Next

            ' Column advance.
            ProfF = New Complex(ProfF.Real + Jw, 2)

        Next

    End Sub

    ''' <summary>
    ''' Ship step with box intersection. After the fold, power and subtraction, each new value is
    ''' tested against the box, and the first hit ends the orbit and picks its colour through
    ''' InclColB.
    ''' </summary>
    Private Sub CalcShipCM()

        'Calcular SHIP color por interseccion ******************************************************

        Dim NIter As Integer = 0
        ' Pitch from the current bitmap.
        Dim Jw As Double = 4 / (PBVis.Width - 1)
        Dim Jh As Double = 4 / (PBVis.Height - 1)
        Dim ProfF As New Complex(-2, 2)
        Dim PforF As New Complex(ProfF.Real, ProfF.Imag)
        Dim MUltP As Integer = 1
        Dim Prof As New Complex(0, 0)
        Dim DifJB As Double = Jw / MUltP
        Dim DifJH As Double = Jh / MUltP
        Dim Acumchj As Double = 0
        Dim Acumchk As Double = 0
        Dim Acumchl As Double = 0
        ' Starts as a miss.
        Dim Com As New Point(-1, 0) 'coordenada del punto de interseccion
        Dim ColorTPixel As Color = Color.Black

        For H As Integer = 0 To PBVis.Width - 1

            For W As Integer = 0 To PBVis.Height - 1

                'Profundidad de cada punto
                Prof = ProfF
                Acumchj = 0
                Acumchk = 0
                Acumchl = 0

                For U As Integer = 0 To MUltP - 1

                    For V As Integer = 0 To MUltP - 1

                        ' Message processing per sample.
                        My.Application.DoEvents()
                        PforF = RootLocator.Evaluate(An, Prof)
                        NIter = 0
                        ' Per-sample hit reset.
                        Com.X = -1
                        ' Loops while inside radius 2, with no hit yet, and below HNI steps.
                        Do While NIter < HNI AndAlso (PforF.Modulus <= 2 AndAlso Com.X = -1)
                            ' Fold into the first quadrant.
                            PforF = New Complex(Math.Abs(PforF.Real), Math.Abs(PforF.Imag))
                            ' Power step, then subtraction of the cursor constant.
                            PforF = Complex.Pow(PforF, RCons) - Centro
                            ' The box is tested after the subtraction, on the value the next step
                            ' would fold.
                            Com = CompCajaF(PforF)
                            NIter += 1
                        Loop

                        'Sumar los colores
                        If NIter = HNI Then
                            ' Inner colour at the cap.
                            Acumchj += (ColorV.R / 255) ^ 2.2
                            Acumchk += (ColorV.G / 255) ^ 2.2
                            Acumchl += (ColorV.B / 255) ^ 2.2
                        Else
                            ' Box or no-hit colour.
                            ColorTPixel = InclColB(Com, NIter)
                            Acumchj += (ColorTPixel.R / 255) ^ 2.2
                            Acumchk += (ColorTPixel.G / 255) ^ 2.2
                            Acumchl += (ColorTPixel.B / 255) ^ 2.2
                        End If

                        'Modificar Prof
                        Prof = New Complex(Prof.Real, Prof.Imag - DifJH)

                    Next

                    'Cambiar la parte real
                    Prof = New Complex(Prof.Real + DifJB, ProfF.Imag)

                Next

                'promediar
                Acumchj /= MUltP ^ 2
                Acumchk /= MUltP ^ 2
                Acumchl /= MUltP ^ 2

                ' Inverse gamma.
                Acumchj = Acumchj ^ (1 / 2.2) * 255
                Acumchk = Acumchk ^ (1 / 2.2) * 255
                Acumchl = Acumchl ^ (1 / 2.2) * 255

                ' Pixel written.
                PBVis.SetPixel(H, W, Color.FromArgb(CInt(Acumchj), CInt(Acumchk), CInt(Acumchl)))

                ProfF = New Complex(ProfF.Real, ProfF.Imag - Jh)

            Next

            ' Column advance.
            ProfF = New Complex(ProfF.Real + Jw, 2)

        Next

    End Sub

    ''' <summary>
    ''' Ship step with the start passed through Complex.Invert; otherwise identical to CalcShipM.
    ''' </summary>
    Private Sub CalcShipMI()

        'Calcular SHIP invertido *******************************************************************

        Dim NIter As Integer = 0
        ' Pitch over Width - 1 steps.
        Dim Jw As Double = 4 / (PBVis.Width - 1)
        Dim Jh As Double = 4 / (PBVis.Height - 1)
        Dim ProfF As New Complex(-2, 2)
        Dim PforF As New Complex(ProfF.Real, ProfF.Imag)
        Dim MUltP As Integer = 1
        Dim Prof As New Complex(0, 0)
        Dim DifJB As Double = Jw / MUltP
        Dim DifJH As Double = Jh / MUltP
        Dim Acumchj As Double = 0
        Dim Acumchk As Double = 0
        Dim Acumchl As Double = 0
        Dim ColorTPixel As Color = Nothing

        For H As Integer = 0 To PBVis.Width - 1

            For W As Integer = 0 To PBVis.Height - 1

                'Profundidad de cada punto
                Prof = ProfF
                Acumchj = 0
                Acumchk = 0
                Acumchl = 0

                For U As Integer = 0 To MUltP - 1

                    For V As Integer = 0 To MUltP - 1

                        ' Keeps the window responsive.
                        My.Application.DoEvents()
                        ' Inverted start value.
                        PforF = Complex.Invert(RootLocator.Evaluate(An, Prof))
                        NIter = 0
                        ' Same escape test as CalcShipM.
                        Do While NIter < HNI AndAlso PforF.Modulus <= 2
                            ' Absolute values of both parts.
                            PforF = New Complex(Math.Abs(PforF.Real), Math.Abs(PforF.Imag))
                            ' Power, then subtraction of the constant.
                            PforF = Complex.Pow(PforF, RCons) - Centro
                            NIter += 1
                        Loop

                        'Sumar los colores
                        If NIter = HNI Then
                            ' Cap reached: ColorV.
                            Acumchj += (ColorV.R / 255) ^ 2.2
                            Acumchk += (ColorV.G / 255) ^ 2.2
                            Acumchl += (ColorV.B / 255) ^ 2.2
                        Else
                            ' Escaped: palette entry for the count.
                            ColorTPixel = ColorPalettes.GetWrappedColor(PalColM.getColor(), NIter Mod PalColM.Num, W0)
                            Acumchj += (ColorTPixel.R / 255) ^ 2.2
                            Acumchk += (ColorTPixel.G / 255) ^ 2.2
                            Acumchl += (ColorTPixel.B / 255) ^ 2.2
                        End If

                        'Modificar Prof
                        Prof = New Complex(Prof.Real, Prof.Imag - DifJH)

                    Next

                    'Cambiar la parte real
                    Prof = New Complex(Prof.Real + DifJB, ProfF.Imag)

                Next

                'promediar
                Acumchj /= MUltP ^ 2
                Acumchk /= MUltP ^ 2
                Acumchl /= MUltP ^ 2

                ' Inverse gamma.
                Acumchj = Acumchj ^ (1 / 2.2) * 255
                Acumchk = Acumchk ^ (1 / 2.2) * 255
                Acumchl = Acumchl ^ (1 / 2.2) * 255

                ' Pixel written.
                PBVis.SetPixel(H, W, Color.FromArgb(CInt(Acumchj), CInt(Acumchk), CInt(Acumchl)))

                ProfF = New Complex(ProfF.Real, ProfF.Imag - Jh)

            Next

            ' Column advance.
            ProfF = New Complex(ProfF.Real + Jw, 2)

        Next

    End Sub

    ''' <summary>
    ''' Ship step with inverted start and box intersection; it ends on escape, hit or HNI and
    ''' colours through InclColB.
    ''' </summary>
    Private Sub CalcShipCMI()

        'Calcular SHIP invertido color por interseccion ********************************************

        Dim NIter As Integer = 0
        ' Pitch from the current bitmap.
        Dim Jw As Double = 4 / (PBVis.Width - 1)
        Dim Jh As Double = 4 / (PBVis.Height - 1)
        Dim ProfF As New Complex(-2, 2)
        Dim PforF As New Complex(ProfF.Real, ProfF.Imag)
        Dim MUltP As Integer = 1
        Dim Prof As New Complex(0, 0)
        Dim DifJB As Double = Jw / MUltP
        Dim DifJH As Double = Jh / MUltP
        Dim Acumchj As Double = 0
        Dim Acumchk As Double = 0
        Dim Acumchl As Double = 0
        ' Starts as a miss.
        Dim Com As New Point(-1, 0) 'coordenada del punto de interseccion
        Dim ColorTPixel As Color = Color.Black

        For H As Integer = 0 To PBVis.Width - 1

            For W As Integer = 0 To PBVis.Height - 1

                'Profundidad de cada punto
                Prof = ProfF
                Acumchj = 0
                Acumchk = 0
                Acumchl = 0

                For U As Integer = 0 To MUltP - 1

                    For V As Integer = 0 To MUltP - 1

                        ' Per-sample DoEvents.
                        My.Application.DoEvents()
                        ' Inverted start value.
                        PforF = Complex.Invert(RootLocator.Evaluate(An, Prof))
                        NIter = 0
                        ' Hit state cleared for this orbit.
                        Com.X = -1
                        ' Exits on escape, hit or cap.
                        Do While NIter < HNI AndAlso (PforF.Modulus <= 2 AndAlso Com.X = -1)
                            ' Fold.
                            PforF = New Complex(Math.Abs(PforF.Real), Math.Abs(PforF.Imag))
                            ' Power step and subtraction.
                            PforF = Complex.Pow(PforF, RCons) - Centro
                            ' Box test on the new value.
                            Com = CompCajaF(PforF)
                            NIter += 1
                        Loop

                        'Sumar los colores
                        If NIter = HNI Then
                            ' Inner colour when the count reaches HNI.
                            Acumchj += (ColorV.R / 255) ^ 2.2
                            Acumchk += (ColorV.G / 255) ^ 2.2
                            Acumchl += (ColorV.B / 255) ^ 2.2
                        Else
                            ' InclColB decides from the final Com and NIter.
                            ColorTPixel = InclColB(Com, NIter)
                            Acumchj += (ColorTPixel.R / 255) ^ 2.2
                            Acumchk += (ColorTPixel.G / 255) ^ 2.2
                            Acumchl += (ColorTPixel.B / 255) ^ 2.2
                        End If

                        'Modificar Prof
                        Prof = New Complex(Prof.Real, Prof.Imag - DifJH)

                    Next

                    'Cambiar la parte real
                    Prof = New Complex(Prof.Real + DifJB, ProfF.Imag)

                Next

                'promediar
                Acumchj /= MUltP ^ 2
                Acumchk /= MUltP ^ 2
                Acumchl /= MUltP ^ 2

                ' Inverse gamma.
                Acumchj = Acumchj ^ (1 / 2.2) * 255
                Acumchk = Acumchk ^ (1 / 2.2) * 255
                Acumchl = Acumchl ^ (1 / 2.2) * 255

                ' Pixel written.
                PBVis.SetPixel(H, W, Color.FromArgb(CInt(Acumchj), CInt(Acumchk), CInt(Acumchl)))

                ProfF = New Complex(ProfF.Real, ProfF.Imag - Jh)

            Next

            ' Column advance.
            ProfF = New Complex(ProfF.Real + Jw, 2)

        Next

    End Sub

#End Region

#Region "Algoritmos de iteracion"

    ''' <summary>
    ''' Nova iteration on f(z) = z^RCons − 1 with a Halley step. Each pass computes f, f' and f'',
    ''' takes the Halley step times Desp plus Centro, and subtracts it from z. The loop runs until
    ''' the step is small or HNI passes are used. Converged samples are coloured by pass count from
    ''' PalColM, and the others get ColorV.
    ''' </summary>
    Private Sub CalcNm()

        'Calcula NOVA HALLEY*******************************************************************************

        Dim NIter As Integer = 0
        ' Pitch over Width - 1 steps, as in the escape-time routines.
        Dim Jw As Double = 4 / (PBVis.Width - 1)
        Dim Jh As Double = 4 / (PBVis.Height - 1)
        ' Same top-left start at (-2, 2).
        Dim ProfF As New Complex(-2, 2)
        Dim PforF As New Complex(ProfF.Real, ProfF.Imag)
        Dim Paso As New Complex(0, 0)
        Dim Fz As New Complex(0, 0)
        Dim Dz As New Complex(0, 0)
        Dim D2z As New Complex(0, 0)
        ' One sample per pixel.
        Dim MultP As Integer = 1
        Dim Prof As New Complex(0, 0)
        Dim DifJW As Double = Jw / MultP
        Dim DifJH As Double = Jh / MultP
        ' Linear-light sums for the pixel.
        Dim SumaR As Double = 0
        Dim SumaG As Double = 0
        Dim SumaB As Double = 0
        Dim ColorTPixel As Color = Nothing

        ' Columns left to right.
        For H As Integer = 0 To PBVis.Width - 1

            For W As Integer = 0 To PBVis.Height - 1

                'Calcular el color del punto
                Prof = ProfF
                SumaR = 0
                SumaG = 0
                SumaB = 0

                For U As Integer = 0 To MultP - 1

                    For V As Integer = 0 To MultP - 1

                        ' Per-sample DoEvents.
                        My.Application.DoEvents()
                        ' Start value for Newton-type iteration.
                        PforF = RootLocator.Evaluate(An, Prof)
                        NIter = 0
                        ' The test sits at the end, so at least one step runs. The loop stops once
                        ' |Paso|² is at or below the threshold, that is, once |Paso| is about
                        ' 3.2e-4 or less.
                        Do
                            ' Counting at the top means a sample that converges on its first pass
                            ' ends with NIter 1.
                            NIter += 1
                            ' When the cap is passed, the count is set back to HNI before leaving,
                            ' so non-converged samples end with exactly HNI, like the escape-time
                            ' routines.
                            If NIter > HNI Then
                                NIter -= 1
                                Exit Do
                            End If
                            ' f(z) = z^RCons − 1.
                            Fz = Complex.Pow(PforF, RCons) - Complex.One
                            ' f'(z) = RCons · z^(RCons − 1).
                            Dz = Complex.Pow(PforF, RCons - 1) * New Complex(RCons, 0)
                            ' f''(z) = RCons · (RCons − 1) · z^(RCons − 2).
                            D2z = Complex.Pow(PforF, RCons - 2) * New Complex(RCons * (RCons - 1), 0)
                            ' Halley step 2ff' / (2f'² − ff''). Example with RCons 2 at z = 2: f =
                            ' 3, f' = 4, f'' = 2, giving 24 / 26 ≈ 0.923, so z becomes about 1.077
                            ' when Desp is 1 and Centro is 0. With a non-zero Centro, convergence
                            ' means the relaxed Halley term cancels Centro, not that f reaches
                            ' zero.
                            Paso = Fz * Dz * New Complex(2, 0) / (Complex.Pow(Dz, 2.0) * New Complex(2, 0) - Fz * D2z) * Desp + Centro
                            ' The step is subtracted, so a zero step leaves z fixed and ends the
                            ' loop.
                            PforF -= Paso
                        Loop While Paso.Modulus ^ 2 > 1.0000000116860974E-07

                        'Sumar los colores
                        If NIter = HNI Then
                            ' Not converged within HNI passes: inner colour.
                            SumaR += (ColorV.R / 255) ^ 2.2
                            SumaG += (ColorV.G / 255) ^ 2.2
                            SumaB += (ColorV.B / 255) ^ 2.2
                        Else
                            ' Converged: the palette colour for the pass count.
                            ColorTPixel = ColorPalettes.GetWrappedColor(PalColM.getColor(), NIter Mod PalColM.Num, W0)
                            SumaR += (ColorTPixel.R / 255) ^ 2.2
                            SumaG += (ColorTPixel.G / 255) ^ 2.2
                            SumaB += (ColorTPixel.B / 255) ^ 2.2
                        End If

                        ' Sub-sample step down; with one sample it only affects the unused next
                        ' sample.
                        Prof = New Complex(Prof.Real, Prof.Imag - DifJH)

                    Next

                    ' Sub-sample step across, back to the sample top.
                    Prof = New Complex(Prof.Real + DifJW, ProfF.Imag)

                Next

                'promediar 
                SumaR /= MultP ^ 2
                ' Averaged over one sample.
                SumaG /= MultP ^ 2
                SumaB /= MultP ^ 2

                ' Inverse gamma.
                SumaR = SumaR ^ (1 / 2.2) * 255
                SumaG = SumaG ^ (1 / 2.2) * 255
                SumaB = SumaB ^ (1 / 2.2) * 255

                ' Pixel written.
                PBVis.SetPixel(H, W, Color.FromArgb(CInt(SumaR), CInt(SumaG), CInt(SumaB)))

                ' Next row.
                ProfF = New Complex(ProfF.Real, ProfF.Imag - Jh)

            Next

            ' Next column.
            ProfF = New Complex(ProfF.Real + Jw, 2)

        Next

    End Sub

    ''' <summary>
    ''' Nova Halley iteration with the start passed through Complex.Invert; the step, stop rule and
    ''' colouring match CalcNm.
    ''' </summary>
    Private Sub CalcNmI()

        'Calcula NOVA HALLEY invertido*********************************************************************

        Dim NIter As Integer = 0
        ' Pitch over Width - 1 steps.
        Dim Jw As Double = 4 / (PBVis.Width - 1)
        Dim Jh As Double = 4 / (PBVis.Height - 1)
        Dim ProfF As New Complex(-2, 2)
        Dim PforF As New Complex(ProfF.Real, ProfF.Imag)
        Dim Paso As New Complex(0, 0)
        Dim Fz As New Complex(0, 0)
        Dim Dz As New Complex(0, 0)
        Dim D2z As New Complex(0, 0)
        Dim MultP As Integer = 1
        Dim Prof As New Complex(0, 0)
        Dim DifJW As Double = Jw / MultP
        Dim DifJH As Double = Jh / MultP
        Dim SumaR As Double = 0
        Dim SumaG As Double = 0
        Dim SumaB As Double = 0
        Dim ColorTPixel As Color = Nothing

        For H As Integer = 0 To PBVis.Width - 1

            For W As Integer = 0 To PBVis.Height - 1

                'Calcular el color del punto
                Prof = ProfF
                SumaR = 0
                SumaG = 0
                SumaB = 0

                For U As Integer = 0 To MultP - 1

                    For V As Integer = 0 To MultP - 1

                        ' Keeps the UI responsive.
                        My.Application.DoEvents()
                        ' Inverted start value.
                        PforF = Complex.Invert(RootLocator.Evaluate(An, Prof))
                        NIter = 0
                        ' Post-tested loop: at least one pass per sample.
                        Do
                            NIter += 1
                            ' Caps the count at exactly HNI.
                            If NIter > HNI Then
                                NIter -= 1
                                Exit Do
                            End If
                            ' f(z) for the configured exponent.
                            Fz = Complex.Pow(PforF, RCons) - Complex.One
                            ' First derivative.
                            Dz = Complex.Pow(PforF, RCons - 1) * New Complex(RCons, 0)
                            ' Second derivative.
                            D2z = Complex.Pow(PforF, RCons - 2) * New Complex(RCons * (RCons - 1), 0)
                            ' Relaxed Halley step plus the cursor constant.
                            Paso = Fz * Dz * New Complex(2, 0) / (Complex.Pow(Dz, 2.0) * New Complex(2, 0) - Fz * D2z) * Desp + Centro
                            ' Applies the step.
                            PforF -= Paso
                        Loop While Paso.Modulus ^ 2 > 1.0000000116860974E-07

                        'Sumar los colores
                        If NIter = HNI Then
                            ' No convergence: ColorV.
                            SumaR += (ColorV.R / 255) ^ 2.2
                            SumaG += (ColorV.G / 255) ^ 2.2
                            SumaB += (ColorV.B / 255) ^ 2.2
                        Else
                            ' Convergence: pass count through the palette.
                            ColorTPixel = ColorPalettes.GetWrappedColor(PalColM.getColor(), NIter Mod PalColM.Num, W0)
                            SumaR += (ColorTPixel.R / 255) ^ 2.2
                            SumaG += (ColorTPixel.G / 255) ^ 2.2
                            SumaB += (ColorTPixel.B / 255) ^ 2.2
                        End If

                        Prof = New Complex(Prof.Real, Prof.Imag - DifJH)

                    Next

                    Prof = New Complex(Prof.Real + DifJW, ProfF.Imag)

                Next

                'promediar 
                SumaR /= MultP ^ 2
                SumaG /= MultP ^ 2
                SumaB /= MultP ^ 2

                ' Inverse gamma.
                SumaR = SumaR ^ (1 / 2.2) * 255
                SumaG = SumaG ^ (1 / 2.2) * 255
                SumaB = SumaB ^ (1 / 2.2) * 255

                ' Pixel written.
                PBVis.SetPixel(H, W, Color.FromArgb(CInt(SumaR), CInt(SumaG), CInt(SumaB)))

                ProfF = New Complex(ProfF.Real, ProfF.Imag - Jh)

            Next

            ' Column advance.
            ProfF = New Complex(ProfF.Real + Jw, 2)

        Next

    End Sub

    ''' <summary>
    ''' Nova Halley iteration with box intersection. The loop ends on convergence, on HNI passes, or
    ''' as soon as the new z lands in the box, and the final Com and count are resolved by InclColB.
    ''' </summary>
    Private Sub CalcNmC()

        'Calcula NOVA HALLEY color por interseccion********************************************************

        Dim NIter As Integer = 0
        ' Pitch from the current bitmap.
        Dim Jw As Double = 4 / (PBVis.Width - 1)
        Dim Jh As Double = 4 / (PBVis.Height - 1)
        Dim ProfF As New Complex(-2, 2)
        Dim PforF As New Complex(ProfF.Real, ProfF.Imag)
        Dim Paso As New Complex(0, 0)
        Dim Fz As New Complex(0, 0)
        Dim Dz As New Complex(0, 0)
        Dim D2z As New Complex(0, 0)
        Dim MultP As Integer = 1
        Dim Prof As New Complex(0, 0)
        Dim DifJW As Double = Jw / MultP
        Dim DifJH As Double = Jh / MultP
        Dim SumaR As Double = 0
        Dim SumaG As Double = 0
        Dim SumaB As Double = 0
        ' Starts as a miss.
        Dim Com As New Point(-1, 0)
        Dim ColorTPixel As Color = Color.Black

        For H As Integer = 0 To PBVis.Width - 1

            For W As Integer = 0 To PBVis.Height - 1

                'Calcular el color del punto
                Prof = ProfF
                SumaR = 0
                SumaG = 0
                SumaB = 0

                For U As Integer = 0 To MultP - 1

                    For V As Integer = 0 To MultP - 1

                        ' Per-sample DoEvents.
                        My.Application.DoEvents()
                        PforF = RootLocator.Evaluate(An, Prof)
                        NIter = 0
                        ' No hit yet for this orbit.
                        Com.X = -1
                        ' Both conditions sit at the end of the loop: it continues only while the
                        ' step is large and no hit has occurred.
                        Do
                            NIter += 1
                            ' The cap keeps NIter at HNI, which selects ColorV below.
                            If NIter > HNI Then
                                NIter -= 1
                                Exit Do
                            End If
                            ' f, f' and f'' for the Halley step, as in CalcNm.
                            Fz = Complex.Pow(PforF, RCons) - Complex.One
                            Dz = Complex.Pow(PforF, RCons - 1) * New Complex(RCons, 0)
                            D2z = Complex.Pow(PforF, RCons - 2) * New Complex(RCons * (RCons - 1), 0)
                            ' Relaxed Halley step with the cursor constant.
                            Paso = Fz * Dz * New Complex(2, 0) / (Complex.Pow(Dz, 2.0) * New Complex(2, 0) - Fz * D2z) * Desp + Centro
                            ' Applies the step before the box test.
                            PforF -= Paso
                            ' A hit ends the loop after this pass even if the step is still large.
                            Com = CompCajaF(PforF)
                        Loop While Paso.Modulus ^ 2 > 1.0000000116860974E-07 AndAlso Com.X = -1

                        'Sumar los colores
                        If NIter = HNI Then
                            ' Cap reached: inner colour.
                            SumaR += (ColorV.R / 255) ^ 2.2
                            SumaG += (ColorV.G / 255) ^ 2.2
                            SumaB += (ColorV.B / 255) ^ 2.2
                        Else
                            ' A hit gives the box colour; convergence without a hit gives the
                            ' no-hit colour for the pass count.
                            ColorTPixel = InclColB(Com, NIter)
                            SumaR += (ColorTPixel.R / 255) ^ 2.2
                            SumaG += (ColorTPixel.G / 255) ^ 2.2
                            SumaB += (ColorTPixel.B / 255) ^ 2.2
                        End If

                        Prof = New Complex(Prof.Real, Prof.Imag - DifJH)

                    Next

                    Prof = New Complex(Prof.Real + DifJW, ProfF.Imag)

                Next

                'promediar 
                SumaR /= MultP ^ 2
                SumaG /= MultP ^ 2
                SumaB /= MultP ^ 2

                ' Inverse gamma.
                SumaR = SumaR ^ (1 / 2.2) * 255
                SumaG = SumaG ^ (1 / 2.2) * 255
                SumaB = SumaB ^ (1 / 2.2) * 255

                ' Pixel written.
                PBVis.SetPixel(H, W, Color.FromArgb(CInt(SumaR), CInt(SumaG), CInt(SumaB)))

                ProfF = New Complex(ProfF.Real, ProfF.Imag - Jh)

            Next

            ' Column advance.
            ProfF = New Complex(ProfF.Real + Jw, 2)

        Next

    End Sub

    ''' <summary>
    ''' Nova Halley iteration with inverted start and box intersection, combining CalcNmI's start
    ''' with CalcNmC's exits.
    ''' </summary>
    Private Sub CalcNmCI()

        'Calcula NOVA HALLEY invertido color por interseccion**********************************************

        Dim NIter As Integer = 0
        ' Pitch over Width - 1 steps.
        Dim Jw As Double = 4 / (PBVis.Width - 1)
        Dim Jh As Double = 4 / (PBVis.Height - 1)
        Dim ProfF As New Complex(-2, 2)
        Dim PforF As New Complex(ProfF.Real, ProfF.Imag)
        Dim Paso As New Complex(0, 0)
        Dim Fz As New Complex(0, 0)
        Dim Dz As New Complex(0, 0)
        Dim D2z As New Complex(0, 0)
        Dim MultP As Integer = 1
        Dim Prof As New Complex(0, 0)
        Dim DifJW As Double = Jw / MultP
        Dim DifJH As Double = Jh / MultP
        Dim SumaR As Double = 0
        Dim SumaG As Double = 0
        Dim SumaB As Double = 0
        Dim Com As New Point(-1, 0)
        Dim ColorTPixel As Color = Color.Black

        For H As Integer = 0 To PBVis.Width - 1

            For W As Integer = 0 To PBVis.Height - 1

                'Calcular el color del punto
                Prof = ProfF
                SumaR = 0
                SumaG = 0
                SumaB = 0

                For U As Integer = 0 To MultP - 1

                    For V As Integer = 0 To MultP - 1

                        ' Per-sample DoEvents.
                        My.Application.DoEvents()
                        ' Inverted start value.
                        PforF = Complex.Invert(RootLocator.Evaluate(An, Prof))
                        NIter = 0
                        ' Hit reset.
                        Com.X = -1
                        Do
                            NIter += 1
                            ' Caps the count at HNI.
                            If NIter > HNI Then
                                NIter -= 1
                                Exit Do
                            End If
                            ' f(z) = z^RCons − 1.
                            Fz = Complex.Pow(PforF, RCons) - Complex.One
                            Dz = Complex.Pow(PforF, RCons - 1) * New Complex(RCons, 0)
                            D2z = Complex.Pow(PforF, RCons - 2) * New Complex(RCons * (RCons - 1), 0)
                            ' Halley step, relaxed and shifted.
                            Paso = Fz * Dz * New Complex(2, 0) / (Complex.Pow(Dz, 2.0) * New Complex(2, 0) - Fz * D2z) * Desp + Centro
                            PforF -= Paso
                            ' Box test after each step.
                            Com = CompCajaF(PforF)
                        Loop While Paso.Modulus ^ 2 > 1.0000000116860974E-07 AndAlso Com.X = -1

                        'Sumar los colores
                        If NIter = HNI Then
                            ' Cap: ColorV.
                            SumaR += (ColorV.R / 255) ^ 2.2
                            SumaG += (ColorV.G / 255) ^ 2.2
                            SumaB += (ColorV.B / 255) ^ 2.2
                        Else
                            ' Hit or no-hit colour from InclColB.
                            ColorTPixel = InclColB(Com, NIter)
                            SumaR += (ColorTPixel.R / 255) ^ 2.2
                            SumaG += (ColorTPixel.G / 255) ^ 2.2
                            SumaB += (ColorTPixel.B / 255) ^ 2.2
                        End If

                        Prof = New Complex(Prof.Real, Prof.Imag - DifJH)

                    Next

                    Prof = New Complex(Prof.Real + DifJW, ProfF.Imag)

                Next

                'promediar 
                SumaR /= MultP ^ 2
                SumaG /= MultP ^ 2
                SumaB /= MultP ^ 2

                ' Inverse gamma.
                SumaR = SumaR ^ (1 / 2.2) * 255
                SumaG = SumaG ^ (1 / 2.2) * 255
                SumaB = SumaB ^ (1 / 2.2) * 255

                ' Pixel written.
                PBVis.SetPixel(H, W, Color.FromArgb(CInt(SumaR), CInt(SumaG), CInt(SumaB)))

                ProfF = New Complex(ProfF.Real, ProfF.Imag - Jh)

            Next

            ' Column advance.
            ProfF = New Complex(ProfF.Real + Jw, 2)

        Next

    End Sub

    ''' <summary>
    ''' Nova iteration with the step f/f' · (1 + ff'' / (2f'²)), the Newton step with a second-order
    ''' correction. The loop structure, cap and colouring match CalcNm.
    ''' </summary>
    Private Sub CalcNmO()

        'Calcula NOVA variante HO**************************************************************************

        Dim NIter As Integer = 0
        ' Pitch over Width - 1 steps.
        Dim Jw As Double = 4 / (PBVis.Width - 1)
        Dim Jh As Double = 4 / (PBVis.Height - 1)
        Dim ProfF As New Complex(-2, 2)
        Dim PforF As New Complex(ProfF.Real, ProfF.Imag)
        Dim Paso As New Complex(0, 0)
        Dim Fz As New Complex(0, 0)
        Dim Dz As New Complex(0, 0)
        Dim D2z As New Complex(0, 0)
        Dim MultP As Integer = 1
        Dim Prof As New Complex(0, 0)
        Dim DifJW As Double = Jw / MultP
        Dim DifJH As Double = Jh / MultP
        Dim SumaR As Double = 0
        Dim SumaG As Double = 0
        Dim SumaB As Double = 0
        Dim ColorTPixel As Color = Nothing

        For H As Integer = 0 To PBVis.Width - 1

            For W As Integer = 0 To PBVis.Height - 1

                'Calcular el color del punto
                Prof = ProfF
                SumaR = 0
                SumaG = 0
                SumaB = 0

                For U As Integer = 0 To MultP - 1

                    For V As Integer = 0 To MultP - 1

                        ' Per-sample DoEvents.
                        My.Application.DoEvents()
                        ' Start value.
                        PforF = RootLocator.Evaluate(An, Prof)
                        NIter = 0
                        ' Post-tested loop with the same threshold as the other Nova routines.
                        Do
                            NIter += 1
                            ' Count held at HNI on the cap.
                            If NIter > HNI Then
                                NIter -= 1
                                Exit Do
                            End If
                            ' f(z).
                            Fz = Complex.Pow(PforF, RCons) - Complex.One
                            ' f'(z).
                            Dz = Complex.Pow(PforF, RCons - 1) * New Complex(RCons, 0)
                            ' f''(z).
                            D2z = Complex.Pow(PforF, RCons - 2) * New Complex(RCons * (RCons - 1), 0)
                            ' Example with RCons 2 at z = 2: f/f' = 0.75 and the factor is 1 + 3·2
                            ' / (2·16) = 1.1875, so the step is about 0.891 and z becomes about
                            ' 1.109 when Desp is 1 and Centro is 0.
                            Paso = Fz / Dz * (New Complex(1, 0) + Fz * D2z / (New Complex(2, 0) * Complex.Pow(Dz, 2.0))) * Desp + Centro
                            ' Subtracts the step.
                            PforF -= Paso
                        Loop While Paso.Modulus ^ 2 > 1.0000000116860974E-07

                        'Sumar los colores
                        If NIter = HNI Then
                            ' Inner colour when there is no convergence.
                            SumaR += (ColorV.R / 255) ^ 2.2
                            SumaG += (ColorV.G / 255) ^ 2.2
                            SumaB += (ColorV.B / 255) ^ 2.2
                        Else
                            ' Palette colour for the pass count.
                            ColorTPixel = ColorPalettes.GetWrappedColor(PalColM.getColor(), NIter Mod PalColM.Num, W0)
                            SumaR += (ColorTPixel.R / 255) ^ 2.2
                            SumaG += (ColorTPixel.G / 255) ^ 2.2
                            SumaB += (ColorTPixel.B / 255) ^ 2.2
                        End If

                        Prof = New Complex(Prof.Real, Prof.Imag - DifJH)

                    Next

                    Prof = New Complex(Prof.Real + DifJW, ProfF.Imag)

                Next

                'promediar 
                SumaR /= MultP ^ 2
                SumaG /= MultP ^ 2
                SumaB /= MultP ^ 2

                ' Inverse gamma.
                SumaR = SumaR ^ (1 / 2.2) * 255
                SumaG = SumaG ^ (1 / 2.2) * 255
                SumaB = SumaB ^ (1 / 2.2) * 255

                ' Pixel written.
                PBVis.SetPixel(H, W, Color.FromArgb(CInt(SumaR), CInt(SumaG), CInt(SumaB)))

                ProfF = New Complex(ProfF.Real, ProfF.Imag - Jh)

            Next

            ' Column advance.
            ProfF = New Complex(ProfF.Real + Jw, 2)

        Next

    End Sub

    ''' <summary>
    ''' The HO Nova step with box intersection. The orbit stops on convergence, on a hit or at HNI,
    ''' and InclColB colours the result.
    ''' </summary>
    Private Sub CalcNmCO()

        'Calcula NOVA variante HO color por interseccion***************************************************

        Dim NIter As Integer = 0
        ' Pitch from the current bitmap.
        Dim Jw As Double = 4 / (PBVis.Width - 1)
        Dim Jh As Double = 4 / (PBVis.Height - 1)
        Dim ProfF As New Complex(-2, 2)
        Dim PforF As New Complex(ProfF.Real, ProfF.Imag)
        Dim Paso As New Complex(0, 0)
        Dim Fz As New Complex(0, 0)
        Dim Dz As New Complex(0, 0)
        Dim D2z As New Complex(0, 0)
        Dim MultP As Integer = 1
        Dim Prof As New Complex(0, 0)
        Dim DifJW As Double = Jw / MultP
        Dim DifJH As Double = Jh / MultP
        Dim SumaR As Double = 0
        Dim SumaG As Double = 0
        Dim SumaB As Double = 0
        ' Starts as a miss.
        Dim Com As New Point(-1, 0)
        Dim ColorTPixel As Color = Color.Black

        For H As Integer = 0 To PBVis.Width - 1

            For W As Integer = 0 To PBVis.Height - 1

                'Calcular el color del punto
                Prof = ProfF
                SumaR = 0
                SumaG = 0
                SumaB = 0

                For U As Integer = 0 To MultP - 1

                    For V As Integer = 0 To MultP - 1

                        ' Per-sample DoEvents.
                        My.Application.DoEvents()
                        PforF = RootLocator.Evaluate(An, Prof)
                        NIter = 0
                        ' Hit reset for this orbit.
                        Com.X = -1
                        Do
                            NIter += 1
                            ' Cap at HNI.
                            If NIter > HNI Then
                                NIter -= 1
                                Exit Do
                            End If
                            ' f, f' and f'' as in CalcNmO.
                            Fz = Complex.Pow(PforF, RCons) - Complex.One
                            Dz = Complex.Pow(PforF, RCons - 1) * New Complex(RCons, 0)
                            D2z = Complex.Pow(PforF, RCons - 2) * New Complex(RCons * (RCons - 1), 0)
                            ' Corrected Newton step, relaxed and shifted by Centro.
                            Paso = Fz / Dz * (New Complex(1, 0) + Fz * D2z / (New Complex(2, 0) * Complex.Pow(Dz, 2.0))) * Desp + Centro
                            PforF -= Paso
                            ' Box test on the updated z.
                            Com = CompCajaF(PforF)
                        Loop While Paso.Modulus ^ 2 > 1.0000000116860974E-07 AndAlso Com.X = -1

                        'Sumar los colores
                        If NIter = HNI Then
                            ' Cap: ColorV.
                            SumaR += (ColorV.R / 255) ^ 2.2
                            SumaG += (ColorV.G / 255) ^ 2.2
                            SumaB += (ColorV.B / 255) ^ 2.2
                        Else
                            ' The final Com chooses between the box colour and the no-hit colour.
                            ColorTPixel = InclColB(Com, NIter)
                            SumaR += (ColorTPixel.R / 255) ^ 2.2
                            SumaG += (ColorTPixel.G / 255) ^ 2.2
                            SumaB += (ColorTPixel.B / 255) ^ 2.2
                        End If

                        Prof = New Complex(Prof.Real, Prof.Imag - DifJH)

                    Next

                    Prof = New Complex(Prof.Real + DifJW, ProfF.Imag)

                Next

                'promediar 
                SumaR /= MultP ^ 2
                SumaG /= MultP ^ 2
                SumaB /= MultP ^ 2

                ' Inverse gamma.
                SumaR = SumaR ^ (1 / 2.2) * 255
                SumaG = SumaG ^ (1 / 2.2) * 255
                SumaB = SumaB ^ (1 / 2.2) * 255

                ' Pixel written.
                PBVis.SetPixel(H, W, Color.FromArgb(CInt(SumaR), CInt(SumaG), CInt(SumaB)))

                ProfF = New Complex(ProfF.Real, ProfF.Imag - Jh)

            Next

            ' Column advance.
            ProfF = New Complex(ProfF.Real + Jw, 2)

        Next

    End Sub

    ''' <summary>
    ''' The HO Nova step with the start passed through Complex.Invert; otherwise the same as
    ''' CalcNmO.
    ''' </summary>
    Private Sub CalcNmOI()

        'Calcula NOVA variante HO invertido****************************************************************

        Dim NIter As Integer = 0
        ' Pitch over Width - 1 steps.
        Dim Jw As Double = 4 / (PBVis.Width - 1)
        Dim Jh As Double = 4 / (PBVis.Height - 1)
        Dim ProfF As New Complex(-2, 2)
        Dim PforF As New Complex(ProfF.Real, ProfF.Imag)
        Dim Paso As New Complex(0, 0)
        Dim Fz As New Complex(0, 0)
        Dim Dz As New Complex(0, 0)
        Dim D2z As New Complex(0, 0)
        Dim MultP As Integer = 1
        Dim Prof As New Complex(0, 0)
        Dim DifJW As Double = Jw / MultP
        Dim DifJH As Double = Jh / MultP
        Dim SumaR As Double = 0
        Dim SumaG As Double = 0
        Dim SumaB As Double = 0
        Dim ColorTPixel As Color = Nothing

        For H As Integer = 0 To PBVis.Width - 1

            For W As Integer = 0 To PBVis.Height - 1

                'Calcular el color del punto
                Prof = ProfF
                SumaR = 0
                SumaG = 0
                SumaB = 0

                For U As Integer = 0 To MultP - 1

                    For V As Integer = 0 To MultP - 1

                        ' Per-sample DoEvents.
                        My.Application.DoEvents()
                        ' Inverted start value.
                        PforF = Complex.Invert(RootLocator.Evaluate(An, Prof))
                        NIter = 0
                        ' At least one pass per sample.
                        Do
                            NIter += 1
                            ' Count held at HNI.
                            If NIter > HNI Then
                                NIter -= 1
                                Exit Do
                            End If
                            ' f(z).
                            Fz = Complex.Pow(PforF, RCons) - Complex.One
                            Dz = Complex.Pow(PforF, RCons - 1) * New Complex(RCons, 0)
                            D2z = Complex.Pow(PforF, RCons - 2) * New Complex(RCons * (RCons - 1), 0)
                            ' Corrected Newton step.
                            Paso = Fz / Dz * (New Complex(1, 0) + Fz * D2z / (New Complex(2, 0) * Complex.Pow(Dz, 2.0))) * Desp + Centro
                            ' Applies it.
                            PforF -= Paso
                        Loop While Paso.Modulus ^ 2 > 1.0000000116860974E-07

                        'Sumar los colores
                        If NIter = HNI Then
                            ' No convergence: ColorV.
                            SumaR += (ColorV.R / 255) ^ 2.2
                            SumaG += (ColorV.G / 255) ^ 2.2
                            SumaB += (ColorV.B / 255) ^ 2.2
                        Else
                            ' Converged: palette colour.
                            ColorTPixel = ColorPalettes.GetWrappedColor(PalColM.getColor(), NIter Mod PalColM.Num, W0)
                            SumaR += (ColorTPixel.R / 255) ^ 2.2
                            SumaG += (ColorTPixel.G / 255) ^ 2.2
                            SumaB += (ColorTPixel.B / 255) ^ 2.2
                        End If

                        Prof = New Complex(Prof.Real, Prof.Imag - DifJH)

                    Next

                    Prof = New Complex(Prof.Real + DifJW, ProfF.Imag)

                Next

                'promediar 
                SumaR /= MultP ^ 2
                SumaG /= MultP ^ 2
                SumaB /= MultP ^ 2

                ' Inverse gamma.
                SumaR = SumaR ^ (1 / 2.2) * 255
                SumaG = SumaG ^ (1 / 2.2) * 255
                SumaB = SumaB ^ (1 / 2.2) * 255

                ' Pixel written.
                PBVis.SetPixel(H, W, Color.FromArgb(CInt(SumaR), CInt(SumaG), CInt(SumaB)))

                ProfF = New Complex(ProfF.Real, ProfF.Imag - Jh)

            Next

            ' Column advance.
            ProfF = New Complex(ProfF.Real + Jw, 2)

        Next

    End Sub

    ''' <summary>
    ''' The HO Nova step with inverted start and box intersection; its exits and colouring follow
    ''' CalcNmCO.
    ''' </summary>
    Private Sub CalcNmCOI()

        'Calcula NOVA variante HO invertido color por interseccion*****************************************

        Dim NIter As Integer = 0
        ' Pitch from the current bitmap.
        Dim Jw As Double = 4 / (PBVis.Width - 1)
        Dim Jh As Double = 4 / (PBVis.Height - 1)
        Dim ProfF As New Complex(-2, 2)
        Dim PforF As New Complex(ProfF.Real, ProfF.Imag)
        Dim Paso As New Complex(0, 0)
        Dim Fz As New Complex(0, 0)
        Dim Dz As New Complex(0, 0)
        Dim D2z As New Complex(0, 0)
        Dim MultP As Integer = 1
        Dim Prof As New Complex(0, 0)
        Dim DifJW As Double = Jw / MultP
        Dim DifJH As Double = Jh / MultP
        Dim SumaR As Double = 0
        Dim SumaG As Double = 0
        Dim SumaB As Double = 0
        ' Starts as a miss.
        Dim Com As New Point(-1, 0)
        Dim ColorTPixel As Color = Color.Black

        For H As Integer = 0 To PBVis.Width - 1

            For W As Integer = 0 To PBVis.Height - 1

                'Calcular el color del punto
                Prof = ProfF
                SumaR = 0
                SumaG = 0
                SumaB = 0

                For U As Integer = 0 To MultP - 1

                    For V As Integer = 0 To MultP - 1

                        ' Per-sample DoEvents.
                        My.Application.DoEvents()
                        ' Inverted start value.
                        PforF = Complex.Invert(RootLocator.Evaluate(An, Prof))
                        NIter = 0
                        ' Hit reset.
                        Com.X = -1
                        Do
                            NIter += 1
                            ' Cap at HNI.
                            If NIter > HNI Then
                                NIter -= 1
                                Exit Do
                            End If
                            ' f(z).
                            Fz = Complex.Pow(PforF, RCons) - Complex.One
                            Dz = Complex.Pow(PforF, RCons - 1) * New Complex(RCons, 0)
                            D2z = Complex.Pow(PforF, RCons - 2) * New Complex(RCons * (RCons - 1), 0)
                            ' Corrected Newton step, relaxed and shifted.
                            Paso = Fz / Dz * (New Complex(1, 0) + Fz * D2z / (New Complex(2, 0) * Complex.Pow(Dz, 2.0))) * Desp + Centro
                            PforF -= Paso
                            ' Box test after the step.
                            Com = CompCajaF(PforF)
                        Loop While Paso.Modulus ^ 2 > 1.0000000116860974E-07 AndAlso Com.X = -1

                        'Sumar los colores
                        If NIter = HNI Then
                            ' Cap: ColorV.
                            SumaR += (ColorV.R / 255) ^ 2.2
                            SumaG += (ColorV.G / 255) ^ 2.2
                            SumaB += (ColorV.B / 255) ^ 2.2
                        Else
                            ' Colour from InclColB.
                            ColorTPixel = InclColB(Com, NIter)
                            SumaR += (ColorTPixel.R / 255) ^ 2.2
                            SumaG += (ColorTPixel.G / 255) ^ 2.2
                            SumaB += (ColorTPixel.B / 255) ^ 2.2
                        End If

                        Prof = New Complex(Prof.Real, Prof.Imag - DifJH)

                    Next

                    Prof = New Complex(Prof.Real + DifJW, ProfF.Imag)

                Next

                'promediar 
                SumaR /= MultP ^ 2
                SumaG /= MultP ^ 2
                SumaB /= MultP ^ 2

                ' Inverse gamma.
                SumaR = SumaR ^ (1 / 2.2) * 255
                SumaG = SumaG ^ (1 / 2.2) * 255
                SumaB = SumaB ^ (1 / 2.2) * 255

                ' Pixel written.
                PBVis.SetPixel(H, W, Color.FromArgb(CInt(SumaR), CInt(SumaG), CInt(SumaB)))

                ProfF = New Complex(ProfF.Real, ProfF.Imag - Jh)

            Next

            ' Column advance.
            ProfF = New Complex(ProfF.Real + Jw, 2)

        Next

    End Sub

    ''' <summary>
    ''' Nova Newton iteration: z loses Desp · f/f' + Centro on each pass, with f(z) = z^RCons − 1.
    ''' No second derivative is needed. The stop rule, cap and colouring match the other Nova
    ''' routines.
    ''' </summary>
    Private Sub CalcNmN()

        'Calcula NOVA NEWTON*******************************************************************************

        Dim NIter As Integer = 0
        ' Pitch over Width - 1 steps.
        Dim Jw As Double = 4 / (PBVis.Width - 1)
        Dim Jh As Double = 4 / (PBVis.Height - 1)
        Dim ProfF As New Complex(-2, 2)
        Dim PforF As New Complex(ProfF.Real, ProfF.Imag)
        Dim Paso As New Complex(0, 0)
        Dim Fz As New Complex(0, 0)
        Dim Dz As New Complex(0, 0)
        Dim MultP As Integer = 1
        Dim Prof As New Complex(0, 0)
        Dim DifJW As Double = Jw / MultP
        Dim DifJH As Double = Jh / MultP
        Dim SumaR As Double = 0
        Dim SumaG As Double = 0
        Dim SumaB As Double = 0
        Dim ColorTPixel As Color = Nothing

        For H As Integer = 0 To PBVis.Width - 1

            For W As Integer = 0 To PBVis.Height - 1

                'Calcular el color del punto
                Prof = ProfF
                SumaR = 0
                SumaG = 0
                SumaB = 0

                For U As Integer = 0 To MultP - 1

                    For V As Integer = 0 To MultP - 1

                        ' Per-sample DoEvents.
                        My.Application.DoEvents()
                        ' Start value.
                        PforF = RootLocator.Evaluate(An, Prof)
                        NIter = 0
                        ' Post-tested loop; it stops when |Paso| is about 3.2e-4 or less.
                        Do
                            NIter += 1
                            ' Count held at HNI when the cap is passed.
                            If NIter > HNI Then
                                NIter -= 1
                                Exit Do
                            End If
                            ' f(z).
                            Fz = Complex.Pow(PforF, RCons) - Complex.One
                            ' f'(z).
                            Dz = Complex.Pow(PforF, RCons - 1) * New Complex(RCons, 0)
                            ' Example with RCons 2, Desp 1 and Centro 0: z = 2 gives f = 3, f' = 4
                            ' and a step of 0.75, so z becomes 1.25; the next step is 0.5625 / 2.5
                            ' = 0.225, giving 1.025.
                            Paso = Fz / Dz * Desp + Centro
                            ' Applies the step.
                            PforF -= Paso
                        Loop While Paso.Modulus ^ 2 > 1.0000000116860974E-07

                        'Sumar los colores
                        If NIter = HNI Then
                            ' No convergence within HNI: ColorV.
                            SumaR += (ColorV.R / 255) ^ 2.2
                            SumaG += (ColorV.G / 255) ^ 2.2
                            SumaB += (ColorV.B / 255) ^ 2.2
                        Else
                            ' Pass count through the palette.
                            ColorTPixel = ColorPalettes.GetWrappedColor(PalColM.getColor(), NIter Mod PalColM.Num, W0)
                            SumaR += (ColorTPixel.R / 255) ^ 2.2
                            SumaG += (ColorTPixel.G / 255) ^ 2.2
                            SumaB += (ColorTPixel.B / 255) ^ 2.2
                        End If

                        Prof = New Complex(Prof.Real, Prof.Imag - DifJH)

                    Next

                    Prof = New Complex(Prof.Real + DifJW, ProfF.Imag)

                Next

                'promediar 
                SumaR /= MultP ^ 2
                SumaG /= MultP ^ 2
                SumaB /= MultP ^ 2

                ' Inverse gamma.
                SumaR = SumaR ^ (1 / 2.2) * 255
                SumaG = SumaG ^ (1 / 2.2) * 255
                SumaB = SumaB ^ (1 / 2.2) * 255

                ' Pixel written.
                PBVis.SetPixel(H, W, Color.FromArgb(CInt(SumaR), CInt(SumaG), CInt(SumaB)))

                ProfF = New Complex(ProfF.Real, ProfF.Imag - Jh)

            Next

            ' Column advance.
            ProfF = New Complex(ProfF.Real + Jw, 2)

        Next

    End Sub

    ''' <summary>
    ''' Nova Newton iteration with the start passed through Complex.Invert; the step and colouring
    ''' match CalcNmN.
    ''' </summary>
    Private Sub CalcNmNI()

        'Calcula NOVA NEWTON invertido*********************************************************************

        Dim NIter As Integer = 0
        ' Pitch over Width - 1 steps.
        Dim Jw As Double = 4 / (PBVis.Width - 1)
        Dim Jh As Double = 4 / (PBVis.Height - 1)
        Dim ProfF As New Complex(-2, 2)
        Dim PforF As New Complex(ProfF.Real, ProfF.Imag)
        Dim Paso As New Complex(0, 0)
        Dim Fz As New Complex(0, 0)
        Dim Dz As New Complex(0, 0)
        Dim MultP As Integer = 1
        Dim Prof As New Complex(0, 0)
        Dim DifJW As Double = Jw / MultP
        Dim DifJH As Double = Jh / MultP
        Dim SumaR As Double = 0
        Dim SumaG As Double = 0
        Dim SumaB As Double = 0
        Dim ColorTPixel As Color = Nothing

        For H As Integer = 0 To PBVis.Width - 1

            For W As Integer = 0 To PBVis.Height - 1

                'Calcular el color del punto
                Prof = ProfF
                SumaR = 0
                SumaG = 0
                SumaB = 0

                For U As Integer = 0 To MultP - 1

                    For V As Integer = 0 To MultP - 1

                        ' Per-sample DoEvents.
                        My.Application.DoEvents()
                        ' Inverted start value.
                        PforF = Complex.Invert(RootLocator.Evaluate(An, Prof))
                        NIter = 0
                        ' At least one pass.
                        Do
                            NIter += 1
                            ' Cap at HNI.
                            If NIter > HNI Then
                                NIter -= 1
                                Exit Do
                            End If
                            ' f(z).
                            Fz = Complex.Pow(PforF, RCons) - Complex.One
                            Dz = Complex.Pow(PforF, RCons - 1) * New Complex(RCons, 0)
                            ' Relaxed Newton step plus the cursor constant.
                            Paso = Fz / Dz * Desp + Centro
                            ' Applies it.
                            PforF -= Paso
                        Loop While Paso.Modulus ^ 2 > 1.0000000116860974E-07

                        'Sumar los colores
                        If NIter = HNI Then
                            ' No convergence: ColorV.
                            SumaR += (ColorV.R / 255) ^ 2.2
                            SumaG += (ColorV.G / 255) ^ 2.2
                            SumaB += (ColorV.B / 255) ^ 2.2
                        Else
                            ' Converged: palette colour.
                            ColorTPixel = ColorPalettes.GetWrappedColor(PalColM.getColor(), NIter Mod PalColM.Num, W0)
                            SumaR += (ColorTPixel.R / 255) ^ 2.2
                            SumaG += (ColorTPixel.G / 255) ^ 2.2
                            SumaB += (ColorTPixel.B / 255) ^ 2.2
                        End If

                        Prof = New Complex(Prof.Real, Prof.Imag - DifJH)

                    Next

                    Prof = New Complex(Prof.Real + DifJW, ProfF.Imag)

                Next

                'promediar 
                SumaR /= MultP ^ 2
                SumaG /= MultP ^ 2
                SumaB /= MultP ^ 2

                ' Inverse gamma.
                SumaR = SumaR ^ (1 / 2.2) * 255
                SumaG = SumaG ^ (1 / 2.2) * 255
                SumaB = SumaB ^ (1 / 2.2) * 255

                ' Pixel written.
                PBVis.SetPixel(H, W, Color.FromArgb(CInt(SumaR), CInt(SumaG), CInt(SumaB)))

                ProfF = New Complex(ProfF.Real, ProfF.Imag - Jh)

            Next

            ' Column advance.
            ProfF = New Complex(ProfF.Real + Jw, 2)

        Next

    End Sub

    ''' <summary>
    ''' Nova Newton iteration with box intersection. The loop ends on convergence, a hit or HNI, and
    ''' InclColB turns the result into a colour.
    ''' </summary>
    Private Sub CalcNmCN()

        'Calcula NOVA NEWTON color por interseccion********************************************************

        Dim NIter As Integer = 0
        ' Pitch from the current bitmap.
        Dim Jw As Double = 4 / (PBVis.Width - 1)
        Dim Jh As Double = 4 / (PBVis.Height - 1)
        Dim ProfF As New Complex(-2, 2)
        Dim PforF As New Complex(ProfF.Real, ProfF.Imag)
        Dim Paso As New Complex(0, 0)
        Dim Fz As New Complex(0, 0)
        Dim Dz As New Complex(0, 0)
        Dim MultP As Integer = 1
        Dim Prof As New Complex(0, 0)
        Dim DifJW As Double = Jw / MultP
        Dim DifJH As Double = Jh / MultP
        Dim SumaR As Double = 0
        Dim SumaG As Double = 0
        Dim SumaB As Double = 0
        ' Starts as a miss.
        Dim Com As New Point(-1, 0)
        Dim ColorTPixel As Color = Color.Black

        For H As Integer = 0 To PBVis.Width - 1

            For W As Integer = 0 To PBVis.Height - 1

                'Calcular el color del punto
                Prof = ProfF
                SumaR = 0
                SumaG = 0
                SumaB = 0

                For U As Integer = 0 To MultP - 1

                    For V As Integer = 0 To MultP - 1

                        ' Per-sample DoEvents.
                        My.Application.DoEvents()
                        PforF = RootLocator.Evaluate(An, Prof)
                        NIter = 0
                        ' Hit reset.
                        Com.X = -1
                        Do
                            NIter += 1
                            ' Cap at HNI.
                            If NIter > HNI Then
                                NIter -= 1
                                Exit Do
                            End If
                            ' f and f' for the Newton step.
                            Fz = Complex.Pow(PforF, RCons) - Complex.One
                            Dz = Complex.Pow(PforF, RCons - 1) * New Complex(RCons, 0)
                            ' Relaxed Newton step.
                            Paso = Fz / Dz * Desp + Centro
                            PforF -= Paso
                            ' Box test on the new z.
                            Com = CompCajaF(PforF)
                        Loop While Paso.Modulus ^ 2 > 1.0000000116860974E-07 AndAlso Com.X = -1

                        'Sumar los colores
                        If NIter = HNI Then
                            ' Cap: ColorV.
                            SumaR += (ColorV.R / 255) ^ 2.2
                            SumaG += (ColorV.G / 255) ^ 2.2
                            SumaB += (ColorV.B / 255) ^ 2.2
                        Else
                            ' Box or no-hit colour.
                            ColorTPixel = InclColB(Com, NIter)
                            SumaR += (ColorTPixel.R / 255) ^ 2.2
                            SumaG += (ColorTPixel.G / 255) ^ 2.2
                            SumaB += (ColorTPixel.B / 255) ^ 2.2
                        End If

                        Prof = New Complex(Prof.Real, Prof.Imag - DifJH)

                    Next

                    Prof = New Complex(Prof.Real + DifJW, ProfF.Imag)

                Next

                'promediar 
                SumaR /= MultP ^ 2
                SumaG /= MultP ^ 2
                SumaB /= MultP ^ 2

                ' Inverse gamma.
                SumaR = SumaR ^ (1 / 2.2) * 255
                SumaG = SumaG ^ (1 / 2.2) * 255
                SumaB = SumaB ^ (1 / 2.2) * 255

                ' Pixel written.
                PBVis.SetPixel(H, W, Color.FromArgb(CInt(SumaR), CInt(SumaG), CInt(SumaB)))

                ProfF = New Complex(ProfF.Real, ProfF.Imag - Jh)

            Next

            ' Column advance.
            ProfF = New Complex(ProfF.Real + Jw, 2)

        Next

    End Sub

    ''' <summary>
    ''' Nova Newton iteration with inverted start and box intersection; its exits and colouring
    ''' follow CalcNmCN.
    ''' </summary>
    Private Sub CalcNmCNI()

        'Calcula NOVA NEWTON invertido color por interseccion**********************************************

        Dim NIter As Integer = 0
        ' Pitch over Width - 1 steps.
        Dim Jw As Double = 4 / (PBVis.Width - 1)
        Dim Jh As Double = 4 / (PBVis.Height - 1)
        Dim ProfF As New Complex(-2, 2)
        Dim PforF As New Complex(ProfF.Real, ProfF.Imag)
        Dim Paso As New Complex(0, 0)
        Dim Fz As New Complex(0, 0)
        Dim Dz As New Complex(0, 0)
        Dim MultP As Integer = 1
        Dim Prof As New Complex(0, 0)
        Dim DifJW As Double = Jw / MultP
        Dim DifJH As Double = Jh / MultP
        Dim SumaR As Double = 0
        Dim SumaG As Double = 0
        Dim SumaB As Double = 0
        Dim Com As New Point(-1, 0)
        Dim ColorTPixel As Color = Color.Black

        For H As Integer = 0 To PBVis.Width - 1

            For W As Integer = 0 To PBVis.Height - 1

                'Calcular el color del punto
                Prof = ProfF
                SumaR = 0
                SumaG = 0
                SumaB = 0

                For U As Integer = 0 To MultP - 1

                    For V As Integer = 0 To MultP - 1

                        ' Per-sample DoEvents.
                        My.Application.DoEvents()
                        ' Inverted start value.
                        PforF = Complex.Invert(RootLocator.Evaluate(An, Prof))
                        NIter = 0
                        ' Hit reset.
                        Com.X = -1
                        Do
                            NIter += 1
                            ' Cap at HNI.
                            If NIter > HNI Then
                                NIter -= 1
                                Exit Do
                            End If
                            ' f(z).
                            Fz = Complex.Pow(PforF, RCons) - Complex.One
                            Dz = Complex.Pow(PforF, RCons - 1) * New Complex(RCons, 0)
                            ' Relaxed Newton step.
                            Paso = Fz / Dz * Desp + Centro
                            PforF -= Paso
                            ' Box test after each step.
                            Com = CompCajaF(PforF)
                        Loop While Paso.Modulus ^ 2 > 1.0000000116860974E-07 AndAlso Com.X = -1

                        'Sumar los colores
                        If NIter = HNI Then
                            ' Cap: ColorV.
                            SumaR += (ColorV.R / 255) ^ 2.2
                            SumaG += (ColorV.G / 255) ^ 2.2
                            SumaB += (ColorV.B / 255) ^ 2.2
                        Else
                            ' Colour from InclColB.
                            ColorTPixel = InclColB(Com, NIter)
                            SumaR += (ColorTPixel.R / 255) ^ 2.2
                            SumaG += (ColorTPixel.G / 255) ^ 2.2
                            SumaB += (ColorTPixel.B / 255) ^ 2.2
                        End If

                        Prof = New Complex(Prof.Real, Prof.Imag - DifJH)

                    Next

                    Prof = New Complex(Prof.Real + DifJW, ProfF.Imag)

                Next

                'promediar 
                SumaR /= MultP ^ 2
                SumaG /= MultP ^ 2
                SumaB /= MultP ^ 2

                ' Inverse gamma.
                SumaR = SumaR ^ (1 / 2.2) * 255
                SumaG = SumaG ^ (1 / 2.2) * 255
                SumaB = SumaB ^ (1 / 2.2) * 255

                ' Pixel written.
                PBVis.SetPixel(H, W, Color.FromArgb(CInt(SumaR), CInt(SumaG), CInt(SumaB)))

                ProfF = New Complex(ProfF.Real, ProfF.Imag - Jh)

            Next

            ' Column advance.
            ProfF = New Complex(ProfF.Real + Jw, 2)

        Next

    End Sub

#End Region

#Region "comprimento -aparicion de centro"

    ''' <summary>
    ''' Nova iteration with the Schroder step ff' / (f'² − ff''), which equals the Newton step
    ''' applied to f/f'. The loop, cap and colouring match CalcNm.
    ''' </summary>
    Private Sub CalcNmSC()

        'Calcula NOVA SCHRODER*****************************************************************************

        Dim NIter As Integer = 0
        ' Pitch over Width - 1 steps.
        Dim Jw As Double = 4 / (PBVis.Width - 1)
        Dim Jh As Double = 4 / (PBVis.Height - 1)
        Dim ProfF As New Complex(-2, 2)
        Dim PforF As New Complex(ProfF.Real, ProfF.Imag)
        Dim Paso As New Complex(0, 0)
        Dim Fz As New Complex(0, 0)
        Dim Dz As New Complex(0, 0)
        Dim D2z As New Complex(0, 0)
        Dim MultP As Integer = 1
        Dim Prof As New Complex(0, 0)
        Dim DifJW As Double = Jw / MultP
        Dim DifJH As Double = Jh / MultP
        Dim SumaR As Double = 0
        Dim SumaG As Double = 0
        Dim SumaB As Double = 0
        Dim ColorTPixel As Color = Nothing

        For H As Integer = 0 To PBVis.Width - 1

            For W As Integer = 0 To PBVis.Height - 1

                'Calcular el color del punto
                Prof = ProfF
                SumaR = 0
                SumaG = 0
                SumaB = 0

                For U As Integer = 0 To MultP - 1

                    For V As Integer = 0 To MultP - 1

                        ' Per-sample DoEvents.
                        My.Application.DoEvents()
                        ' Start value.
                        PforF = RootLocator.Evaluate(An, Prof)
                        NIter = 0
                        ' Post-tested loop with the shared threshold.
                        Do
                            NIter += 1
                            ' Count held at HNI.
                            If NIter > HNI Then
                                NIter -= 1
                                Exit Do
                            End If
                            ' f(z).
                            Fz = Complex.Pow(PforF, RCons) - Complex.One
                            ' f'(z).
                            Dz = Complex.Pow(PforF, RCons - 1) * New Complex(RCons, 0)
                            ' f''(z).
                            D2z = Complex.Pow(PforF, RCons - 2) * New Complex(RCons * (RCons - 1), 0)
                            ' Example with RCons 2 at z = 2: 3·4 / (16 − 3·2) = 1.2, so z becomes
                            ' 0.8 when Desp is 1 and Centro is 0.
                            Paso = Fz * Dz / (Complex.Pow(Dz, 2.0) - Fz * D2z) * Desp + Centro
                            ' Applies the step.
                            PforF -= Paso
                        Loop While Paso.Modulus ^ 2 > 1.0000000116860974E-07

                        'Sumar los colores
                        If NIter = HNI Then
                            ' No convergence: ColorV.
                            SumaR += (ColorV.R / 255) ^ 2.2
                            SumaG += (ColorV.G / 255) ^ 2.2
                            SumaB += (ColorV.B / 255) ^ 2.2
                        Else
                            ' Converged: palette colour.
                            ColorTPixel = ColorPalettes.GetWrappedColor(PalColM.getColor(), NIter Mod PalColM.Num, W0)
                            SumaR += (ColorTPixel.R / 255) ^ 2.2
                            SumaG += (ColorTPixel.G / 255) ^ 2.2
                            SumaB += (ColorTPixel.B / 255) ^ 2.2
                        End If

                        Prof = New Complex(Prof.Real, Prof.Imag - DifJH)

                    Next

                    Prof = New Complex(Prof.Real + DifJW, ProfF.Imag)

                Next

                'promediar 
                SumaR /= MultP ^ 2
                SumaG /= MultP ^ 2
                SumaB /= MultP ^ 2

                ' Inverse gamma.
                SumaR = SumaR ^ (1 / 2.2) * 255
                SumaG = SumaG ^ (1 / 2.2) * 255
                SumaB = SumaB ^ (1 / 2.2) * 255

                ' Pixel written.
                PBVis.SetPixel(H, W, Color.FromArgb(CInt(SumaR), CInt(SumaG), CInt(SumaB)))

                ProfF = New Complex(ProfF.Real, ProfF.Imag - Jh)

            Next

            ' Column advance.
            ProfF = New Complex(ProfF.Real + Jw, 2)

        Next

    End Sub

    ''' <summary>
    ''' Schroder Nova step with box intersection. The orbit ends on convergence, a hit or HNI, and
    ''' is coloured through InclColB.
    ''' </summary>
    Private Sub CalcNmCSC()

        'Calcula NOVA SCHRODER color por interseccion******************************************************

        Dim NIter As Integer = 0
        ' Pitch from the current bitmap.
        Dim Jw As Double = 4 / (PBVis.Width - 1)
        Dim Jh As Double = 4 / (PBVis.Height - 1)
        Dim ProfF As New Complex(-2, 2)
        Dim PforF As New Complex(ProfF.Real, ProfF.Imag)
        Dim Paso As New Complex(0, 0)
        Dim Fz As New Complex(0, 0)
        Dim Dz As New Complex(0, 0)
        Dim D2z As New Complex(0, 0)
        Dim MultP As Integer = 1
        Dim Prof As New Complex(0, 0)
        Dim DifJW As Double = Jw / MultP
        Dim DifJH As Double = Jh / MultP
        Dim SumaR As Double = 0
        Dim SumaG As Double = 0
        Dim SumaB As Double = 0
        ' Starts as a miss.
        Dim Com As New Point(-1, 0)
        Dim ColorTPixel As Color = Color.Black

        For H As Integer = 0 To PBVis.Width - 1

            For W As Integer = 0 To PBVis.Height - 1

                'Calcular el color del punto
                Prof = ProfF
                SumaR = 0
                SumaG = 0
                SumaB = 0

                For U As Integer = 0 To MultP - 1

                    For V As Integer = 0 To MultP - 1

                        ' Per-sample DoEvents.
                        My.Application.DoEvents()
                        PforF = RootLocator.Evaluate(An, Prof)
                        NIter = 0
                        ' Hit reset.
                        Com.X = -1
                        Do
                            NIter += 1
                            ' Cap at HNI.
                            If NIter > HNI Then
                                NIter -= 1
                                Exit Do
                            End If
                            ' f, f' and f'' for the Schroder step.
                            Fz = Complex.Pow(PforF, RCons) - Complex.One
                            Dz = Complex.Pow(PforF, RCons - 1) * New Complex(RCons, 0)
                            D2z = Complex.Pow(PforF, RCons - 2) * New Complex(RCons * (RCons - 1), 0)
                            ' Relaxed Schroder step plus the cursor constant.
                            Paso = Fz * Dz / (Complex.Pow(Dz, 2.0) - Fz * D2z) * Desp + Centro
                            PforF -= Paso
                            ' Box test on the updated z.
                            Com = CompCajaF(PforF)
                        Loop While Paso.Modulus ^ 2 > 1.0000000116860974E-07 AndAlso Com.X = -1

                        'Sumar los colores
                        If NIter = HNI Then
                            ' Cap: ColorV.
                            SumaR += (ColorV.R / 255) ^ 2.2
                            SumaG += (ColorV.G / 255) ^ 2.2
                            SumaB += (ColorV.B / 255) ^ 2.2
                        Else
                            ' Box or no-hit colour.
                            ColorTPixel = InclColB(Com, NIter)
                            SumaR += (ColorTPixel.R / 255) ^ 2.2
                            SumaG += (ColorTPixel.G / 255) ^ 2.2
                            SumaB += (ColorTPixel.B / 255) ^ 2.2
                        End If

                        Prof = New Complex(Prof.Real, Prof.Imag - DifJH)

                    Next

                    Prof = New Complex(Prof.Real + DifJW, ProfF.Imag)

                Next

                'promediar 
                SumaR /= MultP ^ 2
                SumaG /= MultP ^ 2
                SumaB /= MultP ^ 2

                ' Inverse gamma.
                SumaR = SumaR ^ (1 / 2.2) * 255
                SumaG = SumaG ^ (1 / 2.2) * 255
                SumaB = SumaB ^ (1 / 2.2) * 255

                ' Pixel written.
                PBVis.SetPixel(H, W, Color.FromArgb(CInt(SumaR), CInt(SumaG), CInt(SumaB)))

                ProfF = New Complex(ProfF.Real, ProfF.Imag - Jh)

            Next

            ' Column advance.
            ProfF = New Complex(ProfF.Real + Jw, 2)

        Next

    End Sub

    ''' <summary>
    ''' Schroder Nova step with the start passed through Complex.Invert; otherwise the same as
    ''' CalcNmSC.
    ''' </summary>
    Private Sub CalcNmSCI()

        'Calcula NOVA SCHRODER invertido*******************************************************************

        Dim NIter As Integer = 0
        ' Pitch over Width - 1 steps.
        Dim Jw As Double = 4 / (PBVis.Width - 1)
        Dim Jh As Double = 4 / (PBVis.Height - 1)
        Dim ProfF As New Complex(-2, 2)
        Dim PforF As New Complex(ProfF.Real, ProfF.Imag)
        Dim Paso As New Complex(0, 0)
        Dim Fz As New Complex(0, 0)
        Dim Dz As New Complex(0, 0)
        Dim D2z As New Complex(0, 0)
        Dim MultP As Integer = 1
        Dim Prof As New Complex(0, 0)
        Dim DifJW As Double = Jw / MultP
        Dim DifJH As Double = Jh / MultP
        Dim SumaR As Double = 0
        Dim SumaG As Double = 0
        Dim SumaB As Double = 0
        Dim ColorTPixel As Color = Nothing

        For H As Integer = 0 To PBVis.Width - 1

            For W As Integer = 0 To PBVis.Height - 1

                'Calcular el color del punto
                Prof = ProfF
                SumaR = 0
                SumaG = 0
                SumaB = 0

                For U As Integer = 0 To MultP - 1

                    For V As Integer = 0 To MultP - 1

                        ' Per-sample DoEvents.
                        My.Application.DoEvents()
                        ' Inverted start value.
                        PforF = Complex.Invert(RootLocator.Evaluate(An, Prof))
                        NIter = 0
                        ' At least one pass.
                        Do
                            NIter += 1
                            ' Cap at HNI.
                            If NIter > HNI Then
                                NIter -= 1
                                Exit Do
                            End If
                            ' f(z).
                            Fz = Complex.Pow(PforF, RCons) - Complex.One
                            Dz = Complex.Pow(PforF, RCons - 1) * New Complex(RCons, 0)
                            D2z = Complex.Pow(PforF, RCons - 2) * New Complex(RCons * (RCons - 1), 0)
                            ' Relaxed Schroder step.
                            Paso = Fz * Dz / (Complex.Pow(Dz, 2.0) - Fz * D2z) * Desp + Centro
                            ' Applies it.
                            PforF -= Paso
                        Loop While Paso.Modulus ^ 2 > 1.0000000116860974E-07

                        'Sumar los colores
                        If NIter = HNI Then
                            ' No convergence: ColorV.
                            SumaR += (ColorV.R / 255) ^ 2.2
                            SumaG += (ColorV.G / 255) ^ 2.2
                            SumaB += (ColorV.B / 255) ^ 2.2
                        Else
                            ' Converged: palette colour.
                            ColorTPixel = ColorPalettes.GetWrappedColor(PalColM.getColor(), NIter Mod PalColM.Num, W0)
                            SumaR += (ColorTPixel.R / 255) ^ 2.2
                            SumaG += (ColorTPixel.G / 255) ^ 2.2
                            SumaB += (ColorTPixel.B / 255) ^ 2.2
                        End If

                        Prof = New Complex(Prof.Real, Prof.Imag - DifJH)

                    Next

                    Prof = New Complex(Prof.Real + DifJW, ProfF.Imag)

                Next

                'promediar 
                SumaR /= MultP ^ 2
                SumaG /= MultP ^ 2
                SumaB /= MultP ^ 2

                ' Inverse gamma.
                SumaR = SumaR ^ (1 / 2.2) * 255
                SumaG = SumaG ^ (1 / 2.2) * 255
                SumaB = SumaB ^ (1 / 2.2) * 255

                ' Pixel written.
                PBVis.SetPixel(H, W, Color.FromArgb(CInt(SumaR), CInt(SumaG), CInt(SumaB)))

                ProfF = New Complex(ProfF.Real, ProfF.Imag - Jh)

            Next

            ' Column advance.
            ProfF = New Complex(ProfF.Real + Jw, 2)

        Next

    End Sub

    ''' <summary>
    ''' Schroder Nova step with inverted start and box intersection; its exits and colouring follow
    ''' CalcNmCSC.
    ''' </summary>
    Private Sub CalcNmCSCI()

        'Calcula NOVA SCHRODER invertido color por interseccion********************************************

        Dim NIter As Integer = 0
        ' Pitch from the current bitmap.
        Dim Jw As Double = 4 / (PBVis.Width - 1)
        Dim Jh As Double = 4 / (PBVis.Height - 1)
        Dim ProfF As New Complex(-2, 2)
        Dim PforF As New Complex(ProfF.Real, ProfF.Imag)
        Dim Paso As New Complex(0, 0)
        Dim Fz As New Complex(0, 0)
        Dim Dz As New Complex(0, 0)
        Dim D2z As New Complex(0, 0)
        Dim MultP As Integer = 1
        Dim Prof As New Complex(0, 0)
        Dim DifJW As Double = Jw / MultP
        Dim DifJH As Double = Jh / MultP
        Dim SumaR As Double = 0
        Dim SumaG As Double = 0
        Dim SumaB As Double = 0
        ' Starts as a miss.
        Dim Com As New Point(-1, 0)
        Dim ColorTPixel As Color = Color.Black

        For H As Integer = 0 To PBVis.Width - 1

            For W As Integer = 0 To PBVis.Height - 1

                'Calcular el color del punto
                Prof = ProfF
                SumaR = 0
                SumaG = 0
                SumaB = 0

                For U As Integer = 0 To MultP - 1

                    For V As Integer = 0 To MultP - 1

                        ' Per-sample DoEvents.
                        My.Application.DoEvents()
                        ' Inverted start value.
                        PforF = Complex.Invert(RootLocator.Evaluate(An, Prof))
                        NIter = 0
                        ' Hit reset.
                        Com.X = -1
                        Do
                            NIter += 1
                            ' Cap at HNI.
                            If NIter > HNI Then
                                NIter -= 1
                                Exit Do
                            End If
                            ' f(z).
                            Fz = Complex.Pow(PforF, RCons) - Complex.One
                            Dz = Complex.Pow(PforF, RCons - 1) * New Complex(RCons, 0)
                            D2z = Complex.Pow(PforF, RCons - 2) * New Complex(RCons * (RCons - 1), 0)
                            ' Relaxed Schroder step, shifted by Centro.
                            Paso = Fz * Dz / (Complex.Pow(Dz, 2.0) - Fz * D2z) * Desp + Centro
                            PforF -= Paso
                            ' Box test after each step.
                            Com = CompCajaF(PforF)
                        Loop While Paso.Modulus ^ 2 > 1.0000000116860974E-07 AndAlso Com.X = -1

                        'Sumar los colores
                        If NIter = HNI Then
                            ' Cap: ColorV.
                            SumaR += (ColorV.R / 255) ^ 2.2
                            SumaG += (ColorV.G / 255) ^ 2.2
                            SumaB += (ColorV.B / 255) ^ 2.2
                        Else
                            ' Colour from InclColB.
                            ColorTPixel = InclColB(Com, NIter)
                            SumaR += (ColorTPixel.R / 255) ^ 2.2
                            SumaG += (ColorTPixel.G / 255) ^ 2.2
                            SumaB += (ColorTPixel.B / 255) ^ 2.2
                        End If

                        Prof = New Complex(Prof.Real, Prof.Imag - DifJH)

                    Next

                    Prof = New Complex(Prof.Real + DifJW, ProfF.Imag)

                Next

                'promediar 
                SumaR /= MultP ^ 2
                SumaG /= MultP ^ 2
                SumaB /= MultP ^ 2

                ' Inverse gamma.
                SumaR = SumaR ^ (1 / 2.2) * 255
                SumaG = SumaG ^ (1 / 2.2) * 255
                SumaB = SumaB ^ (1 / 2.2) * 255

                ' Pixel written.
                PBVis.SetPixel(H, W, Color.FromArgb(CInt(SumaR), CInt(SumaG), CInt(SumaB)))

                ProfF = New Complex(ProfF.Real, ProfF.Imag - Jh)

            Next

            ' Column advance; after the last column every pixel of PBVis has been written.
            ProfF = New Complex(ProfF.Real + Jw, 2)

        Next

    End Sub

#End Region

End Class
