' Renders a root-finding fractal into Canvas one pixel column at a time, using seven
' near-identical routines that differ in the iteration step, in whether the per-pixel offset goes
' through Complex.Invert, and in how a sample is colored. Each pixel maps to a point of the
' rectangle MinReal..MaxReal by MinImaginary..MaxImaginary, and that point only feeds an offset s
' that is added to every step, while the iteration itself restarts from InitialValue for each
' sample. Samples×Samples sub-points per pixel are colored, averaged in linear light and written
' with SetPixel. CurrentColumn, CancelRequested and StatusParts are shared state: a cancelled
' render keeps CurrentColumn so the next call resumes there, and a finished one resets it to 0.
Partial Class FractalForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Halley-style render with the offset used directly: each sample iterates f(z) = z^Exponent −
    ''' 1 with the step 2·f·f'/(2·f'^2 − f·f'') and is colored by its step count through the
    ''' palette.
    ''' </summary>
    Private Sub RenderHalleyColumns()
        'Primeras dos lienas buscan determinar las coordenadas del pixel sobre el cual se va a iterar, 
        'la resta considera el hecho de que el plano complejo (axes) se guarda en un picturebox y este se ordena de forma diferente
        Dim z1 As New Complex(InitialValue.Real(), InitialValue.Imaginary())
        Dim DOp As Integer = 0
        ' Spacing between pixel points; dividing by Width − 1 puts column 0 on MinReal and the
        ' last column on MaxReal, e.g. MinReal −2, MaxReal 2 and width 401 give 0.01 per column.
        Dim incX As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        ' Same for the imaginary axis; rows count down from MaxImaginary, so row 0 is the top edge
        ' of the plane.
        Dim incY As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)

        ' Top point of the first column to draw; seeding the real part from CurrentColumn keeps
        ' resumed columns aligned with the ones already drawn.
        Dim cima As New Complex(MinReal + incX * CurrentColumn, MaxImaginary)
        Dim valoractual As Complex = New Complex(0, 0)
        Dim p As Complex = New Complex(0, 0)
        Dim f As Complex = New Complex(0, 0)
        Dim fz As Complex = New Complex(0, 0)
        Dim fp As Complex = New Complex(0, 0)
        Dim s As Complex = New Complex(0, 0)
        ' Sub-sample spacing: with Samples = 3 and incX = 0.01 each sub-step is about 0.0033, so
        ' the Samples×Samples sub-points tile the cell to the right of and below the pixel's
        ' point.
        Dim incX0 As Double = incX / Samples
        Dim incY0 As Double = incY / Samples
        Dim r0, g0, b0 As Double
        Dim cc As Color

        ' Columns are walked left to right, and all per-column bookkeeping (progress, refresh,
        ' cancel check) happens only after a column is finished.
        For i As Integer = CurrentColumn To Canvas.Width - 1
            For j As Integer = 0 To Canvas.Height - 1
                ' Each pixel restarts its sub-sample walk at the pixel's own plane point.
                valoractual = cima
                ' Linear-light sums over the Samples^2 sub-samples of this pixel.
                r0 = 0
                g0 = 0
                b0 = 0
                For DeptX As Integer = 0 To Samples - 1
                    For DeptY As Integer = 0 To Samples - 1
                        ' Pumps the message loop for every sub-sample so the window keeps painting
                        ' and responding during long renders, but CancelRequested is only examined
                        ' once per column.
                        My.Application.DoEvents()

                        ' The plane point enters the iteration only through this offset, which is
                        ' added to every step below; z1 restarts at InitialValue, so neighbouring
                        ' samples differ only in s.
                        s = RootLocator.Evaluate(Roots, valoractual)
                        z1 = InitialValue
                        DOp = 0

                        ' DOp counts steps; when it passes MaxIterations it is stepped back, so
                        ' DOp = MaxIterations marks a sample that ran out of steps, and a sample
                        ' that stops on exactly its MaxIterations-th step ends with the same
                        ' count.
                        Do
                            DOp += 1
                            If DOp > MaxIterations Then
                                DOp -= 1
                                Exit Do
                            End If
                            ' f(z) = z^Exponent − 1 with its first and second derivatives
                            ' Exponent·z^(Exponent−1) and Exponent·(Exponent−1)·z^(Exponent−2),
                            ' written out directly.
                            f = Complex.Power(z1, Exponent) - Complex.One()
                            fz = Complex.Power(z1, Exponent - 1) * New Complex(Exponent, 0)
                            fp = Complex.Power(z1, Exponent - 2) * New Complex(Exponent * (Exponent - 1), 0)
                            ' Halley correction; for Exponent 3 at z = 2: f = 7, f' = 12, f'' =
                            ' 12, so p = 168 / (288 − 84) ≈ 0.82.
                            p = f * fz * New Complex(2, 0) / (Complex.Power(fz, 2) * New Complex(2, 0) - f * fp)
                            ' Relaxation scales the step and s shifts it; with Relaxation 1 and s
                            ' = 0 this is the plain correction toward a root of z^Exponent − 1.
                            p = p * Relaxation + s
                            ' The loop stops once |p|^2 is at most 1e-7, i.e. when the last step
                            ' was shorter than about 3.2e-4; because p includes s, this happens
                            ' where the correction cancels the offset, not necessarily at a root.
                            z1 -= p

                        Loop While p.Magnitude() ^ 2 > 0.0000001F 'Buscamos hasta que el radio sea menor que e hiperbola

                        ' The interior color is used only when the step budget ran out and
                        ' UseInteriorColor is set; otherwise even a sample that never converged
                        ' takes a palette color for its count.
                        If DOp = MaxIterations AndAlso UseInteriorColor Then
                            ' Colors are decoded with gamma 2.2 before summing, so the average is
                            ' taken in linear light rather than on the stored 0–255 values.
                            r0 += (InteriorColor.R / 255) ^ 2.2
                            g0 += (InteriorColor.G / 255) ^ 2.2
                            b0 += (InteriorColor.B / 255) ^ 2.2
                        Else
                            ' The palette index is the step count wrapped by the palette width,
                            ' e.g. width 64 and DOp 70 give index 6, with PaletteOffset passed on
                            ' to GetWrappedColor.
                            cc = ColorPalettes.GetWrappedColor(Palette.BColors(), DOp Mod Palette.GetWidth(), PaletteOffset)
                            r0 += (cc.R / 255) ^ 2.2
                            g0 += (cc.G / 255) ^ 2.2
                            b0 += (cc.B / 255) ^ 2.2
                        End If
                        ' Next sub-sample, one sub-step lower in the same sub-column.
                        valoractual = New Complex(valoractual.Real(), valoractual.Imaginary() - incY0)
                    Next
                    ' After a full sub-column, move right one sub-step and return to the pixel's
                    ' top edge, taken from cima, which stays unchanged until the pixel is done.
                    valoractual = New Complex(valoractual.Real() + incX0, cima.Imaginary())
                Next
                ' Average over the Samples^2 sub-samples, then re-encode with exponent 1/2.2; e.g.
                ' Samples = 2 with two black and two white samples gives an average of 0.5,
                ' 0.5^(1/2.2) ≈ 0.73, so 186 per channel rather than 128.
                r0 = r0 / (Samples ^ 2)
                g0 = g0 / (Samples ^ 2)
                b0 = b0 / (Samples ^ 2)
                r0 = (r0 ^ (1 / 2.2)) * 255
                g0 = (g0 ^ (1 / 2.2)) * 255
                b0 = (b0 ^ (1 / 2.2)) * 255
                ' Each channel stays within 0–255 because every summed term lies in 0–1; the
                ' Double values are converted to Integer when passed to FromArgb.
                Canvas.SetPixel(i, j, Color.FromArgb(r0, g0, b0))
                ' Next pixel down the column.
                cima = New Complex(cima.Real(), cima.Imaginary() - incY)
            Next
            ' Stored before the cancel check, so a cancelled render resumes at the first undrawn
            ' column.
            CurrentColumn = i + 1
            ' Progress is the share of finished columns, e.g. 100 of 400 gives 25, formatted with
            ' two decimals.
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033) ' mostramos al usuario el porcentaje de progreso.
            ' The window title is rebuilt from all StatusParts, with part 0 now holding the
            ' progress.
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then GetPictureBox().Refresh() 'Se refresca la imagen generada en tiempo real.
            ' Cancellation is honoured only between columns, so the column just drawn is always
            ' complete.
            If CancelRequested Then Exit For
            ' Move to the next column and reset the imaginary part, which the row loop had walked
            ' down to the bottom edge.
            cima = New Complex(cima.Real() + incX, MaxImaginary)
        Next
        ' A cancel is consumed here and CurrentColumn is kept for resuming, while a full pass
        ' resets CurrentColumn to 0 so the next render starts from the left edge.
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0

    End Sub
    ''' <summary>
    ''' Same walk, Halley step and palette coloring as RenderHalleyColumns, including the
    ''' column-by-column order, but the offset goes through Complex.Invert before use.
    ''' </summary>
    Private Sub RenderHalleyRows()
        Dim z1 As New Complex(InitialValue.Real(), InitialValue.Imaginary())
        Dim DOp As Integer = 0
        Dim incX As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim incY As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)

        Dim cima As New Complex(MinReal + incX * CurrentColumn, MaxImaginary)
        Dim valoractual As Complex = New Complex(0, 0)
        Dim p As Complex = New Complex(0, 0)
        Dim f As Complex = New Complex(0, 0)
        Dim fz As Complex = New Complex(0, 0)
        Dim fp As Complex = New Complex(0, 0)
        Dim s As Complex = New Complex(0, 0)
        Dim incX0 As Double = incX / Samples
        Dim incY0 As Double = incY / Samples
        Dim r0, g0, b0 As Double
        Dim cc As Color

        ' Resumes from CurrentColumn under the same rules as RenderHalleyColumns; cima is seeded
        ' from the same value, so the columns line up.
        For i As Integer = CurrentColumn To Canvas.Width - 1
            For j As Integer = 0 To Canvas.Height - 1
                valoractual = cima
                r0 = 0
                g0 = 0
                b0 = 0
                For DeptX As Integer = 0 To Samples - 1
                    For DeptY As Integer = 0 To Samples - 1
                        My.Application.DoEvents()

                        DOp = 0
                        z1 = InitialValue
                        ' The only change from RenderHalleyColumns: the evaluated offset is passed
                        ' through Complex.Invert, and that result is what every step adds.
                        s = Complex.Invert(RootLocator.Evaluate(Roots, valoractual))

                        Do
                            DOp += 1
                            If DOp > MaxIterations Then
                                DOp -= 1
                                Exit Do
                            End If
                            f = Complex.Power(z1, Exponent) - Complex.One()
                            fz = Complex.Power(z1, Exponent - 1) * New Complex(Exponent, 0)
                            fp = Complex.Power(z1, Exponent - 2) * New Complex(Exponent * (Exponent - 1), 0)
                            p = f * fz * New Complex(2, 0) / (Complex.Power(fz, 2) * New Complex(2, 0) - f * fp)
                            p = p * Relaxation + s
                            z1 -= p

                        Loop While p.Magnitude() ^ 2 > 0.0000001F 'Buscamos hasta que el radio sea menor que e hiperbola

                        If DOp = MaxIterations AndAlso UseInteriorColor Then
                            r0 += (InteriorColor.R / 255) ^ 2.2
                            g0 += (InteriorColor.G / 255) ^ 2.2
                            b0 += (InteriorColor.B / 255) ^ 2.2
                        Else
                            cc = ColorPalettes.GetWrappedColor(Palette.BColors(), DOp Mod Palette.GetWidth(), PaletteOffset)
                            r0 += (cc.R / 255) ^ 2.2
                            g0 += (cc.G / 255) ^ 2.2
                            b0 += (cc.B / 255) ^ 2.2
                        End If
                        valoractual = New Complex(valoractual.Real(), valoractual.Imaginary() - incY0)
                    Next
                    valoractual = New Complex(valoractual.Real() + incX0, cima.Imaginary())
                Next
                r0 = r0 / (Samples ^ 2)
                g0 = g0 / (Samples ^ 2)
                b0 = b0 / (Samples ^ 2)
                r0 = (r0 ^ (1 / 2.2)) * 255
                g0 = (g0 ^ (1 / 2.2)) * 255
                b0 = (b0 ^ (1 / 2.2)) * 255
                ' Written column by column and pixel by pixel with the same gamma averaging as the
                ' first routine.
                Canvas.SetPixel(i, j, Color.FromArgb(r0, g0, b0))
                cima = New Complex(cima.Real(), cima.Imaginary() - incY)
            Next
            CurrentColumn = i + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033) ' mostramos al usuario el porcentaje de progreso.
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then GetPictureBox().Refresh() 'Se refresca la imagen generada en tiempo real.
            If CancelRequested Then Exit For
            cima = New Complex(cima.Real() + incX, MaxImaginary)
        Next
        ' Same resume rule: a cancel keeps CurrentColumn and clears the flag, and completion
        ' resets CurrentColumn to 0.
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0
    End Sub
    ''' <summary>
    ''' Halley step with the inverted offset, but after every step MapToPixel is asked where z1
    ''' landed, and the sample ends as soon as it reports a hit; the color then comes from
    ''' GetPixelColor for that point and the step count instead of from the palette.
    ''' </summary>
    Private Sub RenderHalleyRootColumns()
        Dim z1 As New Complex(InitialValue.Real(), InitialValue.Imaginary())
        ' X = −1 is the value the loop treats as no hit yet.
        Dim clc As New Point(-1, 0)
        Dim DOp As Integer = 0
        Dim incX As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim incY As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim cima As New Complex(MinReal + incX * CurrentColumn, MaxImaginary)
        Dim valoractual As Complex = New Complex(0, 0)
        Dim p As Complex = New Complex(0, 0)
        Dim f As Complex = New Complex(0, 0)
        Dim fz As Complex = New Complex(0, 0)
        Dim fp As Complex = New Complex(0, 0)
        Dim s As Complex = New Complex(0, 0)
        Dim incX0 As Double = incX / Samples
        Dim incY0 As Double = incY / Samples
        Dim r0, g0, b0 As Double
        Dim cc As Color = Color.Black

        For i As Integer = CurrentColumn To Canvas.Width - 1
            For j As Integer = 0 To Canvas.Height - 1
                valoractual = cima
                r0 = 0
                g0 = 0
                b0 = 0
                For DeptX As Integer = 0 To Samples - 1
                    For DeptY As Integer = 0 To Samples - 1
                        My.Application.DoEvents()

                        DOp = 0
                        z1 = InitialValue
                        s = Complex.Invert(RootLocator.Evaluate(Roots, valoractual))
                        ' Reset for every sample so a hit from the previous sample cannot carry
                        ' over when the loop exits before calling MapToPixel, which happens only
                        ' when MaxIterations is below 1.
                        clc.X = -1
                        Do
                            DOp += 1
                            If DOp > MaxIterations Then
                                DOp -= 1
                                Exit Do
                            End If
                            f = Complex.Power(z1, Exponent) - Complex.One()
                            fz = Complex.Power(z1, Exponent - 1) * New Complex(Exponent, 0)
                            fp = Complex.Power(z1, Exponent - 2) * New Complex(Exponent * (Exponent - 1), 0)
                            p = f * fz * New Complex(2, 0) / (Complex.Power(fz, 2) * New Complex(2, 0) - f * fp)
                            p = p * Relaxation + s
                            z1 -= p
                            ' The loop continues only while the step is still large and MapToPixel
                            ' returned X = −1; any other X ends the sample at once, even before
                            ' the step gets small.
                            clc = MapToPixel(z1)
                        Loop While p.Magnitude() ^ 2 > 0.0000001F AndAlso clc.X = -1 'Buscamos hasta que el radio sea menor que e hiperbola

                        If DOp = MaxIterations AndAlso UseInteriorColor Then
                            r0 += (InteriorColor.R / 255) ^ 2.2
                            g0 += (InteriorColor.G / 255) ^ 2.2
                            b0 += (InteriorColor.B / 255) ^ 2.2
                        Else
                            ' When the loop ended on the small-step test, or ran out of steps
                            ' without interior coloring, clc still has X = −1, and GetPixelColor
                            ' receives that together with DOp.
                            cc = GetPixelColor(clc, DOp)
                            r0 += (cc.R / 255) ^ 2.2
                            g0 += (cc.G / 255) ^ 2.2
                            b0 += (cc.B / 255) ^ 2.2
                        End If
                        valoractual = New Complex(valoractual.Real(), valoractual.Imaginary() - incY0)
                    Next
                    valoractual = New Complex(valoractual.Real() + incX0, cima.Imaginary())
                Next
                r0 = r0 / (Samples ^ 2)
                g0 = g0 / (Samples ^ 2)
                b0 = b0 / (Samples ^ 2)
                r0 = (r0 ^ (1 / 2.2)) * 255
                g0 = (g0 ^ (1 / 2.2)) * 255
                b0 = (b0 ^ (1 / 2.2)) * 255
                Canvas.SetPixel(i, j, Color.FromArgb(r0, g0, b0))
                cima = New Complex(cima.Real(), cima.Imaginary() - incY)
            Next
            CurrentColumn = i + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033) ' mostramos al usuario el porcentaje de progreso.
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then GetPictureBox().Refresh() 'Se refresca la imagen generada en tiempo real.
            If CancelRequested Then Exit For
            cima = New Complex(cima.Real() + incX, MaxImaginary)
        Next
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0
    End Sub
    ''' <summary>
    ''' Same frame as RenderHalleyColumns with the offset used directly, but the step is f/f'·(1 +
    ''' f·f''/(2·f'^2)), a Newton step scaled by a second-derivative correction.
    ''' </summary>
    Private Sub RenderNewtonColumns()
        Dim z1 As New Complex(InitialValue.Real(), InitialValue.Imaginary())
        Dim DOp As Integer = 0
        Dim incX As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim incY As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)

        Dim cima As New Complex(MinReal + incX * CurrentColumn, MaxImaginary)
        Dim valoractual As Complex = New Complex(0, 0)
        Dim p As Complex = New Complex(0, 0)
        Dim f As Complex = New Complex(0, 0)
        Dim fz As Complex = New Complex(0, 0)
        Dim fp As Complex = New Complex(0, 0)
        Dim s As Complex = New Complex(0, 0)
        Dim incX0 As Double = incX / Samples
        Dim incY0 As Double = incY / Samples
        Dim r0, g0, b0 As Double
        Dim cc As Color

        For i As Integer = CurrentColumn To Canvas.Width - 1
            For j As Integer = 0 To Canvas.Height - 1
                valoractual = cima
                r0 = 0
                g0 = 0
                b0 = 0
                For DeptX As Integer = 0 To Samples - 1
                    For DeptY As Integer = 0 To Samples - 1
                        My.Application.DoEvents()

                        ' Offset taken directly, without Complex.Invert, as in
                        ' RenderHalleyColumns.
                        s = RootLocator.Evaluate(Roots, valoractual)
                        z1 = InitialValue
                        DOp = 0

                        Do
                            DOp += 1
                            If DOp > MaxIterations Then
                                DOp -= 1
                                Exit Do
                            End If
                            f = Complex.Power(z1, Exponent) - Complex.One()
                            fz = Complex.Power(z1, Exponent - 1) * New Complex(Exponent, 0)
                            fp = Complex.Power(z1, Exponent - 2) * New Complex(Exponent * (Exponent - 1), 0)
                            ' Relaxation multiplies the whole corrected step before s is added;
                            ' for Exponent 3 at z = 2, f/f' = 7/12 ≈ 0.583 and f·f''/(2·f'^2) =
                            ' 84/288 ≈ 0.292, so p ≈ 0.583·1.292 ≈ 0.75 with Relaxation 1 and s =
                            ' 0.
                            p = f / fz * (New Complex(1, 0) + f * fp / (New Complex(2, 0) * Complex.Power(fz, 2))) * Relaxation + s
                            z1 -= p

                        Loop While p.Magnitude() ^ 2 > 0.0000001F 'Buscamos hasta que el radio sea menor que e hiperbola

                        If DOp = MaxIterations AndAlso UseInteriorColor Then
                            r0 += (InteriorColor.R / 255) ^ 2.2
                            g0 += (InteriorColor.G / 255) ^ 2.2
                            b0 += (InteriorColor.B / 255) ^ 2.2
                        Else
                            ' Palette coloring by wrapped step count, the same as the Halley
                            ' routines without the hit test.
                            cc = ColorPalettes.GetWrappedColor(Palette.BColors(), DOp Mod Palette.GetWidth(), PaletteOffset)
                            r0 += (cc.R / 255) ^ 2.2
                            g0 += (cc.G / 255) ^ 2.2
                            b0 += (cc.B / 255) ^ 2.2
                        End If
                        valoractual = New Complex(valoractual.Real(), valoractual.Imaginary() - incY0)
                    Next
                    valoractual = New Complex(valoractual.Real() + incX0, cima.Imaginary())
                Next
                r0 = r0 / (Samples ^ 2)
                g0 = g0 / (Samples ^ 2)
                b0 = b0 / (Samples ^ 2)
                r0 = (r0 ^ (1 / 2.2)) * 255
                g0 = (g0 ^ (1 / 2.2)) * 255
                b0 = (b0 ^ (1 / 2.2)) * 255
                Canvas.SetPixel(i, j, Color.FromArgb(r0, g0, b0))
                cima = New Complex(cima.Real(), cima.Imaginary() - incY)
            Next
            CurrentColumn = i + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033) ' mostramos al usuario el porcentaje de progreso.
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then GetPictureBox().Refresh() 'Se refresca la imagen generada en tiempo real.
            If CancelRequested Then Exit For
            cima = New Complex(cima.Real() + incX, MaxImaginary)
        Next
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0
    End Sub
    ''' <summary>
    ''' Corrected-Newton step with the inverted offset; traversal, supersampling and palette
    ''' coloring match RenderNewtonColumns.
    ''' </summary>
    Private Sub RenderNewtonRows()
        Dim z1 As New Complex(InitialValue.Real(), InitialValue.Imaginary())
        Dim DOp As Integer = 0
        Dim incX As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim incY As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)

        Dim cima As New Complex(MinReal + incX * CurrentColumn, MaxImaginary)
        Dim valoractual As Complex = New Complex(0, 0)
        Dim p As Complex = New Complex(0, 0)
        Dim f As Complex = New Complex(0, 0)
        Dim fz As Complex = New Complex(0, 0)
        Dim fp As Complex = New Complex(0, 0)
        Dim s As Complex = New Complex(0, 0)
        Dim incX0 As Double = incX / Samples
        Dim incY0 As Double = incY / Samples
        Dim r0, g0, b0 As Double
        Dim cc As Color

        For i As Integer = CurrentColumn To Canvas.Width - 1
            For j As Integer = 0 To Canvas.Height - 1
                valoractual = cima
                r0 = 0
                g0 = 0
                b0 = 0
                For DeptX As Integer = 0 To Samples - 1
                    For DeptY As Integer = 0 To Samples - 1
                        My.Application.DoEvents()

                        DOp = 0
                        z1 = InitialValue
                        ' The offset is inverted here, as in RenderHalleyRows.
                        s = Complex.Invert(RootLocator.Evaluate(Roots, valoractual))

                        Do
                            DOp += 1
                            If DOp > MaxIterations Then
                                DOp -= 1
                                Exit Do
                            End If
                            f = Complex.Power(z1, Exponent) - Complex.One()
                            fz = Complex.Power(z1, Exponent - 1) * New Complex(Exponent, 0)
                            fp = Complex.Power(z1, Exponent - 2) * New Complex(Exponent * (Exponent - 1), 0)
                            ' Same corrected step as RenderNewtonColumns; only s differs.
                            p = f / fz * (New Complex(1, 0) + f * fp / (New Complex(2, 0) * Complex.Power(fz, 2))) * Relaxation + s
                            z1 -= p

                        Loop While p.Magnitude() ^ 2 > 0.0000001F 'Buscamos hasta que el radio sea menor que e hiperbola

                        If DOp = MaxIterations AndAlso UseInteriorColor Then
                            r0 += (InteriorColor.R / 255) ^ 2.2
                            g0 += (InteriorColor.G / 255) ^ 2.2
                            b0 += (InteriorColor.B / 255) ^ 2.2
                        Else
                            cc = ColorPalettes.GetWrappedColor(Palette.BColors(), DOp Mod Palette.GetWidth(), PaletteOffset)
                            r0 += (cc.R / 255) ^ 2.2
                            g0 += (cc.G / 255) ^ 2.2
                            b0 += (cc.B / 255) ^ 2.2
                        End If
                        valoractual = New Complex(valoractual.Real(), valoractual.Imaginary() - incY0)
                    Next
                    valoractual = New Complex(valoractual.Real() + incX0, cima.Imaginary())
                Next
                r0 = r0 / (Samples ^ 2)
                g0 = g0 / (Samples ^ 2)
                b0 = b0 / (Samples ^ 2)
                r0 = (r0 ^ (1 / 2.2)) * 255
                g0 = (g0 ^ (1 / 2.2)) * 255
                b0 = (b0 ^ (1 / 2.2)) * 255
                Canvas.SetPixel(i, j, Color.FromArgb(r0, g0, b0))
                cima = New Complex(cima.Real(), cima.Imaginary() - incY)
            Next
            CurrentColumn = i + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033) ' mostramos al usuario el porcentaje de progreso.
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then GetPictureBox().Refresh() 'Se refresca la imagen generada en tiempo real.
            If CancelRequested Then Exit For
            cima = New Complex(cima.Real() + incX, MaxImaginary)
        Next
        ' Cancel keeps CurrentColumn for resuming, and completion resets it.
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0
    End Sub
    ''' <summary>
    ''' Corrected-Newton step with the inverted offset plus the MapToPixel early exit, coloring
    ''' through GetPixelColor like RenderHalleyRootColumns.
    ''' </summary>
    Private Sub RenderNewtonRootColumns()
        Dim z1 As New Complex(InitialValue.Real(), InitialValue.Imaginary())
        Dim clc As New Point(-1, 0)
        Dim DOp As Integer = 0
        Dim incX As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim incY As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim cima As New Complex(MinReal + incX * CurrentColumn, MaxImaginary)
        Dim valoractual As Complex = New Complex(0, 0)
        Dim p As Complex = New Complex(0, 0)
        Dim f As Complex = New Complex(0, 0)
        Dim fz As Complex = New Complex(0, 0)
        Dim fp As Complex = New Complex(0, 0)
        Dim s As Complex = New Complex(0, 0)
        Dim incX0 As Double = incX / Samples
        Dim incY0 As Double = incY / Samples
        Dim r0, g0, b0 As Double
        Dim cc As Color = Color.Black

        For i As Integer = CurrentColumn To Canvas.Width - 1
            For j As Integer = 0 To Canvas.Height - 1
                valoractual = cima
                r0 = 0
                g0 = 0
                b0 = 0
                For DeptX As Integer = 0 To Samples - 1
                    For DeptY As Integer = 0 To Samples - 1
                        My.Application.DoEvents()

                        DOp = 0
                        z1 = InitialValue
                        s = Complex.Invert(RootLocator.Evaluate(Roots, valoractual))
                        ' Cleared before each sample so the hit test starts from no hit.
                        clc.X = -1
                        Do
                            DOp += 1
                            If DOp > MaxIterations Then
                                DOp -= 1
                                Exit Do
                            End If
                            f = Complex.Power(z1, Exponent) - Complex.One()
                            fz = Complex.Power(z1, Exponent - 1) * New Complex(Exponent, 0)
                            fp = Complex.Power(z1, Exponent - 2) * New Complex(Exponent * (Exponent - 1), 0)
                            p = f / fz * (New Complex(1, 0) + f * fp / (New Complex(2, 0) * Complex.Power(fz, 2))) * Relaxation + s
                            z1 -= p
                            ' Hit test after every step; the first X other than −1 ends the
                            ' sample.
                            clc = MapToPixel(z1)
                        Loop While p.Magnitude() ^ 2 > 0.0000001F AndAlso clc.X = -1 'Buscamos hasta que el radio sea menor que e hiperbola

                        If DOp = MaxIterations AndAlso UseInteriorColor Then
                            r0 += (InteriorColor.R / 255) ^ 2.2
                            g0 += (InteriorColor.G / 255) ^ 2.2
                            b0 += (InteriorColor.B / 255) ^ 2.2
                        Else
                            ' GetPixelColor receives the hit point, or X = −1 if the loop ended
                            ' without a hit, together with the step count.
                            cc = GetPixelColor(clc, DOp)
                            r0 += (cc.R / 255) ^ 2.2
                            g0 += (cc.G / 255) ^ 2.2
                            b0 += (cc.B / 255) ^ 2.2
                        End If
                        valoractual = New Complex(valoractual.Real(), valoractual.Imaginary() - incY0)
                    Next
                    valoractual = New Complex(valoractual.Real() + incX0, cima.Imaginary())
                Next
                r0 = r0 / (Samples ^ 2)
                g0 = g0 / (Samples ^ 2)
                b0 = b0 / (Samples ^ 2)
                r0 = (r0 ^ (1 / 2.2)) * 255
                g0 = (g0 ^ (1 / 2.2)) * 255
                b0 = (b0 ^ (1 / 2.2)) * 255
                Canvas.SetPixel(i, j, Color.FromArgb(r0, g0, b0))
                cima = New Complex(cima.Real(), cima.Imaginary() - incY)
            Next
            CurrentColumn = i + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033) ' mostramos al usuario el porcentaje de progreso.
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then GetPictureBox().Refresh() 'Se refresca la imagen generada en tiempo real.
            If CancelRequested Then Exit For
            cima = New Complex(cima.Real() + incX, MaxImaginary)
        Next
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0
    End Sub
    ''' <summary>
    ''' Same as RenderNewtonRootColumns, except that the offset from RootLocator.Evaluate is used
    ''' directly, without Complex.Invert.
    ''' </summary>
    Private Sub RenderNewtonRootRows()
        Dim z1 As New Complex(InitialValue.Real(), InitialValue.Imaginary())
        Dim clc As New Point(-1, 0)
        Dim DOp As Integer = 0
        Dim incX As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim incY As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim cima As New Complex(MinReal + incX * CurrentColumn, MaxImaginary)
        Dim valoractual As Complex = New Complex(0, 0)
        Dim p As Complex = New Complex(0, 0)
        Dim f As Complex = New Complex(0, 0)
        Dim fz As Complex = New Complex(0, 0)
        Dim fp As Complex = New Complex(0, 0)
        Dim s As Complex = New Complex(0, 0)
        Dim incX0 As Double = incX / Samples
        Dim incY0 As Double = incY / Samples
        Dim r0, g0, b0 As Double
        Dim cc As Color = Color.Black

        For i As Integer = CurrentColumn To Canvas.Width - 1
            For j As Integer = 0 To Canvas.Height - 1
                valoractual = cima
                r0 = 0
                g0 = 0
                b0 = 0
                For DeptX As Integer = 0 To Samples - 1
                    For DeptY As Integer = 0 To Samples - 1
                        My.Application.DoEvents()

                        ' Offset used directly; this is the only line that differs from
                        ' RenderNewtonRootColumns.
                        s = RootLocator.Evaluate(Roots, valoractual)
                        z1 = InitialValue
                        DOp = 0
                        clc.X = -1
                        Do
                            DOp += 1
                            If DOp > MaxIterations Then
                                DOp -= 1
                                Exit Do
                            End If
                            f = Complex.Power(z1, Exponent) - Complex.One()
                            fz = Complex.Power(z1, Exponent - 1) * New Complex(Exponent, 0)
                            fp = Complex.Power(z1, Exponent - 2) * New Complex(Exponent * (Exponent - 1), 0)
                            p = f / fz * (New Complex(1, 0) + f * fp / (New Complex(2, 0) * Complex.Power(fz, 2))) * Relaxation + s
                            z1 -= p
                            ' Early exit on the first reported hit, exactly as in the other
                            ' hit-testing routines.
                            clc = MapToPixel(z1)
                        Loop While p.Magnitude() ^ 2 > 0.0000001F AndAlso clc.X = -1 'Buscamos hasta que el radio sea menor que e hiperbola

                        If DOp = MaxIterations AndAlso UseInteriorColor Then
                            r0 += (InteriorColor.R / 255) ^ 2.2
                            g0 += (InteriorColor.G / 255) ^ 2.2
                            b0 += (InteriorColor.B / 255) ^ 2.2
                        Else
                            ' The color depends on where the sample landed and how many steps it
                            ' took, not on the palette index.
                            cc = GetPixelColor(clc, DOp)
                            r0 += (cc.R / 255) ^ 2.2
                            g0 += (cc.G / 255) ^ 2.2
                            b0 += (cc.B / 255) ^ 2.2
                        End If
                        valoractual = New Complex(valoractual.Real(), valoractual.Imaginary() - incY0)
                    Next
                    valoractual = New Complex(valoractual.Real() + incX0, cima.Imaginary())
                Next
                r0 = r0 / (Samples ^ 2)
                g0 = g0 / (Samples ^ 2)
                b0 = b0 / (Samples ^ 2)
                r0 = (r0 ^ (1 / 2.2)) * 255
                g0 = (g0 ^ (1 / 2.2)) * 255
                b0 = (b0 ^ (1 / 2.2)) * 255
                Canvas.SetPixel(i, j, Color.FromArgb(r0, g0, b0))
                cima = New Complex(cima.Real(), cima.Imaginary() - incY)
            Next
            ' Progress and resume point are kept per finished column here as well.
            CurrentColumn = i + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033) ' mostramos al usuario el porcentaje de progreso.
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then GetPictureBox().Refresh() 'Se refresca la imagen generada en tiempo real.
            If CancelRequested Then Exit For
            cima = New Complex(cima.Real() + incX, MaxImaginary)
        Next
        ' A cancel is consumed and CurrentColumn kept, while completion resets it to 0 for the
        ' next render.
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0
    End Sub

End Class
