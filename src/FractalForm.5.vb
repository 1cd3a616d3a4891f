' Renders seven escape-time and root-finding fractal variants onto Canvas, one pixel at a time,
' with all of them sharing the same scan, supersampling and progress logic. Each method maps a
' column and row to a point in the MinReal..MaxReal by MinImaginary..MaxImaginary viewport. It
' then runs a Samples by Samples grid of sub-points through its own iteration and picks a colour
' per sub-point from InteriorColor, GetPixelColor or the wrapped Palette. It averages those
' colours in linear light and writes the result with SetPixel. CurrentColumn and CancelRequested
' are shared across calls so a cancelled render resumes at the next unfinished column.
#Region "Imports"

Imports System.Math

#End Region

Partial Friend NotInheritable Class FractalForm
    Inherits System.Windows.Forms.Form

    'Funcion de iteracion para los formulas fractales

    'Variables generales

#Region "Generar Fractal"

    '/////////////////////////////////////////////////////////////////
    '                          Generar Fractal
    '/////////////////////////////////////////////////////////////////

    Private Sub RenderBurningShip() 'Generacion del mapa: fractales que usan interaciones

        Dim w, h, x, y As Integer
        Dim WR, HR, avgR, avgG, avgB As Double
        Dim i As Integer = 0
        Dim max, zx, zn, zin As Complex
        ' z1 receives the point MapToPixel returns, and an X of -1 is the value that lets the
        ' iteration continue.
        Dim z1 As Point = New Point(-1, 0)
        Dim col As Color

        ' Dividing by Width - 1 puts column 0 exactly on MinReal and the last column exactly on
        ' MaxReal; for example, a span of -2..2 over 401 columns gives WR = 0.01.
        WR = (MaxReal - MinReal) / (Canvas.Width - 1) 'Ancho de cada pixel en el plano complejo
        HR = (MaxImaginary - MinImaginary) / (Canvas.Height - 1) 'Altura de cada pixel en el plano complejo

        'Los for de abajo son necesarios para invertir los for del codigo original (x va de 0 al Ancho y no de -Ancho/2 a Ancho/2)
        'Ahora es importante entrar a cada seccion del region haciendo un (x*WR + Regionmin.x)  y (y*HR + Regionmin.y)
        max = New Complex(MinReal + WR * CurrentColumn, MaxImaginary)
        zin = New Complex(max.Real(), max.Imaginary())

        Dim antialising As Integer 'Tamño de rejilla del supersampling
        ' Each pixel is sampled on an antialising by antialising grid, so Samples = 3 costs nine
        ' full iterations per pixel.
        antialising = Samples
        zn = New Complex(0, 0)

        ' Sub-sample steps split one pixel's span evenly; with WR = 0.01 and 2 samples, adx is
        ' 0.005, so the samples sit at the pixel's own point and half a pixel to the right and
        ' below it, not centred on it.
        Dim adx As Double = WR / antialising
        Dim ady As Double = HR / antialising

        avgR = 0
        avgG = 0
        avgB = 0

        col = Color.Black

        ' The scan starts at CurrentColumn rather than 0, which is what lets a cancelled render
        ' pick up where it stopped; max was already placed on that column's top point.
        For w = CurrentColumn To Canvas.Width - 1 'Ancho del mapa
            For h = 0 To Canvas.Height - 1 'Altura del mapa
                ' zn walks the sub-sample grid starting from the pixel's top-left plane point held
                ' in max, while max itself stays fixed until the row is done.
                zn = max
                avgR = 0
                avgG = 0
                avgB = 0
                For x = 0 To antialising - 1 'AntiAliasing
                    For y = 0 To antialising - 1 'AntiAliasing
                        ' Pumping the message queue on every sample keeps the window responsive
                        ' and lets a cancel handler set CancelRequested, which is only read once
                        ' the whole column is finished.
                        AppHost.Application.DoEvents()
                        ' Here the pixel point, after RootLocator.Transform with Roots, becomes
                        ' the starting z, and the constant subtracted each step is the fixed
                        ' Offset rather than a per-pixel value.
                        zin = RootLocator.Transform(Roots, zn) 'Transformada antes de iniciar las iteraciones
                        i = 0
                        ' Resetting X to -1 for every sample stops the previous sample's
                        ' MapToPixel result from ending this loop before its first step.
                        z1.X = -1
                        ' Iteration ends on any of three conditions: the count reaches
                        ' MaxIterations, |z| leaves EscapeRadius, or MapToPixel returns a point
                        ' whose X is not -1.
                        Do While i < MaxIterations AndAlso zin.Magnitude() <= EscapeRadius AndAlso z1.X = -1
                            ' Folding both parts to their absolute values before raising to
                            ' Exponent is what separates this family from a plain power map.
                            zx = New Complex(Abs(zin.Real()), Abs(zin.Imaginary())) 'Formula de interacion
                            zin = Complex.Pow(zx, Exponent) - Offset
                            z1 = MapToPixel(zin)
                            i += 1
                        Loop
                        ' Only samples that used every iteration get InteriorColor, and only when
                        ' UseInteriorColor is set; otherwise even non-escaping samples go through
                        ' GetPixelColor with i equal to MaxIterations.
                        If i = MaxIterations AndAlso UseInteriorColor Then
                            ' Channels are converted from 0..255 to 0..1 and raised to 2.2 so the
                            ' average is taken in approximately linear light instead of on
                            ' gamma-encoded values.
                            avgR += Pow((InteriorColor.R - 0) / 255, 2.2)
                            avgG += Pow((InteriorColor.G - 0) / 255, 2.2)
                            avgB += Pow((InteriorColor.B - 0) / 255, 2.2)
                        Else
                            ' GetPixelColor receives both the last mapped point and the iteration
                            ' count, so its colour can depend on where the orbit stopped as well
                            ' as how long it ran.
                            col = GetPixelColor(z1, i)
                            avgR += Pow((col.R - 0) / 255, 2.2)
                            avgG += Pow((col.G - 0) / 255, 2.2)
                            avgB += Pow((col.B - 0) / 255, 2.2)
                        End If
                        ' Moving down one sub-step in the imaginary direction walks the current
                        ' sub-column from top to bottom.
                        zn = New Complex(zn.Real(), zn.Imaginary() - ady)
                    Next
                    ' After a sub-column the real part advances by adx and the imaginary part
                    ' snaps back to the pixel's top, so the grid is covered column by column.
                    zn = New Complex(zn.Real() + adx, max.Imaginary())
                Next
                ' Dividing by antialising squared turns the sums into means; each term lies in
                ' 0..1, so the mean does too.
                avgR = avgR / Pow(antialising, 2)
                avgG = avgG / Pow(antialising, 2)
                avgB = avgB / Pow(antialising, 2)
                ' Re-encoding with the 1/2.2 power and scaling back to 255 means that one black
                ' and one white sample give 0.5^(1/2.2) * 255, about 186, rather than the 128 a
                ' plain average would give.
                avgR = Pow(avgR, 1.0 / 2.2) * 255
                avgG = Pow(avgG, 1.0 / 2.2) * 255
                avgB = Pow(avgB, 1.0 / 2.2) * 255
                ' Because every mean stays within 0..1, the rounded channel values stay within
                ' 0..255 for FromArgb.
                Canvas.SetPixel(w, h, Color.FromArgb(CInt(avgR), CInt(avgG), CInt(avgB)))
                ' Stepping max down by HR moves the next row one full pixel lower in the plane.
                max = New Complex(max.Real(), max.Imaginary() - HR)
            Next
            ' CurrentColumn is advanced before the cancel check, so a cancelled render never
            ' repeats the column it has just finished.
            CurrentColumn = w + 1
            ' Progress is the share of finished columns with two decimals; for example, 200 of 400
            ' columns shows 50 with two decimals, followed by the decoded suffix.
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) + StringDecoder.GetText(-671546033)
            Me.Text = Join(StatusParts, StringDecoder.GetText(-671535689))

            ' A refresh after each column shows the partial image as it grows, at the cost of one
            ' repaint per column.
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            ' The next column starts one WR to the right and back at MaxImaginary, because the row
            ' loop has walked max down to the bottom.
            max = New Complex(max.Real() + WR, MaxImaginary)
        Next

        ' On cancel the flag is cleared and CurrentColumn is kept for resuming; on normal
        ' completion CurrentColumn returns to 0 so the next call starts a fresh image.
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0

    End Sub

    ''' <summary>
    ''' Folds and raises z to Exponent like RenderBurningShip, but z starts at InitialValue and the
    ''' transformed pixel point is the value subtracted each step, so every pixel has its own
    ''' constant and escape is judged only by EscapeRadius and MaxIterations.
    ''' </summary>
    Private Sub RenderAbsPower()

        Dim w, h, x, y As Integer
        Dim WR, HR, avgr, avgg, avgb As Double
        Dim i As Integer = 0
        Dim max, mov, zx, zn, zin As Complex
        Dim col As Color

        WR = (MaxReal - MinReal) / (Canvas.Width - 1) 'ancho de cada pixel en el plano complejo
        HR = (MaxImaginary - MinImaginary) / (Canvas.Height - 1) 'altura de cada pixel en el plano complejo

        max = New Complex(MinReal + WR * CurrentColumn, MaxImaginary)
        zn = New Complex(0, 0)

        Dim antialising As Integer 'tamaño de rejilla del supersampling
        antialising = Samples
        mov = New Complex(0, 0)
        zin = New Complex(0, 0)

        Dim adx As Double = WR / antialising
        Dim ady As Double = HR / antialising

        avgr = 0
        avgg = 0
        avgb = 0

        col = Nothing

        For w = CurrentColumn To Canvas.Width - 1 'Ancho del mapa
            For h = 0 To Canvas.Height - 1 'Altura del mapa
                mov = max
                avgr = 0
                avgg = 0
                avgb = 0
                For x = 0 To antialising - 1 'AntiAliasing
                    For y = 0 To antialising - 1 'AntiAliasing
                        AppHost.Application.DoEvents()
                        ' mov is the sub-sample's plane point, and zin holds its transformed value
                        ' as the per-pixel constant for the whole orbit.
                        zin = RootLocator.Transform(Roots, mov) 'Transformada antes de iniciar las iteraciones
                        ' Every sample restarts from the same InitialValue, so the picture depends
                        ' only on the constant zin.
                        zn = InitialValue
                        i = 0
                        Do While i < MaxIterations AndAlso zn.Magnitude() <= EscapeRadius
                            zx = New Complex(Abs(zn.Real()), Abs(zn.Imaginary())) 'Formula de interacion
                            ' Subtracting the per-pixel constant after the folded power produces
                            ' z(n+1) = (|Re z| + i|Im z|)^Exponent - c.
                            zn = Complex.Pow(zx, Exponent) - zin
                            i += 1
                        Loop
                        If i = MaxIterations AndAlso UseInteriorColor Then
                            avgr += Pow((InteriorColor.R - 0) / 255, 2.2)
                            avgg += Pow((InteriorColor.G - 0) / 255, 2.2)
                            avgb += Pow((InteriorColor.B - 0) / 255, 2.2)
                        Else
                            ' The iteration count picks a palette entry cyclically; with 16
                            ' colours, 37 iterations lands on index 5, and GetWrappedColor then
                            ' applies PaletteOffset.
                            col = ColorPalettes.GetWrappedColor(Palette.Colors(), i Mod Palette.Count(), PaletteOffset)
                            avgr += Pow((col.R - 0) / 255, 2.2)
                            avgg += Pow((col.G - 0) / 255, 2.2)
                            avgb += Pow((col.B - 0) / 255, 2.2)
                        End If
                        ' The sub-sample walk matches RenderBurningShip: down by ady inside a
                        ' sub-column, then right by adx and back to the top.
                        mov = New Complex(mov.Real(), mov.Imaginary() - ady)
                    Next y
                    mov = New Complex(mov.Real() + adx, max.Imaginary())
                Next x
                avgr = avgr / Pow(antialising, 2)
                avgg = avgg / Pow(antialising, 2)
                avgb = avgb / Pow(antialising, 2)
                avgr = Pow(avgr, 1.0 / 2.2) * 255
                avgg = Pow(avgg, 1.0 / 2.2) * 255
                avgb = Pow(avgb, 1.0 / 2.2) * 255
                Canvas.SetPixel(w, h, Color.FromArgb(CInt(avgr), CInt(avgg), CInt(avgb)))
                max = New Complex(max.Real(), max.Imaginary() - HR)
            Next
            CurrentColumn = w + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) + StringDecoder.GetText(-671546033)
            Me.Text = Join(StatusParts, StringDecoder.GetText(-671535689))

            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            max = New Complex(max.Real() + WR, MaxImaginary)
        Next

        ' Cancel and completion are handled exactly as in the other renderers, keeping
        ' CurrentColumn resumable.
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0

    End Sub

    ''' <summary>
    ''' Variant of RenderAbsPower where the per-pixel constant is the reciprocal of the transformed
    ''' point and each folded z is passed through RootLocator.Transform again before the power is
    ''' taken.
    ''' </summary>
    Private Sub RenderAbsTransformed()

        Dim w, h, x, y As Integer
        Dim WR, HR, xm, ym, avgr, avgg, avgb As Double
        Dim i As Integer = 0
        Dim zx, max, mov, zn, zin As Complex
        Dim col As Color

        WR = (MaxReal - MinReal) / (Canvas.Width - 1) 'Ancho de cada pixel en el plano complejo
        HR = (MaxImaginary - MinImaginary) / (Canvas.Height - 1) 'Altura de cada pixel en el plano complejo

        max = New Complex(MinReal + WR * CurrentColumn, MaxImaginary)
        zx = New Complex(0, 0)

        Dim antialising As Integer 'Tamño de rejilla del supersampling
        antialising = Samples
        ' ym is the horizontal sub-step (WR / samples) and xm the vertical one (HR / samples);
        ' they are used that way further down.
        ym = WR / antialising
        xm = HR / antialising
        mov = New Complex(0, 0)
        zn = New Complex(0, 0)

        avgr = 0
        avgg = 0
        avgb = 0

        col = Nothing

        For w = CurrentColumn To Canvas.Width - 1 'Ancho del mapa
            For h = 0 To Canvas.Height - 1 'Altura del mapa
                mov = max
                avgr = 0
                avgg = 0
                avgb = 0
                For x = 0 To antialising - 1 'AntiAliasing
                    For y = 0 To antialising - 1 'AntiAliasing
                        AppHost.Application.DoEvents()
                        zn = InitialValue
                        ' Inverting the transformed point maps small plane values to large
                        ' constants and the reverse, so the neighbourhood of zero in the viewport
                        ' shows the far field of the untransformed set.
                        zx = Complex.Invert(RootLocator.Transform(Roots, mov))
                        i = 0
                        Do While i < MaxIterations AndAlso zn.Magnitude() <= EscapeRadius 'Motor del fractal
                            zin = New Complex(Abs(zn.Real()), Abs(zn.Imaginary())) 'Formula de interacion
                            ' The single-argument Transform is applied inside the loop on every
                            ' step, after the abs fold and before the power, so it shapes every
                            ' iteration and not just the start.
                            zin = RootLocator.Transform(zin)
                            ' The escape test on the next pass uses this new zn, so EscapeRadius
                            ' is measured after the transform, the power and the subtraction.
                            zn = Complex.Pow(zin, Exponent) - zx
                            i += 1
                        Loop
                        If i = MaxIterations AndAlso UseInteriorColor Then
                            avgr += Pow((InteriorColor.R - 0) / 255, 2.2)
                            avgg += Pow((InteriorColor.G - 0) / 255, 2.2)
                            avgb += Pow((InteriorColor.B - 0) / 255, 2.2)
                        Else
                            col = ColorPalettes.GetWrappedColor(Palette.Colors(), i Mod Palette.Count(), PaletteOffset)
                            avgr += Pow((col.R - 0) / 255, 2.2)
                            avgg += Pow((col.G - 0) / 255, 2.2)
                            avgb += Pow((col.B - 0) / 255, 2.2)
                        End If
                        ' xm steps the imaginary part down within a sub-column, and ym moves to
                        ' the next sub-column at the end of the y loop.
                        mov = New Complex(mov.Real(), mov.Imaginary() - xm)
                    Next y
                    mov = New Complex(mov.Real() + ym, max.Imaginary())
                Next x
                avgr = avgr / Pow(antialising, 2)
                avgg = avgg / Pow(antialising, 2)
                avgb = avgb / Pow(antialising, 2)
                avgr = Pow(avgr, 1.0 / 2.2) * 255
                avgg = Pow(avgg, 1.0 / 2.2) * 255
                avgb = Pow(avgb, 1.0 / 2.2) * 255
                Canvas.SetPixel(w, h, Color.FromArgb(CInt(avgr), CInt(avgg), CInt(avgb)))
                max = New Complex(max.Real(), max.Imaginary() - HR)
            Next
            CurrentColumn = w + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) + StringDecoder.GetText(-671546033)
            Me.Text = Join(StatusParts, StringDecoder.GetText(-671535689))

            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            max = New Complex(max.Real() + WR, MaxImaginary)
        Next

        ' The same resume rule applies: cancel keeps CurrentColumn, completion resets it.
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0

    End Sub

    ''' <summary>
    ''' Combines the reciprocal constant and per-step Transform of RenderAbsTransformed with the
    ''' MapToPixel stop test and GetPixelColor colouring used by RenderBurningShip.
    ''' </summary>
    Private Sub RenderTransformedEscape()

        Dim w, h, x, y As Integer
        Dim WR, HR, avgR, avgG, avgB As Double
        Dim i As Integer = 0
        Dim max, zx, zn, zin As Complex
        Dim z1 As Point = New Point(-1, 0)
        Dim col As Color

        WR = (MaxReal - MinReal) / (Canvas.Width - 1) 'Ancho de cada pixel en el plano complejo
        HR = (MaxImaginary - MinImaginary) / (Canvas.Height - 1) 'Altura de cada pixel en el plano complejo

        'Los for de abajo son necesarios para invertir los for del codigo original (x va de 0 al Ancho y no de -Ancho/2 a Ancho/2)
        'Ahora es importante entrar a cada seccion del region haciendo un (x*WR + Regionmin.x)  y (y*HR + Regionmin.y)
        max = New Complex(MinReal + WR * CurrentColumn, MaxImaginary)
        zin = New Complex(0, 0)

        Dim antialising As Integer 'Tamño de rejilla del supersampling
        antialising = Samples
        zn = New Complex(0, 0)

        Dim adx As Double = WR / antialising
        Dim ady As Double = HR / antialising

        avgR = 0
        avgG = 0
        avgB = 0

        col = Color.Black

        For w = CurrentColumn To Canvas.Width - 1 'Ancho del mapa
            For h = 0 To Canvas.Height - 1 'Altura del mapa
                zn = max
                avgR = 0
                avgG = 0
                avgB = 0
                For x = 0 To antialising - 1 'AntiAliasing
                    For y = 0 To antialising - 1 'AntiAliasing
                        AppHost.Application.DoEvents()
                        ' zin is the reciprocal of the transformed sub-sample point and stays
                        ' constant for this sample's orbit.
                        zin = Complex.Invert(RootLocator.Transform(Roots, zn)) 'Transformada antes de iniciar las iteraciones
                        zx = InitialValue
                        i = 0
                        ' X goes back to -1 so that the MapToPixel stop condition starts fresh for
                        ' each sample.
                        z1.X = -1
                        ' The orbit lives in zx, so both the escape radius and the MapToPixel
                        ' result are taken from the latest zx.
                        Do While i < MaxIterations AndAlso zx.Magnitude() <= EscapeRadius AndAlso z1.X = -1
                            zx = New Complex(Abs(zx.Real()), Abs(zx.Imaginary())) 'Formula de interacion
                            ' Transforming after the fold and before the power keeps the same step
                            ' order as RenderAbsTransformed.
                            zx = RootLocator.Transform(zx)
                            zx = Complex.Pow(zx, Exponent) - zin
                            ' MapToPixel is called after every step, and any return whose X is not
                            ' -1 ends the loop on the next check.
                            z1 = MapToPixel(zx)
                            i += 1
                        Loop
                        If i = MaxIterations AndAlso UseInteriorColor Then
                            avgR += Pow((InteriorColor.R - 0) / 255, 2.2)
                            avgG += Pow((InteriorColor.G - 0) / 255, 2.2)
                            avgB += Pow((InteriorColor.B - 0) / 255, 2.2)
                        Else
                            ' Escaped or stopped samples are coloured from the final mapped point
                            ' and the count; the interior branch above is taken only when the
                            ' count reached MaxIterations.
                            col = GetPixelColor(z1, i)
                            avgR += Pow((col.R - 0) / 255, 2.2)
                            avgG += Pow((col.G - 0) / 255, 2.2)
                            avgB += Pow((col.B - 0) / 255, 2.2)
                        End If
                        zn = New Complex(zn.Real(), zn.Imaginary() - ady)
                    Next y
                    zn = New Complex(zn.Real() + adx, max.Imaginary())
                Next x
                avgR = avgR / Pow(antialising, 2)
                avgG = avgG / Pow(antialising, 2)
                avgB = avgB / Pow(antialising, 2)
                avgR = Pow(avgR, 1.0 / 2.2) * 255
                avgG = Pow(avgG, 1.0 / 2.2) * 255
                avgB = Pow(avgB, 1.0 / 2.2) * 255
                Canvas.SetPixel(w, h, Color.FromArgb(CInt(avgR), CInt(avgG), CInt(avgB)))
                max = New Complex(max.Real(), max.Imaginary() - HR)
            Next
            CurrentColumn = w + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) + StringDecoder.GetText(-671546033)
            Me.Text = Join(StatusParts, StringDecoder.GetText(-671535689))

            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            max = New Complex(max.Real() + WR, MaxImaginary)
        Next

        ' Cancel leaves CurrentColumn at the next column; completion resets it to 0.
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0

    End Sub

    ''' <summary>
    ''' Same orbit as RenderAbsPower, with the transformed pixel point subtracted each step after
    ''' the folded power from InitialValue, but it also stops on MapToPixel and colours through
    ''' GetPixelColor.
    ''' </summary>
    Private Sub RenderEscape()

        Dim w, h, x, y As Integer
        Dim WR, HR, avgR, avgG, avgB As Double
        Dim i As Integer = 0
        Dim max, zx, zn, zin As Complex
        Dim z1 As Point = New Point(-1, 0)
        Dim col As Color

        WR = (MaxReal - MinReal) / (Canvas.Width - 1) 'Ancho de cada pixel en el plano complejo
        HR = (MaxImaginary - MinImaginary) / (Canvas.Height - 1) 'Altura de cada pixel en el plano complejo

        'Los for de abajo son necesarios para invertir los for del codigo original (x va de 0 al Ancho y no de -Ancho/2 a Ancho/2)
        'Ahora es importante entrar a cada seccion del region haciendo un (x*WR + Regionmin.x)  y (y*HR + Regionmin.y)
        max = New Complex(MinReal + WR * CurrentColumn, MaxImaginary)
        zx = New Complex(0, 0)

        Dim antialising As Integer 'Tamño de rejilla del supersampling
        antialising = Samples
        zn = New Complex(0, 0)

        Dim adx As Double = WR / antialising
        Dim ady As Double = HR / antialising

        avgR = 0
        avgG = 0
        avgB = 0

        col = Color.Black

        For w = CurrentColumn To Canvas.Width - 1 'Ancho del mapa
            For h = 0 To Canvas.Height - 1 'Altura del mapa
                zn = max
                avgR = 0
                avgG = 0
                avgB = 0
                For x = 0 To antialising - 1 'AntiAliasing
                    For y = 0 To antialising - 1 'AntiAliasing
                        AppHost.Application.DoEvents()
                        ' zx is the per-sample constant; unlike RenderBurningShip the pixel sets
                        ' the constant here, not the starting value.
                        zx = RootLocator.Transform(Roots, zn) 'Transformada antes de iniciar las iteraciones
                        zin = InitialValue
                        i = 0
                        ' Cleared per sample for the same reason as in RenderBurningShip.
                        z1.X = -1
                        Do While i < MaxIterations AndAlso zin.Magnitude() <= EscapeRadius AndAlso z1.X = -1
                            zin = New Complex(Abs(zin.Real()), Abs(zin.Imaginary())) 'Formula de interacion
                            ' Each step computes (|Re z| + i|Im z|)^Exponent - c with c taken from
                            ' the transformed pixel.
                            zin = Complex.Pow(zin, Exponent) - zx
                            z1 = MapToPixel(zin)
                            i += 1
                        Loop
                        If i = MaxIterations AndAlso UseInteriorColor Then
                            avgR += Pow((InteriorColor.R - 0) / 255, 2.2)
                            avgG += Pow((InteriorColor.G - 0) / 255, 2.2)
                            avgB += Pow((InteriorColor.B - 0) / 255, 2.2)
                        Else
                            ' Colouring takes the mapped point and count, as in RenderBurningShip.
                            col = GetPixelColor(z1, i)
                            avgR += Pow((col.R - 0) / 255, 2.2)
                            avgG += Pow((col.G - 0) / 255, 2.2)
                            avgB += Pow((col.B - 0) / 255, 2.2)
                        End If
                        zn = New Complex(zn.Real(), zn.Imaginary() - ady)
                    Next y
                    zn = New Complex(zn.Real() + adx, max.Imaginary())
                Next x
                avgR = avgR / Pow(antialising, 2)
                avgG = avgG / Pow(antialising, 2)
                avgB = avgB / Pow(antialising, 2)
                avgR = Pow(avgR, 1.0 / 2.2) * 255
                avgG = Pow(avgG, 1.0 / 2.2) * 255
                avgB = Pow(avgB, 1.0 / 2.2) * 255
                Canvas.SetPixel(w, h, Color.FromArgb(CInt(avgR), CInt(avgG), CInt(avgB)))
                max = New Complex(max.Real(), max.Imaginary() - HR)
            Next
            CurrentColumn = w + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) + StringDecoder.GetText(-671546033)
            Me.Text = Join(StatusParts, StringDecoder.GetText(-671535689))

            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            max = New Complex(max.Real() + WR, MaxImaginary)
        Next

        ' Cancel keeps CurrentColumn for resuming; a finished scan resets it.
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0

    End Sub

    ''' <summary>
    ''' Solves z^Exponent = 1 from each transformed pixel point with a relaxed Halley step and
    ''' colours each sample by how many steps it took to converge.
    ''' </summary>
    Private Sub RenderNewton()

        Dim w, h, x, y As Integer
        Dim WR, HR, avgR, avgG, avgB As Double
        Dim i As Integer = 0
        Dim max, zn, zin As Complex
        Dim z0, z1, z2, z3 As Complex
        Dim col As Color

        WR = (MaxReal - MinReal) / (Canvas.Width - 1) 'Ancho de cada pixel en el plano complejo
        HR = (MaxImaginary - MinImaginary) / (Canvas.Height - 1) 'Altura de cada pixel en el plano complejo

        'Los for de abajo son necesarios para invertir los for del codigo original (x vata de 0 al Ancho y no de -Ancho/2 a Ancho/2)
        'Ahora es importante entrar a cada seccion del region haciendo un (x*WR + Regionmin.x)  y (y*HR + Regionmin.y)
        max = New Complex(MinReal + WR * CurrentColumn, MaxImaginary)
        z0 = New Complex(max.Real(), max.Imaginary())
        zin = New Complex(0, 0)
        z1 = New Complex(0, 0)
        z2 = New Complex(0, 0)
        z3 = New Complex(0, 0)

        Dim yanti, xanti As Double
        Dim antialising As Integer 'Tamño de rejilla del supersampling
        antialising = Samples
        zn = New Complex(0, 0)

        yanti = WR / antialising
        xanti = HR / antialising

        avgR = 0
        avgG = 0
        avgB = 0

        col = Nothing

        For w = CurrentColumn To Canvas.Width - 1 'Ancho del mapa
            For h = 0 To Canvas.Height - 1 'Altura del mapa
                zn = max
                avgR = 0
                avgG = 0
                avgB = 0
                For x = 0 To antialising - 1 'AntiAliasing
                    For y = 0 To antialising - 1 'AntiAliasing
                        AppHost.Application.DoEvents()
                        ' The transformed sub-sample point is the initial guess for the root
                        ' search.
                        z0 = RootLocator.Transform(Roots, zn) 'Transformada antes de iniciar las iteraciones
                        i = 0
                        Do 'Motor del fractal
                            ' The counter is raised before the limit test, and stepping it back on
                            ' overflow leaves i at exactly MaxIterations when the search runs out.
                            i += 1
                            If i > MaxIterations Then
                                i -= 1
                                Exit Do
                            End If
                            ' These three lines give f(z) = z^n - 1, f'(z) = n z^(n-1) and f''(z)
                            ' = n(n-1) z^(n-2) for n = Exponent; with Exponent 3 they are z^3 - 1,
                            ' 3z^2 and 6z.
                            z1 = Complex.Pow(z0, Exponent) - Complex.One()
                            z2 = Complex.Pow(z0, Exponent - 1) * New Complex(Exponent, 0)
                            z3 = Complex.Pow(z0, Exponent - 2) * New Complex(Exponent * (Exponent - 1), 0)
                            'Formula de interacion
                            zin = z1 * z2 * New Complex(2, 0) / (Complex.Pow(z2, 2) * New Complex(2, 0) - z1 * z3) * Relaxation
                            ' zin is the Halley correction 2 f f' / (2 f'^2 - f f'') scaled by
                            ' Relaxation, and the loop repeats while its squared size is above
                            ' 1e-7, that is, until the step is below about 3.2e-4.
                            z0 -= zin
                        Loop While Pow(zin.Magnitude(), 2) > 0.0000001F
                        ' A sample that converges on exactly step MaxIterations also ends with i =
                        ' MaxIterations and takes the interior colour when that option is on.
                        If i = MaxIterations AndAlso UseInteriorColor Then
                            avgR += Pow((InteriorColor.R - 0) / 255, 2.2)
                            avgG += Pow((InteriorColor.G - 0) / 255, 2.2)
                            avgB += Pow((InteriorColor.B - 0) / 255, 2.2)
                        Else
                            ' The palette index is the convergence step count modulo the palette
                            ' size, so bands mark equal convergence speed rather than escape time.
                            col = ColorPalettes.GetWrappedColor(Palette.Colors(), i Mod Palette.Count(), PaletteOffset)
                            avgR += Pow((col.R - 0) / 255, 2.2)
                            avgG += Pow((col.G - 0) / 255, 2.2)
                            avgB += Pow((col.B - 0) / 255, 2.2)
                        End If
                        ' The vertical sub-step is xanti and the horizontal one is yanti, matching
                        ' how they were set from HR and WR.
                        zn = New Complex(zn.Real(), zn.Imaginary() - xanti)
                    Next y
                    zn = New Complex(zn.Real() + yanti, max.Imaginary())
                Next x
                avgR = avgR / Pow(antialising, 2)
                avgG = avgG / Pow(antialising, 2)
                avgB = avgB / Pow(antialising, 2)
                avgR = Pow(avgR, 1.0 / 2.2) * 255
                avgG = Pow(avgG, 1.0 / 2.2) * 255
                avgB = Pow(avgB, 1.0 / 2.2) * 255
                Canvas.SetPixel(w, h, Color.FromArgb(CInt(avgR), CInt(avgG), CInt(avgB)))
                max = New Complex(max.Real(), max.Imaginary() - HR)
            Next
            CurrentColumn = w + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) + StringDecoder.GetText(-671546033)
            Me.Text = Join(StatusParts, StringDecoder.GetText(-671535689))

            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            max = New Complex(max.Real() + WR, MaxImaginary)
        Next

        ' Cancel and completion update CurrentColumn and the cancel flag as in the escape-time
        ' renderers.
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0

    End Sub

    ''' <summary>
    ''' Same relaxed Halley search on z^Exponent - 1 as RenderNewton, but each sample's initial
    ''' guess is the reciprocal of its transformed plane point.
    ''' </summary>
    Private Sub RenderNewtonCached()

        Dim w, h, x, y As Integer
        Dim WR, HR, avgR, avgG, avgB As Double
        Dim i As Integer = 0
        Dim max, mov, zn As Complex
        Dim z1, z2, zz, zr As Complex
        Dim col As Color

        WR = (MaxReal - MinReal) / (Canvas.Width - 1)
        HR = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)

        max = New Complex(MinReal + WR * CurrentColumn, MaxImaginary)
        zn = New Complex(max.Real(), max.Imaginary())
        zr = New Complex(0, 0)
        z1 = New Complex(0, 0)
        z2 = New Complex(0, 0)
        zz = New Complex(0, 0)

        Dim ym, xm As Double
        Dim antialising As Integer
        antialising = Samples
        mov = New Complex(0, 0)

        ' ym is the horizontal and xm the vertical sub-sample step, as in RenderAbsTransformed.
        ym = WR / antialising
        xm = HR / antialising

        avgR = 0
        avgG = 0
        avgB = 0

        col = Nothing

        For w = CurrentColumn To Canvas.Width - 1
            For h = 0 To Canvas.Height - 1
                mov = max
                avgR = 0
                avgG = 0
                avgB = 0
                For x = 0 To antialising - 1
                    For y = 0 To antialising - 1
                        AppHost.Application.DoEvents()
                        ' Starting from the reciprocal turns the view inside out around the origin
                        ' before the root search begins.
                        zn = Complex.Invert(RootLocator.Transform(Roots, mov))
                        i = 0
                        Do 'Motor del fractal
                            ' As in RenderNewton, the step-back on overflow keeps i at exactly
                            ' MaxIterations for the interior test.
                            i += 1
                            If i > MaxIterations Then
                                i -= 1
                                Exit Do
                            End If
                            z1 = Complex.Pow(zn, Exponent) - Complex.One()
                            z2 = Complex.Pow(zn, Exponent - 1) * New Complex(Exponent, 0)
                            zz = Complex.Pow(zn, Exponent - 2) * New Complex(Exponent * (Exponent - 1), 0)
                            ' The 2 * 1 factors evaluate to 2, so this is the same Halley
                            ' correction as in RenderNewton, scaled by Relaxation.
                            zr = ((z1 * z2 * New Complex(2 * 1, 0)) / ((Complex.Pow(z2, 2) * New Complex(2 * 1, 0)) - (z1 * zz))) * Relaxation
                            zn -= zr
                        Loop While Pow(zr.Magnitude(), 2) > 0.0000001F
                        If i = MaxIterations AndAlso UseInteriorColor Then
                            avgR += Pow((InteriorColor.R - 0) / 255, 2.2)
                            avgG += Pow((InteriorColor.G - 0) / 255, 2.2)
                            avgB += Pow((InteriorColor.B - 0) / 255, 2.2)
                        Else
                            ' Colours come from the cyclic palette indexed by the convergence step
                            ' count, offset by PaletteOffset.
                            col = ColorPalettes.GetWrappedColor(Palette.Colors(), i Mod Palette.Count(), PaletteOffset)
                            avgR += Pow((col.R - 0) / 255, 2.2)
                            avgG += Pow((col.G - 0) / 255, 2.2)
                            avgB += Pow((col.B - 0) / 255, 2.2)
                        End If
                        mov = New Complex(mov.Real(), mov.Imaginary() - xm)
                    Next
                    mov = New Complex(mov.Real() + ym, max.Imaginary())
                Next
                avgR = avgR / Pow(antialising, 2)
                avgG = avgG / Pow(antialising, 2)
                avgB = avgB / Pow(antialising, 2)
                avgR = Pow(avgR, 1.0 / 2.2) * 255
                avgG = Pow(avgG, 1.0 / 2.2) * 255
                avgB = Pow(avgB, 1.0 / 2.2) * 255
                Canvas.SetPixel(w, h, Color.FromArgb(CInt(avgR), CInt(avgG), CInt(avgB)))
                max = New Complex(max.Real(), max.Imaginary() - HR)
            Next
            CurrentColumn = w + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) + StringDecoder.GetText(-671546033)
            Me.Text = Join(StatusParts, StringDecoder.GetText(-671535689))

            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            max = New Complex(max.Real() + WR, MaxImaginary)
        Next

        ' A cancelled render resumes at CurrentColumn; a completed one resets it to 0.
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0

    End Sub

#End Region

End Class
