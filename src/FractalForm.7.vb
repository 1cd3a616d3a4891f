' Renders an escape-time image into Canvas, with one method per iteration variant, and all of them
' share the same frame. Each pixel maps to a point in the MinReal..MaxReal by
' MinImaginary..MaxImaginary rectangle and is sampled on a Samples-by-Samples grid. Each sample's
' iteration count picks either InteriorColor or a color, and the color components are averaged in
' gamma-linear space before SetPixel. Work starts at CurrentColumn and advances it after each
' finished column. A run stopped through CancelRequested therefore resumes on the next call, while
' a completed run resets CurrentColumn to 0.
Imports System.Math
Partial Friend Class FractalForm
    Inherits Form

    ''' <summary>
    ''' Starts each sample at the transformed point RootLocator.Apply(Roots, point) and adds the
    ''' fixed Offset at every step. The step is written out from the components returned by
    ''' RootLocator.Squares instead of Complex.Pow, so Exponent plays no part here.
    ''' </summary>
    Private Sub RenderPointwiseColumns()
        Dim b As Double
        Dim fe As Color
        Dim g, tamMuestraI, yn, tamMuestraf, xn As Double
        Dim naj As Integer = 0
        ' The step spreads the range over Width - 1 gaps so the first and last columns land
        ' exactly on MinReal and MaxReal. For example, -2 to 2 over 801 pixels gives 0.005 per
        ' column. Canvas needs at least two pixels on each side for a finite step.
        xn = (MaxReal - MinReal) / (Canvas.Width - 1)
        yn = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim r As Double
        Dim tamMuestra As Integer
        Dim xf, n0, zn As Complex
        ' Starts at the top of the resume column: MinReal plus CurrentColumn steps on the real
        ' axis, and MaxImaginary because rows run downward from the top edge.
        Dim xd As Complex = New Complex(MinReal + xn * CurrentColumn, MaxImaginary)
        n0 = New Complex(0, 0)
        zn = New Complex(xd.Re, xd.Im)
        ' Samples must be at least 1; with 0 no sample runs and the average below divides by zero.
        tamMuestra = Samples
        xf = New Complex(0, 0)
        ' Each sub-step is one pixel step divided by Samples, so the grid runs from the pixel's
        ' point to just short of the next pixel. With Samples = 2 and a step of 0.01, samples sit
        ' at offsets 0 and 0.005 on each axis.
        tamMuestraf = xn / tamMuestra
        tamMuestraI = yn / tamMuestra
        r = 0.0 : g = 0.0 : b = 0.0
        fe = New Color
        ' Columns go left to right from CurrentColumn, and rows go top to bottom within each
        ' column. This order is what lets CurrentColumn serve as the resume point.
        For i As Integer = CurrentColumn To Canvas.Width - 1
            For j As Integer = 0 To Canvas.Height - 1
                ' Each pixel's grid starts at the pixel's own point, and the channel sums restart
                ' at zero.
                xf = xd
                r = 0.0 : g = 0.0 : b = 0.0
                ' The outer loop moves along the real axis and the inner loop moves down the
                ' imaginary axis, giving Samples squared samples per pixel.
                For m As Integer = 0 To tamMuestra - 1
                    For n As Integer = 0 To tamMuestra - 1
                        ' Lets the message loop run before every sample so the form can repaint
                        ' and set CancelRequested. The flag is only read after a whole column, so
                        ' a cancel takes effect at the next column boundary.
                        My.Application.DoEvents()
                        zn = RootLocator.Apply(Roots, xf)
                        naj = 0
                        ' Counts steps until the modulus exceeds EscapeRadius or the count reaches
                        ' MaxIterations. A sample that already starts outside the radius gets a
                        ' count of 0.
                        While naj < MaxIterations AndAlso zn.Modulo() <= EscapeRadius
                            n0 = RootLocator.Squares(zn)
                            ' The new real part is the first component of Squares minus the
                            ' second, plus Offset.Re. The imaginary part is twice the product of
                            ' the current parts plus Offset.Im, and it reads zn, which still holds
                            ' the value from before this step.
                            zn = New Complex(n0.Re - n0.Im + Offset.Re, 2 * zn.Im * zn.Re + Offset.Im)
                            naj = naj + 1
                        End While
                        ' Samples that never escape get InteriorColor only when UseInteriorColor
                        ' is set. Otherwise they fall through to the palette at index
                        ' MaxIterations Mod Palette.Count.
                        If naj = MaxIterations AndAlso UseInteriorColor Then
                            ' Each channel is scaled from 0–255 to 0–1 and raised to 2.2 before
                            ' summing, so the average is taken on linear values.
                            r = r + Pow(InteriorColor.R / 255, 2.2)
                            g = g + Pow(InteriorColor.G / 255, 2.2)
                            b = b + Pow(InteriorColor.B / 255, 2.2)
                        Else
                            ' The count wraps around the palette; for example, 37 steps with 16
                            ' colors gives index 5, which GetWrappedColor also receives with
                            ' PaletteOffset. Palette must hold at least one color, since Mod by
                            ' zero throws.
                            fe = ColorPalettes.GetWrappedColor(Palette.Colors(), naj Mod Palette.Count(), PaletteOffset)
                            r = r + Pow(fe.R / 255, 2.2)
                            g = g + Pow(fe.G / 255, 2.2)
                            b = b + Pow(fe.B / 255, 2.2)
                        End If
                        ' Moves the sample down by one sub-step.
                        xf = New Complex(xf.Re, xf.Im - tamMuestraI)
                    Next
                    ' Moves one sub-step right and back up to the pixel's top edge for the next
                    ' strip of samples.
                    xf = New Complex(xf.Re + tamMuestraf, xd.Im)
                Next
                ' Averages the linear sums over all Samples squared samples.
                r = r / (tamMuestra ^ 2)
                g = g / (tamMuestra ^ 2)
                b = b / (tamMuestra ^ 2)
                ' Converts back with exponent 1/2.2 and scales to 0–255. A pixel whose samples are
                ' half black and half white comes out at about 186 rather than 128, and an
                ' all-white pixel stays at 255, so the channels stay in FromArgb's range.
                r = Pow(r, 1 / 2.2) * 255
                g = Pow(g, 1 / 2.2) * 255
                b = Pow(b, 1 / 2.2) * 255
                ' The Double channels are narrowed to Integer by implicit conversion, which rounds
                ' to the nearest whole number.
                Canvas.SetPixel(i, j, Color.FromArgb(r, g, b))
                ' The next row's point lies one pixel step lower on the imaginary axis.
                xd = New Complex(xd.Re, xd.Im - yn)
            Next
            ' Records the next column to draw before the cancel check, so a stopped run resumes
            ' right after the last finished column.
            CurrentColumn = i + 1
            ' Progress is the share of finished columns, followed by text from StringDecoder; for
            ' example, 200 of 800 columns shows 25.00.
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            ' Joins every entry of StatusParts with a separator from StringDecoder, so only the
            ' first part changes here.
            Me.Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            ' When RefreshWhileRendering is set, each column appears as soon as it is done, at the
            ' cost of one repaint per column.
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            ' Leaving here, before the point advances, keeps CurrentColumn on the first undrawn
            ' column.
            If CancelRequested Then Exit For
            xd = New Complex(xd.Re + xn, MaxImaginary)
        Next
        ' A cancelled run clears the flag but keeps CurrentColumn for resuming, while a finished
        ' run resets it so the next call starts at the left edge.
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0
    End Sub
    ''' <summary>
    ''' Walks the image column by column like the other methods. The starting value is the
    ''' transformed point passed through Complex.Invert, and each step raises the value to Exponent
    ''' and adds Offset.
    ''' </summary>
    Private Sub RenderPointwiseRows()
        Dim b As Double
        Dim fe As Color
        Dim g, tamMuestraI, yn, tamMuestraf, xn As Double
        Dim naj As Integer = 0
        xn = (MaxReal - MinReal) / (Canvas.Width - 1)
        yn = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim r As Double
        Dim tamMuestra As Integer
        Dim xf, zn As Complex
        Dim xd As Complex = New Complex(MinReal + xn * CurrentColumn, MaxImaginary)
        zn = New Complex(xd.Re, xd.Im)
        tamMuestra = Samples
        xf = New Complex(0, 0)
        tamMuestraf = xn / tamMuestra
        tamMuestraI = yn / tamMuestra
        r = 0.0 : g = 0.0 : b = 0.0
        fe = New Color
        For i As Integer = CurrentColumn To Canvas.Width - 1
            For j As Integer = 0 To Canvas.Height - 1
                xf = xd
                r = 0.0 : g = 0.0 : b = 0.0
                For m As Integer = 0 To tamMuestra - 1
                    For n As Integer = 0 To tamMuestra - 1
                        My.Application.DoEvents()
                        ' Complex.Invert is applied to the transformed point before any step is
                        ' taken.
                        zn = Complex.Invert(RootLocator.Apply(Roots, xf))
                        naj = 0
                        ' Same exit rule as the other variants: escape past EscapeRadius or
                        ' reaching MaxIterations.
                        While naj < MaxIterations AndAlso zn.Modulo() <= EscapeRadius
                            ' The general power step makes Exponent the only shape parameter
                            ' besides Offset and the transform.
                            zn = Complex.Pow(zn, Exponent) + Offset
                            naj = naj + 1
                        End While
                        If naj = MaxIterations AndAlso UseInteriorColor Then
                            r = r + Pow(InteriorColor.R / 255, 2.2)
                            g = g + Pow(InteriorColor.G / 255, 2.2)
                            b = b + Pow(InteriorColor.B / 255, 2.2)
                        Else
                            ' Palette colors wrap by count exactly as in RenderPointwiseColumns.
                            fe = ColorPalettes.GetWrappedColor(Palette.Colors(), naj Mod Palette.Count(), PaletteOffset)
                            r = r + Pow(fe.R / 255, 2.2)
                            g = g + Pow(fe.G / 255, 2.2)
                            b = b + Pow(fe.B / 255, 2.2)
                        End If
                        xf = New Complex(xf.Re, xf.Im - tamMuestraI)
                    Next
                    xf = New Complex(xf.Re + tamMuestraf, xd.Im)
                Next
                ' In Visual Basic ^ binds tighter than /, so this divides by Samples squared, the
                ' same as the bracketed form elsewhere.
                r = r / tamMuestra ^ 2
                g = g / tamMuestra ^ 2
                b = b / tamMuestra ^ 2
                ' The ^ operator with 1/2.2 gives the same result as Pow with that exponent.
                r = r ^ (1 / 2.2) * 255
                g = g ^ (1 / 2.2) * 255
                b = b ^ (1 / 2.2) * 255
                Canvas.SetPixel(i, j, Color.FromArgb(r, g, b))
                xd = New Complex(xd.Re, xd.Im - yn)
            Next
            ' As elsewhere, the column index is stored before the cancel check so a resume skips
            ' finished columns.
            CurrentColumn = i + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Me.Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            xd = New Complex(xd.Re + xn, MaxImaginary)
        Next
        ' Keeps CurrentColumn only when the run was cancelled.
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0
    End Sub
    ''' <summary>
    ''' Trap variant: the start is Complex.Invert of the transformed point, and each step is the
    ''' Exponent power plus Offset. After every step MapToPixel turns the value into a Point, and
    ''' iteration also ends once that point's X is not -1. GetPixelColor then picks the color from
    ''' the final point and the count, instead of the palette.
    ''' </summary>
    Private Sub RenderTrapColumns()
        Dim c As Point
        Dim b As Double
        Dim fe As Color
        Dim g, tamMuestraI, yn, tamMuestraf, xn As Double
        Dim naj As Integer = 0
        xn = (MaxReal - MinReal) / (Canvas.Width - 1)
        yn = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim r As Double
        Dim tamMuestra As Integer
        Dim xf, zn As Complex
        Dim Xt As Complex = New Complex(MinReal + xn * CurrentColumn, MaxImaginary)
        zn = New Complex(Xt.Re, Xt.Im)
        tamMuestra = Samples
        xf = New Complex(0, 0)
        tamMuestraf = xn / tamMuestra
        tamMuestraI = yn / tamMuestra
        r = 0.0 : g = 0.0 : b = 0.0
        ' An X of -1 marks that no point has been found yet, and the loop condition tests for it.
        c = New Point(-1, 0)
        fe = Color.Black
        For i As Integer = CurrentColumn To Canvas.Width - 1
            For j As Integer = 0 To Canvas.Height - 1
                xf = Xt
                r = 0.0 : g = 0.0 : b = 0.0
                For m As Integer = 0 To tamMuestra - 1
                    For n As Integer = 0 To tamMuestra - 1
                        My.Application.DoEvents()
                        zn = Complex.Invert(RootLocator.Apply(Roots, xf))
                        naj = 0
                        ' Reset per sample, so a point found by the previous sample does not end
                        ' this one before its first step.
                        c.X = -1
                        ' Three exits: reaching MaxIterations, escaping, or MapToPixel returning
                        ' an X other than -1. Since c is set after the step, the step that found
                        ' the point is counted in naj.
                        While naj < MaxIterations AndAlso (zn.Modulo() <= EscapeRadius AndAlso c.X = -1)
                            zn = Complex.Pow(zn, Exponent) + Offset
                            c = MapToPixel(zn)
                            naj = naj + 1
                        End While
                        ' A sample that finds a point on the last allowed step also ends with naj
                        ' = MaxIterations, so it takes InteriorColor when that is enabled.
                        If naj = MaxIterations AndAlso UseInteriorColor Then
                            r = r + Pow(InteriorColor.R / 255, 2.2)
                            g = g + Pow(InteriorColor.G / 255, 2.2)
                            b = b + Pow(InteriorColor.B / 255, 2.2)
                        Else
                            ' If the sample escaped without finding a point, c.X is still -1 when
                            ' it reaches GetPixelColor.
                            fe = GetPixelColor(c, naj)
                            r = r + Pow(fe.R / 255, 2.2)
                            g = g + Pow(fe.G / 255, 2.2)
                            b = b + Pow(fe.B / 255, 2.2)
                        End If
                        xf = New Complex(xf.Re, xf.Im - tamMuestraI)
                    Next
                    xf = New Complex(xf.Re + tamMuestraf, Xt.Im)
                Next
                r = r / (tamMuestra ^ 2)
                g = g / (tamMuestra ^ 2)
                b = b / (tamMuestra ^ 2)
                r = Pow(r, 1 / 2.2) * 255
                g = Pow(g, 1 / 2.2) * 255
                b = Pow(b, 1 / 2.2) * 255

                Canvas.SetPixel(i, j, Color.FromArgb(r, g, b))
                Xt = New Complex(Xt.Re, Xt.Im - yn)
            Next
            CurrentColumn = i + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Me.Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            ' A cancel leaves Xt on the last drawn column; the next call rebuilds it from
            ' CurrentColumn.
            If CancelRequested Then Exit For
            Xt = New Complex(Xt.Re + xn, MaxImaginary)
        Next
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0
    End Sub
    ''' <summary>
    ''' Same as RenderTrapColumns except that the starting value is the transformed point itself,
    ''' without Complex.Invert.
    ''' </summary>
    Private Sub RenderTrapColumnsAlternate()
        Dim c As Point
        Dim b As Double
        Dim fe As Color
        Dim g, tamMuestraI, yn, tamMuestraf, xn As Double
        Dim naj As Integer = 0
        xn = (MaxReal - MinReal) / (Canvas.Width - 1)
        yn = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Dim r As Double
        Dim tamMuestra As Integer
        Dim xf, z1 As Complex
        Dim Xt As Complex = New Complex(MinReal + xn * CurrentColumn, MaxImaginary)
        z1 = New Complex(Xt.Re, Xt.Im)
        tamMuestra = Samples
        xf = New Complex(0, 0)
        tamMuestraf = xn / tamMuestra
        tamMuestraI = yn / tamMuestra
        r = 0.0 : g = 0.0 : b = 0.0
        c = New Point(-1, 0)
        fe = Color.Black
        For i As Integer = CurrentColumn To Canvas.Width - 1
            For j As Integer = 0 To Canvas.Height - 1
                xf = Xt
                r = 0.0 : g = 0.0 : b = 0.0
                For m As Integer = 0 To tamMuestra - 1
                    For n As Integer = 0 To tamMuestra - 1
                        My.Application.DoEvents()
                        ' No inversion here, unlike RenderTrapColumns.
                        z1 = RootLocator.Apply(Roots, xf)
                        naj = 0
                        ' Cleared before each sample so only a point found during this sample's
                        ' own steps can end the loop.
                        c.X = -1

                        While naj < MaxIterations AndAlso (z1.Modulo() <= EscapeRadius AndAlso c.X = -1)
                            z1 = Complex.Pow(z1, Exponent) + Offset
                            c = MapToPixel(z1)
                            naj = naj + 1
                        End While
                        If naj = MaxIterations AndAlso UseInteriorColor Then
                            r = r + Pow(InteriorColor.R / 255, 2.2)
                            g = g + Pow(InteriorColor.G / 255, 2.2)
                            b = b + Pow(InteriorColor.B / 255, 2.2)
                        Else
                            ' The color comes from the final point and count, so samples that stop
                            ' on the same point with different counts can still differ.
                            fe = GetPixelColor(c, naj)
                            r = r + Pow(fe.R / 255, 2.2)
                            g = g + Pow(fe.G / 255, 2.2)
                            b = b + Pow(fe.B / 255, 2.2)
                        End If
                        xf = New Complex(xf.Re, xf.Im - tamMuestraI)
                    Next
                    xf = New Complex(xf.Re + tamMuestraf, Xt.Im)
                Next
                r = r / tamMuestra ^ 2
                g = g / tamMuestra ^ 2
                b = b / tamMuestra ^ 2
                r = Pow(r, 1 / 2.2) * 255
                g = Pow(g, 1 / 2.2) * 255
                b = Pow(b, 1 / 2.2) * 255

                Canvas.SetPixel(i, j, Color.FromArgb(r, g, b))
                Xt = New Complex(Xt.Re, Xt.Im - yn)
            Next
            CurrentColumn = i + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Me.Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            ' The cancel check comes after the title update, so the shown percentage matches the
            ' resume column.
            If CancelRequested Then Exit For
            Xt = New Complex(Xt.Re + xn, MaxImaginary)
        Next
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0
    End Sub
    ''' <summary>
    ''' Seeded variant: the sample's transformed point is the constant added at every step, and each
    ''' sample starts from InitialValue. The image therefore shows how one fixed start behaves under
    ''' a different constant at each point. The step raises the value to Exponent.
    ''' </summary>
    Private Sub RenderSeededColumns()
        Dim b As Double
        Dim Xt As Complex
        Dim fe As Color
        Dim g, yn, tamMuestraI, xn, tamMuestraf As Double
        Dim z As Integer = 0
        xn = (MaxReal - MinReal) / (Canvas.Width - 1)
        yn = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Xt = New Complex(MinReal + xn * CurrentColumn, MaxImaginary)
        Dim r As Double
        Dim tamMuestra As Integer
        Dim xf, z1 As Complex
        Dim zn As Complex = New Complex(0, 0)
        tamMuestra = Samples
        xf = New Complex(0, 0)
        z1 = New Complex(0, 0)
        tamMuestraf = xn / tamMuestra
        tamMuestraI = yn / tamMuestra
        r = 0.0 : g = 0.0 : b = 0.0
        fe = New Color

        For i As Integer = CurrentColumn To Canvas.Width - 1
            For j As Integer = 0 To Canvas.Height - 1
                xf = Xt
                r = 0.0 : g = 0.0 : b = 0.0

                For m As Integer = 0 To tamMuestra - 1
                    For n As Integer = 0 To tamMuestra - 1
                        My.Application.DoEvents()
                        ' The transformed point is computed once per sample and stays constant
                        ' through its steps.
                        z1 = RootLocator.Apply(Roots, xf)
                        ' Restarting from InitialValue for every sample keeps one sample's last
                        ' value from leaking into the next.
                        zn = InitialValue
                        z = 0
                        ' The test happens before the first step, so an InitialValue already
                        ' beyond EscapeRadius gives a count of 0 for every sample.
                        While z < MaxIterations AndAlso zn.Modulo() <= EscapeRadius
                            ' The added constant is z1, not Offset, so Offset has no effect in
                            ' this variant.
                            zn = Complex.Pow(zn, Exponent) + z1
                            z = z + 1
                        End While
                        If z = MaxIterations AndAlso UseInteriorColor Then
                            r = r + Pow(InteriorColor.R / 255, 2.2)
                            g = g + Pow(InteriorColor.G / 255, 2.2)
                            b = b + Pow(InteriorColor.B / 255, 2.2)
                        Else
                            ' Here the count is z rather than naj, but the palette wrap is the
                            ' same.
                            fe = ColorPalettes.GetWrappedColor(Palette.Colors(), z Mod Palette.Count(), PaletteOffset)
                            r = r + Pow(fe.R / 255, 2.2)
                            g = g + Pow(fe.G / 255, 2.2)
                            b = b + Pow(fe.B / 255, 2.2)
                        End If
                        xf = New Complex(xf.Re, xf.Im - tamMuestraI)
                    Next
                    xf = New Complex(xf.Re + tamMuestraf, Xt.Im)
                Next
                r = r / tamMuestra ^ 2
                g = g / tamMuestra ^ 2
                b = b / tamMuestra ^ 2
                r = Pow(r, 1 / 2.2) * 255
                g = Pow(g, 1 / 2.2) * 255
                b = Pow(b, 1 / 2.2) * 255

                Canvas.SetPixel(i, j, Color.FromArgb(r, g, b))
                ' Moves down one row; the top edge is restored when the column advances.
                Xt = New Complex(Xt.Re, Xt.Im - yn)
            Next
            CurrentColumn = i + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Me.Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            Xt = New Complex(Xt.Re + xn, MaxImaginary)
        Next
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0
    End Sub
    ''' <summary>
    ''' Seeded variant with the squaring step written out from RootLocator.Squares, as in
    ''' RenderPointwiseColumns, but with the per-sample constant z1 in place of Offset.
    ''' </summary>
    Private Sub RenderSeededRows()
        Dim b As Double
        Dim Xt As Complex
        Dim fe As Color
        Dim g, yn, tamMuestraI, xn, tamMuestraf As Double
        Dim z As Integer = 0
        xn = (MaxReal - MinReal) / (Canvas.Width - 1)
        yn = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Xt = New Complex(MinReal + xn * CurrentColumn, MaxImaginary)
        Dim r As Double
        Dim tamMuestra As Integer
        Dim xf, z1 As Complex
        Dim zn As Complex = New Complex(0, 0)
        Dim n0 As Complex = New Complex(0, 0)
        tamMuestra = Samples
        xf = New Complex(0, 0)
        z1 = New Complex(0, 0)
        tamMuestraf = xn / tamMuestra
        tamMuestraI = yn / tamMuestra
        r = 0.0 : g = 0.0 : b = 0.0
        fe = New Color

        For i As Integer = CurrentColumn To Canvas.Width - 1
            For j As Integer = 0 To Canvas.Height - 1
                xf = Xt
                r = 0.0 : g = 0.0 : b = 0.0
                For m As Integer = 0 To tamMuestra - 1
                    For n As Integer = 0 To tamMuestra - 1
                        My.Application.DoEvents()
                        z1 = RootLocator.Apply(Roots, xf)
                        zn = InitialValue
                        n0 = Complex.Zero()
                        z = 0
                        While z < MaxIterations AndAlso zn.Modulo() <= EscapeRadius
                            ' Squares is taken from the value before this step, and the cross term
                            ' below also reads that value through zn.
                            n0 = RootLocator.Squares(zn)
                            ' Adds z1's parts where RenderPointwiseColumns adds Offset's parts.
                            zn = New Complex(n0.Re - n0.Im + z1.Re, 2 * zn.Im * zn.Re + z1.Im)
                            z = z + 1
                        End While
                        If z = MaxIterations AndAlso UseInteriorColor Then
                            r = r + Pow(InteriorColor.R / 255, 2.2)
                            g = g + Pow(InteriorColor.G / 255, 2.2)
                            b = b + Pow(InteriorColor.B / 255, 2.2)
                        Else
                            ' Same palette rule as the other seeded variant.
                            fe = ColorPalettes.GetWrappedColor(Palette.Colors(), z Mod Palette.Count(), PaletteOffset)
                            r = r + Pow(fe.R / 255, 2.2)
                            g = g + Pow(fe.G / 255, 2.2)
                            b = b + Pow(fe.B / 255, 2.2)
                        End If
                        xf = New Complex(xf.Re, xf.Im - tamMuestraI)
                    Next
                    xf = New Complex(xf.Re + tamMuestraf, Xt.Im)
                Next
                r = r / (tamMuestra ^ 2)
                g = g / (tamMuestra ^ 2)
                b = b / (tamMuestra ^ 2)
                r = Pow(r, 1 / 2.2) * 255
                g = Pow(g, 1 / 2.2) * 255
                b = Pow(b, 1 / 2.2) * 255

                Canvas.SetPixel(i, j, Color.FromArgb(r, g, b))
                Xt = New Complex(Xt.Re, Xt.Im - yn)
            Next
            CurrentColumn = i + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Me.Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            Xt = New Complex(Xt.Re + xn, MaxImaginary)
        Next
        ' Same resume rule: a cancelled run keeps its column, and a finished run starts over at 0.
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0
    End Sub
    ''' <summary>
    ''' Seeded variant whose constant is Complex.Invert of the transformed point. Each sample still
    ''' starts from InitialValue and steps by the Exponent power plus that constant.
    ''' </summary>
    Private Sub RenderOrbitColumns()
        Dim b As Double
        Dim z1 As Complex
        Dim fe As Color
        Dim Xt As Complex
        Dim g, yn, tamMuestraI, xn, tamMuestraf As Double
        Dim z As Integer = 0
        xn = (MaxReal - MinReal) / (Canvas.Width - 1)
        yn = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Xt = New Complex(MinReal + xn * CurrentColumn, MaxImaginary)
        z1 = New Complex(0, 0)
        Dim r As Double
        Dim tamMuestra As Integer
        Dim xf As Complex
        Dim zn As Complex = New Complex(0, 0)
        tamMuestra = Samples
        xf = New Complex(0, 0)
        tamMuestraf = xn / tamMuestra
        tamMuestraI = yn / tamMuestra
        r = 0.0 : g = 0.0 : b = 0.0
        fe = New Color

        For i As Integer = CurrentColumn To Canvas.Width - 1
            For j As Integer = 0 To Canvas.Height - 1
                xf = Xt
                r = 0.0 : g = 0.0 : b = 0.0

                For m As Integer = 0 To tamMuestra - 1
                    For n As Integer = 0 To tamMuestra - 1
                        My.Application.DoEvents()
                        zn = InitialValue
                        z = 0
                        ' Computing the constant after resetting zn and z is harmless, since none
                        ' of the three reads the others.
                        z1 = Complex.Invert(RootLocator.Apply(Roots, xf))
                        While z < MaxIterations AndAlso zn.Modulo() <= EscapeRadius
                            ' Same step as RenderSeededColumns, with the inverted constant.
                            zn = Complex.Pow(zn, Exponent) + z1
                            z = z + 1
                        End While
                        If z = MaxIterations AndAlso UseInteriorColor Then
                            r = r + Pow(InteriorColor.R / 255, 2.2)
                            g = g + Pow(InteriorColor.G / 255, 2.2)
                            b = b + Pow(InteriorColor.B / 255, 2.2)
                        Else
                            ' Non-interior samples take the palette color for their count.
                            fe = ColorPalettes.GetWrappedColor(Palette.Colors(), z Mod Palette.Count(), PaletteOffset)
                            r = r + Pow(fe.R / 255, 2.2)
                            g = g + Pow(fe.G / 255, 2.2)
                            b = b + Pow(fe.B / 255, 2.2)
                        End If
                        xf = New Complex(xf.Re, xf.Im - tamMuestraI)
                    Next
                    xf = New Complex(xf.Re + tamMuestraf, Xt.Im)
                Next
                r = r / (tamMuestra ^ 2)
                g = g / (tamMuestra ^ 2)
                b = b / (tamMuestra ^ 2)
                r = Pow(r, 1 / 2.2) * 255
                g = Pow(g, 1 / 2.2) * 255
                b = Pow(b, 1 / 2.2) * 255

                Canvas.SetPixel(i, j, Color.FromArgb(r, g, b))
                Xt = New Complex(Xt.Re, Xt.Im - yn)
            Next
            CurrentColumn = i + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Me.Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            ' The next column starts one step right at the top edge.
            Xt = New Complex(Xt.Re + xn, MaxImaginary)
        Next
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0
    End Sub
    ''' <summary>
    ''' Combines RenderOrbitColumns' inverted constant and InitialValue start with the MapToPixel
    ''' stop rule. The final point and count pick the color through GetPixelColor.
    ''' </summary>
    Private Sub RenderOrbitRows()
        Dim c As Point
        Dim b As Double
        Dim z1 As Complex
        Dim fe As Color
        Dim Xt As Complex
        Dim g, yn, tamMuestraI, xn, tamMuestraf As Double
        Dim z As Integer = 0
        xn = (MaxReal - MinReal) / (Canvas.Width - 1)
        yn = (MaxImaginary - MinImaginary) / (Canvas.Height - 1)
        Xt = New Complex(MinReal + xn * CurrentColumn, MaxImaginary)
        z1 = New Complex(0, 0)
        Dim r As Double
        Dim tamMuestra As Integer
        Dim xf As Complex
        Dim zn As Complex = New Complex(0, 0)
        tamMuestra = Samples
        xf = New Complex(0, 0)
        tamMuestraf = xn / tamMuestra
        tamMuestraI = yn / tamMuestra
        r = 0.0 : g = 0.0 : b = 0.0
        c = New Point(-1, 0)
        fe = Color.Black
        For i As Integer = CurrentColumn To Canvas.Width - 1
            For j As Integer = 0 To Canvas.Height - 1
                xf = Xt                ' Valor de [x,y]
                r = 0.0 : g = 0.0 : b = 0.0
                For m As Integer = 0 To tamMuestra - 1
                    For n As Integer = 0 To tamMuestra - 1
                        My.Application.DoEvents()
                        zn = InitialValue
                        z = 0
                        ' The constant is the inverted transformed point, fixed for this sample's
                        ' steps.
                        z1 = Complex.Invert(RootLocator.Apply(Roots, xf))
                        ' Cleared so the stop test starts fresh for each sample.
                        c.X = -1
                        ' Ends on MaxIterations, on escape, or once MapToPixel returns an X other
                        ' than -1.
                        While z < MaxIterations AndAlso (zn.Modulo() <= EscapeRadius AndAlso c.X = -1)
                            zn = Complex.Pow(zn, Exponent) + z1
                            ' Mapping happens after the step, so the value that produced the point
                            ' is already counted in z.
                            c = MapToPixel(zn)
                            z = z + 1
                        End While
                        If z = MaxIterations AndAlso UseInteriorColor Then
                            r = r + Pow(InteriorColor.R / 255, 2.2)
                            g = g + Pow(InteriorColor.G / 255, 2.2)
                            b = b + Pow(InteriorColor.B / 255, 2.2)
                        Else
                            ' After an escape without a point, c.X is -1 here.
                            fe = GetPixelColor(c, z)
                            r = r + Pow(fe.R / 255, 2.2)
                            g = g + Pow(fe.G / 255, 2.2)
                            b = b + Pow(fe.B / 255, 2.2)
                        End If
                        xf = New Complex(xf.Re, xf.Im - tamMuestraI)
                    Next
                    xf = New Complex(xf.Re + tamMuestraf, Xt.Im)
                Next
                ' Divides by Samples squared, since ^ binds before /.
                r = r / tamMuestra ^ 2
                g = g / tamMuestra ^ 2
                b = b / tamMuestra ^ 2
                r = (r ^ (1 / 2.2)) * 255
                g = (g ^ (1 / 2.2)) * 255
                b = (b ^ (1 / 2.2)) * 255
                Canvas.SetPixel(i, j, Color.FromArgb(r, g, b))
                Xt = New Complex(Xt.Re, Xt.Im - yn)
            Next
            ' Stored before the cancel check so a resume continues with the next column.
            CurrentColumn = i + 1
            StatusParts(0) = LocalizationSettings.FormatDecimal(100 * CurrentColumn / Canvas.Width, 2, False) & StringDecoder.GetText(-671546033)
            Me.Text = Join(StatusParts, StringDecoder.GetText(-671535689))
            If RefreshWhileRendering Then GetPictureBox().Refresh()
            If CancelRequested Then Exit For
            Xt = New Complex(Xt.Re + xn, MaxImaginary)
        Next
        ' Clears a pending cancel so the next call can run; a completed run restarts from column
        ' 0.
        If CancelRequested Then CancelRequested = False Else CurrentColumn = 0
    End Sub
End Class
