' Renders fractal images into the Canvas bitmap one column at a time, and every render method
' follows the same loop. Each pixel is split into a Samples by Samples grid of sub-points. Each
' sub-point is passed through RootLocator.Transform and then iterated, either as a power map plus
' a parameter, or with Newton's or Halley's method on z^Exponent - 1. The sub-point colours are
' averaged after raising them to the 2.2 power, and the result is written with SetPixel. A
' sample's colour comes from InteriorColor when the iteration cap is reached and UseInteriorColor
' is set; otherwise it comes from the palette by step count, or from GetPixelColor with the hit
' reported by MapToPixel. The methods share CurrentColumn, which lets a cancelled render resume
' and is reset to 0 after a full pass, and CancelRequested, which is read after each column and
' cleared once honoured.
Partial Friend NotInheritable Class FractalForm
    Inherits Form

    ''' <summary>
    ''' Iterates z from InitialValue, adding the parameter from RootLocator.Transform for each sample, and
    ''' colours each sample by where and when MapToPixel first reports a hit.
    ''' </summary>
    Private Sub RenderMultibrot()
        Dim iteration As Integer = 0
        ' The divisor is Width - 1 so that column 0 falls on MinReal and the last column on
        ' MaxReal; with MinReal -2, MaxReal 1 and a 301-pixel canvas, stepX is 0.01. The canvas
        ' therefore needs at least two columns and two rows.
        Dim stepX As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim stepY As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        ' Starts at the top edge of CurrentColumn rather than column 0, so a render that was
        ' cancelled earlier picks up where it stopped; rows then run downward from MaxImaginary.
        Dim pixelPoint As New Complex(MinReal + stepX * CurrentColumn, MaxImaginary)
        Dim subStepY, subStepX As Double
        Dim sampleCount As Integer
        Dim samplePoint, parameter As Complex

        Dim z As New Complex(0, 0)
        sampleCount = Samples
        samplePoint = New Complex(0, 0)
        parameter = New Complex(0, 0)
        ' With stepX 0.01 and Samples 3, sub-points sit about 0.00333 apart, starting at the
        ' pixel's own coordinate and extending right and down. Samples must be at least one for
        ' the averages below to be defined.
        subStepX = stepX / sampleCount
        subStepY = stepY / sampleCount
        Dim red, green, blue As Double
        Dim pixel As Point
        pixel = New Point(-1, 0)
        Dim sampleColor As Color = Color.Black
        For i As Integer = CurrentColumn To Canvas.Width - 1
            For j As Integer = 0 To Canvas.Height - 1
                ' Resets the sub-sample walk to this pixel's corner and clears the linear-light
                ' sums for the new pixel.
                samplePoint = pixelPoint
                red = 0
                green = 0
                blue = 0
                For iy As Integer = 0 To sampleCount - 1
                    For ix As Integer = 0 To sampleCount - 1
                        ' Runs once per sub-sample so the form keeps handling pending messages
                        ' during a long render; CancelRequested is only acted on at the end of a
                        ' column.
                        Application.DoEvents()
                        ' The transformed sample point is the constant added at every step, while
                        ' z restarts from InitialValue for each sample instead of carrying over
                        ' from the previous one.
                        parameter = RootLocator.Transform(Roots, samplePoint)
                        z = InitialValue
                        iteration = 0
                        pixel.X = -1
                        ' A pixel.X of -1 means MapToPixel has not reported a hit yet. The loop
                        ' ends on the first hit, after MaxIterations steps, or once z.Magnitude() exceeds
                        ' EscapeRadius.
                        While iteration < MaxIterations AndAlso z.Magnitude() <= EscapeRadius AndAlso pixel.X = -1
                            z = Complex.Pow(z, Exponent) + parameter
                            pixel = MapToPixel(z)
                            iteration += 1
                        End While
                        ' iteration ends between 0 and MaxIterations. If InitialValue already lies
                        ' beyond EscapeRadius, no step runs and GetPixelColor receives iteration 0
                        ' with pixel.X still -1.
                        If iteration = MaxIterations AndAlso UseInteriorColor Then
                            ' Channels are raised to the 2.2 power so that averaging happens in
                            ' roughly linear light; a channel of 128 contributes about 0.22.
                            red += (InteriorColor.R / 255.0#) ^ 2.2
                            green += (InteriorColor.G / 255.0#) ^ 2.2
                            blue += (InteriorColor.B / 255.0#) ^ 2.2
                        Else
                            sampleColor = GetPixelColor(pixel, iteration)
                            red += (sampleColor.R / 255.0#) ^ 2.2
                            green += (sampleColor.G / 255.0#) ^ 2.2
                            blue += (sampleColor.B / 255.0#) ^ 2.2
                        End If
                        ' The inner loop walks down one vertical line of sub-points by subStepY.
                        ' The outer loop then moves right by subStepX and resets the imaginary
                        ' part to the pixel's top edge.
                        samplePoint = New Complex(samplePoint.Real(), samplePoint.Imaginary() - subStepY)
                    Next
                    samplePoint = New Complex(samplePoint.Real() + subStepX, pixelPoint.Imaginary())
                Next
                ' Divides by Samples squared, the number of sub-samples taken, to get the mean
                ' linear value per channel.
                red /= (sampleCount ^ 2)
                green /= (sampleCount ^ 2)
                blue /= (sampleCount ^ 2)
                ' Converts back with the 1/2.2 power and rescales to 0..255; a pixel that is half
                ' black and half white averages to 0.5, which becomes about 0.73 and then 186
                ' after CInt rounding.
                red = red ^ (1 / 2.2) * 255
                green = green ^ (1 / 2.2) * 255
                blue = blue ^ (1 / 2.2) * 255
                Canvas.SetPixel(i, j, Color.FromArgb(CInt(red), CInt(green), CInt(blue)))
                ' Moves down one row; pixelPoint keeps the same real part for the whole column.
                pixelPoint = New Complex(pixelPoint.Real(), pixelPoint.Imaginary() - stepY)
            Next
            ' Recorded before the cancel check, so a cancelled render resumes at the next column
            ' rather than repeating this one.
            CurrentColumn = i + 1
            ' The percentage counts finished columns, so 150 of 600 columns shows 25.
            StatusParts(0) = LocalizationSettings.FormatValue(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            ' Refreshing after each column shows the partial image. The column just drawn is
            ' always complete, because cancellation is never checked mid-column.
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            ' Returns to the top edge and steps one pixel right for the next column.
            pixelPoint = New Complex(pixelPoint.Real() + stepX, MaxImaginary)
        Next
        ' A cancel keeps CurrentColumn for resuming and clears the flag so the next call is not
        ' stopped at once; a full pass resets CurrentColumn to 0 so the next call draws a fresh
        ' image.
        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If

    End Sub

    ''' <summary>
    ''' Newton iteration started from the RootLocator.Transform value for each sample and coloured by the
    ''' number of steps to convergence.
    ''' </summary>
    Private Sub RenderNewtonRoots()
        Dim iteration As Integer = 0
        ' Uses the same grid as RenderMultibrot: Width - 1 and Height - 1 intervals put the first
        ' and last pixels exactly on the view bounds.
        Dim stepX As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim stepY As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim pixelPoint As New Complex(MinReal + stepX * CurrentColumn, MaxImaginary)
        Dim sampleCount As Integer
        Dim delta, samplePoint, z As Complex
        z = New Complex(pixelPoint.Real(), pixelPoint.Imaginary())
        delta = New Complex(0, 0)
        Dim numerator As Complex = New Complex(0, 0)
        sampleCount = Samples
        samplePoint = New Complex(0, 0)
        Dim subStepX, subStepY As Double
        Dim sampleColor As Color
        ' Divides each pixel step into Samples sub-steps, as in RenderMultibrot.
        subStepX = stepX / sampleCount
        subStepY = stepY / sampleCount
        Dim red, green, blue As Double
        sampleColor = New Color()
        For i As Integer = CurrentColumn To Canvas.Width - 1
            For j As Integer = 0 To Canvas.Height - 1
                samplePoint = pixelPoint
                red = 0
                green = 0
                blue = 0
                For iy As Integer = 0 To sampleCount - 1
                    For ix As Integer = 0 To sampleCount - 1
                        Application.DoEvents()
                        ' Here the transformed point is the Newton starting value itself and
                        ' nothing is added per step, so the colour depends only on how many steps
                        ' z takes to settle.
                        z = RootLocator.Transform(Roots, samplePoint)
                        iteration = 0
                        ' The counter is raised first. When it would pass MaxIterations it is
                        ' stepped back and the loop is left, so a capped sample ends with
                        ' iteration equal to MaxIterations, the value the interior test checks.
                        ' Any other sample ends between 1 and MaxIterations.
                        Do
                            iteration += 1
                            If iteration > MaxIterations Then
                                iteration -= 1
                                Exit Do
                            End If
                            ' This is a Newton step for f(z) = z^Exponent - 1 with f'(z) =
                            ' Exponent * z^(Exponent - 1), scaled by Relaxation. With Exponent 3,
                            ' Relaxation 1 and z = 2, f is 7, f' is 12 and delta is 0.5833, which
                            ' moves z to 1.4167. Starting exactly at z = 1 gives a delta of 0 and
                            ' stops after one step.
                            numerator = Complex.Pow(z, Exponent) - Complex.One()
                            Dim derivative As Complex
                            derivative = Complex.Pow(z, Exponent - 1)
                            derivative *= New Complex(Exponent, 0)
                            delta = numerator / derivative
                            delta *= Relaxation
                            z -= delta
                        Loop While delta.Magnitude() ^ 2 > 1.0000000116860974E-07
                        ' A capped sample uses InteriorColor only when UseInteriorColor is set;
                        ' otherwise it is coloured from the palette like any other count.
                        If iteration = MaxIterations AndAlso UseInteriorColor Then
                            red += (InteriorColor.R / 255.0#) ^ 2.2
                            green += (InteriorColor.G / 255.0#) ^ 2.2
                            blue += (InteriorColor.B / 255.0#) ^ 2.2
                        Else
                            ' Mod keeps the index below Palette.Count(): iteration 37 with a Count() of 16
                            ' gives index 5.
                            sampleColor = ColorPalettes.GetWrappedColor(Palette.GetColors(), iteration Mod Palette.Count(), PaletteOffset)
                            red += (sampleColor.R / 255.0#) ^ 2.2
                            green += (sampleColor.G / 255.0#) ^ 2.2
                            blue += (sampleColor.B / 255.0#) ^ 2.2
                        End If
                        samplePoint = New Complex(samplePoint.Real(), samplePoint.Imaginary() - subStepY)
                    Next
                    samplePoint = New Complex(samplePoint.Real() + subStepX, pixelPoint.Imaginary())
                Next
                ' Averages, gamma-converts and writes the pixel in the same way as
                ' RenderMultibrot.
                red /= sampleCount ^ 2
                green /= sampleCount ^ 2
                blue /= sampleCount ^ 2
                red = red ^ (1 / 2.2) * 255
                green = green ^ (1 / 2.2) * 255
                blue = blue ^ (1 / 2.2) * 255
                Canvas.SetPixel(i, j, Color.FromArgb(CInt(red), CInt(green), CInt(blue)))
                pixelPoint = New Complex(pixelPoint.Real(), pixelPoint.Imaginary() - stepY)
            Next
            ' Column bookkeeping, progress text, refresh and the cancel check match
            ' RenderMultibrot and rely on the same CurrentColumn and CancelRequested state.
            CurrentColumn = i + 1
            StatusParts(0) = LocalizationSettings.FormatValue(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            pixelPoint = New Complex(pixelPoint.Real() + stepX, MaxImaginary)
        Next
        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If

    End Sub

    ''' <summary>
    ''' Same as RenderNewtonRoots except that z starts from Complex.Invert applied to the RootLocator.Transform
    ''' value. A change to the shared loop has to be made in both.
    ''' </summary>
    Private Sub RenderNewtonRootsFromPoint()
        Dim iteration As Integer = 0
        Dim stepX As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim stepY As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim pixelPoint As New Complex(MinReal + stepX * CurrentColumn, MaxImaginary)
        Dim sampleCount As Integer
        Dim delta, samplePoint, z As Complex
        z = New Complex(pixelPoint.Real(), pixelPoint.Imaginary())
        delta = New Complex(0, 0)
        Dim numerator As Complex = New Complex(0, 0)
        sampleCount = Samples
        samplePoint = New Complex(0, 0)
        Dim subStepX, subStepY As Double
        Dim sampleColor As Color
        subStepX = stepX / sampleCount
        subStepY = stepY / sampleCount
        Dim red, green, blue As Double
        sampleColor = New Color()
        For i As Integer = CurrentColumn To Canvas.Width - 1
            For j As Integer = 0 To Canvas.Height - 1
                samplePoint = pixelPoint
                red = 0
                green = 0
                blue = 0
                For iy As Integer = 0 To sampleCount - 1
                    For ix As Integer = 0 To sampleCount - 1
                        Application.DoEvents()
                        ' Passing the transformed point through Complex.Invert before iterating is
                        ' the only change from RenderNewtonRoots.
                        z = Complex.Invert(RootLocator.Transform(Roots, samplePoint))
                        iteration = 0
                        ' This is the same capped Newton loop as RenderNewtonRoots, and iteration
                        ' ends between 1 and MaxIterations.
                        Do
                            iteration += 1
                            If iteration > MaxIterations Then
                                iteration -= 1
                                Exit Do
                            End If
                            numerator = Complex.Pow(z, Exponent) - Complex.One()
                            Dim derivative As Complex
                            derivative = Complex.Pow(z, Exponent - 1)
                            derivative *= New Complex(Exponent, 0)
                            delta = numerator / derivative
                            delta *= Relaxation
                            z -= delta
                        Loop While delta.Magnitude() ^ 2 > 1.0000000116860974E-07
                        If iteration = MaxIterations AndAlso UseInteriorColor Then
                            red += (InteriorColor.R / 255.0#) ^ 2.2
                            green += (InteriorColor.G / 255.0#) ^ 2.2
                            blue += (InteriorColor.B / 255.0#) ^ 2.2
                        Else
                            ' The index wraps on Palette.Count(), so iteration 16 with 16 colours
                            ' gives index 0, the same as iteration 32; PaletteOffset is handed to
                            ' GetWrappedColor alongside it.
                            sampleColor = ColorPalettes.GetWrappedColor(Me.Palette.GetColors(), iteration Mod Palette.Count(), PaletteOffset)
                            red += (sampleColor.R / 255.0#) ^ 2.2
                            green += (sampleColor.G / 255.0#) ^ 2.2
                            blue += (sampleColor.B / 255.0#) ^ 2.2
                        End If
                        samplePoint = New Complex(samplePoint.Real(), samplePoint.Imaginary() - subStepY)
                    Next
                    samplePoint = New Complex(samplePoint.Real() + subStepX, pixelPoint.Imaginary())
                Next
                red /= sampleCount ^ 2
                green /= sampleCount ^ 2
                blue /= sampleCount ^ 2
                red = red ^ (1 / 2.2) * 255
                green = green ^ (1 / 2.2) * 255
                blue = blue ^ (1 / 2.2) * 255
                ' The pixel is written from the mean of the gamma-expanded sub-samples; after each
                ' column, progress is updated and CancelRequested is checked.
                Canvas.SetPixel(i, j, Color.FromArgb(CInt(red), CInt(green), CInt(blue)))
                pixelPoint = New Complex(pixelPoint.Real(), pixelPoint.Imaginary() - stepY)
            Next
            CurrentColumn = i + 1
            StatusParts(0) = LocalizationSettings.FormatValue(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            pixelPoint = New Complex(pixelPoint.Real() + stepX, MaxImaginary)
        Next
        ' The cancel path keeps CurrentColumn and the completed path resets it, as in the other
        ' renders.
        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If

    End Sub

    ''' <summary>
    ''' Runs Newton iteration on z^Exponent - 1, starting from Complex.Invert of each transformed
    ''' sample point. A sample stops on a small step, at the cap, or when MapToPixel reports a hit,
    ''' and it is coloured through GetPixelColor from that hit and the step count instead of from
    ''' the palette directly.
    ''' </summary>
    Private Sub RenderNewtonEscapeTimes()
        Dim iteration As Integer = 0
        Dim stepX As Double
        stepX = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim stepY As Double
        stepY = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim pixelPoint As Complex
        pixelPoint = New Complex(MinReal + stepX * CurrentColumn, MaxImaginary)
        Dim z, numerator As Complex
        z = New Complex(pixelPoint.Real(), pixelPoint.Imaginary())
        numerator = New Complex(0, 0)
        Dim delta As Complex
        delta = New Complex(0, 0)
        Dim derivative As Complex
        derivative = New Complex(0, 0)
        Dim sampleCount As Integer
        sampleCount = Samples
        Dim samplePoint As Complex
        samplePoint = New Complex(0, 0)
        Dim subStepX As Double
        Dim subStepY As Double
        subStepX = stepX / sampleCount
        subStepY = stepY / sampleCount
        Dim red, green, blue As Double
        red = 0
        green = 0
        blue = 0
        Dim pixel As Point
        ' A pixel.X of -1 is the not-yet-hit marker tested by the loop below; it is set again
        ' before every sample.
        pixel = New Point(-1, 0)
        Dim sampleColor As Color
        sampleColor = Color.Black
        For i As Integer = CurrentColumn To Canvas.Width - 1
            For j As Integer = 0 To Canvas.Height - 1
                samplePoint = pixelPoint
                red = 0
                green = 0
                blue = 0
                For iy As Integer = 0 To sampleCount - 1
                    For ix As Integer = 0 To sampleCount - 1
                        Application.DoEvents()
                        ' The starting value is taken as in RenderNewtonRootsFromPoint.
                        z = Complex.Invert(RootLocator.Transform(Roots, samplePoint))
                        iteration = 0
                        ' Cleared for each sample so a hit from the previous sample cannot end
                        ' this loop early.
                        pixel.X = -1
                        Do
                            iteration += 1
                            If iteration > MaxIterations Then
                                iteration -= 1
                                Exit Do
                            End If
                            numerator = Complex.Pow(z, Exponent) - Complex.One()
                            derivative = Complex.Pow(z, Exponent - 1)
                            derivative *= New Complex(Exponent, 0)
                            delta = numerator / derivative
                            delta *= Relaxation
                            z -= delta
                            ' MapToPixel is consulted after every step, so a hit ends the loop
                            ' even while the step is still above the threshold; the pixel from
                            ' that first hit is what GetPixelColor receives.
                            pixel = MapToPixel(z)
                        Loop While delta.Magnitude() ^ 2 > 1.0000000116860974E-07 AndAlso pixel.X = -1
                        ' When the cap is reached and UseInteriorColor is off, GetPixelColor may
                        ' receive pixel.X of -1 together with MaxIterations.
                        If iteration = MaxIterations AndAlso UseInteriorColor Then
                            red += (InteriorColor.R / 255.0#) ^ 2.2
                            green += (InteriorColor.G / 255.0#) ^ 2.2
                            blue += (InteriorColor.B / 255.0#) ^ 2.2
                        Else
                            sampleColor = GetPixelColor(pixel, iteration)
                            red += (sampleColor.R / 255.0#) ^ 2.2
                            green += (sampleColor.G / 255.0#) ^ 2.2
                            blue += (sampleColor.B / 255.0#) ^ 2.2
                        End If
                        samplePoint = New Complex(samplePoint.Real(), samplePoint.Imaginary() - subStepY)
                    Next
                    samplePoint = New Complex(samplePoint.Real() + subStepX, pixelPoint.Imaginary())
                Next
                red /= sampleCount ^ 2
                green /= sampleCount ^ 2
                blue /= sampleCount ^ 2
                red = red ^ (1 / 2.2) * 255
                green = green ^ (1 / 2.2) * 255
                blue = blue ^ (1 / 2.2) * 255
                ' The averaged, gamma-corrected colour is written at column i, row j.
                Canvas.SetPixel(i, j, Color.FromArgb(CInt(red), CInt(green), CInt(blue)))
                pixelPoint = New Complex(pixelPoint.Real(), pixelPoint.Imaginary() - stepY)
            Next
            ' Progress, refresh and cancellation work per column, as in RenderMultibrot.
            CurrentColumn = i + 1
            StatusParts(0) = LocalizationSettings.FormatValue(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            pixelPoint = New Complex(pixelPoint.Real() + stepX, MaxImaginary)
        Next
        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If

    End Sub

    ''' <summary>
    ''' Same as RenderNewtonEscapeTimes except that z starts directly from RootLocator.Transform, without
    ''' Complex.Invert.
    ''' </summary>
    Private Sub RenderNewtonEscapeTimesDirect()
        Dim iteration As Integer = 0
        Dim stepX As Double
        stepX = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim stepY As Double
        stepY = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim pixelPoint As Complex
        pixelPoint = New Complex(MinReal + stepX * CurrentColumn, MaxImaginary)
        Dim z, numerator As Complex
        z = New Complex(pixelPoint.Real(), pixelPoint.Imaginary())
        numerator = New Complex(0, 0)
        Dim delta As Complex
        delta = New Complex(0, 0)
        Dim derivative As Complex
        derivative = New Complex(0, 0)
        Dim sampleCount As Integer
        sampleCount = Samples
        Dim samplePoint As Complex
        samplePoint = New Complex(0, 0)
        Dim subStepX As Double
        Dim subStepY As Double
        subStepX = stepX / sampleCount
        subStepY = stepY / sampleCount
        Dim red, green, blue As Double
        red = 0
        green = 0
        blue = 0
        Dim pixel As Point
        pixel = New Point(-1, 0)
        Dim sampleColor As Color
        sampleColor = Color.Black
        For i As Integer = CurrentColumn To Canvas.Width - 1
            For j As Integer = 0 To Canvas.Height - 1
                samplePoint = pixelPoint
                red = 0
                green = 0
                blue = 0
                For iy As Integer = 0 To sampleCount - 1
                    For ix As Integer = 0 To sampleCount - 1
                        Application.DoEvents()
                        ' The untransformed start is the only change from RenderNewtonEscapeTimes;
                        ' the hit test, cap and colouring are the same.
                        z = RootLocator.Transform(Roots, samplePoint)
                        iteration = 0
                        ' Reset per sample so that the hit test starts fresh.
                        pixel.X = -1
                        Do
                            iteration += 1
                            If iteration > MaxIterations Then
                                iteration -= 1
                                Exit Do
                            End If
                            numerator = Complex.Pow(z, Exponent) - Complex.One()
                            derivative = Complex.Pow(z, Exponent - 1)
                            derivative *= New Complex(Exponent, 0)
                            delta = numerator / derivative
                            delta *= Relaxation
                            z -= delta
                            ' Each Newton step is followed by a hit check, and the first hit stops
                            ' the loop.
                            pixel = MapToPixel(z)
                        Loop While delta.Magnitude() ^ 2 > 1.0000000116860974E-07 AndAlso pixel.X = -1
                        If iteration = MaxIterations AndAlso UseInteriorColor Then
                            red += (InteriorColor.R / 255.0#) ^ 2.2
                            green += (InteriorColor.G / 255.0#) ^ 2.2
                            blue += (InteriorColor.B / 255.0#) ^ 2.2
                        Else
                            ' Non-capped samples take their colour from the hit pixel and step
                            ' count.
                            sampleColor = GetPixelColor(pixel, iteration)
                            red += (sampleColor.R / 255.0#) ^ 2.2
                            green += (sampleColor.G / 255.0#) ^ 2.2
                            blue += (sampleColor.B / 255.0#) ^ 2.2
                        End If
                        samplePoint = New Complex(samplePoint.Real(), samplePoint.Imaginary() - subStepY)
                    Next
                    samplePoint = New Complex(samplePoint.Real() + subStepX, pixelPoint.Imaginary())
                Next
                red /= sampleCount ^ 2
                green /= sampleCount ^ 2
                blue /= sampleCount ^ 2
                red = red ^ (1 / 2.2) * 255
                green = green ^ (1 / 2.2) * 255
                blue = blue ^ (1 / 2.2) * 255
                Canvas.SetPixel(i, j, Color.FromArgb(CInt(red), CInt(green), CInt(blue)))
                pixelPoint = New Complex(pixelPoint.Real(), pixelPoint.Imaginary() - stepY)
            Next
            ' Progress, refresh and cancellation work per column, as in RenderMultibrot.
            CurrentColumn = i + 1
            StatusParts(0) = LocalizationSettings.FormatValue(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            pixelPoint = New Complex(pixelPoint.Real() + stepX, MaxImaginary)
        Next
        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If

    End Sub

    ''' <summary>
    ''' Runs Halley's method on z^Exponent - 1 from each transformed sample point, with the step
    ''' scaled by Relaxation and then shifted by Offset. Each sample is coloured from the palette by
    ''' the number of steps taken.
    ''' </summary>
    Private Sub RenderHalleyRoots()
        Dim iteration As Integer = 0
        Dim stepX As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim stepY As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim pixelPoint As New Complex(MinReal + stepX * CurrentColumn, MaxImaginary)
        Dim subStepY, subStepX As Double
        Dim sampleCount As Integer
        Dim numerator, derivative, z, samplePoint As Complex

        Dim delta As New Complex(0, 0)
        sampleCount = Samples
        numerator = New Complex(0, 0)
        derivative = New Complex(0, 0)
        samplePoint = New Complex(0, 0)
        subStepX = stepX / sampleCount
        subStepY = stepY / sampleCount
        Dim red, green, blue As Double
        Dim sampleColor As Color = Color.Black
        For i As Integer = CurrentColumn To Canvas.Width - 1
            For j As Integer = 0 To Canvas.Height - 1
                samplePoint = pixelPoint
                red = 0
                green = 0
                blue = 0
                For iy As Integer = 0 To sampleCount - 1
                    For ix As Integer = 0 To sampleCount - 1
                        Application.DoEvents()
                        ' The transformed point is the starting value, and it is recomputed for
                        ' every sub-sample.
                        z = RootLocator.Transform(Roots, samplePoint)
                        iteration = 0
                        Do
                            iteration += 1
                            If iteration > MaxIterations Then
                                iteration -= 1
                                Exit Do
                            End If
                            ' The step is 2 f f' / (2 f'^2 - f f''), with f' and f'' built from
                            ' powers of z. For Exponent 3 and z = 2, f is 7, f' is 12 and f'' is
                            ' 12, giving 168 / 204 = 0.8235, which would move z to 1.1765 before
                            ' Relaxation and Offset are applied.
                            numerator = Complex.Pow(z, Exponent) - Complex.One()
                            derivative = Complex.Pow(z, Exponent - 1) * New Complex(Exponent, 0)
                            Dim secondDerivative As Complex
                            secondDerivative = Complex.Pow(z, Exponent - 2)
                            secondDerivative *= New Complex(Exponent * (Exponent - 1), 0)
                            delta = (numerator * derivative * New Complex(2, 0)) / (Complex.Pow(derivative, 2) * New Complex(2, 0) - numerator * secondDerivative)
                            delta *= Relaxation
                            ' Offset becomes part of delta, so it also counts in the stopping test
                            ' below; a sample can only stop before the cap when the relaxed step
                            ' plus Offset is small.
                            delta += Offset
                            z -= delta
                        Loop While delta.Magnitude() ^ 2 > 1.0000000116860974E-07
                        If iteration = MaxIterations AndAlso UseInteriorColor Then
                            red += (InteriorColor.R / 255.0#) ^ 2.2
                            green += (InteriorColor.G / 255.0#) ^ 2.2
                            blue += (InteriorColor.B / 255.0#) ^ 2.2
                        Else
                            ' The palette index wraps on Palette.Count(), with PaletteOffset
                            ' passed through.
                            sampleColor = ColorPalettes.GetWrappedColor(Palette.GetColors(), iteration Mod Palette.Count(), PaletteOffset)
                            red += (sampleColor.R / 255.0#) ^ 2.2
                            green += (sampleColor.G / 255.0#) ^ 2.2
                            blue += (sampleColor.B / 255.0#) ^ 2.2
                        End If
                        samplePoint = New Complex(samplePoint.Real(), samplePoint.Imaginary() - subStepY)
                    Next
                    samplePoint = New Complex(samplePoint.Real() + subStepX, pixelPoint.Imaginary())
                Next
                red /= sampleCount ^ 2
                green /= sampleCount ^ 2
                blue /= sampleCount ^ 2
                red = red ^ (1 / 2.2) * 255
                green = green ^ (1 / 2.2) * 255
                blue = blue ^ (1 / 2.2) * 255
                ' The averaged, gamma-corrected colour is written at column i, row j.
                Canvas.SetPixel(i, j, Color.FromArgb(CInt(red), CInt(green), CInt(blue)))
                pixelPoint = New Complex(pixelPoint.Real(), pixelPoint.Imaginary() - stepY)
            Next
            ' Progress, refresh and cancellation work per column, as in RenderMultibrot.
            CurrentColumn = i + 1
            StatusParts(0) = LocalizationSettings.FormatValue(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            pixelPoint = New Complex(pixelPoint.Real() + stepX, MaxImaginary)
        Next
        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If

    End Sub

    ''' <summary>
    ''' Same as RenderHalleyRoots except that z starts from Complex.Invert applied to the RootLocator.Transform
    ''' value.
    ''' </summary>
    Private Sub RenderHalleyRootsFromPoint()
        Dim iteration As Integer = 0
        Dim stepX As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim stepY As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim pixelPoint As New Complex(MinReal + stepX * CurrentColumn, MaxImaginary)
        Dim subStepY, subStepX As Double
        Dim sampleCount As Integer
        Dim numerator, derivative, z, samplePoint As Complex

        Dim delta As New Complex(0, 0)
        sampleCount = Samples
        numerator = New Complex(0, 0)
        derivative = New Complex(0, 0)
        samplePoint = New Complex(0, 0)
        subStepX = stepX / sampleCount
        subStepY = stepY / sampleCount
        Dim red, green, blue As Double
        Dim sampleColor As Color = Color.Black
        For i As Integer = CurrentColumn To Canvas.Width - 1
            For j As Integer = 0 To Canvas.Height - 1
                samplePoint = pixelPoint
                red = 0
                green = 0
                blue = 0
                For iy As Integer = 0 To sampleCount - 1
                    For ix As Integer = 0 To sampleCount - 1
                        Application.DoEvents()
                        ' Starting from Complex.Invert of the transformed point is the only change
                        ' from RenderHalleyRoots.
                        z = Complex.Invert(RootLocator.Transform(Roots, samplePoint))
                        iteration = 0
                        Do
                            iteration += 1
                            If iteration > MaxIterations Then
                                iteration -= 1
                                Exit Do
                            End If
                            numerator = Complex.Pow(z, Exponent) - Complex.One()
                            derivative = Complex.Pow(z, Exponent - 1) * New Complex(Exponent, 0)
                            Dim secondDerivative As Complex
                            secondDerivative = Complex.Pow(z, Exponent - 2)
                            secondDerivative *= New Complex(Exponent * (Exponent - 1), 0)
                            ' This is the same Halley step, with Relaxation and then Offset, as in
                            ' RenderHalleyRoots; a change to one loop needs the matching change in
                            ' the other.
                            delta = (numerator * derivative * New Complex(2, 0)) / (Complex.Pow(derivative, 2) * New Complex(2, 0) - numerator * secondDerivative)
                            delta *= Relaxation
                            delta += Offset
                            z -= delta
                        Loop While delta.Magnitude() ^ 2 > 1.0000000116860974E-07
                        If iteration = MaxIterations AndAlso UseInteriorColor Then
                            red += (InteriorColor.R / 255.0#) ^ 2.2
                            green += (InteriorColor.G / 255.0#) ^ 2.2
                            blue += (InteriorColor.B / 255.0#) ^ 2.2
                        Else
                            ' Capped samples without UseInteriorColor also land here, coloured by
                            ' MaxIterations Mod Palette.Count().
                            sampleColor = ColorPalettes.GetWrappedColor(Palette.GetColors(), iteration Mod Palette.Count(), PaletteOffset)
                            red += (sampleColor.R / 255.0#) ^ 2.2
                            green += (sampleColor.G / 255.0#) ^ 2.2
                            blue += (sampleColor.B / 255.0#) ^ 2.2
                        End If
                        samplePoint = New Complex(samplePoint.Real(), samplePoint.Imaginary() - subStepY)
                    Next
                    samplePoint = New Complex(samplePoint.Real() + subStepX, pixelPoint.Imaginary())
                Next
                red /= sampleCount ^ 2
                green /= sampleCount ^ 2
                blue /= sampleCount ^ 2
                red = red ^ (1 / 2.2) * 255
                green = green ^ (1 / 2.2) * 255
                blue = blue ^ (1 / 2.2) * 255
                ' The averaged, gamma-corrected colour is written at column i, row j.
                Canvas.SetPixel(i, j, Color.FromArgb(CInt(red), CInt(green), CInt(blue)))
                pixelPoint = New Complex(pixelPoint.Real(), pixelPoint.Imaginary() - stepY)
            Next
            ' Progress, refresh and cancellation work per column, as in RenderMultibrot.
            CurrentColumn = i + 1
            StatusParts(0) = LocalizationSettings.FormatValue(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            pixelPoint = New Complex(pixelPoint.Real() + stepX, MaxImaginary)
        Next
        ' A cancel keeps the resume column and clears the flag; a completed pass starts the next
        ' render at column 0.
        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If

    End Sub

End Class
