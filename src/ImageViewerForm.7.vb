' Draws a dashed zoom outline onto a fresh copy of the main form's preview image and keeps the
' text of several scroll-bar labels in step with their values. The preview methods share the main
' form's PreviewState: UpdateOverlayPreview works out an inset rectangle from the zoom bar and
' SourceImage's size, then calls RenewOverlay to get a clean OverlayImage with its own
' OverlayGraphics. It draws on that copy and only then hands it to the preview box. The slider
' handlers divide each bar's value by _increment and print whole results as integers and
' fractional ones through LocalizationSettings.Redondear, using GetTrackBar4().Maximum as its
' second argument. Every handler finishes by enabling the button tied to its bar or bars.
Partial Friend NotInheritable Class ImageViewerForm
	Inherits Form

	''' <summary>
	''' The outline is drawn on a fresh copy of SourceImage each time, so earlier
	''' outlines do not pile up and the source stays untouched. The Graphics must come
	''' from this new bitmap, not the previous one. The old copy and its Graphics are released
	''' first; the caller shows the new copy before anything repaints.
	''' </summary>
	Private Sub RenewOverlay()
		' The Graphics is released before the bitmap it draws on, because it must not outlive that
		' bitmap.
		If AppHost.GetForms().GetMainForm().PreviewState.OverlayGraphics IsNot Nothing Then AppHost.GetForms().GetMainForm().PreviewState.OverlayGraphics.Dispose()
		' The overlay bitmap is disposed only when it is a separate object from SourceImage, so an
		' overlay that still points at the source bitmap never destroys the source.
		If AppHost.GetForms().GetMainForm().PreviewState.OverlayImage IsNot Nothing AndAlso AppHost.GetForms().GetMainForm().PreviewState.OverlayImage IsNot AppHost.GetForms().GetMainForm().PreviewState.SourceImage Then AppHost.GetForms().GetMainForm().PreviewState.OverlayImage.Dispose()
		' New Bitmap(SourceImage) makes a separate pixel copy, so drawing below only ever marks
		' the overlay.
		AppHost.GetForms().GetMainForm().PreviewState.OverlayImage = New Bitmap(AppHost.GetForms().GetMainForm().PreviewState.SourceImage)
		' Every later DrawRectangle or DrawLine in UpdateOverlayPreview goes through this
		' Graphics, so it must be created after the new bitmap exists.
		AppHost.GetForms().GetMainForm().PreviewState.OverlayGraphics = Graphics.FromImage(AppHost.GetForms().GetMainForm().PreviewState.OverlayImage)
	End Sub

	''' <summary>Cuando se cambia el zoom de una imagen</summary>
	Private Sub UpdateOverlayPreview(ByVal sender As Object, ByVal e As EventArgs)

		' An image with zero width or height skips all drawing and label updates, which also keeps
		' the aspect-ratio division below from dividing by a zero height; the button further down
		' is still enabled.
		If Not (AppHost.GetForms().GetMainForm().PreviewState.SourceImage.Width = 0) And Not (AppHost.GetForms().GetMainForm().PreviewState.SourceImage.Height = 0) Then

			' These four points lie 2 pixels left, right, above and below the image centre and
			' form the small marker drawn when the outline gets too narrow.
			Dim CenterLeft As Point = New Point(AppHost.GetForms().GetMainForm().PreviewState.SourceImage.Width / 2 - 2, AppHost.GetForms().GetMainForm().PreviewState.SourceImage.Height / 2)
			Dim CenterRight As Point = New Point(AppHost.GetForms().GetMainForm().PreviewState.SourceImage.Width / 2 + 2, AppHost.GetForms().GetMainForm().PreviewState.SourceImage.Height / 2)
			Dim CenterTop As Point = New Point(AppHost.GetForms().GetMainForm().PreviewState.SourceImage.Width / 2, AppHost.GetForms().GetMainForm().PreviewState.SourceImage.Height / 2 - 2)
			Dim CenterBottom As Point = New Point(AppHost.GetForms().GetMainForm().PreviewState.SourceImage.Width / 2, AppHost.GetForms().GetMainForm().PreviewState.SourceImage.Height / 2 + 2)

			Dim zoom As Integer = GetHScrollBar12().Value
			' Width over height as a Double, for example 200 / 100 = 2, so the vertical inset
			' below is the zoom divided by 2.
			Dim AspectRatio As Double = AppHost.GetForms().GetMainForm().PreviewState.SourceImage.Width / AppHost.GetForms().GetMainForm().PreviewState.SourceImage.Height

			Dim ProportionalBorder As Rectangle = New Rectangle()

			' The width is always reduced by an odd amount: an even |zoom| is bumped up by one.
			' With width 200 and zoom 10 the rectangle is 200 - 11 = 189 wide.
			ProportionalBorder.Width = AppHost.GetForms().GetMainForm().PreviewState.SourceImage.Width - IIf(((Math.Abs(zoom) Mod 2) = 0), CInt(Math.Abs(zoom) + 1), CInt(Math.Abs(zoom)))
			' Because the reduction k is odd, W - 1 - (W - k) = k - 1 is even and the halving is
			' exact: (199 - 189) / 2 = 5. DrawRectangle covers X through X + Width inclusive (5 to
			' 194), leaving 5 untouched pixels on each side.
			ProportionalBorder.X = (AppHost.GetForms().GetMainForm().PreviewState.SourceImage.Width - 1 - ProportionalBorder.Width) / 2
			' Height follows the same odd-reduction rule with the zoom scaled down by the aspect
			' ratio, keeping the outline proportional; with height 100, zoom 10 and ratio 2 the
			' reduction is 5 and Height becomes 95. A fractional quotient is converted when stored
			' in the integer Height.
			ProportionalBorder.Height = AppHost.GetForms().GetMainForm().PreviewState.SourceImage.Height - IIf(((Math.Abs(zoom / AspectRatio) Mod 2) = 0), Math.Abs(zoom / AspectRatio) + 1, Math.Abs(zoom / AspectRatio))
			' Same centring as X: (100 - 1 - 95) / 2 = 2 pixels above and below.
			ProportionalBorder.Y = (AppHost.GetForms().GetMainForm().PreviewState.SourceImage.Height - 1 - ProportionalBorder.Height) / 2

			' Zero and positive zoom take this branch; only negative values go to the red branch
			' below.
			If Not (zoom < 0) Then

				' The label shows the zoom as a percentage of the image width. With value 50 and
				' width 200 that is exactly 25 and is printed as an integer. With value 25 it is
				' 12.5, which is not whole and goes through Redondear with argument 2.
				GetLabel14().Text = StringDecoder.GetText(-671514667) & IIf(CInt(GetHScrollBar12().Value * 100 / AppHost.GetForms().GetMainForm().PreviewState.SourceImage.Width) - GetHScrollBar12().Value * 100 / AppHost.GetForms().GetMainForm().PreviewState.SourceImage.Width = 0, CInt(GetHScrollBar12().Value * 100 / AppHost.GetForms().GetMainForm().PreviewState.SourceImage.Width), LocalizationSettings.Redondear(GetHScrollBar12().Value * 100 / AppHost.GetForms().GetMainForm().PreviewState.SourceImage.Width, 2, False)) & StringDecoder.GetText(-671514845)
				Dim GreenDotted As Pen = New Pen(Color.Green)
				GreenDotted.DashStyle = Drawing2D.DashStyle.Dash
				' RenewOverlay runs here, before any drawing, so each zoom change starts from an
				' unmarked copy of the source.
				RenewOverlay()

				' At zoom 0 nothing is drawn, and the preview box receives a plain copy of the
				' source.
				If GetHScrollBar12().Value > 0 Then

					' Once the rectangle would be 2 pixels wide or less it is swapped for the
					' green centre cross.
					If ProportionalBorder.Width > 2 Then
						' The solid white rectangle goes down first and the dashed green one over
						' it, so the gaps between dashes show white rather than the picture
						' underneath.
						AppHost.GetForms().GetMainForm().PreviewState.OverlayGraphics.DrawRectangle(Pens.White, ProportionalBorder)
						AppHost.GetForms().GetMainForm().PreviewState.OverlayGraphics.DrawRectangle(GreenDotted, ProportionalBorder)
					Else
						' Two short lines through the centre, horizontal then vertical, form a
						' cross.
						AppHost.GetForms().GetMainForm().PreviewState.OverlayGraphics.DrawLine(Pens.LimeGreen, CenterLeft, CenterRight)
						AppHost.GetForms().GetMainForm().PreviewState.OverlayGraphics.DrawLine(Pens.LimeGreen, CenterTop, CenterBottom)
					End If

				End If
				' The pen is created on every call and must be disposed on every call, whether or
				' not it was used.
				GreenDotted.Dispose()

				' The new overlay is shown right after drawing, replacing the bitmap that
				' RenewOverlay just disposed.
				AppHost.GetForms().GetMainForm().PreviewState.GetPreviewBox().Image = AppHost.GetForms().GetMainForm().PreviewState.OverlayImage

			ElseIf zoom < 0 Then

				' Same percentage rule as the positive branch but with a different prefix text,
				' and the value is printed as an absolute number, so -25 shows as 25.
				GetLabel14().Text = StringDecoder.GetText(-671514838) & IIf(CInt(GetHScrollBar12().Value * 100 / AppHost.GetForms().GetMainForm().PreviewState.SourceImage.Width) - GetHScrollBar12().Value * 100 / AppHost.GetForms().GetMainForm().PreviewState.SourceImage.Width = 0, Math.Abs(CInt(GetHScrollBar12().Value * 100 / AppHost.GetForms().GetMainForm().PreviewState.SourceImage.Width)), LocalizationSettings.Redondear(Math.Abs(GetHScrollBar12().Value * 100 / AppHost.GetForms().GetMainForm().PreviewState.SourceImage.Width), 2, False)) & StringDecoder.GetText(-671514845)
				Dim RedDotted As Pen = New Pen(Color.Red)
				RedDotted.DashStyle = Drawing2D.DashStyle.Dash
				RenewOverlay()

				' Unlike the positive branch, negative zoom always draws something, since zoom
				' here is never 0.
				If ProportionalBorder.Width > 2 Then
					AppHost.GetForms().GetMainForm().PreviewState.OverlayGraphics.DrawRectangle(Pens.White, ProportionalBorder)
					AppHost.GetForms().GetMainForm().PreviewState.OverlayGraphics.DrawRectangle(RedDotted, ProportionalBorder)
				Else
					' Only the horizontal centre line is drawn in red, so this marker differs from
					' the cross shown for positive zoom.
					AppHost.GetForms().GetMainForm().PreviewState.OverlayGraphics.DrawLine(Pens.Red, CenterLeft, CenterRight)
				End If
				RedDotted.Dispose()

				' As in the positive branch, the freshly drawn overlay replaces the disposed one
				' in the preview box.
				AppHost.GetForms().GetMainForm().PreviewState.GetPreviewBox().Image = AppHost.GetForms().GetMainForm().PreviewState.OverlayImage

			End If

		End If

		' Runs whether or not anything was drawn, including for an empty image.
		GetButton15().Enabled = True

	End Sub

	''' <summary>Actualiza la etiqueta del primer deslizador</summary>
	Private Sub UpdateFirstSliderLabel(ByVal sender As Object, ByVal e As EventArgs)
		' Values outside Minimum to Maximum leave the label as it was. The displayed number is
		' Value / _increment.
		If GetHScrollBar22().Value >= 0 And GetHScrollBar22().Value <= GetHScrollBar22().Maximum Then
			' CInt(x) - x = 0 only when x is whole. With _increment 10, a value of 20 prints 2,
			' while 15 gives 1.5, which goes through Redondear with GetTrackBar4().Maximum as its
			' second argument.
			GetLabel19().Text = StringDecoder.GetText(-671514824) & IIf(CInt(GetHScrollBar22().Value / _increment) - GetHScrollBar22().Value / _increment = 0, CInt(GetHScrollBar22().Value / _increment), LocalizationSettings.Redondear(GetHScrollBar22().Value / _increment, GetTrackBar4().Maximum, False))
		ElseIf GetHScrollBar22().Value < 0 And GetHScrollBar22().Value >= GetHScrollBar22().Minimum Then
			' Negative values use their own prefix text and print the absolute quotient, so -15
			' with _increment 10 becomes 1.5 after the prefix.
			GetLabel19().Text = StringDecoder.GetText(-671514872) & IIf(CInt(GetHScrollBar22().Value / _increment) - GetHScrollBar22().Value / _increment = 0, CInt(Math.Abs(GetHScrollBar22().Value / _increment)), LocalizationSettings.Redondear(Math.Abs(GetHScrollBar22().Value / _increment), GetTrackBar4().Maximum, False))
		End If
		' The first and second sliders share this button, and either one changing enables it.
		GetButton23().Enabled = True
	End Sub

	''' <summary>Actualiza la etiqueta del segundo deslizador</summary>
	Private Sub UpdateSecondSliderLabel(ByVal sender As Object, ByVal e As EventArgs)
		' Same scheme as the first slider with its own label. Its two prefix texts are the ones
		' reused by the sixth, eighth and tenth sliders.
		If GetHScrollBar20().Value >= 0 And GetHScrollBar20().Value <= GetHScrollBar20().Maximum Then
			GetLabel21().Text = StringDecoder.GetText(-671514856) & IIf(CInt(GetHScrollBar20().Value / _increment) - GetHScrollBar20().Value / _increment = 0, CInt(GetHScrollBar20().Value / _increment), LocalizationSettings.Redondear(GetHScrollBar20().Value / _increment, GetTrackBar4().Maximum, False))
		ElseIf GetHScrollBar20().Value < 0 And GetHScrollBar20().Value >= GetHScrollBar20().Minimum Then
			GetLabel21().Text = StringDecoder.GetText(-671514776) & IIf(CInt(GetHScrollBar20().Value / _increment) - GetHScrollBar20().Value / _increment = 0, CInt(Math.Abs(GetHScrollBar20().Value / _increment)), LocalizationSettings.Redondear(Math.Abs(GetHScrollBar20().Value / _increment), GetTrackBar4().Maximum, False))
		End If
		' The second slider enables the same button as the first.
		GetButton23().Enabled = True
	End Sub

	''' <summary>Actualiza la etiqueta del tercer deslizador</summary>
	Private Sub UpdateThirdSliderLabel(ByVal sender As Object, ByVal e As EventArgs)
		' Same value-over-_increment formatting for the increment Y bar, with its own pair of
		' prefix texts.
		If GetIncrementYBar().Value >= 0 And GetIncrementYBar().Value <= GetIncrementYBar().Maximum Then
			GetIncrementYLabel().Text = StringDecoder.GetText(-671514760) & IIf(CInt(GetIncrementYBar().Value / _increment) - GetIncrementYBar().Value / _increment = 0, CInt(GetIncrementYBar().Value / _increment), LocalizationSettings.Redondear(GetIncrementYBar().Value / _increment, GetTrackBar4().Maximum, False))
		ElseIf GetIncrementYBar().Value < 0 And GetIncrementYBar().Value >= GetIncrementYBar().Minimum Then
			GetIncrementYLabel().Text = StringDecoder.GetText(-671514808) & IIf(CInt(GetIncrementYBar().Value / _increment) - GetIncrementYBar().Value / _increment = 0, CInt(Math.Abs(GetIncrementYBar().Value / _increment)), LocalizationSettings.Redondear(Math.Abs(GetIncrementYBar().Value / _increment), GetTrackBar4().Maximum, False))
		End If
		' The increment Y and X bars share GetIncrementButton.
		GetIncrementButton().Enabled = True
	End Sub

	''' <summary>Actualiza la etiqueta del cuarto deslizador</summary>
	Private Sub UpdateFourthSliderLabel(ByVal sender As Object, ByVal e As EventArgs)
		' Same formatting for the increment X bar; it enables the same button as the Y bar.
		If GetIncrementXBar().Value >= 0 And GetIncrementXBar().Value <= GetIncrementXBar().Maximum Then
			GetIncrementXLabel().Text = StringDecoder.GetText(-671514792) & IIf(CInt(GetIncrementXBar().Value / _increment) - GetIncrementXBar().Value / _increment = 0, CInt(GetIncrementXBar().Value / _increment), LocalizationSettings.Redondear(GetIncrementXBar().Value / _increment, GetTrackBar4().Maximum, False))
		ElseIf GetIncrementXBar().Value < 0 And GetIncrementXBar().Value >= GetIncrementXBar().Minimum Then
			GetIncrementXLabel().Text = StringDecoder.GetText(-671514968) & IIf(CInt(GetIncrementXBar().Value / _increment) - GetIncrementXBar().Value / _increment = 0, CInt(Math.Abs(GetIncrementXBar().Value / _increment)), LocalizationSettings.Redondear(Math.Abs(GetIncrementXBar().Value / _increment), GetTrackBar4().Maximum, False))
		End If
		GetIncrementButton().Enabled = True
	End Sub

	''' <summary>Actualiza la etiqueta del quinto deslizador</summary>
	Private Sub UpdateFifthSliderLabel(ByVal sender As Object, ByVal e As EventArgs)
		' The fifth slider uses the same prefix text ids as the first, seventh and ninth sliders.
		If GetHScrollBar28().Value >= 0 And GetHScrollBar28().Value <= GetHScrollBar28().Maximum Then
			GetLabel25().Text = StringDecoder.GetText(-671514824) & IIf(CInt(GetHScrollBar28().Value / _increment) - GetHScrollBar28().Value / _increment = 0, CInt(GetHScrollBar28().Value / _increment), LocalizationSettings.Redondear(GetHScrollBar28().Value / _increment, GetTrackBar4().Maximum, False))
		ElseIf GetHScrollBar28().Value < 0 And GetHScrollBar28().Value >= GetHScrollBar28().Minimum Then
			GetLabel25().Text = StringDecoder.GetText(-671514872) & IIf(CInt(GetHScrollBar28().Value / _increment) - GetHScrollBar28().Value / _increment = 0, CInt(Math.Abs(GetHScrollBar28().Value / _increment)), LocalizationSettings.Redondear(Math.Abs(GetHScrollBar28().Value / _increment), GetTrackBar4().Maximum, False))
		End If
		' The fifth and sixth sliders share GetButton29.
		GetButton29().Enabled = True
	End Sub

	''' <summary>Actualiza la etiqueta del sexto deslizador</summary>
	Private Sub UpdateSixthSliderLabel(ByVal sender As Object, ByVal e As EventArgs)
		If GetHScrollBar26().Value >= 0 And GetHScrollBar26().Value <= GetHScrollBar26().Maximum Then
			GetLabel27().Text = StringDecoder.GetText(-671514856) & IIf(CInt(GetHScrollBar26().Value / _increment) - GetHScrollBar26().Value / _increment = 0, CInt(GetHScrollBar26().Value / _increment), LocalizationSettings.Redondear(GetHScrollBar26().Value / _increment, GetTrackBar4().Maximum, False))
		ElseIf GetHScrollBar26().Value < 0 And GetHScrollBar26().Value >= GetHScrollBar26().Minimum Then
			GetLabel27().Text = StringDecoder.GetText(-671514776) & IIf(CInt(GetHScrollBar26().Value / _increment) - GetHScrollBar26().Value / _increment = 0, CInt(Math.Abs(GetHScrollBar26().Value / _increment)), LocalizationSettings.Redondear(Math.Abs(GetHScrollBar26().Value / _increment), GetTrackBar4().Maximum, False))
		End If
		GetButton29().Enabled = True
	End Sub

	''' <summary>Actualiza la etiqueta del séptimo deslizador</summary>
	Private Sub UpdateSeventhSliderLabel(ByVal sender As Object, ByVal e As EventArgs)
		' Same prefix ids as the first slider, applied to GetLabel31.
		If GetHScrollBar34().Value >= 0 And GetHScrollBar34().Value <= GetHScrollBar34().Maximum Then
			GetLabel31().Text = StringDecoder.GetText(-671514824) & IIf(CInt(GetHScrollBar34().Value / _increment) - GetHScrollBar34().Value / _increment = 0, CInt(GetHScrollBar34().Value / _increment), LocalizationSettings.Redondear(GetHScrollBar34().Value / _increment, GetTrackBar4().Maximum, False))
		ElseIf GetHScrollBar34().Value < 0 And GetHScrollBar34().Value >= GetHScrollBar34().Minimum Then
			GetLabel31().Text = StringDecoder.GetText(-671514872) & IIf(CInt(GetHScrollBar34().Value / _increment) - GetHScrollBar34().Value / _increment = 0, CInt(Math.Abs(GetHScrollBar34().Value / _increment)), LocalizationSettings.Redondear(Math.Abs(GetHScrollBar34().Value / _increment), GetTrackBar4().Maximum, False))
		End If
		' The seventh and eighth sliders share GetButton32, the ninth and tenth GetButton38.
		GetButton32().Enabled = True
	End Sub

	''' <summary>Actualiza la etiqueta del octavo deslizador</summary>
	Private Sub UpdateEighthSliderLabel(ByVal sender As Object, ByVal e As EventArgs)
		If GetHScrollBar35().Value >= 0 And GetHScrollBar35().Value <= GetHScrollBar35().Maximum Then
			GetLabel33().Text = StringDecoder.GetText(-671514856) & IIf(CInt(GetHScrollBar35().Value / _increment) - GetHScrollBar35().Value / _increment = 0, CInt(GetHScrollBar35().Value / _increment), LocalizationSettings.Redondear(GetHScrollBar35().Value / _increment, GetTrackBar4().Maximum, False))
		ElseIf GetHScrollBar35().Value < 0 And GetHScrollBar35().Value >= GetHScrollBar35().Minimum Then
			GetLabel33().Text = StringDecoder.GetText(-671514776) & IIf(CInt(GetHScrollBar35().Value / _increment) - GetHScrollBar35().Value / _increment = 0, CInt(Math.Abs(GetHScrollBar35().Value / _increment)), LocalizationSettings.Redondear(Math.Abs(GetHScrollBar35().Value / _increment), GetTrackBar4().Maximum, False))
		End If
		GetButton32().Enabled = True
	End Sub

	''' <summary>Actualiza la etiqueta del noveno deslizador</summary>
	Private Sub UpdateNinthSliderLabel(ByVal sender As Object, ByVal e As EventArgs)
		' Same formatting as the seventh slider, writing to GetLabel37.
		If GetHScrollBar40().Value >= 0 And GetHScrollBar40().Value <= GetHScrollBar40().Maximum Then
			GetLabel37().Text = StringDecoder.GetText(-671514824) & IIf(CInt(GetHScrollBar40().Value / _increment) - GetHScrollBar40().Value / _increment = 0, CInt(GetHScrollBar40().Value / _increment), LocalizationSettings.Redondear(GetHScrollBar40().Value / _increment, GetTrackBar4().Maximum, False))
		ElseIf GetHScrollBar40().Value < 0 And GetHScrollBar40().Value >= GetHScrollBar40().Minimum Then
			GetLabel37().Text = StringDecoder.GetText(-671514872) & IIf(CInt(GetHScrollBar40().Value / _increment) - GetHScrollBar40().Value / _increment = 0, CInt(Math.Abs(GetHScrollBar40().Value / _increment)), LocalizationSettings.Redondear(Math.Abs(GetHScrollBar40().Value / _increment), GetTrackBar4().Maximum, False))
		End If
		GetButton38().Enabled = True
	End Sub

	''' <summary>Actualiza la etiqueta del décimo deslizador</summary>
	Private Sub UpdateTenthSliderLabel(ByVal sender As Object, ByVal e As EventArgs)
		' Mirrors the second slider's prefixes, writing to GetLabel39.
		If GetHScrollBar41().Value >= 0 And GetHScrollBar41().Value <= GetHScrollBar41().Maximum Then
			GetLabel39().Text = StringDecoder.GetText(-671514856) & IIf(CInt(GetHScrollBar41().Value / _increment) - GetHScrollBar41().Value / _increment = 0, CInt(GetHScrollBar41().Value / _increment), LocalizationSettings.Redondear(GetHScrollBar41().Value / _increment, GetTrackBar4().Maximum, False))
		ElseIf GetHScrollBar41().Value < 0 And GetHScrollBar41().Value >= GetHScrollBar41().Minimum Then
			GetLabel39().Text = StringDecoder.GetText(-671514776) & IIf(CInt(GetHScrollBar41().Value / _increment) - GetHScrollBar41().Value / _increment = 0, CInt(Math.Abs(GetHScrollBar41().Value / _increment)), LocalizationSettings.Redondear(Math.Abs(GetHScrollBar41().Value / _increment), GetTrackBar4().Maximum, False))
		End If
		GetButton38().Enabled = True
	End Sub

	''' <summary>Muestra el valor actual y el indicador cuando es distinto de 1</summary>
	Private Sub UpdateValueDisplay(ByVal sender As Object, ByVal e As EventArgs)

		' The label text is a resource string looked up in LocalizationSettings._primaryCulture,
		' then a separator text, then the bar value formatted in the current culture. A value of 3
		' therefore appears after the resource text and separator.
		GetLabel44().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515570), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671535314) & GetHScrollBar43().Value.ToString(Globalization.CultureInfo.CurrentCulture)
		' The indicator is shown for every value other than 1 and hidden at exactly 1.
		GetLabel51().Visible = IIf(Not (GetHScrollBar43().Value = 1), True, False)
		' Placed after the text is set, so it uses GetLabel44's current Width. It sits 4 pixels
		' left of that label's right edge and 4 pixels above its top.
		GetLabel51().Left = GetLabel44().Left + GetLabel44().Width - 4
		GetLabel51().Top = GetLabel44().Top - 4
		GetButton45().Enabled = True

	End Sub

	''' <summary>Actualiza la etiqueta del deslizador de encabezado</summary>
	Private Sub UpdateHeadingSliderLabel(ByVal sender As Object, ByVal e As EventArgs)

		' Same sign and range checks as the numbered sliders. The prefix combines a resource
		' string from the primary culture with one of two separator texts chosen by sign.
		If GetHScrollBar60().Value >= 0 And GetHScrollBar60().Value <= GetHScrollBar60().Maximum Then
			' Whole quotients print as integers, and others go through Redondear with
			' GetTrackBar4().Maximum, as in the other slider handlers.
			GetLabel59().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515473), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671514687) & IIf(CInt(GetHScrollBar60().Value / _increment) - GetHScrollBar60().Value / _increment = 0, CInt(GetHScrollBar60().Value / _increment), LocalizationSettings.Redondear(GetHScrollBar60().Value / _increment, GetTrackBar4().Maximum, False))
		ElseIf GetHScrollBar60().Value < 0 And GetHScrollBar60().Value >= GetHScrollBar60().Minimum Then
			GetLabel59().Text = LocalizationSettings.Resources.GetString(StringDecoder.GetText(-671515473), LocalizationSettings._primaryCulture) & StringDecoder.GetText(-671514677) & IIf(CInt(GetHScrollBar60().Value / _increment) - GetHScrollBar60().Value / _increment = 0, CInt(Math.Abs(GetHScrollBar60().Value / _increment)), LocalizationSettings.Redondear(Math.Abs(GetHScrollBar60().Value / _increment), GetTrackBar4().Maximum, False))
		End If
		' Enabled after any accepted or out-of-range value alike, because the assignment sits
		' outside both branches.
		GetButton58().Enabled = True

	End Sub

End Class
