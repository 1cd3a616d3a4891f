' Renders fractal images into the Canvas bitmap column by column: each routine maps pixels onto
' the complex rectangle bounded by MinReal/MaxReal and MinImaginary/MaxImaginary, iterates a
' formula at Samples × Samples sub-points per pixel, and averages their colors in linear light.
' The Newton routines iterate a relaxed root-finding step on z^Exponent − 1, while the other
' routines iterate z^Exponent plus a constant plus a Momentum-weighted previous z until escape.
' All of them share resumable state. CurrentColumn marks where to start and is reset to zero on
' completion. CancelRequested, set by UI events run through DoEvents, is checked once per column,
' stops the scan and is then cleared.
Partial Friend NotInheritable Class FractalForm
    Inherits Form

    ''' <summary>
    ''' Colors each sample by running a Newton-type step on z^Exponent − 1 from InitialValue, with
    ''' the reciprocal of the sample's RootLocator value added to every step. It stops when the step
    ''' becomes tiny or MapToPixel returns an X other than −1. It differs from
    ''' RenderNewtonRootsByRow only in that inversion.
    ''' </summary>
    Private Sub RenderNewtonRoots2()
        Dim pixel As Point
        Dim blue As Double
        Dim cValue As Complex
        Dim pixelColor As Color
        Dim gridPoint, newtonStep As Complex
        Dim green, rowStep, subStepY, columnStep, subStepX As Double
        Dim iteration As Integer = 0

        ' This is the spacing between neighbouring pixels in the plane. Dividing by Width − 1 puts
        ' column 0 on MinReal and the last column exactly on MaxReal. For example, MinReal −2,
        ' MaxReal 2 and a 401-pixel-wide canvas give 4 / 400 = 0.01. Width and height must each be
        ' at least 2, or the divisor becomes zero.
        columnStep = (MaxReal - MinReal) / (Canvas.Width - 1)
        ' Rows run downward from MaxImaginary, so each row subtracts this step from the imaginary
        ' part rather than adding it.
        rowStep = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        ' start grid cursor at upper left adjust to scan starting location
        gridPoint = New Complex(MinReal + columnStep * CurrentColumn, MaxImaginary) ' index to location on grid
        cValue = New Complex(0.0, 0.0)
        newtonStep = New Complex(0.0, 0.0)

        Dim fPrime As Complex
        Dim red As Double
        Dim sampleCount As Integer
        Dim f, fSecond, samplePoint As Complex
        ' z is reset to InitialValue before every sample, so no orbit state carries over between
        ' samples or pixels.
        Dim z As Complex = New Complex(InitialValue.Real(), InitialValue.Imaginary()) ' start point for the orbit
        f = New Complex(0.0, 0.0)
        fPrime = New Complex(0.0, 0.0)
        fSecond = New Complex(0.0, 0.0)
        ' Samples is read once, so each pixel gets sampleCount × sampleCount evaluations. It must
        ' be at least 1, because it divides both the sub-steps here and the color sums later.
        sampleCount = Samples
        samplePoint = New Complex(0.0, 0.0) ' used as location indicator
        ' With columnStep 0.01 and 2 samples, a pixel's sub-points sit at x and x + 0.005. They
        ' start from the pixel's grid point and move right and down, rather than being centred on
        ' it.
        subStepX = columnStep / sampleCount
        subStepY = rowStep / sampleCount
        red = 0.0
        green = 0.0
        blue = 0.0
        pixel = New Point(-1, 0) ' not escaped yet
        pixelColor = Color.Black

        ' Starting at CurrentColumn lets a stopped render resume at the first unfinished column;
        ' gridPoint was already placed on that column above.
        For column As Integer = CurrentColumn To Canvas.Width - 1
            For row As Integer = 0 To Canvas.Height - 1
                samplePoint = gridPoint ' reset pixel group start
                ' The color sums belong to one pixel and must be cleared here, or one pixel's
                ' samples would leak into the next.
                red = 0.0
                green = 0.0
                blue = 0.0
                For sampleX As Integer = 0 To sampleCount - 1
                    For sampleY As Integer = 0 To sampleCount - 1
                        ' enable event processing
                        AppHost.GetApplication().DoEvents()
                        iteration = 0 ' initialize iteration value
                        z = InitialValue ' new start point
                        ' The sample position goes through RootLocator.Evaluate with Roots and the
                        ' result is inverted. That constant is then added to every Newton step, so
                        ' it shifts where the orbit comes to rest.
                        cValue = Complex.Invert(RootLocator.Evaluate(Roots, samplePoint)) ' value of c
                        pixel.X = -1 ' assume not escaped
                        ' This is a post-tested loop, so the body always runs at least once. It
                        ' continues only while the squared step length exceeds the
                        ' 1.0000000116860974E-07 threshold and MapToPixel keeps returning −1 in X.
                        Do
                            iteration += 1 ' increment the iteration counter
                            ' The counter is pushed one past MaxIterations and then pulled back,
                            ' so a sample that runs out of passes ends with iteration equal to
                            ' MaxIterations. With MaxIterations 50, pass 51 exits with 50. A
                            ' sample that stops on pass 50 for another reason also ends with 50.
                            If iteration > MaxIterations Then
                                iteration -= 1
                                Exit Do
                            End If
                            ' This computes f = z^Exponent − 1. The next two lines give its
                            ' derivatives, Exponent·z^(Exponent−1) and
                            ' Exponent·(Exponent−1)·z^(Exponent−2).
                            f = Complex.Power(z, Exponent) - Complex.One()
                            fPrime = Complex.Power(z, Exponent - 1) * New Complex(Exponent, 0.0)
                            fSecond = Complex.Power(z, Exponent - 2) * New Complex(Exponent * (Exponent - 1), 0.0)
                            ' f·f′ / (f′² − f·f″) is the Newton step applied to f/f′ rather than
                            ' to f. Relaxation scales it and cValue is then added after the
                            ' scaling. With Relaxation 1 and cValue 0, it is the plain step.
                            newtonStep = f * fPrime / (Complex.Power(fPrime, 2.0) - f * fSecond) * Relaxation + cValue
                            z -= newtonStep
                            ' The loop test and the color choice below both use this result, so it
                            ' must come from the latest z.
                            pixel = MapToPixel(z) ' check escape status of current Z value
                        Loop While newtonStep.Magnitude() ^ 2.0 > 1.0000000116860974E-07 AndAlso pixel.X = -1
                        ' InteriorColor is used only when the counter reached MaxIterations and
                        ' UseInteriorColor is set. Every other sample sends its last pixel and
                        ' count to GetPixelColor.
                        If (iteration = MaxIterations) AndAlso (UseInteriorColor) Then
                            ' set color to dwell color, if "in"
                            red += (InteriorColor.R / 255) ^ 2.2
                            green += (InteriorColor.G / 255) ^ 2.2
                            blue += (InteriorColor.B / 255) ^ 2.2
                        Else
                            ' Each channel is scaled to 0–1 and raised to 2.2 before summing, so
                            ' the average is taken in roughly linear light rather than on the
                            ' stored byte values.
                            pixelColor = GetPixelColor(pixel, iteration)
                            red += (pixelColor.R / 255) ^ 2.2
                            green += (pixelColor.G / 255) ^ 2.2
                            blue += (pixelColor.B / 255) ^ 2.2
                        End If

                        samplePoint = New Complex(samplePoint.Real(), samplePoint.Imaginary() - subStepY) ' move to next sample
                    Next sampleY
                    samplePoint = New Complex(samplePoint.Real() + subStepX, gridPoint.Imaginary()) ' move to next sample column
                Next sampleX
                ' After averaging, each channel is re-encoded with the 1/2.2 power. For example, a
                ' pixel whose samples are half white and half black averages to 0.5, and
                ' 0.5^(1/2.2) × 255 ≈ 186. A direct average of the bytes would give 128.
                red /= (sampleCount ^ 2)
                green /= (sampleCount ^ 2)
                blue /= (sampleCount ^ 2)
                red = (red ^ (1 / 2.2)) * 255
                green = (green ^ (1 / 2.2)) * 255
                blue = (blue ^ (1 / 2.2)) * 255
                ' Each channel is an average of values between 0 and 1 before scaling by 255, so
                ' it stays within 0–255. CInt rounds it to the nearest integer.
                Canvas.SetPixel(column, row, Color.FromArgb(CInt(red), CInt(green), CInt(blue)))
                ' After the last row, gridPoint sits one step below MinImaginary; the end of the
                ' column puts it back at MaxImaginary.
                gridPoint = New Complex(gridPoint.Real(), gridPoint.Imaginary() - rowStep)
            Next row ' move to next column
            ' CurrentColumn is recorded before the cancel check, so a stopped render resumes just
            ' after this fully drawn column.
            CurrentColumn = column + 1 ' set most current column to finish if stopped
            ' The percentage counts finished columns: CurrentColumn 200 on a 400-pixel canvas
            ' gives 50. The suffix, and the separator used when joining StatusParts into the
            ' caption, both come from StringDecoder.
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) _
             & StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689)) ' display percent finished
            If RefreshWhileRendering Then GetPictureBox().Refresh() ' repaint image column during script activity
            ' Cancellation is only noticed here, once per column, so a stop request takes effect
            ' after the current column is complete. The DoEvents call inside the sample loop is
            ' what lets the request arrive.
            If CancelRequested Then Exit For ' exit routine if stop requested
            gridPoint = New Complex(gridPoint.Real() + columnStep, MaxImaginary) ' move to next column vertical start point
        Next column
        ' Clearing the flag keeps the next call from stopping after its first column, and
        ' CurrentColumn keeps pointing at the resume column. A full pass instead rewinds to column
        ' 0, so the next render starts at the left edge.
        If CancelRequested Then
            CancelRequested = False ' if stopped during script, reset stop script flag
        Else
            CurrentColumn = 0 ' if complete then starts new script at the left column
        End If
    End Sub

    ''' <summary>
    ''' Runs the same Newton scan as RenderNewtonRoots2, except that each sample's RootLocator value
    ''' is added to every step directly, without inversion. Its outer loop walks columns, with rows
    ''' inside.
    ''' </summary>
    Private Sub RenderNewtonRootsByRow()
        Dim pixel As Point
        Dim blue As Double
        Dim gridPoint As Complex
        Dim pixelColor As Color
        Dim newtonStep As Complex
        Dim green, rowStep, subStepY, columnStep, subStepX As Double
        Dim iteration As Integer = 0

        ' This is the same mapping as the other routines: the column range is divided by Width −
        ' 1, so both edges of the rectangle land on pixels.
        columnStep = (MaxReal - MinReal) / (Canvas.Width - 1)
        rowStep = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        ' start grid cursor at upper left adjust to scan starting location
        gridPoint = New Complex(MinReal + columnStep * CurrentColumn, MaxImaginary) ' index to location on grid
        newtonStep = New Complex(0.0, 0.0)

        Dim fPrime As Complex
        Dim red As Double
        Dim sampleCount As Integer
        Dim f, fSecond, samplePoint, cValue As Complex
        Dim z As Complex = New Complex(InitialValue.Real(), InitialValue.Imaginary()) ' start point for the orbit
        f = New Complex(0.0, 0.0)
        fPrime = New Complex(0.0, 0.0)
        fSecond = New Complex(0.0, 0.0)
        sampleCount = Samples
        samplePoint = New Complex(0.0, 0.0) ' used as location indicator
        cValue = New Complex(0.0, 0.0)
        subStepX = columnStep / sampleCount
        ' Each sub-row is rowStep / sampleCount lower than the one before; with 3 samples, each
        ' pixel's sub-rows cover a third of a row each.
        subStepY = rowStep / sampleCount
        red = 0.0
        green = 0.0
        blue = 0.0
        pixel = New Point(-1, 0) ' not escaped yet
        pixelColor = Color.Black

        ' The scan resumes from CurrentColumn, which a cancelled earlier call left one past its
        ' last finished column.
        For column As Integer = CurrentColumn To Canvas.Width - 1
            For row As Integer = 0 To Canvas.Height - 1
                samplePoint = gridPoint ' reset pixel group start
                red = 0.0
                green = 0.0
                blue = 0.0
                For sampleX As Integer = 0 To sampleCount - 1
                    For sampleY As Integer = 0 To sampleCount - 1
                        ' enable event processing
                        ' to allow for a stop event to work
                        AppHost.GetApplication().DoEvents()
                        ' The shift is evaluated for every sub-point, not once per pixel, so
                        ' anti-aliasing also smooths changes in cValue.
                        cValue = RootLocator.Evaluate(Roots, samplePoint) ' value of c at new location
                        z = InitialValue ' new start point

                        iteration = 0 ' initialize iteration value
                        pixel.X = -1 ' assume not escaped
                        ' The body always takes at least one step before the stopping test. At a
                        ' root of z^Exponent − 1 the step equals cValue exactly, so a nonzero
                        ' shift whose squared size is above the threshold does not end the loop
                        ' there.
                        Do
                            iteration += 1 ' increment the iteration counter
                            ' This uses the same overrun guard as RenderNewtonRoots2, so a sample
                            ' that runs out of passes leaves iteration at exactly MaxIterations.
                            If iteration > MaxIterations Then
                                iteration -= 1
                                Exit Do
                            End If
                            f = Complex.Power(z, Exponent) - Complex.One()
                            fPrime = Complex.Power(z, Exponent - 1) * New Complex(Exponent, 0.0)
                            fSecond = Complex.Power(z, Exponent - 2) * New Complex(Exponent * (Exponent - 1), 0.0)
                            ' Relaxation scales only the Newton part; cValue is added unscaled.
                            newtonStep = f * fPrime / (Complex.Power(fPrime, 2.0) - f * fSecond) * Relaxation + cValue
                            z -= newtonStep
                            pixel = MapToPixel(z) ' check escape status of current Z value
                        Loop While newtonStep.Magnitude() ^ 2.0 > 1.0000000116860974E-07 AndAlso pixel.X = -1
                        ' The interior test relies on iteration equalling MaxIterations, which the
                        ' guard above ensures for samples that run out of passes.
                        If (iteration = MaxIterations) AndAlso (UseInteriorColor) Then
                            ' set color to dwell color, if "in"
                            red += (InteriorColor.R / 255) ^ 2.2
                            green += (InteriorColor.G / 255) ^ 2.2
                            blue += (InteriorColor.B / 255) ^ 2.2
                        Else
                            pixelColor = GetPixelColor(pixel, iteration)
                            red += (pixelColor.R / 255) ^ 2.2
                            green += (pixelColor.G / 255) ^ 2.2
                            blue += (pixelColor.B / 255) ^ 2.2
                        End If

                        samplePoint = New Complex(samplePoint.Real(), samplePoint.Imaginary() - subStepY) ' move to next sample
                    Next sampleY
                    samplePoint = New Complex(samplePoint.Real() + subStepX, gridPoint.Imaginary()) ' move to next sample column
                Next sampleX
                ' The sums are divided by the number of sub-points, sampleCount², for example 4
                ' when Samples is 2.
                red /= (sampleCount ^ 2)
                green /= (sampleCount ^ 2)
                blue /= (sampleCount ^ 2)
                red = (red ^ (1 / 2.2)) * 255
                green = (green ^ (1 / 2.2)) * 255
                blue = (blue ^ (1 / 2.2)) * 255
                Canvas.SetPixel(column, row, Color.FromArgb(CInt(red), CInt(green), CInt(blue)))

                ' This moves the grid cursor down one row; the sub-sample walk above always
                ' restarts from here.
                gridPoint = New Complex(gridPoint.Real(), gridPoint.Imaginary() - rowStep)
            Next row
            ' CurrentColumn is set before the cancel check, so stopping here resumes at the next
            ' column.
            CurrentColumn = column + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) _
             & StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689)) ' display percent finished
            If RefreshWhileRendering Then GetPictureBox().Refresh() ' repaint image column during script activity
            If CancelRequested Then Exit For ' exit routine if stop requested
            gridPoint = New Complex(gridPoint.Real() + columnStep, MaxImaginary)
        Next column
        ' Resetting the flag here, or rewinding CurrentColumn after a full pass, keeps the resume
        ' logic consistent for the next call.
        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If
    End Sub

    ''' <summary>
    ''' Escape-time render in which each sample's RootLocator value is itself the starting z. Every
    ''' pass computes z^Exponent + Offset + Momentum × previous z. Colors come from the iteration
    ''' count cycled through Palette, and MapToPixel is not used.
    ''' </summary>
    Private Sub RenderOrbitEscape()
        Dim blue As Double
        Dim pixelColor As Color
        Dim green, subStepY, rowStep, subStepX, columnStep As Double
        Dim iteration As Integer = 0 ' iteration counter

        ' start grid cursor at upper left adjust to scan starting location
        columnStep = (MaxReal - MinReal) / (Canvas.Width - 1)
        ' The vertical step is derived the same way as columnStep, so the top row is MaxImaginary
        ' and the bottom row MinImaginary.
        rowStep = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim red As Double
        Dim sampleCount As Integer
        Dim samplePoint, z, nextZ As Complex
        ' gridPoint starts at the top of the resume column. For example, MinReal −2, columnStep
        ' 0.01 and CurrentColumn 100 give a real part of −1.
        Dim gridPoint As Complex = New Complex(MinReal + columnStep * CurrentColumn, MaxImaginary)
        ' z, nextZ and samplePoint are all overwritten for each sample before they are read.
        z = New Complex(gridPoint.Real(), gridPoint.Imaginary())
        nextZ = New Complex(0.0, 0.0)
        Dim previousZ As Complex = New Complex(0.0, 0.0)
        sampleCount = Samples
        samplePoint = New Complex(0.0, 0.0)
        subStepX = columnStep / sampleCount
        subStepY = rowStep / sampleCount
        red = 0.0
        green = 0.0
        blue = 0.0
        pixelColor = New Color

        For column As Integer = CurrentColumn To Canvas.Width - 1
            For row As Integer = 0 To Canvas.Height - 1
                samplePoint = gridPoint ' reset pixel sample grid
                red = 0.0
                green = 0.0
                blue = 0.0
                For sampleX As Integer = 0 To sampleCount - 1
                    For sampleY As Integer = 0 To sampleCount - 1
                        AppHost.GetApplication().DoEvents()
                        iteration = 0

                        ' The sample's RootLocator value is used as the start point as is;
                        ' RenderOrbitEscapeWrapped inverts it first.
                        z = RootLocator.Evaluate(Roots, samplePoint) ' pixel start value
                        ' previousZ starts at zero, so the first pass reduces to z^Exponent +
                        ' Offset and Momentum only acts from the second pass on.
                        previousZ = Complex.Zero() ' initializes "previous z" value

                        ' This is a pre-tested loop. A start already beyond EscapeRadius gets
                        ' iteration 0 and no pass. A point that stays inside for every pass stops
                        ' with iteration equal to MaxIterations.
                        Do While iteration < MaxIterations AndAlso z.Magnitude() <= EscapeRadius
                            ' The three-term recurrence needs previousZ to take the old z before z
                            ' takes the new value. Swapping the next two assignments would feed
                            ' the new value back as its own predecessor.
                            nextZ = Complex.Power(z, Exponent) + Offset + previousZ * Momentum ' working formula
                            previousZ = z
                            z = nextZ
                            iteration += 1
                        Loop
                        ' Samples that used up every pass take InteriorColor only when
                        ' UseInteriorColor is on; otherwise they get a palette color like the
                        ' rest.
                        If (iteration = MaxIterations) AndAlso (UseInteriorColor) Then
                            red += (InteriorColor.R / 255) ^ 2.2
                            green += (InteriorColor.G / 255) ^ 2.2
                            blue += (InteriorColor.B / 255) ^ 2.2
                        Else
                            ' The palette entry is the iteration count modulo the palette size: 20
                            ' passes with a 16-color palette give index 4. PaletteOffset is passed
                            ' on to GetWrappedColor, and Palette.Count() must not be zero.
                            pixelColor = ColorPalettes.GetWrappedColor(Palette.Colors(), iteration Mod Palette.Count(), PaletteOffset)
                            red += (pixelColor.R / 255) ^ 2.2
                            green += (pixelColor.G / 255) ^ 2.2
                            blue += (pixelColor.B / 255) ^ 2.2
                        End If

                        samplePoint = New Complex(samplePoint.Real(), samplePoint.Imaginary() - subStepY) ' iterate down
                    Next sampleY
                    samplePoint = New Complex(samplePoint.Real() + subStepX, gridPoint.Imaginary()) ' iterate along
                Next sampleX
                ' The channel sums cover sampleCount² sub-points, for example 9 when Samples is 3.
                red /= (sampleCount ^ 2)
                green /= (sampleCount ^ 2)
                blue /= (sampleCount ^ 2)
                red = (red ^ (1 / 2.2)) * 255
                green = (green ^ (1 / 2.2)) * 255
                blue = (blue ^ (1 / 2.2)) * 255
                ' Each pixel is written as soon as its samples finish, so a refresh mid-render
                ' shows completed columns.
                Canvas.SetPixel(column, row, Color.FromArgb(CInt(red), CInt(green), CInt(blue)))
                gridPoint = New Complex(gridPoint.Real(), gridPoint.Imaginary() - rowStep) ' iterate down the column
            Next row
            ' If the scan stops after this column, the next call resumes from here.
            CurrentColumn = column + 1 ' sets starting column if stopped here
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) _
            & StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689)) ' display percent finished
            If RefreshWhileRendering Then GetPictureBox().Refresh() ' repaint image column during script activity
            If CancelRequested Then Exit For ' exit routine if stop requested
            gridPoint = New Complex(gridPoint.Real() + columnStep, MaxImaginary) ' resets cursor to top of next column
        Next column
        ' A stop leaves CurrentColumn pointing at the next column to render; only a finished pass
        ' rewinds it to zero.
        If CancelRequested Then
            CancelRequested = False ' resets the stop switch
        Else
            CurrentColumn = 0 ' if script is completed reset column start to 0
        End If
    End Sub

    ''' <summary>
    ''' Identical to RenderOrbitEscape except that the sample's RootLocator value is inverted before
    ''' it becomes the starting z.
    ''' </summary>
    Private Sub RenderOrbitEscapeWrapped()
        Dim blue As Double
        Dim pixelColor As Color
        Dim green, subStepY, rowStep, subStepX, columnStep As Double
        Dim iteration As Integer = 0 ' iteration counter

        ' start grid cursor at upper left adjust to scan starting location
        columnStep = (MaxReal - MinReal) / (Canvas.Width - 1)
        rowStep = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim red As Double
        Dim sampleCount As Integer
        Dim samplePoint, z, nextZ As Complex
        ' The cursor starts at the top of the resume column, just as in RenderOrbitEscape.
        Dim gridPoint As Complex = New Complex(MinReal + columnStep * CurrentColumn, MaxImaginary)
        z = New Complex(gridPoint.Real(), gridPoint.Imaginary())
        nextZ = New Complex(0.0, 0.0)
        Dim previousZ As Complex = New Complex(0.0, 0.0)
        sampleCount = Samples
        samplePoint = New Complex(0.0, 0.0)
        subStepX = columnStep / sampleCount
        subStepY = rowStep / sampleCount
        red = 0.0
        green = 0.0
        blue = 0.0
        pixelColor = New Color

        For column As Integer = CurrentColumn To Canvas.Width - 1
            For row As Integer = 0 To Canvas.Height - 1
                samplePoint = gridPoint ' reset pixel sample grid
                red = 0.0
                green = 0.0
                blue = 0.0
                For sampleX As Integer = 0 To sampleCount - 1
                    For sampleY As Integer = 0 To sampleCount - 1
                        AppHost.GetApplication().DoEvents()
                        iteration = 0

                        ' Inversion turns magnitude r into 1/r. A value of magnitude 0.1 starts at
                        ' magnitude 10, so with EscapeRadius 2 it escapes with iteration 0.
                        z = Complex.Invert(RootLocator.Evaluate(Roots, samplePoint)) ' pixel start value
                        previousZ = Complex.Zero() ' initializes "previous z" value

                        ' A start beyond EscapeRadius runs no pass; a start that never leaves runs
                        ' exactly MaxIterations passes.
                        Do While iteration < MaxIterations AndAlso z.Magnitude() <= EscapeRadius
                            nextZ = Complex.Power(z, Exponent) + Offset + previousZ * Momentum ' working formula
                            previousZ = z
                            z = nextZ
                            iteration += 1
                        Loop
                        If (iteration = MaxIterations) AndAlso (UseInteriorColor) Then
                            red += (InteriorColor.R / 255) ^ 2.2
                            green += (InteriorColor.G / 255) ^ 2.2
                            blue += (InteriorColor.B / 255) ^ 2.2
                        Else
                            ' Iteration 0 picks palette index 0, so every sample that escapes
                            ' immediately gets the same entry.
                            pixelColor = ColorPalettes.GetWrappedColor(Palette.Colors(), iteration Mod Palette.Count(), PaletteOffset)
                            red += (pixelColor.R / 255) ^ 2.2
                            green += (pixelColor.G / 255) ^ 2.2
                            blue += (pixelColor.B / 255) ^ 2.2
                        End If

                        samplePoint = New Complex(samplePoint.Real(), samplePoint.Imaginary() - subStepY) ' iterate down
                    Next sampleY
                    samplePoint = New Complex(samplePoint.Real() + subStepX, gridPoint.Imaginary()) ' iterate along
                Next sampleX
                ' Dividing by sampleCount² turns each channel sum into the mean over the pixel's
                ' sub-points.
                red /= (sampleCount ^ 2)
                green /= (sampleCount ^ 2)
                blue /= (sampleCount ^ 2)
                red = (red ^ (1 / 2.2)) * 255
                green = (green ^ (1 / 2.2)) * 255
                blue = (blue ^ (1 / 2.2)) * 255
                Canvas.SetPixel(column, row, Color.FromArgb(CInt(red), CInt(green), CInt(blue)))

                gridPoint = New Complex(gridPoint.Real(), gridPoint.Imaginary() - rowStep) ' iterate down the column
            Next row
            ' This sets the resume column before any stop can happen.
            CurrentColumn = column + 1 ' sets starting column if stopped here
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) _
            & StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689)) ' display percent finished
            If RefreshWhileRendering Then GetPictureBox().Refresh() ' repaint image column during script activity
            If CancelRequested Then Exit For ' exit routine if stop requested
            gridPoint = New Complex(gridPoint.Real() + columnStep, MaxImaginary) ' resets cursor to top of next column
        Next column
        ' The flag is cleared after a stop so the next render can run to completion.
        If CancelRequested Then
            CancelRequested = False ' resets the stop switch
        Else
            CurrentColumn = 0 ' if script is completed reset column start to 0
        End If
    End Sub

    ''' <summary>
    ''' Uses the same recurrence as the other escape-time routines, starting from the inverted
    ''' RootLocator value. Each new z also goes to MapToPixel, and the orbit stops as soon as X is
    ''' not −1. The final pixel and count then go to GetPixelColor rather than straight to the
    ''' palette.
    ''' </summary>
    Private Sub RenderEscapeTimePoints()
        Dim pixel As Point
        Dim blue As Double
        Dim pixelColor As Color
        Dim green, subStepY, rowStep, subStepX, columnStep As Double
        Dim iteration As Integer = 0

        columnStep = (MaxReal - MinReal) / (Canvas.Width - 1)
        rowStep = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim red As Double
        Dim sampleCount As Integer
        Dim samplePoint, z, nextZ As Complex
        ' The grid cursor begins at the top of column CurrentColumn.
        Dim gridPoint As Complex = New Complex(MinReal + columnStep * CurrentColumn, MaxImaginary)
        z = New Complex(gridPoint.Real(), gridPoint.Imaginary())
        nextZ = New Complex(0.0, 0.0)
        Dim previousZ As Complex = New Complex(0.0, 0.0)
        sampleCount = Samples
        samplePoint = New Complex(0.0, 0.0)
        subStepX = columnStep / sampleCount
        subStepY = rowStep / sampleCount
        red = 0.0
        green = 0.0
        blue = 0.0
        pixel = New Point(-1, 0)
        pixelColor = Color.Black

        For column As Integer = CurrentColumn To Canvas.Width - 1
            For row As Integer = 0 To Canvas.Height - 1
                samplePoint = gridPoint
                red = 0.0
                green = 0.0
                blue = 0.0
                For sampleX As Integer = 0 To sampleCount - 1
                    For sampleY As Integer = 0 To sampleCount - 1
                        AppHost.GetApplication().DoEvents()
                        iteration = 0
                        ' The start point is the reciprocal of the sample's RootLocator value, as
                        ' in RenderOrbitEscapeWrapped.
                        z = Complex.Invert(RootLocator.Evaluate(Roots, samplePoint))
                        previousZ = Complex.Zero()
                        ' pixel.X is reset to −1 for each sample. Otherwise a previous sample's
                        ' result would end this loop before its first pass.
                        pixel.X = -1
                        ' The loop ends when the count reaches MaxIterations, when |z| passes
                        ' EscapeRadius, or when MapToPixel returns an X other than −1. The
                        ' interior branch checks only the count, so a sample that leaves on the
                        ' last allowed pass also takes InteriorColor.
                        Do While iteration < MaxIterations AndAlso (z.Magnitude() <= EscapeRadius AndAlso pixel.X = -1)
                            nextZ = Complex.Power(z, Exponent) + Offset + previousZ * Momentum
                            previousZ = z
                            z = nextZ
                            ' pixel is taken from z after each step, so when the loop ends it
                            ' matches the final orbit value.
                            pixel = MapToPixel(z)
                            iteration += 1
                        Loop
                        If (iteration = MaxIterations) AndAlso (UseInteriorColor) Then
                            red += (InteriorColor.R / 255) ^ 2.2
                            green += (InteriorColor.G / 255) ^ 2.2
                            blue += (InteriorColor.B / 255) ^ 2.2
                        Else
                            ' If the loop ran no pass, pixel still carries X −1 from the reset
                            ' above.
                            pixelColor = GetPixelColor(pixel, iteration)
                            red += (pixelColor.R / 255) ^ 2.2
                            green += (pixelColor.G / 255) ^ 2.2
                            blue += (pixelColor.B / 255) ^ 2.2
                        End If
                        samplePoint = New Complex(samplePoint.Real(), samplePoint.Imaginary() - subStepY)
                    Next sampleY
                    samplePoint = New Complex(samplePoint.Real() + subStepX, gridPoint.Imaginary())
                Next sampleX
                ' The four divide-and-encode steps average in linear light and then convert back
                ' with the 1/2.2 power.
                red /= (sampleCount ^ 2)
                green /= (sampleCount ^ 2)
                blue /= (sampleCount ^ 2)
                red = (red ^ (1 / 2.2)) * 255
                green = (green ^ (1 / 2.2)) * 255
                blue = (blue ^ (1 / 2.2)) * 255
                Canvas.SetPixel(column, row, Color.FromArgb(CInt(red), CInt(green), CInt(blue)))
                gridPoint = New Complex(gridPoint.Real(), gridPoint.Imaginary() - rowStep)
            Next row
            ' CurrentColumn is updated before the cancel check, so the resume point is the next
            ' unfinished column.
            CurrentColumn = column + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) _
             & StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689)) ' display percent finished
            If RefreshWhileRendering Then GetPictureBox().Refresh() ' repaint image column during script activity
            If CancelRequested Then Exit For ' exit routine if stop requested
            gridPoint = New Complex(gridPoint.Real() + columnStep, MaxImaginary)
        Next column
        ' Clearing the flag on a stop, or rewinding CurrentColumn after a full pass, prepares the
        ' next call.
        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If
    End Sub

    ''' <summary>
    ''' Same as RenderEscapeTimePoints, except that the RootLocator value is used as the start point
    ''' without inversion.
    ''' </summary>
    Private Sub RenderEscapeTimePointsWrapped()
        Dim pixel As Point
        Dim blue As Double
        Dim pixelColor As Color
        Dim green, subStepY, rowStep, subStepX, columnStep As Double
        Dim iteration As Integer = 0

        columnStep = (MaxReal - MinReal) / (Canvas.Width - 1)
        rowStep = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim red As Double
        Dim sampleCount As Integer
        Dim samplePoint, z, nextZ As Complex
        ' The grid cursor starts on the resume column.
        Dim gridPoint As Complex = New Complex(MinReal + columnStep * CurrentColumn, MaxImaginary)
        z = New Complex(gridPoint.Real(), gridPoint.Imaginary())
        nextZ = New Complex(0.0, 0.0)
        Dim previousZ As Complex = New Complex(0.0, 0.0)
        sampleCount = Samples
        samplePoint = New Complex(0.0, 0.0)
        subStepX = columnStep / sampleCount
        subStepY = rowStep / sampleCount
        red = 0.0
        green = 0.0
        blue = 0.0
        pixel = New Point(-1, 0)
        pixelColor = Color.Black

        For column As Integer = CurrentColumn To Canvas.Width - 1
            For row As Integer = 0 To Canvas.Height - 1
                samplePoint = gridPoint
                red = 0.0
                green = 0.0
                blue = 0.0
                For sampleX As Integer = 0 To sampleCount - 1
                    For sampleY As Integer = 0 To sampleCount - 1
                        AppHost.GetApplication().DoEvents()
                        iteration = 0
                        ' The start point is the RootLocator value as is, with no Complex.Invert.
                        z = RootLocator.Evaluate(Roots, samplePoint)
                        previousZ = Complex.Zero()
                        ' The reset is required because the loop below tests pixel.X before its
                        ' first pass.
                        pixel.X = -1
                        ' MapToPixel runs only inside the loop, so a start beyond EscapeRadius
                        ' reaches GetPixelColor with X −1 and iteration 0.
                        Do While iteration < MaxIterations AndAlso (z.Magnitude() <= EscapeRadius AndAlso pixel.X = -1)
                            nextZ = Complex.Power(z, Exponent) + Offset + previousZ * Momentum
                            previousZ = z
                            z = nextZ
                            ' A non-−1 X here ends the orbit on the next test, even if |z| is
                            ' still within EscapeRadius.
                            pixel = MapToPixel(z)
                            iteration += 1
                        Loop
                        If (iteration = MaxIterations) AndAlso (UseInteriorColor) Then
                            red += (InteriorColor.R / 255) ^ 2.2
                            green += (InteriorColor.G / 255) ^ 2.2
                            blue += (InteriorColor.B / 255) ^ 2.2
                        Else
                            ' The last pixel and count determine the color for samples that did
                            ' not reach the interior branch.
                            pixelColor = GetPixelColor(pixel, iteration)
                            red += (pixelColor.R / 255) ^ 2.2
                            green += (pixelColor.G / 255) ^ 2.2
                            blue += (pixelColor.B / 255) ^ 2.2
                        End If
                        samplePoint = New Complex(samplePoint.Real(), samplePoint.Imaginary() - subStepY)
                    Next sampleY
                    samplePoint = New Complex(samplePoint.Real() + subStepX, gridPoint.Imaginary())
                Next sampleX
                ' The average runs over all sampleCount² sub-points of the pixel.
                red /= (sampleCount ^ 2)
                green /= (sampleCount ^ 2)
                blue /= (sampleCount ^ 2)
                red = (red ^ (1 / 2.2)) * 255
                green = (green ^ (1 / 2.2)) * 255
                blue = (blue ^ (1 / 2.2)) * 255
                Canvas.SetPixel(column, row, Color.FromArgb(CInt(red), CInt(green), CInt(blue)))
                gridPoint = New Complex(gridPoint.Real(), gridPoint.Imaginary() - rowStep)
            Next row
            ' This records progress before the stop check, so a cancelled render resumes at the
            ' next column.
            CurrentColumn = column + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) _
             & StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689)) ' display percent finished
            If RefreshWhileRendering Then GetPictureBox().Refresh() ' repaint image column during script activity
            If CancelRequested Then Exit For ' exit routine if stop requested
            gridPoint = New Complex(gridPoint.Real() + columnStep, MaxImaginary)
        Next column
        ' A stop keeps the resume column; a full pass restarts at the left edge.
        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If
    End Sub

    ''' <summary>
    ''' Escape-time render in which the sample's RootLocator value becomes the added constant and
    ''' every orbit starts from InitialValue. This is the reverse of RenderOrbitEscape, which fixes
    ''' the constant and varies the start. Colors come from the palette by iteration count.
    ''' </summary>
    Private Sub RenderEscapeTimeShifted()
        Dim blue As Double
        Dim gridPoint As Complex
        Dim pixelColor As Color
        Dim green, rowStep, subStepY, columnStep, subStepX As Double
        Dim iteration As Integer = 0 ' iteration counter

        ' start grid cursor at upper left adjust to scan starting location
        columnStep = (MaxReal - MinReal) / (Canvas.Width - 1)
        rowStep = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        ' The cursor starts at the top of the resume column, so an interrupted render continues
        ' where it stopped.
        gridPoint = New Complex(MinReal + columnStep * CurrentColumn, MaxImaginary)

        Dim red As Double
        Dim sampleCount As Integer
        Dim samplePoint, cValue As Complex
        Dim z As Complex = New Complex(0.0, 0.0)
        Dim nextZ As Complex = New Complex(0.0, 0.0)
        Dim previousZ As Complex = New Complex(0.0, 0.0)
        sampleCount = Samples ' number of grid segments in a pixel
        samplePoint = New Complex(0.0, 0.0) ' used for current grid point
        cValue = New Complex(0.0, 0.0)
        subStepX = columnStep / sampleCount
        subStepY = rowStep / sampleCount
        red = 0.0
        green = 0.0
        blue = 0.0
        pixelColor = New Color

        For column As Integer = CurrentColumn To Canvas.Width - 1
            For row As Integer = 0 To Canvas.Height - 1
                samplePoint = gridPoint ' reset pixel group top reference
                red = 0.0
                green = 0.0
                blue = 0.0
                For sampleX As Integer = 0 To sampleCount - 1
                    For sampleY As Integer = 0 To sampleCount - 1
                        AppHost.GetApplication().DoEvents()
                        ' cValue is recomputed for every sub-point; Offset is not used in this
                        ' routine.
                        cValue = RootLocator.Evaluate(Roots, samplePoint)
                        z = InitialValue ' restart at the start point
                        ' With previousZ at zero, the first pass is InitialValue^Exponent +
                        ' cValue, and Momentum only acts from the second pass on.
                        previousZ = Complex.Zero()
                        iteration = 0 ' zero out the escape iteration counter
                        ' An InitialValue already beyond EscapeRadius makes every sample stop with
                        ' iteration 0 and get the same palette entry.
                        Do While iteration < MaxIterations AndAlso z.Magnitude() <= EscapeRadius
                            ' previousZ must receive the old z before z is replaced, as in the
                            ' other escape-time routines.
                            nextZ = Complex.Power(z, Exponent) + cValue + previousZ * Momentum
                            previousZ = z
                            z = nextZ
                            iteration += 1
                        Loop

                        ' Samples that stayed inside for all MaxIterations passes take
                        ' InteriorColor when it is enabled.
                        If (iteration = MaxIterations) AndAlso (UseInteriorColor) Then
                            red += (InteriorColor.R / 255) ^ 2.2
                            green += (InteriorColor.G / 255) ^ 2.2
                            blue += (InteriorColor.B / 255) ^ 2.2
                        Else
                            ' The same modulo lookup as RenderOrbitEscape is used, so the palette
                            ' repeats every Palette.Count() iterations.
                            pixelColor = ColorPalettes.GetWrappedColor(Palette.Colors(), iteration Mod Palette.Count(), PaletteOffset)
                            red += (pixelColor.R / 255) ^ 2.2
                            green += (pixelColor.G / 255) ^ 2.2
                            blue += (pixelColor.B / 255) ^ 2.2
                        End If
                        samplePoint = New Complex(samplePoint.Real(), samplePoint.Imaginary() - subStepY)
                    Next sampleY
                    samplePoint = New Complex(samplePoint.Real() + subStepX, gridPoint.Imaginary())
                Next sampleX
                ' Each channel is averaged in linear light over sampleCount² sub-points and then
                ' re-encoded with the 1/2.2 power.
                red /= (sampleCount ^ 2)
                green /= (sampleCount ^ 2)
                blue /= (sampleCount ^ 2)
                red = (red ^ (1 / 2.2)) * 255
                green = (green ^ (1 / 2.2)) * 255
                blue = (blue ^ (1 / 2.2)) * 255
                ' The pixel is written immediately, so the optional refresh below shows each
                ' finished column.
                Canvas.SetPixel(column, row, Color.FromArgb(CInt(red), CInt(green), CInt(blue)))
                gridPoint = New Complex(gridPoint.Real(), gridPoint.Imaginary() - rowStep)
            Next row
            ' The resume point is stored before the cancel check.
            CurrentColumn = column + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) _
             & StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689)) ' display percent finished
            If RefreshWhileRendering Then GetPictureBox().Refresh() ' repaint image column during script activity
            ' The stop request is honoured only between columns.
            If CancelRequested Then Exit For ' exit routine if stop requested
            gridPoint = New Complex(gridPoint.Real() + columnStep, MaxImaginary)
        Next column
        If CancelRequested Then
            CancelRequested = False ' if stopped during script, reset stop script flag
        Else
            CurrentColumn = 0 ' if complete then starts new script at the left column
        End If
    End Sub

End Class
