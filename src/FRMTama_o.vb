''' <summary>
''' Size dialog that lets the user choose a width and height for the main form's active child,
''' either locked to one of five aspect ratios or free, and sends that size to the main form when
''' applied. Two scrollbars hold the size. Choosing a ratio button reloads their ranges from a size
''' list filtered to fit the screen, and moving either bar recomputes the other through the stored
''' ratio. A shared flag in LocalizationSettings is raised around programmatic scrollbar changes, so
''' the ValueChanged handlers skip their work instead of feeding back into each other. Every change
''' ends in ActualizarPanTam, which redraws a scaled preview against the screen working area.
''' </summary>
Public Class FRMTamaño

    ''' <summary>
    ''' Width divided by height of the chosen ratio. Zero means free mode, which the ValueChanged
    ''' handlers read as no coupling between the bars.
    ''' </summary>
    Private RelacionAspecto As Double
    ''' <summary>
    ''' Lower bound for both bars in free mode, and the threshold below which the child's current
    ''' size is shown clamped.
    ''' </summary>
    Private TamañoMinimo As Size = New Size

    ''' <summary>
    ''' Per-ratio size lists, filtered once at construction to sizes that fit the working area.
    ''' ColocarDatos3 takes the first entry as the minimum and the last as the maximum, so each list
    ''' is read as ordered from smallest to largest.
    ''' </summary>
    Private RAWSizes_1_1() As Size = DepurarTamañosCorrectos(My.Forms.MainForm.SquareSizes)
    Private RAWSizes_4_3() As Size = DepurarTamañosCorrectos(My.Forms.MainForm.Sizes4x3)
    Private RAWSizes_3_2() As Size = DepurarTamañosCorrectos(My.Forms.MainForm.Sizes3x2)
    Private RAWSizes_16_10() As Size = DepurarTamañosCorrectos(My.Forms.MainForm.Sizes16x10)
    Private RAWSizes_16_9() As Size = DepurarTamañosCorrectos(My.Forms.MainForm.Sizes16x9)

    ''' <summary>
    ''' Returns the sizes whose width and height both fit the working area, in their original order.
    ''' An input that is empty, or that has no fitting size, gives an empty array.
    ''' </summary>
    Private Function DepurarTamañosCorrectos(ByVal RAWSizes() As Size) As Size()
        Dim SizesOK() As Size = {}
        For Each S As Size In RAWSizes
            If S.Width <= My.Computer.Screen.WorkingArea.Width And _
                S.Height <= My.Computer.Screen.WorkingArea.Height Then
                ' Grows the array by one slot and writes the size into the new last slot.
                ReDim Preserve SizesOK(SizesOK.Length)
                SizesOK(SizesOK.Length - 1) = S
            End If
        Next
        Return SizesOK
    End Function

    Sub New()
        InitializeComponent()

    End Sub

    Friend Sub ApplyWindowState(ByVal C As GridState)
        ' When the main form and its active child are both maximized, the request is handled as
        ' full screen, whatever state was passed.
        If My.Forms.MainForm.WindowState = FormWindowState.Maximized And _
            My.Forms.MainForm.ActiveChild.WindowState = FormWindowState.Maximized Then C = GridState.Pantalla
        Select Case C
            Case GridState.CnD, GridState.Cualquiera, GridState.Imagen
                ' The current-size box is usable only when the child's WVG size lies between
                ' TamañoMinimo and the working area in both dimensions.
                Me.CHKVerTamañoActual.Enabled = IIf(My.Forms.MainForm.ActiveChild.WVG.Width < Me.TamañoMinimo.Width Or My.Forms.MainForm.ActiveChild.WVG.Height < Me.TamañoMinimo.Height Or My.Forms.MainForm.ActiveChild.WVG.Width > My.Computer.Screen.WorkingArea.Width Or My.Forms.MainForm.ActiveChild.WVG.Height > My.Computer.Screen.WorkingArea.Height, _
                                                    False, True)

                ' Reruns the box's handler so the bars pick up the current size if the box is
                ' already checked.
                Me.CHKVerTamañoActual_CheckedChanged(Nothing, Nothing)

                ' Apply stays disabled while the active child's mWG is set.
                Me.BTNAplicar.Enabled = IIf(My.Forms.MainForm.ActiveChild.mWG, False, True)

            Case GridState.Pantalla
                Me.CHKVerTamañoActual.Enabled = False
                Me.BTNAplicar.Enabled = False

        End Select
    End Sub

    ''' <summary>
    ''' The main window's name for ApplyWindowState.
    ''' </summary>
    Friend Sub LoadData(ByVal C As GridState)
        ApplyWindowState(C)
    End Sub

    Private Sub CHKVerTamañoActual_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CHKVerTamañoActual.CheckedChanged
        ' Does nothing while the form is hidden or when the box is unchecked. A checked box
        ' switches to free mode and loads the child's current size into the bars.
        If Me.Visible Then
            If Me.CHKVerTamañoActual.CheckState = CheckState.Checked Then
                Me.RBLibre.Checked = True

                ' Raised after free mode is selected, because that handler clears the flag on
                ' exit. It stops the bar handlers from unchecking this box while the values are
                ' set.
                LocalizationSettings._showTerms = True

                ' Both bars are clamped together: if either dimension is under the minimum, both
                ' bars go to their minimums.
                If My.Forms.MainForm.ActiveChild.WVG.Width < Me.TamañoMinimo.Width Or _
                My.Forms.MainForm.ActiveChild.WVG.Height < Me.TamañoMinimo.Height Then
                    Me.HSBAncho.Value = Me.HSBAncho.Minimum
                    Me.HSBAlto.Value = Me.HSBAlto.Minimum
                ElseIf My.Forms.MainForm.ActiveChild.WVG.Width > My.Computer.Screen.WorkingArea.Width Or _
                My.Forms.MainForm.ActiveChild.WVG.Height > My.Computer.Screen.WorkingArea.Height Then
                    ' This is the highest value a user can reach on a scrollbar. Free mode sets
                    ' Maximum to the working width plus LargeChange minus one, so with a width of
                    ' 1920 and a LargeChange of 10, Maximum is 1929 and this line gives 1920.
                    Me.HSBAncho.Value = Me.HSBAncho.Maximum - Me.HSBAncho.LargeChange + 1
                    Me.HSBAlto.Value = Me.HSBAlto.Maximum - Me.HSBAlto.LargeChange + 1
                Else
                    Me.HSBAncho.Value = My.Forms.MainForm.ActiveChild.WVG.Width
                    Me.HSBAlto.Value = My.Forms.MainForm.ActiveChild.WVG.Height
                End If

                Me.ActualizarPanTam()

                LocalizationSettings._showTerms = False
            End If
        End If
    End Sub

    Private Sub FRMTamaño_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Clears the main form's menu check mark when this dialog closes.
        My.Forms.MainForm.GetNonaryMenuItem.Checked = False
    End Sub


    Private Sub BTNAplicar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNAplicar.Click
        ' Hands the current bar values to the main form as the new size.
        My.Forms.MainForm.main_ResizeNEW(Nothing, Nothing, New Size(Me.HSBAncho.Value, Me.HSBAlto.Value))
    End Sub

    Private Sub HSBAncho_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HSBAncho.ValueChanged
        ' Skipped while the flag is raised, so programmatic changes do not cascade.
        If Not LocalizationSettings._showTerms Then
            If Me.RelacionAspecto > 0 Then
                LocalizationSettings._showTerms = True
                ' With a locked ratio, height follows width: 1280 at 16:9 gives 720. The flag
                ' stops HSBAlto's handler from recomputing the width back.
                Me.HSBAlto.Value = Me.HSBAncho.Value / Me.RelacionAspecto
                LocalizationSettings._showTerms = False
            End If

            ' And binds tighter than Or. The box is unchecked when the width stops matching the
            ' child's width while the box is enabled, or stops matching the minimum while it is
            ' disabled.
            If My.Forms.MainForm.ActiveChild.WVG.Width <> Me.HSBAncho.Value And Me.CHKVerTamañoActual.Enabled _
            Or TamañoMinimo.Width <> Me.HSBAncho.Value And Not Me.CHKVerTamañoActual.Enabled Then
                Me.CHKVerTamañoActual.CheckState = CheckState.Unchecked
                Me.CHKVerTamañoActual.Enabled = IIf(My.Forms.MainForm.ActiveChild.WVG.Width < Me.TamañoMinimo.Width Or My.Forms.MainForm.ActiveChild.WVG.Height < Me.TamañoMinimo.Height Or My.Forms.MainForm.ActiveChild.WVG.Width > My.Computer.Screen.WorkingArea.Width Or My.Forms.MainForm.ActiveChild.WVG.Height > My.Computer.Screen.WorkingArea.Height, _
                                                   False, True)
            End If

            Me.ActualizarPanTam()
        End If
    End Sub

    Private Sub HSBAlto_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HSBAlto.ValueChanged
        If Not LocalizationSettings._showTerms Then
            If Me.RelacionAspecto > 0 Then
                LocalizationSettings._showTerms = True
                ' The inverse of the width handler: width follows height, so 720 at 16:9 gives
                ' 1280.
                Me.HSBAncho.Value = Me.HSBAlto.Value * Me.RelacionAspecto
                LocalizationSettings._showTerms = False
            End If

            If My.Forms.MainForm.ActiveChild.WVG.Height <> Me.HSBAlto.Value And Me.CHKVerTamañoActual.Enabled _
            Or Me.TamañoMinimo.Height <> Me.HSBAlto.Value And Not Me.CHKVerTamañoActual.Enabled Then
                Me.CHKVerTamañoActual.CheckState = CheckState.Unchecked
                Me.CHKVerTamañoActual.Enabled = IIf(My.Forms.MainForm.ActiveChild.WVG.Width < Me.TamañoMinimo.Width Or My.Forms.MainForm.ActiveChild.WVG.Height < Me.TamañoMinimo.Height Or My.Forms.MainForm.ActiveChild.WVG.Width > My.Computer.Screen.WorkingArea.Width Or My.Forms.MainForm.ActiveChild.WVG.Height > My.Computer.Screen.WorkingArea.Height, _
                                               False, True)
            End If

            Me.ActualizarPanTam()
        End If
    End Sub

    Private Sub ActualizarPanTam() Handles Me.Load
        Dim W As Integer, alto As Integer
        Dim G As Graphics
        Dim BMP As Bitmap
        Dim eTami, nueLo As Integer
        Dim T1, T2 As String

        ' When the box is checked and the child's width is below the minimum or beyond the screen,
        ' a resource prefix marks the shown value as clamped. T2 does the same for height.
        T1 = IIf(Me.CHKVerTamañoActual.CheckState = CheckState.Checked, IIf(My.Forms.MainForm.ActiveChild.WVG.Width < Me.TamañoMinimo.Width, My.Resources.strCroppageScaric, IIf(My.Forms.MainForm.ActiveChild.WVG.Width > My.Computer.Screen.WorkingArea.Width, My.Resources.strCroppage, String.Empty)), _
                          String.Empty)

        T2 = IIf(Me.CHKVerTamañoActual.CheckState = CheckState.Checked, IIf(My.Forms.MainForm.ActiveChild.WVG.Height < Me.TamañoMinimo.Height, My.Resources.strCroppageScaric, IIf(My.Forms.MainForm.ActiveChild.WVG.Height > My.Computer.Screen.WorkingArea.Height, My.Resources.strCroppage, String.Empty)), _
                          String.Empty)

        Me.LBLValorAncho.Text = T1 & _
                                Me.HSBAncho.Value.ToString(System.Globalization.CultureInfo.CurrentCulture) & _
                                My.Resources.stricorafffsu

        Me.LBLValorAlto.Text = T2 & _
                               Me.HSBAlto.Value.ToString(System.Globalization.CultureInfo.CurrentCulture) & _
                               My.Resources.stricorafffsu

        ' Both labels end 8 pixels left of the width bar, so they line up on the right.
        Me.LBLValorAncho.Left = Me.HSBAncho.Left - Me.LBLValorAncho.Width - 8
        Me.LBLValorAlto.Left = Me.HSBAncho.Left - Me.LBLValorAlto.Width - 8

        If Me.RBLibre.Checked Then
            ' Free mode marks its radio button with one trailing symbol, added only if absent and
            ' removed in the other branch. It also shows the current ratio to three decimals.
            If Not Me.RBLibre.Text.EndsWith(My.Resources.simbolo_Asterisco) Then Me.RBLibre.Text &= My.Resources.simbolo_Asterisco

            Me.LBLValorRelacionAspecto.Text = LocalizationSettings.MiGuayNuevoFormatoDeStrinPadre(Me.HSBAncho.Value / Me.HSBAlto.Value, 3, False)
            Me.LBLValorRelacionAspecto.Left = PBVistaPrevia.Left - Me.LBLValorRelacionAspecto.Width - 8
        Else
            If Me.RBLibre.Text.EndsWith(My.Resources.simbolo_Asterisco) Then Me.RBLibre.Text = Microsoft.VisualBasic.Left(Me.RBLibre.Text, Me.RBLibre.Text.Length - 1)

            Me.LBLValorRelacionAspecto.Text = String.Empty
        End If

        W = Me.PBVistaPrevia.ClientSize.Width
        ' alto first holds the working width, then becomes a preview height that keeps the
        ' screen's proportions: a 160-pixel box on a 1920 by 1080 area gives 160 / 1.777 = 90.
        alto = My.Computer.Screen.WorkingArea.Width

        alto = W / (alto / My.Computer.Screen.WorkingArea.Height)

        ' Scales the chosen size into the preview: 1280 by 720 on that area gives 1280*160/1920 =
        ' 106.67, stored as 107, and 720*90/1080 = 60.
        eTami = Me.HSBAncho.Value * Me.PBVistaPrevia.ClientSize.Width / My.Computer.Screen.WorkingArea.Width
        nueLo = Me.HSBAlto.Value * alto / My.Computer.Screen.WorkingArea.Height

        BMP = New Bitmap(Me.PBVistaPrevia.ClientSize.Width, alto)

        G = Graphics.FromImage(BMP)

        G.Clear(Color.Black)
        ' Black stands for the working area and white for the chosen size, centred. With the
        ' numbers above, the corner is (26, 15), because 26.5 rounds to even.
        G.FillRectangle(Brushes.White, New Rectangle(New Point(((Me.PBVistaPrevia.ClientSize.Width - eTami) / 2), (alto - nueLo) / 2), New Size(eTami, nueLo)))

        Dim notWV As Integer = Math.Min(nueLo, eTami)

        ' Draws a square image fitted to the shorter side of the white box and centred on it.
        G.DrawImage(LocalizedResources.GetBitmap13(), New Rectangle(New Point(((Me.PBVistaPrevia.ClientSize.Width - notWV) / 2), (alto - notWV) / 2), New Size(notWV, notWV)))

        G.Dispose()

        ' The old image is disposed only after the box holds the new one.
        Dim anterior As Image = Me.PBVistaPrevia.Image
        Me.PBVistaPrevia.Image = BMP
        If anterior IsNot Nothing Then anterior.Dispose()
    End Sub

    Private Sub RB100_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB100.CheckedChanged
        ColocarDatos3(sender, Me.RAWSizes_1_1)
    End Sub

    Private Sub RB160_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB160.CheckedChanged
        ColocarDatos3(sender, Me.RAWSizes_16_10)
    End Sub

    Private Sub RB133_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB133.CheckedChanged
        ColocarDatos3(sender, Me.RAWSizes_4_3)
    End Sub

    Private Sub RB150_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB150.CheckedChanged
        ColocarDatos3(sender, Me.RAWSizes_3_2)
    End Sub

    Private Sub RB177_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB177.CheckedChanged
        ColocarDatos3(sender, Me.RAWSizes_16_9)
    End Sub

    Private Sub ColocarDatos3(ByVal sender As Object, ByVal RAWSizes() As Size)
        ' CheckedChanged fires both for the button losing the check and for the one gaining it.
        ' Only the checked button reloads the bars.
        If CBool(sender.Checked) Then
            Me.PEncadenado.BackgroundImage = LocalizedResources.GetBitmap04()

            ' Takes the ratio from the first list entry: 640 by 480 gives 1.333.
            Me.RelacionAspecto = RAWSizes(0).Width / RAWSizes(0).Height

            ' Changing Minimum or Maximum can move Value and raise ValueChanged, so the flag is
            ' held while the range changes.
            LocalizationSettings._showTerms = True

            Me.HSBAncho.Minimum = RAWSizes(0).Width
            Me.HSBAncho.Maximum = RAWSizes(RAWSizes.Length - 1).Width
            Me.HSBAlto.Minimum = RAWSizes(0).Height
            Me.HSBAlto.Maximum = RAWSizes(RAWSizes.Length - 1).Height

            ' Adding LargeChange minus one lets the user reach the largest listed size, since a
            ' scrollbar's top reachable value is Maximum minus LargeChange plus one.
            Me.HSBAncho.Maximum += (Me.HSBAncho.LargeChange - 1)
            Me.HSBAlto.Maximum += (Me.HSBAlto.LargeChange - 1)

            LocalizationSettings._showTerms = False

            ' Called directly after the flag drops, so height is recomputed from width under the
            ' new ratio and the preview is redrawn.
            Me.HSBAncho_ValueChanged(Nothing, Nothing)
        End If
    End Sub

    Private Sub RadioGuay_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBLibre.CheckedChanged
        If Me.RBLibre.Checked Then
            Me.PEncadenado.BackgroundImage = LocalizedResources.GetBitmap02()

            ' A zero ratio leaves the two bars independent.
            Me.RelacionAspecto = 0

            LocalizationSettings._showTerms = True

            ' The free range spans from the minimum size to the working area.
            Me.HSBAncho.Minimum = Me.TamañoMinimo.Width
            Me.HSBAncho.Maximum = My.Computer.Screen.WorkingArea.Width
            Me.HSBAlto.Minimum = Me.TamañoMinimo.Height
            Me.HSBAlto.Maximum = My.Computer.Screen.WorkingArea.Height

            Me.HSBAncho.Maximum += (Me.HSBAncho.LargeChange - 1)
            Me.HSBAlto.Maximum += (Me.HSBAlto.LargeChange - 1)

            Me.ActualizarPanTam()

            LocalizationSettings._showTerms = False
        End If
    End Sub

    Private Sub FRMTamaño_ResizeEnd(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ResizeEnd
        ' After a manual resize, the main form rearranges its children with this dialog passed in.
        My.Forms.MainForm.ArrangeMdiChildren(New Form() {Me}, 35, 35)
    End Sub

End Class
