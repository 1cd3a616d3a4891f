' Renders fractal images into Canvas one column at a time. Six methods apply iterative steps built
' from f(T) = T^Exponent − 1 and its first two derivatives, and one applies escape-time iteration;
' all seven share the same skeleton. Each pixel maps to a complex point that starts at MinReal and
' MaxImaginary and moves right by a column step and down by a row step. Each pixel takes Samples ×
' Samples subsamples, colours each from InteriorColor, GetPixelColor or the palette, and averages
' them with a 2.2 gamma before SetPixel. Progress is kept in the shared CurrentColumn field: each
' finished column advances it, a cancel leaves it in place so the next call resumes there, and a
' completed pass resets it to 0.
Partial Friend NotInheritable Class FractalForm
    Inherits Form

#Region "Algoritmi scrittura"

    ''' <summary>
    ''' Each subsample starts from Complex.Invert of RootLocator.Evaluate and repeatedly subtracts a
    ''' relaxed step. It stops when the step is tiny, when MapToPixel places T on a pixel, or when
    ''' the iteration cap is passed. The only difference from RenderNewtonQuadraticPlain is that
    ''' Complex.Invert call.
    ''' </summary>
    Private Sub RenderNewtonQuadratic()
        Dim per As Integer
        Dim a, b As Integer

        ' Real-axis width of one pixel. Dividing by Width − 1 puts column 0 on MinReal and the
        ' last column on MaxReal; for −2 to 2 on a 401-pixel canvas it is 0.01.
        Dim PointZoomRatX As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim PointZoomRatY As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)

        ' Starts at CurrentColumn rather than 0, so a render cancelled earlier resumes where it
        ' stopped. The imaginary part starts at MaxImaginary because row 0 is the top of the
        ' image.
        Dim I As New Complex(MinReal + PointZoomRatX * CurrentColumn, MaxImaginary)
        Dim z, c, Momentum, T, Presley, Dom As New Complex(0, 0)
        Dim Supersample As Integer = CInt(Samples)
        ' Subsample spacing. With Samples 2 and a pixel width of 0.01, subsamples sit 0 and 0.005
        ' from the pixel's top-left point, so the grid starts at the corner rather than the
        ' centre.
        Dim IncrReal As Double = PointZoomRatX / Supersample
        Dim IncrImm As Double = PointZoomRatY / Supersample
        Dim r_Renamed As Double = 0
        Dim m_Renamed As Double = 0
        Dim s_Renamed As Double = 0
        Dim ultimo As New Point(-1, 0)
        Dim paint1 As New Drawing.Color

        paint1 = Color.Black

        For a = CurrentColumn To Canvas.Width - 1
            For b = 0 To Canvas.Height - 1
                Presley = I
                r_Renamed = 0
                m_Renamed = 0
                s_Renamed = 0
                For rx As Integer = 0 To Supersample - 1
                    For ry As Integer = 0 To Supersample - 1
                        ' Runs once per subsample, so the form keeps handling messages, including
                        ' a cancel request, during long renders.
                        My.Application.DoEvents()

                        T = Complex.Invert(RootLocator.Evaluate(Roots, Presley))
                        ' The iteration count and the X = −1 marker, which means no pixel has been
                        ' hit yet, are reset for every subsample.
                        per = 0
                        ultimo.X = -1
                        ' The loop ends when the squared step length drops below a fixed
                        ' threshold, when MapToPixel returns X other than −1, or when the cap is
                        ' passed.
                        Do
                            per += 1
                            ' On passing the cap, per is stepped back, so it equals MaxIterations
                            ' when the cap stopped the loop. A subsample that converges on the
                            ' last allowed step also ends with that value.
                            If per > MaxIterations Then
                                per -= 1
                                Exit Do
                            End If
                            ' z, c and Momentum are f(T), f'(T) and f''(T). With Exponent 3 and T
                            ' = 2 they are 7, 12 and 12, and the step below is 168 / 204 ≈ 0.82,
                            ' moving T to about 1.18.
                            z = Complex.Pow(T, Exponent) - Complex.One
                            c = Complex.Pow(T, Exponent - 1.0) * New Complex(Exponent, 0)
                            Momentum = Complex.Pow(T, Exponent - 2.0) * New Complex(Exponent * (Exponent - 1.0), 0)
                            ' The step is 2·z·c / (2·c² − z·Momentum), scaled by the complex
                            ' Relaxation; a Relaxation of 1 leaves it unscaled. Momentum carries
                            ' the factor Exponent·(Exponent − 1), for example 6 when Exponent is 3.
                            Dom = z * c * New Complex(2, 0) / (Complex.Pow(c, 2) * New Complex(2, 0) - (z * Momentum)) * Relaxation
                            T -= Dom
                            ' Converts the new iterate to canvas coordinates. A result with X
                            ' other than −1 ends the loop and is later passed to GetPixelColor.
                            ultimo = MapToPixel(T)
                        Loop While Math.Pow(Dom.Magnitude(), 2.0#) > 1.0000000116860974E-07 AndAlso ultimo.X = -1
                        ' Subsamples that reached the cap take InteriorColor when UseInteriorColor
                        ' is on. Each channel is scaled to 0–1 and raised to 2.2 before it is
                        ' added, so the average is taken in linear light.
                        If per = MaxIterations AndAlso UseInteriorColor Then
                            r_Renamed += (InteriorColor.R / 255) ^ 2.2
                            m_Renamed += (InteriorColor.G / 255) ^ 2.2
                            s_Renamed += (InteriorColor.B / 255) ^ 2.2
                        Else
                            ' The colour depends on where the iterate landed and on its step
                            ' count. If the loop ended by convergence before landing, ultimo still
                            ' has X = −1 here.
                            paint1 = GetPixelColor(ultimo, per)
                            r_Renamed += (paint1.R / 255) ^ 2.2
                            m_Renamed += (paint1.G / 255) ^ 2.2
                            s_Renamed += (paint1.B / 255) ^ 2.2
                        End If
                        ' The next subsample is one IncrImm lower in the same sub-column.
                        Presley = New Complex(Presley.Real(), Presley.Imaginary() - IncrImm)
                    Next
                    ' After a full sub-column, moves right by IncrReal and returns to the pixel's
                    ' top edge.
                    Presley = New Complex(Presley.Real() + IncrReal, I.Imaginary())
                Next
                ' Averages over Supersample² subsamples, then undoes the 2.2 exponent and rescales
                ' to 0–255. Two black and two white subsamples average to 0.5, which becomes about
                ' 186 rather than 128.
                r_Renamed /= Supersample ^ 2
                m_Renamed /= Supersample ^ 2
                s_Renamed /= Supersample ^ 2
                r_Renamed = (r_Renamed ^ (1 / 2.2)) * 255
                m_Renamed = (m_Renamed ^ (1 / 2.2)) * 255
                s_Renamed = (s_Renamed ^ (1 / 2.2)) * 255
                Canvas.SetPixel(a, b, Color.FromArgb(CInt(r_Renamed), CInt(m_Renamed), CInt(s_Renamed)))
                ' The next pixel down lies one full PointZoomRatY lower, independent of the
                ' subsample walk.
                I = New Complex(I.Real(), I.Imaginary() - PointZoomRatY)
            Next
            ' Saved before the cancel check, so a cancelled render keeps every finished column and
            ' restarts at the first unfinished one.
            CurrentColumn = a + 1
            ' Share of columns done, to two decimals: on a 400-pixel canvas, 100 finished columns
            ' show 25.00. It is joined with the other StatusParts into the window title.
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            ' When enabled, the picture box redraws once per column to show partial output.
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            ' Cancellation is checked only between columns, so the column in progress always
            ' finishes first.
            If CancelRequested Then Exit For
            ' The next column is one step right and starts again at the top edge.
            I = New Complex(I.Real() + PointZoomRatX, MaxImaginary)
        Next
        ' A cancel is consumed here and CurrentColumn is kept for resuming. A completed pass
        ' resets it, so the next call starts at the left edge.
        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If
    End Sub

    ''' <summary>
    ''' Follows the same stepping, stopping and colouring as RenderNewtonQuadratic, but uses
    ''' RootLocator.Evaluate's result directly as the starting value.
    ''' </summary>
    Private Sub RenderNewtonQuadraticPlain()
        Dim per As Integer
        Dim a, b As Integer

        Dim PointZoomRatX As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim PointZoomRatY As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim I As New Complex(MinReal + PointZoomRatX * CurrentColumn, MaxImaginary)
        Dim z, c, Momentum, T, Presley, Dom As New Complex(0, 0)
        Dim Supersample As Integer = CInt(Samples)
        Dim IncrReal As Double = PointZoomRatX / Supersample
        Dim IncrImm As Double = PointZoomRatY / Supersample
        Dim r_Renamed As Double = 0
        Dim m_Renamed As Double = 0
        Dim s_Renamed As Double = 0
        Dim ultimo As New Point(-1, 0)
        Dim paint1 As New Drawing.Color

        paint1 = Color.Black

        For a = CurrentColumn To Canvas.Width - 1
            For b = 0 To Canvas.Height - 1
                Presley = I
                r_Renamed = 0
                m_Renamed = 0
                s_Renamed = 0
                For rx As Integer = 0 To Supersample - 1
                    For ry As Integer = 0 To Supersample - 1
                        My.Application.DoEvents()

                        ' The starting value skips Complex.Invert. Everything after this matches
                        ' RenderNewtonQuadratic, so an edit to the step or colouring has to be
                        ' made in both.
                        T = RootLocator.Evaluate(Roots, Presley)

                        per = 0
                        ultimo.X = -1
                        Do
                            per += 1
                            If per > MaxIterations Then
                                per -= 1
                                Exit Do
                            End If
                            z = Complex.Pow(T, Exponent) - Complex.One
                            c = Complex.Pow(T, Exponent - 1.0) * New Complex(Exponent, 0)
                            Momentum = Complex.Pow(T, Exponent - 2.0) * New Complex(Exponent * (Exponent - 1.0), 0)
                            ' Uses the same relaxed step as RenderNewtonQuadratic, based on f, f'
                            ' and f''.
                            Dom = z * c * New Complex(2.0, 0) / (Complex.Pow(c, 2) * New Complex(2.0, 0) - (z * Momentum)) * Relaxation
                            T -= Dom
                            ultimo = MapToPixel(T)
                        Loop While Math.Pow(Dom.Magnitude(), 2.0#) > 1.0000000116860974E-07 AndAlso ultimo.X = -1
                        If per = MaxIterations AndAlso UseInteriorColor Then
                            r_Renamed += (InteriorColor.R / 255) ^ 2.2
                            m_Renamed += (InteriorColor.G / 255) ^ 2.2
                            s_Renamed += (InteriorColor.B / 255) ^ 2.2
                        Else
                            ' When the loop ended by convergence rather than by landing, ultimo
                            ' still has X = −1 when it reaches GetPixelColor.
                            paint1 = GetPixelColor(ultimo, per)
                            r_Renamed += (paint1.R / 255) ^ 2.2
                            m_Renamed += (paint1.G / 255) ^ 2.2
                            s_Renamed += (paint1.B / 255) ^ 2.2
                        End If
                        Presley = New Complex(Presley.Real(), Presley.Imaginary() - IncrImm)
                    Next
                    Presley = New Complex(Presley.Real() + IncrReal, I.Imaginary())
                Next
                r_Renamed /= Supersample ^ 2
                m_Renamed /= Supersample ^ 2
                s_Renamed /= Supersample ^ 2
                r_Renamed = (r_Renamed ^ (1 / 2.2)) * 255
                m_Renamed = (m_Renamed ^ (1 / 2.2)) * 255
                s_Renamed = (s_Renamed ^ (1 / 2.2)) * 255

                Canvas.SetPixel(a, b, Color.FromArgb(CInt(r_Renamed), CInt(m_Renamed), CInt(s_Renamed)))
                I = New Complex(I.Real(), I.Imaginary() - PointZoomRatY)
            Next
            CurrentColumn = a + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            I = New Complex(I.Real() + PointZoomRatX, MaxImaginary)
        Next
        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If
    End Sub

    ''' <summary>
    ''' Uses the step (zq / Z)·(1 + zq·Momentum / (2·Z²))·Relaxation and starts from
    ''' RootLocator.Evaluate without inversion. It never calls MapToPixel, so only step size and the
    ''' iteration cap end the loop. Colours come from the palette by iteration count instead of
    ''' GetPixelColor.
    ''' </summary>
    Private Sub RenderHalleyCubic()
        Dim per As Integer
        Dim a, b As Integer

        Dim PointZoomRatX As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim PointZoomRatY As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim I As New Complex(MinReal + PointZoomRatX * CurrentColumn, MaxImaginary)
        Dim T, Presley, Z, Momentum, zq, Dom As New Complex(0, 0)
        Dim Supersample As Integer = CInt(Samples)
        Dim IncrReal As Double = PointZoomRatX / Supersample
        Dim IncrImm As Double = PointZoomRatY / Supersample
        Dim r_Renamed As Double = 0
        Dim m_Renamed As Double = 0
        Dim s_Renamed As Double = 0
        Dim paint As New Drawing.Color

        For a = CurrentColumn To Canvas.Width - 1
            For b = 0 To Canvas.Height - 1
                Presley = I
                r_Renamed = 0
                m_Renamed = 0
                s_Renamed = 0
                For rx As Integer = 0 To Supersample - 1
                    For ry As Integer = 0 To Supersample - 1
                        My.Application.DoEvents()
                        ' The starting value is used as is; RenderHalleyCubicPlain is the variant
                        ' that inverts it.
                        T = RootLocator.Evaluate(Roots, Presley)
                        per = 0
                        Do
                            per += 1
                            ' As in the other step loops, per is stepped back on passing the cap,
                            ' so it equals MaxIterations exactly when the loop ran to the end.
                            If per > MaxIterations Then
                                per -= 1
                                Exit Do
                            End If
                            ' zq, Z and Momentum are f, f' and f''. For Exponent 3 and T = 2 they
                            ' are 7, 12 and 12, giving a step of 7/12 · (1 + 84/288) ≈ 0.75 and a
                            ' new T near 1.25.
                            zq = Complex.Pow(T, Exponent) - Complex.One
                            Z = Complex.Pow(T, Exponent - 1.0) * New Complex(Exponent, 0)
                            Momentum = Complex.Pow(T, Exponent - 2.0) * New Complex(Exponent * (Exponent - 1.0), 0)
                            Dom = zq / Z * (New Complex(1.0, 0) + (zq * Momentum) / (New Complex(2.0, 0) * Complex.Pow(Z, 2))) * Relaxation
                            T -= Dom
                        Loop While Math.Pow(Dom.Magnitude(), 2.0#) > 1.0000000116860974E-07
                        If per = MaxIterations AndAlso UseInteriorColor Then
                            r_Renamed += (InteriorColor.R / 255) ^ 2.2
                            m_Renamed += (InteriorColor.G / 255) ^ 2.2
                            s_Renamed += (InteriorColor.B / 255) ^ 2.2
                        Else
                            ' The iteration count wraps through the palette. With 10 colours, 23
                            ' iterations selects entry 3, which is passed to GetWrappedColor with
                            ' PaletteOffset.
                            paint = ColorPalettes.GetWrappedColor(Palette.Colors(), per Mod Palette.ColorCount(), PaletteOffset)
                            r_Renamed += (paint.R / 255) ^ 2.2
                            m_Renamed += (paint.G / 255) ^ 2.2
                            s_Renamed += (paint.B / 255) ^ 2.2
                        End If
                        Presley = New Complex(Presley.Real(), Presley.Imaginary() - IncrImm)
                    Next
                    Presley = New Complex(Presley.Real() + IncrReal, I.Imaginary())
                Next
                ' Same linear-light average and 2.2 re-encoding as the other methods; Supersample
                ' ^ 2.0 gives the subsample count.
                r_Renamed /= (Supersample ^ 2.0)
                m_Renamed /= (Supersample ^ 2.0)
                s_Renamed /= (Supersample ^ 2.0)
                r_Renamed = (r_Renamed ^ (1 / 2.2)) * 255
                m_Renamed = (m_Renamed ^ (1 / 2.2)) * 255
                s_Renamed = (s_Renamed ^ (1 / 2.2)) * 255

                Canvas.SetPixel(a, b, Color.FromArgb(CInt(r_Renamed), CInt(m_Renamed), CInt(s_Renamed)))
                I = New Complex(I.Real(), I.Imaginary() - PointZoomRatY)
            Next
            ' Progress is recorded before the cancel check, so a resumed render skips the columns
            ' already done.
            CurrentColumn = a + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            I = New Complex(I.Real() + PointZoomRatX, MaxImaginary)
        Next
        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If
    End Sub

    ''' <summary>
    ''' Identical to RenderHalleyCubic except that the starting value goes through Complex.Invert.
    ''' In this pair the Plain method is the one that inverts, unlike the Newton pairs.
    ''' </summary>
    Private Sub RenderHalleyCubicPlain()
        Dim per As Integer
        Dim a, b As Integer
        Dim PointZoomRatX As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim PointZoomRatY As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim I As New Complex(MinReal + PointZoomRatX * CurrentColumn, MaxImaginary)
        Dim T, Presley, Z, Momentum, zq, Dom As New Complex(0, 0)
        Dim Supersample As Integer = CInt(Samples)
        Dim IncrReal As Double = PointZoomRatX / Supersample
        Dim IncrImm As Double = PointZoomRatY / Supersample
        Dim r_Renamed As Double = 0
        Dim m_Renamed As Double = 0
        Dim s_Renamed As Double = 0
        Dim paint As New Drawing.Color

        For a = CurrentColumn To Canvas.Width - 1
            For b = 0 To Canvas.Height - 1
                Presley = I
                r_Renamed = 0
                m_Renamed = 0
                s_Renamed = 0
                For rx As Integer = 0 To Supersample - 1
                    For ry As Integer = 0 To Supersample - 1
                        My.Application.DoEvents()
                        ' The inverted start is the only line that differs from RenderHalleyCubic.
                        T = Complex.Invert(RootLocator.Evaluate(Roots, Presley))
                        per = 0
                        Do
                            per += 1
                            If per > MaxIterations Then
                                per -= 1
                                Exit Do
                            End If
                            zq = Complex.Pow(T, Exponent) - Complex.One
                            Z = Complex.Pow(T, Exponent - 1.0) * New Complex(Exponent, 0)
                            Momentum = Complex.Pow(T, Exponent - 2.0) * New Complex(Exponent * (Exponent - 1.0), 0)
                            ' The step formula matches RenderHalleyCubic; Relaxation scales the
                            ' whole correction.
                            Dom = zq / Z * (New Complex(1.0, 0) + (zq * Momentum) / (New Complex(2.0, 0) * Complex.Pow(Z, 2))) * Relaxation
                            T -= Dom
                        Loop While Math.Pow(Dom.Magnitude(), 2.0#) > 1.0000000116860974E-07
                        If per = MaxIterations AndAlso UseInteriorColor Then
                            r_Renamed += (InteriorColor.R / 255) ^ 2.2
                            m_Renamed += (InteriorColor.G / 255) ^ 2.2
                            s_Renamed += (InteriorColor.B / 255) ^ 2.2
                        Else
                            ' With no MapToPixel here, colour depends only on the iteration count
                            ' and PaletteOffset.
                            paint = ColorPalettes.GetWrappedColor(Palette.Colors(), per Mod Palette.ColorCount(), PaletteOffset)
                            r_Renamed += (paint.R / 255) ^ 2.2
                            m_Renamed += (paint.G / 255) ^ 2.2
                            s_Renamed += (paint.B / 255) ^ 2.2
                        End If
                        Presley = New Complex(Presley.Real(), Presley.Imaginary() - IncrImm)
                    Next
                    Presley = New Complex(Presley.Real() + IncrReal, I.Imaginary())
                Next
                r_Renamed /= (Supersample ^ 2.0)
                m_Renamed /= (Supersample ^ 2.0)
                s_Renamed /= (Supersample ^ 2.0)
                r_Renamed = (r_Renamed ^ (1 / 2.2)) * 255
                m_Renamed = (m_Renamed ^ (1 / 2.2)) * 255
                s_Renamed = (s_Renamed ^ (1 / 2.2)) * 255
                Canvas.SetPixel(a, b, Color.FromArgb(CInt(r_Renamed), CInt(m_Renamed), CInt(s_Renamed)))
                I = New Complex(I.Real(), I.Imaginary() - PointZoomRatY)
            Next
            CurrentColumn = a + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            I = New Complex(I.Real() + PointZoomRatX, MaxImaginary)
        Next
        ' Same resume rule: a cancel keeps CurrentColumn, and completion resets it to 0.
        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If
    End Sub

    ''' <summary>
    ''' Combines the stopping rules of RenderNewtonQuadratic, including MapToPixel and
    ''' GetPixelColor, with the step formula of RenderHalleyCubic. The start is Complex.Invert of
    ''' RootLocator.Evaluate.
    ''' </summary>
    Private Sub RenderNewtonCubic()
        Dim per As Integer
        Dim a, b As Integer

        Dim PointZoomRatX As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim PointZoomRatY As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim I As New Complex(MinReal + PointZoomRatX * CurrentColumn, MaxImaginary)
        Dim z, c, Momentum, T, Presley, Dom As New Complex(0, 0)
        Dim Supersample As Integer = CInt(Samples)
        Dim IncrReal As Double = PointZoomRatX / Supersample
        Dim IncrImm As Double = PointZoomRatY / Supersample
        Dim r_Renamed As Double = 0
        Dim m_Renamed As Double = 0
        Dim s_Renamed As Double = 0
        Dim ultimo As New Point(-1, 0)
        Dim paint1 As New Drawing.Color

        paint1 = Color.Black

        For a = CurrentColumn To Canvas.Width - 1
            For b = 0 To Canvas.Height - 1
                Presley = I
                r_Renamed = 0
                m_Renamed = 0
                s_Renamed = 0
                For rx As Integer = 0 To Supersample - 1
                    For ry As Integer = 0 To Supersample - 1
                        My.Application.DoEvents()

                        ' Inverted start, as in RenderNewtonQuadratic; RenderNewtonCubicPlain
                        ' omits the inversion.
                        T = Complex.Invert(RootLocator.Evaluate(Roots, Presley))
                        per = 0
                        ultimo.X = -1
                        Do
                            per += 1
                            If per > MaxIterations Then
                                per -= 1
                                Exit Do
                            End If
                            z = Complex.Pow(T, Exponent) - Complex.One
                            c = Complex.Pow(T, Exponent - 1.0) * New Complex(Exponent, 0)
                            Momentum = Complex.Pow(T, Exponent - 2.0) * New Complex(Exponent * (Exponent - 1.0), 0)
                            ' With Relaxation 1, Exponent 3 and T = 2 the step is about 0.75. At
                            ' an exact root z is 0, so the step is 0 and the loop ends after that
                            ' pass.
                            Dom = z / c * (New Complex(1.0, 0) + z * Momentum / (New Complex(2.0, 0) * Complex.Pow(c, 2))) * Relaxation
                            T -= Dom
                            ' Landing on any canvas pixel ends iteration even if the step is still
                            ' large.
                            ultimo = MapToPixel(T)
                        Loop While Math.Pow(Dom.Magnitude(), 2.0#) > 1.0000000116860974E-07 AndAlso ultimo.X = -1
                        If per = MaxIterations AndAlso UseInteriorColor Then
                            r_Renamed += (InteriorColor.R / 255) ^ 2.2
                            m_Renamed += (InteriorColor.G / 255) ^ 2.2
                            s_Renamed += (InteriorColor.B / 255) ^ 2.2
                        Else
                            ' The landing pixel and the step count choose the colour.
                            paint1 = GetPixelColor(ultimo, per)
                            r_Renamed += (paint1.R / 255) ^ 2.2
                            m_Renamed += (paint1.G / 255) ^ 2.2
                            s_Renamed += (paint1.B / 255) ^ 2.2
                        End If
                        Presley = New Complex(Presley.Real(), Presley.Imaginary() - IncrImm)
                    Next
                    Presley = New Complex(Presley.Real() + IncrReal, I.Imaginary())
                Next
                r_Renamed /= Supersample ^ 2
                m_Renamed /= Supersample ^ 2
                s_Renamed /= Supersample ^ 2
                r_Renamed = (r_Renamed ^ (1 / 2.2)) * 255
                m_Renamed = (m_Renamed ^ (1 / 2.2)) * 255
                s_Renamed = (s_Renamed ^ (1 / 2.2)) * 255
                Canvas.SetPixel(a, b, Color.FromArgb(CInt(r_Renamed), CInt(m_Renamed), CInt(s_Renamed)))
                I = New Complex(I.Real(), I.Imaginary() - PointZoomRatY)
            Next
            CurrentColumn = a + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            I = New Complex(I.Real() + PointZoomRatX, MaxImaginary)
        Next
        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If
    End Sub

    ''' <summary>
    ''' Same as RenderNewtonCubic, except that the starting value is not passed through
    ''' Complex.Invert.
    ''' </summary>
    Private Sub RenderNewtonCubicPlain()
        Dim per As Integer
        Dim a, b As Integer

        Dim PointZoomRatX As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim PointZoomRatY As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim I As New Complex(MinReal + PointZoomRatX * CurrentColumn, MaxImaginary)
        Dim z, c, Momentum, T, Presley, Dom As New Complex(0, 0)
        Dim Supersample As Integer = CInt(Samples)
        Dim IncrReal As Double = PointZoomRatX / Supersample
        Dim IncrImm As Double = PointZoomRatY / Supersample
        Dim r_Renamed As Double = 0
        Dim m_Renamed As Double = 0
        Dim s_Renamed As Double = 0
        Dim ultimo As New Point(-1, 0)
        Dim paint1 As New Drawing.Color

        paint1 = Color.Black

        For a = CurrentColumn To Canvas.Width - 1
            For b = 0 To Canvas.Height - 1
                Presley = I
                r_Renamed = 0
                m_Renamed = 0
                s_Renamed = 0
                For rx As Integer = 0 To Supersample - 1
                    For ry As Integer = 0 To Supersample - 1
                        My.Application.DoEvents()

                        ' The only line that differs from RenderNewtonCubic.
                        T = RootLocator.Evaluate(Roots, Presley)

                        per = 0
                        ultimo.X = -1
                        Do
                            per += 1
                            If per > MaxIterations Then
                                per -= 1
                                Exit Do
                            End If
                            z = Complex.Pow(T, Exponent) - Complex.One
                            c = Complex.Pow(T, Exponent - 1.0) * New Complex(Exponent, 0)
                            Momentum = Complex.Pow(T, Exponent - 2.0) * New Complex(Exponent * (Exponent - 1.0), 0)
                            Dom = z / c * (New Complex(1.0, 0) + z * Momentum / (New Complex(2.0, 0) * Complex.Pow(c, 2))) * Relaxation
                            T -= Dom
                            ' As in the other Newton variants, mapping onto the canvas is a second
                            ' exit condition alongside convergence.
                            ultimo = MapToPixel(T)
                        Loop While Math.Pow(Dom.Magnitude(), 2.0#) > 1.0000000116860974E-07 AndAlso ultimo.X = -1
                        If per = MaxIterations AndAlso UseInteriorColor Then
                            r_Renamed += (InteriorColor.R / 255) ^ 2.2
                            m_Renamed += (InteriorColor.G / 255) ^ 2.2
                            s_Renamed += (InteriorColor.B / 255) ^ 2.2
                        Else
                            ' If neither the cap nor landing ended the loop, ultimo.X is still −1
                            ' here.
                            paint1 = GetPixelColor(ultimo, per)
                            r_Renamed += (paint1.R / 255) ^ 2.2
                            m_Renamed += (paint1.G / 255) ^ 2.2
                            s_Renamed += (paint1.B / 255) ^ 2.2
                        End If
                        Presley = New Complex(Presley.Real(), Presley.Imaginary() - IncrImm)
                    Next
                    Presley = New Complex(Presley.Real() + IncrReal, I.Imaginary())
                Next
                r_Renamed /= Supersample ^ 2
                m_Renamed /= Supersample ^ 2
                s_Renamed /= Supersample ^ 2
                r_Renamed = (r_Renamed ^ (1 / 2.2)) * 255
                m_Renamed = (m_Renamed ^ (1 / 2.2)) * 255
                s_Renamed = (s_Renamed ^ (1 / 2.2)) * 255

                Canvas.SetPixel(a, b, Color.FromArgb(CInt(r_Renamed), CInt(m_Renamed), CInt(s_Renamed)))
                I = New Complex(I.Real(), I.Imaginary() - PointZoomRatY)
            Next
            CurrentColumn = a + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            I = New Complex(I.Real() + PointZoomRatX, MaxImaginary)
        Next
        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If
    End Sub

    ''' <summary>
    ''' Escape-time rendering: each subsample starts from RootLocator.Evaluate and repeats T =
    ''' T^Exponent + Offset. It stops when |T| exceeds EscapeRadius or MaxIterations steps are done.
    ''' Offset does not change from pixel to pixel, so only the starting point varies across the
    ''' image. The colour channels are summed in c, d and e.
    ''' </summary>
    Private Sub RenderEscapeTime()
        Dim per As Integer
        Dim a, b As Integer
        Dim c As Double
        Dim d, e As Double
        Dim PointZoomRatX As Double = (MaxReal - MinReal) / (Canvas.Width - 1)
        Dim PointZoomRatY As Double = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)

        Dim I As New Complex(MinReal + PointZoomRatX * CurrentColumn, MaxImaginary)
        Dim T, Presley As New Complex(0, 0)
        Dim Supersample As Integer = CInt(Samples)
        Dim IncrReal As Double = PointZoomRatX / Supersample
        Dim IncrImm As Double = PointZoomRatY / Supersample
        Dim paint As New Drawing.Color

        For a = CurrentColumn To Canvas.Width - 1
            For b = 0 To Canvas.Height - 1
                Presley = I
                c = 0
                d = 0
                e = 0
                For rx As Integer = 0 To Supersample - 1
                    For ry As Integer = 0 To Supersample - 1
                        My.Application.DoEvents()
                        T = RootLocator.Evaluate(Roots, Presley)
                        per = 0
                        ' The test runs before each step, so per counts completed steps. A start
                        ' already outside EscapeRadius gets 0, and per reaches MaxIterations only
                        ' if T stayed inside for every step, so no correction like the one in the
                        ' step loops is needed.
                        While per < MaxIterations AndAlso T.Magnitude() <= EscapeRadius
                            per += 1
                            T = (Complex.Pow(T, Exponent) + Offset)
                        End While

                        ' Points that never escaped take InteriorColor when UseInteriorColor is
                        ' on; otherwise the step count is wrapped into the palette.
                        If per = MaxIterations AndAlso UseInteriorColor Then
                            c += (InteriorColor.R / 255) ^ 2.2
                            d += (InteriorColor.G / 255) ^ 2.2
                            e += (InteriorColor.B / 255) ^ 2.2
                        Else
                            paint = ColorPalettes.GetWrappedColor(Palette.Colors(), per Mod Palette.ColorCount(), PaletteOffset)
                            c += (paint.R / 255) ^ 2.2
                            d += (paint.G / 255) ^ 2.2
                            e += (paint.B / 255) ^ 2.2
                        End If
                        Presley = New Complex(Presley.Real(), Presley.Imaginary() - IncrImm)
                    Next
                    Presley = New Complex(Presley.Real() + IncrReal, I.Imaginary())
                Next
                'supercampionamento
                c /= (Supersample ^ 2.0)
                ' Divides by the subsample count; with Samples 3 each sum is divided by 9.
                d /= (Supersample ^ 2.0)
                e /= (Supersample ^ 2.0)

                ' Re-encodes with the 2.2 gamma: an average of 0.25 becomes about 0.53 × 255 ≈
                ' 136.
                c = (c ^ (1 / 2.2)) * 255
                d = (d ^ (1 / 2.2)) * 255
                e = (e ^ (1 / 2.2)) * 255
                Canvas.SetPixel(a, b, Color.FromArgb(CInt(c), CInt(d), CInt(e)))
                ' Moves down one pixel row.
                I = New Complex(I.Real(), I.Imaginary() - PointZoomRatY)
            Next
            ' Saved before the cancel check so finished columns survive a cancel.
            CurrentColumn = a + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            ' Only whole columns are rendered before stopping.
            If CancelRequested Then Exit For
            I = New Complex(I.Real() + PointZoomRatX, MaxImaginary)
        Next
        ' Clears the request after a cancel and keeps CurrentColumn for resuming; a full pass
        ' starts the next render at column 0.
        If CancelRequested Then
            CancelRequested = False
        Else
            CurrentColumn = 0
        End If
    End Sub

#End Region

End Class
