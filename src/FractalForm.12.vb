' Renders Newton-style root-finding fractals for f(z) = z^Exponent − 1 into Canvas, one column at
' a time from left to right, using seven near-identical loops. Each pixel is supersampled on a
' Samples × Samples grid. Each sample feeds RootLocator.Locate (raw or through Complex.Invert)
' into a constant added to every step, and iterates from InitialValue. It is colored by iteration
' count from Palette, or through GetPixelColor on MapToPixel's result, and averaged in
' gamma-linear space. Every method shares CurrentColumn, CancelRequested, StatusParts and the form
' Text, so a cancelled render resumes at the saved column on the next call and a completed one
' resets CurrentColumn to 0.
Partial Friend NotInheritable Class FractalForm
    Inherits Form

    ''' <summary>
    ''' Uses the full Halley step 2·f·f′ / (2·f′² − f·f″), stops early once MapToPixel reports a
    ''' pixel, and colors each sample through GetPixelColor.
    ''' </summary>
    Private Sub RenderHalleyWithRootTracking()
        Dim iterations As Integer = 0
        ' Column 0 lands on MinReal and column Width−1 on MaxReal, so the span is divided by
        ' Width−1. For example, Width 801 over −2..2 gives stepX 0.005. Canvas needs at least two
        ' columns and two rows for these steps to be finite.
        Dim stepX As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim stepY As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        ' Starts at CurrentColumn rather than column 0, so a render stopped by CancelRequested
        ' picks up where it left off. Rows always begin at the top edge, MaxImaginary.
        Dim pixelOrigin As New Complex(MinReal + stepX * CurrentColumn, MaxImaginary)
        Dim delta As New Complex(0.0, 0.0)
        Dim dfz As Complex
        Dim fz, d2fz, samplePoint, constant As Complex
        Dim z As New Complex(InitialValue.Real, InitialValue.Imaginary)
        Dim sampleCount As Integer
        Dim x As Integer, y As Integer, i As Integer, j As Integer

        fz = New Complex(0.0, 0.0)
        dfz = New Complex(0.0, 0.0)
        d2fz = New Complex(0.0, 0.0)

        ' Samples must be at least 1. The sub-steps divide by it, and each pixel's sums are later
        ' divided by its square.
        sampleCount = Samples
        samplePoint = New Complex(0.0, 0.0)
        constant = New Complex(0.0, 0.0)
        ' SE DIVIDE PARA EL MSAA
        Dim subStepX As Double = stepX / sampleCount
        Dim subStepY As Double = stepY / sampleCount
        Dim red As Double = 0.0
        Dim green As Double = 0.0
        Dim blue As Double = 0.0

        ' An X of −1 is the "no pixel yet" value that the iteration loop tests for.
        Dim rootPixel As Point = New Point(-1, 0)
        Dim pixelColor As Color = Color.Black
        For x = CurrentColumn To Canvas.Width - 1
            For y = 0 To Canvas.Height - 1
                ' Each pixel restarts its sub-grid at its own point, and red, green and blue are
                ' cleared so that sums never carry over between pixels.
                samplePoint = pixelOrigin

                red = 0.0
                green = 0.0
                blue = 0.0
                For i = 0 To sampleCount - 1
                    For j = 0 To sampleCount - 1

                        ' Pumps the message queue once per sample so the window stays responsive
                        ' and CancelRequested can be set. The flag itself is only acted on after a
                        ' whole column finishes.
                        My.Application.DoEvents()

                        ' The sample's position enters the iteration only through this constant,
                        ' which is added to every step. z always starts from the same
                        ' InitialValue.
                        constant = RootLocator.Locate(Roots, samplePoint)
                        z = InitialValue
                        iterations = 0
                        ' Resets the marker before each sample. If the loop exits on its very
                        ' first pass (MaxIterations 0), MapToPixel is never called, and
                        ' GetPixelColor would otherwise see the previous sample's point.
                        rootPixel.X = -1
                        Do
                            iterations += 1
                            ' When the cap is exceeded, the counter is pulled back, so a capped
                            ' sample ends with iterations exactly equal to MaxIterations, which
                            ' the interior-color test relies on.
                            If iterations > MaxIterations Then iterations -= 1 : Exit Do

                            ' f = z^n − 1, f′ = n·z^(n−1), f″ = n(n−1)·z^(n−2). With Exponent 3
                            ' these are z³ − 1, 3z² and 6z.
                            fz = Complex.Pow(z, Exponent) - Complex.One
                            dfz = Complex.Pow(z, Exponent - 1.0) * New Complex(Exponent, 0.0)
                            d2fz = Complex.Pow(z, Exponent - 2.0) * New Complex(Exponent * (Exponent - 1.0), 0.0) ' Segunda derivada

                            ' Halley step with Exponent 2 at z = 2: f = 3, f′ = 4, f″ = 2, giving
                            ' 2·3·4 / (2·16 − 3·2) = 24/26 ≈ 0.923. With a relaxation of one and a
                            ' zero constant, z moves to about 1.077.
                            delta = (fz * dfz * New Complex(2.0, 0.0)) / (Complex.Pow(dfz, 2.0) * New Complex(2.0, 0.0) - (fz * d2fz))
                            ' Relaxation scales only the Halley quotient; the located constant is
                            ' added afterwards at full weight.
                            delta = delta * Relaxation + constant

                            z -= delta
                            ' Convergence is judged on the squared step length against a fixed
                            ' threshold. The loop also ends as soon as MapToPixel returns a point
                            ' whose X is not −1, or when the cap is hit.
                            rootPixel = MapToPixel(z)
                        Loop While delta.Magnitude ^ 2.0 > 1.0000000116860974E-07 AndAlso rootPixel.X = -1

                        ' A sample that converges on the last allowed pass also ends with
                        ' iterations = MaxIterations and is colored as interior. When
                        ' UseInteriorColor is off, capped samples fall through to the normal
                        ' coloring.
                        If iterations = MaxIterations AndAlso UseInteriorColor Then
                            ' Each 0–255 channel is scaled to 0–1 and raised to 2.2 before
                            ' summing, so averaging happens in linear light rather than on encoded
                            ' values.
                            red += (InteriorColor.R / 255.0) ^ 2.2
                            green += (InteriorColor.G / 255.0) ^ 2.2
                            blue += (InteriorColor.B / 255.0) ^ 2.2
                        Else
                            pixelColor = GetPixelColor(rootPixel, iterations)
                            red += (pixelColor.R / 255.0) ^ 2.2
                            green += (pixelColor.G / 255.0) ^ 2.2
                            blue += (pixelColor.B / 255.0) ^ 2.2
                        End If
                        ' The inner loop walks down one sub-step in the imaginary direction per
                        ' sample.
                        samplePoint = New Complex(samplePoint.Real, samplePoint.Imaginary - subStepY)
                    Next
                    ' After a sub-column, moves right one sub-step and returns to the pixel's top
                    ' imaginary value, so the grid is traversed column by column.
                    samplePoint = New Complex(samplePoint.Real + subStepX, pixelOrigin.Imaginary)
                Next
                ' Averages over all Samples² samples; with Samples = 3, the divisor is 9.
                red /= CDbl(sampleCount) ^ 2.0
                green /= CDbl(sampleCount) ^ 2.0
                blue /= CDbl(sampleCount) ^ 2.0
                ' Converts back to encoded 0–255 values. Example: two white and two black samples
                ' average 0.5 in linear space, and 0.5^(1/2.2) ≈ 0.730 gives 186, not the 128 a
                ' plain average would give.
                red = red ^ (1.0 / 2.2) * 255.0
                green = green ^ (1.0 / 2.2) * 255.0
                blue = blue ^ (1.0 / 2.2) * 255.0
                ' Each linear average lies between 0 and 1, so the rounded channels stay within
                ' 0–255 for FromArgb.
                Canvas.SetPixel(x, y, Color.FromArgb(CInt(red), CInt(green), CInt(blue)))
                ' Moves down one full pixel; pixelOrigin carries the imaginary position across
                ' rows.
                pixelOrigin = New Complex(pixelOrigin.Real, pixelOrigin.Imaginary - stepY)
            Next
            ' Recorded before the cancel check, so a cancelled render resumes at the next
            ' unrendered column. Example: Width 800 after column 399 gives CurrentColumn 400 and
            ' 50 percent before formatting.
            CurrentColumn = x + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & "%"
            Text = Join(StatusParts, ".")
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            ' Cancellation is honored only between columns, so the current column is always
            ' completed first.
            If CancelRequested Then Exit For
            ' Shifts one pixel to the right and returns to the top edge for the next column.
            pixelOrigin = New Complex(pixelOrigin.Real + stepX, MaxImaginary)
        Next
        ' On cancel, the flag is cleared but CurrentColumn is kept for resuming; otherwise
        ' CurrentColumn is reset to 0. If the cancel lands on the last column, CurrentColumn is
        ' left at Width, so the next call renders nothing and then resets it to 0.
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0
    End Sub

    ''' <summary>
    ''' Plain Newton step f/f′ with the raw located constant, stopping only on convergence or the
    ''' cap. Colors come from the palette by iteration count.
    ''' </summary>
    Private Sub RenderNewtonWithPalette()
        Dim iterations As Integer = 0
        Dim stepX As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim stepY As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim pixelOrigin As New Complex(MinReal + stepX * CurrentColumn, MaxImaginary)
        Dim delta As New Complex(0.0, 0.0)
        Dim dfz As Complex
        Dim fz, samplePoint, constant As Complex
        Dim z As New Complex(InitialValue.Real, InitialValue.Imaginary)
        Dim sampleCount As Integer
        Dim x As Integer, y As Integer, i As Integer, j As Integer

        fz = New Complex(0.0, 0.0)
        dfz = New Complex(0.0, 0.0)

        sampleCount = Samples
        samplePoint = New Complex(0.0, 0.0)
        constant = New Complex(0.0, 0.0)
        ' SE DIVIDE PARA EL MSAA
        Dim subStepX As Double = stepX / sampleCount
        Dim subStepY As Double = stepY / sampleCount
        Dim red As Double = 0.0
        Dim green As Double = 0.0
        Dim blue As Double = 0.0
        Dim pixelColor As Color
        For x = CurrentColumn To Canvas.Width - 1
            For y = 0 To Canvas.Height - 1
                samplePoint = pixelOrigin

                red = 0.0
                green = 0.0
                blue = 0.0
                For i = 0 To sampleCount - 1
                    For j = 0 To sampleCount - 1
                        My.Application.DoEvents()

                        ' The constant is used as Locate returns it, without inversion.
                        constant = RootLocator.Locate(Roots, samplePoint)
                        z = InitialValue
                        iterations = 0
                        Do
                            iterations += 1
                            If iterations > MaxIterations Then iterations -= 1 : Exit Do

                            fz = Complex.Pow(z, Exponent) - Complex.One
                            dfz = Complex.Pow(z, Exponent - 1.0) * New Complex(Exponent, 0.0)
                            ' Newton step with Exponent 2 at z = 2: f = 3, f′ = 4, f/f′ = 0.75.
                            ' With a relaxation of one and a zero constant, z becomes 1.25.
                            delta = fz / dfz * Relaxation + constant

                            z -= delta
                        Loop While delta.Magnitude ^ 2.0 > 1.0000000116860974E-07

                        If iterations = MaxIterations AndAlso UseInteriorColor Then
                            red += (InteriorColor.R / 255.0) ^ 2.2
                            green += (InteriorColor.G / 255.0) ^ 2.2
                            blue += (InteriorColor.B / 255.0) ^ 2.2
                        Else
                            ' Palette index wraps by iteration count, for example 17 iterations
                            ' with 16 colors gives index 1, shifted by PaletteOffset inside
                            ' GetWrappedColor. Palette must hold at least one color, since Mod by
                            ' zero raises an exception.
                            pixelColor = ColorPalettes.GetWrappedColor(Palette.Colors, iterations Mod Palette.Count, PaletteOffset)
                            red += (pixelColor.R / 255.0) ^ 2.2
                            green += (pixelColor.G / 255.0) ^ 2.2
                            blue += (pixelColor.B / 255.0) ^ 2.2
                        End If
                        samplePoint = New Complex(samplePoint.Real, samplePoint.Imaginary - subStepY)
                    Next
                    samplePoint = New Complex(samplePoint.Real + subStepX, pixelOrigin.Imaginary)
                Next
                red /= CDbl(sampleCount) ^ 2.0
                green /= CDbl(sampleCount) ^ 2.0
                blue /= CDbl(sampleCount) ^ 2.0
                red = red ^ (1.0 / 2.2) * 255.0
                green = green ^ (1.0 / 2.2) * 255.0
                blue = blue ^ (1.0 / 2.2) * 255.0
                Canvas.SetPixel(x, y, Color.FromArgb(CInt(red), CInt(green), CInt(blue)))
                pixelOrigin = New Complex(pixelOrigin.Real, pixelOrigin.Imaginary - stepY)
            Next
            CurrentColumn = x + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & "%"
            Text = Join(StatusParts, ".")
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            pixelOrigin = New Complex(pixelOrigin.Real + stepX, MaxImaginary)
        Next
        ' Leaves CurrentColumn at the saved column after a cancel, and at 0 after a full pass.
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0
    End Sub

    ''' <summary>
    ''' Same Newton iteration and palette coloring as RenderNewtonWithPalette. The one difference is
    ''' that the per-sample constant passes through Complex.Invert.
    ''' </summary>
    Private Sub RenderNewtonTrackedByRow()

        Dim iterations As Integer = 0
        Dim stepX As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim stepY As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim pixelOrigin As New Complex(MinReal + stepX * CurrentColumn, MaxImaginary)
        Dim constant As Complex = New Complex(0.0, 0.0)
        Dim delta As Complex = New Complex(0.0, 0.0)
        Dim dfz As Complex
        Dim fz, samplePoint As Complex
        Dim z As New Complex(InitialValue.Real, InitialValue.Imaginary)
        Dim sampleCount As Integer
        Dim x As Integer, y As Integer, i As Integer, j As Integer

        fz = New Complex(0.0, 0.0)
        dfz = New Complex(0.0, 0.0)
        sampleCount = Samples
        samplePoint = New Complex(0.0, 0.0)
        ' SE DIVIDE PARA EL MSAA
        Dim subStepX As Double = stepX / sampleCount
        Dim subStepY As Double = stepY / sampleCount
        Dim red As Double = 0.0
        Dim green As Double = 0.0
        Dim blue As Double = 0.0
        Dim pixelColor As Color
        For x = CurrentColumn To Canvas.Width - 1
            For y = 0 To Canvas.Height - 1
                samplePoint = pixelOrigin

                red = 0.0
                green = 0.0
                blue = 0.0
                For i = 0 To sampleCount - 1
                    For j = 0 To sampleCount - 1
                        My.Application.DoEvents()

                        iterations = 0

                        z = InitialValue
                        ' Only the constant depends on samplePoint, so inverting it changes how
                        ' positions in the plane map to offsets added on every step.
                        constant = Complex.Invert(RootLocator.Locate(Roots, samplePoint))
                        Do
                            iterations += 1
                            If iterations > MaxIterations Then iterations -= 1 : Exit Do
                            fz = Complex.Pow(z, Exponent) - Complex.One
                            dfz = Complex.Pow(z, Exponent - 1.0) * New Complex(Exponent, 0.0)

                            ' The Newton quotient is relaxed first, then the inverted constant is
                            ' added unscaled.
                            delta = fz / dfz * Relaxation + constant

                            z -= delta
                        Loop While delta.Magnitude ^ 2.0 > 1.0000000116860974E-07

                        If iterations = MaxIterations AndAlso UseInteriorColor Then
                            red += (InteriorColor.R / 255.0) ^ 2.2
                            green += (InteriorColor.G / 255.0) ^ 2.2
                            blue += (InteriorColor.B / 255.0) ^ 2.2
                        Else
                            ' Capped samples reach this branch only when UseInteriorColor is off,
                            ' and then take the palette entry at MaxIterations Mod Palette.Count.
                            pixelColor = ColorPalettes.GetWrappedColor(Palette.Colors, iterations Mod Palette.Count, PaletteOffset)
                            red += (pixelColor.R / 255.0) ^ 2.2
                            green += (pixelColor.G / 255.0) ^ 2.2
                            blue += (pixelColor.B / 255.0) ^ 2.2
                        End If

                        samplePoint = New Complex(samplePoint.Real, samplePoint.Imaginary - subStepY)
                    Next
                    samplePoint = New Complex(samplePoint.Real + subStepX, pixelOrigin.Imaginary)
                Next
                red /= CDbl(sampleCount) ^ 2.0
                green /= CDbl(sampleCount) ^ 2.0
                blue /= CDbl(sampleCount) ^ 2.0

                red = red ^ (1.0 / 2.2) * 255.0
                green = green ^ (1.0 / 2.2) * 255.0
                blue = blue ^ (1.0 / 2.2) * 255.0

                Canvas.SetPixel(x, y, Color.FromArgb(CInt(red), CInt(green), CInt(blue)))
                pixelOrigin = New Complex(pixelOrigin.Real, pixelOrigin.Imaginary - stepY)
            Next
            CurrentColumn = x + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & "%"
            Text = Join(StatusParts, ".")
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            pixelOrigin = New Complex(pixelOrigin.Real + stepX, MaxImaginary)
        Next
        ' Cancel handling matches the other renderers: the flag is cleared and the resume column
        ' is kept.
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0
    End Sub

    ''' <summary>
    ''' Steps by the Newton quotient f/f′ (no second derivative) with an inverted located constant.
    ''' Like RenderHalleyWithRootTracking, it ends a sample early once MapToPixel yields a pixel,
    ''' and colors through GetPixelColor.
    ''' </summary>
    Private Sub RenderHalleyTrackingByRow()

        Dim iterations As Integer = 0
        Dim stepX As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim stepY As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim pixelOrigin As New Complex(MinReal + stepX * CurrentColumn, MaxImaginary)
        Dim constant As New Complex(0.0, 0.0), delta As New Complex(0.0, 0.0)
        Dim dfz As Complex
        Dim fz, samplePoint As Complex
        Dim z As New Complex(InitialValue.Real, InitialValue.Imaginary)
        Dim sampleCount As Integer
        Dim rootPixel As Point

        Dim x As Integer, y As Integer, i As Integer, j As Integer
        Dim pixelColor As Color
        fz = New Complex(0.0, 0.0)
        dfz = New Complex(0.0, 0.0)
        sampleCount = Samples
        samplePoint = New Complex(0.0, 0.0)
        Dim subStepX As Double = stepX / sampleCount
        Dim subStepY As Double = stepY / sampleCount
        Dim red As Double = 0.0
        Dim green As Double = 0.0
        Dim blue As Double = 0.0
        rootPixel = New Point(-1, 0)
        pixelColor = Color.Black
        For x = CurrentColumn To Canvas.Width - 1
            For y = 0 To Canvas.Height - 1
                samplePoint = pixelOrigin

                red = 0.0
                green = 0.0
                blue = 0.0

                For i = 0 To sampleCount - 1
                    For j = 0 To sampleCount - 1
                        My.Application.DoEvents()

                        iterations = 0

                        z = InitialValue
                        ' The inverted location becomes the constant added on each step; z always
                        ' restarts at InitialValue.
                        constant = Complex.Invert(RootLocator.Locate(Roots, samplePoint))
                        ' Clearing X per sample keeps a point found by the previous sample from
                        ' ending this sample's loop or reaching GetPixelColor.
                        rootPixel.X = -1
                        Do
                            iterations += 1
                            If iterations > MaxIterations Then iterations -= 1 : Exit Do

                            fz = Complex.Pow(z, Exponent) - Complex.One
                            dfz = Complex.Pow(z, Exponent - 1.0) * New Complex(Exponent, 0.0)

                            ' Newton quotient scaled by Relaxation, plus the inverted constant.
                            delta = fz / dfz * Relaxation + constant

                            z -= delta
                            ' Recomputed after every step, so the loop condition always tests the
                            ' latest z.
                            rootPixel = MapToPixel(z)
                        Loop While delta.Magnitude ^ 2.0 > 1.0000000116860974E-07 AndAlso rootPixel.X = -1

                        If iterations = MaxIterations AndAlso UseInteriorColor Then
                            red += (InteriorColor.R / 255.0) ^ 2.2
                            green += (InteriorColor.G / 255.0) ^ 2.2
                            blue += (InteriorColor.B / 255.0) ^ 2.2
                        Else
                            ' Receives the last point from MapToPixel, which still has X −1 if the
                            ' loop ended by convergence or the cap, along with the iteration
                            ' count.
                            pixelColor = GetPixelColor(rootPixel, iterations)
                            red += (pixelColor.R / 255.0) ^ 2.2
                            green += (pixelColor.G / 255.0) ^ 2.2
                            blue += (pixelColor.B / 255.0) ^ 2.2
                        End If
                        samplePoint = New Complex(samplePoint.Real, samplePoint.Imaginary - subStepY)
                    Next
                    samplePoint = New Complex(samplePoint.Real + subStepX, pixelOrigin.Imaginary)
                Next
                red /= CDbl(sampleCount) ^ 2.0
                green /= CDbl(sampleCount) ^ 2.0
                blue /= CDbl(sampleCount) ^ 2.0
                red = red ^ (1.0 / 2.2) * 255.0
                green = green ^ (1.0 / 2.2) * 255.0
                blue = blue ^ (1.0 / 2.2) * 255.0

                Canvas.SetPixel(x, y, Color.FromArgb(CInt(red), CInt(green), CInt(blue)))
                pixelOrigin = New Complex(pixelOrigin.Real, pixelOrigin.Imaginary - stepY)
            Next
            CurrentColumn = x + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & "%"
            Text = Join(StatusParts, ".")
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            pixelOrigin = New Complex(pixelOrigin.Real + stepX, MaxImaginary)
        Next
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0
    End Sub

    ''' <summary>
    ''' Same Newton step, root tracking and GetPixelColor coloring as RenderHalleyTrackingByRow. The
    ''' one difference is that the located constant is used without Complex.Invert.
    ''' </summary>
    Private Sub RenderHalleyTrackingFromColumn()
        Dim iterations As Integer = 0
        Dim stepX As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim stepY As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim pixelOrigin As New Complex(MinReal + stepX * CurrentColumn, MaxImaginary)
        Dim delta As New Complex(0.0, 0.0)
        Dim dfz As Complex
        Dim fz, samplePoint, constant As Complex
        Dim z As New Complex(InitialValue.Real, InitialValue.Imaginary)
        Dim sampleCount As Integer
        Dim x As Integer, y As Integer, i As Integer, j As Integer

        fz = New Complex(0.0, 0.0)
        dfz = New Complex(0.0, 0.0)

        sampleCount = Samples
        samplePoint = New Complex(0.0, 0.0)
        constant = New Complex(0.0, 0.0)
        Dim subStepX As Double = stepX / sampleCount
        Dim subStepY As Double = stepY / sampleCount
        Dim red As Double = 0.0
        Dim green As Double = 0.0
        Dim blue As Double = 0.0

        Dim rootPixel As Point = New Point(-1, 0)
        Dim pixelColor As Color = Color.Black
        For x = CurrentColumn To Canvas.Width - 1
            For y = 0 To Canvas.Height - 1
                samplePoint = pixelOrigin

                red = 0.0
                green = 0.0
                blue = 0.0
                For i = 0 To sampleCount - 1
                    For j = 0 To sampleCount - 1

                        My.Application.DoEvents()

                        ' The raw location is the constant here.
                        constant = RootLocator.Locate(Roots, samplePoint)
                        z = InitialValue
                        iterations = 0
                        rootPixel.X = -1
                        Do
                            iterations += 1
                            If iterations > MaxIterations Then iterations -= 1 : Exit Do
                            fz = Complex.Pow(z, Exponent) - Complex.One
                            dfz = Complex.Pow(z, Exponent - 1.0) * New Complex(Exponent, 0.0)

                            ' Newton quotient, not a Halley step: no second derivative is computed
                            ' in this method.
                            delta = fz / dfz * Relaxation + constant

                            z -= delta
                            ' A point with X other than −1 ends the loop at once, even before the
                            ' step shrinks below the threshold.
                            rootPixel = MapToPixel(z)
                        Loop While delta.Magnitude ^ 2.0 > 1.0000000116860974E-07 AndAlso rootPixel.X = -1

                        If iterations = MaxIterations AndAlso UseInteriorColor Then
                            red += (InteriorColor.R / 255.0) ^ 2.2
                            green += (InteriorColor.G / 255.0) ^ 2.2
                            blue += (InteriorColor.B / 255.0) ^ 2.2
                        Else
                            ' GetPixelColor receives both the tracked point and the count, and the
                            ' loop above leaves iterations between 1 and MaxIterations whenever
                            ' MaxIterations is at least 1.
                            pixelColor = GetPixelColor(rootPixel, iterations)
                            red += (pixelColor.R / 255.0) ^ 2.2
                            green += (pixelColor.G / 255.0) ^ 2.2
                            blue += (pixelColor.B / 255.0) ^ 2.2
                        End If
                        samplePoint = New Complex(samplePoint.Real, samplePoint.Imaginary - subStepY)
                    Next
                    samplePoint = New Complex(samplePoint.Real + subStepX, pixelOrigin.Imaginary)
                Next
                red /= CDbl(sampleCount) ^ 2.0
                green /= CDbl(sampleCount) ^ 2.0
                blue /= CDbl(sampleCount) ^ 2.0
                red = red ^ (1.0 / 2.2) * 255.0
                green = green ^ (1.0 / 2.2) * 255.0
                blue = blue ^ (1.0 / 2.2) * 255.0
                Canvas.SetPixel(x, y, Color.FromArgb(CInt(red), CInt(green), CInt(blue)))
                pixelOrigin = New Complex(pixelOrigin.Real, pixelOrigin.Imaginary - stepY)
            Next
            CurrentColumn = x + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & "%"
            Text = Join(StatusParts, ".")
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            pixelOrigin = New Complex(pixelOrigin.Real + stepX, MaxImaginary)
        Next
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0
    End Sub

    ''' <summary>
    ''' Steps by f·f′ / (f′² − f·f″), uses the raw located constant, and colors by palette without
    ''' root tracking.
    ''' </summary>
    Private Sub RenderHalleyWithPalette()

        Dim iterations As Integer = 0
        Dim stepX As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim stepY As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim pixelOrigin As New Complex(MinReal + stepX * CurrentColumn, MaxImaginary)
        Dim delta As New Complex(0.0, 0.0)
        Dim dfz As Complex
        Dim fz, d2fz, samplePoint, constant As Complex
        Dim z As New Complex(InitialValue.Real, InitialValue.Imaginary)
        Dim sampleCount As Integer
        Dim x As Integer, y As Integer, i As Integer, j As Integer

        fz = New Complex(0.0, 0.0)
        dfz = New Complex(0.0, 0.0)
        d2fz = New Complex(0.0, 0.0)

        sampleCount = Samples
        samplePoint = New Complex(0.0, 0.0)
        constant = New Complex(0.0, 0.0)
        ' SE DIVIDE PARA EL MSAA
        Dim subStepX As Double = stepX / sampleCount
        Dim subStepY As Double = stepY / sampleCount
        Dim red As Double = 0.0
        Dim green As Double = 0.0
        Dim blue As Double = 0.0
        Dim pixelColor As Color

        For x = CurrentColumn To Canvas.Width - 1
            For y = 0 To Canvas.Height - 1
                samplePoint = pixelOrigin

                red = 0.0
                green = 0.0
                blue = 0.0
                For i = 0 To sampleCount - 1
                    For j = 0 To sampleCount - 1
                        My.Application.DoEvents()

                        constant = RootLocator.Locate(Roots, samplePoint)
                        z = InitialValue
                        iterations = 0
                        Do
                            iterations += 1
                            If iterations > MaxIterations Then iterations -= 1 : Exit Do

                            fz = Complex.Pow(z, Exponent) - Complex.One
                            dfz = Complex.Pow(z, Exponent - 1.0) * New Complex(Exponent, 0.0)
                            ' The n(n−1) factor makes f″ vanish for Exponent 1, where the step
                            ' reduces to the Newton quotient.
                            d2fz = Complex.Pow(z, Exponent - 2.0) * New Complex(Exponent * (Exponent - 1.0), 0.0) ' Segunda derivada

                            ' Example with Exponent 2 at z = 2: f = 3, f′ = 4, f″ = 2, giving 12 /
                            ' (16 − 6) = 1.2. With a relaxation of one and a zero constant, z
                            ' moves to 0.8.
                            delta = fz * dfz / (Complex.Pow(dfz, 2.0) - (fz * d2fz)) * Relaxation + constant

                            z -= delta
                        Loop While delta.Magnitude ^ 2.0 > 1.0000000116860974E-07

                        If iterations = MaxIterations AndAlso UseInteriorColor Then
                            red += (InteriorColor.R / 255.0) ^ 2.2
                            green += (InteriorColor.G / 255.0) ^ 2.2
                            blue += (InteriorColor.B / 255.0) ^ 2.2
                        Else
                            ' Palette lookup by iteration count, as in the Newton palette
                            ' renderers.
                            pixelColor = ColorPalettes.GetWrappedColor(Palette.Colors, iterations Mod Palette.Count, PaletteOffset)
                            red += (pixelColor.R / 255.0) ^ 2.2
                            green += (pixelColor.G / 255.0) ^ 2.2
                            blue += (pixelColor.B / 255.0) ^ 2.2
                        End If
                        samplePoint = New Complex(samplePoint.Real, samplePoint.Imaginary - subStepY)
                    Next
                    samplePoint = New Complex(samplePoint.Real + subStepX, pixelOrigin.Imaginary)
                Next
                red /= CDbl(sampleCount) ^ 2.0
                green /= CDbl(sampleCount) ^ 2.0
                blue /= CDbl(sampleCount) ^ 2.0
                red = red ^ (1.0 / 2.2) * 255.0
                green = green ^ (1.0 / 2.2) * 255.0
                blue = blue ^ (1.0 / 2.2) * 255.0
                Canvas.SetPixel(x, y, Color.FromArgb(CInt(red), CInt(green), CInt(blue)))
                pixelOrigin = New Complex(pixelOrigin.Real, pixelOrigin.Imaginary - stepY)
            Next
            CurrentColumn = x + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & "%"
            Text = Join(StatusParts, ".")
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            pixelOrigin = New Complex(pixelOrigin.Real + stepX, MaxImaginary)
        Next
        ' A cancelled run keeps CurrentColumn so the next call continues from that column.
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0
    End Sub

    ''' <summary>
    ''' Uses the same f·f′ / (f′² − f·f″) step and palette coloring as RenderHalleyWithPalette, so
    ''' it does compute a second derivative. The one difference is that the constant passes through
    ''' Complex.Invert.
    ''' </summary>
    Private Sub RenderNewtonFromRowOrigin()
        Dim iterations As Integer = 0
        Dim stepX As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim stepY As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim pixelOrigin As New Complex(MinReal + stepX * CurrentColumn, MaxImaginary)
        Dim constant As New Complex(0.0, 0.0)
        Dim delta As New Complex(0.0, 0.0)
        Dim dfz As Complex
        Dim fz, d2fz, samplePoint As Complex
        Dim z As New Complex(InitialValue.Real, InitialValue.Imaginary)
        Dim sampleCount As Integer
        Dim x As Integer, y As Integer, i As Integer, j As Integer

        fz = New Complex(0.0, 0.0)
        dfz = New Complex(0.0, 0.0)
        d2fz = New Complex(0.0, 0.0)

        sampleCount = Samples
        samplePoint = New Complex(0.0, 0.0)
        ' SE DIVIDE PARA EL MSAA
        Dim subStepX As Double = stepX / sampleCount
        Dim subStepY As Double = stepY / sampleCount
        Dim red As Double = 0.0
        Dim green As Double = 0.0
        Dim blue As Double = 0.0
        Dim pixelColor As Color

        For x = CurrentColumn To Canvas.Width - 1
            For y = 0 To Canvas.Height - 1
                samplePoint = pixelOrigin

                red = 0.0
                green = 0.0
                blue = 0.0
                For i = 0 To sampleCount - 1
                    For j = 0 To sampleCount - 1
                        My.Application.DoEvents()

                        iterations = 0
                        z = InitialValue
                        ' Inverted location as the per-step constant, matching the other renderers
                        ' that invert.
                        constant = Complex.Invert(RootLocator.Locate(Roots, samplePoint))
                        Do
                            iterations += 1
                            If iterations > MaxIterations Then iterations -= 1 : Exit Do

                            fz = Complex.Pow(z, Exponent) - Complex.One
                            dfz = Complex.Pow(z, Exponent - 1.0) * New Complex(Exponent, 0.0)
                            d2fz = Complex.Pow(z, Exponent - 2.0) * New Complex(Exponent * (Exponent - 1.0), 0.0) ' Segunda derivada

                            ' The quotient is relaxed before the constant is added; Relaxation
                            ' never scales the constant.
                            delta = fz * dfz / (Complex.Pow(dfz, 2.0) - (fz * d2fz)) * Relaxation + constant

                            z -= delta
                        Loop While delta.Magnitude ^ 2.0 > 1.0000000116860974E-07

                        If iterations = MaxIterations AndAlso UseInteriorColor Then
                            red += (InteriorColor.R / 255.0) ^ 2.2
                            green += (InteriorColor.G / 255.0) ^ 2.2
                            blue += (InteriorColor.B / 255.0) ^ 2.2
                        Else
                            ' Count-based palette color, wrapped by Palette.Count and shifted by
                            ' PaletteOffset.
                            pixelColor = ColorPalettes.GetWrappedColor(Palette.Colors, iterations Mod Palette.Count, PaletteOffset)
                            red += (pixelColor.R / 255.0) ^ 2.2
                            green += (pixelColor.G / 255.0) ^ 2.2
                            blue += (pixelColor.B / 255.0) ^ 2.2
                        End If
                        samplePoint = New Complex(samplePoint.Real, samplePoint.Imaginary - subStepY)
                    Next
                    samplePoint = New Complex(samplePoint.Real + subStepX, pixelOrigin.Imaginary)
                Next
                red /= CDbl(sampleCount) ^ 2.0
                green /= CDbl(sampleCount) ^ 2.0
                blue /= CDbl(sampleCount) ^ 2.0
                red = red ^ (1.0 / 2.2) * 255.0
                green = green ^ (1.0 / 2.2) * 255.0
                blue = blue ^ (1.0 / 2.2) * 255.0
                Canvas.SetPixel(x, y, Color.FromArgb(CInt(red), CInt(green), CInt(blue)))
                pixelOrigin = New Complex(pixelOrigin.Real, pixelOrigin.Imaginary - stepY)
            Next
            ' Progress and resume point advance only after the whole column is written to Canvas.
            CurrentColumn = x + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & "%"
            Text = Join(StatusParts, ".")
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            pixelOrigin = New Complex(pixelOrigin.Real + stepX, MaxImaginary)
        Next
        ' Ends either paused at the saved column with the flag cleared, or complete with
        ' CurrentColumn back at 0.
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0
    End Sub
End Class
