' Renders Newton-type root-finding fractals for f(z) = z^Exponent − 1 into Canvas, column by
' column from CurrentColumn, in seven variants that differ only in start value, step formula and
' colouring. Each pixel is supersampled on a Samples×Samples grid. Each sample starts from
' RootLocator.Evaluate(Roots, sample) or its reciprocal, and repeats z −= step·Relaxation + Offset
' until the step is tiny or MaxIterations runs out. Point-trace variants also stop once MapToPixel
' reports a pixel and colour through GetPixelColor, while colour-map variants pick a Palette entry
' by iteration count. Samples are averaged in linear light (gamma 2.2) before SetPixel.
' CurrentColumn, CancelRequested and StatusParts are shared state: each finished column advances
' CurrentColumn and rewrites the title, a cancel keeps the column for resuming, and a completed
' run resets it to 0.
Partial Friend NotInheritable Class FractalForm
    Inherits Form

    'Minimum x
    'Max x
    'Min y
    'Max y

    Private Sub RenderHalleyPointTrace()
        'El número de iteraciones
        Dim iterations As Integer = 0

        'Step/Pixel
        Dim stepX As Double
        Dim stepY As Double
        ' Dividing by size − 1 maps column 0 to MinReal and column Width − 1 to MaxReal, so Width
        ' and Height must be at least 2 for a finite step. For example, MinReal −2, MaxReal 2 and
        ' Width 401 give stepX 0.01. Rows run from MaxImaginary downward by stepY.
        stepX = (MaxReal - MinReal) / (Canvas.Width - 1)
        stepY = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)

        'Movimiento horizontal, vertical, y la consiguiente posición
        Dim position As Complex
        Dim z As Complex
        Dim delta As Complex

        'Variables para el AA
        Dim red As Double
        Dim green As Double
        Dim blue As Double
        'Cuadrícula de AA
        Dim grid As Integer
        'Step para el interior
        Dim subStepX As Double
        Dim subStepY As Double
        'Punto trasladado
        Dim sample As Complex

        Dim value As Complex
        Dim derivative As Complex
        Dim secondDerivative As Complex

        ' The start is the left edge of the first unfinished column at the top row, which lets a
        ' cancelled render resume. For example, MinReal −2, stepX 0.01 and CurrentColumn 150 give
        ' a real part of −0.5.
        position = New Complex(MinReal + stepX * CurrentColumn, MaxImaginary)
        z = New Complex(position.Real(), position.Imaginary())

        delta = New Complex(0, 0)
        value = New Complex(0, 0)
        derivative = New Complex(0, 0)
        secondDerivative = New Complex(0, 0)

        'Calculo de la antialiasiada
        grid = Samples
        sample = New Complex(0, 0)
        'Salto en la cuadricula
        subStepX = stepX / grid
        ' Samples sit a grid-th of a pixel apart; Samples must be at least 1, since the average
        ' later divides by grid squared. For example, grid 3 with stepX 0.01 puts sample columns
        ' at x, x+0.0033 and x+0.0067.
        subStepY = stepY / grid
        'Iniciamos a cero
        red = 0
        green = 0
        blue = 0

        ' X = −1 is the marker for no pixel reached; any other X ends a sample's iteration.
        Dim hit As New Point(-1, 0)
        Dim pixelColor As Color = Color.Black

        ' Columns run from CurrentColumn to the right edge, and rows run top to bottom inside each
        ' one, so the image fills in vertical strips.
        For i As Integer = CurrentColumn To Canvas.Width - 1
            For j As Integer = 0 To Canvas.Height - 1
                'Iniciamos a cero
                sample = position
                red = 0
                green = 0
                blue = 0

                'AA
                For k As Integer = 0 To grid - 1
                    For l As Integer = 0 To grid - 1
                        ' DoEvents once per sample is the only place UI messages are pumped during
                        ' the render. A CancelRequested raised then is acted on only after the
                        ' current column ends. The sample then starts from the reciprocal of
                        ' RootLocator.Evaluate's result.
                        My.Application.DoEvents()
                        'Obtenemos la posicion en la cuadricula
                        z = Complex.Invert(RootLocator.Evaluate(Roots, sample))

                        'Iniciamos el contador de iteraciones
                        iterations = 0
                        ' In every exit through the limit hit.X is −1, either from this reset or
                        ' from the previous pass, which only looped because X was −1.
                        hit.X = -1
                        ' The loop runs at least once and continues while |delta|² exceeds about
                        ' 1e−7 (a step length of about 3.2e−4) and no pixel was hit. Because delta
                        ' includes Offset, an Offset with modulus above that threshold keeps the
                        ' loop going until a hit or the limit.
                        Do
                            iterations += 1
                            ' The counter is stepped back on the pass after the limit, so an
                            ' unfinished sample ends with iterations equal to MaxIterations. For
                            ' example, MaxIterations 50 exits on the 51st pass with 50. A sample
                            ' that converges on exactly the 50th pass also ends at 50 and counts
                            ' as interior.
                            If iterations > MaxIterations Then
                                iterations -= 1
                                Exit Do
                            End If

                            ' The first and second derivatives below are Exponent·z^(Exponent−1)
                            ' and Exponent·(Exponent−1)·z^(Exponent−2); for Exponent 3 they give
                            ' z³−1, 3z² and 6z.
                            value = Complex.Power(z, Exponent) - Complex.One()

                            derivative = Complex.Power(z, Exponent - 1) * New Complex(Exponent, 0)
                            ' The Halley step that follows is 2·f·f′/(2f′² − f·f″), scaled by
                            ' Relaxation and then shifted by Offset. For Exponent 3 at z = 2: f =
                            ' 7, f′ = 12, f″ = 12, so the step is 168/204 ≈ 0.824 and z moves to
                            ' about 1.176.
                            secondDerivative = Complex.Power(z, Exponent - 2) * New Complex(Exponent * (Exponent - 1), 0)
                            'Fórmula de Halley
                            delta = value * derivative * New Complex(2, 0) / (Complex.Power(derivative, 2) * New Complex(2, 0) - value * secondDerivative) * Relaxation + Offset
                            'Nueva iteración
                            z -= delta
                            'Buscamos el corte con los ejes. Si está entre [0 e ImagenMax]
                            hit = MapToPixel(z)
                        Loop While delta.Modulus() ^ 2 > 1.0000000116860974E-07 AndAlso hit.X = -1

                        'Conversion of colors
                        If iterations = MaxIterations AndAlso UseInteriorColor Then
                            ' InteriorColor applies only when the counter reached MaxIterations
                            ' and UseInteriorColor is set. Each channel is added in linear light
                            ' by raising its 0–1 value to 2.2; for example, 128 becomes about
                            ' 0.22.
                            red += (InteriorColor.R / 255) ^ 2.2
                            green += (InteriorColor.G / 255) ^ 2.2
                            blue += (InteriorColor.B / 255) ^ 2.2
                        Else
                            ' GetPixelColor gets the last hit and the count. The hit's X is −1
                            ' when the step converged, or the limit ran out, before MapToPixel
                            ' reported a pixel.
                            pixelColor = GetPixelColor(hit, iterations)
                            red += (pixelColor.R / 255) ^ 2.2
                            green += (pixelColor.G / 255) ^ 2.2
                            blue += (pixelColor.B / 255) ^ 2.2
                        End If

                        'Actualizamos la variable
                        sample = New Complex(sample.Real(), sample.Imaginary() - subStepY)
                    Next
                    'Nos movemos
                    sample = New Complex(sample.Real() + subStepX, position.Imaginary())
                Next

                ' Dividing by grid² averages the linear sums. A mean of values in [0,1] stays in
                ' [0,1], so the channels below never exceed 255.
                red /= grid ^ 2
                green /= grid ^ 2
                blue /= grid ^ 2

                ' The 1/2.2 power returns to display values. Two white and two black samples
                ' average 0.5 linear, which becomes 0.5^(1/2.2)·255 ≈ 186, not 128.
                red = red ^ (1 / 2.2) * 255
                green = green ^ (1 / 2.2) * 255
                blue = blue ^ (1 / 2.2) * 255

                ' After writing, position steps one pixel down for the next row; it returns to the
                ' top only after the column is complete.
                Canvas.SetPixel(i, j, Color.FromArgb(CInt(red), CInt(green), CInt(blue)))
                position = New Complex(position.Real(), position.Imaginary() - stepY)
            Next
            'Avance de fila
            CurrentColumn = i + 1

            ' CurrentColumn is saved after every column, so a cancel resumes at the next
            ' unfinished one. StatusParts(0) gets 100·CurrentColumn/Width plus a StringDecoder
            ' text; for example, 200 of 800 columns gives 25. The title is then rebuilt by joining
            ' all StatusParts.
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            'Cambiamos el texto de la barra de título
            Me.Text = Join(StatusParts, StringDecoder.GetText(-671535689))

            'Avances opcionales
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            ' The cancel check comes after the column's progress is saved, so a stop never leaves
            ' a partly drawn column counted as done.
            If CancelRequested Then Exit For
            'Regresamos al principio y avanzamos de columnas
            position = New Complex(position.Real() + stepX, MaxImaginary)
        Next

        ' A cancelled run clears the flag but keeps CurrentColumn so the next call continues
        ' there. A finished run resets CurrentColumn to 0 so the next call draws a fresh image.
        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If
    End Sub

    ''' <summary>
    ''' Colour-map variant with a direct start. Each sample begins at RootLocator.Evaluate's result
    ''' and takes the Chebyshev-form step f/f′·(1 + f·f″/(2f′²)), not the Halley quotient of
    ''' RenderHalleyPointTrace. It is coloured by iteration count through Palette, with no
    ''' MapToPixel test.
    ''' </summary>
    Private Sub RenderHalleyColorMap()
        'Contador de iteraciones
        Dim iterations As Integer = 0

        'Step/Pixel
        Dim stepX As Double
        Dim stepY As Double
        ' As in every renderer here, dividing by size − 1 puts the last column exactly on MaxReal
        ' and the last row on MinImaginary.
        stepX = (MaxReal - MinReal) / (Canvas.Width - 1)
        stepY = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)

        'Movimiento horizontal y vertical y la consiguiente posición
        Dim position As Complex
        Dim z As Complex
        Dim delta As Complex

        'Variables para el AA
        Dim red As Double
        Dim green As Double
        Dim blue As Double
        'Cuadrícula de AA
        Dim grid As Integer
        'Step para el interior
        Dim subStepX As Double
        Dim subStepY As Double
        'Punto trasladado
        Dim sample As Complex

        Dim value As Complex
        Dim derivative As Complex
        Dim secondDerivative As Complex

        ' Resuming works because the start column's real part is recomputed from CurrentColumn,
        ' not accumulated from column 0.
        position = New Complex(MinReal + stepX * CurrentColumn, MaxImaginary)
        z = New Complex(position.Real(), position.Imaginary())

        delta = New Complex(0, 0)
        value = New Complex(0, 0)
        derivative = New Complex(0, 0)
        secondDerivative = New Complex(0, 0)

        'Calculo de la antialiasiada
        grid = Samples
        sample = New Complex(0, 0)

        'Salto en la cuadricula
        subStepX = stepX / grid
        ' subStepY is later subtracted because samples, like rows, move from higher to lower
        ' imaginary values.
        subStepY = stepY / grid
        'Iniciamos a cero
        red = 0
        green = 0
        blue = 0

        Dim pixelColor As Color

        For i As Integer = CurrentColumn To Canvas.Width - 1
            For j As Integer = 0 To Canvas.Height - 1
                'Iniciamos a cero
                sample = position
                red = 0
                green = 0
                blue = 0

                'AA
                For k As Integer = 0 To grid - 1
                    For l As Integer = 0 To grid - 1
                        ' DoEvents runs per sample, so with grid 4 a 600-row column pumps messages
                        ' 9,600 times. Stop requests still act only at the per-column cancel
                        ' check.
                        My.Application.DoEvents()
                        'Obtenemos la posicion en la cuadricula
                        z = RootLocator.Evaluate(Roots, sample)

                        'Iniciamos el contador de iteraciones
                        iterations = 0
                        ' The start here is RootLocator.Evaluate's own result;
                        ' RenderHalleyColorMapWrapped differs from this method only by inverting
                        ' it. Without a hit test, the loop ends only on a step with |delta|² at or
                        ' below about 1e−7 or at the MaxIterations limit.
                        Do
                            iterations += 1
                            If iterations > MaxIterations Then
                                iterations -= 1
                                Exit Do
                            End If

                            value = Complex.Power(z, Exponent) - Complex.One()

                            derivative = Complex.Power(z, Exponent - 1) * New Complex(Exponent, 0)
                            secondDerivative = Complex.Power(z, Exponent - 2) * New Complex(Exponent * (Exponent - 1), 0)
                            ' For Exponent 3 at z = 2 this step is 7/12·(1 + 84/288) ≈ 0.753, so z
                            ' moves to about 1.247. That lies between the Newton result 1.417 and
                            ' the Halley result 1.176.
                            delta = value / derivative * (New Complex(1, 0) + value * secondDerivative / (New Complex(2, 0) * Complex.Power(derivative, 2))) * Relaxation + Offset
                            'Nueva iteración
                            z -= delta
                        Loop While delta.Modulus() ^ 2 > 1.0000000116860974E-07

                        'Conversion of colors
                        If iterations = MaxIterations AndAlso UseInteriorColor Then
                            ' A sample that never met the threshold, or met it on exactly the last
                            ' allowed pass, takes InteriorColor when UseInteriorColor is on;
                            ' otherwise it uses the palette.
                            red += (InteriorColor.R / 255) ^ 2.2
                            green += (InteriorColor.G / 255) ^ 2.2
                            blue += (InteriorColor.B / 255) ^ 2.2
                        Else
                            ' The palette index is iterations Mod the palette size; for example,
                            ' 16 colours and 37 iterations give index 5. GetWrappedColor also
                            ' receives PaletteOffset, and the palette must hold at least one
                            ' colour for the Mod to be defined.
                            pixelColor = ColorPalettes.GetWrappedColor(Palette.GetColors(), iterations Mod Palette.GetCount(), PaletteOffset)
                            red += (pixelColor.R / 255) ^ 2.2
                            green += (pixelColor.G / 255) ^ 2.2
                            blue += (pixelColor.B / 255) ^ 2.2
                        End If

                        'Actualizamos la variable
                        sample = New Complex(sample.Real(), sample.Imaginary() - subStepY)
                    Next
                    'Nos movemos
                    sample = New Complex(sample.Real() + subStepX, position.Imaginary())
                Next

                ' Dividing by grid² (9 for grid 3) gives every sample equal weight in the pixel.
                red /= grid ^ 2
                green /= grid ^ 2
                blue /= grid ^ 2

                ' Converting back with the 1/2.2 power undoes the linearisation applied to each
                ' sample.
                red = red ^ (1 / 2.2) * 255
                green = green ^ (1 / 2.2) * 255
                blue = blue ^ (1 / 2.2) * 255

                ' The pixel is written at once, so a refresh mid-render shows every finished
                ' column.
                Canvas.SetPixel(i, j, Color.FromArgb(CInt(red), CInt(green), CInt(blue)))
                position = New Complex(position.Real(), position.Imaginary() - stepY)
            Next

            'Avance de fila
            CurrentColumn = i + 1

            ' The percentage counts finished columns, so the last column reports exactly 100.
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            'Cambiamos el texto de la barra de título
            Me.Text = Join(StatusParts, StringDecoder.GetText(-671535689))

            'Avance opcional
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            ' Cancellation is seen only here, once per column.
            If CancelRequested Then Exit For
            'Regresamos al principio y avanzamos de columnas
            position = New Complex(position.Real() + stepX, MaxImaginary)
        Next

        ' Keeping CurrentColumn on cancel and zeroing it on completion decides whether the next
        ' call resumes or restarts.
        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If
    End Sub

    ''' <summary>
    ''' Identical to RenderHalleyColorMap except that each sample starts from the reciprocal of
    ''' RootLocator.Evaluate's result.
    ''' </summary>
    Private Sub RenderHalleyColorMapWrapped()
        'Contador de iteraciones
        Dim iterations As Integer = 0

        'Step/Pixel
        Dim stepX As Double
        Dim stepY As Double
        stepX = (MaxReal - MinReal) / (Canvas.Width - 1)
        stepY = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)

        'Movimiento horizontal y vertical y la consiguiente posición
        Dim position As Complex
        Dim z As Complex
        Dim delta As Complex

        'Variables para el AA
        Dim red As Double
        Dim green As Double
        Dim blue As Double
        'Cuadrícula de AA
        Dim grid As Integer
        'Step para el interior
        Dim subStepX As Double
        Dim subStepY As Double
        'Punto trasladado
        Dim sample As Complex

        Dim value As Complex
        Dim derivative As Complex
        Dim secondDerivative As Complex

        ' Starting at MinReal + stepX·CurrentColumn lets a cancelled image continue at its next
        ' unfinished column.
        position = New Complex(MinReal + stepX * CurrentColumn, MaxImaginary)
        z = New Complex(position.Real(), position.Imaginary())

        delta = New Complex(0, 0)
        value = New Complex(0, 0)
        derivative = New Complex(0, 0)
        secondDerivative = New Complex(0, 0)

        'Calculo de la antialiasiada
        grid = Samples
        sample = New Complex(0, 0)

        'Salto en la cuadricula
        subStepX = stepX / grid
        subStepY = stepY / grid
        'Iniciamos a cero
        red = 0
        green = 0
        blue = 0

        Dim pixelColor As Color

        ' Only columns from CurrentColumn onward are drawn; earlier columns keep whatever Canvas
        ' already holds.
        For i As Integer = CurrentColumn To Canvas.Width - 1
            For j As Integer = 0 To Canvas.Height - 1
                'Iniciamos a cero
                sample = position
                red = 0
                green = 0
                blue = 0

                'AA
                For k As Integer = 0 To grid - 1
                    For l As Integer = 0 To grid - 1
                        ' After the message pump, Complex.Invert is applied to
                        ' RootLocator.Evaluate's result before iterating; that inversion is this
                        ' method's only difference from RenderHalleyColorMap.
                        My.Application.DoEvents()
                        'Obtenemos la posicion en la cuadricula
                        z = Complex.Invert(RootLocator.Evaluate(Roots, sample))

                        'Iniciamos el contador de iteraciones
                        iterations = 0
                        Do
                            iterations += 1
                            ' Leaving through this branch fixes iterations at MaxIterations, the
                            ' value the interior test below looks for.
                            If iterations > MaxIterations Then
                                iterations -= 1
                                Exit Do
                            End If

                            value = Complex.Power(z, Exponent) - Complex.One()

                            derivative = Complex.Power(z, Exponent - 1) * New Complex(Exponent, 0)
                            secondDerivative = Complex.Power(z, Exponent - 2) * New Complex(Exponent * (Exponent - 1), 0)
                            ' Relaxation scales the Chebyshev-form step, and Offset is added after
                            ' scaling, so a nonzero Offset keeps delta from shrinking to zero.
                            delta = value / derivative * (New Complex(1, 0) + value * secondDerivative / (New Complex(2, 0) * Complex.Power(derivative, 2))) * Relaxation + Offset
                            'Nueva iteración
                            z -= delta
                        Loop While delta.Modulus() ^ 2 > 1.0000000116860974E-07

                        'Conversion of colors
                        If iterations = MaxIterations AndAlso UseInteriorColor Then
                            red += (InteriorColor.R / 255) ^ 2.2
                            green += (InteriorColor.G / 255) ^ 2.2
                            blue += (InteriorColor.B / 255) ^ 2.2
                        Else
                            ' Iteration counts wrap around the palette; with 8 colours, 3 and 11
                            ' iterations share a colour.
                            pixelColor = ColorPalettes.GetWrappedColor(Palette.GetColors(), iterations Mod Palette.GetCount(), PaletteOffset)
                            red += (pixelColor.R / 255) ^ 2.2
                            green += (pixelColor.G / 255) ^ 2.2
                            blue += (pixelColor.B / 255) ^ 2.2
                        End If

                        'Actualizamos la variable
                        sample = New Complex(sample.Real(), sample.Imaginary() - subStepY)
                    Next
                    'Nos movemos
                    sample = New Complex(sample.Real() + subStepX, position.Imaginary())
                Next

                red /= grid ^ 2
                green /= grid ^ 2
                blue /= grid ^ 2

                ' An average of about 0.2195 comes back as about 0.502, that is 128.
                red = red ^ (1 / 2.2) * 255
                green = green ^ (1 / 2.2) * 255
                blue = blue ^ (1 / 2.2) * 255

                Canvas.SetPixel(i, j, Color.FromArgb(CInt(red), CInt(green), CInt(blue)))
                position = New Complex(position.Real(), position.Imaginary() - stepY)
            Next

            'Avance de fila
            CurrentColumn = i + 1

            ' Progress reaches 100 exactly when the last column finishes, since CurrentColumn then
            ' equals Width.
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            'Cambiamos el texto de la barra de título
            Me.Text = Join(StatusParts, StringDecoder.GetText(-671535689))

            'Avance opcional
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            ' CurrentColumn already points at the first undrawn column when this exit is taken.
            If CancelRequested Then Exit For
            'Regresamos al principio y avanzamos de columnas
            position = New Complex(position.Real() + stepX, MaxImaginary)
        Next

        ' The flag is cleared here so the next call does not stop after its first column.
        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If
    End Sub

    ''' <summary>
    ''' Point-trace variant with an inverted start. It uses the Chebyshev-form step of
    ''' RenderHalleyColorMap, not the bare f/f′ of RenderNewtonColorMap. Each sample ends early once
    ''' MapToPixel reports a pixel and is coloured through GetPixelColor.
    ''' RenderNewtonPointTraceDirect is the same without the inversion.
    ''' </summary>
    Private Sub RenderNewtonPointTrace()
        'Contador de iteraciones
        Dim iterations As Integer = 0

        'Step/Pixel
        Dim stepX As Double
        Dim stepY As Double
        ' With MinImaginary −1.5, MaxImaginary 1.5 and Height 301, stepY is 0.01 and row j sits at
        ' 1.5 − 0.01·j.
        stepX = (MaxReal - MinReal) / (Canvas.Width - 1)
        stepY = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)

        'Movimiento horizontal, vertical, y la consiguiente posición
        Dim position As Complex
        Dim z As Complex
        Dim delta As Complex

        'Variables para el AA
        Dim red As Double
        Dim green As Double
        Dim blue As Double
        'Cuadrícula de AA
        Dim grid As Integer
        'Step para el interior
        Dim subStepX As Double
        Dim subStepY As Double
        'Punto trasladado
        Dim sample As Complex

        Dim value As Complex
        Dim derivative As Complex
        Dim secondDerivative As Complex

        position = New Complex(MinReal + stepX * CurrentColumn, MaxImaginary)
        z = New Complex(position.Real(), position.Imaginary())

        delta = New Complex(0, 0)
        value = New Complex(0, 0)
        derivative = New Complex(0, 0)
        secondDerivative = New Complex(0, 0)

        'Calculo de la antialiasiada
        grid = Samples
        sample = New Complex(0, 0)

        'Salto en la cuadricula
        subStepX = stepX / grid
        subStepY = stepY / grid
        'Iniciamos a cero
        red = 0
        green = 0
        blue = 0

        ' One hit value serves all samples of the render and is reset before each.
        Dim hit As New Point(-1, 0)
        Dim pixelColor As Color = Color.Black

        For i As Integer = CurrentColumn To Canvas.Width - 1
            For j As Integer = 0 To Canvas.Height - 1
                'Iniciamos a cero
                sample = position
                red = 0
                green = 0
                blue = 0

                'AA
                For k As Integer = 0 To grid - 1
                    For l As Integer = 0 To grid - 1
                        ' Each sample pumps UI messages, then starts from the reciprocal of
                        ' RootLocator.Evaluate's result.
                        My.Application.DoEvents()
                        'Obtenemos la posicion en la cuadricula
                        z = Complex.Invert(RootLocator.Evaluate(Roots, sample))

                        'Iniciamos el contador de iteraciones
                        iterations = 0
                        ' The reset stops the previous sample's hit from reaching GetPixelColor
                        ' when MaxIterations is below 1 and the loop exits before MapToPixel runs.
                        hit.X = -1
                        ' The loop stops on whichever comes first: a step with |delta|² at or
                        ' below about 1e−7, a MapToPixel result whose X is not −1, or the
                        ' MaxIterations limit.
                        Do
                            iterations += 1
                            If iterations > MaxIterations Then
                                iterations -= 1
                                Exit Do
                            End If

                            value = Complex.Power(z, Exponent) - Complex.One()

                            derivative = Complex.Power(z, Exponent - 1) * New Complex(Exponent, 0)
                            secondDerivative = Complex.Power(z, Exponent - 2) * New Complex(Exponent * (Exponent - 1), 0)
                            ' At z = 2 with Exponent 3 this step is about 0.753, against 0.583 for
                            ' the plain quotient f/f′.
                            delta = value / derivative * (New Complex(1, 0) + value * secondDerivative / (New Complex(2, 0) * Complex.Power(derivative, 2))) * Relaxation + Offset
                            'Nueva iteración
                            z -= delta
                            'Buscamos el corte con los ejes. Si está entre [0 e ImagenMax]
                            hit = MapToPixel(z)
                        Loop While delta.Modulus() ^ 2 > 1.0000000116860974E-07 AndAlso hit.X = -1

                        'Conversion of colors
                        If iterations = MaxIterations AndAlso UseInteriorColor Then
                            red += (InteriorColor.R / 255) ^ 2.2
                            green += (InteriorColor.G / 255) ^ 2.2
                            blue += (InteriorColor.B / 255) ^ 2.2
                        Else
                            ' Samples that converged without reaching a pixel pass X = −1 here
                            ' together with their count.
                            pixelColor = GetPixelColor(hit, iterations)
                            red += (pixelColor.R / 255) ^ 2.2
                            green += (pixelColor.G / 255) ^ 2.2
                            blue += (pixelColor.B / 255) ^ 2.2
                        End If

                        'Actualizamos la variable
                        sample = New Complex(sample.Real(), sample.Imaginary() - subStepY)
                    Next
                    'Nos movemos
                    sample = New Complex(sample.Real() + subStepX, position.Imaginary())
                Next

                ' Averaging happens in linear light, as in the other renderers.
                red /= grid ^ 2
                green /= grid ^ 2
                blue /= grid ^ 2

                red = red ^ (1 / 2.2) * 255
                green = green ^ (1 / 2.2) * 255
                blue = blue ^ (1 / 2.2) * 255

                Canvas.SetPixel(i, j, Color.FromArgb(CInt(red), CInt(green), CInt(blue)))
                position = New Complex(position.Real(), position.Imaginary() - stepY)
            Next

            'Avance de fila
            CurrentColumn = i + 1

            ' The title reflects progress after every finished column.
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            'Cambiamos el texto de la barra de título
            Me.Text = Join(StatusParts, StringDecoder.GetText(-671535689))

            'Avances opcionales
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            'Regresamos al principio y avanzamos de columnas
            position = New Complex(position.Real() + stepX, MaxImaginary)
        Next

        ' A cancelled call leaves CurrentColumn at the next column for resuming.
        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If
    End Sub

    ''' <summary>
    ''' Same as RenderNewtonPointTrace except that each sample starts directly from
    ''' RootLocator.Evaluate's result instead of its reciprocal.
    ''' </summary>
    Private Sub RenderNewtonPointTraceDirect()
        'Contador de iteraciones
        Dim iterations As Integer = 0

        'Step/Pixel
        Dim stepX As Double
        Dim stepY As Double
        stepX = (MaxReal - MinReal) / (Canvas.Width - 1)
        stepY = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)

        'Movimiento horizontal y vertical y la consiguiente posición
        Dim position As Complex
        Dim z As Complex
        Dim delta As Complex

        'Variables para el AA
        Dim red As Double
        Dim green As Double
        Dim blue As Double
        'Cuadrícula de AA
        Dim grid As Integer
        'Step para el interior
        Dim subStepX As Double
        Dim subStepY As Double
        'Punto trasladado
        Dim sample As Complex

        Dim value As Complex
        Dim derivative As Complex
        Dim secondDerivative As Complex

        ' The first column's position is derived from CurrentColumn so the render can resume.
        position = New Complex(MinReal + stepX * CurrentColumn, MaxImaginary)
        z = New Complex(position.Real(), position.Imaginary())

        delta = New Complex(0, 0)
        value = New Complex(0, 0)
        derivative = New Complex(0, 0)
        secondDerivative = New Complex(0, 0)

        'Calculo de la antialiasiada
        grid = Samples
        sample = New Complex(0, 0)

        'Salto en la cuadricula
        subStepX = stepX / grid
        subStepY = stepY / grid
        'Iniciamos a cero
        red = 0
        green = 0
        blue = 0

        Dim hit As New Point(-1, 0)
        Dim pixelColor As Color = Color.Black

        For i As Integer = CurrentColumn To Canvas.Width - 1
            For j As Integer = 0 To Canvas.Height - 1
                'Iniciamos a cero
                sample = position
                red = 0
                green = 0
                blue = 0

                'AA
                For k As Integer = 0 To grid - 1
                    For l As Integer = 0 To grid - 1
                        ' Per sample, UI messages are pumped and the start is
                        ' RootLocator.Evaluate's result, not inverted.
                        My.Application.DoEvents()
                        'Obtenemos la posicion en la cuadricula
                        z = RootLocator.Evaluate(Roots, sample)

                        'Iniciamos el contador de iteraciones
                        iterations = 0
                        ' X = −1 marks no hit yet for this sample.
                        hit.X = -1
                        Do
                            iterations += 1
                            If iterations > MaxIterations Then
                                iterations -= 1
                                Exit Do
                            End If

                            value = Complex.Power(z, Exponent) - Complex.One()

                            derivative = Complex.Power(z, Exponent - 1) * New Complex(Exponent, 0)
                            secondDerivative = Complex.Power(z, Exponent - 2) * New Complex(Exponent * (Exponent - 1), 0)
                            ' With Relaxation 1 and Offset 0 the update is z − f/f′·(1 +
                            ' f·f″/(2f′²)).
                            delta = value / derivative * (New Complex(1, 0) + value * secondDerivative / (New Complex(2, 0) * Complex.Power(derivative, 2))) * Relaxation + Offset
                            'Nueva iteración
                            z -= delta
                            'Buscamos el corte con los ejes. Si está entre [0 e ImagenMax]
                            hit = MapToPixel(z)
                        Loop While delta.Modulus() ^ 2 > 1.0000000116860974E-07 AndAlso hit.X = -1

                        'Conversion of colors
                        If iterations = MaxIterations AndAlso UseInteriorColor Then
                            ' Interior colour is used only for samples still counting at
                            ' MaxIterations.
                            red += (InteriorColor.R / 255) ^ 2.2
                            green += (InteriorColor.G / 255) ^ 2.2
                            blue += (InteriorColor.B / 255) ^ 2.2
                        Else
                            ' The colour depends on both where the orbit landed and how many steps
                            ' it took.
                            pixelColor = GetPixelColor(hit, iterations)
                            red += (pixelColor.R / 255) ^ 2.2
                            green += (pixelColor.G / 255) ^ 2.2
                            blue += (pixelColor.B / 255) ^ 2.2
                        End If

                        'Actualizamos la variable
                        sample = New Complex(sample.Real(), sample.Imaginary() - subStepY)
                    Next
                    'Nos movemos
                    sample = New Complex(sample.Real() + subStepX, position.Imaginary())
                Next

                red /= grid ^ 2
                green /= grid ^ 2
                blue /= grid ^ 2

                red = red ^ (1 / 2.2) * 255
                green = green ^ (1 / 2.2) * 255
                blue = blue ^ (1 / 2.2) * 255

                Canvas.SetPixel(i, j, Color.FromArgb(CInt(red), CInt(green), CInt(blue)))
                position = New Complex(position.Real(), position.Imaginary() - stepY)
            Next

            'Avance de fila
            CurrentColumn = i + 1

            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            'Cambiamos el texto de la barra de título
            Me.Text = Join(StatusParts, StringDecoder.GetText(-671535689))

            'Avances opcionales
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            ' A cancel takes effect only between columns.
            If CancelRequested Then Exit For
            'Regresamos al principio y avanzamos de columnas
            position = New Complex(position.Real() + stepX, MaxImaginary)
        Next

        ' The outcome here picks whether the next call resumes or restarts at column 0.
        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If
    End Sub

    ''' <summary>
    ''' Same as RenderHalleyPointTrace except for a direct start. Samples begin at
    ''' RootLocator.Evaluate's result, take the Halley quotient 2·f·f′/(2f′² − f·f″) and stop on a
    ''' MapToPixel hit.
    ''' </summary>
    Private Sub RenderHalleyPointTraceDirect()
        'Contador de iteraciones
        Dim iterations As Integer = 0

        'Step/Pixel
        Dim stepX As Double
        Dim stepY As Double
        stepX = (MaxReal - MinReal) / (Canvas.Width - 1)
        stepY = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)

        'Movimiento horizontal y vertical y la consiguiente posición
        Dim position As Complex
        Dim z As Complex
        Dim delta As Complex

        'Variables para el AA
        Dim red As Double
        Dim green As Double
        Dim blue As Double
        'Cuadrícula de AA
        Dim grid As Integer
        'Step para el interior
        Dim subStepX As Double
        Dim subStepY As Double
        'Punto trasladado
        Dim sample As Complex

        Dim value As Complex
        Dim derivative As Complex
        Dim secondDerivative As Complex

        ' The top of the first unfinished column is the starting point.
        position = New Complex(MinReal + stepX * CurrentColumn, MaxImaginary)
        z = New Complex(position.Real(), position.Imaginary())

        delta = New Complex(0, 0)
        value = New Complex(0, 0)
        derivative = New Complex(0, 0)
        secondDerivative = New Complex(0, 0)

        'Calculo de la antialiasiada
        grid = Samples
        sample = New Complex(0, 0)

        'Salto en la cuadricula
        subStepX = stepX / grid
        subStepY = stepY / grid
        'Iniciamos a cero
        red = 0
        green = 0
        blue = 0

        Dim hit As New Point(-1, 0)
        Dim pixelColor As Color = Color.Black

        For i As Integer = CurrentColumn To Canvas.Width - 1
            For j As Integer = 0 To Canvas.Height - 1
                'Iniciamos a cero
                sample = position
                red = 0
                green = 0
                blue = 0

                'AA
                For k As Integer = 0 To grid - 1
                    For l As Integer = 0 To grid - 1
                        ' Messages are pumped, then the sample starts at RootLocator.Evaluate's
                        ' result without inversion.
                        My.Application.DoEvents()
                        'Obtenemos la posicion en la cuadricula
                        z = RootLocator.Evaluate(Roots, sample)

                        'Iniciamos el contador de iteraciones
                        iterations = 0
                        ' The hit marker is cleared so each sample's trace starts unhit.
                        hit.X = -1
                        Do
                            iterations += 1
                            If iterations > MaxIterations Then
                                iterations -= 1
                                Exit Do
                            End If

                            value = Complex.Power(z, Exponent) - Complex.One()

                            derivative = Complex.Power(z, Exponent - 1) * New Complex(Exponent, 0)
                            ' In the Halley quotient below, as f approaches 0 near a root the f·f″
                            ' term vanishes and the step tends to the Newton step f/f′.
                            secondDerivative = Complex.Power(z, Exponent - 2) * New Complex(Exponent * (Exponent - 1), 0)
                            'Fórmula de Halley
                            delta = value * derivative * New Complex(2, 0) / (Complex.Power(derivative, 2) * New Complex(2, 0) - value * secondDerivative) * Relaxation + Offset
                            'Nueva iteración
                            z -= delta
                            'Buscamos el corte con los ejes. Si está entre [0 e ImagenMax]
                            hit = MapToPixel(z)
                        Loop While delta.Modulus() ^ 2 > 1.0000000116860974E-07 AndAlso hit.X = -1

                        'Conversion of colors
                        If iterations = MaxIterations AndAlso UseInteriorColor Then
                            red += (InteriorColor.R / 255) ^ 2.2
                            green += (InteriorColor.G / 255) ^ 2.2
                            blue += (InteriorColor.B / 255) ^ 2.2
                        Else
                            ' GetPixelColor sees X = −1 for samples that converged off every
                            ' pixel.
                            pixelColor = GetPixelColor(hit, iterations)
                            red += (pixelColor.R / 255) ^ 2.2
                            green += (pixelColor.G / 255) ^ 2.2
                            blue += (pixelColor.B / 255) ^ 2.2
                        End If

                        'Actualizamos la variable
                        sample = New Complex(sample.Real(), sample.Imaginary() - subStepY)
                    Next
                    'Nos movemos
                    sample = New Complex(sample.Real() + subStepX, position.Imaginary())
                Next

                ' The linear sums become a mean over grid² samples.
                red /= grid ^ 2
                green /= grid ^ 2
                blue /= grid ^ 2

                red = red ^ (1 / 2.2) * 255
                green = green ^ (1 / 2.2) * 255
                blue = blue ^ (1 / 2.2) * 255

                ' Rows advance downward by stepY.
                Canvas.SetPixel(i, j, Color.FromArgb(CInt(red), CInt(green), CInt(blue)))
                position = New Complex(position.Real(), position.Imaginary() - stepY)
            Next

            'Avance de fila
            CurrentColumn = i + 1

            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            'Cambiamos el texto de la barra de título
            Me.Text = Join(StatusParts, StringDecoder.GetText(-671535689))

            'Avances opcionales
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            ' Stopping here keeps progress at a column boundary.
            If CancelRequested Then Exit For
            'Regresamos al principio y avanzamos de columnas
            position = New Complex(position.Real() + stepX, MaxImaginary)
        Next

        ' Resetting CurrentColumn only on completion keeps partial renders resumable.
        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If
    End Sub

    ''' <summary>
    ''' Plain Newton colour-map variant: direct start, step f/f′ with no second derivative, palette
    ''' colouring by iteration count and no MapToPixel test.
    ''' </summary>
    Private Sub RenderNewtonColorMap()
        'Contador de iteraciones
        Dim iterations As Integer = 0

        'Step/Pixel
        Dim stepX As Double
        Dim stepY As Double
        stepX = (MaxReal - MinReal) / (Canvas.Width - 1)
        stepY = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)

        'Movimiento horizontal y vertical y la consiguiente posición
        Dim position As Complex
        Dim z As Complex
        Dim delta As Complex

        'Variables para el AA
        Dim red As Double
        Dim green As Double
        Dim blue As Double
        'Cuadrícula de AA
        Dim grid As Integer
        'Step para el interior
        Dim subStepX As Double
        Dim subStepY As Double
        'Punto trasladado
        Dim sample As Complex

        Dim value As Complex
        Dim derivative As Complex

        ' Resumption starts from the real part for CurrentColumn.
        position = New Complex(MinReal + stepX * CurrentColumn, MaxImaginary)
        z = New Complex(position.Real(), position.Imaginary())

        delta = New Complex(0, 0)
        value = New Complex(0, 0)
        derivative = New Complex(0, 0)

        'Calculo de la antialiasiada
        grid = Samples
        sample = New Complex(0, 0)

        'Salto en la cuadricula
        subStepX = stepX / grid
        subStepY = stepY / grid
        'Iniciamos a cero
        red = 0
        green = 0
        blue = 0

        Dim pixelColor As Color

        For i As Integer = CurrentColumn To Canvas.Width - 1
            For j As Integer = 0 To Canvas.Height - 1
                'Iniciamos a cero
                sample = position
                red = 0
                green = 0
                blue = 0

                'AA
                For k As Integer = 0 To grid - 1
                    For l As Integer = 0 To grid - 1
                        ' Each sample pumps messages, then starts at RootLocator.Evaluate's
                        ' result.
                        My.Application.DoEvents()
                        'Obtenemos la posicion en la cuadricula
                        z = RootLocator.Evaluate(Roots, sample)

                        'Iniciamos el contador de iteraciones
                        iterations = 0
                        ' Only step size and MaxIterations end this loop.
                        Do
                            iterations += 1
                            If iterations > MaxIterations Then
                                iterations -= 1
                                Exit Do
                            End If

                            value = Complex.Power(z, Exponent) - Complex.One()

                            ' The Newton step is f/f′. For Exponent 3 at z = 2 that is 7/12 ≈
                            ' 0.583, so z moves to about 1.417. With Offset 0 the step shrinks as
                            ' z nears a root of z^Exponent = 1, ending the loop once |delta|²
                            ' falls to about 1e−7.
                            derivative = Complex.Power(z, Exponent - 1) * New Complex(Exponent, 0)
                            'Fórmula de Newton
                            delta = value / derivative * Relaxation + Offset
                            'Nueva iteración
                            z -= delta
                        Loop While delta.Modulus() ^ 2 > 1.0000000116860974E-07

                        'Conversion of colors
                        If iterations = MaxIterations AndAlso UseInteriorColor Then
                            red += (InteriorColor.R / 255) ^ 2.2
                            green += (InteriorColor.G / 255) ^ 2.2
                            blue += (InteriorColor.B / 255) ^ 2.2
                        Else
                            ' The palette is indexed by iteration count modulo its size, offset by
                            ' PaletteOffset inside GetWrappedColor.
                            pixelColor = ColorPalettes.GetWrappedColor(Palette.GetColors(), iterations Mod Palette.GetCount(), PaletteOffset)
                            red += (pixelColor.R / 255) ^ 2.2
                            green += (pixelColor.G / 255) ^ 2.2
                            blue += (pixelColor.B / 255) ^ 2.2
                        End If

                        'Actualizamos la variable
                        sample = New Complex(sample.Real(), sample.Imaginary() - subStepY)
                    Next
                    'Nos movemos
                    sample = New Complex(sample.Real() + subStepX, position.Imaginary())
                Next

                ' Dividing by grid² averages the samples in linear light.
                red /= grid ^ 2
                green /= grid ^ 2
                blue /= grid ^ 2

                ' The 1/2.2 power maps the average back to display values up to 255.
                red = red ^ (1 / 2.2) * 255
                green = green ^ (1 / 2.2) * 255
                blue = blue ^ (1 / 2.2) * 255

                ' Canvas receives the finished pixel before the next row begins.
                Canvas.SetPixel(i, j, Color.FromArgb(CInt(red), CInt(green), CInt(blue)))
                position = New Complex(position.Real(), position.Imaginary() - stepY)
            Next

            'Avance de fila
            CurrentColumn = i + 1

            ' The progress slot is rewritten and the title rebuilt once per column.
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            'Cambiamos el texto de la barra de título
            Me.Text = Join(StatusParts, StringDecoder.GetText(-671535689))

            'Avance opcional
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            ' A cancel request stops the render after this column.
            If CancelRequested Then Exit For
            'Regresamos al principio y avanzamos de columnas
            position = New Complex(position.Real() + stepX, MaxImaginary)
        Next

        ' A cancel keeps CurrentColumn for resuming; completion sets it back to 0.
        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If
    End Sub

End Class
