' Renders the complex-plane view into Canvas one column at a time. Each render method splits every
' pixel into a Samples × Samples grid and passes each sample point through RootLocator.Transform.
' The sample is then iterated, either as an escape-time orbit or as a root-refinement sequence.
' Its colour comes from the palette entry for the step count, from GetPixelColor with the
' MapToPixel point, or from InteriorColor. The samples are averaged in a gamma-linearised space
' and written with SetPixel. CurrentColumn carries progress between calls: a pass starts at that
' column, advances it after each finished column, keeps it when CancelRequested stops the pass,
' and resets it to 0 after a full pass.
Partial Friend NotInheritable Class FractalForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Escape-time render. Each sample uses the inverted RootLocator.Transform point as the
    ''' constant c. It iterates z ← z^Exponent + c + Momentum·(previous z) from InitialValue until
    ''' |z| exceeds EscapeRadius or MaxIterations steps are done. The step count then picks the
    ''' palette colour.
    ''' </summary>
    Private Sub RenderSupersampledOrbit()
        Dim x As Integer = 0
        Dim dx, dy, dpx, dpy, ref1, ref2, d As Double
        ' Dividing by Width − 1 puts column 0 on MinReal and column Width − 1 on MaxReal; e.g.
        ' MinReal −2, MaxReal 1 and Width 301 give dx = 0.01. dy likewise runs from MaxImaginary
        ' at row 0 down to MinImaginary at the last row.
        dx = (Me.MaxReal - Me.MinReal) / (Me.Canvas.Width - 1)
        dy = (Me.MaxImaginary - Me.MinImaginary) / (Me.Canvas.Height - 1)
        ' Starts at the column stored in CurrentColumn rather than 0, so a pass stopped by
        ' CancelRequested continues from the first column not yet drawn; the first row is the top
        ' edge.
        Dim centro0 As New Complex(Me.MinReal + dx * Me.CurrentColumn, Me.MaxImaginary)
        Dim origen As New Complex(0, 0)
        Dim zw, zw1, zp As New Complex(0, 0)
        ' cuenta is the sample count per axis, so each pixel gets cuenta² samples spaced dx/cuenta
        ' and dy/cuenta apart. Samples must be at least 1: with 0 the sample loops run no times
        ' and the averages below divide 0 by 0.
        Dim cuenta As Integer = Me.Samples
        Dim paso As New Complex(0, 0)
        dpx = dx / cuenta
        dpy = dy / cuenta
        ref1 = 0
        ref2 = 0
        d = 0
        Dim col As New Drawing.Color
        For j As Integer = Me.CurrentColumn To Me.Canvas.Width - 1 'Looping from left to right
            For m As Integer = 0 To Me.Canvas.Height - 1
                ' Every pixel starts its sample grid at its own grid point and its three channel
                ' sums at zero, so nothing carries over from the previous pixel.
                paso = centro0
                ref1 = 0
                ref2 = 0
                d = 0
                ' Samples walk down by dpy in the inner loop, then step right by dpx; with Samples
                ' 2 and dx = dy = 0.01 the offsets are (0,0), (0,−0.005), (0.005,0) and
                ' (0.005,−0.005), covering the cell right of and below the pixel point.
                For k As Integer = 0 To cuenta - 1
                    For l As Integer = 0 To cuenta - 1
                        ' DoEvents runs once per sample so window messages, including whatever
                        ' sets CancelRequested, are handled during a long pass; the flag itself is
                        ' only checked after a whole column.
                        System.Windows.Forms.Application.DoEvents()
                        ' Per-sample reset: z starts at InitialValue, the previous value used by
                        ' the Momentum term starts at zero, and the step count at 0.
                        zw = Me.InitialValue
                        zp = Complex.Zero()
                        x = 0
                        origen = Complex.Invert(RootLocator.Transform(Me.Roots, paso))
                        ' Ends after MaxIterations steps or on the first step that leaves |z|
                        ' above EscapeRadius, so x is the number of steps taken; a point that
                        ' first escapes on the very last step also ends with x = MaxIterations.
                        Do While ((((x < Me.MaxIterations) AndAlso (zw.Magnitude() <= Me.EscapeRadius)))) 'Mandelbrot Function

                            zw1 = zw

                            ' The Momentum term uses zp, the value before the current one; on the
                            ' first step zp is zero and adds nothing. zp takes zw1 only after this
                            ' line; in the other order the current value would feed the Momentum
                            ' term.
                            zw = (Complex.Pow(zw1, Me.Exponent) + origen) + (zp * Me.Momentum)
                            zp = zw1

                            x += 1
                        Loop

                        ' The interior colour is used only when the count hit the cap and
                        ' UseInteriorColor is on; with the flag off, capped samples get the
                        ' palette entry for MaxIterations like any other count.
                        If x = Me.MaxIterations AndAlso Me.UseInteriorColor Then
                            ' Each channel is scaled to 0..1 and raised to 2.2 before summing, so
                            ' the average is taken on roughly linear intensities rather than on
                            ' the stored 0..255 values.
                            ref1 += (((Me.InteriorColor.R / 255) ^ 2.2))
                            ref2 += (((Me.InteriorColor.G / 255) ^ 2.2))
                            d += (((Me.InteriorColor.B / 255) ^ 2.2))
                        Else
                            ' x Mod cqb wraps the iteration count into 0..Count()−1 for a positive
                            ' cqb. A cqb of zero throws DivideByZeroException.
                            col = ColorPalettes.GetWrappedColor(Me.Palette.GetColors(), x Mod Me.Palette.Count(), Me.PaletteOffset)
                            ' Example of the wrapping: with a 16-colour palette a count of 37
                            ' gives index 5, which GetWrappedColor receives together with
                            ' PaletteOffset.
                            ref1 += (((col.R / 255) ^ 2.2))
                            ref2 += (((col.G / 255) ^ 2.2))
                            d += (((col.B / 255) ^ 2.2))
                        End If

                        ' Moves the next sample one sub-step down; the pixel's top is restored
                        ' after the inner loop.
                        paso = New Complex(paso.Real(), paso.Imaginary() - dpy)

                    Next l
                    ' The imaginary part is reset to the pixel's top (centro0) rather than stepped
                    ' back, so each sub-column starts exactly level with the pixel point.
                    paso = New Complex(paso.Real() + dpx, centro0.Imaginary())
                Next k

                ' Averages over the cuenta² samples, then undoes the 2.2 power and rescales. With
                ' 4 samples, two white and two black, each channel sums to 2 and averages 0.5;
                ' 0.5^(1/2.2) ≈ 0.730 gives about 186, not the plain average 127.5. Every term
                ' lies in 0..1, so the result stays within 0..255 for FromArgb.
                ref1 /= cuenta ^ 2
                ref2 /= cuenta ^ 2
                d /= cuenta ^ 2
                ref1 = (ref1 ^ (1 / 2.2)) * 255
                ref2 = (ref2 ^ (1 / 2.2)) * 255
                d = (d ^ (1 / 2.2)) * 255

                ' CInt rounds to the nearest integer, sending halves to the even value.
                Me.Canvas.SetPixel(j, m, System.Drawing.Color.FromArgb(CInt(ref1), CInt(ref2), CInt(d)))
                ' Moves down one pixel row; the real part stays fixed for the whole column.
                centro0 = New Complex((centro0.Real()), (centro0.Imaginary()) - dy)
            Next m
            ' Advanced only once the column is fully written, so after a cancel it points at the
            ' first column not yet drawn. Example: Width 800, after column 399 it becomes 400 and
            ' the status shows 100·400/800 = 50.
            Me.CurrentColumn = j + 1
            Me.StatusParts(0) = LocalizationSettings.FormatValue(100 * Me.CurrentColumn / Me.Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            ' The status parts are joined into the form's title text; the suffix above and the
            ' separator here both come from StringDecoder.
            Me.Text = Join(Me.StatusParts, StringDecoder.GetText(-671535689))
            ' Refresh repaints the picture box immediately after each column when
            ' RefreshWhileRendering is set, showing the partial image.
            If Me.RefreshWhileRendering Then Me.GetPictureBox.Refresh()
            ' Cancel is honoured only here, after the column is written and CurrentColumn updated.
            If Me.CancelRequested = True Then Exit For

            ' Next column: back to the top row, one dx to the right.
            centro0 = New Complex(centro0.Real() + dx, Me.MaxImaginary)
        Next j
        ' A cancelled pass clears the flag but keeps CurrentColumn for resuming; a completed pass
        ' sets it back to 0 so the next call starts at the left edge.
        If Me.CancelRequested Then
            Me.CancelRequested = False
        Else
            Me.CurrentColumn = 0
        End If
    End Sub

    ''' <summary>
    ''' Trap variant of RenderSupersampledOrbit. It runs the same iteration, but after each step
    ''' MapToPixel is asked for a point for z, and the loop also stops as soon as that point's X is
    ''' not −1. The colour then comes from GetPixelColor with that point and the step count instead
    ''' of from the palette.
    ''' </summary>
    Private Sub RenderSupersampledTrapped()
        Dim x As Integer = 0
        Dim dx, dy, dpx, dpy, ref1, ref2, d As Double
        dx = (Me.MaxReal - Me.MinReal) / (Me.Canvas.Width - 1)
        dy = (Me.MaxImaginary - Me.MinImaginary) / (Me.Canvas.Height - 1)
        Dim centro0 As New Complex(Me.MinReal + dx * Me.CurrentColumn, Me.MaxImaginary)
        Dim origen As New Complex(0, 0)
        Dim zw, zw1, zp As New Complex(0, 0)
        Dim cuenta As Integer = Me.Samples
        Dim paso As New Complex(0, 0)
        dpx = dx / cuenta
        dpy = dy / cuenta
        ref1 = 0
        ref2 = 0
        d = 0
        ' X = −1 is the no-hit marker that the iteration loop tests.
        Dim xt As New Point(-1, 0)
        Dim pixel As New Drawing.Color
        pixel = Drawing.Color.Black

        For j As Integer = Me.CurrentColumn To Me.Canvas.Width - 1 'Looping from left to right
            For m As Integer = 0 To Me.Canvas.Height - 1
                paso = centro0
                ref1 = 0
                ref2 = 0
                d = 0
                For k As Integer = 0 To cuenta - 1
                    For l As Integer = 0 To cuenta - 1
                        System.Windows.Forms.Application.DoEvents()
                        zw = Me.InitialValue
                        zp = Complex.Zero()
                        x = 0
                        origen = Complex.Invert(RootLocator.Transform(Me.Roots, paso))

                        ' Needed because the loop condition is checked before the first step: a
                        ' hit left in xt by the previous sample would otherwise end this sample
                        ' with no step taken.
                        xt.X = -1

                        Do While (((x < Me.MaxIterations AndAlso (zw.Magnitude() <= Me.EscapeRadius AndAlso xt.X = -1)))) 'Mandelbrot Function

                            zw1 = zw
                            zw = (Complex.Pow(zw1, Me.Exponent) + origen) + (zp * Me.Momentum)
                            zp = zw1
                            ' MapToPixel sees z after the step, so a hit reflects the newest
                            ' value.
                            xt = Me.MapToPixel(zw)

                            x += 1
                        Loop

                        ' A hit or escape on the final allowed step also leaves x = MaxIterations
                        ' and takes the interior colour when UseInteriorColor is set.
                        If x = Me.MaxIterations AndAlso Me.UseInteriorColor Then
                            ref1 += (((Me.InteriorColor.R / 255) ^ 2.2))
                            ref2 += (((Me.InteriorColor.G / 255) ^ 2.2))
                            d += (((Me.InteriorColor.B / 255) ^ 2.2))
                        Else
                            ' GetPixelColor receives xt.X = −1 for samples that escaped or ran out
                            ' of steps without a hit, along with their step count.
                            pixel = Me.GetPixelColor(xt, x)
                            ref1 += (((pixel.R / 255) ^ 2.2))
                            ref2 += (((pixel.G / 255) ^ 2.2))
                            d += (((pixel.B / 255) ^ 2.2))
                        End If

                        paso = New Complex(paso.Real(), paso.Imaginary() - dpy)

                    Next l
                    paso = New Complex(paso.Real() + dpx, centro0.Imaginary())
                Next k

                ref1 /= cuenta ^ 2
                ref2 /= cuenta ^ 2
                d /= cuenta ^ 2
                ref1 = (ref1 ^ (1 / 2.2)) * 255
                ref2 = (ref2 ^ (1 / 2.2)) * 255
                d = (d ^ (1 / 2.2)) * 255

                Me.Canvas.SetPixel(j, m, System.Drawing.Color.FromArgb(CInt(ref1), CInt(ref2), CInt(d)))
                centro0 = New Complex((centro0.Real()), (centro0.Imaginary()) - dy)
            Next m
            Me.CurrentColumn = j + 1
            Me.StatusParts(0) = LocalizationSettings.FormatValue(100 * Me.CurrentColumn / Me.Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Me.Text = Join(Me.StatusParts, StringDecoder.GetText(-671535689))
            If Me.RefreshWhileRendering Then Me.GetPictureBox.Refresh()
            If Me.CancelRequested = True Then Exit For

            centro0 = New Complex(centro0.Real() + dx, Me.MaxImaginary)
        Next j
        If Me.CancelRequested Then
            Me.CancelRequested = False
        Else
            Me.CurrentColumn = 0
        End If
    End Sub

    ''' <summary>
    ''' Same as RenderSupersampledTrapped, except that the RootLocator.Transform point is added to each
    ''' step directly.
    ''' </summary>
    Private Sub RenderSupersampledFixed()
        Dim x As Integer = 0
        Dim dx, dy, dpx, dpy, ref1, ref2, d As Double
        dx = (Me.MaxReal - Me.MinReal) / (Me.Canvas.Width - 1)
        dy = (Me.MaxImaginary - Me.MinImaginary) / (Me.Canvas.Height - 1)
        ' A resumed pass recomputes its start from the current MinReal and Canvas width, so
        ' columns drawn before a cancel only line up if those are unchanged.
        Dim centro0 As New Complex(Me.MinReal + dx * Me.CurrentColumn, Me.MaxImaginary)
        Dim zw, zw1, zp As New Complex(0, 0)
        Dim cuenta As Integer = Me.Samples
        Dim paso, dix As New Complex(0, 0)
        dpx = dx / cuenta
        dpy = dy / cuenta
        ref1 = 0
        ref2 = 0
        d = 0
        Dim xt As New Point(-1, 0)
        Dim pixel As New Drawing.Color
        pixel = Drawing.Color.Black

        For j As Integer = Me.CurrentColumn To Me.Canvas.Width - 1 'Looping from left to right
            For m As Integer = 0 To Me.Canvas.Height - 1
                paso = centro0
                ref1 = 0
                ref2 = 0
                d = 0
                For k As Integer = 0 To cuenta - 1
                    For l As Integer = 0 To cuenta - 1
                        System.Windows.Forms.Application.DoEvents()
                        ' Unlike the orbit and trapped versions, the point from RootLocator.Transform is
                        ' added as it is, without passing through Complex.Invert.
                        dix = RootLocator.Transform(Me.Roots, paso)
                        ' z is reset after dix is computed, and the same dix is added on every
                        ' step of the loop below.
                        zw = Me.InitialValue
                        zp = Complex.Zero()
                        x = 0
                        xt.X = -1

                        ' Stops on the cap, on escape past EscapeRadius, or on a MapToPixel hit,
                        ' exactly as in RenderSupersampledTrapped.
                        Do While (((x < Me.MaxIterations AndAlso (zw.Magnitude() <= Me.EscapeRadius AndAlso xt.X = -1)))) 'Mandelbrot Function

                            zw1 = zw
                            zw = (Complex.Pow(zw1, Me.Exponent) + dix) + (zp * Me.Momentum)
                            zp = zw1
                            xt = Me.MapToPixel(zw)

                            x += 1
                        Loop

                        If x = Me.MaxIterations AndAlso Me.UseInteriorColor Then
                            ref1 += (((Me.InteriorColor.R / 255) ^ 2.2))
                            ref2 += (((Me.InteriorColor.G / 255) ^ 2.2))
                            d += (((Me.InteriorColor.B / 255) ^ 2.2))
                        Else
                            ' Palette.Count() is not read anywhere in this method, since every
                            ' non-interior sample is coloured by GetPixelColor.
                            pixel = Me.GetPixelColor(xt, x)
                            ref1 += (((pixel.R / 255) ^ 2.2))
                            ref2 += (((pixel.G / 255) ^ 2.2))
                            d += (((pixel.B / 255) ^ 2.2))
                        End If

                        paso = New Complex(paso.Real(), paso.Imaginary() - dpy)

                    Next l
                    paso = New Complex(paso.Real() + dpx, centro0.Imaginary())
                Next k

                ref1 /= cuenta ^ 2
                ref2 /= cuenta ^ 2
                d /= cuenta ^ 2
                ref1 = (ref1 ^ (1 / 2.2)) * 255
                ref2 = (ref2 ^ (1 / 2.2)) * 255
                d = (d ^ (1 / 2.2)) * 255

                Me.Canvas.SetPixel(j, m, System.Drawing.Color.FromArgb(CInt(ref1), CInt(ref2), CInt(d)))
                centro0 = New Complex((centro0.Real()), (centro0.Imaginary()) - dy)
            Next m
            Me.CurrentColumn = j + 1
            Me.StatusParts(0) = LocalizationSettings.FormatValue(100 * Me.CurrentColumn / Me.Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Me.Text = Join(Me.StatusParts, StringDecoder.GetText(-671535689))
            If Me.RefreshWhileRendering Then Me.GetPictureBox.Refresh()
            ' A cancel request that arrives mid-column still lets that column finish before the
            ' pass stops.
            If Me.CancelRequested = True Then Exit For

            centro0 = New Complex(centro0.Real() + dx, Me.MaxImaginary)
        Next j
        If Me.CancelRequested Then
            Me.CancelRequested = False
        Else
            Me.CurrentColumn = 0
        End If
    End Sub

    ''' <summary>
    ''' Root-finding render. Each sample point is refined by the step below until it settles or
    ''' MaxIterations is reached, and the step count picks the palette colour. Here the
    ''' RootLocator.Transform point is the start as it is.
    ''' </summary>
    Private Sub RenderNewtonSupersampled()
        Dim x As Integer = 0
        Dim dx, dy, dpx, dpy, ref1, ref2, d As Double
        dx = (Me.MaxReal - Me.MinReal) / (Me.Canvas.Width - 1)
        dy = (Me.MaxImaginary - Me.MinImaginary) / (Me.Canvas.Height - 1)
        Dim centro0 As New Complex(Me.MinReal + dx * Me.CurrentColumn, Me.MaxImaginary)
        Dim origen As New Complex(centro0.Real(), centro0.Imaginary())
        Dim zw, zw1, zw2, signo As New Complex(0, 0)
        Dim cuenta As Integer = Me.Samples
        Dim paso As New Complex(0, 0)
        dpx = dx / cuenta
        dpy = dy / cuenta
        ref1 = 0
        ref2 = 0
        d = 0
        Dim col As New Drawing.Color
        For j As Integer = Me.CurrentColumn To Me.Canvas.Width - 1 'Looping from left to right
            For m As Integer = 0 To Me.Canvas.Height - 1
                paso = centro0
                ref1 = 0
                ref2 = 0
                d = 0
                For k As Integer = 0 To cuenta - 1
                    For l As Integer = 0 To cuenta - 1
                        System.Windows.Forms.Application.DoEvents()
                        ' The transformed point is the starting guess for the refinement, not a
                        ' constant added on each step.
                        origen = RootLocator.Transform(Me.Roots, paso)

                        x = 0

                        Do
                            ' x is counted at the top, so the cap check runs before each step.
                            ' With MaxIterations 50, after 50 steps x becomes 51, is put back to
                            ' 50 and the loop exits, so at most MaxIterations steps run and x
                            ' never exceeds the cap. With MaxIterations 0 it exits at once with x
                            ' = 0, which then counts as interior.
                            x += 1
                            If x > Me.MaxIterations Then x -= 1 : Exit Do


                            ' zw, zw1 and zw2 are f(z) = z^n − 1 and its first and second
                            ' derivatives n·z^(n−1) and n(n−1)·z^(n−2), with n = Exponent; for n =
                            ' 3 they are z³ − 1, 3z² and 6z.
                            zw = Complex.Pow(origen, Me.Exponent) - Complex.One()
                            zw1 = Complex.Pow(origen, Me.Exponent - 1) * New Complex(Me.Exponent, 0)
                            zw2 = Complex.Pow(origen, Me.Exponent - 2) * New Complex(Me.Exponent * (Me.Exponent - 1), 0)
                            ' The step f·f′/(f′² − f·f″) equals u/u′ for u = f/f′, i.e. a Newton
                            ' step applied to f/f′, then scaled by Relaxation; a Relaxation below
                            ' 1 shortens each step and usually raises the step count.
                            signo = zw * zw1 / ((Complex.Pow(zw1, 2)) - (zw * zw2)) * Me.Relaxation
                            ' The loop repeats while signo.Magnitude() squared exceeds 1.0E-7F, that is
                            ' while signo.Magnitude() is above about 3.2e-4. The literal is a Single, so
                            ' the bound is the Single nearest 1e-7 widened to Double.
                            origen = origen - signo
                        Loop While signo.Magnitude() ^ 2 > 1.0E-7F

                        ' A sample that settles on exactly the last allowed step also has x =
                        ' MaxIterations and takes the interior colour.
                        If x = Me.MaxIterations AndAlso Me.UseInteriorColor Then
                            ref1 += (((Me.InteriorColor.R / 255) ^ 2.2))
                            ref2 += (((Me.InteriorColor.G / 255) ^ 2.2))
                            d += (((Me.InteriorColor.B / 255) ^ 2.2))
                        Else
                            ' Here x counts refinement steps until the step size fell under the
                            ' bound, so samples that settle in different numbers of steps get
                            ' different palette entries.
                            col = ColorPalettes.GetWrappedColor(Me.Palette.GetColors(), x Mod Me.Palette.Count(), Me.PaletteOffset)
                            ref1 += (((col.R / 255) ^ 2.2))
                            ref2 += (((col.G / 255) ^ 2.2))
                            d += (((col.B / 255) ^ 2.2))
                        End If

                        paso = New Complex(paso.Real(), paso.Imaginary() - dpy)

                    Next l
                    paso = New Complex(paso.Real() + dpx, centro0.Imaginary())
                Next k

                ref1 /= cuenta ^ 2
                ref2 /= cuenta ^ 2
                d /= cuenta ^ 2
                ref1 = (ref1 ^ (1 / 2.2)) * 255
                ref2 = (ref2 ^ (1 / 2.2)) * 255
                d = (d ^ (1 / 2.2)) * 255

                Me.Canvas.SetPixel(j, m, System.Drawing.Color.FromArgb(CInt(ref1), CInt(ref2), CInt(d)))
                centro0 = New Complex((centro0.Real()), (centro0.Imaginary()) - dy)
            Next m
            Me.CurrentColumn = j + 1
            Me.StatusParts(0) = LocalizationSettings.FormatValue(100 * Me.CurrentColumn / Me.Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Me.Text = Join(Me.StatusParts, StringDecoder.GetText(-671535689))
            If Me.RefreshWhileRendering Then Me.GetPictureBox.Refresh()
            If Me.CancelRequested = True Then Exit For

            centro0 = New Complex(centro0.Real() + dx, Me.MaxImaginary)
        Next j
        If Me.CancelRequested Then
            Me.CancelRequested = False
        Else
            Me.CurrentColumn = 0
        End If
    End Sub

    ''' <summary>
    ''' Same as RenderNewtonSupersampled, except that the start point first goes through
    ''' Complex.Invert.
    ''' </summary>
    Private Sub RenderNewtonFixed()
        Dim x As Integer = 0
        Dim dx, dy, dpx, dpy, ref1, ref2, d As Double
        dx = (Me.MaxReal - Me.MinReal) / (Me.Canvas.Width - 1)
        dy = (Me.MaxImaginary - Me.MinImaginary) / (Me.Canvas.Height - 1)
        Dim centro0 As New Complex(Me.MinReal + dx * Me.CurrentColumn, Me.MaxImaginary)
        Dim origen As New Complex(centro0.Real(), centro0.Imaginary())
        Dim zw, zw1, zw2, signo As New Complex(0, 0)
        Dim cuenta As Integer = Me.Samples
        Dim paso As New Complex(0, 0)
        dpx = dx / cuenta
        dpy = dy / cuenta
        ref1 = 0
        ref2 = 0
        d = 0
        Dim col As New Drawing.Color
        For j As Integer = Me.CurrentColumn To Me.Canvas.Width - 1 'Looping from left to right
            For m As Integer = 0 To Me.Canvas.Height - 1
                paso = centro0
                ref1 = 0
                ref2 = 0
                d = 0
                For k As Integer = 0 To cuenta - 1
                    For l As Integer = 0 To cuenta - 1
                        System.Windows.Forms.Application.DoEvents()
                        origen = Complex.Invert(RootLocator.Transform(Me.Roots, paso))

                        x = 0

                        Do
                            x += 1
                            If x > Me.MaxIterations Then x -= 1 : Exit Do


                            zw = Complex.Pow(origen, Me.Exponent) - Complex.One()
                            zw1 = Complex.Pow(origen, Me.Exponent - 1) * New Complex(Me.Exponent, 0)
                            zw2 = Complex.Pow(origen, Me.Exponent - 2) * New Complex(Me.Exponent * (Me.Exponent - 1), 0)
                            ' signo is the step just applied; the loop tests it after origen has
                            ' moved, so the final small step is still applied to the result.
                            signo = zw * zw1 / ((Complex.Pow(zw1, 2)) - (zw * zw2)) * Me.Relaxation
                            origen = origen - signo
                        Loop While signo.Magnitude() ^ 2 > 1.0E-7F

                        If x = Me.MaxIterations AndAlso Me.UseInteriorColor Then
                            ref1 += (((Me.InteriorColor.R / 255) ^ 2.2))
                            ref2 += (((Me.InteriorColor.G / 255) ^ 2.2))
                            d += (((Me.InteriorColor.B / 255) ^ 2.2))
                        Else
                            ' Example: with an 8-colour palette and 12 steps, 12 Mod 8 = 4 picks
                            ' the fifth entry, passed on with PaletteOffset.
                            col = ColorPalettes.GetWrappedColor(Me.Palette.GetColors(), x Mod Me.Palette.Count(), Me.PaletteOffset)
                            ref1 += (((col.R / 255) ^ 2.2))
                            ref2 += (((col.G / 255) ^ 2.2))
                            d += (((col.B / 255) ^ 2.2))
                        End If

                        paso = New Complex(paso.Real(), paso.Imaginary() - dpy)

                    Next l
                    paso = New Complex(paso.Real() + dpx, centro0.Imaginary())
                Next k

                ref1 /= cuenta ^ 2
                ref2 /= cuenta ^ 2
                d /= cuenta ^ 2
                ref1 = (ref1 ^ (1 / 2.2)) * 255
                ref2 = (ref2 ^ (1 / 2.2)) * 255
                d = (d ^ (1 / 2.2)) * 255

                Me.Canvas.SetPixel(j, m, System.Drawing.Color.FromArgb(CInt(ref1), CInt(ref2), CInt(d)))
                centro0 = New Complex((centro0.Real()), (centro0.Imaginary()) - dy)
            Next m
            Me.CurrentColumn = j + 1
            Me.StatusParts(0) = LocalizationSettings.FormatValue(100 * Me.CurrentColumn / Me.Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Me.Text = Join(Me.StatusParts, StringDecoder.GetText(-671535689))
            If Me.RefreshWhileRendering Then Me.GetPictureBox.Refresh()
            If Me.CancelRequested = True Then Exit For

            centro0 = New Complex(centro0.Real() + dx, Me.MaxImaginary)
        Next j
        If Me.CancelRequested Then
            Me.CancelRequested = False
        Else
            Me.CurrentColumn = 0
        End If
    End Sub

    ''' <summary>
    ''' Root refinement as in RenderNewtonFixed, starting from the inverted transformed point. After
    ''' each step, MapToPixel is asked for a point for the new guess. The loop ends when the step is
    ''' small, when that point's X is not −1, or at the cap. GetPixelColor then colours the sample
    ''' from that point and the step count.
    ''' </summary>
    Private Sub RenderPointSupersampled()
        Dim x As Integer = 0
        Dim dx, dy, dpx, dpy, ref1, ref2, d As Double
        dx = (Me.MaxReal - Me.MinReal) / (Me.Canvas.Width - 1)
        dy = (Me.MaxImaginary - Me.MinImaginary) / (Me.Canvas.Height - 1)
        Dim centro0 As New Complex(Me.MinReal + dx * Me.CurrentColumn, Me.MaxImaginary)
        Dim origen As New Complex(centro0.Real(), centro0.Imaginary())
        Dim zw, zw1, zw2, signo As New Complex(0, 0)
        Dim cuenta As Integer = Me.Samples
        Dim paso As New Complex(0, 0)
        dpx = dx / cuenta
        dpy = dy / cuenta
        ref1 = 0
        ref2 = 0
        d = 0

        Dim xt As New Point(-1, 0)
        Dim pixel As New Drawing.Color
        pixel = Drawing.Color.Black

        For j As Integer = Me.CurrentColumn To Me.Canvas.Width - 1 'Looping from left to right
            For m As Integer = 0 To Me.Canvas.Height - 1
                paso = centro0
                ref1 = 0
                ref2 = 0
                d = 0
                For k As Integer = 0 To cuenta - 1
                    For l As Integer = 0 To cuenta - 1
                        System.Windows.Forms.Application.DoEvents()
                        origen = Complex.Invert(RootLocator.Transform(Me.Roots, paso))

                        x = 0

                        ' The body runs at least once and assigns xt on every step, so this reset
                        ' only shows when MaxIterations is below 1 and the loop exits before its
                        ' first step.
                        xt.X = -1

                        Do
                            x += 1
                            If x > Me.MaxIterations Then x -= 1 : Exit Do


                            zw = Complex.Pow(origen, Me.Exponent) - Complex.One()
                            zw1 = Complex.Pow(origen, Me.Exponent - 1) * New Complex(Me.Exponent, 0)
                            zw2 = Complex.Pow(origen, Me.Exponent - 2) * New Complex(Me.Exponent * (Me.Exponent - 1), 0)
                            signo = zw * zw1 / ((Complex.Pow(zw1, 2)) - (zw * zw2)) * Me.Relaxation
                            origen = origen - signo
                            ' The hit test uses the guess after the step, and the loop continues
                            ' only while the step is above the bound and no hit was found.
                            xt = Me.MapToPixel(origen)
                        Loop While signo.Magnitude() ^ 2 > 1.0E-7F AndAlso xt.X = -1

                        If x = Me.MaxIterations AndAlso Me.UseInteriorColor Then
                            ref1 += (((Me.InteriorColor.R / 255) ^ 2.2))
                            ref2 += (((Me.InteriorColor.G / 255) ^ 2.2))
                            d += (((Me.InteriorColor.B / 255) ^ 2.2))
                        Else
                            ' When convergence ended the loop, xt holds whatever MapToPixel
                            ' returned for the final guess, which may be the −1 marker.
                            pixel = Me.GetPixelColor(xt, x)
                            ref1 += (((pixel.R / 255) ^ 2.2))
                            ref2 += (((pixel.G / 255) ^ 2.2))
                            d += (((pixel.B / 255) ^ 2.2))
                        End If

                        paso = New Complex(paso.Real(), paso.Imaginary() - dpy)

                    Next l
                    paso = New Complex(paso.Real() + dpx, centro0.Imaginary())
                Next k

                ref1 /= cuenta ^ 2
                ref2 /= cuenta ^ 2
                d /= cuenta ^ 2
                ref1 = (ref1 ^ (1 / 2.2)) * 255
                ref2 = (ref2 ^ (1 / 2.2)) * 255
                d = (d ^ (1 / 2.2)) * 255

                Me.Canvas.SetPixel(j, m, System.Drawing.Color.FromArgb(CInt(ref1), CInt(ref2), CInt(d)))
                centro0 = New Complex((centro0.Real()), (centro0.Imaginary()) - dy)
            Next m
            Me.CurrentColumn = j + 1
            Me.StatusParts(0) = LocalizationSettings.FormatValue(100 * Me.CurrentColumn / Me.Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Me.Text = Join(Me.StatusParts, StringDecoder.GetText(-671535689))
            If Me.RefreshWhileRendering Then Me.GetPictureBox.Refresh()
            If Me.CancelRequested = True Then Exit For

            centro0 = New Complex(centro0.Real() + dx, Me.MaxImaginary)
        Next j
        If Me.CancelRequested Then
            Me.CancelRequested = False
        Else
            Me.CurrentColumn = 0
        End If
    End Sub

    ''' <summary>
    ''' Same as RenderPointSupersampled, except that the RootLocator.Transform point is the start without
    ''' Complex.Invert.
    ''' </summary>
    Private Sub RenderPointFixed()
        Dim x As Integer = 0
        Dim dx, dy, dpx, dpy, ref1, ref2, d As Double
        dx = (Me.MaxReal - Me.MinReal) / (Me.Canvas.Width - 1)
        dy = (Me.MaxImaginary - Me.MinImaginary) / (Me.Canvas.Height - 1)
        Dim centro0 As New Complex(Me.MinReal + dx * Me.CurrentColumn, Me.MaxImaginary)
        Dim origen As New Complex(centro0.Real(), centro0.Imaginary())
        Dim zw, zw1, zw2, signo As New Complex(0, 0)
        Dim cuenta As Integer = Me.Samples
        Dim paso As New Complex(0, 0)
        dpx = dx / cuenta
        dpy = dy / cuenta
        ref1 = 0
        ref2 = 0
        d = 0

        Dim xt As New Point(-1, 0)
        Dim pixel As New Drawing.Color
        pixel = Drawing.Color.Black

        For j As Integer = Me.CurrentColumn To Me.Canvas.Width - 1 'Looping from left to right
            For m As Integer = 0 To Me.Canvas.Height - 1
                paso = centro0
                ref1 = 0
                ref2 = 0
                d = 0
                For k As Integer = 0 To cuenta - 1
                    For l As Integer = 0 To cuenta - 1
                        System.Windows.Forms.Application.DoEvents()
                        origen = RootLocator.Transform(Me.Roots, paso)

                        x = 0

                        xt.X = -1

                        Do
                            x += 1
                            If x > Me.MaxIterations Then x -= 1 : Exit Do


                            zw = Complex.Pow(origen, Me.Exponent) - Complex.One()
                            zw1 = Complex.Pow(origen, Me.Exponent - 1) * New Complex(Me.Exponent, 0)
                            zw2 = Complex.Pow(origen, Me.Exponent - 2) * New Complex(Me.Exponent * (Me.Exponent - 1), 0)
                            signo = zw * zw1 / ((Complex.Pow(zw1, 2)) - (zw * zw2)) * Me.Relaxation
                            origen = origen - signo
                            ' Same stop rule as RenderPointSupersampled: small step, a hit, or the
                            ' cap, whichever comes first.
                            xt = Me.MapToPixel(origen)
                        Loop While signo.Magnitude() ^ 2 > 1.0E-7F AndAlso xt.X = -1

                        If x = Me.MaxIterations AndAlso Me.UseInteriorColor Then
                            ref1 += (((Me.InteriorColor.R / 255) ^ 2.2))
                            ref2 += (((Me.InteriorColor.G / 255) ^ 2.2))
                            d += (((Me.InteriorColor.B / 255) ^ 2.2))
                        Else
                            pixel = Me.GetPixelColor(xt, x)
                            ref1 += (((pixel.R / 255) ^ 2.2))
                            ref2 += (((pixel.G / 255) ^ 2.2))
                            d += (((pixel.B / 255) ^ 2.2))
                        End If

                        paso = New Complex(paso.Real(), paso.Imaginary() - dpy)

                    Next l
                    paso = New Complex(paso.Real() + dpx, centro0.Imaginary())
                Next k

                ref1 /= cuenta ^ 2
                ref2 /= cuenta ^ 2
                d /= cuenta ^ 2
                ref1 = (ref1 ^ (1 / 2.2)) * 255
                ref2 = (ref2 ^ (1 / 2.2)) * 255
                d = (d ^ (1 / 2.2)) * 255

                Me.Canvas.SetPixel(j, m, System.Drawing.Color.FromArgb(CInt(ref1), CInt(ref2), CInt(d)))
                centro0 = New Complex((centro0.Real()), (centro0.Imaginary()) - dy)
            Next m
            ' Progress counts finished columns only, so the title shows 100 only once the last
            ' column is written.
            Me.CurrentColumn = j + 1
            Me.StatusParts(0) = LocalizationSettings.FormatValue(100 * Me.CurrentColumn / Me.Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Me.Text = Join(Me.StatusParts, StringDecoder.GetText(-671535689))
            If Me.RefreshWhileRendering Then Me.GetPictureBox.Refresh()
            If Me.CancelRequested = True Then Exit For

            centro0 = New Complex(centro0.Real() + dx, Me.MaxImaginary)
        Next j
        ' The flag is cleared here so the next call is not stopped right after its first column.
        If Me.CancelRequested Then
            Me.CancelRequested = False
        Else
            Me.CurrentColumn = 0
        End If
    End Sub
End Class
