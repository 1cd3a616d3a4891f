' Renders root-finding fractals for f(z) = z^Exponent − 1 into Canvas, column by column from
' CurrentColumn, each column walking down from MaxImaginary. Each method maps every pixel to a
' plane point and takes Samples × Samples sub-points. Each sub-point goes through
' RootLocator.Transform, and in some methods also Complex.Invert. It is then iterated with either
' Newton's step or the step f·f′/(f′² − f·f″) until the step is tiny, MaxIterations is reached or,
' in the EarlyExit methods, MapToPixel returns a point whose X is not −1. Sub-sample colors are
' averaged in gamma-2.2 linear light. CurrentColumn and CancelRequested let a cancelled render
' resume at the next unfinished column.
Partial Friend NotInheritable Class FractalForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs Newton's method from each sub-point and colors by the number of steps taken. It starts
    ''' at CurrentColumn, so calling it again after a cancelled run continues from where that run
    ''' stopped instead of redrawing the finished columns.
    ''' </summary>
    Private Sub RenderNewton2()
        ' Pixel step along the real axis: column 0 lands on MinReal and column Width − 1 on
        ' MaxReal. For MinReal −2, MaxReal 2 and Width 801 the step is 4/800 = 0.005. A canvas one
        ' pixel wide divides by zero here and gives an infinite or NaN step.
        Dim razonRex As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        ' Pixel step along the imaginary axis, taken downward from MaxImaginary, so row Height − 1
        ' lands on MinImaginary.
        Dim razonImy As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        ' Top of the first column to render; the real part already includes CurrentColumn steps,
        ' so a resumed run starts at the correct column.
        Dim ptoMandMax As New Complex(MinReal + (razonRex * CurrentColumn), MaxImaginary)
        Dim ptoC As New Complex(ptoMandMax.Real(), ptoMandMax.Imaginary())
        Dim fncOptC, ptoFnc, auxPC As New Complex(0.0, 0.0)
        ' Supersampling factor per axis: each pixel is averaged from Samples × Samples start
        ' points, for example 9 points with Samples = 3.
        Dim numPmX As Integer = Samples
        Dim ptoMando As New Complex(0.0, 0.0)
        ' Sub-point spacing. Sub-points start at the pixel's own plane point and step right and
        ' down, so they cover (Samples − 1)/Samples of a pixel step on one side rather than being
        ' centered. With a 0.005 step and Samples 2 the offsets are 0 and 0.0025.
        Dim razonhreal As Double = razonRex / numPmX
        Dim razonhimg As Double = razonImy / numPmX
        ' Running sums of red, green and blue in linear light for the pixel being built.
        Dim promedMX, promedMY, promedEst As Double
        Dim colorP As Color
        ' Step count of the latest sub-point; it ends equal to MaxIterations when the cap was
        ' reached.
        Dim auxPuntIter As Integer = 0
        ' Columns form the outer loop so that progress, cancellation and refresh can all be
        ' handled once per finished column.
        For ix As Integer = CurrentColumn To Canvas.Width - 1
            For iy As Integer = 0 To Canvas.Height - 1
                ' The sub-point grid of each pixel begins at the pixel's own plane point.
                ptoMando = ptoMandMax
                ' Sums restart for every pixel so no color carries over from the previous one.
                promedMX = 0
                promedMY = 0
                promedEst = 0
                ' floatX walks sub-columns and floatY, the inner loop, walks sub-rows downward;
                ' the moves after each inner loop reposition the sub-point.
                For floatX As Integer = 0 To numPmX - 1
                    For floatY As Integer = 0 To numPmX - 1
                        ' Lets the form handle pending messages on every sub-point.
                        ' CancelRequested is only read after a whole column, so a cancel made
                        ' mid-column still waits for that column to finish.
                        My.Application.DoEvents()
                        ' The start point is the sub-point passed through RootLocator.Transform
                        ' with Roots, then through Complex.Invert.
                        ptoC = Complex.Invert(RootLocator.Transform(Roots, ptoMando))
                        ' Reset per sub-point; because the counter is incremented before each
                        ' step, the first step counts as 1.
                        auxPuntIter = 0
                        ' The loop runs until the square of fncOptC.Magnitude() drops to 1.0E-7F or the cap
                        ' is hit. The literal is a Single widened to Double, so the bound is close
                        ' to but not exactly 1e-7. Taken as a magnitude, iteration stops below
                        ' about 3.16e-4.
                        Do
                            auxPuntIter += 1
                            ' On the pass after MaxIterations steps the counter is pulled back and
                            ' the loop left, so a capped sample ends with auxPuntIter =
                            ' MaxIterations. With MaxIterations 3, steps 1 to 3 run; the fourth
                            ' pass sees 4 > 3, sets 3 and exits. A sample whose step first falls
                            ' below the bound on step 3 also ends with 3, so the interior test
                            ' below treats both the same.
                            If auxPuntIter > MaxIterations Then auxPuntIter -= 1 : Exit Do
                            ' f(z) = z^Exponent − 1.
                            ptoFnc = Complex.Pow(ptoC, Exponent) - Complex.One()
                            ' f′(z) = Exponent·z^(Exponent − 1); the factor is wrapped in a
                            ' Complex so the product stays complex.
                            auxPC = Complex.Pow(ptoC, Exponent - 1) * New Complex(Exponent, 0)
                            ' Newton step f/f′, scaled by Relaxation and shifted by Offset. The
                            ' stop test measures this whole step, Offset included. Example with
                            ' Exponent 2, z = 2, Relaxation 1 and Offset 0: f = 3 and f′ = 4, so
                            ' the step is 0.75 and z becomes 1.25. Since 0.75² = 0.5625 is above
                            ' the bound, the loop goes on.
                            fncOptC = ptoFnc / auxPC * Relaxation + Offset
                            ' The point moves by the step, and the next pass evaluates f and f′ at
                            ' the new point.
                            ptoC -= fncOptC
                        Loop While fncOptC.Magnitude() ^ 2 > 1.0E-7F

                        'Dibujos
                        If auxPuntIter = MaxIterations AndAlso UseInteriorColor Then
                            ' Interior samples add InteriorColor in linear light: each 0–255
                            ' channel is scaled to 0–1 and raised to 2.2, so the mean is taken on
                            ' linear rather than gamma-encoded values.
                            promedMX += (InteriorColor.R / 255.0) ^ 2.2
                            promedMY += (InteriorColor.G / 255.0) ^ 2.2
                            promedEst += (InteriorColor.B / 255.0) ^ 2.2
                        Else
                            ' Integer Mod throws when Palette.Count() returns 0, so it must not
                            ' return 0 here.
                            colorP = ColorPalettes.GetWrappedColor(Palette.GetColors(), auxPuntIter Mod Palette.Count(), PaletteOffset)
                            ' The palette index is the step count modulo Palette.Count(), so with
                            ' 16 colors, 4 and 20 steps pick the same color before PaletteOffset
                            ' is applied in GetWrappedColor.
                            promedMX += (colorP.R / 255.0) ^ 2.2
                            promedMY += (colorP.G / 255.0) ^ 2.2
                            promedEst += (colorP.B / 255.0) ^ 2.2
                        End If
                        ' Next sub-row: one sub-step down, keeping the sub-column's real part.
                        ptoMando = New Complex(ptoMando.Real(), ptoMando.Imaginary() - razonhimg)
                    Next
                    ' Next sub-column: one sub-step right and back to the pixel's top imaginary
                    ' value. That value is read from ptoMandMax, which stays fixed while the
                    ' pixel's sub-points run.
                    ptoMando = New Complex(ptoMando.Real() + razonhreal, ptoMandMax.Imaginary())
                Next
                ' Mean over Samples² sub-points; numPmX ^ 2 is a Double. With Samples 0 the loops
                ' do not run and 0/0 gives NaN.
                promedMX /= (numPmX ^ 2)
                promedMY /= (numPmX ^ 2)
                promedEst /= (numPmX ^ 2)

                ' Back to gamma-encoded 0–255. Means stay within 0–1, so results stay within
                ' 0–255. One white and one black sub-point average to 0.5 in linear light, and
                ' 0.5^(1/2.2)·255 ≈ 186 rather than 128.
                promedMX = promedMX ^ (1 / 2.2) * 255
                promedMY = promedMY ^ (1 / 2.2) * 255
                promedEst = promedEst ^ (1 / 2.2) * 255
                ' CInt rounds to the nearest integer (ties to even). The three-argument FromArgb
                ' gives an opaque color.
                Canvas.SetPixel(ix, iy, Color.FromArgb(CInt(promedMX), CInt(promedMY), CInt(promedEst)))
                ' Next pixel row, one full step lower.
                ptoMandMax = New Complex(ptoMandMax.Real(), ptoMandMax.Imaginary() - razonImy)
            Next
            ' Progress is stored only after a column is complete. The initial ptoMandMax is
            ' computed from this value, so a resumed call starts on the first column not yet
            ' drawn.
            CurrentColumn = ix + 1 'Permite reinicializar rel for cuando se reinicia la creación del fractal a la mitad (PAUSE)
            ' Percent done is 100·CurrentColumn/Width; for example 400 of 800 columns gives 50.
            ' The number is formatted by LocalizationSettings.FormatValue with argument 2 and
            ' followed by the text StringDecoder.GetText returns.
            StatusParts(0) = LocalizationSettings.FormatValue(100 * CurrentColumn / Canvas.Width, CByte(2), False) & StringDecoder.GetText(-671546033)
            ' The window title shows every entry of StatusParts joined by a decoded separator,
            ' with progress in the first slot.
            Me.Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            ' Optional repaint per column so the picture grows on screen as columns finish.
            If RefreshWhileRendering Then Call GetPictureBox().Refresh()
            ' This check follows the CurrentColumn update, so a cancelled run always stops on a
            ' column boundary.
            If CancelRequested Then Exit For
            ' Top of the next column, one pixel step to the right.
            ptoMandMax = New Complex(ptoMandMax.Real() + razonRex, MaxImaginary)
        Next
        ' After a cancel the flag is cleared and CurrentColumn kept for resuming; after a full run
        ' CurrentColumn goes back to 0. A cancel during the last column leaves CurrentColumn =
        ' Width; the next call then renders no columns and resets it to 0.
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0
    End Sub

    ''' <summary>
    ''' Uses the same Newton step, pixel walk and averaging as RenderNewton2. After each step the
    ''' point is also passed to MapToPixel, and the loop stops as soon as that returns a point whose
    ''' X is not −1. Non-interior samples are then colored by GetPixelColor from that point and the
    ''' step count, not by the palette index.
    ''' </summary>
    Private Sub RenderNewtonEarlyExit()
        Dim razonRex As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim razonImy As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim ptoMandMax As New Complex(MinReal + (razonRex * CurrentColumn), MaxImaginary)
        Dim ptoC As New Complex(ptoMandMax.Real(), ptoMandMax.Imaginary())
        Dim fncOptC, ptoFnc, auxPC As New Complex(0.0, 0.0)
        Dim numPmX As Integer = Samples
        Dim ptoMando As New Complex(0.0, 0.0)
        Dim razonhreal As Double = razonRex / numPmX
        Dim razonhimg As Double = razonImy / numPmX
        Dim promedMX, promedMY, promedEst As Double
        ' Holds MapToPixel's latest result; the loop treats X = −1 as the signal to keep
        ' iterating.
        Dim p1 As New System.Drawing.Point(-1, 0)
        Dim colorP As Color = Color.Black
        Dim auxPuntIter As Integer = 0
        For ix As Integer = CurrentColumn To Canvas.Width - 1
            For iy As Integer = 0 To Canvas.Height - 1
                ptoMando = ptoMandMax
                promedMX = 0
                promedMY = 0
                promedEst = 0
                For floatX As Integer = 0 To numPmX - 1
                    For floatY As Integer = 0 To numPmX - 1
                        My.Application.DoEvents()
                        ptoC = Complex.Invert(RootLocator.Transform(Roots, ptoMando))
                        auxPuntIter = 0
                        ' Reset per sub-point. The loop body reassigns p1 on every pass, so this
                        ' reset only matters when the cap check exits before the first MapToPixel
                        ' call, which happens with MaxIterations below 1.
                        p1.X = -1
                        Do
                            auxPuntIter += 1
                            If auxPuntIter > MaxIterations Then auxPuntIter -= 1 : Exit Do
                            ptoFnc = Complex.Pow(ptoC, Exponent) - Complex.One()
                            auxPC = Complex.Pow(ptoC, Exponent - 1) * New Complex(Exponent, 0)
                            fncOptC = ptoFnc / auxPC * Relaxation + Offset
                            ptoC -= fncOptC
                            ' The new point is mapped after the step, so a sample that reaches a
                            ' mapped pixel at step k stops with auxPuntIter = k even if that step
                            ' was still large.
                            p1 = MapToPixel(ptoC)
                        Loop While fncOptC.Magnitude() ^ 2 > 1.0E-7F AndAlso p1.X = -1

                        'Dibujos
                        If auxPuntIter = MaxIterations AndAlso UseInteriorColor Then
                            promedMX += (InteriorColor.R / 255.0) ^ 2.2
                            promedMY += (InteriorColor.G / 255.0) ^ 2.2
                            promedEst += (InteriorColor.B / 255.0) ^ 2.2
                        Else
                            ' After a cap exit, p1 is the mapping from the last step, and its X is
                            ' −1 because the previous loop test required that. X differs from −1
                            ' only when a MapToPixel call ended the loop.
                            colorP = GetPixelColor(p1, auxPuntIter)
                            promedMX += (colorP.R / 255.0) ^ 2.2
                            promedMY += (colorP.G / 255.0) ^ 2.2
                            promedEst += (colorP.B / 255.0) ^ 2.2
                        End If
                        ptoMando = New Complex(ptoMando.Real(), ptoMando.Imaginary() - razonhimg)
                    Next
                    ptoMando = New Complex(ptoMando.Real() + razonhreal, ptoMandMax.Imaginary())
                Next
                promedMX /= (numPmX ^ 2)
                promedMY /= (numPmX ^ 2)
                promedEst /= (numPmX ^ 2)

                promedMX = promedMX ^ (1 / 2.2) * 255
                promedMY = promedMY ^ (1 / 2.2) * 255
                promedEst = promedEst ^ (1 / 2.2) * 255
                Canvas.SetPixel(ix, iy, Color.FromArgb(CInt(promedMX), CInt(promedMY), CInt(promedEst)))
                ptoMandMax = New Complex(ptoMandMax.Real(), ptoMandMax.Imaginary() - razonImy)
            Next
            ' Same per-column resume bookkeeping as RenderNewton2: progress is stored before the
            ' cancel check at the column end.
            CurrentColumn = ix + 1 'Permite reinicializar rel for cuando se reinicia la creación del fractal a la mitad (PAUSE)
            StatusParts(0) = LocalizationSettings.FormatValue(100 * CurrentColumn / Canvas.Width, CByte(2), False) & StringDecoder.GetText(-671546033)
            Me.Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then Call GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            ptoMandMax = New Complex(ptoMandMax.Real() + razonRex, MaxImaginary)
        Next
        ' Clears the cancel flag to allow resuming, or resets CurrentColumn once every column is
        ' done.
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0
    End Sub

    ''' <summary>
    ''' Early-exit Newton render whose pixel walk, supersampling, MapToPixel stop and GetPixelColor
    ''' coloring match RenderNewtonEarlyExit; the only change is the start point noted below.
    ''' </summary>
    Private Sub RenderNewtonEarlyExitCopy()
        Dim razonRex As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim razonImy As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim ptoMandMax As New Complex(MinReal + (razonRex * CurrentColumn), MaxImaginary)
        Dim ptoC As New Complex(ptoMandMax.Real(), ptoMandMax.Imaginary())
        Dim fncOptC, ptoFnc, auxPC As New Complex(0.0, 0.0)
        Dim numPmX As Integer = Samples
        Dim ptoMando As New Complex(0.0, 0.0)
        Dim razonhreal As Double = razonRex / numPmX
        Dim razonhimg As Double = razonImy / numPmX
        Dim promedMX, promedMY, promedEst As Double
        Dim p1 As New System.Drawing.Point(-1, 0)
        Dim colorP As Color = Color.Black
        Dim auxPuntIter As Integer = 0
        ' Starts at CurrentColumn; the initial ptoMandMax real part already steps over the
        ' finished columns.
        For ix As Integer = CurrentColumn To Canvas.Width - 1
            For iy As Integer = 0 To Canvas.Height - 1
                ptoMando = ptoMandMax
                promedMX = 0
                promedMY = 0
                promedEst = 0
                For floatX As Integer = 0 To numPmX - 1
                    For floatY As Integer = 0 To numPmX - 1
                        My.Application.DoEvents()
                        ' Unlike RenderNewtonEarlyExit, the start point is RootLocator.Transform's result
                        ' as is, not passed through Complex.Invert.
                        ptoC = RootLocator.Transform(Roots, ptoMando)
                        auxPuntIter = 0
                        ' Needed only when the cap check exits before MapToPixel runs; otherwise
                        ' the loop body overwrites p1.
                        p1.X = -1
                        Do
                            auxPuntIter += 1
                            If auxPuntIter > MaxIterations Then auxPuntIter -= 1 : Exit Do
                            ptoFnc = Complex.Pow(ptoC, Exponent) - Complex.One()
                            auxPC = Complex.Pow(ptoC, Exponent - 1) * New Complex(Exponent, 0)
                            ' Newton step scaled by Relaxation and shifted by Offset, as in the
                            ' other Newton renderers.
                            fncOptC = ptoFnc / auxPC * Relaxation + Offset
                            ptoC -= fncOptC
                            ' Each new point is tested with MapToPixel, so iteration can end
                            ' before the step size falls under the bound.
                            p1 = MapToPixel(ptoC)
                        Loop While fncOptC.Magnitude() ^ 2 > 1.0E-7F AndAlso p1.X = -1

                        'Dibujos
                        If auxPuntIter = MaxIterations AndAlso UseInteriorColor Then
                            promedMX += (InteriorColor.R / 255.0) ^ 2.2
                            promedMY += (InteriorColor.G / 255.0) ^ 2.2
                            promedEst += (InteriorColor.B / 255.0) ^ 2.2
                        Else
                            ' GetPixelColor gets both the mapped point and the step count;
                            ' interior samples skip this call when UseInteriorColor applies.
                            colorP = GetPixelColor(p1, auxPuntIter)
                            promedMX += (colorP.R / 255.0) ^ 2.2
                            promedMY += (colorP.G / 255.0) ^ 2.2
                            promedEst += (colorP.B / 255.0) ^ 2.2
                        End If
                        ptoMando = New Complex(ptoMando.Real(), ptoMando.Imaginary() - razonhimg)
                    Next
                    ptoMando = New Complex(ptoMando.Real() + razonhreal, ptoMandMax.Imaginary())
                Next
                promedMX /= (numPmX ^ 2)
                promedMY /= (numPmX ^ 2)
                promedEst /= (numPmX ^ 2)

                promedMX = promedMX ^ (1 / 2.2) * 255
                promedMY = promedMY ^ (1 / 2.2) * 255
                promedEst = promedEst ^ (1 / 2.2) * 255
                ' Each pixel is written as soon as it is finished, so a cancelled run leaves its
                ' completed columns on Canvas.
                Canvas.SetPixel(ix, iy, Color.FromArgb(CInt(promedMX), CInt(promedMY), CInt(promedEst)))
                ptoMandMax = New Complex(ptoMandMax.Real(), ptoMandMax.Imaginary() - razonImy)
            Next
            CurrentColumn = ix + 1 'Permite reinicializar rel for cuando se reinicia la creación del fractal a la mitad (PAUSE)
            StatusParts(0) = LocalizationSettings.FormatValue(100 * CurrentColumn / Canvas.Width, CByte(2), False) & StringDecoder.GetText(-671546033)
            Me.Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then Call GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            ptoMandMax = New Complex(ptoMandMax.Real() + razonRex, MaxImaginary)
        Next
        ' Cancel keeps CurrentColumn for the next call; a complete run sets it back to 0.
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0
    End Sub

    ''' <summary>
    ''' Iterates the step f·f′/(f′² − f·f″) with f = z^Exponent − 1 instead of Newton's f/f′. Its
    ''' pixel walk, supersampling, palette coloring and resume handling are those of RenderNewton2.
    ''' </summary>
    Private Sub RenderHalley()
        Dim razonRex As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim razonImy As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim ptoMandMax As New Complex(MinReal + (razonRex * CurrentColumn), MaxImaginary)
        Dim ptoC As New Complex(ptoMandMax.Real(), ptoMandMax.Imaginary())
        Dim fncOptC, ptoFnc, auxPC, auxPex2In As New Complex(0.0, 0.0)
        Dim numPmX As Integer = Samples
        Dim ptoMando As New Complex(0.0, 0.0)
        Dim razonhreal As Double = razonRex / numPmX
        Dim razonhimg As Double = razonImy / numPmX
        Dim promedMX, promedMY, promedEst As Double
        Dim colorP As Color
        ' Step count of the latest sub-point, pulled back to MaxIterations when the cap is hit.
        Dim auxPuntIter As Integer = 0
        For ix As Integer = CurrentColumn To Canvas.Width - 1
            For iy As Integer = 0 To Canvas.Height - 1
                ptoMando = ptoMandMax
                promedMX = 0
                promedMY = 0
                promedEst = 0
                For floatX As Integer = 0 To numPmX - 1
                    For floatY As Integer = 0 To numPmX - 1
                        My.Application.DoEvents()
                        ' Unlike RenderHalleyCopy, the start point is RootLocator.Transform's result as
                        ' is, not passed through Complex.Invert.
                        ptoC = RootLocator.Transform(Roots, ptoMando)
                        auxPuntIter = 0
                        Do
                            auxPuntIter += 1
                            ' The same cap rule as RenderNewton2: a capped sample ends with
                            ' auxPuntIter = MaxIterations.
                            If auxPuntIter > MaxIterations Then auxPuntIter -= 1 : Exit Do
                            ptoFnc = Complex.Pow(ptoC, Exponent) - Complex.One()
                            auxPC = Complex.Pow(ptoC, Exponent - 1) * New Complex(Exponent, 0)
                            ' f″(z) = Exponent·(Exponent − 1)·z^(Exponent − 2). With Exponent 1
                            ' the factor is 0, and the step reduces to f·f′/f′² = f/f′, Newton's
                            ' step.
                            auxPex2In = Complex.Pow(ptoC, Exponent - 2) * New Complex(Exponent * (Exponent - 1), 0)
                            ' The step f·f′/(f′² − f·f″) is scaled by Relaxation and shifted by
                            ' Offset. Example with Exponent 2, z = 2, Relaxation 1 and Offset 0: f
                            ' = 3, f′ = 4 and f″ = 2, so the step is 12/(16 − 6) = 1.2 and z
                            ' becomes 0.8, where Newton would give 1.25. The squared-step test is
                            ' the same as in the Newton renderers.
                            fncOptC = ptoFnc * auxPC / (Complex.Pow(auxPC, 2) - ptoFnc * auxPex2In) * Relaxation + Offset
                            ptoC -= fncOptC
                        Loop While fncOptC.Magnitude() ^ 2 > 1.0E-7F

                        'Dibujos
                        If auxPuntIter = MaxIterations AndAlso UseInteriorColor Then
                            promedMX += (InteriorColor.R / 255.0) ^ 2.2
                            promedMY += (InteriorColor.G / 255.0) ^ 2.2
                            promedEst += (InteriorColor.B / 255.0) ^ 2.2
                        Else
                            ' Same palette lookup as RenderNewton2: the step count modulo
                            ' Palette.Count(), offset by PaletteOffset inside GetWrappedColor.
                            colorP = ColorPalettes.GetWrappedColor(Palette.GetColors(), auxPuntIter Mod Palette.Count(), PaletteOffset)
                            promedMX += (colorP.R / 255.0) ^ 2.2
                            promedMY += (colorP.G / 255.0) ^ 2.2
                            promedEst += (colorP.B / 255.0) ^ 2.2
                        End If
                        ptoMando = New Complex(ptoMando.Real(), ptoMando.Imaginary() - razonhimg)
                    Next
                    ptoMando = New Complex(ptoMando.Real() + razonhreal, ptoMandMax.Imaginary())
                Next
                promedMX /= (numPmX ^ 2)
                promedMY /= (numPmX ^ 2)
                promedEst /= (numPmX ^ 2)

                promedMX = promedMX ^ (1 / 2.2) * 255
                promedMY = promedMY ^ (1 / 2.2) * 255
                promedEst = promedEst ^ (1 / 2.2) * 255
                ' Rounded gamma-encoded means become the pixel's opaque color.
                Canvas.SetPixel(ix, iy, Color.FromArgb(CInt(promedMX), CInt(promedMY), CInt(promedEst)))
                ptoMandMax = New Complex(ptoMandMax.Real(), ptoMandMax.Imaginary() - razonImy)
            Next
            ' Records the finished column so a cancel can resume at the next one.
            CurrentColumn = ix + 1 'Permite reinicializar rel for cuando se reinicia la creación del fractal a la mitad (PAUSE)
            StatusParts(0) = LocalizationSettings.FormatValue(100 * CurrentColumn / Canvas.Width, CByte(2), False) & StringDecoder.GetText(-671546033)
            Me.Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then Call GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            ptoMandMax = New Complex(ptoMandMax.Real() + razonRex, MaxImaginary)
        Next
        ' A cancelled run keeps its place for the next call; a completed one restarts from column
        ' 0.
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0
    End Sub

    ''' <summary>
    ''' This is the same as RenderHalley except that the start point passes through Complex.Invert.
    ''' </summary>
    Private Sub RenderHalleyCopy()
        ' The pixel step is derived from the current bounds and Canvas size on every call, so
        ' changing either between a cancel and a resume changes the spacing for the remaining
        ' columns.
        Dim razonRex As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim razonImy As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim ptoMandMax As New Complex(MinReal + (razonRex * CurrentColumn), MaxImaginary)
        Dim ptoC As New Complex(ptoMandMax.Real(), ptoMandMax.Imaginary())
        Dim fncOptC, ptoFnc, auxPC, auxPex2In As New Complex(0.0, 0.0)
        Dim numPmX As Integer = Samples
        Dim ptoMando As New Complex(0.0, 0.0)
        Dim razonhreal As Double = razonRex / numPmX
        Dim razonhimg As Double = razonImy / numPmX
        Dim promedMX, promedMY, promedEst As Double
        Dim colorP As Color
        Dim auxPuntIter As Integer = 0
        For ix As Integer = CurrentColumn To Canvas.Width - 1
            For iy As Integer = 0 To Canvas.Height - 1
                ptoMando = ptoMandMax
                promedMX = 0
                promedMY = 0
                promedEst = 0
                For floatX As Integer = 0 To numPmX - 1
                    For floatY As Integer = 0 To numPmX - 1
                        My.Application.DoEvents()
                        ptoC = Complex.Invert(RootLocator.Transform(Roots, ptoMando))
                        auxPuntIter = 0
                        Do
                            auxPuntIter += 1
                            ' With MaxIterations 0, the first pass exits at once with auxPuntIter
                            ' = 0. That equals MaxIterations, so every sample takes the interior
                            ' branch when UseInteriorColor is set.
                            If auxPuntIter > MaxIterations Then auxPuntIter -= 1 : Exit Do
                            ptoFnc = Complex.Pow(ptoC, Exponent) - Complex.One()
                            auxPC = Complex.Pow(ptoC, Exponent - 1) * New Complex(Exponent, 0)
                            auxPex2In = Complex.Pow(ptoC, Exponent - 2) * New Complex(Exponent * (Exponent - 1), 0)
                            ' f″ is needed only by this step form; its denominator f′² − f·f″
                            ' replaces Newton's f′.
                            fncOptC = ptoFnc * auxPC / (Complex.Pow(auxPC, 2) - ptoFnc * auxPex2In) * Relaxation + Offset
                            ptoC -= fncOptC
                        Loop While fncOptC.Magnitude() ^ 2 > 1.0E-7F

                        'Dibujos
                        If auxPuntIter = MaxIterations AndAlso UseInteriorColor Then
                            promedMX += (InteriorColor.R / 255.0) ^ 2.2
                            promedMY += (InteriorColor.G / 255.0) ^ 2.2
                            promedEst += (InteriorColor.B / 255.0) ^ 2.2
                        Else
                            ' With UseInteriorColor off, capped samples also land here, colored by
                            ' MaxIterations modulo the palette size.
                            colorP = ColorPalettes.GetWrappedColor(Palette.GetColors(), auxPuntIter Mod Palette.Count(), PaletteOffset)
                            promedMX += (colorP.R / 255.0) ^ 2.2
                            promedMY += (colorP.G / 255.0) ^ 2.2
                            promedEst += (colorP.B / 255.0) ^ 2.2
                        End If
                        ptoMando = New Complex(ptoMando.Real(), ptoMando.Imaginary() - razonhimg)
                    Next
                    ptoMando = New Complex(ptoMando.Real() + razonhreal, ptoMandMax.Imaginary())
                Next
                promedMX /= (numPmX ^ 2)
                promedMY /= (numPmX ^ 2)
                promedEst /= (numPmX ^ 2)

                promedMX = promedMX ^ (1 / 2.2) * 255
                promedMY = promedMY ^ (1 / 2.2) * 255
                promedEst = promedEst ^ (1 / 2.2) * 255
                ' Each pixel is written as soon as it is finished, so a cancelled run leaves its
                ' completed columns on Canvas and the resumed run continues to their right.
                Canvas.SetPixel(ix, iy, Color.FromArgb(CInt(promedMX), CInt(promedMY), CInt(promedEst)))
                ptoMandMax = New Complex(ptoMandMax.Real(), ptoMandMax.Imaginary() - razonImy)
            Next
            CurrentColumn = ix + 1 'Permite reinicializar rel for cuando se reinicia la creación del fractal a la mitad (PAUSE)
            StatusParts(0) = LocalizationSettings.FormatValue(100 * CurrentColumn / Canvas.Width, CByte(2), False) & StringDecoder.GetText(-671546033)
            Me.Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then Call GetPictureBox().Refresh()
            ' Checked only after a whole column, so the cancel point is always a column boundary.
            If CancelRequested Then Exit For
            ptoMandMax = New Complex(ptoMandMax.Real() + razonRex, MaxImaginary)
        Next
        ' Cancel keeps CurrentColumn for resuming; a full render resets it to 0.
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0
    End Sub

    ''' <summary>
    ''' Combines RenderHalley's step with RenderNewtonEarlyExit's MapToPixel stop and GetPixelColor
    ''' coloring, starting from the transformed point passed through Complex.Invert.
    ''' </summary>
    Private Sub RenderHalleyEarlyExit()
        Dim razonRex As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim razonImy As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim ptoMandMax As New Complex(MinReal + (razonRex * CurrentColumn), MaxImaginary)
        Dim ptoC As New Complex(ptoMandMax.Real(), ptoMandMax.Imaginary())
        Dim fncOptC, ptoFnc, auxPC, auxPex2In As New Complex(0.0, 0.0)
        Dim numPmX As Integer = Samples
        Dim ptoMando As New Complex(0.0, 0.0)
        Dim razonhreal As Double = razonRex / numPmX
        Dim razonhimg As Double = razonImy / numPmX
        Dim promedMX, promedMY, promedEst As Double
        ' Latest MapToPixel result; X = −1 keeps the iteration going.
        Dim p1 As New System.Drawing.Point(-1, 0)
        Dim colorP As Color = Color.Black
        Dim auxPuntIter As Integer = 0
        For ix As Integer = CurrentColumn To Canvas.Width - 1
            For iy As Integer = 0 To Canvas.Height - 1
                ptoMando = ptoMandMax
                promedMX = 0
                promedMY = 0
                promedEst = 0
                For floatX As Integer = 0 To numPmX - 1
                    For floatY As Integer = 0 To numPmX - 1
                        My.Application.DoEvents()
                        ptoC = Complex.Invert(RootLocator.Transform(Roots, ptoMando))
                        auxPuntIter = 0
                        ' Only matters when the cap check exits before the first MapToPixel call,
                        ' that is, when MaxIterations is below 1.
                        p1.X = -1
                        Do
                            auxPuntIter += 1
                            If auxPuntIter > MaxIterations Then auxPuntIter -= 1 : Exit Do
                            ptoFnc = Complex.Pow(ptoC, Exponent) - Complex.One()
                            auxPC = Complex.Pow(ptoC, Exponent - 1) * New Complex(Exponent, 0)
                            auxPex2In = Complex.Pow(ptoC, Exponent - 2) * New Complex(Exponent * (Exponent - 1), 0)
                            ' Step of the same form as RenderHalley, with Relaxation and Offset
                            ' applied.
                            fncOptC = ptoFnc * auxPC / (Complex.Pow(auxPC, 2) - ptoFnc * auxPex2In) * Relaxation + Offset
                            ptoC -= fncOptC
                            ' Mapping happens after each step, so the sample can stop on a mapped
                            ' pixel while the step is still above the bound.
                            p1 = MapToPixel(ptoC)
                        Loop While fncOptC.Magnitude() ^ 2 > 1.0E-7F AndAlso p1.X = -1

                        'Dibujos
                        If auxPuntIter = MaxIterations AndAlso UseInteriorColor Then
                            promedMX += (InteriorColor.R / 255.0) ^ 2.2
                            promedMY += (InteriorColor.G / 255.0) ^ 2.2
                            promedEst += (InteriorColor.B / 255.0) ^ 2.2
                        Else
                            ' X differs from −1 only when MapToPixel ended the loop. After a cap
                            ' exit, X is −1, because the previous loop test required it.
                            colorP = GetPixelColor(p1, auxPuntIter)
                            promedMX += (colorP.R / 255.0) ^ 2.2
                            promedMY += (colorP.G / 255.0) ^ 2.2
                            promedEst += (colorP.B / 255.0) ^ 2.2
                        End If
                        ptoMando = New Complex(ptoMando.Real(), ptoMando.Imaginary() - razonhimg)
                    Next
                    ptoMando = New Complex(ptoMando.Real() + razonhreal, ptoMandMax.Imaginary())
                Next
                promedMX /= (numPmX ^ 2)
                promedMY /= (numPmX ^ 2)
                promedEst /= (numPmX ^ 2)

                promedMX = promedMX ^ (1 / 2.2) * 255
                promedMY = promedMY ^ (1 / 2.2) * 255
                promedEst = promedEst ^ (1 / 2.2) * 255
                Canvas.SetPixel(ix, iy, Color.FromArgb(CInt(promedMX), CInt(promedMY), CInt(promedEst)))
                ptoMandMax = New Complex(ptoMandMax.Real(), ptoMandMax.Imaginary() - razonImy)
            Next
            ' Progress is stored before the cancel check, so a resumed call starts at the next
            ' column.
            CurrentColumn = ix + 1 'Permite reinicializar rel for cuando se reinicia la creación del fractal a la mitad (PAUSE)
            StatusParts(0) = LocalizationSettings.FormatValue(100 * CurrentColumn / Canvas.Width, CByte(2), False) & StringDecoder.GetText(-671546033)
            Me.Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then Call GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            ptoMandMax = New Complex(ptoMandMax.Real() + razonRex, MaxImaginary)
        Next
        ' Resume or restart bookkeeping, as in the other renderers.
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0
    End Sub

    ''' <summary>
    ''' Early-exit render with RenderHalley's step; only the start point differs from
    ''' RenderHalleyEarlyExit, as the note at the Transform call says.
    ''' </summary>
    Private Sub RenderHalleyEarlyExitCopy()
        Dim razonRex As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim razonImy As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim ptoMandMax As New Complex(MinReal + (razonRex * CurrentColumn), MaxImaginary)
        Dim ptoC As New Complex(ptoMandMax.Real(), ptoMandMax.Imaginary())
        Dim fncOptC, ptoFnc, auxPC, auxPex2In As New Complex(0.0, 0.0)
        Dim numPmX As Integer = Samples
        Dim ptoMando As New Complex(0.0, 0.0)
        Dim razonhreal As Double = razonRex / numPmX
        Dim razonhimg As Double = razonImy / numPmX
        Dim promedMX, promedMY, promedEst As Double
        Dim p1 As New System.Drawing.Point(-1, 0)
        Dim colorP As Color = Color.Black
        Dim auxPuntIter As Integer = 0
        ' Resumes at CurrentColumn, matching the real part used to build the initial ptoMandMax.
        For ix As Integer = CurrentColumn To Canvas.Width - 1
            For iy As Integer = 0 To Canvas.Height - 1
                ptoMando = ptoMandMax
                promedMX = 0
                promedMY = 0
                promedEst = 0
                For floatX As Integer = 0 To numPmX - 1
                    For floatY As Integer = 0 To numPmX - 1
                        My.Application.DoEvents()
                        ' Unlike RenderHalleyEarlyExit, the start point is RootLocator.Transform's result
                        ' as is, not passed through Complex.Invert.
                        ptoC = RootLocator.Transform(Roots, ptoMando)
                        auxPuntIter = 0
                        p1.X = -1
                        Do
                            auxPuntIter += 1
                            If auxPuntIter > MaxIterations Then auxPuntIter -= 1 : Exit Do
                            ptoFnc = Complex.Pow(ptoC, Exponent) - Complex.One()
                            auxPC = Complex.Pow(ptoC, Exponent - 1) * New Complex(Exponent, 0)
                            auxPex2In = Complex.Pow(ptoC, Exponent - 2) * New Complex(Exponent * (Exponent - 1), 0)
                            ' The step is f·f′/(f′² − f·f″) scaled by Relaxation and shifted by
                            ' Offset, as in RenderHalley.
                            fncOptC = ptoFnc * auxPC / (Complex.Pow(auxPC, 2) - ptoFnc * auxPex2In) * Relaxation + Offset
                            ptoC -= fncOptC
                            ' Each new point is mapped so the loop can end once MapToPixel reports
                            ' a point whose X is not −1.
                            p1 = MapToPixel(ptoC)
                        Loop While fncOptC.Magnitude() ^ 2 > 1.0E-7F AndAlso p1.X = -1

                        'Dibujos
                        If auxPuntIter = MaxIterations AndAlso UseInteriorColor Then
                            promedMX += (InteriorColor.R / 255.0) ^ 2.2
                            promedMY += (InteriorColor.G / 255.0) ^ 2.2
                            promedEst += (InteriorColor.B / 255.0) ^ 2.2
                        Else
                            ' GetPixelColor receives the final mapped point and the step count of
                            ' this sub-point.
                            colorP = GetPixelColor(p1, auxPuntIter)
                            promedMX += (colorP.R / 255.0) ^ 2.2
                            promedMY += (colorP.G / 255.0) ^ 2.2
                            promedEst += (colorP.B / 255.0) ^ 2.2
                        End If
                        ptoMando = New Complex(ptoMando.Real(), ptoMando.Imaginary() - razonhimg)
                    Next
                    ptoMando = New Complex(ptoMando.Real() + razonhreal, ptoMandMax.Imaginary())
                Next
                promedMX /= (numPmX ^ 2)
                promedMY /= (numPmX ^ 2)
                promedEst /= (numPmX ^ 2)

                promedMX = promedMX ^ (1 / 2.2) * 255
                promedMY = promedMY ^ (1 / 2.2) * 255
                promedEst = promedEst ^ (1 / 2.2) * 255
                ' Written immediately, so finished columns stay on Canvas if the run is cancelled.
                Canvas.SetPixel(ix, iy, Color.FromArgb(CInt(promedMX), CInt(promedMY), CInt(promedEst)))
                ptoMandMax = New Complex(ptoMandMax.Real(), ptoMandMax.Imaginary() - razonImy)
            Next
            CurrentColumn = ix + 1 'Permite reinicializar rel for cuando se reinicia la creación del fractal a la mitad (PAUSE)
            ' Progress percentage for the title, computed from CurrentColumn after this column.
            StatusParts(0) = LocalizationSettings.FormatValue(100 * CurrentColumn / Canvas.Width, CByte(2), False) & StringDecoder.GetText(-671546033)
            Me.Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then Call GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            ptoMandMax = New Complex(ptoMandMax.Real() + razonRex, MaxImaginary)
        Next
        ' Cancel keeps CurrentColumn for the next call; completion resets it to 0.
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0
    End Sub
End Class
