' Renders fractal images and one-dimensional map diagrams into the Canvas bitmap, one column at a
' time, or one pass at a time for RenderBuddhabrot. Every renderer shares the same resumable loop.
' It starts at CurrentColumn, calls My.Application.DoEvents so the UI stays live, advances
' CurrentColumn after each finished unit, updates the progress entry in StatusParts and the form
' caption, and stops early when CancelRequested is set. A cancelled run clears the flag and keeps
' CurrentColumn so the next call continues from there, while a completed run resets CurrentColumn
' to 0. RenderSelected gets its pixel colours from ComputeColor, and RenderBuddhabrot fills hit
' maps through AccumulateOrbit and turns them into an image with RenderHitCounts.
Partial Friend NotInheritable Class FractalForm
    Inherits Form

    ''' <summary>
    ''' Colours each pixel by averaging Samples×Samples sub-samples. Each sub-sample is iterated
    ''' with a relaxed Steffensen-style step on z^Exponent − 1 until MapToPixel yields a pixel, the
    ''' step becomes tiny, or MaxIterations is reached.
    ''' </summary>
    Private Sub RenderSupersampled2()
        Dim epa As Integer = 0

        ' Dividing by Width − 1 puts column 0 on MinReal and the last column exactly on MaxReal;
        ' e.g. −2..2 on 401 columns gives a step of 0.01.
        Dim deltaX As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim deltaY As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)

        ' Starts at the top edge (MaxImaginary) of column CurrentColumn, so a resumed render lines
        ' up with where the previous call stopped.
        Dim petit As New Complex(MinReal + (deltaX * CurrentColumn), MaxImaginary)
        Dim petit2 As New Complex(petit.Real, petit.Imaginary)
        Dim PC As Point

        Dim Fr, Fg, Fb As Double

        Dim Color0 As Color = Color.Black

        PC.X = -1

        ' Sub-sample spacing inside one pixel; with Samples = 3 the samples sit 0, 1/3 and 2/3 of
        ' a pixel from its top-left corner.
        Dim istep As Double = deltaX / Samples
        Dim jstep As Double = deltaY / Samples

        Dim nextPt As New Complex(0, 0)
        Dim Pt0, Pt1, Pt2 As New Complex(0, 0)

        Dim pasos As Integer = Samples

        For i = CurrentColumn To Canvas.Width - 1
            For j = 0 To Canvas.Height - 1

                ' Each pixel's sample grid begins at its own top-left corner, held in petit.
                nextPt = petit

                Fr = 0
                Fg = 0
                Fb = 0

                For u = 0 To pasos - 1
                    For v = 0 To pasos - 1

                        ' Runs for every sub-sample so the window keeps handling input, which is
                        ' how CancelRequested can become True during a render.
                        My.Application.DoEvents()

                        ' Each sample goes through RootLocator.Transform before iterating, and its
                        ' counter starts at zero.
                        petit2 = RootLocator.Transform(Roots, nextPt)
                        epa = 0

                        ' −1 in PC.X means no pixel has been found yet, and it is what keeps the
                        ' loop below running.
                        PC.X = -1
                        Do
                            epa = epa + 1

                            ' Past the cap the counter is pulled back to exactly MaxIterations,
                            ' the value the interior test below looks for.
                            If epa > MaxIterations Then
                                epa = epa - 1
                                Exit Do
                            End If

                            ' Pt0 is f(z) = z^Exponent − 1 and Pt1 is f(z + f(z)); the step
                            ' f(z)²/(f(z + f(z)) − f(z)) is Steffensen's derivative-free update,
                            ' scaled by Relaxation.
                            Pt0 = Complex.Pow(petit2, Exponent) - Complex.One
                            Pt1 = Complex.Pow(petit2 + Pt0, Exponent) - Complex.One

                            Pt2 = (Complex.Pow(Pt0, 2) / (Pt1 - Pt0)) * Relaxation

                            petit2 = petit2 - Pt2

                            ' The loop ends as soon as MapToPixel returns an X other than −1, or
                            ' when the squared step size falls to the tolerance in the loop
                            ' condition.
                            PC = MapToPixel(petit2)

                        Loop While Math.Pow(Pt2.Magnitude, 2) > 1.0000000116860974E-07 AndAlso PC.X = -1

                        ' Only samples that used every iteration get InteriorColor, and only while
                        ' UseInteriorColor is set; the rest are coloured by GetPixelColor from the
                        ' final pixel and the count.
                        If epa = MaxIterations AndAlso UseInteriorColor Then
                            ' Each channel is linearised with gamma 2.2 before summing, so the
                            ' average is taken in light intensity rather than in encoded values.
                            Fr = Fr + Math.Pow(InteriorColor.R / 255, 2.2)
                            Fg = Fg + Math.Pow(InteriorColor.G / 255, 2.2)
                            Fb = Fb + Math.Pow(InteriorColor.B / 255, 2.2)
                        Else
                            Color0 = GetPixelColor(PC, epa)
                            Fr = Fr + Math.Pow(Color0.R / 255, 2.2)
                            Fg = Fg + Math.Pow(Color0.G / 255, 2.2)
                            Fb = Fb + Math.Pow(Color0.B / 255, 2.2)
                        End If

                        ' Next sample in the same sub-column, one jstep lower.
                        nextPt = New Complex(nextPt.Real, nextPt.Imaginary - jstep)

                    Next
                    ' Moves one istep right and back to the pixel's top edge for the next
                    ' sub-column.
                    nextPt = New Complex(nextPt.Real + istep, petit.Imaginary)

                Next

                ' Divides by the sample count; e.g. Samples = 2 with two white and two black
                ' samples gives Fr = 2 / 4 = 0.5.
                Fr = Fr / Math.Pow(pasos, 2)
                Fg = Fg / Math.Pow(pasos, 2)
                Fb = Fb / Math.Pow(pasos, 2)

                ' Re-encodes with gamma 2.2; the 0.5 above becomes 0.5^(1/2.2) × 255 ≈ 186, not
                ' the 128 a plain average would give.
                Fr = Math.Pow(Fr, 1 / 2.2) * 255
                Fg = Math.Pow(Fg, 1 / 2.2) * 255
                Fb = Math.Pow(Fb, 1 / 2.2) * 255

                Canvas.SetPixel(i, j, Color.FromArgb(CInt(Fr), CInt(Fg), CInt(Fb)))

                ' Next row down; petit.Real is untouched, so the column stays fixed.
                petit = New Complex(petit.Real, petit.Imaginary - deltaY)

            Next

            ' Set only after the whole column is drawn, so a resume neither redraws a finished
            ' column nor skips one.
            CurrentColumn = i + 1
            StatusParts(0) = LocalizationSettings.FormatValue(100 * CurrentColumn / Canvas.Width, 2, False) + StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))

            If RefreshWhileRendering Then GetPictureBox().Refresh()
            ' Cancellation is checked once per column, so the column just finished is kept.
            If CancelRequested Then Exit For

            ' Back to the top edge, one column to the right.
            petit = New Complex(petit.Real + deltaX, MaxImaginary)
        Next

        ' A cancelled render keeps CurrentColumn for resuming; a finished one returns it to 0 so
        ' the next call starts over.
        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If

    End Sub

    ''' <summary>
    ''' Draws a bifurcation diagram of the real map x → x² + t. Each column is one t value, and the
    ''' x values the orbit visits are plotted vertically against MinImaginary..MaxImaginary.
    ''' </summary>
    Private Sub RenderPowerOrbit()

        UseInteriorColor = True
        Exponent = 2
        Dim t, deltaT As Double
        Dim Color3 As Color
        Dim F As Integer
        Dim PC2 As Point
        Dim xn, deltaY As Double

        ' The canvas is cleared only on a fresh start, so a resumed render adds to the columns
        ' already drawn.
        If CurrentColumn = 0 Then
            Dim Graphic As Graphics = Graphics.FromImage(Canvas)
            Graphic.Clear(Color.Black)
            Graphic.Dispose()
        End If

        F = 0

        ' t runs from MinReal at column 0 to MaxReal at the last column.
        deltaT = (MaxReal - MinReal) / (Canvas.Width - 1)
        t = MinReal + (deltaT * CurrentColumn)
        xn = 0

        ' Rows per unit of x; e.g. a range of −2..2 on 401 rows gives 100 rows per unit.
        deltaY = (Canvas.Height - 1) / (MaxImaginary - MinImaginary)
        Color3 = New Color
        PC2 = New Point

        For i = CurrentColumn To Canvas.Width - 1
            My.Application.DoEvents()

            F = 0
            PC2.X = i
            ' Every column starts its orbit from 0.
            xn = 0
            Do While F < MaxIterations
                xn = xn ^ Exponent + t

                ' The first 3% of iterations are skipped as transient, e.g. 30 of 1000, and values
                ' outside the vertical range are not drawn.
                If F >= MaxIterations * 0.03 AndAlso xn >= MinImaginary AndAlso xn <= MaxImaginary Then
                    ' MaxImaginary maps to row 0 and MinImaginary to the bottom row, so larger x
                    ' appears higher.
                    PC2.Y = CInt((MaxImaginary - xn) * deltaY)
                    Color3 = Canvas.GetPixel(PC2.X, PC2.Y)
                    ' A black pixel is being visited for the first time and gets InteriorColor;
                    ' later visits brighten it.
                    If Color3.R = 0 And Color3.G = 0 And Color3.B = 0 Then
                        Canvas.SetPixel(PC2.X, PC2.Y, InteriorColor)
                    Else
                        ' Each channel rises by 8 only while the result stays below 255, e.g.
                        ' (100, 200, 250) becomes (108, 208, 250).
                        If Color3.R + 8 < 255 Then Color3 = Color.FromArgb(Color3.R + 8, Color3.G, Color3.B)
                        If Color3.G + 8 < 255 Then Color3 = Color.FromArgb(Color3.R, Color3.G + 8, Color3.B)
                        If Color3.B + 8 < 255 Then Color3 = Color.FromArgb(Color3.R, Color3.G, Color3.B + 8)
                        Canvas.SetPixel(PC2.X, PC2.Y, Color3)
                    End If
                End If

                F = F + 1
            Loop

            CurrentColumn = i + 1
            StatusParts(0) = LocalizationSettings.FormatValue(100 * CurrentColumn / Canvas.Width, 2, False) + StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))

            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For

            ' t advances by one column step, matching the start value computed from CurrentColumn,
            ' so resumed renders agree.
            t = t + deltaT
        Next

        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If

    End Sub

    ''' <summary>
    ''' Draws the same kind of diagram for the logistic map x → t·x·(1 − x), started from 0.1. The
    ''' drawing, brightening and resume logic match RenderPowerOrbit.
    ''' </summary>
    Private Sub RenderLogisticDiagram()

        UseInteriorColor = True
        OffsetX = -2
        OffsetY = 4
        Exponent = 1
        Dim t, deltaT As Double
        Dim Color3 As Color
        Dim F As Integer
        Dim PC2 As Point
        Dim xn, deltaY As Double

        If CurrentColumn = 0 Then
            Dim Graphic As Graphics = Graphics.FromImage(Canvas)
            Graphic.Clear(Color.Black)
            Graphic.Dispose()
        End If

        F = 0

        deltaT = (MaxReal - MinReal) / (Canvas.Width - 1)
        t = MinReal + (deltaT * CurrentColumn)
        xn = 0

        deltaY = (Canvas.Height - 1) / (MaxImaginary - MinImaginary)
        Color3 = New Color
        PC2 = New Point

        For i = CurrentColumn To Canvas.Width - 1
            My.Application.DoEvents()

            F = 0
            PC2.X = i
            xn = 0.1
            Do While F < MaxIterations
                xn = t * xn * (1 - xn)

                If F >= MaxIterations * 0.03 AndAlso xn >= MinImaginary AndAlso xn <= MaxImaginary Then
                    PC2.Y = CInt((MaxImaginary - xn) * deltaY)
                    Color3 = Canvas.GetPixel(PC2.X, PC2.Y)
                    If Color3.R = 0 And Color3.G = 0 And Color3.B = 0 Then
                        Canvas.SetPixel(PC2.X, PC2.Y, InteriorColor)
                    Else
                        If Color3.R + 8 < 255 Then Color3 = Color.FromArgb(Color3.R + 8, Color3.G, Color3.B)
                        If Color3.G + 8 < 255 Then Color3 = Color.FromArgb(Color3.R, Color3.G + 8, Color3.B)
                        If Color3.B + 8 < 255 Then Color3 = Color.FromArgb(Color3.R, Color3.G, Color3.B + 8)
                        Canvas.SetPixel(PC2.X, PC2.Y, Color3)
                    End If
                End If

                F = F + 1
            Loop

            CurrentColumn = i + 1
            StatusParts(0) = LocalizationSettings.FormatValue(100 * CurrentColumn / Canvas.Width, 2, False) + StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))

            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For

            t = t + deltaT
        Next

        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If

    End Sub 'LOGISTICA

    ''' <summary>
    ''' Sets the view and exponent for the chosen kind, then draws a Lyapunov image with 2×2
    ''' supersampling, each sample coloured by ComputeColor.
    ''' </summary>
    Private Sub RenderSelected(ByVal kind As FractalKind)

        UseInteriorColor = True

        Select Case kind
            Case FractalKind.BIFLOGISTICA
                OffsetX = 2
                OffsetY = 4
                ImagMin = 2
                ImagMax = 4
                Exponent = 1
            Case FractalKind.BIFMANDELBROT
                OffsetX = -3.0
                OffsetY = 1
                ImagMin = -2
                ImagMax = 2
                Exponent = 2
        End Select

        ' Dividing by Width makes column i cover MinReal + i·deltaX up to the next column's start.
        Dim deltaX As Double = (MaxReal - MinReal) / Canvas.Width
        Dim deltaY As Double = (MaxImaginary - MinImaginary) / Canvas.Height
        Dim deltaX2 As Double
        Dim deltaY2 As Double
        Dim ns As Integer = 2
        Dim Col As Color

        Dim x, y, r, g, b As Double

        x = 0
        y = 0
        b = 0
        r = 0
        g = 0
        ' Gives sub-sample offsets of 0 and 0.5 pixel along each axis.
        deltaX2 = 1 / ns
        deltaY2 = 1 / ns

        For i = CurrentColumn To Canvas.Width - 1
            For j = 0 To Canvas.Height - 1
                b = 0
                r = 0
                g = 0
                For ix = 0 To ns - 1
                    x = MinReal + deltaX * (i + ix * deltaX2)
                    For iy = 0 To ns - 1
                        My.Application.DoEvents()
                        y = MinImaginary + deltaY * (j + iy * deltaY2)
                        Col = ComputeColor(x, y, kind)
                        ' b, r and g hold the red, green and blue sums in that order and are
                        ' passed to FromArgb in the same order, so no channel is swapped.
                        b = b + Col.R
                        r = r + Col.G
                        g = g + Col.B
                    Next
                Next
                ' Averages the four samples.
                b = b / (ns ^ 2)
                r = r / (ns ^ 2)
                g = g / (ns ^ 2)
                ' Rows are flipped so MinImaginary lands at the bottom of the canvas.
                Canvas.SetPixel(i, Canvas.Height - 1 - j, Color.FromArgb(CInt(b), CInt(r), CInt(g)))
            Next
            CurrentColumn = i + 1
            StatusParts(0) = LocalizationSettings.FormatValue(100 * CurrentColumn / Canvas.Width, 2, False) + StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))

            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
        Next

        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If

    End Sub

    ''' <summary>
    ''' Estimates a base-2 Lyapunov exponent for a map whose parameter switches between real and
    ''' imaginary as Mask dictates, then turns that exponent into a colour.
    ''' </summary>
    Private Function ComputeColor(ByVal real As Double, ByVal imaginary As Double, ByVal kind As FractalKind) As Color

        Dim x, Z, Zn, coef As Double
        Dim ic, nc, n, nmax As Integer
        Dim bucle As Boolean

        Z = InitialValue.Real
        x = 0
        Zn = 0
        n = 0
        ' The first 10% of iterations are treated as transient and left out of the sum.
        nmax = CInt(MaxIterations * 0.1)
        ' Mask must not be empty, since an integer Mod by zero throws.
        nc = Mask.Length
        ic = 0
        coef = 0
        For n = 1 To MaxIterations
            ' Because n starts at 1, the first iteration reads Mask(1 Mod nc).
            ic = n Mod nc
            x = CDbl(IIf(Mask(ic), real, imaginary))
            Select Case kind
                Case FractalKind.BIFLOGISTICA
                    ' coef is the map's derivative x(1 − 2Z), evaluated at the new Z.
                    Z = x * Z * (1 - Z)
                    Dim t As Double = x - (2 * x * Z)
                    coef = t
                Case FractalKind.BIFMANDELBROT
                    Z = (Z ^ 2) + x
                    ' coef is the derivative 2Z of Z² + x.
                    Dim t As Double = 2 * Z
                    coef = t
            End Select

            ' NaN derivatives add nothing. A zero or infinite derivative makes the logarithm
            ' infinite, which ends the loop with an infinite sum.
            If Not Double.IsNaN(coef) Then
                If n >= nmax Then
                    Zn += Math.Log(Math.Abs(coef)) / Math.Log(2)
                End If
                bucle = Double.IsNegativeInfinity(Zn) Or Double.IsPositiveInfinity(Zn)
                If bucle Then Exit For
            End If
        Next

        ' Mean per iteration over the non-transient part.
        coef = Zn / (MaxIterations - nmax)

        ' Positive exponents fade from white towards 255 minus InteriorColor: λ = 1 with
        ' InteriorColor.R = 200 gives 255 − 0.368×200 ≈ 181.
        If coef > 0 Then
            Return Color.FromArgb(255, 255 - CInt(Math.Exp(-coef) * InteriorColor.R), 255 - CInt(Math.Exp(-coef) * InteriorColor.G), 255 - CInt(Math.Exp(-coef) * InteriorColor.B))
        ElseIf Double.IsNegativeInfinity(coef) Then
            Return Color.Black
        ElseIf Double.IsNaN(coef) Then
            Return Color.White
        Else
            ' Zero or negative exponents scale InteriorColor down: λ = −1 with R = 200 gives about
            ' 74, and λ = 0 gives InteriorColor itself.
            Return Color.FromArgb(255, CInt(Math.Exp(coef) * InteriorColor.R), CInt(Math.Exp(coef) * InteriorColor.G), CInt(Math.Exp(coef) * InteriorColor.B))
        End If

    End Function

    ''' <summary>
    ''' Sends one random orbit of z → z² + c into a hit map. c is drawn from the transformed view
    ''' and iterated until it escapes EscapeRadius, or with invert until it comes inside it. The
    ''' orbit is then replayed from c with each point counted.
    ''' </summary>
    Private Sub AccumulateOrbit(ByVal hits()() As Integer, ByVal iterations As Integer, ByRef maxHits As Integer,
    ByRef orbitCount As Integer, ByVal invert As Boolean)

        Dim in1, in2, in3, in4, in5 As Double
        Dim _outside As Boolean = False
        Dim cRe, cIm As Double
        Dim zRe, zIm, zReS, zImS As Double
        Dim pt, pt2 As Complex
        Dim ph As New Point

        Dim m As Integer
        Dim pixeX0Fractal, pixelAncho, pixelAlto, pixelAltoFractal As Double

        Dim pixelX As Double = 0
        Dim pixelY As Double = 0

        m = 1

        pixeX0Fractal = (OffsetY - OffsetX) / Canvas.Width
        pixelAltoFractal = (ImagMax - ImagMin) / Canvas.Height
        pixelAncho = (MaxReal - MinReal) / Canvas.Width
        pixelAlto = (MaxImaginary - MinImaginary) / Canvas.Height

        ' Both view corners are transformed and their minima and maxima taken, so c is drawn from
        ' the box they span whatever orientation Transform gives.
        pt = New Complex(MinReal, MaxImaginary)
        pt2 = New Complex(MaxReal, MinImaginary)
        pt = RootLocator.Transform(Roots, pt)
        pt2 = RootLocator.Transform(Roots, pt2)

        in1 = Math.Min(pt.Real, pt2.Real)
        in2 = Math.Max(pt.Real, pt2.Real)
        in4 = Math.Min(pt.Imaginary, pt2.Imaginary)
        in5 = Math.Max(pt.Imaginary, pt2.Imaginary)
        ' Rnd returns values in [0, 1), so c never reaches the box's upper edges.
        in3 = in1 + Rnd() * (in2 - in1)

        cRe = in3
        cIm = in4 + Rnd() * (in5 - in4)

        zRe = cRe
        zIm = cIm
        zReS = zRe * zRe
        zImS = zIm * zIm

        While m < iterations

            ' The imaginary part is updated first because it needs the old zRe; zReS and zImS
            ' still hold the old squares for the real update.
            zIm = 2 * zRe * zIm + cIm
            zRe = zReS - zImS + cRe

            ' mandel calculation
            zReS = zRe * zRe
            zImS = zIm * zIm

            ' Squared magnitudes are compared with EscapeRadius², which avoids a square root; And
            ' binds tighter than OrElse, so each mode is tested on its own.
            If (Not invert) And ((zReS + zImS) >= (EscapeRadius ^ 2)) _
                OrElse (invert And ((zReS + zImS) < (EscapeRadius ^ 2))) Then

                ' Fires once. The orbit restarts from c with m = 1, and every point from then on
                ' is recorded, c first. If the condition never occurs within iterations, nothing
                ' is recorded.
                If Not _outside Then
                    _outside = True
                    zRe = cRe
                    zIm = cIm
                    zReS = zRe * zRe
                    zImS = zIm * zIm
                    m = 1
                End If

            End If

            If _outside Then

                ' Orbit points go back through InverseTransform so they land in view coordinates.
                Dim orbitPt As Complex = RootLocator.InverseTransform(Roots, New Complex(zRe, zIm))
                ' Floor sends points just left of or below the view to −1 instead of rounding them
                ' into column or row 0.
                pixelX = Math.Floor((orbitPt.Real - MinReal) / pixelAncho)
                pixelY = Math.Floor((orbitPt.Imaginary - MinImaginary) / pixelAlto)

                If pixelX >= 0 And pixelX < Canvas.Width And pixelY >= 0 And pixelY < Canvas.Height Then
                    ' Hits are indexed [column][row] with row 0 at MinImaginary, and maxHits is
                    ' kept for scaling in RenderHitCounts.
                    hits(CInt(pixelX))(CInt(pixelY)) += 1
                    If maxHits < hits(CInt(pixelX))(CInt(pixelY)) Then
                        maxHits = hits(CInt(pixelX))(CInt(pixelY))
                    End If
                Else

                    ' A point outside the view is tested against a second frame spanning
                    ' OffsetX..OffsetY horizontally and ImagMin..ImagMax vertically; leaving that
                    ' frame too ends the orbit early.
                    ph = New Point(CInt((orbitPt.Real - OffsetX) / pixeX0Fractal), CInt((orbitPt.Imaginary - ImagMin) / pixelAltoFractal))

                    If ph.X < 0 Or ph.X >= Canvas.Width Or ph.Y < 0 Or ph.Y >= Canvas.Height Then
                        Exit While
                    End If

                End If
            End If

            m += 1
        End While

        ' Counted once per call, whether or not any point was recorded.
        orbitCount += 1

    End Sub

    ''' <summary>
    ''' Buddhabrot (invert False) and Antibuddhabrot (invert True). Each pass sends one random
    ''' orbit per canvas column into each colour channel: red with MaxIterations steps, green with
    ''' a tenth and blue with a hundredth of them. CurrentColumn counts the passes up to
    ''' MaxIterations, so a cancelled render resumes on the hits gathered so far.
    ''' </summary>
    Private Sub RenderBuddhabrot(ByVal invert As Boolean)

        Dim orbits As Integer = 0

        ' A fresh start clears the three hit maps; a resume keeps them.
        If CurrentColumn = 0 Or IsNothing(Cells) Then
            ' The maps are sized to the current canvas, so a resumed render needs the canvas size
            ' unchanged.
            ReDim Cells(Canvas.Width - 1), GreenHits(Canvas.Width - 1), BlueHits(Canvas.Width - 1)
            For X As Integer = 0 To Canvas.Width - 1
                Cells(X) = New Integer(Canvas.Height - 1) {}
                GreenHits(X) = New Integer(Canvas.Height - 1) {}
                BlueHits(X) = New Integer(Canvas.Height - 1) {}
            Next
            MaxCellHits = 0
            MaxGreenHits = 0
            MaxBlueHits = 0
        End If

        For i = CurrentColumn To MaxIterations - 1
            My.Application.DoEvents()

            ' Runs Width orbits per channel per pass; e.g. an 800-pixel canvas gives 2400 orbits.
            For k As Integer = 1 To Canvas.Width
                AccumulateOrbit(Cells, MaxIterations, MaxCellHits, orbits, invert)
                ' Uses integer division: MaxIterations = 1000 gives 1000, 100 and 10 steps, and
                ' below 100 the blue channel gets 0 steps and collects no hits.
                AccumulateOrbit(GreenHits, MaxIterations \ 10, MaxGreenHits, orbits, invert)
                AccumulateOrbit(BlueHits, MaxIterations \ 100, MaxBlueHits, orbits, invert)
            Next

            CurrentColumn = i + 1
            ' Progress is measured in passes out of MaxIterations, not in columns.
            StatusParts(0) = LocalizationSettings.FormatValue(100 * CurrentColumn / MaxIterations, 2, False) + StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))

            ' With live refresh, the whole image is rebuilt after every pass.
            If RefreshWhileRendering Then RenderHitCounts()
            If CancelRequested Then Exit For
        Next

        ' Draws once more after the loop, so a cancelled render still shows the hits gathered so
        ' far.
        RenderHitCounts()

        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If

    End Sub

    ''' <summary>
    ''' Turns the three hit maps into the red, green and blue channels of Canvas. The maps must
    ''' already be allocated by RenderBuddhabrot to at least the canvas size.
    ''' </summary>
    Friend Sub RenderHitCounts()

        Dim Graphic As Graphics = Graphics.FromImage(Canvas)
        Graphic.Clear(Color.Black)
        Graphic.Dispose()

        Dim X, Y As Integer
        Dim K1, K2, K3 As Double

        ' Counts at or above 255/561 of the channel's maximum saturate, e.g. a maximum of 1000
        ' gives 455 hits reaching 255.
        ' A channel with no hits at all stays black instead of dividing by zero.
        K1 = 561 / Math.Max(MaxCellHits, 1)
        K2 = 561 / Math.Max(MaxGreenHits, 1)
        K3 = 561 / Math.Max(MaxBlueHits, 1)

        For X = 0 To Canvas.Width - 1
            My.Application.DoEvents()
            For Y = 0 To Canvas.Height - 1
                ' Map row Y goes to canvas row Height − 1 − Y, putting MinImaginary at the bottom,
                ' and Math.Min clips saturated counts at 255.
                Canvas.SetPixel(X, Canvas.Height - 1 - Y, Color.FromArgb(CInt(Math.Min(Cells(X)(Y) * K1, 255)), CInt(Math.Min(GreenHits(X)(Y) * K2, 255)), CInt(Math.Min(BlueHits(X)(Y) * K3, 255))))
            Next
        Next

        ' Refreshes unconditionally, unlike the renderers, which refresh only when
        ' RefreshWhileRendering is set.
        GetPictureBox().Refresh()

    End Sub

End Class
