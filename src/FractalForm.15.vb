' Renders a root-finding fractal for f(z) = z^Exponent − 1 into Canvas one column at a time, left
' to right. Each pixel gets a Samples×Samples grid of sub-samples, and their colors are blended in
' gamma-2.2 linear light. The seven private render methods share the same pixel walk, progress
' reporting and cancel/resume handling. They differ in the iteration (a relaxed secant step or a
' relaxed Steffensen step), in whether the RootLocator.Locate start value passes through
' Complex.Invert, and in whether MapToPixel can stop the orbit early so that GetPixelColor colors
' it instead of the palette. They share CurrentColumn and CancelRequested: a render starts at
' CurrentColumn and advances it after every column, a cancel leaves it in place so the next call
' resumes there, and a finished pass resets it to 0. My.Application.DoEvents runs before every
' sample so UI handlers can set CancelRequested, but the flag is read only between columns.
Partial Friend NotInheritable Class FractalForm
    Inherits Form

#Region "Iteraciones"

    ''' <summary>
    ''' Fills Canvas from CurrentColumn to the right edge. For every sample it takes the start value
    ''' from RootLocator.Locate unchanged, counts relaxed secant steps on z^Exponent − 1 until the
    ''' step is tiny or the cap is reached, and turns that count into a palette color.
    ''' </summary>
    Private Sub RenderPlain()

        Dim dblSameColorBlue As Double
        Dim clrCalculado As Color
        Dim dblTemp3 As Complex
        Dim dblSameColorGreen As Double
        Dim dblPasoY As Double
        Dim dblConstante As Double
        Dim dblPasoX As Double
        Dim dblEscala As Double
        Dim intIteracion As Integer = 0

        ' Real width of one pixel column. Canvas needs at least two columns, because Width − 1 = 0
        ' would divide by zero in Double and give Infinity or NaN. Example: MinReal −2, MaxReal 2
        ' and Width 401 give 0.01, so column 0 lies on MinReal and column 400 on MaxReal.
        dblEscala = (MaxReal - MinReal) / (Canvas.Width - 1)
        ' Imaginary height of one row, measured downward from MaxImaginary, so row Height − 1
        ' lands exactly on MinImaginary. Example: −1.5 to 1.5 over 301 rows gives 0.01, which puts
        ' row 150 at 0.
        dblConstante = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)

        Dim dblSameColorRed As Double
        Dim intMuestras As Integer
        Dim dblTemp1 As Complex
        Dim dblTemp2 As Complex
        Dim iMuestra As Complex
        Dim iZr As Complex
        Dim iZrNuevo As Complex
        Dim X As Integer
        Dim Y As Integer
        Dim Ry As Integer
        Dim Rx As Integer

        ' Point of the current pixel, with its real part at column CurrentColumn and its imaginary
        ' part at row 0. Because it is rebuilt from CurrentColumn, a resumed render starts on the
        ' same coordinates a full pass would have reached.
        Dim c2cMedioCuadrante As New Complex(MinReal + dblEscala * CurrentColumn, MaxImaginary)

        iZr = New Complex(c2cMedioCuadrante.GetReal(), c2cMedioCuadrante.GetImaginary())
        iZrNuevo = New Complex(0, 0)
        Dim iZr0 As New Complex(0, 0)

        dblTemp3 = New Complex(0, 0)
        dblTemp1 = New Complex(0, 0)
        dblTemp2 = New Complex(0, 0)
        ' Samples must be at least 1. With 0 no sub-sample runs, and the per-pixel average below
        ' becomes 0/0.
        intMuestras = Samples
        iMuestra = New Complex(0, 0)

        ' Sub-sample spacing. The grid starts at the pixel's own point and steps right by dblPasoX
        ' and down by dblPasoY. Example: with Samples 3 and dblEscala 0.03, the real offsets are
        ' 0, 0.01 and 0.02, never reaching the next column.
        dblPasoX = dblEscala / intMuestras
        dblPasoY = dblConstante / intMuestras

        dblSameColorRed = 0
        dblSameColorGreen = 0
        dblSameColorBlue = 0

        clrCalculado = New Color()

        'Para todos los pixels de la imagen
        For X = CurrentColumn To Canvas.Width - 1

            ' Rows are walked top to bottom, so Y = 0 is MaxImaginary and the image is not
            ' mirrored vertically.
            For Y = 0 To Canvas.Height - 1

                ' Each pixel restarts its sub-sample grid at its own point and clears the three
                ' linear-light sums.
                iMuestra = c2cMedioCuadrante
                dblSameColorRed = 0
                dblSameColorGreen = 0
                dblSameColorBlue = 0
                ' Ry advances the real part and Rx the imaginary part: each Rx pass walks one
                ' sub-column downward, and the line after the Rx loop moves it right and back to
                ' the top.
                For Ry = 0 To intMuestras - 1
                    For Rx = 0 To intMuestras - 1

                        ' Pending window messages are processed before every sample. This keeps
                        ' the form responsive and lets handlers set CancelRequested, though a
                        ' request made mid-column still completes that column.
                        My.Application.DoEvents()

                        ' iZr0 is reset to the origin for every sample, so the first secant pairs
                        ' the start value with 0 and nothing carries over from the previous
                        ' sample.
                        iZr = RootLocator.Locate(Roots, iMuestra)
                        iZr0 = Complex.Zero()

                        ' Step counter for this sample; it decides both the interior test and the
                        ' palette index.
                        intIteracion = 0

                        Do

                            ' The counter is raised before the cap test and lowered again on exit,
                            ' so afterwards it lies between 1 and MaxIterations. A sample that
                            ' never meets the tolerance ends at exactly MaxIterations.
                            intIteracion += 1

                            If intIteracion > MaxIterations Then
                                intIteracion -= 1
                                Exit Do
                            End If

                            ' f is evaluated at the current point and at the previous point, the
                            ' two points a secant needs.
                            dblTemp1 = Complex.Pow(iZr, Exponent) - Complex.One()
                            dblTemp2 = Complex.Pow(iZr0, Exponent) - Complex.One()
                            ' Relaxed secant step (z − z0)/(f(z) − f(z0))·f(z)·Relaxation. A
                            ' Relaxation of 1 gives the plain secant method, and smaller values
                            ' shorten every step by that factor.
                            dblTemp3 = (iZr - iZr0) / (dblTemp1 - dblTemp2) * dblTemp1 * Relaxation

                            iZrNuevo = iZr - dblTemp3
                            ' Shift the pair forward so the point just left becomes the previous
                            ' point of the next secant.
                            iZr0 = iZr
                            ' The loop ends when |step|² ≤ 1e-7, meaning a step shorter than about
                            ' 3.16e-4, or when the cap above fires. The F suffix makes the bound a
                            ' Single, which is widened to Double for the comparison.
                            iZr = iZrNuevo

                        Loop While dblTemp3.Modulus() ^ 2 > 1.0E-7F

                        ' A sample that met the tolerance on exactly its last allowed step also
                        ' equals MaxIterations, so it is treated as interior too.
                        If intIteracion = MaxIterations AndAlso UseInteriorColor Then
                            ' La media de todos los valores ponderaría el color dentro causando un color muy oscuro y desigual.
                            ' Para evitarlo, procesamos dentro aparte.
                            dblSameColorRed += ((InteriorColor.R / 255) ^ 2.2) ' ponderar
                            dblSameColorGreen += ((InteriorColor.G / 255) ^ 2.2) ' ponderar
                            dblSameColorBlue += ((InteriorColor.B / 255) ^ 2.2) ' ponderar
                        Else
                            ' The step count is reduced modulo the palette size before
                            ' GetWrappedColor applies PaletteOffset, so with 8 colors a count of
                            ' 12 uses index 4. Palette.GetCount() must be nonzero, because Integer
                            ' Mod by zero throws.
                            clrCalculado = ColorPalettes.GetWrappedColor(Palette.GetColors(), intIteracion Mod Palette.GetCount(), PaletteOffset)
                            ' Each channel is turned into linear light with (value/255)^2.2 before
                            ' summing, so blending averages light intensity rather than encoded
                            ' values.
                            dblSameColorRed += ((clrCalculado.R / 255) ^ 2.2) ' ponderar
                            dblSameColorGreen += ((clrCalculado.G / 255) ^ 2.2) ' ponderar
                            dblSameColorBlue += ((clrCalculado.B / 255) ^ 2.2) ' ponderar
                        End If

                        ' Next sub-sample, one dblPasoY lower in the same sub-column.
                        iMuestra = New Complex(iMuestra.GetReal(), iMuestra.GetImaginary() - dblPasoY)

                    Next

                    ' The real part moves one sub-step right while the imaginary part returns to
                    ' the pixel's top row.
                    iMuestra = New Complex(iMuestra.GetReal() + dblPasoX, c2cMedioCuadrante.GetImaginary())

                Next

                ' Mean over the Samples² linear values. Each term is at most 1, so the mean stays
                ' within 0..1.
                dblSameColorRed /= (intMuestras ^ 2)
                dblSameColorGreen /= (intMuestras ^ 2)
                dblSameColorBlue /= (intMuestras ^ 2)

                ' Back to encoded 0..255 with the inverse exponent. Example: one black and one
                ' white sample average to 0.5, and 0.5^(1/2.2) × 255 ≈ 186, brighter than the
                ' 127.5 a plain average would give.
                dblSameColorRed = dblSameColorRed ^ (1 / 2.2) * 255
                dblSameColorGreen = dblSameColorGreen ^ (1 / 2.2) * 255
                dblSameColorBlue = dblSameColorBlue ^ (1 / 2.2) * 255

                ' CInt rounds to the nearest integer, with ties going to the even value, and the
                ' 0..1 range keeps every channel inside what Color.FromArgb accepts.
                Canvas.SetPixel(X, Y, Color.FromArgb(CInt(dblSameColorRed), CInt(dblSameColorGreen), CInt(dblSameColorBlue)))

                ' Step one row down. After the last row this point sits one step below
                ' MinImaginary, and the column advance below overwrites it.
                c2cMedioCuadrante = New Complex(c2cMedioCuadrante.GetReal(), c2cMedioCuadrante.GetImaginary() - dblConstante)

            Next

            ' CurrentColumn always names the next column to draw. After the last column it equals
            ' Canvas.Width.
            CurrentColumn = X + 1
            ' Progress is the share of finished columns: with Width 800, finishing column 399 sets
            ' CurrentColumn to 400 and reports 50.
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            ' The status parts are joined into the form's title, and only part 0 changes here.
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))

            ' An optional repaint after each column shows the partial image during long renders.
            If RefreshWhileRendering Then GetPictureBox().Refresh()

            ' Cancellation is checked only here, after CurrentColumn has already moved past the
            ' finished column.
            If CancelRequested Then Exit For

            ' Top point of the next column, one dblEscala to the right and back at MaxImaginary.
            c2cMedioCuadrante = New Complex(c2cMedioCuadrante.GetReal() + dblEscala, MaxImaginary)

        Next

        ' A cancelled render clears the flag and keeps CurrentColumn for resuming. A cancel during
        ' the last column leaves it at Width, so the next call draws no column and only resets it
        ' to 0.
        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If

    End Sub

    ''' <summary>
    ''' Same pixel walk, secant step, tolerance and palette coloring as RenderPlain; the one
    ''' difference is that each sample starts from the Complex.Invert of what RootLocator.Locate
    ''' returns.
    ''' </summary>
    Private Sub RenderPlainWrapped()

        Dim dblSameColorBlue As Double
        Dim clrCalculado As Color
        Dim dblTemp3 As Complex
        Dim dblSameColorGreen As Double
        Dim dblPasoY As Double
        Dim dblConstante As Double
        Dim dblPasoX As Double
        Dim dblEscala As Double
        Dim intIteracion As Integer = 0

        ' Column and row steps as in RenderPlain; both Canvas dimensions must be at least 2.
        dblEscala = (MaxReal - MinReal) / (Canvas.Width - 1)
        dblConstante = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)

        Dim dblSameColorRed As Double
        Dim intMuestras As Integer
        Dim dblTemp1 As Complex
        Dim dblTemp2 As Complex
        Dim iMuestra As Complex
        Dim iZr As Complex
        Dim iZrNuevo As Complex
        Dim X As Integer
        Dim Y As Integer
        Dim Ry As Integer
        Dim Rx As Integer

        ' Starting point for column CurrentColumn, so a cancelled render resumes at the right real
        ' coordinate.
        Dim c2cMedioCuadrante As New Complex(MinReal + dblEscala * CurrentColumn, MaxImaginary)

        iZr = New Complex(c2cMedioCuadrante.GetReal(), c2cMedioCuadrante.GetImaginary())
        iZrNuevo = New Complex(0, 0)
        Dim iZr0 As New Complex(0, 0)

        dblTemp3 = New Complex(0, 0)
        dblTemp1 = New Complex(0, 0)
        dblTemp2 = New Complex(0, 0)
        intMuestras = Samples
        iMuestra = New Complex(0, 0)

        ' Sub-sample offsets stay below one pixel step: the last offset is (Samples − 1)/Samples
        ' of dblEscala or dblConstante.
        dblPasoX = dblEscala / intMuestras
        dblPasoY = dblConstante / intMuestras

        dblSameColorRed = 0
        dblSameColorGreen = 0
        dblSameColorBlue = 0

        clrCalculado = New Color()

        'Para todos los pixels de la imagen
        For X = CurrentColumn To Canvas.Width - 1

            For Y = 0 To Canvas.Height - 1

                ' Every pixel restarts its grid at its own point with empty sums.
                iMuestra = c2cMedioCuadrante
                dblSameColorRed = 0
                dblSameColorGreen = 0
                dblSameColorBlue = 0
                For Ry = 0 To intMuestras - 1
                    For Rx = 0 To intMuestras - 1

                        ' Pumps window messages once per sample, so the UI stays usable during
                        ' long renders.
                        My.Application.DoEvents()

                        ' The start value is inverted here; the secant iteration that follows is
                        ' unchanged from RenderPlain.
                        iZr = Complex.Invert(RootLocator.Locate(Roots, iMuestra))
                        ' The origin again serves as the second point for the first secant.
                        iZr0 = Complex.Zero()

                        intIteracion = 0

                        Do

                            ' After the loop the counter is in 1..MaxIterations, reaching
                            ' MaxIterations when the cap fires.
                            intIteracion += 1

                            If intIteracion > MaxIterations Then
                                intIteracion -= 1
                                Exit Do
                            End If

                            dblTemp1 = Complex.Pow(iZr, Exponent) - Complex.One()
                            dblTemp2 = Complex.Pow(iZr0, Exponent) - Complex.One()
                            ' Relaxed secant step from the two most recent points, as in
                            ' RenderPlain.
                            dblTemp3 = (iZr - iZr0) / (dblTemp1 - dblTemp2) * dblTemp1 * Relaxation

                            ' The step is subtracted first, and only then do the two points move
                            ' forward one place.
                            iZrNuevo = iZr - dblTemp3
                            iZr0 = iZr
                            iZr = iZrNuevo

                        Loop While dblTemp3.Modulus() ^ 2 > 1.0E-7F

                        ' Interior color is used when the count reached the cap and
                        ' UseInteriorColor is set.
                        If intIteracion = MaxIterations AndAlso UseInteriorColor Then
                            ' La media de todos los valores ponderaría el color dentro causando un color muy oscuro y desigual.
                            ' Para evitarlo, procesamos dentro aparte.
                            dblSameColorRed += ((InteriorColor.R / 255) ^ 2.2) ' ponderar
                            dblSameColorGreen += ((InteriorColor.G / 255) ^ 2.2) ' ponderar
                            dblSameColorBlue += ((InteriorColor.B / 255) ^ 2.2) ' ponderar
                        Else
                            ' Palette lookup by count modulo palette size, with PaletteOffset
                            ' handled inside GetWrappedColor.
                            clrCalculado = ColorPalettes.GetWrappedColor(Palette.GetColors(), intIteracion Mod Palette.GetCount(), PaletteOffset)
                            ' Summed in linear light, as in the other render methods.
                            dblSameColorRed += ((clrCalculado.R / 255) ^ 2.2) ' ponderar
                            dblSameColorGreen += ((clrCalculado.G / 255) ^ 2.2) ' ponderar
                            dblSameColorBlue += ((clrCalculado.B / 255) ^ 2.2) ' ponderar
                        End If

                        iMuestra = New Complex(iMuestra.GetReal(), iMuestra.GetImaginary() - dblPasoY)

                    Next

                    iMuestra = New Complex(iMuestra.GetReal() + dblPasoX, c2cMedioCuadrante.GetImaginary())

                Next

                ' Divides by Samples², the number of sub-samples added for this pixel.
                dblSameColorRed /= (intMuestras ^ 2)
                dblSameColorGreen /= (intMuestras ^ 2)
                dblSameColorBlue /= (intMuestras ^ 2)

                ' Gamma 1/2.2 restores encoded values. Example: a mean of 0.25 gives 0.25^(1/2.2)
                ' × 255 ≈ 136.
                dblSameColorRed = dblSameColorRed ^ (1 / 2.2) * 255
                dblSameColorGreen = dblSameColorGreen ^ (1 / 2.2) * 255
                dblSameColorBlue = dblSameColorBlue ^ (1 / 2.2) * 255

                ' The pixel is written as soon as its samples are blended, so a refresh after the
                ' column shows it.
                Canvas.SetPixel(X, Y, Color.FromArgb(CInt(dblSameColorRed), CInt(dblSameColorGreen), CInt(dblSameColorBlue)))

                ' Moves one dblConstante down to the next row of the same column.
                c2cMedioCuadrante = New Complex(c2cMedioCuadrante.GetReal(), c2cMedioCuadrante.GetImaginary() - dblConstante)

            Next

            ' Records the next column before the cancel check, so resuming skips the one just
            ' finished.
            CurrentColumn = X + 1
            ' Title text rebuilt from the status parts after each column.
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))

            ' Repaint only when RefreshWhileRendering is set.
            If RefreshWhileRendering Then GetPictureBox().Refresh()

            ' The flag is read once per column, so a request made mid-column still finishes that
            ' column.
            If CancelRequested Then Exit For

            ' Column advance back to the top edge.
            c2cMedioCuadrante = New Complex(c2cMedioCuadrante.GetReal() + dblEscala, MaxImaginary)

        Next

        ' Cancelling keeps the position and clears the request, and completing rewinds to column
        ' 0.
        If CancelRequested Then
            CancelRequested = False
        Else
            ' The next call then starts a full image from MinReal.
            CurrentColumn = 0
        End If

    End Sub

    ''' <summary>
    ''' Like RenderPlainWrapped, with an inverted start and a secant step, but every new point is
    ''' passed to MapToPixel. The loop also stops once that returns an X other than −1, and
    ''' non-interior samples are colored by GetPixelColor with that point and the step count.
    ''' </summary>
    Private Sub RenderPointTrace()

        Dim ptPixel As Point
        Dim dblSameColorBlue As Double
        Dim clrCalculado As Color
        Dim dblTemp3 As Complex
        Dim dblSameColorGreen As Double
        Dim dblPasoY As Double
        Dim dblConstante As Double
        Dim dblPasoX As Double
        Dim dblEscala As Double
        Dim intIteracion As Integer = 0

        dblEscala = (MaxReal - MinReal) / (Canvas.Width - 1)
        dblConstante = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)

        Dim dblSameColorRed As Double
        Dim intMuestras As Integer
        Dim dblTemp1 As Complex
        Dim dblTemp2 As Complex
        Dim iMuestra As Complex
        Dim iZr As Complex
        Dim iZrNuevo As Complex
        Dim X As Integer
        Dim Y As Integer
        Dim Ry As Integer
        Dim Rx As Integer

        Dim c2cMedioCuadrante As New Complex(MinReal + dblEscala * CurrentColumn, MaxImaginary)

        iZr = New Complex(c2cMedioCuadrante.GetReal(), c2cMedioCuadrante.GetImaginary())
        iZrNuevo = New Complex(0, 0)
        Dim iZr0 As New Complex(0, 0)

        dblTemp3 = New Complex(0, 0)
        dblTemp1 = New Complex(0, 0)
        dblTemp2 = New Complex(0, 0)
        intMuestras = Samples
        iMuestra = New Complex(0, 0)

        dblPasoX = dblEscala / intMuestras
        dblPasoY = dblConstante / intMuestras

        dblSameColorRed = 0
        dblSameColorGreen = 0
        dblSameColorBlue = 0

        ' X = −1 is the value that keeps the orbit loop running; any other X from MapToPixel stops
        ' it.
        ptPixel = New Point(-1, 0)
        clrCalculado = Color.Black

        'Para todos los pixels de la imagen
        For X = CurrentColumn To Canvas.Width - 1

            For Y = 0 To Canvas.Height - 1

                iMuestra = c2cMedioCuadrante
                dblSameColorRed = 0
                dblSameColorGreen = 0
                dblSameColorBlue = 0
                For Ry = 0 To intMuestras - 1
                    For Rx = 0 To intMuestras - 1

                        My.Application.DoEvents()

                        ' The inverted start value, as in RenderPlainWrapped.
                        iZr = Complex.Invert(RootLocator.Locate(Roots, iMuestra))
                        iZr0 = Complex.Zero()

                        intIteracion = 0
                        ' Reset per sample so that if the cap fires before any MapToPixel call,
                        ' GetPixelColor sees X = −1 instead of the previous sample's point. That
                        ' can happen only when MaxIterations is below 1.
                        ptPixel.X = -1

                        Do

                            intIteracion += 1

                            ' The cap test runs before the step, so the last step taken is number
                            ' MaxIterations.
                            If intIteracion > MaxIterations Then
                                intIteracion -= 1
                                Exit Do
                            End If

                            dblTemp1 = Complex.Pow(iZr, Exponent) - Complex.One()
                            dblTemp2 = Complex.Pow(iZr0, Exponent) - Complex.One()
                            ' Relaxed secant step as in RenderPlain.
                            dblTemp3 = (iZr - iZr0) / (dblTemp1 - dblTemp2) * dblTemp1 * Relaxation

                            iZrNuevo = iZr - dblTemp3
                            iZr0 = iZr
                            iZr = iZrNuevo

                            ' The point is mapped after the step, so the loop test sees the point
                            ' just reached. There are three exits: a small enough step, a mapped X
                            ' other than −1, or the iteration cap.
                            ptPixel = MapToPixel(iZr)

                        Loop While dblTemp3.Modulus() ^ 2 > 1.0E-7F AndAlso ptPixel.X = -1

                        ' The interior color still wins when the count equals MaxIterations, even
                        ' if the last step mapped to a point.
                        If intIteracion = MaxIterations AndAlso UseInteriorColor Then
                            ' La media de todos los valores ponderaría el color dentro causando un color muy oscuro y desigual.
                            ' Para evitarlo, procesamos dentro aparte.
                            dblSameColorRed += ((InteriorColor.R / 255) ^ 2.2) ' ponderar
                            dblSameColorGreen += ((InteriorColor.G / 255) ^ 2.2) ' ponderar
                            dblSameColorBlue += ((InteriorColor.B / 255) ^ 2.2) ' ponderar
                        Else
                            ' GetPixelColor receives the last mapped point, which is X = −1 when
                            ' the loop stopped on tolerance alone, together with the step count.
                            clrCalculado = GetPixelColor(ptPixel, intIteracion)
                            dblSameColorRed += ((clrCalculado.R / 255) ^ 2.2) ' ponderar
                            dblSameColorGreen += ((clrCalculado.G / 255) ^ 2.2) ' ponderar
                            dblSameColorBlue += ((clrCalculado.B / 255) ^ 2.2) ' ponderar
                        End If

                        iMuestra = New Complex(iMuestra.GetReal(), iMuestra.GetImaginary() - dblPasoY)

                    Next

                    ' Next sub-column of the grid, back at the pixel's top row.
                    iMuestra = New Complex(iMuestra.GetReal() + dblPasoX, c2cMedioCuadrante.GetImaginary())

                Next

                ' The mean over all sub-samples mixes GetPixelColor colors and interior colors
                ' alike.
                dblSameColorRed /= (intMuestras ^ 2)
                dblSameColorGreen /= (intMuestras ^ 2)
                dblSameColorBlue /= (intMuestras ^ 2)

                dblSameColorRed = dblSameColorRed ^ (1 / 2.2) * 255
                dblSameColorGreen = dblSameColorGreen ^ (1 / 2.2) * 255
                dblSameColorBlue = dblSameColorBlue ^ (1 / 2.2) * 255

                ' Writes the blended color; each channel is at most 255 because every summed term
                ' is at most 1.
                Canvas.SetPixel(X, Y, Color.FromArgb(CInt(dblSameColorRed), CInt(dblSameColorGreen), CInt(dblSameColorBlue)))

                c2cMedioCuadrante = New Complex(c2cMedioCuadrante.GetReal(), c2cMedioCuadrante.GetImaginary() - dblConstante)

            Next

            ' Position saved before the cancel check so a later call resumes here.
            CurrentColumn = X + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))

            If RefreshWhileRendering Then GetPictureBox().Refresh()

            ' Exits between columns only; the remaining columns are drawn on the next call.
            If CancelRequested Then Exit For

            c2cMedioCuadrante = New Complex(c2cMedioCuadrante.GetReal() + dblEscala, MaxImaginary)

        Next

        ' Same finish as the other render methods: keep the position on cancel, or rewind to 0
        ' after a full pass.
        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If

    End Sub

    ''' <summary>
    ''' Identical to RenderPointTrace except that the start value from RootLocator.Locate is used as
    ''' returned, without Complex.Invert.
    ''' </summary>
    Private Sub RenderPointTraceFast()

        Dim ptPixel As Point
        Dim dblSameColorBlue As Double
        Dim clrCalculado As Color
        Dim dblTemp3 As Complex
        Dim dblSameColorGreen As Double
        Dim dblPasoY As Double
        Dim dblConstante As Double
        Dim dblPasoX As Double
        Dim dblEscala As Double
        Dim intIteracion As Integer = 0

        dblEscala = (MaxReal - MinReal) / (Canvas.Width - 1)
        dblConstante = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)

        Dim dblSameColorRed As Double
        Dim intMuestras As Integer
        Dim dblTemp1 As Complex
        Dim dblTemp2 As Complex
        Dim iMuestra As Complex
        Dim iZr As Complex
        Dim iZrNuevo As Complex
        Dim X As Integer
        Dim Y As Integer
        Dim Ry As Integer
        Dim Rx As Integer

        Dim c2cMedioCuadrante As New Complex(MinReal + dblEscala * CurrentColumn, MaxImaginary)

        iZr = New Complex(c2cMedioCuadrante.GetReal(), c2cMedioCuadrante.GetImaginary())
        iZrNuevo = New Complex(0, 0)
        Dim iZr0 As New Complex(0, 0)

        dblTemp3 = New Complex(0, 0)
        dblTemp1 = New Complex(0, 0)
        dblTemp2 = New Complex(0, 0)
        intMuestras = Samples
        iMuestra = New Complex(0, 0)

        dblPasoX = dblEscala / intMuestras
        dblPasoY = dblConstante / intMuestras

        dblSameColorRed = 0
        dblSameColorGreen = 0
        dblSameColorBlue = 0

        ' −1 in X marks "no mapped point yet", the condition that keeps the orbit loop going.
        ptPixel = New Point(-1, 0)
        clrCalculado = Color.Black

        'Para todos los pixels de la imagen
        For X = CurrentColumn To Canvas.Width - 1

            For Y = 0 To Canvas.Height - 1

                iMuestra = c2cMedioCuadrante
                dblSameColorRed = 0
                dblSameColorGreen = 0
                dblSameColorBlue = 0
                For Ry = 0 To intMuestras - 1
                    For Rx = 0 To intMuestras - 1

                        My.Application.DoEvents()

                        ' The start value is used directly; RenderPointTrace inverts it.
                        iZr = RootLocator.Locate(Roots, iMuestra)
                        iZr0 = Complex.Zero()

                        intIteracion = 0
                        ' Cleared for each sample, so a point from the previous sample cannot end
                        ' this loop or reach GetPixelColor.
                        ptPixel.X = -1

                        Do

                            intIteracion += 1

                            If intIteracion > MaxIterations Then
                                intIteracion -= 1
                                Exit Do
                            End If

                            ' f(z) = z^Exponent − 1 at the current point and the previous point.
                            dblTemp1 = Complex.Pow(iZr, Exponent) - Complex.One()
                            dblTemp2 = Complex.Pow(iZr0, Exponent) - Complex.One()
                            dblTemp3 = (iZr - iZr0) / (dblTemp1 - dblTemp2) * dblTemp1 * Relaxation

                            iZrNuevo = iZr - dblTemp3
                            iZr0 = iZr
                            iZr = iZrNuevo

                            ' Any X other than −1 ends the orbit on the next loop test, even when
                            ' the step is still large.
                            ptPixel = MapToPixel(iZr)

                        Loop While dblTemp3.Modulus() ^ 2 > 1.0E-7F AndAlso ptPixel.X = -1

                        ' Reaching the cap with UseInteriorColor set overrides whatever point was
                        ' mapped last.
                        If intIteracion = MaxIterations AndAlso UseInteriorColor Then
                            ' La media de todos los valores ponderaría el color dentro causando un color muy oscuro y desigual.
                            ' Para evitarlo, procesamos dentro aparte.
                            dblSameColorRed += ((InteriorColor.R / 255) ^ 2.2) ' ponderar
                            dblSameColorGreen += ((InteriorColor.G / 255) ^ 2.2) ' ponderar
                            dblSameColorBlue += ((InteriorColor.B / 255) ^ 2.2) ' ponderar
                        Else
                            ' The color depends on both the point where the orbit stopped and the
                            ' number of steps it took.
                            clrCalculado = GetPixelColor(ptPixel, intIteracion)
                            dblSameColorRed += ((clrCalculado.R / 255) ^ 2.2) ' ponderar
                            dblSameColorGreen += ((clrCalculado.G / 255) ^ 2.2) ' ponderar
                            dblSameColorBlue += ((clrCalculado.B / 255) ^ 2.2) ' ponderar
                        End If

                        iMuestra = New Complex(iMuestra.GetReal(), iMuestra.GetImaginary() - dblPasoY)

                    Next

                    ' Moves right by one sub-step and back to the top imaginary value of this
                    ' pixel.
                    iMuestra = New Complex(iMuestra.GetReal() + dblPasoX, c2cMedioCuadrante.GetImaginary())

                Next

                dblSameColorRed /= (intMuestras ^ 2)
                dblSameColorGreen /= (intMuestras ^ 2)
                dblSameColorBlue /= (intMuestras ^ 2)

                ' Returns the mean to encoded 0..255 with gamma 1/2.2.
                dblSameColorRed = dblSameColorRed ^ (1 / 2.2) * 255
                dblSameColorGreen = dblSameColorGreen ^ (1 / 2.2) * 255
                dblSameColorBlue = dblSameColorBlue ^ (1 / 2.2) * 255

                Canvas.SetPixel(X, Y, Color.FromArgb(CInt(dblSameColorRed), CInt(dblSameColorGreen), CInt(dblSameColorBlue)))

                c2cMedioCuadrante = New Complex(c2cMedioCuadrante.GetReal(), c2cMedioCuadrante.GetImaginary() - dblConstante)

            Next

            ' Progress is stored as the next column to draw.
            CurrentColumn = X + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))

            If RefreshWhileRendering Then GetPictureBox().Refresh()

            ' Checked after the status update, so the title already shows the finished column.
            If CancelRequested Then Exit For

            c2cMedioCuadrante = New Complex(c2cMedioCuadrante.GetReal() + dblEscala, MaxImaginary)

        Next

        ' Completing the loop resets CurrentColumn, while a cancel keeps it and clears the
        ' request.
        If CancelRequested Then
            CancelRequested = False
        Else
            ' Full pass finished, so the next render begins at column 0.
            CurrentColumn = 0
        End If

    End Sub

    ''' <summary>
    ''' Same pixel walk and palette coloring as RenderPlain, with the start value used as returned.
    ''' Each sample iterates a relaxed Steffensen step: with w = f(z), the step is w²/(f(z + w) −
    ''' w)·Relaxation, which needs no previous point.
    ''' </summary>
    Private Sub RenderReversed()

        Dim dblSameColorBlue As Double
        Dim clrCalculado As Color
        Dim dblTemp3 As Complex
        Dim dblSameColorGreen As Double
        Dim dblPasoY As Double
        Dim dblConstante As Double
        Dim dblPasoX As Double
        Dim dblEscala As Double
        Dim intIteracion As Integer = 0

        dblEscala = (MaxReal - MinReal) / (Canvas.Width - 1)
        dblConstante = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)

        Dim dblSameColorRed As Double
        Dim intMuestras As Integer
        Dim dblTemp1 As Complex
        Dim dblTemp2 As Complex
        Dim iMuestra As Complex
        Dim iZr As Complex
        Dim X As Integer
        Dim Y As Integer
        Dim Ry As Integer
        Dim Rx As Integer

        ' Top point of column CurrentColumn, from which rows and later columns are stepped.
        Dim c2cMedioCuadrante As New Complex(MinReal + dblEscala * CurrentColumn, MaxImaginary)

        iZr = New Complex(c2cMedioCuadrante.GetReal(), c2cMedioCuadrante.GetImaginary())

        dblTemp3 = New Complex(0, 0)
        dblTemp1 = New Complex(0, 0)
        dblTemp2 = New Complex(0, 0)
        intMuestras = Samples
        iMuestra = New Complex(0, 0)

        dblPasoX = dblEscala / intMuestras
        dblPasoY = dblConstante / intMuestras

        dblSameColorRed = 0
        dblSameColorGreen = 0
        dblSameColorBlue = 0

        clrCalculado = New Color()

        'Para todos los pixels de la imagen
        For X = CurrentColumn To Canvas.Width - 1

            For Y = 0 To Canvas.Height - 1

                iMuestra = c2cMedioCuadrante
                dblSameColorRed = 0
                dblSameColorGreen = 0
                dblSameColorBlue = 0
                For Ry = 0 To intMuestras - 1
                    For Rx = 0 To intMuestras - 1

                        My.Application.DoEvents()

                        ' The start value is used as returned; no previous point is needed for
                        ' this method.
                        iZr = RootLocator.Locate(Roots, iMuestra)

                        ' The count ends in 1..MaxIterations, reaching MaxIterations when the cap
                        ' fires.
                        intIteracion = 0

                        Do

                            intIteracion += 1

                            If intIteracion > MaxIterations Then
                                intIteracion -= 1
                                Exit Do
                            End If

                            ' w = f(z) at the current point.
                            dblTemp1 = Complex.Pow(iZr, Exponent) - Complex.One()
                            ' f is evaluated a second time at z shifted by w. The difference f(z +
                            ' w) − w approximates f′(z)·w.
                            dblTemp2 = Complex.Pow(iZr + dblTemp1, Exponent) - Complex.One()
                            ' Dividing w² by that difference approximates the Newton step w/f′(z),
                            ' which is then scaled by Relaxation.
                            dblTemp3 = Complex.Pow(dblTemp1, 2) / (dblTemp2 - dblTemp1) * Relaxation

                            ' Only one point is carried between steps, unlike the pair used by the
                            ' secant variants.
                            iZr -= dblTemp3

                        Loop While dblTemp3.Modulus() ^ 2 > 1.0E-7F

                        ' A count of MaxIterations includes a sample that converged on exactly its
                        ' last allowed step.
                        If intIteracion = MaxIterations AndAlso UseInteriorColor Then
                            ' La media de todos los valores ponderaría el color dentro causando un color muy oscuro y desigual.
                            ' Para evitarlo, procesamos dentro aparte.
                            dblSameColorRed += ((InteriorColor.R / 255) ^ 2.2) ' ponderar
                            dblSameColorGreen += ((InteriorColor.G / 255) ^ 2.2) ' ponderar
                            dblSameColorBlue += ((InteriorColor.B / 255) ^ 2.2) ' ponderar
                        Else
                            ' Palette index is the step count modulo the palette size, then offset
                            ' by PaletteOffset inside GetWrappedColor.
                            clrCalculado = ColorPalettes.GetWrappedColor(Palette.GetColors(), intIteracion Mod Palette.GetCount(), PaletteOffset)
                            dblSameColorRed += ((clrCalculado.R / 255) ^ 2.2) ' ponderar
                            dblSameColorGreen += ((clrCalculado.G / 255) ^ 2.2) ' ponderar
                            dblSameColorBlue += ((clrCalculado.B / 255) ^ 2.2) ' ponderar
                        End If

                        iMuestra = New Complex(iMuestra.GetReal(), iMuestra.GetImaginary() - dblPasoY)

                    Next

                    iMuestra = New Complex(iMuestra.GetReal() + dblPasoX, c2cMedioCuadrante.GetImaginary())

                Next

                ' Average over the Samples² sub-samples in linear light.
                dblSameColorRed /= (intMuestras ^ 2)
                dblSameColorGreen /= (intMuestras ^ 2)
                dblSameColorBlue /= (intMuestras ^ 2)

                dblSameColorRed = dblSameColorRed ^ (1 / 2.2) * 255
                dblSameColorGreen = dblSameColorGreen ^ (1 / 2.2) * 255
                dblSameColorBlue = dblSameColorBlue ^ (1 / 2.2) * 255

                Canvas.SetPixel(X, Y, Color.FromArgb(CInt(dblSameColorRed), CInt(dblSameColorGreen), CInt(dblSameColorBlue)))

                c2cMedioCuadrante = New Complex(c2cMedioCuadrante.GetReal(), c2cMedioCuadrante.GetImaginary() - dblConstante)

            Next

            ' Saves the next column so a cancel can resume after it.
            CurrentColumn = X + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))

            If RefreshWhileRendering Then GetPictureBox().Refresh()

            If CancelRequested Then Exit For

            ' The next column starts again at MaxImaginary, one dblEscala to the right.
            c2cMedioCuadrante = New Complex(c2cMedioCuadrante.GetReal() + dblEscala, MaxImaginary)

        Next

        ' Clears a pending cancel and keeps the position; otherwise rewinds for a fresh full
        ' render.
        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If

    End Sub

    ''' <summary>
    ''' Identical to RenderReversed except that each start value is passed through Complex.Invert.
    ''' </summary>
    Private Sub RenderReversedFast()

        Dim dblSameColorBlue As Double
        Dim clrCalculado As Color
        Dim dblTemp3 As Complex
        Dim dblSameColorGreen As Double
        Dim dblPasoY As Double
        Dim dblConstante As Double
        Dim dblPasoX As Double
        Dim dblEscala As Double
        Dim intIteracion As Integer = 0

        dblEscala = (MaxReal - MinReal) / (Canvas.Width - 1)
        dblConstante = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)

        Dim dblSameColorRed As Double
        Dim intMuestras As Integer
        Dim dblTemp1 As Complex
        Dim dblTemp2 As Complex
        Dim iMuestra As Complex
        Dim iZr As Complex
        Dim X As Integer
        Dim Y As Integer
        Dim Ry As Integer
        Dim Rx As Integer

        Dim c2cMedioCuadrante As New Complex(MinReal + dblEscala * CurrentColumn, MaxImaginary)

        iZr = New Complex(c2cMedioCuadrante.GetReal(), c2cMedioCuadrante.GetImaginary())

        dblTemp3 = New Complex(0, 0)
        dblTemp1 = New Complex(0, 0)
        dblTemp2 = New Complex(0, 0)
        intMuestras = Samples
        iMuestra = New Complex(0, 0)

        dblPasoX = dblEscala / intMuestras
        dblPasoY = dblConstante / intMuestras

        dblSameColorRed = 0
        dblSameColorGreen = 0
        dblSameColorBlue = 0

        clrCalculado = New Color()

        'Para todos los pixels de la imagen
        For X = CurrentColumn To Canvas.Width - 1

            For Y = 0 To Canvas.Height - 1

                iMuestra = c2cMedioCuadrante
                dblSameColorRed = 0
                dblSameColorGreen = 0
                dblSameColorBlue = 0
                For Ry = 0 To intMuestras - 1
                    For Rx = 0 To intMuestras - 1

                        My.Application.DoEvents()

                        ' Inverted start value; the Steffensen iteration is unchanged from
                        ' RenderReversed.
                        iZr = Complex.Invert(RootLocator.Locate(Roots, iMuestra))

                        intIteracion = 0

                        Do

                            intIteracion += 1

                            If intIteracion > MaxIterations Then
                                intIteracion -= 1
                                Exit Do
                            End If

                            ' w = f(z) for the current point.
                            dblTemp1 = Complex.Pow(iZr, Exponent) - Complex.One()
                            dblTemp2 = Complex.Pow(iZr + dblTemp1, Exponent) - Complex.One()
                            ' The relaxed Steffensen step w²/(f(z + w) − w)·Relaxation.
                            dblTemp3 = Complex.Pow(dblTemp1, 2) / (dblTemp2 - dblTemp1) * Relaxation

                            ' Updates the single carried point in place.
                            iZr -= dblTemp3

                        Loop While dblTemp3.Modulus() ^ 2 > 1.0E-7F

                        ' The interior color replaces the palette when the count reached
                        ' MaxIterations and UseInteriorColor is set.
                        If intIteracion = MaxIterations AndAlso UseInteriorColor Then
                            ' La media de todos los valores ponderaría el color dentro causando un color muy oscuro y desigual.
                            ' Para evitarlo, procesamos dentro aparte.
                            dblSameColorRed += ((InteriorColor.R / 255) ^ 2.2) ' ponderar
                            dblSameColorGreen += ((InteriorColor.G / 255) ^ 2.2) ' ponderar
                            dblSameColorBlue += ((InteriorColor.B / 255) ^ 2.2) ' ponderar
                        Else
                            ' Palette color chosen by the count modulo the palette size.
                            clrCalculado = ColorPalettes.GetWrappedColor(Palette.GetColors(), intIteracion Mod Palette.GetCount(), PaletteOffset)
                            dblSameColorRed += ((clrCalculado.R / 255) ^ 2.2) ' ponderar
                            dblSameColorGreen += ((clrCalculado.G / 255) ^ 2.2) ' ponderar
                            dblSameColorBlue += ((clrCalculado.B / 255) ^ 2.2) ' ponderar
                        End If

                        iMuestra = New Complex(iMuestra.GetReal(), iMuestra.GetImaginary() - dblPasoY)

                    Next

                    iMuestra = New Complex(iMuestra.GetReal() + dblPasoX, c2cMedioCuadrante.GetImaginary())

                Next

                ' Averaging happens on linearized channels, so mixed samples keep their perceived
                ' brightness.
                dblSameColorRed /= (intMuestras ^ 2)
                dblSameColorGreen /= (intMuestras ^ 2)
                dblSameColorBlue /= (intMuestras ^ 2)

                ' Encoded channel value = mean^(1/2.2) × 255, which stays within 0..255.
                dblSameColorRed = dblSameColorRed ^ (1 / 2.2) * 255
                dblSameColorGreen = dblSameColorGreen ^ (1 / 2.2) * 255
                dblSameColorBlue = dblSameColorBlue ^ (1 / 2.2) * 255

                Canvas.SetPixel(X, Y, Color.FromArgb(CInt(dblSameColorRed), CInt(dblSameColorGreen), CInt(dblSameColorBlue)))

                c2cMedioCuadrante = New Complex(c2cMedioCuadrante.GetReal(), c2cMedioCuadrante.GetImaginary() - dblConstante)

            Next

            ' CurrentColumn advances past the column just drawn.
            CurrentColumn = X + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))

            ' Optional refresh so the partial image appears column by column.
            If RefreshWhileRendering Then GetPictureBox().Refresh()

            If CancelRequested Then Exit For

            c2cMedioCuadrante = New Complex(c2cMedioCuadrante.GetReal() + dblEscala, MaxImaginary)

        Next

        ' Cancel leaves CurrentColumn for resuming; a full pass resets it.
        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If

    End Sub

    ''' <summary>
    ''' Combines the inverted start and Steffensen step of RenderReversedFast with the MapToPixel
    ''' early exit and GetPixelColor coloring of RenderPointTrace.
    ''' </summary>
    Private Sub RenderReversedPointTrace()

        Dim ptPixel As Point
        Dim dblSameColorBlue As Double
        Dim clrCalculado As Color
        Dim dblTemp3 As Complex
        Dim dblSameColorGreen As Double
        Dim dblPasoY As Double
        Dim dblConstante As Double
        Dim dblPasoX As Double
        Dim dblEscala As Double
        Dim intIteracion As Integer = 0

        dblEscala = (MaxReal - MinReal) / (Canvas.Width - 1)
        dblConstante = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)

        Dim dblSameColorRed As Double
        Dim intMuestras As Integer
        Dim dblTemp1 As Complex
        Dim dblTemp2 As Complex
        Dim iMuestra As Complex
        Dim iZr As Complex
        Dim X As Integer
        Dim Y As Integer
        Dim Ry As Integer
        Dim Rx As Integer

        Dim c2cMedioCuadrante As New Complex(MinReal + dblEscala * CurrentColumn, MaxImaginary)

        iZr = New Complex(c2cMedioCuadrante.GetReal(), c2cMedioCuadrante.GetImaginary())

        dblTemp3 = New Complex(0, 0)
        dblTemp1 = New Complex(0, 0)
        dblTemp2 = New Complex(0, 0)
        intMuestras = Samples
        iMuestra = New Complex(0, 0)

        dblPasoX = dblEscala / intMuestras
        dblPasoY = dblConstante / intMuestras

        dblSameColorRed = 0
        dblSameColorGreen = 0
        dblSameColorBlue = 0

        ' A starting X of −1 means no mapped point yet.
        ptPixel = New Point(-1, 0)
        clrCalculado = Color.Black

        'Para todos los pixels de la imagen
        For X = CurrentColumn To Canvas.Width - 1

            For Y = 0 To Canvas.Height - 1

                iMuestra = c2cMedioCuadrante
                dblSameColorRed = 0
                dblSameColorGreen = 0
                dblSameColorBlue = 0
                For Ry = 0 To intMuestras - 1
                    For Rx = 0 To intMuestras - 1

                        My.Application.DoEvents()

                        ' Inverted start value, as in RenderReversedFast.
                        iZr = Complex.Invert(RootLocator.Locate(Roots, iMuestra))

                        intIteracion = 0
                        ' Cleared per sample so the previous sample's mapped point cannot leak
                        ' into this one.
                        ptPixel.X = -1

                        Do

                            intIteracion += 1

                            If intIteracion > MaxIterations Then
                                intIteracion -= 1
                                Exit Do
                            End If

                            ' w = f(z) = z^Exponent − 1 at the current point.
                            dblTemp1 = Complex.Pow(iZr, Exponent) - Complex.One()
                            dblTemp2 = Complex.Pow(iZr + dblTemp1, Exponent) - Complex.One()
                            ' Relaxed Steffensen step built from f(z) and f(z + f(z)).
                            dblTemp3 = Complex.Pow(dblTemp1, 2) / (dblTemp2 - dblTemp1) * Relaxation

                            ' Only one point is carried between steps.
                            iZr -= dblTemp3

                            ' Mapped after each step; the loop ends on a small step, on an X other
                            ' than −1, or at the cap.
                            ptPixel = MapToPixel(iZr)

                        Loop While dblTemp3.Modulus() ^ 2 > 1.0E-7F AndAlso ptPixel.X = -1

                        ' The interior color takes precedence over any mapped point when the count
                        ' is MaxIterations.
                        If intIteracion = MaxIterations AndAlso UseInteriorColor Then
                            ' La media de todos los valores ponderaría el color dentro causando un color muy oscuro y desigual.
                            ' Para evitarlo, procesamos dentro aparte.
                            dblSameColorRed += ((InteriorColor.R / 255) ^ 2.2) ' ponderar
                            dblSameColorGreen += ((InteriorColor.G / 255) ^ 2.2) ' ponderar
                            dblSameColorBlue += ((InteriorColor.B / 255) ^ 2.2) ' ponderar
                        Else
                            ' GetPixelColor receives the final mapped point, which is X = −1 if
                            ' the loop ended on tolerance, along with the step count.
                            clrCalculado = GetPixelColor(ptPixel, intIteracion)
                            dblSameColorRed += ((clrCalculado.R / 255) ^ 2.2) ' ponderar
                            dblSameColorGreen += ((clrCalculado.G / 255) ^ 2.2) ' ponderar
                            dblSameColorBlue += ((clrCalculado.B / 255) ^ 2.2) ' ponderar
                        End If

                        iMuestra = New Complex(iMuestra.GetReal(), iMuestra.GetImaginary() - dblPasoY)

                    Next

                    iMuestra = New Complex(iMuestra.GetReal() + dblPasoX, c2cMedioCuadrante.GetImaginary())

                Next

                ' Mean of the Samples² linear-light values for this pixel.
                dblSameColorRed /= (intMuestras ^ 2)
                dblSameColorGreen /= (intMuestras ^ 2)
                dblSameColorBlue /= (intMuestras ^ 2)

                dblSameColorRed = dblSameColorRed ^ (1 / 2.2) * 255
                dblSameColorGreen = dblSameColorGreen ^ (1 / 2.2) * 255
                dblSameColorBlue = dblSameColorBlue ^ (1 / 2.2) * 255

                ' Blended color written at column X, row Y.
                Canvas.SetPixel(X, Y, Color.FromArgb(CInt(dblSameColorRed), CInt(dblSameColorGreen), CInt(dblSameColorBlue)))

                c2cMedioCuadrante = New Complex(c2cMedioCuadrante.GetReal(), c2cMedioCuadrante.GetImaginary() - dblConstante)

            Next

            CurrentColumn = X + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))

            If RefreshWhileRendering Then GetPictureBox().Refresh()

            ' Stops between columns once a cancel has been requested.
            If CancelRequested Then Exit For

            c2cMedioCuadrante = New Complex(c2cMedioCuadrante.GetReal() + dblEscala, MaxImaginary)

        Next

        ' On cancel the flag is cleared and CurrentColumn kept, so the next call continues from
        ' there.
        If CancelRequested Then
            CancelRequested = False
        Else
            ' A completed image rewinds CurrentColumn so the next call starts over from MinReal.
            CurrentColumn = 0
        End If

    End Sub

#End Region

End Class
