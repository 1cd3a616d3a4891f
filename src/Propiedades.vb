''' <summary>
''' Shows the properties of the main form's active child window and keeps them in step with that
''' window's state. Adaptarte is driven by a GridState value. PointerMoved refreshes only the
''' pointer boxes. Ready, Drawn and Updated derive two widths from the scale factor, image width,
''' coordinate span and screen DPI, pick a unit and a comparison size for each, fill every box and
''' enable the group boxes. Closed disables the groups and clears most boxes. Each value is read
''' afresh from My.Forms.MainForm.ActiveChild, so that child must exist for any state except Closed.
''' </summary>
Friend NotInheritable Class Propiedades

    Friend Sub Adaptarte(ByVal Opcion As GridState)

        Select Case Opcion

            Case GridState.PointerMoved
                ' Pointer moves only touch the two pointer boxes, which keeps this path cheap. A
                ' coordinate of exactly zero leaves its box blank rather than showing 0.
                ' Coordinates are formatted with 17 as FormatValue's second argument, while widths
                ' further down use 2.
                Me.TXTCoordenadaXPuntero.Text = If(My.Forms.MainForm.ActiveChild.Pointer.X <> 0, LocalizationSettings.FormatValue(My.Forms.MainForm.ActiveChild.Pointer.X, 17, False), String.Empty)
                Me.TXTCoordenadaYPuntero.Text = If(My.Forms.MainForm.ActiveChild.Pointer.Y <> 0, LocalizationSettings.FormatValue(My.Forms.MainForm.ActiveChild.Pointer.Y, 17, False), String.Empty)

            ' All three states rebuild the whole panel. The one-pixel bitmap exists only so its
            ' resolution can be read, and it is disposed as soon as both widths are computed.
            Case GridState.Ready, GridState.Drawn, GridState.Updated
                Dim Dimensi, DimensiRango As String
                Dimensi = String.Empty
                DimensiRango = String.Empty
                Dim milimetro As System.Drawing.Bitmap = New System.Drawing.Bitmap(1, 1, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
                ' Under Mono a new bitmap reports 0 DPI: it is given the usual screen resolution of 96 DPI.
                If milimetro.HorizontalResolution = 0 Then milimetro.SetResolution(96, 96)
                ' Anchoimagen varies inversely with the coordinate span |XMax - XMin|, while
                ' Anchoimagenmm on the next line varies directly with it. Zooming in (a smaller
                ' span) therefore raises Anchoimagen and lowers Anchoimagenmm. Both divide by the
                ' DPI read from the bitmap and by the same 0.3937… constant.
                Dim Anchoimagen As Double = ((My.Forms.MainForm.ActiveChild.ScaleFactor * 2) * My.Forms.MainForm.ActiveChild.ImageSize.Width / Math.Abs(My.Forms.MainForm.ActiveChild.XMax - My.Forms.MainForm.ActiveChild.XMin)) / (milimetro.HorizontalResolution) / 0.39370078740157477 / 100000 'Ancho del área en kilómetros.
                Dim Anchoimagenmm As Double = (Math.Abs(My.Forms.MainForm.ActiveChild.XMax - My.Forms.MainForm.ActiveChild.XMin) * My.Forms.MainForm.ActiveChild.ImageSize.Width / (My.Forms.MainForm.ActiveChild.ScaleFactor * 2)) / (milimetro.HorizontalResolution) / 0.39370078740157477 * 10 'Ancho en milímetros
                milimetro.Dispose()
                ' AnchoRango is a divisor and AnchoimagenmRango is a multiplier. Dimensi and
                ' DimensiRango are the unit texts appended after the scaled numbers in
                ' TXTAnchoConjunto and TXTAnchoArea.
                Dim AnchoRango, AnchoimagenmRango As Double
                ' Thresholds are tested from largest to smallest, and the first match fixes the
                ' divisor and its unit text. For example, Anchoimagen = 5000 lands in the "> 1"
                ' branch and is shown as 5000/1. A value of 0.000005 falls to the last branch and
                ' shows 0.000005/0.000001 = 5. The two largest units join a decoded prefix to a
                ' localized resource text; the others use decoded text alone.
                If Anchoimagen > 9460800000000.0# Then
                    AnchoRango = 9460800000000.0#
                    Dimensi = StringDecoder.GetText(-671535689) + LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671546453), LocalizationSettings._primaryCulture)
                ElseIf Anchoimagen > 149597870.0 Then
                    AnchoRango = 149597870.0#
                    Dimensi = StringDecoder.GetText(-671535689) + LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671546489), LocalizationSettings._primaryCulture)
                ElseIf Anchoimagen > 1.0# Then
                    AnchoRango = 1.0#
                    Dimensi = StringDecoder.GetText(-671546388)
                ElseIf Anchoimagen > 0.001 Then
                    AnchoRango = 0.001
                    Dimensi = StringDecoder.GetText(-671546378)
                ElseIf Anchoimagen > 0.00001 Then
                    AnchoRango = 0.00001
                    Dimensi = StringDecoder.GetText(-671546431)
                ElseIf Anchoimagen < 0.00001 Then
                    AnchoRango = 0.000001
                    Dimensi = StringDecoder.GetText(-671546421)
                End If
                ' This ladder runs upward from the smallest threshold and multiplies instead of
                ' dividing. For example, 0.05 matches "< 1" and is shown as 0.05 × 1000 = 50. A
                ' value of 25 matches ">= 10" and is shown as 25 × 0.1 = 2.5. The last two
                ' branches reuse the same text keys as the last two branches of the Anchoimagen
                ' ladder.
                If Anchoimagenmm < 0.000000001 Then
                    AnchoimagenmRango = 1000000000000.0
                    DimensiRango = StringDecoder.GetText(-671546411)
                ElseIf Anchoimagenmm < 0.000001 Then
                    AnchoimagenmRango = 1000000000.0#
                    DimensiRango = StringDecoder.GetText(-671546401)
                ElseIf Anchoimagenmm < 0.001 Then
                    AnchoimagenmRango = 1000000.0#
                    DimensiRango = StringDecoder.GetText(-671546583)
                ElseIf Anchoimagenmm < 1.0# Then
                    AnchoimagenmRango = 1000.0#
                    DimensiRango = StringDecoder.GetText(-671546573)
                ElseIf Anchoimagenmm < 10.0# Then
                    AnchoimagenmRango = 1.0#
                    DimensiRango = StringDecoder.GetText(-671546421)
                ElseIf Anchoimagenmm >= 10.0# Then
                    AnchoimagenmRango = 0.1
                    DimensiRango = StringDecoder.GetText(-671546431)
                End If

                ' Compares Anchoimagen with a descending list of reference sizes. The first one it
                ' reaches or exceeds supplies a localized label, a separator and the ratio to two
                ' decimals. For example, 5000 is ≥ 4879.4 but below 6804.9, so the text shows that
                ' label with 5000/4879.4 ≈ 1.02. Widths under 2390 leave the comparison empty.
                Dim Imagen As String = String.Empty
                If Anchoimagen >= 9.4608E+17 Then
                    Imagen = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671546563), LocalizationSettings._primaryCulture) + StringDecoder.GetText(-671546598) + LocalizationSettings.FormatValue(Anchoimagen / 9.4608E+17, 2, False)
                ElseIf Anchoimagen >= 11818231730.0 Then
                    Imagen = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671546523), LocalizationSettings._primaryCulture) + StringDecoder.GetText(-671546598) + LocalizationSettings.FormatValue(Anchoimagen / 11818231730.0, 2, False)
                ElseIf Anchoimagen >= 1392000 Then
                    Imagen = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671546553), LocalizationSettings._primaryCulture) + StringDecoder.GetText(-671546598) + LocalizationSettings.FormatValue(Anchoimagen / 1392000, 2, False)
                ElseIf Anchoimagen >= 142984 Then
                    Imagen = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671546530), LocalizationSettings._primaryCulture) + StringDecoder.GetText(-671546598) + LocalizationSettings.FormatValue(Anchoimagen / 142984, 2, False)
                ElseIf Anchoimagen >= 120536 Then
                    Imagen = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671546691), LocalizationSettings._primaryCulture) + StringDecoder.GetText(-671546598) + LocalizationSettings.FormatValue(Anchoimagen / 120536, 2, False)
                ElseIf Anchoimagen >= 51118 Then
                    Imagen = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671546728), LocalizationSettings._primaryCulture) + StringDecoder.GetText(-671546598) + LocalizationSettings.FormatValue(Anchoimagen / 51118, 2, False)
                ElseIf Anchoimagen >= 49572 Then
                    Imagen = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671546635), LocalizationSettings._primaryCulture) + StringDecoder.GetText(-671546598) + LocalizationSettings.FormatValue(Anchoimagen / 49572, 2, False)
                ElseIf Anchoimagen >= 12756.28 Then
                    Imagen = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671546672), LocalizationSettings._primaryCulture) + StringDecoder.GetText(-671546598) + LocalizationSettings.FormatValue(Anchoimagen / 12756.28, 2, False)
                ElseIf Anchoimagen >= 12103.6 Then
                    ' Unlike its neighbours, this branch takes its label straight from a decoded
                    ' string, with no resource lookup and no separator appended.
                    Imagen = StringDecoder.GetText(-671546834) + LocalizationSettings.FormatValue(Anchoimagen / 12103.6, 2, False)
                ElseIf Anchoimagen >= 6804.9 Then
                    Imagen = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671546820), LocalizationSettings._primaryCulture) + StringDecoder.GetText(-671546598) + LocalizationSettings.FormatValue(Anchoimagen / 6804.9, 2, False)
                ElseIf Anchoimagen >= 4879.4 Then
                    Imagen = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671546855), LocalizationSettings._primaryCulture) + StringDecoder.GetText(-671546598) + LocalizationSettings.FormatValue(Anchoimagen / 4879.4, 2, False)
                ElseIf Anchoimagen >= 3474.8 Then
                    Imagen = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671546761), LocalizationSettings._primaryCulture) + StringDecoder.GetText(-671546598) + LocalizationSettings.FormatValue(Anchoimagen / 3474.8, 2, False)
                ElseIf Anchoimagen >= 2390 Then
                    Imagen = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671546797), LocalizationSettings._primaryCulture) + StringDecoder.GetText(-671546598) + LocalizationSettings.FormatValue(Anchoimagen / 2390, 2, False)
                ElseIf Anchoimagen < 2390 Then
                    Imagen = String.Empty
                End If

                ' This ladder climbs with "<=", so the smallest reference size at or above
                ' Anchoimagenmm is chosen and the ratio is at most 1. For example, 0.05 passes
                ' 0.03 and stops at 0.13, giving 0.05/0.13 ≈ 0.38. Anything above 0.5 leaves the
                ' box empty.
                Dim Punto = String.Empty
                If Anchoimagenmm <= 0.0000000000025 Then
                    Punto = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671539793), LocalizationSettings._primaryCulture) + StringDecoder.GetText(-671546598) + LocalizationSettings.FormatValue(Anchoimagenmm / 0.0000000000025, 2, False)
                ElseIf Anchoimagenmm <= 0.00000024 Then
                    Punto = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671539824), LocalizationSettings._primaryCulture) + StringDecoder.GetText(-671546598) + LocalizationSettings.FormatValue(Anchoimagenmm / 0.00000024, 2, False)
                ElseIf Anchoimagenmm <= 0.000000304 Then
                    Punto = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671539727), LocalizationSettings._primaryCulture) + StringDecoder.GetText(-671546598) + LocalizationSettings.FormatValue(Anchoimagenmm / 0.000000304, 2, False)
                ElseIf Anchoimagenmm <= 0.00000034 Then
                    Punto = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671539764), LocalizationSettings._primaryCulture) + StringDecoder.GetText(-671546598) + LocalizationSettings.FormatValue(Anchoimagenmm / 0.00000034, 2, False)
                ElseIf Anchoimagenmm <= 0.00000036 Then
                    Punto = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671539925), LocalizationSettings._primaryCulture) + StringDecoder.GetText(-671546598) + LocalizationSettings.FormatValue(Anchoimagenmm / 0.00000036, 2, False)
                ElseIf Anchoimagenmm <= 0.0000009 Then
                    Punto = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671539962), LocalizationSettings._primaryCulture) + StringDecoder.GetText(-671546598) + LocalizationSettings.FormatValue(Anchoimagenmm / 0.0000009, 2, False)
                ElseIf Anchoimagenmm <= 0.0000065 Then
                    Punto = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671539867), LocalizationSettings._primaryCulture) + StringDecoder.GetText(-671546598) + LocalizationSettings.FormatValue(Anchoimagenmm / 0.0000065, 2, False)
                ElseIf Anchoimagenmm <= 0.000012 Then
                    Punto = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671539900), LocalizationSettings._primaryCulture) + StringDecoder.GetText(-671546598) + LocalizationSettings.FormatValue(Anchoimagenmm / 0.000012, 2, False)
                ElseIf Anchoimagenmm <= 0.00003 Then
                    Punto = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671540060), LocalizationSettings._primaryCulture) + StringDecoder.GetText(-671546598) + LocalizationSettings.FormatValue(Anchoimagenmm / 0.00003, 2, False)
                ElseIf Anchoimagenmm <= 0.00013 Then
                    Punto = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671540094), LocalizationSettings._primaryCulture) + StringDecoder.GetText(-671546598) + LocalizationSettings.FormatValue(Anchoimagenmm / 0.00013, 2, False)
                ElseIf Anchoimagenmm <= 0.00022 Then
                    Punto = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671540065), LocalizationSettings._primaryCulture) + StringDecoder.GetText(-671546598) + LocalizationSettings.FormatValue(Anchoimagenmm / 0.00022, 2, False)
                ElseIf Anchoimagenmm <= 0.001 Then
                    Punto = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671539972), LocalizationSettings._primaryCulture) + StringDecoder.GetText(-671546598) + LocalizationSettings.FormatValue(Anchoimagenmm / 0.001, 2, False)
                ElseIf Anchoimagenmm <= 0.007 Then
                    Punto = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671540006), LocalizationSettings._primaryCulture) + StringDecoder.GetText(-671546598) + LocalizationSettings.FormatValue(Anchoimagenmm / 0.007, 2, False)
                ElseIf Anchoimagenmm <= 0.008 Then
                    Punto = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671540166), LocalizationSettings._primaryCulture) + StringDecoder.GetText(-671546598) + LocalizationSettings.FormatValue(Anchoimagenmm / 0.008, 2, False)
                ElseIf Anchoimagenmm <= 0.03 Then
                    Punto = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671540195), LocalizationSettings._primaryCulture) + StringDecoder.GetText(-671546598) + LocalizationSettings.FormatValue(Anchoimagenmm / 0.03, 2, False)
                ElseIf Anchoimagenmm <= 0.13 Then
                    Punto = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671540099), LocalizationSettings._primaryCulture) + StringDecoder.GetText(-671546598) + LocalizationSettings.FormatValue(Anchoimagenmm / 0.13, 2, False)
                ElseIf Anchoimagenmm <= 0.5 Then
                    Punto = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671540138), LocalizationSettings._primaryCulture) + StringDecoder.GetText(-671546598) + LocalizationSettings.FormatValue(Anchoimagenmm / 0.5, 2, False)
                ElseIf Anchoimagenmm > 0.5 Then
                    Punto = String.Empty
                End If


                ' These lines join each scaled number with the unit or comparison text chosen
                ' above. TXTAnchoConjunto and TXTAnchoArea use the divisor and multiplier picked
                ' by the two unit ladders.
                Me.TXTAnchoConjunto.Text = LocalizationSettings.FormatValue(Anchoimagen / AnchoRango, 2, False) + Dimensi
                Me.TXTComparacionAnchoConjunto.Text = Imagen
                Me.TXTAnchoArea.Text = LocalizationSettings.FormatValue(Anchoimagenmm * AnchoimagenmRango, 2, False) + DimensiRango
                Me.TXTComparacionAnchoArea.Text = Punto
                ' Width and height are written with the current culture and joined by decoded
                ' separator texts. Unlike the other numbers here, they do not go through
                ' LocalizationSettings.FormatValue.
                Me.TXTTamañoImpresion.Text = My.Forms.MainForm.ActiveChild.ImageSize.Width.ToString(System.Globalization.CultureInfo.CurrentCulture) + StringDecoder.GetText(-671533245) + My.Forms.MainForm.ActiveChild.ImageSize.Height.ToString(System.Globalization.CultureInfo.CurrentCulture) + StringDecoder.GetText(-671533235)
                ' VB's "/" always divides in floating point, so an 800 × 600 image shows 1.333 at
                ' three decimals.
                Me.TXTRelacionAspecto.Text = LocalizationSettings.FormatValue(My.Forms.MainForm.ActiveChild.ImageSize.Width / My.Forms.MainForm.ActiveChild.ImageSize.Height, 3, False)
                Me.TXTXMin.Text = LocalizationSettings.FormatValue(My.Forms.MainForm.ActiveChild.XMin, 17, False)
                Me.TXTXMax.Text = LocalizationSettings.FormatValue(My.Forms.MainForm.ActiveChild.XMax, 17, False)
                Me.TXTYMin.Text = LocalizationSettings.FormatValue(My.Forms.MainForm.ActiveChild.YMin, 17, False)
                Me.TXTYMax.Text = LocalizationSettings.FormatValue(My.Forms.MainForm.ActiveChild.YMax, 17, False)
                ' XMax minus half the span is the midpoint. For example, XMin = -2 and XMax = 1
                ' give 1 - 1.5 = -0.5; the Y centre is worked out the same way.
                Me.TXTCoordenadaCentralX.Text = LocalizationSettings.FormatValue(My.Forms.MainForm.ActiveChild.XMax - ((My.Forms.MainForm.ActiveChild.XMax - My.Forms.MainForm.ActiveChild.XMin) / 2), 17, False)
                Me.TXTCoordenadaCentralY.Text = LocalizationSettings.FormatValue(My.Forms.MainForm.ActiveChild.YMax - ((My.Forms.MainForm.ActiveChild.YMax - My.Forms.MainForm.ActiveChild.YMin) / 2), 17, False)

                ' Repeats the PointerMoved update so a full refresh also shows the current
                ' pointer, again blanking any coordinate that is exactly zero.
                Me.TXTCoordenadaXPuntero.Text = If(My.Forms.MainForm.ActiveChild.Pointer.X <> 0, LocalizationSettings.FormatValue(My.Forms.MainForm.ActiveChild.Pointer.X, 17, False), String.Empty)
                Me.TXTCoordenadaYPuntero.Text = If(My.Forms.MainForm.ActiveChild.Pointer.Y <> 0, LocalizationSettings.FormatValue(My.Forms.MainForm.ActiveChild.Pointer.Y, 17, False), String.Empty)
                ' The fractal type is read from ActiveChild.FractalType with the argument 1. The
                ' identifier and comment are copied as they stand.
                Me.TXTTipoFractal.Text = My.Forms.MainForm.ActiveChild.FractalType(1)
                Me.TXTIdentificador.Text = My.Forms.MainForm.ActiveChild.Identifier
                Me.TXTComentario.Text = My.Forms.MainForm.ActiveChild.Comment
                Dim C As Object
                ' Each Select call puts a zero-length selection at the end of the box's text, so
                ' the caret sits after the last character of these long numbers.
                Me.TXTAnchoConjunto.Select(Me.TXTAnchoConjunto.Text.Length, 0)
                Me.TXTAnchoArea.Select(Me.TXTAnchoArea.Text.Length, 0)
                Me.TXTXMin.Select(Me.TXTXMin.Text.Length, 0)
                Me.TXTXMax.Select(Me.TXTXMax.Text.Length, 0)
                Me.TXTYMin.Select(Me.TXTYMin.Text.Length, 0)
                Me.TXTYMax.Select(Me.TXTYMax.Text.Length, 0)
                Me.TXTCoordenadaCentralX.Select(Me.TXTCoordenadaCentralX.Text.Length, 0)
                Me.TXTCoordenadaCentralY.Select(Me.TXTCoordenadaCentralY.Text.Length, 0)

                ' The member names below are hidden strings; under the StringDecoder stand-in they name no
                ' member, and the caret pass is skipped.
                Try
                ' Types are matched by class name, so only controls whose class is named exactly
                ' GroupBox or TextBox take part; a subclass with another name is skipped. Members
                ' are reached through CallByName with decoded names, and the method call passes
                ' the arguments 0 and 0.
                For Each T In Me.TPDimensiones.Controls
                    If T.GetType().Name = GetType(GroupBox).Name Then
                        For Each C In CallByName(T, StringDecoder.GetText(-671539279), CallType.Get)
                            If C.GetType().Name = GetType(TextBox).Name Then
                                CallByName(C, StringDecoder.GetText(-671539266), CallType.Method, 0, 0)
                            End If
                        Next
                    End If
                Next

                ' The same pass runs over the coordinates page. Because one Try surrounds both
                ' loops, a MissingMemberException raised on the first page also skips this second
                ' loop.
                For Each T In Me.TPCoordenadas.Controls
                    If T.GetType().Name = GetType(GroupBox).Name Then
                        For Each C In CallByName(T, StringDecoder.GetText(-671539279), CallType.Get)
                            If C.GetType().Name = GetType(TextBox).Name Then
                                CallByName(C, StringDecoder.GetText(-671539266), CallType.Method, 0, 0)
                            End If
                        Next
                    End If
                Next
                Catch ex As MissingMemberException
                End Try

                ' The groups are enabled only after every box has been filled. Closed reverses
                ' this by disabling the same seven groups.
                Me.GBDimensionesConjunto.Enabled = True
                Me.GBDimensionesArea.Enabled = True
                Me.GBImagen.Enabled = True
                Me.GBCoordenadasArea.Enabled = True
                Me.GBCoordenadasPunto.Enabled = True
                Me.GBCoordenadasPuntero.Enabled = True
                Me.GBGeneral.Enabled = True


            ' Closed disables the groups first and then empties the text boxes, so an empty panel
            ' is never shown as editable. The pointer boxes are not among those cleared here.
            Case GridState.Closed
                Me.GBGeneral.Enabled = False
                Me.GBCoordenadasPuntero.Enabled = False
                Me.GBCoordenadasPunto.Enabled = False
                Me.GBCoordenadasArea.Enabled = False
                Me.GBImagen.Enabled = False
                Me.GBDimensionesArea.Enabled = False
                Me.GBDimensionesConjunto.Enabled = False

                Me.TXTAnchoConjunto.Clear()
                Me.TXTAnchoArea.Clear()
                Me.TXTComparacionAnchoConjunto.Clear()
                Me.TXTComparacionAnchoArea.Clear()
                Me.TXTCoordenadaCentralX.Clear()
                Me.TXTCoordenadaCentralY.Clear()
                Me.TXTTamañoImpresion.Clear()
                Me.TXTRelacionAspecto.Clear()
                Me.TXTTipoFractal.Clear()
                Me.TXTIdentificador.Clear()
                Me.TXTComentario.Clear()
                Me.TXTXMax.Clear()
                Me.TXTXMin.Clear()
                Me.TXTYMax.Clear()
                Me.TXTYMin.Clear()

        End Select
    End Sub

    ''' <summary>
    ''' The main window's name for Adaptarte.
    ''' </summary>
    Friend Sub LoadData(ByVal Opcion As GridState)
        Adaptarte(Opcion)
    End Sub

    Private Sub Propiedades_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Unchecks the main form's menu item for this window, so the menu matches the window once
        ' it closes.
        My.Forms.MainForm.GetMenuItem23().Checked = False
    End Sub

#Region "Evento al iniciar el Formulario"

    Private Sub Propiedades_Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form icon is assigned at load time from LocalizedResources rather than in the
        ' designer.
        Me.Icon = LocalizedResources.GetIcon04()
    End Sub

#End Region

#Region "Evento al terminar de modificar el tamaño y posición del Formulario"

    Private Sub Propiedades_Form_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd
        ' When a drag or resize ends, only this form is handed to the main form's
        ' ArrangeMdiChildren, together with the values 35 and 35.
        My.Forms.MainForm.ArrangeMdiChildren(New Form() {Me}, 35, 35)
    End Sub

#End Region

End Class
